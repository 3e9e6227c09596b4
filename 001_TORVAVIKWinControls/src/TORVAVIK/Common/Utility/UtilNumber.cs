using System;
using System.Globalization;

namespace TORVAVIK.Common.Utility
{
	/// <summary>
	/// 数値ユーティリティ。数値にできない値（null、DBNull、空文字など）は 0 を返し、例外にしません。
	/// UtilString・UtilDate と同時に Imports されるため、ToSql と ToDate はここに置かない。
	/// </summary>
	public static class UtilNumber
	{
		/// <summary>
		/// decimal として読めるかを返します。桁区切り（"1,234"）も読めます。
		/// </summary>
		public static bool IsDecimal(object value)
		{
			decimal result;
			return TryParse(value, out result);
		}

		public static decimal ToDecimal(object value)
		{
			decimal result;
			return TryParse(value, out result) ? result : 0;
		}

		public static double ToDouble(object value)
		{
			return (double)ToDecimal(value);
		}

		/// <summary>
		/// 小数は切り捨てます。int に収まらない値は 0 です。
		/// </summary>
		public static int ToInt(object value)
		{
			return (int)Whole(value, int.MinValue, int.MaxValue);
		}

		public static long ToLong(object value)
		{
			return (long)Whole(value, long.MinValue, long.MaxValue);
		}

		public static byte ToByte(object value)
		{
			return (byte)Whole(value, byte.MinValue, byte.MaxValue);
		}

		/// <summary>
		/// 整数の文字列かを返します（"05" は true、"" や "1.5" は false）。
		/// </summary>
		public static bool IsInt(string value)
		{
			int result;
			return int.TryParse(value, NumberStyles.Integer, CultureInfo.CurrentCulture, out result);
		}

		/// <summary>
		/// 小数 digits 桁に四捨五入します（0.5 は 0 から遠い方へ）。
		/// </summary>
		public static double DecRound(double value, int digits)
		{
			return (double)Math.Round((decimal)value, digits, MidpointRounding.AwayFromZero);
		}

		/// <summary>
		/// 小数 digits 桁に切り上げます。
		/// </summary>
		public static double DecCeil(double value, int digits)
		{
			decimal scale = (decimal)Math.Pow(10, digits);
			return (double)(Math.Ceiling((decimal)value * scale) / scale);
		}

		/// <summary>
		/// 小数 digits 桁に切り捨てます。
		/// </summary>
		public static double DecFloor(double value, int digits)
		{
			decimal scale = (decimal)Math.Pow(10, digits);
			return (double)(Math.Floor((decimal)value * scale) / scale);
		}

		private static decimal Whole(object value, decimal min, decimal max)
		{
			decimal result = decimal.Truncate(ToDecimal(value));
			return result < min || result > max ? 0 : result;
		}

		private static bool TryParse(object value, out decimal result)
		{
			result = 0;
			if (value is string)
			{
				return decimal.TryParse((string)value, NumberStyles.Number, CultureInfo.CurrentCulture, out result);
			}
			if (value == null || value is DBNull || !(value is IConvertible))
			{
				return false;
			}
			try
			{
				result = Convert.ToDecimal(value, CultureInfo.CurrentCulture);
				return true;
			}
			catch (Exception ex) when (ex is InvalidCastException || ex is OverflowException || ex is FormatException)
			{
				return false;
			}
		}
	}
}
