using System;
using System.Configuration;
using System.Data;
using System.Data.Common;

namespace TORVAVIK.OleDb
{
	/// <summary>
	/// データベース接続クラス
	/// </summary>
	/// <remarks>
	/// The provider comes from App.config: the connectionStrings entry "OleDbClient" names it
	/// (providerName, registered under system.data/DbProviderFactories) and holds the connection
	/// string with {0} for the data source and {1} for the password.
	/// </remarks>
	public class OleDbClient :
		IDisposable
	{
		private readonly DbProviderFactory factory;
		private readonly DbConnection connection;
		private DbTransaction transaction;

		/// <summary>
		/// データベースに接続します (失敗時は例外)
		/// </summary>
		public OleDbClient(string dataSource, string password)
		{
			factory = DbProviderFactories.GetFactory(Settings.ProviderName);
			connection = factory.CreateConnection();
			connection.ConnectionString = ConnectionString(dataSource, password);
			connection.Open();
		}

		private static ConnectionStringSettings Settings =>
			ConfigurationManager.ConnectionStrings["OleDbClient"] ?? throw new ConfigurationErrorsException("App.config has no connectionStrings entry \"OleDbClient\".");

		internal static string ConnectionString(string dataSource, string password) => string.Format(Settings.ConnectionString, dataSource, password);

		/// <summary>
		/// 接続中かどうか
		/// </summary>
		public bool IsConnect => connection.State == ConnectionState.Open;

		/// <summary>
		/// SQL を実行してリーダーを返します。values は ? パラメータの値です
		/// </summary>
		public DbDataReader ExecuteReader(string sql, params object[] values) => Command(sql, values).ExecuteReader();

		/// <summary>
		/// SQL を実行して影響行数を返します
		/// </summary>
		public int ExecuteNonQuery(string sql, params object[] values)
		{
			using (DbCommand command = Command(sql, values)) return command.ExecuteNonQuery();
		}

		/// <summary>
		/// SQL を実行して先頭行の先頭列を返します
		/// </summary>
		public object ExecuteScalar(string sql, params object[] values)
		{
			using (DbCommand command = Command(sql, values)) return command.ExecuteScalar();
		}

		/// <summary>
		/// SQL を検索コマンドに持つデータアダプタを返します
		/// </summary>
		public DbDataAdapter DataAdapter(string sql)
		{
			DbDataAdapter adapter = factory.CreateDataAdapter();
			adapter.SelectCommand = Command(sql, new object[0]);
			return adapter;
		}

		/// <summary>
		/// トランザクションを開始します。以後のコマンドはすべてこのトランザクションで実行されます
		/// </summary>
		public void BeginTransaction() => transaction = connection.BeginTransaction();

		/// <summary>
		/// トランザクションをコミットします
		/// </summary>
		public void Commit()
		{
			transaction.Commit();
			EndTransaction();
		}

		/// <summary>
		/// トランザクションをロールバックします (開始していなければ何もしません)
		/// </summary>
		public void Rollback()
		{
			if (transaction == null) return;
			try
			{
				transaction.Rollback();
			}
			finally
			{
				EndTransaction();
			}
		}

		/// <summary>
		/// データベースの現在日時を返します
		/// </summary>
		public DateTime Sysdate() => Convert.ToDateTime(ExecuteScalar("SELECT NOW()"));

		/// <summary>
		/// 接続を閉じます
		/// </summary>
		public void Close() => connection.Close();

		public void Dispose()
		{
			EndTransaction();
			connection.Dispose();
		}

		private void EndTransaction()
		{
			transaction?.Dispose();
			transaction = null;
		}

		/// <summary>
		/// Every command joins the open transaction; each value fills the next ? placeholder.
		/// </summary>
		private DbCommand Command(string sql, object[] values)
		{
			DbCommand command = connection.CreateCommand();
			command.CommandText = sql;
			command.Transaction = transaction;
			foreach (object value in values)
			{
				DbParameter parameter = command.CreateParameter();
				parameter.Value = value ?? DBNull.Value;
				command.Parameters.Add(parameter);
			}
			return command;
		}
	}
}
