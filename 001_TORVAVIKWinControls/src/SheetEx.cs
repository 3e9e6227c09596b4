/*
 * Adds header-click sorting, spreadsheet file export and one-call editor setup to the grid
 * control. The constructor routes header clicks and double-clicks to Sort, which sorts only while
 * AutoSort is on and marks the sorted header with the ascending or descending string.
 * ClearSortString and each later Sort strip those marks from every header, so the two must use the
 * same mark strings. SaveXlsFileEx exports through a temporary sheet and leaves this grid
 * unchanged. The static Get*Editor methods build configured editors, and the Set*Editor methods
 * attach them to one cell (column and row) or to a whole column. The combo helpers store the
 * selected item's index in the cell.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.ComponentModel.Design;
using System.Windows.Forms;

using TORVAVIK.Common.Utility;
using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.ElTabelle.Editors;

namespace TORVAVIK.Win.Controls
{
    /// <summary>
    /// ソートなどの独自機能を加えたスプレッドクラスのオーバーライドです。
    /// </summary>
    [ToolboxBitmap(typeof(SheetEx), "_TORVAVIK.bmp")]
    public class SheetEx : GrapeCity.Win.ElTabelle.Sheet
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components;

        #region 列タイトルの文字列を包含するには 'True' を返す get/set 手続き。真偽値。
        /// <summary>
        /// ソートする際に見出しに文字を追加する設定にします。
        /// </summary>
        private bool autoSort = false;
        /// <summary>
        /// 列タイトルの文字列を包含するには 'True' を返す get/set 手続き。真偽値。
        /// </summary>
        /// <value><c>true</c> if [automatic sort]; otherwise, <c>false</c>.</value>
        public bool AutoSort
        {
            get
            {
                return this.autoSort;
            }
            set
            {
                // Turning this off stops further sorting, but marks already written into headers
                // stay until ClearSortString or another sort removes them.
                this.autoSort = value;
            }
        }
        #endregion

        #region 昇順文字列の指定を操作する手続き。文字列。
        /// <summary>
        /// Mark that Sort appends or prepends to a header. Sort also tests header text for it to
        /// choose the next direction. Sort and ClearSortString find marks by searching for the
        /// current value, so a mark written before this value changes is not stripped afterwards.
        /// </summary>
        private string sortAscString = "▲";
        /// <summary>
        /// 昇順文字列の指定を操作する手続き。文字列。
        /// </summary>
        /// <value>The sort asc string.</value>
        public string SortAscString
        {
            get
            {
                return this.sortAscString;
            }
            set
            {
                // Changing this while a header still shows the old mark leaves that old mark in
                // place, because later strips search only for the new string.
                this.sortAscString = value;
            }
        }
        #endregion

        #region 降順文字列の指定を操作する手続き。文字列。
        /// <summary>
        /// Second mark for Sort. Whenever the header does not contain the ascending mark, Sort
        /// picks the descending order, and the mark written is then the ascending one.
        /// </summary>
        private string sortDescString = "▼";
        /// <summary>
        /// 降順文字列の指定を操作する手続き。文字列。
        /// </summary>
        /// <value>The sort desc string.</value>
        public string SortDescString
        {
            get
            {
                return this.sortDescString;
            }
            set
            {
                // Same caution as the ascending mark: set both marks before any sort has run, or
                // call ClearSortString first while the old values are still set.
                this.sortDescString = value;
            }
        }
        #endregion

        #region オート ソート文字列の位置の指定を操作する手続き。文字列。
        /// <summary>
        /// オートソート時にタイトルに挿入する文字の列挙型。
        /// </summary>
        public enum SortStrings
        {
            /// <summary>
            /// 先頭
            /// </summary>
            Left,
            /// <summary>
            /// 末尾
            /// </summary>
            Right,
            // The designers set these; Sort treats every one of them like Right.
            ArworString,
            Japanese,
            Original,
            FullWidthCharacter,
            Upper_and_Lower_Triangle,
            CodeName,
            DownString
        }

        /// <summary>
        /// Defaults to Right, so a header such as "名前" becomes "   名前 ▲" after a sort. Only Left
        /// moves the mark to the front.
        /// </summary>
        private SortStrings sortString = SheetEx.SortStrings.Right;
        /// <summary>
        /// ソートした際にタイトルに挿入する文字を表す列挙型を操作する手続き。
        /// </summary>
        /// <value>The sort string.</value>
        public SortStrings SortString
        {
            get { return this.sortString; }
            set
            {
                // The new position is used from the next sort on. Headers already marked keep
                // their current layout until then.
                this.sortString = value;
            }
        }
        #endregion

        /// <summary>
        /// SheetEx クラスの新しいインスタンスを初期化します。
        /// </summary>
        public SheetEx()
        {
            // Runs before the header events are attached, so the component container already
            // exists when a click can arrive.
            this.InitializeComponent();

            // Single clicks and double clicks on a column header both call the same handler. Each
            // event that fires therefore toggles the sort direction once.
            this.ColumnHeaders.HeaderClick += this.Sort;
            this.ColumnHeaders.HeaderDoubleClick += this.Sort;
        }
        /// <summary>
        /// ソート処理。ドブルクリックとラベルのクリックの両方で有効。
        /// </summary>
        private void Sort(object sender, ClickEventArgs e)
        {
            // The handler does nothing while AutoSort is false, so the header events can stay
            // attached for the control's lifetime.
            if (this.autoSort)
            {
                string AscDesc = "";
                int i = 0;

                // Redraw is turned off and the wait cursor is shown while rows are reordered and
                // headers are rewritten. Both are restored at the end of this block.
                this.Redraw = false;
                this.Cursor = Cursors.WaitCursor;

                // One sort key only: the clicked column. Any earlier sort order on other columns
                // is not kept as a secondary key.
                SortItem[] sortItem = new SortItem[1];

                // Chooses the direction from the current header text. A null header, or one
                // containing the ascending mark, sorts ascending and will show the descending
                // mark. Any other header sorts descending and will show the ascending mark. Trace
                // with default marks: an unmarked header sorts descending and gets ▲; clicking
                // again finds ▲, so it sorts ascending and gets ▼; the third click finds no ▲ and
                // sorts descending again.
                if (this.ColumnHeaders[e.Column].Value == null ||
                    this.ColumnHeaders[e.Column].Value.ToString().Contains(this.sortAscString)
                    )
                {
                    sortItem[0] = new SortItem(e.Column, false, GrapeCity.Win.ElTabelle.SortOrder.Ascending);
                    AscDesc = this.sortDescString;
                }
                else
                {
                    sortItem[0] = new SortItem(e.Column, false, GrapeCity.Win.ElTabelle.SortOrder.Descending);
                    AscDesc = this.sortAscString;
                }
                // Calls the library's Sort overload that takes an array of sort items. This
                // handler's own signature takes event arguments, so it does not recurse.
                this.Sort(sortItem);

                // Strips both marks and surrounding padding from every header, not only the
                // clicked one, so at most one header shows a mark after this block.
                for (i = 0; i < this.MaxColumns; i++)
                {
                    // A null header becomes an empty string so the ToString call below works. This
                    // is also why the clicked header can be null before the sort and still get a
                    // mark.
                    if (this.ColumnHeaders[i].Value == null)
                        this.ColumnHeaders[i].Value = "";
                    else
                        this.ColumnHeaders[i].Value = this.ColumnHeaders[i].Value.ToString().Replace(this.sortAscString, "").Replace(this.sortDescString, "").Trim();
                }
                // Pads the cleaned title with three spaces on the side away from the mark and one
                // space between mark and title. The Trim in the loop above undoes exactly this on
                // the next click.
                if (this.sortString == SortStrings.Left)
                    this.ColumnHeaders[e.Column].Value = AscDesc + " " + this.ColumnHeaders[e.Column].Value.ToString() + "   ";
                else
                    this.ColumnHeaders[e.Column].Value = "   " + this.ColumnHeaders[e.Column].Value.ToString() + " " + AscDesc;

                this.Cursor = Cursors.Default;
                this.Redraw = true;
            }
        }
        /// <summary>
        /// ソートに使用している文字列を除去します。
        /// </summary>
        public void ClearSortString()
        {
            // Same strip as in Sort, applied to every column up to MaxColumns. Null headers become
            // empty strings and marked ones lose both marks and padding. Call it after turning
            // AutoSort off, or before changing the mark strings, to leave clean titles.
            for (int i = 0; i < this.MaxColumns; i++)
            {
                if (this.ColumnHeaders[i].Value == null)
                    this.ColumnHeaders[i].Value = "";
                else
                    this.ColumnHeaders[i].Value = this.ColumnHeaders[i].Value.ToString().Replace(this.sortAscString, "").Replace(this.sortDescString, "").Trim();
            }
        }

        #region スプレッドをエクセルにして保存とオープン
        /// <summary>
        /// スプレッドをエクセルにして保存とオープンします。
        /// </summary>
        /// <param name="folderPath">ファイルのパス</param>
        /// <param name="fileName">ファイル名</param>
        /// <param name="lineColor">枠の色</param>
        /// <param name="headerOut">列見出しを出力を出力するか</param>
        /// <param name="headerFColor">列見出しを出力する場合の文字の色</param>
        /// <param name="headerBColor">列見出しを出力する場合の背景色</param>
        /// <param name="leftColumn">この列から右を出力を出力するか</param>
        /// <param name="rightColumn">この列から左を出力を出力するか</param>
        /// <param name="hiddenOut">非表示列を出力を出力するか</param>
        /// <param name="defName">シート名が指定できない文字列の場合のデフォルトのシート名</param>
        public void SaveXlsFileEx(string folderPath, string fileName, Color lineColor, bool headerOut,
            Color headerFColor, Color headerBColor, int leftColumn,
            int rightColumn, bool hiddenOut, string defName)
        {

            // Export works on a new temporary sheet, so inserting the header row and removing
            // columns never touches this grid. The using block disposes the copy after the file
            // has been written and opened.
            using (Sheet sp = new Sheet())
            {
                // Size is set before the copy so the target range can hold every cell of the
                // source.
                sp.MaxRows = this.MaxRows;
                sp.MaxColumns = this.MaxColumns;

                // Only values are copied; editors and formatting of this grid are not carried
                // over, so the hidden marks that the hiddenOut check below reads are set here.
                sp.Copy(this, new Range("*:*"), new Position("A1"), DataTransferMode.Value);
                // Hidden flags are needed only when hidden columns are to be dropped. With
                // hiddenOut true, every column of the copy stays visible and is exported.
                if (hiddenOut == false)
                    for (int c = 0; c < this.MaxColumns; c++)
                        sp.Columns[c].Hidden = this.Columns[c].Hidden;

                // Shared loop index, reused by the header, hidden-column and sheet-name loops
                // below.
                int i;
                // The header row is inserted at row 0, so every data row shifts down by one in the
                // exported file.
                if (headerOut)
                {
                    sp.InsertRow(0, false);
                    // The inserted row gets a text editor so that captions are held as plain text
                    // whatever editor the data columns use.
                    sp.Rows[0].Editor = new TextEditor();
                    sp.Rows[0].AlignHorizontal = AlignHorizontal.Center;
                    sp.Rows[0].Font = this.ColumnHeaders.Font;
                    // Fills row 0 of each column with the caption from the first header row, using
                    // the header font and the colours passed in. Indexing is [column, row].
                    for (i = 0; i <= this.ColumnHeaders.MaxColumns - 1; i++)
                    {
                        sp[i, 0].Text = this.ColumnHeaders[i, 0].Caption;

                        sp[i, 0].BackColor = headerBColor;
                        sp[i, 0].ForeColor = headerFColor;
                    }
                }


                // A value of 0 or less means no right limit. Otherwise columns after rightColumn
                // are removed. Example with 10 columns and rightColumn 5: removal starts at 6 with
                // count 10 − 5 − 1 = 4, leaving columns 0 to 5.
                if (rightColumn > 0)
                {
                    // When rightColumn is already the last index or beyond, there is nothing to
                    // the right to remove.
                    if (rightColumn < sp.MaxColumns - 1)
                    {
                        sp.RemoveColumn(rightColumn + 1, sp.MaxColumns - rightColumn - 1, false);
                    }
                }
                // Left trimming runs after right trimming so that rightColumn still refers to
                // original positions. Continuing the example, leftColumn 2 removes columns 0 and
                // 1, leaving the original columns 2 to 5. Reversing the order would shift indexes
                // before rightColumn was applied.
                if (leftColumn > 0)
                {
                    if (leftColumn <= sp.MaxColumns - 1)
                    {
                        // Removes leftColumn columns from the start, so the column at leftColumn
                        // becomes the new first column.
                        sp.RemoveColumn(0, leftColumn, false);
                    }
                }

                // Hidden columns are removed only after the range trimming, so leftColumn and
                // rightColumn count hidden columns as well.
                if (hiddenOut == false)
                {
                    // Walks from the last column down to 0 so that each removal shifts only
                    // columns already checked. A forward loop would skip the column right after
                    // each removed one.
                    for (i = sp.MaxColumns - 1; i >= 0; i--)
                    {
                        if (sp.Columns[i].Hidden)
                            sp.RemoveColumn(i, 1, false);
                    }
                }

                // The border is set after all removals, so it covers exactly the exported block,
                // including the header row when one was inserted. Range arguments follow the same
                // column-then-row order as the indexer.
                sp.SetBorder(new Range(0, 0, sp.MaxColumns - 1, sp.MaxRows - 1),
                    new BorderLine(lineColor, BorderLineStyle.Thin),
                    Borders.Inside | Borders.Outside);

                // The sheet name is derived from the file name by dropping every character found
                // in the set below, which lists ASCII symbols and their full-width forms plus
                // spaces. Other characters, including the dot of an extension, are kept:
                // "売上(3月).xls" gives "売上3月.xls".
                string tabName = "";
                for (i = 0; i <= fileName.Length - 1; i++)
                {
                    if (!"=><+-*/%^!_|~?:(),\"{};[] ＝＞＜＋－＊／％＾！＿｜￣？：（），\"｛｝；［］　".Contains(fileName.Substring(i, 1)))
                    {
                        tabName += fileName.Substring(i, 1);
                    }
                }
                // An empty file name, or one made only of listed characters, leaves nothing. In
                // that case defName is used as the sheet name.
                if (tabName == "")
                    tabName = defName;
                sp.Name = tabName;

                // The full path is built by joining folderPath and fileName with a backslash. The
                // file is written first and then opened through the shell, so the application
                // associated with the extension shows it.
                sp.SaveXlsFile(folderPath + @"\" + fileName);
                System.Diagnostics.Process.Start(folderPath + @"\" + fileName);
            }
        }
        #endregion

        /// <summary>
        /// 指定した文字で行を選択する。
        /// </summary>
        /// <param name="superiorComboEditor">スーパーコンボエデットのインスタンス</param>
        /// <param name="args">比較する文字</param>
        /// <param name="targetMember">比較する項目を返すための<see cref="TargetMember"/>による値</param>
        /// <returns>処理結果を返す<see cref="int"/>による値</returns>
        public static int SetSelectedIndex(GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor superiorComboEditor, object args, TargetMember targetMember)
        {
            // Convenience overload: a miss returns −1, and matching uses the given member.
            return SheetEx.SetSelectedIndex(superiorComboEditor, args, targetMember, -1);
        }
        /// <summary>
        /// 指定した文字で行を選択する。
        /// </summary>
        /// <param name="superiorComboEditor">スーパーコンボエデットのインスタンス</param>
        /// <param name="args">比較する文字</param>
        /// <param name="defIndex">処理結果を返すための<see cref="int"/>による値</param>
        /// <returns>処理結果を返す<see cref="int"/>による値</returns>
        public static int SetSelectedIndex(GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor superiorComboEditor, object args, int defIndex)
        {
            // Convenience overload that matches against item Content and returns defIndex when
            // nothing matches.
            return SheetEx.SetSelectedIndex(superiorComboEditor, args, TargetMember.Content, defIndex);
        }
        /// <summary>
        /// 指定した文字で行を選択する。
        /// </summary>
        /// <param name="superiorComboEditor">スーパーコンボエデットのインスタンス</param>
        /// <param name="args">比較する文字</param>
        /// <returns>処理結果を返す<see cref="int"/>による値</returns>
        public static int SetSelectedIndex(GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor superiorComboEditor, object args)
        {
            // Convenience overload that matches against Content and returns −1 when nothing
            // matches or args is null.
            return SheetEx.SetSelectedIndex(superiorComboEditor, args, TargetMember.Content, -1);
        }
        /// <summary>
        /// 指定した文字で行を選択する。
        /// </summary>
        /// <param name="superiorComboEditor">スーパーコンボエデットのインスタンス</param>
        /// <param name="args">比較する文字</param>
        /// <param name="targetMember">比較する項目を返すための<see cref="TargetMember"/>による値</param>
        /// <param name="defIndex">処理結果を返すための<see cref="int"/>による値</param>
        /// <returns>処理結果を返す<see cref="int"/>による値</returns>
        public static int SetSelectedIndex(GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor superiorComboEditor, object args, TargetMember targetMember, int defIndex)
        {
            int index;

            // A null args skips the search entirely and yields defIndex without touching the
            // editor.
            if (args == null)
            {
                index = defIndex;
            }
            else
            {
                // args is compared as text against the chosen member (Content, Value or
                // Description) of each item. A miss (−1) is replaced by defIndex, so callers can
                // supply a fallback selection such as 0 instead of −1.
                index = superiorComboEditor.FindStringExact(args.ToString(), -1, targetMember);
                if (index == -1)
                    index = defIndex;
            }
            
            return index;
        }

        /// <summary>
        /// コンボボックスに項目を追加
        /// </summary>
        /// <param name="superiorComboEditor">対象のコントロール</param>
        /// <param name="content">コンボボックスに表示される項目</param>
        /// <param name="value">コンボボックスに表示される項目のから値を取得</param>
        /// <param name="description">コンボボックスに表示される項目の説明を取得</param>
        /// <param name="image">コンボボックスに表示される項目の画像</param>
        /// <returns>追加した項目の番号</returns>
        /// <remarks>項目の追加</remarks>
        public static int SetItem(SuperiorComboEditor superiorComboEditor, object content, object value, object description, Image image)
        {
            // Adds content as a new item and returns its index. Value, description and image are
            // set only when not null, so passing null leaves the item's own defaults in place
            // rather than clearing them.
            int index = -1;

            index = superiorComboEditor.Items.Add(content);
            if (value != null)
                superiorComboEditor.Items[index].Value = value;
            if (description != null)
                superiorComboEditor.Items[index].Description = description;
            if (image != null)
                superiorComboEditor.Items[index].Image = image;

            return index;
        }
        /// <summary>
        /// コンボボックスに項目を追加
        /// </summary>
        /// <param name="superiorComboEditor">対象のコントロール</param>
        /// <param name="content">コンボボックスに表示される項目</param>
        /// <param name="value">コンボボックスに表示される項目のから値を取得</param>
        /// <param name="description">コンボボックスに表示される項目の説明を取得</param>
        /// <returns>追加した項目の番号</returns>
        /// <remarks>項目の追加</remarks>
        public static int SetItem(SuperiorComboEditor superiorComboEditor, object content, object value, object description)
        {
            // Adds an item with content, value and description, but no image.
            return SetItem(superiorComboEditor, content, value, description, null);
        }
        /// <summary>
        /// コンボボックスに項目を追加
        /// </summary>
        /// <param name="superiorComboEditor">対象のコントロール</param>
        /// <param name="content">コンボボックスに表示される項目</param>
        /// <param name="value">コンボボックスに表示される項目のから値を取得</param>
        /// <returns>追加した項目の番号</returns>
        /// <remarks>項目の追加</remarks>
        public static int SetItem(SuperiorComboEditor superiorComboEditor, object content, object value)
        {
            // Adds an item with content and value only.
            return SetItem(superiorComboEditor, content, value, null, null);
        }
        /// <summary>
        /// コンボボックスに項目を追加
        /// </summary>
        /// <param name="superiorComboEditor">対象のコントロール</param>
        /// <param name="content">コンボボックスに表示される項目</param>
        /// <returns>追加した項目の番号</returns>
        /// <remarks>項目の追加</remarks>
        public static int SetItem(SuperiorComboEditor superiorComboEditor, object content)
        {
            // Adds an item carrying only its displayed content.
            return SetItem(superiorComboEditor, content, null, null, null);
        }
        /// <summary>
        /// コンボボックスに項目を追加
        /// </summary>
        /// <param name="comboBoxEditor">対象のコントロール</param>
        /// <param name="content">コンボボックスに表示される項目</param>
        /// <returns>追加した項目の番号</returns>
        /// <remarks>項目の追加</remarks>
        public static int SetItem(ComboBoxEditor comboBoxEditor, object content)
        {
            // Plain combo editors take only the content; the returned index is the position the
            // item was added at.
            return comboBoxEditor.Items.Add(content);
        }

        /// <summary>
        /// 栏位ready只有List情况可以呼叫本Function，会返回指定的字符串
        /// </summary>
        /// <param name="column">栏位的index</param>
        /// <param name="row">列的index</param>
        /// <param name="targetMember">决定抓取指定的字符串(Content,Value, Description)</param>
        /// <returns>返回下拉式选单list中的字符串</returns>
        public object GetSupComboValue(int column, int row, TargetMember targetMember)
        {
            // Stays null when the cell's editor is not a SuperiorComboEditor or the stored index
            // is negative.
            object rt = null;

            // The type test uses exact equality, so a cell whose editor is a subclass of
            // SuperiorComboEditor is treated as having no combo. The cell must already have an
            // editor assigned, since its type is read here.
            if (this[column, row].Editor.GetType() == typeof(SuperiorComboEditor))
            {
                // The cell value is read as an item index, the same index that SetSupComboValue
                // stores. That index is then used to look up the item in the editor's list.
                int SupComboValue = UtilNumber.ToInt(this[column, row].Value);
                SuperiorComboEditor sEditor = (SuperiorComboEditor)this[column, row].Editor;
                if (SupComboValue > -1 && sEditor.Items[SupComboValue] != null)
                {
                    // Description and Content are returned on request; any other member, including
                    // Value, returns the item's Value.
                    if (targetMember == TargetMember.Description)
                    {
                        rt = sEditor.Items[SupComboValue].Description;
                    }
                    else if (targetMember == TargetMember.Content)
                    {
                        rt = sEditor.Items[SupComboValue].Content;
                    }
                    else
                    {
                        rt = sEditor.Items[SupComboValue].Value;
                    }
                }
            }

            return rt;
        }
        /// <summary>
        /// 栏位ready只有List情况可以呼叫本Function，会返回指定的字符串
        /// </summary>
        /// <param name="column">栏位的index</param>
        /// <param name="row">列的index</param>
        /// <returns>返回下拉式选单的实际值</returns>
        public object GetSupComboValue(int column, int row)
        {
            // Convenience overload returning the item's Value.
            return GetSupComboValue(column, row, TargetMember.Value);
        }

        /// <summary>
        /// 设定栏位(SuperiorComboEditor)数值
        /// <para>设定完指定值才能正确抓到正确的Value&Description</para> 
        /// </summary>
        /// <param name="column">栏位的索引</param>
        /// <param name="row">列的索引</param>
        /// <param name="value">下拉式选单的数值</param>
        /// <param name="targetMember">决定抓取指定的字符串(Content,Value, Description)</param>
        public void SetSupComboValue(int column, int row, string value, TargetMember targetMember)
        {
            // Only cells whose editor is exactly a SuperiorComboEditor are changed; other cells
            // are left as they are.
            if (this[column, row].Editor.GetType() == typeof(SuperiorComboEditor))
            {
                SuperiorComboEditor sEditor = (SuperiorComboEditor)this[column, row].Editor;
                // Looks up the item whose chosen member matches value. The cell then stores the
                // item index, not the text, which is what GetSupComboValue later reads back.
                int i = sEditor.FindStringExact(value, -1, targetMember);
                // When nothing matches, the cell is set to index 0, which selects the first item
                // if the list has one, rather than clearing the cell.
                if (i == -1)
                    this[column, row].Value = 0;
                else
                {
                    try
                    {
                        this[column, row].Value = i;
                    }
                    finally
                    {
                        this[column, row].Value = i;
                    }
                }
            }
        }
        /// <summary>
        /// 设定栏位(SuperiorComboEditor)数值
        /// <para>设定完指定值才能正确抓到正确的Value&Description</para> 
        /// </summary>
        /// <param name="column">栏位的索引</param>
        /// <param name="row">列的索引</param>
        /// <param name="value">下拉式选单的数值</param>
        public void SetSupComboValue(int column, int row, string value)
        {
            // Convenience overload that matches value against item Value.
            SetSupComboValue(column, row, value, TargetMember.Value);
        }

        /// <summary>
        /// 列の見出し、幅、色、表示状態を設定します。
        /// </summary>
        /// <param name="column">変更対象の列のインデックス</param>
        /// <param name="value">列の表示文言</param>
        /// <param name="width">列の幅</param>
        /// <param name="backColor">列の背景色</param>
        /// <param name="foreColor">列の前景色</param>
        /// <param name="hidden">列の表示状態</param>
        public void SetColumn(int column, string value, int width, Color backColor, Color foreColor, bool hidden)
        {
            // The header text goes into the first header row. Width, colours and hidden state
            // apply to the whole column.
            this.ColumnHeaders[column, 0].Value = value;
            this.Columns[column].Width = width;
            this.Columns[column].BackColor = backColor;
            this.Columns[column].ForeColor = foreColor;
            this.Columns[column].Hidden = hidden;
        }

        /// <summary>
        /// 列の見出し、幅、背景色、表示状態を設定します。
        /// </summary>
        /// <param name="column">変更対象の列のインデックス</param>
        /// <param name="value">列の表示文言</param>
        /// <param name="width">列の幅</param>
        /// <param name="backColor">列の背景色</param>
        /// <param name="hidden">列の表示状態</param>
        public void SetColumn(int column, string value, int width, Color backColor, bool hidden)
        {
            // Keeps the column's current fore colour, so only header text, width, back colour and
            // hidden state change.
            this.SetColumn(column, value, width, backColor, this.Columns[column].ForeColor, hidden);
        }

        /// <summary>
        /// 列の見出しと幅を設定します。
        /// </summary>
        /// <param name="column">変更対象の列のインデックス</param>
        /// <param name="value">列の表示文言</param>
        /// <param name="width">列の幅</param>
        public void SetColumn(int column, string value, int width)
        {
            // Reads the column's current back colour, fore colour and hidden state and passes them
            // back unchanged, so only header text and width change.
            this.SetColumn(column, value, width,
                this.Columns[column].BackColor,
                this.Columns[column].ForeColor,
                this.Columns[column].Hidden
            );
        }

        /// <summary>
        /// テキストエディタを取得します
        /// </summary>
        /// <param name="multiLine">  この値で複数行テキストボックスの 動作を決定します。</param>
        /// <param name="wordWrap">  この値は、このコントロールの WordWrap プロパティが 'Auto' に設定されているときの複数行テキスト ボックスの折返しの動作を示します。 真偽値。</param>
        /// <param name="maxLength">  入力可能な文字数を定義します。 整数値。</param>
        /// <param name="lengthAsByte">  バイト文字で文字数をカウントするには、'True' をセットします。 真偽値。</param>
        /// <param name="format">  画面で数値を表示するフォーマットを定義します。 文字列。</param>
        /// <param name="allowSpace">  入力を許可する空白文字列直指定。保存時の自動トリムを無効にする設定です。</param>
        /// <returns>テキストエディタ</returns>
        public static TextEditor GetTextEditor(bool multiLine, bool wordWrap, int maxLength, bool lengthAsByte, string format
            , AllowSpace allowSpace)
        {
            // Builds a new editor on each call, so every cell or column configured through these
            // helpers gets its own instance.
            TextEditor textEditor = new TextEditor();
            textEditor.MultiLine = multiLine;
            textEditor.WordWrap = wordWrap;
            textEditor.MaxLength = maxLength;
            textEditor.LengthAsByte = lengthAsByte;
            // A null or empty format is skipped, leaving the editor's default format instead of
            // setting an empty one.
            if (format != null && format.Length > 0)
            {
                textEditor.Format = format;
            }
            textEditor.AllowSpace = allowSpace;
            return textEditor;
        }
        /// <summary>
        /// スプレッドの指定した列にテキストエディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="maxLength">文字制限</param>
        /// <param name="imeMode">IMEモード</param>
        /// <param name="isCode">コードに見えなくても限定するか</param>
        public void SetTextEditor(int column, int row, int maxLength, ImeMode imeMode, bool isCode)
        {
            // Single-line overload for one cell, with wrapping off.
            this.SetTextEditor(column, row, maxLength, imeMode, isCode, false, false);
        }
        /// <summary>
        /// スプレッドの指定した列にテキストエディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="maxLength">文字制限</param>
        /// <param name="imeMode">IMEモード</param>
        public void SetTextEditor(int column, int row, int maxLength, ImeMode imeMode)
        {
            // One-cell overload for free text: no code restriction, single line, no wrapping.
            this.SetTextEditor(column, row, maxLength, imeMode, false, false, false);
        }
        /// <summary>
        /// スプレッドの指定した列にテキストエディタを設定します（複数行、改行・スペースを許可する）
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="maxLength">文字制限</param>
        /// <param name="imeMode">IMEモード</param>
        /// <param name="isCode">コードに見えなくても限定するか</param>
        /// <param name="multiLine">  この値で複数行テキストボックスの 動作を決定します。</param>
        /// <param name="wordWrap">  この値は、このコントロールの WordWrap プロパティが 'Auto' に設定されているときの複数行テキスト ボックスの折返しの動作を示します。 真偽値。</param>
        public void SetTextEditor(int column, int row, int maxLength, ImeMode imeMode, bool isCode
            , bool multiLine, bool wordWrap)
        {
            // The IME mode is set on the cell itself, independent of the editor chosen below.
            this[column, row].ImeMode = imeMode;
            // Both branches count maxLength in bytes. Code cells get the fixed "9A@" format with
            // no spaces allowed. Other cells get no format and allow leading and trailing spaces,
            // which the doc comment describes as disabling the automatic trim on save.
            if (isCode)
            {
                this[column, row].Editor = GetTextEditor(multiLine, wordWrap, maxLength, true, "9A@", AllowSpace.None);
            }
            else
            {
                this[column, row].Editor = GetTextEditor(multiLine, wordWrap, maxLength, true, null, AllowSpace.PreAndPost);
            }
        }
        /// <summary>
        /// スプレッドの指定した列にテキストエディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        public void SetTelTextEditor(int column, int row)
        {
            // Phone cells disable the IME and use a single-line editor limited to 13 bytes, with
            // format "#" and no spaces allowed.
            this[column, row].ImeMode = ImeMode.Disable;
            this[column, row].Editor = GetTextEditor(false, false, 13, true, "#", AllowSpace.None);
        }
        /// <summary>
        /// スプレッドの指定した列にテキストエディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="maxLength">文字制限</param>
        /// <param name="imeMode">IMEモード</param>
        /// <param name="isCode">コードに見えなくても限定するか</param>
        public void SetTextEditor(int column, int maxLength, ImeMode imeMode, bool isCode)
        {
            // Column-wide counterpart of the one-cell overload with isCode.
            this.SetTextEditor(column, maxLength, imeMode, isCode, false, false);
        }
        /// <summary>
        /// スプレッドの指定した列にテキストエディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="maxLength">文字制限</param>
        /// <param name="imeMode">IMEモード</param>
        public void SetTextEditor(int column, int maxLength, ImeMode imeMode)
        {
            // Column-wide free-text overload, single line and no wrapping.
            this.SetTextEditor(column, maxLength, imeMode, false, false, false);
        }
        /// <summary>
        /// スプレッドの指定した列にテキストエディタを設定します（複数行、改行・スペースを許可する）
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="maxLength">文字制限</param>
        /// <param name="imeMode">IMEモード</param>
        /// <param name="isCode">コードに見えなくても限定するか</param>
        /// <param name="multiLine">  この値で複数行テキストボックスの 動作を決定します。</param>
        /// <param name="wordWrap">  この値は、このコントロールの WordWrap プロパティが 'Auto' に設定されているときの複数行テキスト ボックスの折返しの動作を示します。 真偽値。</param>
        public void SetTextEditor(int column, int maxLength, ImeMode imeMode, bool isCode
            , bool multiLine, bool wordWrap)
        {
            // Column-wide version: IME mode and editor are set on the column rather than on one
            // cell. The same two format and space rules as the cell version apply.
            this.Columns[column].ImeMode = imeMode;
            if (isCode)
            {
                this.Columns[column].Editor = GetTextEditor(multiLine, wordWrap, maxLength, true, "9A@", AllowSpace.None);
            }
            else
            {
                this.Columns[column].Editor = GetTextEditor(multiLine, wordWrap, maxLength, true, null, AllowSpace.PreAndPost);
            }
        }
        /// <summary>
        /// スプレッドの指定した列にテキストエディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        public void SetTelTextEditor(int column)
        {
            // Column-wide phone setup with the same 13-byte limit, "#" format and no spaces.
            this.Columns[column].ImeMode = ImeMode.Disable;
            this.Columns[column].Editor = GetTextEditor(false, false, 13, true, "#", AllowSpace.None);
        }

        /// <summary>
        /// マスクエディタを取得します
        /// </summary>
        /// <param name="pattern">書式文字</param>
        /// <param name="nullString">nullの場合に表示する文字</param>
        /// <param name="nonFocusNull">空白時にマスクの全角半角を再現して表示するときの文字（デフォルト：全角スペース）</param>
        /// <param name="highlightText">フォーカスがあるときの、テキストの強調の仕方</param>
        /// <param name="promptChar">プロンプト文字。1文字で指定する。</param>
        /// <returns>マスクエディタ</returns>
        public static MaskEditor GetMaskEditor(string pattern, string nullString, string nonFocusNull, HighlightText highlightText, string promptChar)
        {
            // Pattern, null display text and non-focus text are combined into one mask format.
            MaskEditor maskEditor = new MaskEditor();
            maskEditor.Format = new GrapeCity.Win.ElTabelle.Editors.MaskFormat(pattern, nullString, nonFocusNull);
            maskEditor.HighlightText = highlightText;
            // The prompt character is set only when exactly one character is given. Null, empty or
            // longer strings leave the editor's default prompt.
            if (promptChar != null && promptChar.Length == 1)
            {
                maskEditor.PromptChar = promptChar.ToCharArray()[0];
            }
            return maskEditor;
        }

        /// <summary>
        /// スプレッドの指定した列にマスクエディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="format">書式文字</param>
        public void SetMaskEditor(int column, int row, string format)
        {
            this[column, row].ImeMode = ImeMode.Disable;
            // A space is passed as the prompt, so unfilled mask positions show blank. The IME is
            // disabled for the cell.
            this[column, row].Editor = GetMaskEditor(format, "", "", HighlightText.FromFirstChar, " ");
        }
        /// <summary>
        /// 郵便番号用のマスクエディットを設定します。
        /// </summary>
        /// <param name="column">設定する列のインデックス</param>
        /// <param name="row">設定する行のインデックス</param>
        public void SetZipMaskEditor(int column, int row)
        {
            this[column, row].ImeMode = ImeMode.Disable; 
            // Uses a fixed postal-code pattern. The prompt argument is null, so the default prompt
            // character is kept, unlike SetMaskEditor, which uses a space.
            this[column, row].Editor = GetMaskEditor(@"\D{3}-\D{4}", "", "", HighlightText.FromFirstChar, null);
        }

        /// <summary>
        /// スプレッドの指定した列にマスクエディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="format">書式文字</param>
        public void SetMaskEditor(int column, string format)
        {
            this.Columns[column].ImeMode = ImeMode.Disable;
            // Column-wide version of SetMaskEditor with a space prompt and the IME disabled.
            this.Columns[column].Editor = GetMaskEditor(format, "", "", HighlightText.FromFirstChar, " ");
        }
        /// <summary>
        /// 郵便番号用のマスクエディットを設定します。
        /// </summary>
        /// <param name="column">設定する列のインデックス</param>
        public void SetZipMaskEditor(int column)
        {
            this.Columns[column].ImeMode = ImeMode.Disable;
            // Column-wide postal-code mask, keeping the default prompt character.
            this.Columns[column].Editor = GetMaskEditor(@"\D{3}-\D{4}", "", "", HighlightText.FromFirstChar, null);
        }

        /// <summary>
        /// 数値エディタを取得します
        /// </summary>
        /// <param name="digit">この値で、画面で表示する小数部の桁数を定義します。</param>
        /// <param name="positivePrefix">  この値で、数値が正数の場合の接頭辞文字列を示します。</param>
        /// <param name="positiveSuffix">  この値で、数値が正数の場合の接尾辞文字列を示します。</param>
        /// <param name="negativePrefix">  この値で、数値が負数の場合の接頭辞文字列を示します。</param>
        /// <param name="negativeSuffix">  この値で、数値が負数の場合の接尾辞文字列を示します。</param>
        /// <param name="zeroStr">  この値で、この数値が 0 の場合に表示する文字列を設定します。</param>
        /// <param name="nullStr">  この値で、この数値が null の場合に表示する文字列を設定します。</param>
        /// <param name="minValue">  この値で、入力できる最小値を設定します。 decimal 値。</param>
        /// <param name="maxValue">  この値で、入力できる最大値を設定します。 decimal 値。</param>
        /// <returns>数値エディタ</returns>
        public static NumberEditor GetNumberEditor(string digit, string positivePrefix, string positiveSuffix
            , string negativePrefix, string negativeSuffix, string zeroStr, string nullStr, decimal minValue, decimal maxValue)
        {
            NumberEditor numberEditor = new NumberEditor();
            // One format carries the digits pattern and the prefix, suffix, zero and null texts.
            numberEditor.Format =
                new NumberFormat(digit, positivePrefix, positiveSuffix,
                    negativePrefix, negativeSuffix, zeroStr, nullStr);
            // The display format is taken from the input format, so the number looks the same
            // while editing and when the cell shows its value.
            numberEditor.DisplayFormat = numberEditor.Format;
            // Entry is limited to the range from minValue to maxValue.
            numberEditor.MinValue = minValue;
            numberEditor.MaxValue = maxValue;
            return numberEditor;
        }
        /// <summary>
        /// スプレッドの指定した列を数値入力特化型にします。
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="length">入力できる文字数</param>
        /// <param name="dec">小数点以下の桁数</param>
        /// <param name="minValue">最小値</param>
        /// <param name="maxValue">最大値</param>
        public void SetNumberEditor(int column, byte length, byte dec, decimal minValue, decimal maxValue)
        {
            this.Columns[column].ImeMode = ImeMode.Disable;
            // The digits pattern comes from UtilString.GetFormatString using length and dec.
            // Negative numbers get a "-" prefix; every other prefix, suffix, zero and null text is
            // empty.
            this.Columns[column].Editor = GetNumberEditor(UtilString.GetFormatString(length, dec)
                , "", "", "-", "", "", "", minValue, maxValue);
        }
        /// <summary>
        /// スプレッドの指定した列を数値入力特化型にします。
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="length">入力できる文字数</param>
        /// <param name="dec">小数点以下の桁数</param>
        /// <param name="minValue">最小値</param>
        /// <param name="maxValue">最大値</param>
        public void SetNumberEditor(int column, int row, byte length, byte dec, decimal minValue, decimal maxValue)
        {
            this[column, row].ImeMode = ImeMode.Disable;
            // One-cell version of the column number editor, with the same format and range rules.
            this[column, row].Editor = GetNumberEditor(UtilString.GetFormatString(length, dec)
                , "", "", "-", "", "", "", minValue, maxValue);
        }

        /// <summary>
        /// ラベルエディタを取得します
        /// </summary>
        /// <param name="wordWrap">true行末での折り返し</param>
        /// <param name="useAmpersand">true&</param>
        /// <returns>ラベルエディタ</returns>
        public static LabelEditor GetLabelEditor(bool wordWrap, bool useAmpersand)
        {
            // Label editors only display text; the two flags set wrapping and ampersand handling.
            LabelEditor labelEditor = new LabelEditor();
            labelEditor.WordWrap = wordWrap;
            labelEditor.UseAmpersand = useAmpersand;
            return labelEditor;
        }
        /// <summary>
        /// スプレッドの指定した列にラベルエディタを設定します。
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        public void SetLabelEditor(int column, int row)
        {
            this[column, row].Editor = GetLabelEditor(false, false);
            // Both the normal and disabled back colours are set to the sheet's DisabledBackColor,
            // so the label cell looks the same as a disabled cell whether or not it is enabled.
            this[column, row].BackColor = this.DisabledBackColor;
            this[column, row].DisabledBackColor = this.DisabledBackColor;
        }
        /// <summary>
        /// スプレッドの指定した列にラベルエディタを設定します。
        /// </summary>
        /// <param name="column">列</param>
        public void SetLabelEditor(int column)
        {
            // Column-wide label setup, with the same disabled-colour background.
            this.Columns[column].Editor = GetLabelEditor(false, false);
            this.Columns[column].BackColor = this.DisabledBackColor;
            this.Columns[column].DisabledBackColor = this.DisabledBackColor;
        }

        /// <summary>
        /// スーパーコンボエディタを取得します
        /// </summary>
        /// <param name="editable">入力による選択の可／不可を定義します。</param>
        /// <param name="comboItem">値一覧</param>
        /// <returns>スーパーコンボエディタ</returns>
        public static SuperiorComboEditor GetSuperiorComboEditor(bool editable, List<ComboItem> comboItem)
        {
            // comboItem must not be null, since its Count is read. Items are added in list order,
            // so the position of an item in the list is the index GetSupComboValue and
            // SetSupComboValue use.
            SuperiorComboEditor superiorComboEditor = new SuperiorComboEditor();
            superiorComboEditor.Editable = editable;
            if (comboItem.Count > 0)
            {
                foreach (ComboItem value in comboItem)
                {
                    superiorComboEditor.Items.Add(value);
                }
            }
            return superiorComboEditor;
        }
        /// <summary>
        /// スプレッドの指定した列にスーパーコンボエディタを設定します。
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="comboItem">値一覧</param>
        /// <param name="tag">タグ</param>
        /// <param name="editable">入力による選択の可／不可を定義します。</param>
        /// <param name="imeMode">IMEモード</param>
        public void SetSuperiorComboEditor(int column, int row, List<ComboItem> comboItem, string tag, bool editable, ImeMode imeMode)
        {
            // The tag is stored on the cell alongside the editor, and the IME mode is set as
            // given.
            this[column, row].Editor = GetSuperiorComboEditor(editable, comboItem);
            this[column, row].Tag = tag;
            this[column, row].ImeMode = imeMode;
        }
        /// <summary>
        /// スプレッドの指定した列にスーパーコンボエディタを設定します。
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="comboItem">値一覧</param>
        /// <param name="tag">タグ</param>
        /// <param name="editable">入力による選択の可／不可を定義します。</param>
        /// <param name="imeMode">IMEモード</param>
        public void SetSuperiorComboEditor(int column, List<ComboItem> comboItem, string tag, bool editable, ImeMode imeMode)
        {
            // Column-wide combo setup, storing the tag and IME mode on the column.
            this.Columns[column].Editor = GetSuperiorComboEditor(editable, comboItem);
            this.Columns[column].Tag = tag;
            this.Columns[column].ImeMode = imeMode;
        }

        /// <summary>
        /// 日付エディタを取得します
        /// </summary>
        /// <param name="pattern">日付時刻を編集するためのパターン</param>
        /// <param name="nullString">nullの場合に表示する文字</param>
        /// <param name="emptyEras">新年号対応用空白文字</param>
        /// <param name="showDropDown">カレンダーを表示するかどうか</param>
        /// <returns>日付エディタ</returns>
        public static DateEditor GetDateEditor(string pattern, string nullString, string emptyEras, Visibility showDropDown)
        {
            // Input format and display format are built from the same pattern, null text and era
            // text, so a date looks the same while editing and when shown.
            DateEditor dateEditor = new DateEditor();
            dateEditor.Format = new DateFormat(pattern, nullString, emptyEras);
            dateEditor.DisplayFormat = new DateDisplayFormat(pattern, nullString, emptyEras);
            dateEditor.ShowDropDown = showDropDown;
            return dateEditor;
        }
        /// <summary>
        /// スプレッドの指定した列に日付エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        public void SetDateEditor(int column, int row)
        {
            // Date only, with the calendar drop-down visible. The IME is disabled for the cell.
            this[column, row].Editor = GetDateEditor("yyyy/MM/dd", "", "", Visibility.Visible);
            this[column, row].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に日付エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="showDropDown">カレンダーを表示するかどうか</param>
        public void SetDateEditor(int column, int row, Visibility showDropDown)
        {
            // Same date pattern; the caller chooses whether the calendar drop-down is shown.
            this[column, row].Editor = GetDateEditor("yyyy/MM/dd", "", "", showDropDown);
            this[column, row].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に日付時刻エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        public void SetTimeDateEditor(int column, int row)
        {
            // Date with hours and minutes, drop-down visible.
            this[column, row].Editor = GetDateEditor("yyyy/MM/dd HH:mm", "", "", Visibility.Visible);
            this[column, row].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に日付時刻エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="showDropDown">カレンダーを表示するかどうか</param>
        public void SetTimeDateEditor(int column, int row, Visibility showDropDown)
        {
            // Date with hours and minutes; the caller decides on the drop-down.
            this[column, row].Editor = GetDateEditor("yyyy/MM/dd HH:mm", "", "", showDropDown);
            this[column, row].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に時刻専用エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        public void SetTimeOnlyDateEditor(int column, int row)
        {
            // Hours and minutes only, and the calendar drop-down is hidden by default because
            // there is no date part to pick.
            this[column, row].Editor = GetDateEditor("HH:mm", "", "", Visibility.Hidden);
            this[column, row].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に時刻専用エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        public void SetTimeOnlyDateEditor(int column, int row, Visibility showDropDown)
        {
            // Time-only editor where the caller chooses the drop-down visibility.
            this[column, row].Editor = GetDateEditor("HH:mm", "", "", showDropDown);
            this[column, row].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に日付エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        public void SetDateEditor(int column)
        {
            // Column-wide date editor with the drop-down visible.
            this.Columns[column].Editor = GetDateEditor("yyyy/MM/dd", "", "", Visibility.Visible);
            this.Columns[column].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に日付エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="showDropDown">カレンダーを表示するかどうか</param>
        public void SetDateEditor(int column, Visibility showDropDown)
        {
            // Column-wide date editor; the caller chooses the drop-down visibility.
            this.Columns[column].Editor = GetDateEditor("yyyy/MM/dd", "", "", showDropDown);
            this.Columns[column].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に日付時刻エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        public void SetTimeDateEditor(int column)
        {
            // Column-wide date and time editor with the drop-down visible.
            this.Columns[column].Editor = GetDateEditor("yyyy/MM/dd HH:mm", "", "", Visibility.Visible);
            this.Columns[column].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に日付時刻エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="showDropDown">カレンダーを表示するかどうか</param>
        public void SetTimeDateEditor(int column, Visibility showDropDown)
        {
            // Column-wide date and time editor with caller-chosen drop-down visibility.
            this.Columns[column].Editor = GetDateEditor("yyyy/MM/dd HH:mm", "", "", showDropDown);
            this.Columns[column].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に時刻専用エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        public void SetTimeOnlyDateEditor(int column)
        {
            // Column-wide time-only editor, drop-down hidden by default.
            this.Columns[column].Editor = GetDateEditor("HH:mm", "", "", Visibility.Hidden);
            this.Columns[column].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に時刻専用エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="showDropDown">カレンダーを表示するかどうか</param>
        public void SetTimeOnlyDateEditor(int column, Visibility showDropDown)
        {
            // Column-wide time-only editor with caller-chosen drop-down visibility.
            this.Columns[column].Editor = GetDateEditor("HH:mm", "", "", showDropDown);
            this.Columns[column].ImeMode = ImeMode.Disable;
        }

        /// <summary>
        /// 画像エディタを取得します
        /// </summary>
        /// <param name="displayMode">画像の表示モードを定義します。</param>
        /// <param name="maintainScale">画像の表示モードが Normal 時のみ有効な値で、display-mode が実寸のときに、画像サイズを切り詰めているか示します。 </param>
        /// <param name="filePath">画像ファイルパス</param>
        /// <returns>画像エディタ</returns>
        public static ImageEditor GetImageEditor(ImageDisplayMode displayMode, bool maintainScale, string filePath)
        {
            ImageEditor imageEditor = new ImageEditor();
            imageEditor.DisplayMode = displayMode;
            imageEditor.MaintainScale = maintainScale;
            // A picture is loaded only when the path is non-empty and the file exists. Otherwise
            // the editor is left with no image, so a missing file yields an empty cell rather than
            // an error here.
            if (filePath != null && filePath.Length > 0 && System.IO.File.Exists(filePath))
            {
                imageEditor.Image = new Bitmap(filePath);
            }
            else
            {
                imageEditor.Image = null;
            }
            return imageEditor;
        }
        /// <summary>
        /// スプレッドの指定した列に画像エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        public void SetImageEditor(int column, int row)
        {
            // Defaults: fit the image to the cell and keep its scale. The empty path means the
            // cell starts with no image.
            this[column, row].Editor = GetImageEditor(ImageDisplayMode.Fit, true, "");
            this[column, row].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に画像エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        /// <param name="displayMode">画像の表示モードを定義します。</param>
        /// <param name="maintainScale">画像の表示モードが Normal 時のみ有効な値で、display-mode が実寸のときに、画像サイズを切り詰めているか示します。 </param>
        /// <param name="filePath">画像ファイルパス</param>
        public void SetImageEditor(int column, int row, ImageDisplayMode displayMode, bool maintainScale, string filePath)
        {
            // One-cell overload that takes the display mode, scaling flag and optional image path.
            this[column, row].Editor = GetImageEditor(displayMode, maintainScale, filePath);
            this[column, row].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に画像エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        public void SetImageEditor(int column)
        {
            // Column-wide default image editor: fit, keep scale, no initial image.
            this.Columns[column].Editor = GetImageEditor(ImageDisplayMode.Fit, true, "");
            this.Columns[column].ImeMode = ImeMode.Disable;
        }
        /// <summary>
        /// スプレッドの指定した列に画像エディタを設定します
        /// </summary>
        /// <param name="column">列</param>
        /// <param name="displayMode">画像の表示モードを定義します。</param>
        /// <param name="maintainScale">画像の表示モードが Normal 時のみ有効な値で、display-mode が実寸のときに、画像サイズを切り詰めているか示します。 </param>
        /// <param name="filePath">画像ファイルパス</param>
        public void SetImageEditor(int column, ImageDisplayMode displayMode, bool maintainScale, string filePath)
        {
            // Column-wide image editor with caller-supplied mode, scaling and image path.
            this.Columns[column].Editor = GetImageEditor(displayMode, maintainScale, filePath);
            this.Columns[column].ImeMode = ImeMode.Disable;
        }

        /// <summary>
        /// このコンポーネントが使用しているすべてのリソースを破棄します。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を設定します。それ以外の場合は false を設定します。ファイナライザから呼び出す際は false を設定する必要があります。</param>
        protected override void Dispose(bool disposing)
        {
            // Components are disposed only on an explicit dispose. When called from a finalizer
            // (disposing false), only the base cleanup runs.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            // The base class releases the grid's own resources after the designer components.
            base.Dispose(disposing);
        }

        #region コンポーネント デザイナ生成コード

        /// <summary>
        /// デザイナ サポートに必要な
        /// 手続きです。この手続きの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }

        #endregion
    }
}
