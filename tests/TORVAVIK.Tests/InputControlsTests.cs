/*
 * Each test puts one input control on a live form beside a spare text box, drives it as a user or
 * caller would, and checks its text, its value and the SQL text it writes. Add places the control
 * and the spare box on the form and shows it. Type can then give the control focus, set its text
 * and move focus to the spare box, so the control goes through leaving as after real typing.
 * Dispose disposes the form and with it every control added to it.
 */
using System;
using System.Windows.Forms;
using GrapeCity.Win.Input;
using TORVAVIK.Common.Utility;
using TORVAVIK.Win.Controls;
using Xunit;

namespace TORVAVIK.Tests
{
	public class InputControlsTests : IDisposable
	{
		private readonly Form form = new Form();
		private readonly TextBox other = new TextBox();

		/// <summary>
		/// The spare box is added after the control, so another focus target always exists; showing
		/// the form lets Focus take effect.
		/// </summary>
		private T Add<T>(T control) where T : Control
		{
			form.Controls.Add(control);
			form.Controls.Add(other);
			form.Show();
			return control;
		}

		/// <summary>Types text into the control and leaves it, as a user does.</summary>
		private void Type(Control control, string text)
		{
			// Focus comes before the text and leaves after it, so the control handles the text on
			// leaving; setting Text alone skips that step.
			control.Focus();
			control.Text = text;
			other.Focus();
		}

		public void Dispose()
		{
			form.Dispose();
		}

		[Fact]
		public void EditExPadsOnLeavingAndLeavesAnEmptyFieldEmpty()
		{
			EditEx edit = Add(new EditEx { AutoPad = true, PadString = '0', MaxLength = 5 });
			// Setting Text directly keeps "42" as it is; only Type, which leaves the box, pads it
			// with '0' up to MaxLength 5, giving "00042".
			edit.Text = "42";
			Assert.Equal("42", edit.Text);
			Type(edit, "42");
			Assert.Equal("00042", edit.Text);
			Assert.Equal("'00042'", edit.ToSql());
			// An empty field is not padded to "00000"; ToSql writes '' by default and NULL only
			// with SqlStringMember.None.
			Type(edit, "");
			Assert.Equal("", edit.Text);
			Assert.Equal("''", edit.ToSql());
			Assert.Equal(" NULL ", edit.ToSql(SqlStringMember.None));
		}

		[Fact]
		public void NumberExSetValueClampsAndClearsOnBadInput()
		{
			NumberEx number = Add(new NumberEx { MinValue = 0, MaxValue = 999 });
			int changes = 0;
			// Four changes are expected: 12.5, then 999 from 1500 clamped to MaxValue, then 0 from
			// -3 clamped to MinValue, then null from unreadable text.
			number.ValueChanged += delegate { changes++; };
			number.SetValue("12.5");
			Assert.Equal(12.5m, number.Value);
			Assert.Equal("12.5", number.ToSql());
			number.SetValue(1500);
			Assert.Equal(999m, number.Value);
			number.SetValue("-3");
			Assert.Equal(0m, number.Value);
			Assert.Equal("0", number.ToSql());
			number.SetValue("abc");
			Assert.Null(number.Value);
			Assert.Equal(" NULL ", number.ToSql());
			// With true, ToSql writes 0 in place of NULL for an empty value.
			Assert.Equal(" 0 ", number.ToSql(true));
			Assert.Equal(4, changes);
		}

		[Fact]
		public void DateExReadsTypedTextAndWritesSqlForEveryMember()
		{
			// Format and DisplayFormat both hold only year and month, so typed "2024/06" reads as
			// 1 June 2024.
			DateEx date = Add(new DateEx { Format = new DateFormat("yyyy/MM", "", ""), DisplayFormat = new DateDisplayFormat("yyyy/MM", "", "") });
			Type(date, "2024/06");
			Assert.Equal(new DateTime(2024, 6, 1), date.Value.BaseDate);
			Assert.Equal("2024/06", date.Text);

			// The value keeps day and time though the text shows "2024/05". From 13:31:20, Date
			// and Lower cut to the day, Upper, ToOnly and All run to 23:59:59, and LowerTime drops
			// the seconds. None and DateTime keep all of it. ToSql with no member matches Lower,
			// and the int overload matches the member.
			date.Value = new DateTime(2024, 5, 15, 13, 31, 20);
			Assert.Equal("2024/05", date.Text);
			Assert.Equal("#2024/05/15 13:31:20#", date.ToSql(SqlDateMember.None));
			Assert.Equal("#2024/05/15#", date.ToSql(SqlDateMember.Date));
			Assert.Equal("#2024/05/15 13:31:20#", date.ToSql(SqlDateMember.DateTime));
			Assert.Equal("#2024/05/15 00:00:00#", date.ToSql(SqlDateMember.Lower));
			Assert.Equal("#2024/05/15 00:00:00#", date.ToSql());
			Assert.Equal("#2024/05/15 23:59:59#", date.ToSql(SqlDateMember.Upper));
			Assert.Equal("#2024/05/15 13:31:00#", date.ToSql(SqlDateMember.LowerTime));
			Assert.Equal("#2024/05/15 23:59:59#", date.ToSql(SqlDateMember.ToOnly));
			Assert.Equal("#2024/05/15 23:59:59#", date.ToSql(SqlDateMember.All));
			Assert.Equal("#2024/05/15 23:59:59#", date.ToSql((int)SqlDateMember.Upper));
			// ToStringSql writes quoted text with spaces around it, not a # literal; with no
			// member it writes only the date.
			Assert.Equal(" '2024/05/15 13:31:00' ", date.ToStringSql(SqlDateMember.LowerTime));
			Assert.Equal(" '2024/05/15 23:59:59' ", date.ToStringSql(SqlDateMember.Upper));
			Assert.Equal(" '2024/05/15' ", date.ToStringSql());

			// Unreadable text clears both Value and Text, and both SQL forms then write NULL.
			date.SetValue("not a date");
			Assert.Null(date.Value);
			Assert.Equal("", date.Text);
			Assert.Equal(" NULL ", date.ToSql());
			Assert.Equal(" NULL ", date.ToStringSql());
			date.SetValue("2024/05/15");
			// Typing an empty text over a held date clears the value.
			Type(date, "");
			Assert.Null(date.Value);
			Assert.Equal(" NULL ", date.ToSql((int)SqlDateMember.Date));
		}

