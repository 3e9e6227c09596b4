/*
 * Pins down the shared utility helpers with xUnit facts: SQL literals for strings and dates,
 * lenient number conversion and rounding, Shift-JIS byte measuring and cutting, number display
 * formats, and date parsing. Each fact calls static methods with fixed inputs and shares no state.
 * The expected strings show the SQL dialect: apostrophes doubled inside single quotes, dates
 * wrapped in # signs. Bad conversions are expected to give zero or false instead of throwing.
 */
using System;
using TORVAVIK.Common.Utility;
using Xunit;

namespace TORVAVIK.Tests
{
	public class UtilityTests
	{
		[Fact]
		public void StringToSqlQuotesAndDoublesApostrophes()
		{
			// The one-argument call must match SqlStringMember.Val, and both null and empty give
			// an empty quoted pair rather than NULL.
			Assert.Equal("'O''Brien'", UtilString.ToSql("O'Brien"));
			Assert.Equal("'O''Brien'", UtilString.ToSql("O'Brien", SqlStringMember.Val));
			Assert.Equal("''", UtilString.ToSql(""));
			Assert.Equal("''", UtilString.ToSql(null));
		}

		[Fact]
		public void NoneGivesNullOnlyForEmptyText()
		{
			// Trim keeps the check independent of any padding around NULL; only null or empty text
			// becomes NULL, other text is quoted as usual.
			Assert.Equal("NULL", UtilString.ToSql("", SqlStringMember.None).Trim());
			Assert.Equal("NULL", UtilString.ToSql(null, SqlStringMember.None).Trim());
			Assert.Equal("'a''b'", UtilString.ToSql("a'b", SqlStringMember.None));
		}

		[Fact]
		public void KinIsABareNumber()
		{
			// Kin drops the thousands separator and leaves the number unquoted; non-numeric or
			// empty text falls back to 0.
			Assert.Equal("1234", UtilString.ToSql("1,234", SqlStringMember.Kin));
			Assert.Equal("-12.5", UtilString.ToSql("-12.5", SqlStringMember.Kin));
			Assert.Equal("0", UtilString.ToSql("abc", SqlStringMember.Kin));
			Assert.Equal("0", UtilString.ToSql("", SqlStringMember.Kin));
		}

		[Fact]
		public void MatchAndContainArePatterns()
		{
			// Match escapes first, then appends a percent sign, while Contain wraps the text in
			// percent signs on both sides.
			Assert.Equal("'A''1%'", UtilString.ToSql("A'1", SqlStringMember.Match));
			Assert.Equal("'%営業%'", UtilString.ToSql("営業", SqlStringMember.Contain));
			// frmLST000 passes the raw values 1 (code) and 3 (name).
			Assert.Equal(SqlStringMember.Match, (SqlStringMember)1);
			Assert.Equal(SqlStringMember.Contain, (SqlStringMember)3);
		}

		[Fact]
		public void NumberConvertersGiveZeroForBadInput()
		{
			// Every converter must give zero, and IsDecimal false, for each input here, including
			// a time text and a plain object.
			foreach (object bad in new object[] { null, DBNull.Value, "", "abc", "1:30", new object() })
			{
				Assert.Equal(0, UtilNumber.ToInt(bad));
				Assert.Equal(0L, UtilNumber.ToLong(bad));
				Assert.Equal(0d, UtilNumber.ToDouble(bad));
				Assert.Equal((byte)0, UtilNumber.ToByte(bad));
				Assert.Equal(0m, UtilNumber.ToDecimal(bad));
				Assert.False(UtilNumber.IsDecimal(bad));
			}
			// Out-of-range text also gives zero instead of wrapping: 300 exceeds 255 and
			// 99999999999 exceeds the int range.
			Assert.Equal((byte)0, UtilNumber.ToByte("300"));
			Assert.Equal(0, UtilNumber.ToInt("99999999999"));
		}

		[Fact]
		public void NumberConvertersReadTextAndValues()
		{
			Assert.Equal(1234d, UtilNumber.ToDouble("1,234"));
			Assert.Equal(16711680L, UtilNumber.ToLong("16711680"));
			// A double is cut toward zero, so 12.9 gives 12.
			Assert.Equal(12, UtilNumber.ToInt(12.9));
			Assert.Equal(7, UtilNumber.ToInt(7L));
			Assert.Equal((byte)5, UtilNumber.ToByte(" 5 "));
			Assert.Equal(24.5m, UtilNumber.ToDecimal(24.5m));
			Assert.True(UtilNumber.IsDecimal("-0.25"));
		}

		[Fact]
		public void IsIntAcceptsWholeNumbersOnly()
		{
			Assert.True(UtilNumber.IsInt("05"));
			Assert.True(UtilNumber.IsInt("13"));
			Assert.False(UtilNumber.IsInt(""));
			Assert.False(UtilNumber.IsInt("1.5"));
			Assert.False(UtilNumber.IsInt("a"));
		}

