using System.Text;

namespace TORVAVIK.Common.Utility
{
	/// <summary>
	/// 文字列ユーティリティ（SQL は Jet の書式）
	/// UtilNumber と同時に Imports されるため、ToInt はここに置かない。
	/// </summary>
	public static class UtilString
	{
		private static readonly Encoding ShiftJis = Encoding.GetEncoding(932);

		/// <summary>
		/// 文字列を SQL のリテラルにします。' は '' に重ねます。
		/// </summary>
		public static string ToSql(string value, SqlStringMember sqlStringMember = SqlStringMember.Normal)
		{
			value = value ?? "";
			string text = value.Replace("'", "''");
			switch (sqlStringMember)
			{
				case SqlStringMember.Kin:
					return UtilNumber.ToDecimal(value).ToString(System.Globalization.CultureInfo.InvariantCulture);
				case SqlStringMember.Match:
					return "'" + text + "%'";
				case SqlStringMember.Contain:
					return "'%" + text + "%'";
				case SqlStringMember.None:
					// An empty value gives NULL, e.g. a blank date cell inserted into a Date column.
					return value == "" ? " NULL " : "'" + text + "'";
				default:
					return "'" + text + "'";
			}
		}

		/// <summary>
		/// Shift-JIS のバイト数を返します。
		/// </summary>
		public static int LenB(string value)
		{
			return ShiftJis.GetByteCount(value ?? "");
		}

		/// <summary>
		/// 左から Shift-JIS で length バイトまでを返します。全角文字は途中で切りません。
		/// </summary>
		public static string LeftB(string value, int length)
		{
			value = value ?? "";
			int bytes = 0;
			for (int i = 0; i < value.Length; i++)
			{
				bytes += ShiftJis.GetByteCount(value.Substring(i, 1));
				if (bytes > length)
				{
					return value.Substring(0, i);
				}
			}
			return value;
		}

		/// <summary>
		/// 0 は空文字、それ以外はその文字列を返します。
		/// </summary>
		public static string ZeroToNullString(double value)
		{
			return value == 0 ? "" : value.ToString();
		}

		/// <summary>
		/// 全体の桁数と小数桁数から数値書式（例 "##,##0.00"）を返します。
		/// </summary>
		public static string GetFormatString(byte length, byte dec)
		{
			StringBuilder format = new StringBuilder();
			for (int i = System.Math.Max(length - dec, 1); i >= 1; i--)
			{
				format.Append(i == 1 ? '0' : '#');
				if (i > 1 && (i - 1) % 3 == 0)
				{
					format.Append(',');
				}
			}
			if (dec > 0)
			{
				format.Append('.').Append('0', dec);
			}
			return format.ToString();
		}
	}
}
