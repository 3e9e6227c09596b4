// Stands in for GrapeCity ElTabelle's Sheet, which cannot be had here: a DataGridView in virtual mode over its own cells.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle.Editors;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace GrapeCity.Win.ElTabelle
{
    /// <summary>
    /// A grid of cells addressed (column, row). The cells live here, so a sheet works without a window; the grid only
    /// shows and edits them.
    /// </summary>
    public class Sheet : UserControl, ISupportInitialize
    {
        internal readonly List<Column> columns = new List<Column>();
        internal readonly List<Row> rows = new List<Row>();
        internal readonly DataGridView grid;
        Position active = new Position(0, 0);
        bool redraw = true, syncing;
        object dataSource;
        ContextMenuStrip dropDown;

        public Sheet()
        {
            ColumnHeaders = new ColumnHeaders(this);
            RowHeaders = new RowHeaders(this);
            Columns = new Columns(this);
            Rows = new Rows(this);
            ShortCuts = new ShortCuts();
            grid = new Grid(this);
            DisabledBackColor = SystemColors.Control;
            DisabledForeColor = SystemColors.GrayText;
            grid.Dock = DockStyle.Fill;
            grid.VirtualMode = true;
            grid.AllowUserToAddRows = false;
            grid.AllowUserToDeleteRows = false;
            grid.AllowUserToResizeRows = false;
            grid.CellValueNeeded += (s, e) => { if (e.RowIndex < rows.Count && e.ColumnIndex < columns.Count) e.Value = this[e.ColumnIndex, e.RowIndex].Text; };
            grid.CellValuePushed += (s, e) => UserEdit(e.ColumnIndex, e.RowIndex, Convert.ToString(e.Value));
            grid.CellFormatting += (s, e) => Format(e);
            grid.CellBeginEdit += (s, e) =>
            {
                Cell cell = this[e.ColumnIndex, e.RowIndex];
                // Like WinForms, a key held with Ctrl or Alt starts no edit (Mono's grid would, taking the focus back from where the form's Ctrl+F put it).
                e.Cancel = Locked(cell) || (ModifierKeys & (Keys.Control | Keys.Alt)) != 0;
                // A combo that takes no typed text opens its list instead.
                SuperiorComboEditor combo = cell.Editor as SuperiorComboEditor;
                if (!e.Cancel && combo != null && !combo.Editable) { e.Cancel = true; DropDown(e.ColumnIndex, e.RowIndex); }
            };
            grid.EditingControlShowing += (s, e) =>
            {
                TextBox box = e.Control as TextBox;
                if (box == null) return;
                TextEditor text = this[grid.CurrentCellAddress.X, grid.CurrentCellAddress.Y].Editor as TextEditor;
                box.MaxLength = text != null && text.MaxLength > 0 ? text.MaxLength : 32767;
                box.ImeMode = this[grid.CurrentCellAddress.X, grid.CurrentCellAddress.Y].ImeMode;
            };
            grid.CurrentCellChanged += (s, e) => Moved();
            grid.KeyDown += (s, e) =>
            {
                if (AllowClipboard && e.Control && e.KeyCode == Keys.C)
                {
                    if (ClippingData != null) ClippingData(this, new ClippingDataEventArgs(ClippingAction.Copy));
                    if (ActiveCell != null) Clipboard.SetText(BlockText());
                }
                if (AllowClipboard && e.Control && e.KeyCode == Keys.V && Clipboard.ContainsText()) Paste(Clipboard.GetText());
                // The form's KeyDown handlers (Down on the last row appends one) listen on the sheet.
                OnKeyDown(e);
            };
            grid.ColumnHeaderMouseClick += (s, e) => ColumnHeaders.OnClick(e.ColumnIndex, false);
            // Mono's grid raises no header double-click events, so the hit test finds the header.
            grid.MouseDoubleClick += (s, e) =>
            {
                DataGridView.HitTestInfo hit = grid.HitTest(e.X, e.Y);
                if (hit.Type == DataGridViewHitTestType.RowHeader) RowHeaders.OnDoubleClick(hit.RowIndex);
                else if (hit.Type == DataGridViewHitTestType.ColumnHeader) ColumnHeaders.OnClick(hit.ColumnIndex, true);
            };
            grid.CellDoubleClick += (s, e) => { if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && CellDoubleClick != null) CellDoubleClick(this, new ClickEventArgs(e.ColumnIndex, e.RowIndex)); };
            Controls.Add(grid);
        }

        public event EventHandler<CellNotifyEventArgs> CellNotify;
        public event EventHandler<LeaveCellEventArgs> LeaveCell;
        public event EventHandler<ClickEventArgs> CellDoubleClick;
        public event EventHandler EnteredCell;
        public event EventHandler<ValueChangedEventArgs> ValueChanged;
        public event EventHandler<ClippingDataEventArgs> ClippingData;

        public Cell this[int column, int row] { get { return rows[row].Cells[column]; } }

        /// <summary>The column layout (count, captions, widths) the designer loads from the form's resx; null leaves the sheet as it is.</summary>
        public SheetData Data
        {
            get
            {
                List<string> layout = new List<string>();
                foreach (Column c in columns) layout.Add(c.Header.Caption + "," + c.Width);
                return new SheetData(string.Join(";", layout));
            }
            set
            {
                if (value == null) return;
                string[] entries = value.Layout.Length == 0 ? new string[0] : value.Layout.Split(';');
                MaxColumns = entries.Length;
                for (int c = 0; c < entries.Length; c++)
                {
                    int comma = entries[c].LastIndexOf(',');
                    string caption = comma < 0 ? entries[c] : entries[c].Substring(0, comma);
                    columns[c].Header.Value = caption.Length == 0 ? null : caption;
                    if (comma >= 0) columns[c].Width = int.Parse(entries[c].Substring(comma + 1));
                }
            }
        }

        public int MaxRows
        {
            get { return rows.Count; }
            set
            {
                while (rows.Count > value) rows.RemoveAt(rows.Count - 1);
                while (rows.Count < value) rows.Add(NewRow());
                Sync();
            }
        }

        public int MaxColumns
        {
            get { return columns.Count; }
            set
            {
                while (columns.Count > value) RemoveColumn(columns.Count - 1, 1, false);
                while (columns.Count < value)
                {
                    Column column = new Column(this);
                    columns.Add(column);
                    foreach (Row row in rows) row.Cells.Add(new Cell(this, row, column));
                }
                Sync();
            }
        }

        /// <summary>False stops painting until it is set back to True.</summary>
        public bool Redraw { get { return redraw; } set { redraw = value; if (value) Sync(); } }

        public Position ActivePosition
        {
            get { return active; }
            set { active = value; Sync(); }
        }

        /// <summary>The current cell, or null when the sheet has no cells.</summary>
        public Cell ActiveCell
        {
            get { return active.Row < rows.Count && active.Column < columns.Count && active.Row >= 0 && active.Column >= 0 ? this[active.Column, active.Row] : null; }
        }

        public ColumnHeaders ColumnHeaders { get; }
        public RowHeaders RowHeaders { get; }
        public Columns Columns { get; }
        public Rows Rows { get; }
        public ShortCuts ShortCuts { get; }

        /// <summary>
        /// A DataTable fills a fresh set of rows, column by position, leaving headers, editors and colours as they are;
        /// null empties the sheet.
        /// </summary>
        public object DataSource
        {
            get { return dataSource; }
            set
            {
                dataSource = value;
                rows.Clear();
                DataTable table = value as DataTable ?? (value is DataView ? ((DataView)value).ToTable() : null);
                if (table != null)
                {
                    if (table.Columns.Count > columns.Count) MaxColumns = table.Columns.Count;
                    foreach (DataRow data in table.Rows)
                    {
                        Row row = NewRow();
                        rows.Add(row);
                        for (int c = 0; c < table.Columns.Count; c++) row.Cells[c].Value = data[c];
                    }
                }
                Sync();
            }
        }

        public EditType EditType
        {
            get { return grid.ReadOnly ? EditType.ReadOnly : EditType.Default; }
            set { grid.ReadOnly = value == EditType.ReadOnly; }
        }
        /// <summary>True while a cell editor is open.</summary>
        public bool EditState { get { return grid.IsCurrentCellInEditMode; } }
        public ViewMode ViewMode
        {
            get { return grid.SelectionMode == DataGridViewSelectionMode.FullRowSelect ? ViewMode.Row : ViewMode.Default; }
            set { grid.SelectionMode = value == ViewMode.Row ? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.CellSelect; }
        }
        public bool AllowClipboard { get; set; }
        public DataTransferMode ClipMode { get; set; }
        public MouseWheelAction MouseWheelAction { get; set; }
        public bool HighlightEditText { get; set; }
        public bool AutoExtendLastColumn { get; set; }
        public Color DisabledForeColor { get; set; }
        public Color DisabledBackColor { get; set; }
        public Range CellRange { get; set; }
        /// <summary>A copy of the editor of CellRange's first cell, so changing it touches no shared editor; setting it sets every cell of CellRange.</summary>
        public EditorBase CellEditor
        {
            get { EditorBase e = this[CellRange.LeftColumn, CellRange.TopRow].Editor; return e == null ? null : e.Copy(); }
            set { Range r = CellRange.On(this); for (int c = r.LeftColumn; c <= r.RightColumn; c++) for (int w = r.TopRow; w <= r.BottomRow; w++) this[c, w].Editor = value; }
        }

        /// <summary>Orders whole rows by the given columns; rows that compare equal keep their order.</summary>
        public void Sort(SortItem[] items)
        {
            List<Row> order = new List<Row>(rows);
            order.Sort((a, b) =>
            {
                foreach (SortItem item in items)
                {
                    int c = Compare(a.Cells[item.Column].Value, b.Cells[item.Column].Value, item.CaseSensitive);
                    if (c != 0) return item.Order == SortOrder.Descending ? -c : c;
                }
                return rows.IndexOf(a).CompareTo(rows.IndexOf(b));
            });
            rows.Clear();
            rows.AddRange(order);
            Sync();
        }

        static int Compare(object x, object y, bool caseSensitive)
        {
            bool xEmpty = x == null || x.ToString().Length == 0, yEmpty = y == null || y.ToString().Length == 0;
            if (xEmpty || yEmpty) return xEmpty.CompareTo(yEmpty) * -1;
            if (x is DateTime && y is DateTime) return ((DateTime)x).CompareTo((DateTime)y);
            if (x is IConvertible && y is IConvertible && !(x is string) && !(y is string) && !(x is DateTime) && !(y is DateTime))
                return Convert.ToDecimal(x).CompareTo(Convert.ToDecimal(y));
            return string.Compare(x.ToString(), y.ToString(), caseSensitive ? StringComparison.CurrentCulture : StringComparison.CurrentCultureIgnoreCase);
        }

        /// <summary>
        /// Copies cells of source to this sheet at position. A range of whole columns also brings the columns' widths and
        /// hidden state, and with All their editors and colours. A cell without an editor here takes the text the source
        /// shows, numbers excepted.
        /// </summary>
        public void Copy(Sheet source, Range range, Position position, DataTransferMode mode)
        {
            Range r = range.On(source);
            bool all = mode == DataTransferMode.All;
            if (range.Whole)
                for (int c = 0; c <= r.RightColumn && position.Column + c < columns.Count; c++)
                    columns[position.Column + c].CopyFrom(source.columns[c], all);
            List<Action> writes = new List<Action>();
            for (int w = r.TopRow; w <= r.BottomRow; w++)
                for (int c = r.LeftColumn; c <= r.RightColumn; c++)
                {
                    int col = position.Column + c - r.LeftColumn, row = position.Row + w - r.TopRow;
                    if (col >= columns.Count || row >= rows.Count) continue;
                    Cell from = source[c, w], to = this[col, row];
                    object value = from.value, text = from.Text;
                    Color back = from.back;
                    writes.Add(() =>
                    {
                        if (all)
                        {
                            to.editor = from.editor; to.fore = from.fore; to.font = from.font; to.disabledBack = from.disabledBack;
                            Array.Copy(from.Lines, to.Lines, 4);
                        }
                        if ((mode & DataTransferMode.Value) != 0)
                            to.value = to.Editor == null && from.Editor != null && !(from.Editor is NumberEditor) ? text : value;
                        if ((mode & DataTransferMode.BackColor) != 0) to.back = back;
                    });
                }
            foreach (Action write in writes) write();
            Sync();
        }

        public void Copy(Range range, Position position, DataTransferMode mode)
        {
            Copy(this, range, position, mode);
        }

        public void InsertRow(int row, bool redraw)
        {
            rows.Insert(row, NewRow());
            Sync();
        }

        public void RemoveColumn(int column, int count, bool redraw)
        {
            columns.RemoveRange(column, count);
            foreach (Row row in rows) row.Cells.RemoveRange(column, count);
            Sync();
        }

        /// <summary>Puts the line on the chosen edges of the range: outside edges by Left/Top/Right/Bottom, inner ones by Horizontal/Vertical.</summary>
        public void SetBorder(Range range, BorderLine line, Borders borders)
        {
            Range r = range.On(this);
            for (int w = Math.Max(r.TopRow, 0); w <= r.BottomRow && w < rows.Count; w++)
                for (int c = Math.Max(r.LeftColumn, 0); c <= r.RightColumn && c < columns.Count; c++)
                {
                    BorderLine[] lines = this[c, w].Lines;
                    if ((borders & (c == r.LeftColumn ? Borders.LeftBorder : Borders.VerticalBorder)) != 0) lines[0] = line;
                    if ((borders & (w == r.TopRow ? Borders.TopBorder : Borders.HorizontalBorder)) != 0) lines[1] = line;
                    if ((borders & (c == r.RightColumn ? Borders.RightBorder : Borders.VerticalBorder)) != 0) lines[2] = line;
                    if ((borders & (w == r.BottomRow ? Borders.BottomBorder : Borders.HorizontalBorder)) != 0) lines[3] = line;
                }
            grid.GridColor = line.Color;
            Touch();
        }

        /// <summary>The selected block, or the current cell when nothing is selected.</summary>
        public Range[] GetBlocks(BlocksType type)
        {
            int left = int.MaxValue, top = int.MaxValue, right = -1, bottom = -1;
            foreach (DataGridViewCell cell in grid.SelectedCells)
            {
                left = Math.Min(left, cell.ColumnIndex); top = Math.Min(top, cell.RowIndex);
                right = Math.Max(right, cell.ColumnIndex); bottom = Math.Max(bottom, cell.RowIndex);
            }
            return new[] { right < 0 ? new Range(active.Column, active.Row, active.Column, active.Row) : new Range(left, top, right, bottom) };
        }

        /// <summary>Writes the sheet as an Excel 97 (.xls) workbook with one worksheet named after the sheet: texts, numbers, colours, borders, widths.</summary>
        public void SaveXlsFile(string path)
        {
            HSSFWorkbook book = new HSSFWorkbook();
            ISheet sheet = book.CreateSheet(WorkbookUtil.CreateSafeSheetName(string.IsNullOrEmpty(Name) ? "Sheet1" : Name));
            HSSFPalette palette = book.GetCustomPalette();
            Func<Color, short> index = color => palette.FindSimilarColor(color.R, color.G, color.B).Indexed;
            Dictionary<string, ICellStyle> styles = new Dictionary<string, ICellStyle>();
            for (int c = 0; c < columns.Count; c++)
            {
                sheet.SetColumnWidth(c, Math.Min(columns[c].Width * 256 / 7, 255 * 256));
                sheet.SetColumnHidden(c, columns[c].Hidden);
            }
            for (int w = 0; w < rows.Count; w++)
            {
                IRow xlsRow = sheet.CreateRow(w);
                for (int c = 0; c < columns.Count; c++)
                {
                    Cell cell = this[c, w];
                    ICell xlsCell = xlsRow.CreateCell(c);
                    if (cell.Value is decimal || cell.Value is double || cell.Value is int || cell.Value is long) xlsCell.SetCellValue(Convert.ToDouble(cell.Value));
                    else xlsCell.SetCellValue(cell.Text);
                    Color back = cell.BackColor, fore = cell.ForeColor;
                    bool fill = back.ToArgb() != grid.DefaultCellStyle.BackColor.ToArgb();
                    string key = (fill ? back.ToArgb().ToString() : "") + "|" + fore.ToArgb() + "|" + cell.AlignHorizontal;
                    foreach (BorderLine line in cell.Lines) key += "|" + (line == null ? "" : line.Style + "/" + line.Color.ToArgb());
                    ICellStyle style;
                    if (!styles.TryGetValue(key, out style))
                    {
                        style = book.CreateCellStyle();
                        if (fill) { style.FillForegroundColor = index(back); style.FillPattern = FillPattern.SolidForeground; }
                        IFont font = book.CreateFont();
                        font.Color = index(fore);
                        style.SetFont(font);
                        if (cell.AlignHorizontal == AlignHorizontal.Center) style.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center;
                        BorderLine[] l = cell.Lines;
                        if (l[0] != null) { style.BorderLeft = Xls(l[0]); style.LeftBorderColor = index(l[0].Color); }
                        if (l[1] != null) { style.BorderTop = Xls(l[1]); style.TopBorderColor = index(l[1].Color); }
                        if (l[2] != null) { style.BorderRight = Xls(l[2]); style.RightBorderColor = index(l[2].Color); }
                        if (l[3] != null) { style.BorderBottom = Xls(l[3]); style.BottomBorderColor = index(l[3].Color); }
                        styles.Add(key, style);
                    }
                    xlsCell.CellStyle = style;
                }
            }
            using (FileStream file = File.Create(path)) book.Write(file);
        }

        static NPOI.SS.UserModel.BorderStyle Xls(BorderLine line)
        {
            return line.Style == BorderLineStyle.Medium ? NPOI.SS.UserModel.BorderStyle.Medium : NPOI.SS.UserModel.BorderStyle.Thin;
        }

        public void BeginInit() { }
        public void EndInit() { Sync(); }

        Row NewRow()
        {
            Row row = new Row(this);
            foreach (Column column in columns) row.Cells.Add(new Cell(this, row, column));
            return row;
        }

        /// <summary>Brings the grid in line with the cells: columns, captions, widths, rows and the current cell.</summary>
        internal void Sync()
        {
            if (syncing) return;
            syncing = true;
            try
            {
                if (grid.ColumnCount != columns.Count) grid.ColumnCount = columns.Count;
                int last = columns.FindLastIndex(x => !x.Hidden);
                for (int c = 0; c < columns.Count; c++)
                {
                    DataGridViewColumn column = grid.Columns[c];
                    column.SortMode = DataGridViewColumnSortMode.NotSortable;
                    column.HeaderText = columns[c].Header.Caption;
                    column.Visible = !columns[c].Hidden;
                    column.AutoSizeMode = AutoExtendLastColumn && c == last ? DataGridViewAutoSizeColumnMode.Fill : DataGridViewAutoSizeColumnMode.None;
                    // Mono's grid would keep a width set on the filling column (any Redraw = True shrank it).
                    if (column.AutoSizeMode != DataGridViewAutoSizeColumnMode.Fill) column.Width = Math.Max(columns[c].Width, column.MinimumWidth);
                }
                if (columns.Count > 0 && grid.RowCount != rows.Count) grid.RowCount = rows.Count;
                if (active.Row >= 0 && active.Row < grid.RowCount && active.Column >= 0 && active.Column < grid.ColumnCount
                    && grid.Columns[active.Column].Visible && grid.CurrentCellAddress != new Point(active.Column, active.Row))
                    grid.CurrentCell = grid[active.Column, active.Row];
            }
            catch (InvalidOperationException)
            {
                // The grid refuses to move while it cannot leave its current cell; the sheet keeps its own position.
            }
            finally
            {
                syncing = false;
            }
            Touch();
        }

        internal void Touch()
        {
            if (redraw) grid.Invalidate();
        }

        // The grid has moved: LeaveCell sees the old position as active, then the sheet takes the new one.
        void Moved()
        {
            Point at = grid.CurrentCellAddress;
            if (syncing || at.X < 0 || at.Y < 0 || at.X == active.Column && at.Y == active.Row) return;
            Position before = active, after = new Position(at.X, at.Y);
            if (LeaveCell != null) LeaveCell(this, new LeaveCellEventArgs(after));
            if (active != before) return;
            active = after;
            if (EnteredCell != null) EnteredCell(this, EventArgs.Empty);
        }

        void UserEdit(int column, int row, string text)
        {
            Cell cell = this[column, row];
            object before = cell.Value;
            userEdit = true;
            try { cell.Text = text; } finally { userEdit = false; }
            if (Equals(before, cell.Value)) return;
            Position at = new Position(column, row);
            if (CellNotify != null)
            {
                CellNotify(this, new CellNotifyEventArgs(CellNotifyEvents.MutationValue, at));
                CellNotify(this, new CellNotifyEventArgs(CellNotifyEvents.ValueChanged, at));
            }
            if (ValueChanged != null) ValueChanged(this, new ValueChangedEventArgs(at));
        }

        bool userEdit;

        // Cells the user cannot edit: all of a read-only sheet, a disabled column's, labels and images.
        bool Locked(Cell cell)
        {
            return EditType == EditType.ReadOnly || !cell.Enabled || cell.Editor is LabelEditor || cell.Editor is ImageEditor;
        }

        // The selected block as the clipboard takes it: cells' texts separated by tabs, each row ending in a line break.
        string BlockText()
        {
            Range r = GetBlocks(BlocksType.Selection)[0];
            string text = "";
            for (int w = r.TopRow; w <= r.BottomRow; w++)
                for (int c = r.LeftColumn; c <= r.RightColumn; c++) text += this[c, w].Text + (c < r.RightColumn ? "\t" : "\r\n");
            return text;
        }

        // Ctrl+V: the clipboard's rows and tab-separated cells go in from the active cell as the user's edits; what falls past the sheet's edges or on a cell the user cannot edit is dropped.
        void Paste(string text)
        {
            if (ClippingData != null) ClippingData(this, new ClippingDataEventArgs(ClippingAction.Paste));
            string[] lines = text.Split('\n');
            for (int w = 0; w < lines.Length - (text.EndsWith("\n") ? 1 : 0) && active.Row + w < rows.Count; w++)
            {
                string[] cells = lines[w].TrimEnd('\r').Split('\t');
                for (int c = 0; c < cells.Length && active.Column + c < columns.Count; c++)
                    if (!Locked(this[active.Column + c, active.Row + w])) UserEdit(active.Column + c, active.Row + w, cells[c]);
            }
        }

        // The combo's list under the cell; choosing an item is a user edit of the cell. One list is open at a time (Mono's
        // click and double-click each start an edit), and a closed list is released.
        bool DropDown(int column, int row)
        {
            if (row < 0 || row >= rows.Count || column < 0 || !(this[column, row].Editor is SuperiorComboEditor)) return false;
            if (grid.IsCurrentCellInEditMode) grid.EndEdit();
            if (dropDown != null) dropDown.Close();
            ContextMenuStrip menu = dropDown = new ContextMenuStrip();
            // The item's Click follows Closed, so the list goes after it.
            menu.Closed += (s, e) => { if (dropDown == menu) dropDown = null; grid.BeginInvoke((MethodInvoker)menu.Dispose); };
            foreach (ComboItem item in ((SuperiorComboEditor)this[column, row].Editor).Items)
            {
                string text = item.Content == null ? "" : item.Content.ToString();
                menu.Items.Add(text.Length == 0 ? " " : text, null, (s, e) => { UserEdit(column, row, text); grid.InvalidateCell(column, row); });
            }
            Rectangle cell = grid.GetCellDisplayRectangle(column, row, false);
            menu.Show(grid, new Point(cell.Left, cell.Bottom));
            return true;
        }

        internal void OnValueChanged(int column, int row)
        {
            // An editor open on a cell that code writes shows the new value, or leaving the cell would commit its old text over it.
            if (!userEdit && grid.IsCurrentCellInEditMode && grid.CurrentCellAddress == new Point(column, row)) grid.RefreshEdit();
            if (!userEdit && ValueChanged != null && column >= 0 && row >= 0) ValueChanged(this, new ValueChangedEventArgs(new Position(column, row)));
        }

        void Format(DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= rows.Count || e.ColumnIndex >= columns.Count) return;
            Cell cell = this[e.ColumnIndex, e.RowIndex];
            bool enabled = cell.Enabled;
            e.CellStyle.BackColor = enabled ? cell.BackColor : cell.DisabledBackColor;
            e.CellStyle.ForeColor = enabled ? cell.ForeColor : cell.DisabledForeColor;
            e.CellStyle.Font = cell.Font;
            if (cell.AlignHorizontal == AlignHorizontal.Center) e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            else if (cell.Editor is NumberEditor) e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
        }

        // LastFromCell: the key moves to the next cell to the right, wrapping to the start of the next row.
        bool Shortcut(Keys keyData)
        {
            int[] commands;
            if (ShortCuts.map.TryGetValue(keyData, out commands) && Array.IndexOf(commands, (int)Command.LastFromCell) >= 0
                && rows.Count > 0 && columns.Count > 0)
            {
                if (grid.IsCurrentCellInEditMode) grid.EndEdit();
                int c = active.Column, w = active.Row;
                do
                {
                    if (++c >= columns.Count) { c = 0; w++; }
                } while (w < rows.Count && columns[c].Hidden);
                if (w < rows.Count) grid.CurrentCell = grid[c, w];
                return true;
            }
            return false;
        }

        class Grid : DataGridView
        {
            readonly Sheet sheet;
            internal Grid(Sheet sheet) { this.sheet = sheet; }
            protected override bool ProcessDialogKey(Keys keyData) { return sheet.Shortcut(keyData) || base.ProcessDialogKey(keyData); }
            // F4 or Alt+Down opens a combo cell's list, also while the cell is being edited.
            protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
            {
                if ((keyData == Keys.F4 || keyData == (Keys.Alt | Keys.Down)) && sheet.DropDown(CurrentCellAddress.X, CurrentCellAddress.Y)) return true;
                return base.ProcessCmdKey(ref msg, keyData);
            }
            // Mono's grid gives a key the cell editor wants to the editor alone; the form's KeyPreview (Ctrl+F) sees it first.
            protected override bool ProcessKeyPreview(ref Message m)
            {
                IDataGridViewEditingControl editor = IsCurrentCellInEditMode ? EditingControl as IDataGridViewEditingControl : null;
                if (m.Msg == 0x100 && editor != null && editor.EditingControlWantsInputKey((Keys)m.WParam.ToInt32() | ModifierKeys, false) && sheet.ProcessKeyPreview(ref m)) return true;
                return base.ProcessKeyPreview(ref m);
            }
        }
    }
}