		[Fact]
		public void ComboExSelectsAndWritesSqlByEachMember()
		{
			ComboEx combo = Add(new ComboEx { DropDownStyle = ComboBoxStyle.DropDownList });
			// The blank first item has value -1; index 0 is then the "nothing chosen" entry that
			// later SQL checks rely on.
			combo.SetItem("", -1, "");
			combo.SetItem("東京", "13", "都");
			combo.SetItem("大阪", "27", "府");

			// Matching "27" against Value picks index 2. The other members of that item are then
			// written. Matching the first item's description switches to index 1.
			combo.SetSelectedIndex("27", TargetMember.Value);
			Assert.Equal(2, combo.SelectedIndex);
			Assert.Equal("'大阪'", combo.ToSql());
			Assert.Equal("'27'", combo.ToSql(TargetMember.Value, SqlStringMember.Normal));
			Assert.Equal("'府'", combo.ToSql(TargetMember.Description, SqlStringMember.Normal));
			combo.SetSelectedIndex("都", TargetMember.Description);
			Assert.Equal("'13'", combo.ToSql(TargetMember.Value, SqlStringMember.Normal));
			combo.SetSelectedIndex("東京");
			Assert.Equal(1, combo.SelectedIndex);

			// Selecting "" picks the blank item at index 0, whose content writes '' or, with None,
			// NULL.
			combo.SetSelectedIndex("");
			Assert.Equal(0, combo.SelectedIndex);
			Assert.Equal("''", combo.ToSql());
			Assert.Equal(" NULL ", combo.ToSql(SqlStringMember.None));
			// A text matching no item, with -1 as the fallback index, leaves nothing selected;
			// Value and Description then write NULL.
			combo.SetSelectedIndex("京都", TargetMember.Content, -1);
			Assert.Equal(-1, combo.SelectedIndex);
			Assert.Equal(" NULL ", combo.ToSql(TargetMember.Value, SqlStringMember.Normal));
			Assert.Equal(" NULL ", combo.ToSql(TargetMember.Description, SqlStringMember.Normal));

			combo.Items.Clear();
			Assert.Equal(0, combo.SetItem("x"));
		}

		[Fact]
		public void ComboExRefusesTextPastItsLength()
		{
			// The test shows that, counted as bytes, three full-width characters fit MaxLength 6
			// and a fourth is refused, keeping the old text. Counted as characters, five fit but
			// seven letters do not.
			ComboEx combo = Add(new ComboEx { DropDownStyle = ComboBoxStyle.DropDown, MaxLength = 6, LengthAsByte = true });
			combo.Text = "あいう";
			combo.Text = "あいうえ";
			Assert.Equal("あいう", combo.Text);
			combo.LengthAsByte = false;
			combo.Text = "あいうえお";
			Assert.Equal("あいうえお", combo.Text);
			combo.Text = "abcdefg";
			Assert.Equal("あいうえお", combo.Text);
		}

		[Fact]
		public void ListExSelectsAndWritesSqlByEachMember()
		{
			// An empty list writes NULL; SetItem returns the new item's index.
			ListEx list = Add(new ListEx());
			Assert.Equal(" NULL ", list.ToSql());
			list.SetItem("PDF", "p1", "cups");
			Assert.Equal(1, list.SetItem("Laser", "p2", "lan"));

			list.SelectedIndex = 1;
			Assert.Equal("Laser", list.SelectedItem.Content);
			Assert.Equal("'Laser'", list.ToSql());
			Assert.Equal("'p2'", list.ToSql(TargetMember.Value, SqlStringMember.Normal));
			Assert.Equal("'lan'", list.ToSql(TargetMember.Description, SqlStringMember.Normal));

			// A blank item with null value and description: Content writes '' (NULL with None),
			// while Value writes NULL.
			list.SetItem("", null, null);
			list.SelectedIndex = 2;
			Assert.Equal("''", list.ToSql());
			Assert.Equal(" NULL ", list.ToSql(SqlStringMember.None));
			Assert.Equal(" NULL ", list.ToSql(TargetMember.Value, SqlStringMember.Normal));
		}
	}
}
