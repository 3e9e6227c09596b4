/*
 * Runs OleDbClient against a database built for each test by the sqlite3 command-line tool from
 * SolveRix.sql; Dispose closes the client and deletes the file. xUnit makes a new instance for
 * every test, so each starts from the script's rows. The tests cover rollback after commit, a
 * reader kept open while another command commits, dates written by UtilDate and found by range
 * queries, NOW() read back as a date, filling a DataSet, Jet's ISNULL, a missing file, and
 * compaction keeping row counts.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using TORVAVIK.Common.Utility;
using TORVAVIK.OleDb;
using Xunit;

namespace TORVAVIK.Tests
{
	/// <summary>
	/// OleDbClient on a database made from SolveRix.sql (through the Jet stand-in named in App.config).
	/// </summary>
	public class OleDbClientTests : IDisposable
	{
		/// <summary>
		/// A random name in the temp folder gives each test instance a file of its own.
		/// </summary>
		private readonly string file = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() + ".dat");
		private readonly OleDbClient client;

		public OleDbClientTests()
		{
			string sql = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SolveRix.sql");
			// The database path is double-quoted as one argument, and the script path is
			// single-quoted inside the .read command. A non-zero exit fails the test before the
			// client opens.
			using (Process sqlite = Process.Start(new ProcessStartInfo("sqlite3", "\"" + file + "\" \".read '" + sql + "'\"") { UseShellExecute = false }))
			{
				sqlite.WaitForExit();
				Assert.Equal(0, sqlite.ExitCode);
			}
			client = new OleDbClient(file, "<DB_PASSWORD>");
		}

		public void Dispose()
		{
			client.Dispose();
			File.Delete(file);
		}

		/// <summary>
		/// The values fill the ? parameters in order, and the scalar result is turned into an int.
		/// </summary>
		private int Count(string sql, params object[] values) => Convert.ToInt32(client.ExecuteScalar(sql, values));

		[Fact]
		public void RollbackUndoesOnlyTheOpenTransaction()
		{
			const string combo = "SELECT COUNT(*) FROM BMT015 WHERE KIND_CD = ?";
			client.BeginTransaction();
			// The count is checked inside the open transaction; Rollback must bring back all five
			// rows the script holds for this kind.
			client.ExecuteNonQuery("DELETE FROM BMT015 WHERE KIND_CD = ?", "BDT501.WORK_KIND_CD");
			Assert.Equal(0, Count(combo, "BDT501.WORK_KIND_CD"));
			client.Rollback();
			Assert.Equal(5, Count(combo, "BDT501.WORK_KIND_CD"));

			// As in frmMST015: a Catch after a successful Commit still calls Rollback.
			client.BeginTransaction();
			client.ExecuteNonQuery("DELETE FROM BMT015 WHERE KIND_CD = ?", "BDT502.TRANSPORT");
			client.Commit();
			// Rollback after a successful Commit must neither throw nor undo the committed delete,
			// so the count stays 0.
			client.Rollback();
			Assert.Equal(0, Count(combo, "BDT502.TRANSPORT"));
		}

		[Fact]
		public void ReaderStaysReadableWhileAnotherCommandInsertsAndCommits()
		{
			int rows = 0;
			// The script gives this kind five rows with FLG_ID 0 to 4 in OUT_ORDER; the insert and
			// commit after the first row must not end or break the reader.
			using (var reader = client.ExecuteReader("SELECT FLG_ID FROM SAT004 WHERE KIND_CD = 'BMT012.KIND_ID' ORDER BY OUT_ORDER"))
			{
				while (reader.Read())
				{
					Assert.Equal(rows++, Convert.ToInt32(reader["FLG_ID"]));
					if (rows == 1)
					{
						client.BeginTransaction();
						client.ExecuteNonQuery("INSERT INTO SAT001 (KIND_CD, CODE, VALUE1) VALUES (?, '*', ?)", "SYSTEM_FILE_OUT_PATH", "/tmp");
						client.Commit();
					}
				}
			}
			Assert.Equal(5, rows);
			Assert.Equal(1, Count("SELECT COUNT(*) FROM SAT001 WHERE KIND_CD = 'SYSTEM_FILE_OUT_PATH'"));
		}

		[Fact]
		public void DatesWrittenByUtilDateAreFoundByTheProgramsRanges()
		{
			DateTime day = new DateTime(2024, 5, 1);
			// Members the code writes dates with, and the (lower, upper) pairs of its range conditions.
			SqlDateMember[] writers = { SqlDateMember.None, SqlDateMember.Date, SqlDateMember.DateTime, SqlDateMember.Lower };
			SqlDateMember[,] ranges = {
				{ SqlDateMember.DateTime, SqlDateMember.DateTime }, { SqlDateMember.DateTime, SqlDateMember.Date },
				{ SqlDateMember.None, SqlDateMember.None }, { SqlDateMember.None, SqlDateMember.ToOnly },
				{ SqlDateMember.None, SqlDateMember.All }, { SqlDateMember.None, SqlDateMember.Date } };
			foreach (SqlDateMember writer in writers)
			{
				client.ExecuteNonQuery("DELETE FROM BDT502");
				client.ExecuteNonQuery("INSERT INTO BDT502 (WORK_DT, USER_CD, DETAIL_NO) VALUES (" + UtilDate.ToSql(day, writer) + ", '999', 1)");
				for (int i = 0; i < ranges.GetLength(0); i++)
				{
					Assert.Equal(1, Count("SELECT COUNT(*) FROM BDT502 WHERE WORK_DT >= " + UtilDate.ToSql(day, ranges[i, 0]) + " AND WORK_DT <= " + UtilDate.ToSql(day, ranges[i, 1])));
				}
			}

			// frmREG501: calendar days (Date), then a period saved twice by delete-then-insert, joined back by day.
			for (int d = 0; d < 3; d++)
			{
				// NOW() is the scalar function JetConnection registers with SQLite, not a
				// built-in.
				client.ExecuteNonQuery("INSERT INTO BMT012 ([HOLIDAY], [UPDT_DT], [KIND_ID]) VALUES (" + UtilDate.ToSql(day.AddDays(d), SqlDateMember.Date) + ", NOW(), 0)");
			}
			for (int save = 0; save < 2; save++)
			{
				client.BeginTransaction();
				// The second save must delete the first save's three rows, or the join below would
				// count six.
				client.ExecuteNonQuery("DELETE FROM BDT501 WHERE USER_CD = '999' AND  WORK_DT >= " + UtilDate.ToSql(day, SqlDateMember.DateTime) + " AND  WORK_DT <= " + UtilDate.ToSql(day.AddDays(2), SqlDateMember.DateTime));
				for (int d = 0; d < 3; d++)
				{
					// The tabs, brackets and trailing semicolon are passed on as the program sends
					// them.
					client.ExecuteNonQuery("\tINSERT INTO \tBDT501( \t     [WORK_DT]\t    ,[USER_CD]\t    ,[UPDT_DT]) VALUES ( " + UtilDate.ToSql(day.AddDays(d)) + "    ,'999',NOW() );");
				}
				client.Commit();
			}
			// Holidays written with Date must join by equality to work days written with the
			// default member; the three days give a count of 3.
			Assert.Equal(3, Count("SELECT COUNT(*) FROM ((SELECT * FROM BMT012 WHERE HOLIDAY >= " + UtilDate.ToSql(day, SqlDateMember.DateTime) + " AND HOLIDAY <= " + UtilDate.ToSql(day.AddDays(2), SqlDateMember.Date) + ") AS BMT012"
				+ " LEFT JOIN (SELECT * FROM BDT501 WHERE USER_CD = '999') AS BDT501 ON ( BMT012.HOLIDAY = BDT501.WORK_DT )) WHERE BDT501.WORK_DT IS NOT NULL"));
		}

		[Fact]
		public void NowStoredInADateColumnReadsBackAsDateTime()
		{
			client.ExecuteNonQuery("UPDATE BMT001 SET [PSWD] = ?, [PSWD_UPDT_DT] = NOW() WHERE [USER_CD] = '999'", "pw");
			using (var reader = client.ExecuteReader("SELECT PSWD_UPDT_DT FROM BMT001 WHERE USER_CD = '999'"))
			{
				Assert.True(reader.Read());
				var stored = Assert.IsType<DateTime>(reader["PSWD_UPDT_DT"]);
				// NOW() stored in a date column reads back as DateTime, within a minute of
				// Sysdate; Sysdate itself must be within two seconds of the local clock.
				Assert.InRange(client.Sysdate() - stored, TimeSpan.Zero, TimeSpan.FromMinutes(1));
			}
			Assert.InRange(client.Sysdate() - DateTime.Now, TimeSpan.FromSeconds(-2), TimeSpan.FromSeconds(2));
		}

		[Fact]
		public void DataAdapterFillsTheListTable()
		{
			// frmMST001 re-inserts PSWD_UPDT_DT as the grid's text, which Jet turns into a date.
			client.ExecuteNonQuery("INSERT INTO BMT001 ([USER_CD], [DEL_FLG], [USER_NM], [PSWD_UPDT_DT]) VALUES ('001', 0, 'a', " + UtilString.ToSql("2024/05/01 10:00:00", SqlStringMember.None) + ")");
			var dataSet = new DataSet();
			using (var adapter = client.DataAdapter("SELECT BMT001.USER_CD, BMT002.SECTION_NM, BMT001.PSWD_UPDT_DT FROM ( BMT001 LEFT JOIN BMT002 ON ( BMT001.SECTION_CD = BMT002.SECTION_CD ) ) WHERE BMT001.USER_CD <> '999'"))
			{
				adapter.Fill(dataSet, "List");
			}
			// User '999' is excluded, so only the inserted user remains, kept by the LEFT JOIN
			// though it has no section.
			DataRow row = Assert.Single(dataSet.Tables["List"].Rows.Cast<DataRow>());
			Assert.Equal("001", row["USER_CD"]);
			Assert.Equal(new DateTime(2024, 5, 1, 10, 0, 0), row["PSWD_UPDT_DT"]);
		}

		[Fact]
		public void SettleDateQueryTurnsNullIntoZero()
		{
			// The script gives company '*' SETTLE_M 3 and SETTLE_D 31. Once SETTLE_M is set to
			// NULL, the ISNULL call inside IIF must turn it into 0.
			const string sql = " SELECT IIF(ISNULL(SETTLE_M), 0, SETTLE_M) AS SETTLE_M        ,IIF(ISNULL(SETTLE_D), 0, SETTLE_D) AS SETTLE_D  FROM   BMT011  WHERE  COMPANY_CD = '*'";
			using (var reader = client.ExecuteReader(sql))
			{
				Assert.True(reader.Read());
				Assert.Equal(3, Convert.ToInt32(reader["SETTLE_M"]));
				Assert.Equal(31, Convert.ToInt32(reader["SETTLE_D"]));
			}
			client.ExecuteNonQuery("UPDATE BMT011 SET SETTLE_M = NULL");
			using (var reader = client.ExecuteReader(sql))
			{
				Assert.True(reader.Read());
				Assert.Equal(0, Convert.ToInt32(reader["SETTLE_M"]));
			}
		}

		[Fact]
		public void MissingFileFailsToConnect()
		{
			// Opening a missing file must throw and must not create it.
			Assert.ThrowsAny<Exception>(() => new OleDbClient(file + ".missing", "<DB_PASSWORD>"));
			Assert.False(File.Exists(file + ".missing"));
		}

		[Fact]
		public void CompactDatabaseKeepsEveryRow()
		{
			client.ExecuteNonQuery("INSERT INTO BMT012 (HOLIDAY, KIND_ID) VALUES (NOW(), 0)");
			string[] tables = { "BMT001", "BMT011", "BMT012", "BMT015", "SAT001", "SAT004" };
			int[] before = tables.Select(table => Count("SELECT COUNT(*) FROM " + table)).ToArray();
			// The client is closed and disposed so the file is free before compaction.
			client.Close();
			client.Dispose();

			Utility.CompactDatabase(file, "<DB_PASSWORD>");

			// No .tmp file is left behind, and each table keeps its row count, including the row
			// added here.
			Assert.False(File.Exists(file + ".tmp"));
			using (var compacted = new OleDbClient(file, "<DB_PASSWORD>"))
			{
				Assert.Equal(before, tables.Select(table => Convert.ToInt32(compacted.ExecuteScalar("SELECT COUNT(*) FROM " + table))).ToArray());
			}
		}
	}
}