		[Fact]
		public void DecimalRoundingAtTwoPlaces()
		{
			// The nearest double to 1.005 lies just below it, so expecting 1.01 means half-up
			// rounding on the value as written.
			Assert.Equal(1.01, UtilNumber.DecRound(1.005, 2));
			Assert.Equal(2.35, UtilNumber.DecRound(2.345, 2));
			Assert.Equal(7.83, UtilNumber.DecRound(7.8333333, 2));
			// DecCeil lifts 7.8333333 to 7.84 but leaves 7.5 alone; DecFloor cuts 7.8666667 to
			// 7.86 and keeps 0.1.
			Assert.Equal(7.84, UtilNumber.DecCeil(7.8333333, 2));
			Assert.Equal(7.5, UtilNumber.DecCeil(7.5, 2));
			Assert.Equal(7.86, UtilNumber.DecFloor(7.8666667, 2));
			Assert.Equal(0.1, UtilNumber.DecFloor(0.1, 2));
		}

		[Fact]
		public void ShiftJisByteCountsAndCuts()
		{
			// Full-width kana count 2 bytes each, ASCII and half-width kana 1 each.
			Assert.Equal(6, UtilString.LenB("あいう"));
			Assert.Equal(3, UtilString.LenB("abc"));
			Assert.Equal(2, UtilString.LenB("ｱｲ"));
			Assert.Equal(0, UtilString.LenB(null));
			// A 5-byte cut of three 2-byte characters stops at 4 bytes rather than split a
			// character; a limit beyond the length returns the whole text.
			Assert.Equal("あい", UtilString.LeftB("あいう", 5));
			Assert.Equal("aあ", UtilString.LeftB("aあい", 4));
			Assert.Equal("C:\\tmp", UtilString.LeftB("C:\\tmp", 100));
		}

		[Fact]
		public void NumberDisplayTexts()
		{
			// The first argument is total digits: 12 with 0 decimals gives 12 grouped
			// placeholders, 5 with 2 gives 3 integer and 2 decimal places.
			Assert.Equal("###,###,###,##0", UtilString.GetFormatString(12, 0));
			Assert.Equal("##0.00", UtilString.GetFormatString(5, 2));
			Assert.Equal("", UtilString.ZeroToNullString(0));
			Assert.Equal("7.5", UtilString.ZeroToNullString(7.5));
		}

		[Fact]
		public void EachSqlDateMemberGivesItsJetLiteral()
		{
			DateTime d = new DateTime(2024, 3, 9, 14, 5, 36);
			Assert.Equal("#2024/03/09 14:05:36#", UtilDate.ToSql(d));
			Assert.Equal("#2024/03/09 14:05:36#", UtilDate.ToSql(d, SqlDateMember.None));
			Assert.Equal("#2024/03/09 14:05:36#", UtilDate.ToSql(d, SqlDateMember.DateTime));
			Assert.Equal("#2024/03/09#", UtilDate.ToSql(d, SqlDateMember.Date));
			Assert.Equal("#2024/03/09 00:00:00#", UtilDate.ToSql(d, SqlDateMember.Lower));
			Assert.Equal("#2024/03/09 14:05:00#", UtilDate.ToSql(d, SqlDateMember.LowerTime));
			Assert.Equal("#2024/03/09 23:59:59#", UtilDate.ToSql(d, SqlDateMember.Upper));
			Assert.Equal("#2024/03/09 23:59:59#", UtilDate.ToSql(d, SqlDateMember.ToOnly));
			Assert.Equal("#2024/03/09 23:59:59#", UtilDate.ToSql(d, SqlDateMember.All));
			Assert.Equal("#2024/03/09#", UtilDate.ToSql(d, (int)SqlDateMember.Date));
		}

		[Fact]
		public void ToDateAndIsDateReadTheCallersFormats()
		{
			Assert.Equal(new DateTime(2024, 3, 1), UtilDate.ToDate("2024/03/01"));
			Assert.Equal(new DateTime(2024, 3, 1), UtilDate.ToDate("2024/3/01"));
			Assert.Equal(new DateTime(2024, 3, 1, 9, 30, 0), UtilDate.ToDate("2024/03/01 09:30"));
			Assert.Equal(new DateTime(2024, 3, 1, 9, 30, 0), UtilDate.ToDate("2024-03-01 09:30:00"));
			DateTime stored = new DateTime(2024, 3, 1, 8, 15, 0);
			// ToString uses the current culture, so ToDate must also read that culture's default
			// format back.
			Assert.Equal(stored, UtilDate.ToDate(stored.ToString()));
			Assert.Equal(stored, UtilDate.ToDate((object)stored));
			Assert.True(UtilDate.IsDate("2024/03/01"));
			Assert.True(UtilDate.IsDate(stored));
			Assert.False(UtilDate.IsDate(""));
			Assert.False(UtilDate.IsDate(null));
			Assert.False(UtilDate.IsDate(DBNull.Value));
			// An impossible day is rejected, not rolled into March.
			Assert.False(UtilDate.IsDate("2024/02/30"));
		}
	}
}
