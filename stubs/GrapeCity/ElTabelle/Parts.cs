// Stands in for GrapeCity ElTabelle's sheet parts (cells, rows, columns, headers, ranges, layout data), which cannot be had here.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle.Editors;

namespace GrapeCity.Win.ElTabelle
{
    /// <summary>
    /// Keeps sheet parts that hold their own state and report changes to their owning Sheet.
    /// Setting a header value, or a column's width or hidden flag, calls Sync to rebuild the grid.
    /// Writing a cell's value or text calls Touch to repaint, and calls OnValueChanged with the
    /// cell's column and row indexes when the stored value differs from the one before. A Cell uses
    /// its own colour, font or editor first and falls back through its row, then its column or the
    /// sheet, in the order each property lists. Value and Text are converted through the editor it
    /// finds; with no editor, a DBNull value is stored as null. Position reads leading letters and
    /// then digits, so "B3" gives column 1, row 2. A Range made from "*:*" covers the whole sheet
    /// only once On is called with that sheet. SheetData carries a column layout string, and
    /// SheetDataConverter turns it to and from text.
    /// </summary>
    public enum SortOrder { Ascending, Descending }
    [Flags] public enum DataTransferMode { Value = 1, Values = 1, ValuesAndText = 1, BackColor = 2, All = 0xFF, OneCell = 0x100 }
    public enum AlignHorizontal { NotSet, Center }
    public enum BorderLineStyle { Thin = 1, Medium = 2 }
    [Flags] public enum Borders
    {
        LeftBorder = 1, TopBorder = 2, RightBorder = 4, BottomBorder = 8, HorizontalBorder = 16, VerticalBorder = 32,
        Outside = 15, Inside = 48, All = 63, AllInside = 63
    }
    public enum CellNotifyEvents { ValueChanged, MutationValue, CellEnable, ChangeEditor }
    // The layouts that would set these came in SheetData, which is gone; each form that tests None or Detail never
    // sets it, so they share the default.
    public enum EditType { Default = 0, None = 0, ReadOnly = 1 }
    public enum ViewMode { Default = 0, Detail = 0, Row = 1 }
    public enum MouseWheelAction { Scroll }
    public enum Command { LastFromCell = 12 }
    public enum BlocksType { Selection }
    public enum ClippingAction { Copy, Paste }

    public class ClickEventArgs : EventArgs
    {
        public ClickEventArgs(int column, int row) { Column = column; Row = row; }
        public int Column { get; }
        public int Row { get; }
    }
    public class LeaveCellEventArgs : EventArgs
    {
        public LeaveCellEventArgs(Position newPosition) { NewPosition = newPosition; }
        public Position NewPosition { get; }
    }
    public class CellNotifyEventArgs : EventArgs
    {
        public CellNotifyEventArgs(CellNotifyEvents name, Position position) { Name = name; Position = position; }
        public CellNotifyEvents Name { get; }
        public Position Position { get; }
    }
    public class ValueChangedEventArgs : EventArgs
    {
        public ValueChangedEventArgs(Position position) { Position = position; }
        public Position Position { get; }
    }
    public class ClippingDataEventArgs : EventArgs
    {
        public ClippingDataEventArgs(ClippingAction clippingAction) { ClippingAction = clippingAction; }
        public ClippingAction ClippingAction { get; }
    }

    /// <summary>A cell address, column first; "A1" style text is also taken.</summary>
    public class Position
    {
        public Position(int column, int row) { Column = column; Row = row; }
        public Position(string a1)
        {
            int i = 0, col = 0;
            for (; i < a1.Length && char.IsLetter(a1[i]); i++) col = col * 26 + char.ToUpperInvariant(a1[i]) - 'A' + 1;
            Column = col - 1;
            Row = int.Parse(a1.Substring(i), CultureInfo.InvariantCulture) - 1;
        }
        public int Column { get; }
        public int Row { get; }
    }

    /// <summary>A block of cells, column first; "*:*" is every cell of the sheet it is used on.</summary>
    public class Range
    {
        public Range(int leftColumn, int topRow, int rightColumn, int bottomRow)
        {
            LeftColumn = leftColumn; TopRow = topRow; RightColumn = rightColumn; BottomRow = bottomRow;
        }
        public Range(string text)
        {
            string[] ends = text.Split(':');
            if (ends[0] == "*" && ends[ends.Length - 1] == "*") { Whole = true; return; }
            Position from = new Position(ends[0]), to = new Position(ends[ends.Length - 1]);
            LeftColumn = from.Column; TopRow = from.Row; RightColumn = to.Column; BottomRow = to.Row;
        }
        internal readonly bool Whole;
        public int LeftColumn { get; }
        public int TopRow { get; }
        public int RightColumn { get; }
        public int BottomRow { get; }
        internal Range On(Sheet sheet) { return Whole ? new Range(0, 0, sheet.MaxColumns - 1, sheet.MaxRows - 1) : this; }
    }

