// Stand-in for the Jet (Access) engine's ADO.NET provider: Jet SQL is rewritten for SQLite and run through Mono.Data.Sqlite; the database password is ignored.
using System;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace Jet
{
	/// <summary>
	/// Registered in App.config (system.data/DbProviderFactories) and found by its invariant name.
	/// </summary>
	public sealed class JetFactory : DbProviderFactory
	{
		public static readonly JetFactory Instance = new JetFactory();

		public override DbConnection CreateConnection() => new JetConnection();

		public override DbDataAdapter CreateDataAdapter() => new JetDataAdapter();

		/// <summary>
		/// Every date is stored and compared as this text, so NOW(), literals and stored values compare alike.
		/// </summary>
		internal static string DateText(DateTime value) => value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);

		/// <summary>
		/// The file named by "Data Source" in a Jet connection string; other keys (Provider, password) are ignored.
		/// </summary>
		internal static SqliteConnection Open(string jetConnectionString)
		{
			var keys = new DbConnectionStringBuilder { ConnectionString = jetConnectionString };
			var connection = new SqliteConnection("Data Source=" + keys["Data Source"] + ";FailIfMissing=True");
			connection.Open();
			return connection;
		}
	}

	[SqliteFunction(Name = "NOW", Arguments = 0, FuncType = FunctionType.Scalar)]
	internal sealed class Now : SqliteFunction
	{
		public override object Invoke(object[] args) => JetFactory.DateText(DateTime.Now);
	}

	public sealed class JetDataAdapter : DbDataAdapter
	{
	}

	public sealed class JetConnection : DbConnection
	{
		private string connectionString;

		static JetConnection()
		{
			SqliteFunction.RegisterFunction(typeof(Now));
		}

		internal SqliteConnection Inner { get; private set; }

		public override string ConnectionString { get => connectionString; set => connectionString = value; }
		public override string Database => "";
		public override string DataSource => Inner?.DataSource;
		public override string ServerVersion => Inner?.ServerVersion;
		public override ConnectionState State => Inner?.State ?? ConnectionState.Closed;

		public override void Open() => Inner = JetFactory.Open(connectionString);

		public override void Close() => Inner?.Close();

		public override void ChangeDatabase(string databaseName) => throw new NotSupportedException();

		protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => Inner.BeginTransaction();

		protected override DbCommand CreateDbCommand() => new JetCommand { Connection = this };

		protected override void Dispose(bool disposing)
		{
			if (disposing) Inner?.Dispose();
			base.Dispose(disposing);
		}
	}

	public sealed class JetCommand : DbCommand
	{
		/// <summary>
		/// Outside quoted text: #date# literals and ISNULL(x), which SQLite reads as a postfix keyword.
		/// </summary>
		private static readonly Regex JetSyntax = new Regex(@"'(?:[^']|'')*'|#(?<date>[^#']+)#|\bISNULL\s*\((?<arg>[^()]*)\)", RegexOptions.IgnoreCase);

		/// <summary>
		/// Date-time text in quotes, as a grid shows a date (frmMST001 writes PSWD_UPDT_DT so); Jet turns it into a date.
		/// </summary>
		private static readonly Regex QuotedDateTime = new Regex(@"^'\d{4}/\d{1,2}/\d{1,2} \d{1,2}:\d{2}:\d{2}'$");

		private readonly SqliteCommand inner = new SqliteCommand();
		private JetConnection connection;

		internal static string ToSqlite(string sql) => JetSyntax.Replace(sql, m =>
			m.Groups["date"].Success ? "'" + JetFactory.DateText(DateTime.Parse(m.Groups["date"].Value, CultureInfo.InvariantCulture)) + "'"
			: m.Groups["arg"].Success ? "((" + m.Groups["arg"].Value + ") IS NULL)"
			: QuotedDateTime.IsMatch(m.Value) ? "'" + JetFactory.DateText(DateTime.Parse(m.Value.Trim('\''), CultureInfo.InvariantCulture)) + "'"
			: m.Value);

		public override string CommandText { get; set; }
		public override int CommandTimeout { get => inner.CommandTimeout; set => inner.CommandTimeout = value; }
		public override CommandType CommandType { get => inner.CommandType; set => inner.CommandType = value; }
		public override bool DesignTimeVisible { get; set; }
		public override UpdateRowSource UpdatedRowSource { get => inner.UpdatedRowSource; set => inner.UpdatedRowSource = value; }
		protected override DbParameterCollection DbParameterCollection => inner.Parameters;

		protected override DbConnection DbConnection
		{
			get => connection;
			set => connection = (JetConnection)value;
		}

		protected override DbTransaction DbTransaction { get; set; }

		public override void Cancel() => inner.Cancel();

		public override void Prepare()
		{
		}

		protected override DbParameter CreateDbParameter() => inner.CreateParameter();

		public override int ExecuteNonQuery() => Ready().ExecuteNonQuery();

		public override object ExecuteScalar() => Ready().ExecuteScalar();

		protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => Ready().ExecuteReader(behavior);

		/// <summary>
		/// Hands the rewritten text and the date parameters, as date text, to SQLite.
		/// </summary>
		private SqliteCommand Ready()
		{
			inner.Connection = connection.Inner;
			inner.Transaction = (SqliteTransaction)DbTransaction;
			inner.CommandText = ToSqlite(CommandText);
			foreach (SqliteParameter parameter in inner.Parameters)
			{
				if (parameter.Value is DateTime value)
				{
					parameter.DbType = DbType.String;
					parameter.Value = JetFactory.DateText(value);
				}
			}
			return inner;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing) inner.Dispose();
			base.Dispose(disposing);
		}
	}
}
