using System;
using System.Globalization;

namespace TORVAVIK.Common.Utility
{
	/// <summary>
	/// 日付ユーティリティ（SQL は Jet の #...# 日付リテラル）
	/// UtilNumber と同時に Imports されるため、ToLong はここに置かない。
	/// </summary>
	public static class UtilDate
	{
		/// <summary>
		/// 日付として読めるかを返します（DateTime、または "yyyy/MM/dd"、"yyyy/MM/dd HH:mm" などの文字列）。
		/// </summary>
		public static bool IsDate(object value)
		{
			DateTime result;
			return TryParse(value, out result);
		}

		/// <summary>
		/// 日付に変換します。日付でなければ DateTime.MinValue です。
		/// </summary>
		public static DateTime ToDate(object value)
		{
			DateTime result;
			return TryParse(value, out result) ? result : DateTime.MinValue;
		}

		/// <summary>
		/// Jet の日付リテラルを返します。
		/// </summary>
		public static string ToSql(DateTime value, SqlDateMember sqlDateMember = SqlDateMember.None)
		{
			string format;
			switch (sqlDateMember)
			{
				case SqlDateMember.Date:
					format = "yyyy/MM/dd";
					break;
				case SqlDateMember.Lower:
					format = "yyyy/MM/dd 00:00:00";
					break;
				case SqlDateMember.LowerTime:
					format = "yyyy/MM/dd HH:mm:00";
					break;
				case SqlDateMember.Upper:
				case SqlDateMember.ToOnly:
				case SqlDateMember.All:
					// Inclusive upper bounds take in the whole day.
					format = "yyyy/MM/dd 23:59:59";
					break;
				default:
					format = "yyyy/MM/dd HH:mm:ss";
					break;
			}
			return "#" + value.ToString(format, CultureInfo.InvariantCulture) + "#";
		}

		/// <summary>
		/// 種類を int で受け取り、そのまま SqlDateMember として扱います。
		/// </summary>
		public static string ToSql(DateTime value, int sqlDateMember)
		{
			return ToSql(value, (SqlDateMember)sqlDateMember);
		}

		private static bool TryParse(object value, out DateTime result)
		{
			if (value is DateTime)
			{
				result = (DateTime)value;
				return true;
			}
			return DateTime.TryParse(value as string, CultureInfo.CurrentCulture, DateTimeStyles.None, out result);
		}
	}
}
