// Stand-in for the JRO.JetEngine automation object (Jet Replication Objects): compacts with SQLite's VACUUM INTO.
using System.Runtime.InteropServices;

namespace JRO
{
	[ProgId("JRO.JetEngine")]
	public class JetEngine
	{
		/// <summary>
		/// Both arguments are Jet connection strings; the compacted copy goes to the destination's Data Source.
		/// </summary>
		public void CompactDatabase(string SourceConnection, string DestConnection)
		{
			using (var source = Jet.JetFactory.Open(SourceConnection))
			using (var command = source.CreateCommand())
			{
				command.CommandText = "VACUUM INTO ?";
				command.Parameters.Add(new Mono.Data.Sqlite.SqliteParameter { Value = new System.Data.Common.DbConnectionStringBuilder { ConnectionString = DestConnection }["Data Source"] });
				command.ExecuteNonQuery();
			}
		}
	}
}
