using System.IO;
using System.Reflection;
using Microsoft.VisualBasic;

namespace TORVAVIK.OleDb
{
	/// <summary>
	/// データベースユーティリティクラス
	/// </summary>
	public static class Utility
	{
		/// <summary>
		/// データベースを最適化します。JRO.JetEngine で一時ファイルへ最適化し、元のファイルと置き換えます
		/// </summary>
		public static void CompactDatabase(string fileName, string password)
		{
			string tempFile = fileName + ".tmp";
			File.Delete(tempFile);
			object engine = Interaction.CreateObject("JRO.JetEngine");
			engine.GetType().InvokeMember("CompactDatabase", BindingFlags.InvokeMethod, null, engine,
				new object[] { OleDbClient.ConnectionString(fileName, password), OleDbClient.ConnectionString(tempFile, password) });
			File.Copy(tempFile, fileName, true);
			File.Delete(tempFile);
		}
	}
}
