// Stands in for Excel's automation object (Excel.Application): a range of cells, its font and borders, over NPOI cells and styles.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace ExcelStandIn
{
    /// <summary>
    /// A block of cells, 0-based inside. An address without rows ("B:E") takes every row, one
    /// without columns ("$1:$2") every column. Setting a format on whole columns sets their
    /// column format too, which the cells written later take, as in Excel.
    /// </summary>
    public class Range
    {
        internal const int MaxRow = 65535;
        internal const int MaxColumn = 255;
        internal readonly int Top, Left, Bottom, Right;
        private readonly SheetRange owner;

        internal Range(SheetRange owner, int top, int left, int bottom, int right)
        {
            this.owner = owner;
            this.Top = top;
            this.Left = left;
            this.Bottom = bottom;
            this.Right = right;
        }

        /// <summary>An A1 address: "A1", "A1:D2", "B:E", "$1:$2".</summary>
        internal Range(SheetRange owner, string address)
        {
            this.owner = owner;
            string[] ends = address.Replace("$", "").ToUpperInvariant().Split(':');
            Match first = Regex.Match(ends[0], "^([A-Z]*)([0-9]*)$");
            Match last = Regex.Match(ends[ends.Length - 1], "^([A-Z]*)([0-9]*)$");
            bool rows = first.Groups[2].Value != "";
            bool columns = first.Groups[1].Value != "";
            this.Top = rows ? int.Parse(first.Groups[2].Value) - 1 : 0;
            this.Bottom = rows ? int.Parse(last.Groups[2].Value) - 1 : MaxRow;
            this.Left = columns ? CellReference.ConvertColStringToIndex(first.Groups[1].Value) : 0;
            this.Right = columns ? CellReference.ConvertColStringToIndex(last.Groups[1].Value) : MaxColumn;
        }

        internal Workbook Workbook
        {
            get { return this.owner.Workbook; }
        }

        private ISheet Sheet
        {
            get { return this.owner.Sheet; }
        }

        private bool WholeColumns
        {
            get { return this.Top == 0 && this.Bottom == MaxRow; }
        }

        /// <summary>Typed-in semantics: "'x" is the text x, "" empties, text that reads as a number, or as a time or date in the culture's own patterns, becomes one; other text stays text.</summary>
        public object Value
        {
            set
            {
                foreach (ICell cell in this.Cells())
                {
                    this.Put(cell, value);
                }
            }
        }

        /// <summary>An R1C1 formula, made relative to each cell.</summary>
        public string FormulaR1C1
        {
            set
            {
                foreach (ICell cell in this.Cells())
                {
                    cell.SetCellFormula(ToA1(value, cell.RowIndex, cell.ColumnIndex).TrimStart('='));
                }
            }
        }

        /// <summary>Excel's XlHAlign constants.</summary>
        public object HorizontalAlignment
        {
            set
            {
                HorizontalAlignment align;
                switch (Convert.ToInt32(value))
                {
                    case -4108: align = NPOI.SS.UserModel.HorizontalAlignment.Center; break;
                    case -4131: align = NPOI.SS.UserModel.HorizontalAlignment.Left; break;
                    case -4152: align = NPOI.SS.UserModel.HorizontalAlignment.Right; break;
                    // Excel's other XlHAlign values, such as xlHAlignJustify (-4130) or
                    // xlHAlignFill (5), become General here, whereas Excel applies them.
                    default: align = NPOI.SS.UserModel.HorizontalAlignment.General; break;
                }
                this.Style("H" + align, s => s.Alignment = align);
            }
        }

        /// <summary>Excel's XlVAlign constants.</summary>
        public object VerticalAlignment
        {
            set
            {
                VerticalAlignment align;
                switch (Convert.ToInt32(value))
                {
                    case -4160: align = NPOI.SS.UserModel.VerticalAlignment.Top; break;
                    case -4108: align = NPOI.SS.UserModel.VerticalAlignment.Center; break;
                    // xlBottom (-4107) and Excel's other XlVAlign values, such as justify (-4130)
                    // or distributed (-4117), all become Bottom here, where Excel would justify or
                    // distribute the text.
                    default: align = NPOI.SS.UserModel.VerticalAlignment.Bottom; break;
                }
                this.Style("V" + align, s => s.VerticalAlignment = align);
            }
        }

        public bool WrapText
        {
            set { this.Style("W" + value, s => s.WrapText = value); }
        }

        /// <summary>A format in Japanese Excel's local terms; its colour [赤] is stored as [Red].</summary>
        public string NumberFormatLocal
        {
            set
            {
                string format = value.Replace("[赤]", "[Red]");
                short index = this.Workbook.Book.CreateDataFormat().GetFormat(format);
                this.Style("N" + format, s => s.DataFormat = index);
            }
        }

        /// <summary>Width in characters.</summary>
        public double ColumnWidth
        {
            set
            {
                for (int column = this.Left; column <= this.Right; column++)
                {
                    this.Sheet.SetColumnWidth(column, (int)(value * 256));
                }
            }
        }

        public Font Font
        {
            get { return new Font(this); }
        }

        public Borders Borders
        {
            get { return new Borders(this); }
        }

        public void Merge()
        {
            this.Sheet.AddMergedRegion(new CellRangeAddress(this.Top, this.Bottom, this.Left, this.Right));
        }

        public void Select()
        {
            // Excel's Select selects the whole range; here only the top-left cell becomes the
            // active cell, and no selected area is stored.
            this.Sheet.SetActiveCell(this.Top, this.Left);
        }

        /// <summary>The cells of the range; for whole columns only those that exist.</summary>
        internal IEnumerable<ICell> Cells()
        {
            // Writing Value to whole columns therefore skips empty cells here, while Excel fills
            // every cell of those columns.
            if (this.WholeColumns)
            {
                var existing = new List<ICell>();
                foreach (IRow row in this.Sheet)
                {
                    foreach (ICell cell in row.Cells)
                    {
                        if (cell.ColumnIndex >= this.Left && cell.ColumnIndex <= this.Right)
                        {
                            existing.Add(cell);
                        }
                    }
                }
                return existing;
            }
            var cells = new List<ICell>();
            for (int r = this.Top; r <= this.Bottom; r++)
            {
                IRow row = this.Sheet.GetRow(r) ?? this.Sheet.CreateRow(r);
                for (int c = this.Left; c <= this.Right; c++)
                {
                    ICell cell = row.GetCell(c);
                    if (cell == null)
                    {
                        cell = row.CreateCell(c);
                        ICellStyle columnStyle = this.Sheet.GetColumnStyle(c);
                        if (columnStyle != null)
                        {
                            cell.CellStyle = columnStyle;
                        }
                    }
                    cells.Add(cell);
                }
            }
            return cells;
        }

        /// <summary>Applies one format change to every cell, and to the column formats of whole columns.</summary>
        internal void Style(string change, Action<ICellStyle> apply)
        {
            Workbook workbook = this.Workbook;
            foreach (ICell cell in this.Cells())
            {
                cell.CellStyle = workbook.Derive(cell.CellStyle, change, apply);
            }
            if (this.WholeColumns)
            {
                for (int column = this.Left; column <= this.Right; column++)
                {
                    ICellStyle style = this.Sheet.GetColumnStyle(column) ?? workbook.Book.GetCellStyleAt(15);
                    this.Sheet.SetDefaultColumnStyle(column, workbook.Derive(style, change, apply));
                }
            }
        }

        private void Put(ICell cell, object value)
        {
            string text = value as string;
            double number;
            DateTime date;
            if (value == null || text == "")
            {
                cell.SetCellType(CellType.Blank);
            }
            else if (value is DateTime)
            {
                date = (DateTime)value;
                this.PutDate(cell, DateUtil.GetExcelDate(date), date.TimeOfDay == TimeSpan.Zero ? "yyyy/m/d" : "yyyy/m/d h:mm");
            }
            else if (value is bool)
            {
                cell.SetCellValue((bool)value);
            }
            else if (text == null)
            {
                cell.SetCellValue(Convert.ToDouble(value));
            }
            else if (text.StartsWith("'"))
            {
                cell.SetCellValue(text.Substring(1));
            }
            else if (double.TryParse(text, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.CurrentCulture, out number))
            {
                cell.SetCellValue(number);
            }
            else if (DateTime.TryParseExact(text, new[] { "H:mm", "H:mm:ss" }, CultureInfo.CurrentCulture, DateTimeStyles.None, out date))
            {
                this.PutDate(cell, date.TimeOfDay.TotalDays, "h:mm");
            }
            else if (DateTime.TryParseExact(text, CultureInfo.CurrentCulture.DateTimeFormat.GetAllDateTimePatterns(), CultureInfo.CurrentCulture, DateTimeStyles.None, out date))
            {
                this.Put(cell, date);
            }
            else
            {
                cell.SetCellValue(text);
            }
        }

        /// <summary>A date or time keeps the cell's number format, or gets <paramref name="format"/> if it had none.</summary>
        private void PutDate(ICell cell, double serial, string format)
        {
            cell.SetCellValue(serial);
            if (cell.CellStyle.DataFormat == 0)
            {
                short index = this.Workbook.Book.CreateDataFormat().GetFormat(format);
                cell.CellStyle = this.Workbook.Derive(cell.CellStyle, "N" + format, s => s.DataFormat = index);
            }
        }

        /// <summary>"=SUM(R[-3]C:R[-1]C)" at row 6 (0-based 5), column B gives "=SUM(B3:B5)".</summary>
        private static string ToA1(string formula, int row, int column)
        {
            return Regex.Replace(formula, @"(?<![A-Za-z_])R(\[-?\d+\]|\d+)?C(\[-?\d+\]|\d+)?(?![A-Za-z_(])",
                m => Part(m.Groups[2].Value, column, true) + Part(m.Groups[1].Value, row, false));
        }

        private static string Part(string offset, int at, bool column)
        {
            string absolute = "";
            int index = at;
            if (offset.StartsWith("["))
            {
                index = at + int.Parse(offset.Trim('[', ']'));
            }
            else if (offset != "")
            {
                index = int.Parse(offset) - 1;
                absolute = "$";
            }
            return absolute + (column ? CellReference.ConvertNumToColString(index) : (index + 1).ToString());
        }
    }

    public class Font
    {
        private readonly Range range;

        internal Font(Range range)
        {
            this.range = range;
        }

        public string Name
        {
            set { this.Change("Name=" + value, f => f.FontName = value); }
        }

        public object Size
        {
            set { this.Change("Size=" + value, f => f.FontHeightInPoints = Convert.ToDouble(value)); }
        }

        private void Change(string change, Action<IFont> apply)
        {
            Workbook workbook = this.range.Workbook;
            this.range.Style("F" + change, s => s.SetFont(workbook.Derive(s.GetFont(workbook.Book), change, apply)));
        }
    }

    public class Borders
    {
        private readonly Range range;

        internal Borders(Range range)
        {
            this.range = range;
        }

        /// <summary>Excel's XlBordersIndex constants: 7 left, 8 top, 9 bottom, 10 right, 11 inside vertical, 12 inside horizontal.</summary>
        public Border this[object index]
        {
            get { return new Border(this.range, Convert.ToInt32(index)); }
        }
    }

    public class Border
    {
        private readonly Range range;
        private readonly int index;

        internal Border(Range range, int index)
        {
            this.range = range;
            this.index = index;
        }

        /// <summary>xlLineStyleNone (-4142) clears the line, any other style draws a thin one.</summary>
        public object LineStyle
        {
            set
            {
                BorderStyle line = Convert.ToInt32(value) == -4142 ? BorderStyle.None : BorderStyle.Thin;
                Range r = this.range;
                Workbook workbook = r.Workbook;
                foreach (ICell cell in r.Cells())
                {
                    int row = cell.RowIndex, column = cell.ColumnIndex;
                    bool left = this.index == 7 && column == r.Left || this.index == 11 && column > r.Left;
                    bool top = this.index == 8 && row == r.Top || this.index == 12 && row > r.Top;
                    bool bottom = this.index == 9 && row == r.Bottom || this.index == 12 && row < r.Bottom;
                    bool right = this.index == 10 && column == r.Right || this.index == 11 && column < r.Right;
                    if (left) cell.CellStyle = workbook.Derive(cell.CellStyle, "BL" + line, s => s.BorderLeft = line);
                    if (top) cell.CellStyle = workbook.Derive(cell.CellStyle, "BT" + line, s => s.BorderTop = line);
                    if (bottom) cell.CellStyle = workbook.Derive(cell.CellStyle, "BB" + line, s => s.BorderBottom = line);
                    if (right) cell.CellStyle = workbook.Derive(cell.CellStyle, "BR" + line, s => s.BorderRight = line);
                }
            }
        }
    }
}
