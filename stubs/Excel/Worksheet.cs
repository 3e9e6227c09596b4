// Stands in for Excel's automation object (Excel.Application): the worksheet and its page setup, over an NPOI sheet.
using System;
using System.Runtime.CompilerServices;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace ExcelStandIn
{
    /// <summary>
    /// Excel's parameterized properties Range, Columns and Cells are C# indexers renamed with
    /// IndexerName. C# allows one such name per class, so each sits in its own class of the chain.
    /// </summary>
    public class SheetRange
    {
        internal readonly Workbook Workbook;
        internal readonly ISheet Sheet;

        internal SheetRange(Workbook workbook, ISheet sheet)
        {
            this.Workbook = workbook;
            this.Sheet = sheet;
        }

        [IndexerName("Range")]
        public Range this[string address]
        {
            get { return new Range(this, address); }
        }
    }

    public class SheetColumns : SheetRange
    {
        internal SheetColumns(Workbook workbook, ISheet sheet) : base(workbook, sheet)
        {
        }

        /// <summary>Whole columns, such as "B:E".</summary>
        [IndexerName("Columns")]
        public new Range this[string address]
        {
            get { return new Range(this, address); }
        }
    }

    public class SheetCells : SheetColumns
    {
        internal SheetCells(Workbook workbook, ISheet sheet) : base(workbook, sheet)
        {
        }

        /// <summary>One cell; row and column count from 1.</summary>
        [IndexerName("Cells")]
        public Range this[int row, int column]
        {
            get { return new Range(this, row - 1, column - 1, row - 1, column - 1); }
        }
    }

    public class Worksheet : SheetCells
    {
        internal Worksheet(Workbook workbook, ISheet sheet) : base(workbook, sheet)
        {
        }

        /// <summary>Every cell of the sheet.</summary>
        public Range Cells
        {
            get { return new Range(this, 0, 0, Range.MaxRow, Range.MaxColumn); }
        }

        public string Name
        {
            get { return this.Sheet.SheetName; }
            set { this.Workbook.Book.SetSheetName(this.Index, value); }
        }

        public PageSetup PageSetup
        {
            get { return new PageSetup(this.Sheet); }
        }

        private int Index
        {
            get { return this.Workbook.Book.GetSheetIndex(this.Sheet); }
        }

        /// <summary>Makes this the active, only selected sheet.</summary>
        public void Select()
        {
            this.Workbook.Book.SetActiveSheet(this.Index);
            this.Workbook.Book.SetSelectedTab(this.Index);
        }

        /// <summary>Copies the sheet, with its cells, styles, merges and page setup, to just after the sheet given.</summary>
        public void Copy(object After)
        {
            ISheet copy = this.Workbook.Book.CloneSheet(this.Index);
            copy.IsSelected = false;
            this.Workbook.Book.SetSheetOrder(copy.SheetName, ((Worksheet)After).Index + 1);
        }
    }

    /// <summary>Margins come in points; enumerations come as Excel's constants.</summary>
    public class PageSetup
    {
        private readonly ISheet sheet;

        internal PageSetup(ISheet sheet)
        {
            this.sheet = sheet;
        }

        public string LeftHeader { set { this.sheet.Header.Left = value; } }
        public string CenterHeader { set { this.sheet.Header.Center = value; } }
        public string RightHeader { set { this.sheet.Header.Right = value; } }
        public string LeftFooter { set { this.sheet.Footer.Left = value; } }
        public string CenterFooter { set { this.sheet.Footer.Center = value; } }
        public string RightFooter { set { this.sheet.Footer.Right = value; } }

        /// <summary>Rows such as "$1:$2"; "" repeats none.</summary>
        public string PrintTitleRows
        {
            set
            {
                var rows = value == "" ? null : new Range(null, value);
                this.sheet.RepeatingRows = rows == null ? null : new CellRangeAddress(rows.Top, rows.Bottom, -1, -1);
            }
        }

        /// <summary>Columns such as "$A:$A"; "" repeats none.</summary>
        public string PrintTitleColumns
        {
            set
            {
                var columns = value == "" ? null : new Range(null, value);
                this.sheet.RepeatingColumns = columns == null ? null : new CellRangeAddress(-1, -1, columns.Left, columns.Right);
            }
        }

        public double LeftMargin { set { this.sheet.SetMargin(MarginType.LeftMargin, value / 72); } }
        public double RightMargin { set { this.sheet.SetMargin(MarginType.RightMargin, value / 72); } }
        public double TopMargin { set { this.sheet.SetMargin(MarginType.TopMargin, value / 72); } }
        public double BottomMargin { set { this.sheet.SetMargin(MarginType.BottomMargin, value / 72); } }
        public bool CenterHorizontally { set { this.sheet.HorizontallyCenter = value; } }
        public bool CenterVertically { set { this.sheet.VerticallyCenter = value; } }

        /// <summary>xlPortrait 1, xlLandscape 2.</summary>
        public object Orientation { set { this.sheet.PrintSetup.Landscape = Convert.ToInt32(value) == 2; } }

        /// <summary>Excel's paper constants are the file's paper codes (xlPaperA4 = 9).</summary>
        public object PaperSize { set { this.sheet.PrintSetup.PaperSize = (short)Convert.ToInt32(value); } }

        /// <summary>False fits the sheet to FitToPagesWide x FitToPagesTall pages; a number scales by that percentage.</summary>
        public object Zoom
        {
            set
            {
                this.sheet.FitToPage = value is bool;
                if (!(value is bool))
                {
                    this.sheet.PrintSetup.Scale = (short)Convert.ToInt32(value);
                }
            }
        }

        /// <summary>False sets no limit.</summary>
        public object FitToPagesWide { set { this.sheet.PrintSetup.FitWidth = (short)(value is bool ? 0 : Convert.ToInt32(value)); } }
        public object FitToPagesTall { set { this.sheet.PrintSetup.FitHeight = (short)(value is bool ? 0 : Convert.ToInt32(value)); } }
    }
}