    public class BorderLine
    {
        public BorderLine(Color color, BorderLineStyle style) { Color = color; Style = style; }
        internal readonly Color Color;
        internal readonly BorderLineStyle Style;
    }

    public class SortItem
    {
        public SortItem(int column, bool caseSensitive, SortOrder order) { Column = column; CaseSensitive = caseSensitive; Order = order; }
        internal readonly int Column;
        internal readonly bool CaseSensitive;
        internal readonly SortOrder Order;
    }

    public class ShortCuts
    {
        internal readonly Dictionary<Keys, int[]> map = new Dictionary<Keys, int[]>();
        public void Add(Keys key, int[] commands) { map[key] = commands; }
    }

    /// <summary>
    /// A sheet's column layout as a form's resx holds it: one "caption,width" per column, separated by ";".
    /// An empty caption leaves the header without a value.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(SheetDataConverter))]
    public class SheetData
    {
        internal SheetData(string layout) { Layout = layout ?? ""; }
        internal readonly string Layout;
        public override string ToString() { return Layout; }
    }

    public class SheetDataConverter : TypeConverter
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
        }
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            return value is string ? new SheetData((string)value) : base.ConvertFrom(context, culture, value);
        }
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            return destinationType == typeof(string) && value is SheetData ? value.ToString() : base.ConvertTo(context, culture, value, destinationType);
        }
    }

    public class HeaderCell
    {
        readonly Sheet sheet;
        object value;
        internal HeaderCell(Sheet sheet) { this.sheet = sheet; }
        public object Value { get { return value; } set { this.value = value; sheet.Sync(); } }
        public string Caption { get { return value == null ? "" : value.ToString(); } }
    }

    public class ColumnHeaders
    {
        readonly Sheet sheet;
        internal ColumnHeaders(Sheet sheet) { this.sheet = sheet; }
        public HeaderCell this[int column] { get { return sheet.columns[column].Header; } }
        public HeaderCell this[int column, int row] { get { return this[column]; } }
        public Font Font
        {
            get { return sheet.grid.ColumnHeadersDefaultCellStyle.Font ?? sheet.Font; }
            set { sheet.grid.ColumnHeadersDefaultCellStyle.Font = value; }
        }
        public int MaxColumns { get { return sheet.MaxColumns; } }
        public bool AllowResize { get { return sheet.grid.AllowUserToResizeColumns; } set { sheet.grid.AllowUserToResizeColumns = value; } }
        public event EventHandler<ClickEventArgs> HeaderClick;
        public event EventHandler<ClickEventArgs> HeaderDoubleClick;
        internal void OnClick(int column, bool twice)
        {
            EventHandler<ClickEventArgs> handler = twice ? HeaderDoubleClick : HeaderClick;
            if (handler != null) handler(sheet, new ClickEventArgs(column, -1));
        }
    }

    public class RowHeaders
    {
        readonly Sheet sheet;
        internal RowHeaders(Sheet sheet) { this.sheet = sheet; }
        public Font Font
        {
            get { return sheet.grid.RowHeadersDefaultCellStyle.Font ?? sheet.Font; }
            set { sheet.grid.RowHeadersDefaultCellStyle.Font = value; }
        }
        public bool Visible { get { return sheet.grid.RowHeadersVisible; } set { sheet.grid.RowHeadersVisible = value; } }
        public bool HighLight { get; set; }
        public event EventHandler<ClickEventArgs> HeaderDoubleClick;
        internal void OnDoubleClick(int row)
        {
            if (HeaderDoubleClick != null) HeaderDoubleClick(sheet, new ClickEventArgs(-1, row));
        }
    }

    public class Column
    {
        readonly Sheet sheet;
        int width = 80;
        bool hidden;
        internal Column(Sheet sheet) { this.sheet = sheet; Header = new HeaderCell(sheet); }
        internal readonly HeaderCell Header;
        public int Width { get { return width; } set { width = value; sheet.Sync(); } }
        public bool Hidden { get { return hidden; } set { hidden = value; sheet.Sync(); } }
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
        public Color DisabledBackColor { get; set; }
        public EditorBase Editor { get; set; }
        public ImeMode ImeMode { get; set; } = ImeMode.NoControl;
        public object Tag { get; set; }
        public AlignHorizontal AlignHorizontal { get; set; }
        public bool Enabled { get; set; } = true;

        internal void CopyFrom(Column source, bool all)
        {
            width = source.width;
            hidden = source.hidden;
            if (!all) return;
            BackColor = source.BackColor; ForeColor = source.ForeColor; DisabledBackColor = source.DisabledBackColor;
            Editor = source.Editor; ImeMode = source.ImeMode; Tag = source.Tag; AlignHorizontal = source.AlignHorizontal; Enabled = source.Enabled;
        }
    }

    public class Columns
    {
        readonly Sheet sheet;
        internal Columns(Sheet sheet) { this.sheet = sheet; }
        public Column this[int column] { get { return sheet.columns[column]; } }
    }

    public class Row
    {
        readonly Sheet sheet;
        internal readonly List<Cell> Cells = new List<Cell>();
        internal Row(Sheet sheet) { this.sheet = sheet; }
        public EditorBase Editor { get; set; }
        public AlignHorizontal AlignHorizontal { get; set; }
        public Font Font { get; set; }
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
        public Color DisabledBackColor { get; set; }
        public Color DisabledForeColor { get; set; }
        public object Tag { get; set; }
        public void SetBorder(BorderLine line, Borders borders)
        {
            int row = sheet.rows.IndexOf(this);
            sheet.SetBorder(new Range(0, row, sheet.MaxColumns - 1, row), line, borders);
        }
    }

    public class Rows
    {
        readonly Sheet sheet;
        internal Rows(Sheet sheet) { this.sheet = sheet; }
        public Row this[int row] { get { return sheet.rows[row]; } }
        public void SetAllRowsHeight(int height)
        {
            sheet.grid.RowTemplate.Height = height;
            foreach (DataGridViewRow row in sheet.grid.Rows) row.Height = height;
        }
    }

    /// <summary>
    /// One cell. Its editor turns Text and Value into each other; colours, font and editor fall back from the cell
    /// to its row, then its column, then the sheet.
    /// </summary>
    public class Cell
    {
        readonly Sheet sheet;
        readonly Row row;
        readonly Column column;
        internal object value;
        internal Color back, fore, disabledBack;
        internal Font font;
        internal EditorBase editor;
        internal ImeMode imeMode = ImeMode.NoControl;
        // Left, top, right, bottom.
        internal readonly BorderLine[] Lines = new BorderLine[4];

        internal Cell(Sheet sheet, Row row, Column column) { this.sheet = sheet; this.row = row; this.column = column; }

        public object Value
        {
            get { return value; }
            set { object before = this.value; EditorBase e = Editor; this.value = e != null ? e.ToValue(value) : value is DBNull ? null : value; sheet.Touch(); Changed(before); }
        }
        public string Text
        {
            get { EditorBase e = Editor; return e != null ? e.ToText(value) : value == null ? "" : value.ToString(); }
            set { object before = this.value; EditorBase e = Editor; this.value = e != null ? e.FromText(value ?? "") : value; sheet.Touch(); Changed(before); }
        }
        public Color BackColor
        {
            get { return First(back, row.BackColor, column.BackColor, sheet.grid.DefaultCellStyle.BackColor); }
            set { back = value; sheet.Touch(); }
        }
        public Color ForeColor
        {
            get { return First(fore, row.ForeColor, column.ForeColor, sheet.ForeColor); }
            set { fore = value; sheet.Touch(); }
        }
        public Color DisabledBackColor
        {
            get { return First(disabledBack, row.DisabledBackColor, column.DisabledBackColor, sheet.DisabledBackColor); }
            set { disabledBack = value; }
        }
        internal Color DisabledForeColor { get { return First(row.DisabledForeColor, sheet.DisabledForeColor, ForeColor, ForeColor); } }
        public Font Font { get { return font ?? row.Font ?? sheet.Font; } set { font = value; sheet.Touch(); } }
        public EditorBase Editor { get { return editor ?? row.Editor ?? column.Editor; } set { editor = value; sheet.Touch(); } }
        public ImeMode ImeMode { get { return imeMode != ImeMode.NoControl ? imeMode : column.ImeMode; } set { imeMode = value; } }
        public object Tag { get; set; }
        internal bool Enabled { get { return column.Enabled && sheet.Enabled; } }
        internal AlignHorizontal AlignHorizontal { get { return row.AlignHorizontal != AlignHorizontal.NotSet ? row.AlignHorizontal : column.AlignHorizontal; } }

        // A value set from code raises ValueChanged too (the forms' loads guard against it with P_blnEdit or reset their flags after).
        void Changed(object before)
        {
            if (!Equals(before, value)) sheet.OnValueChanged(sheet.columns.IndexOf(column), sheet.rows.IndexOf(row));
        }

        static Color First(Color a, Color b, Color c, Color d) { return !a.IsEmpty ? a : !b.IsEmpty ? b : !c.IsEmpty ? c : d; }
    }

    /// <summary>Base of MultiRowSheetEx; nothing in the program uses more than a plain sheet.</summary>
    public class MultiRowSheet : Sheet
    {
    }
}
