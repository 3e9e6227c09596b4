/*
 * Drives SheetEx through the single DataGridView inside it and checks four things: header-click
 * sorting, combo cells read and written by item value, text editors limited by byte length, and
 * .xls output read back with NPOI. Each test sets MaxColumns and MaxRows before touching cells,
 * and Dispose disposes the sheet.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle.Editors;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using TORVAVIK.Win.Controls;
using Xunit;

namespace TORVAVIK.Tests
{
	public class SheetExTests : IDisposable
	{
		private readonly SheetEx sheet = new SheetEx();
		private readonly DataGridView grid;

		public SheetExTests()
		{
			grid = sheet.Controls.OfType<DataGridView>().Single();
		}

		public void Dispose()
		{
			sheet.Dispose();
		}

		private string[] Column(int column)
		{
			// Reads the text of each row in one column, top to bottom.
			return Enumerable.Range(0, sheet.MaxRows).Select(row => sheet[column, row].Text).ToArray();
		}

		[Fact]
		public void HeaderClickSortsAscendingThenDescending()
		{
			sheet.AutoSort = true;
			sheet.MaxColumns = 2;
			sheet.MaxRows = 3;
			string[] names = { "b", "c", "a" };
			for (int row = 0; row < 3; row++)
			{
				sheet[0, row].Value = row;
				sheet[1, row].Value = names[row];
			}
			// OnColumnHeaderMouseClick is protected, so reflection raises a left click on column
			// 1's header (row -1) as the grid itself would.
			MethodInfo click = typeof(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic | BindingFlags.Instance);
			Action clickHeader = () => click.Invoke(grid, new object[] { new DataGridViewCellMouseEventArgs(1, -1, 0, 0, new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)) });

			// The first click sorts names ascending, and column 0 moves with its rows: "b","c","a"
			// with 0,1,2 becomes "a","b","c" with 2,0,1. The caption then ends with
			// SortDescString, and after the second click with SortAscString.
			clickHeader();
			Assert.Equal(new[] { "a", "b", "c" }, Column(1));
			Assert.Equal(new[] { "2", "0", "1" }, Column(0));
			Assert.EndsWith(sheet.SortDescString, sheet.ColumnHeaders[1].Value.ToString());

			clickHeader();
			Assert.Equal(new[] { "c", "b", "a" }, Column(1));
			Assert.EndsWith(sheet.SortAscString, sheet.ColumnHeaders[1].Value.ToString());
		}

		[Fact]
		public void SupComboValueRoundTripsByItemValueAndFallsBackToTheBlankItem()
		{
			sheet.MaxColumns = 1;
			sheet.MaxRows = 2;
			// The first item, with value -1 and empty text, is what an unknown value falls back
			// to.
			List<ComboItem> items = new List<ComboItem>
			{
				new ComboItem(0, null, "", "", -1),
				new ComboItem(0, null, "Train", "rail", "01"),
				new ComboItem(0, null, "Bus", "road", "02"),
			};
			sheet.SetSuperiorComboEditor(0, items, "BDT502.TRANSPORT", false, ImeMode.Disable);

			// Setting by item value "02" shows "Bus"; the Description member reads "road".
			sheet.SetSupComboValue(0, 0, "02");
			Assert.Equal("02", sheet.GetSupComboValue(0, 0));
			Assert.Equal("Bus", sheet[0, 0].Text);
			Assert.Equal("road", sheet.GetSupComboValue(0, 0, TargetMember.Description));

			// "99" matches no item value, so the cell reads -1 and shows empty text.
			sheet.SetSupComboValue(0, 1, "99");
			Assert.Equal(-1, sheet.GetSupComboValue(0, 1));
			Assert.Equal("", sheet[0, 1].Text);
		}

		[Fact]
		public void TextEditorLimitsTypedInputToTheByteLength()
		{
			using (Form form = new Form())
			{
				form.Controls.Add(sheet);
				form.Show();
				sheet.MaxColumns = 2;
				sheet.MaxRows = 1;
				sheet.SetColumn(0, "Name", 100);
				// Column 0 allows 4 bytes; column 1 allows 3 and is passed true, which the check
				// below shows as a code cell.
				sheet.SetTextEditor(0, 4, ImeMode.Hiragana);
				sheet.SetTextEditor(1, 3, ImeMode.Disable, true);

				grid.CurrentCell = grid[0, 0];
				grid.BeginEdit(true);
				// The test shows two of these characters filling the 4 bytes, so the third is cut.
				grid.EditingControl.Text = "あいう";
				grid.EndEdit();
				Assert.Equal("あい", sheet[0, 0].Text);

				// A code cell also drops spaces and full-width characters.
				sheet[1, 0].Text = " aあ1-Z ";
				// Dropping the spaces and "あ" leaves "a1-Z", and the 3-byte limit then drops "Z".
				Assert.Equal("a1-", sheet[1, 0].Text);
			}
		}

		[Fact]
		public void ExcelSaveWritesTheVisibleColumnsUpToTheRightLimitWithTheirCaptions()
		{
			string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
			Directory.CreateDirectory(folder);
			sheet.MaxColumns = 4;
			sheet.MaxRows = 2;
			sheet.SetColumn(0, "Code", 50);
			// Column 1 is passed true and is expected to be missing from the file.
			sheet.SetColumn(1, "Secret", 50, Color.White, true);
			sheet.SetColumn(2, "Price", 80);
			// With a number editor, the text "1234" is saved as the numeric cell 1234.
			sheet.SetNumberEditor(2, 6, 0, 0m, 999999m);
			sheet[0, 0].Text = "001";
			sheet[1, 0].Text = "hidden";
			sheet[2, 0].Value = "1234";
			sheet[3, 0].Text = "right of the limit";
			try
			{
				// Column 3 lies past the right limit given here and must not be written.
				sheet.SaveXlsFileEx(folder, "list.xls", Color.Black, true, Color.White, Color.Navy, 0, 2, false, "Sheet");
			}
			catch (Win32Exception)
			{
				// Nothing here opens .xls files; the file is written before it is opened.
			}

			using (FileStream file = File.OpenRead(Path.Combine(folder, "list.xls")))
			{
				ISheet saved = new HSSFWorkbook(file).GetSheetAt(0);
				// The sheet takes the file's name; row 0 holds only the captions "Code" and
				// "Price", and row 1 ends after two cells.
				Assert.Equal("list.xls", saved.SheetName);
				Assert.Equal(new[] { "Code", "Price" }, saved.GetRow(0).Cells.Select(c => c.StringCellValue).ToArray());
				Assert.Equal("001", saved.GetRow(1).GetCell(0).StringCellValue);
				Assert.Equal(1234, saved.GetRow(1).GetCell(1).NumericCellValue);
				Assert.Equal(2, saved.GetRow(1).LastCellNum);
			}
			Directory.Delete(folder, true);
		}
	}
}
