// Stands in for Excel's automation object (Excel.Application): the application, its workbooks and sheets, kept as .xls through NPOI.
using System.Collections.Generic;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;

namespace ExcelStandIn
{
    /// <summary>What CreateObject("Excel.Application") makes; TORVAVIK's Excel class drives it by name.</summary>
    [ComVisible(true), ProgId("Excel.Application")]
    public class Application
    {
        public bool DisplayAlerts { get; set; } = true;

        public Workbooks Workbooks { get; } = new Workbooks();

        public double InchesToPoints(double inches)
        {
            return inches * 72;
        }

        /// <summary>A range on the active sheet of the active workbook.</summary>
        [IndexerName("Range")]
        public Range this[string address]
        {
            get { return this.Workbooks.Active.ActiveSheet[address]; }
        }

        public void Quit()
        {
        }
    }

    public class Workbooks
    {
        internal Workbook Active;

        /// <summary>A new book holds one sheet.</summary>
        public Workbook Add()
        {
            var book = new HSSFWorkbook();
            book.CreateSheet("Sheet1");
            return this.Active = new Workbook(book);
        }

        public Workbook Open(string Filename)
        {
            using (var stream = File.OpenRead(Filename))
            {
                return this.Active = new Workbook(new HSSFWorkbook(stream));
            }
        }
    }

    public class Workbook
    {
        internal readonly HSSFWorkbook Book;
        private readonly Dictionary<string, ICellStyle> styles = new Dictionary<string, ICellStyle>();
        private readonly Dictionary<string, IFont> fonts = new Dictionary<string, IFont>();

        internal Workbook(HSSFWorkbook book)
        {
            this.Book = book;
            this.Worksheets = new Sheets(this);
        }

        public Sheets Worksheets { get; }

        internal Worksheet ActiveSheet
        {
            get { return new Worksheet(this, this.Book.GetSheetAt(this.Book.ActiveSheetIndex)); }
        }

        /// <summary>
        /// Formulas are saved uncalculated and marked for calculation when the file is opened:
        /// NPOI 2.4.1's evaluator fails under Mono (negative hash codes in its cell cache).
        /// </summary>
        public void SaveAs(string Filename)
        {
            for (int i = 0; i < this.Book.NumberOfSheets; i++)
            {
                this.Book.GetSheetAt(i).ForceFormulaRecalculation = true;
            }
            using (var stream = File.Create(Filename))
            {
                this.Book.Write(stream);
            }
        }

        public void Close(bool SaveChanges)
        {
        }

        /// <summary>The style <paramref name="from"/> with one change; the same change of the same style gives the same style.</summary>
        internal ICellStyle Derive(ICellStyle from, string change, System.Action<ICellStyle> apply)
        {
            string key = from.Index + "|" + change;
            ICellStyle style;
            if (!this.styles.TryGetValue(key, out style))
            {
                style = this.Book.CreateCellStyle();
                style.CloneStyleFrom(from);
                apply(style);
                this.styles[key] = style;
            }
            return style;
        }

        /// <summary>The font <paramref name="from"/> with one change, made once.</summary>
        internal IFont Derive(IFont from, string change, System.Action<IFont> apply)
        {
            string key = from.Index + "|" + change;
            IFont font;
            if (!this.fonts.TryGetValue(key, out font))
            {
                font = this.Book.CreateFont();
                font.FontName = from.FontName;
                font.FontHeight = from.FontHeight;
                font.Boldweight = from.Boldweight;
                font.IsItalic = from.IsItalic;
                font.Underline = from.Underline;
                font.Color = from.Color;
                apply(font);
                this.fonts[key] = font;
            }
            return font;
        }
    }

    public class Sheets
    {
        private readonly Workbook workbook;

        internal Sheets(Workbook workbook)
        {
            this.workbook = workbook;
        }

        public int Count
        {
            get { return this.workbook.Book.NumberOfSheets; }
        }

        /// <summary>Sheets count from 1.</summary>
        public Worksheet this[int index]
        {
            get { return new Worksheet(this.workbook, this.workbook.Book.GetSheetAt(index - 1)); }
        }
    }
}
