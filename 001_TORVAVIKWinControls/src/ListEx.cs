/*
 * Extends the GrapeCity list box with moving the selected item up or down, adding items with an
 * optional value, description and image, and converting the selection to an SQL literal.
 * ItemUpDown moves an item by inserting a copy at the target index, selecting the copy and then
 * removing the original. The item the caller sees afterwards is therefore a new ListItem carrying
 * only image, content, description and value. SetItem and ToSql each route their shorter overloads
 * to one full version. ToSql formats through UtilString.ToSql and returns " NULL " when nothing
 * applies.
 */
using System;

using System.Drawing;
using System.ComponentModel;
using GrapeCity.Win.Input;
using TORVAVIK.Common.Utility;

namespace TORVAVIK.Win.Controls
{
    //ListEx(リスト)
    //概 　要：リストの拡張。
    //ライブラリ：TORVAVIK.Win

    [ToolboxBitmap(typeof(ListEx), "_TORVAVIK.bmp")]
    public class ListEx : GrapeCity.Win.Input.List
    {
        #region デザイナ

        /// <summary> 
        /// 必要なデザイナ変数。
        /// </summary>
        private System.ComponentModel.IContainer components = null;


        /// <summary> 
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            // Disposes the designer container only on explicit disposal; the base list is always
            // disposed.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary> 
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }
        #endregion
        #endregion


        #region 列挙型
        /// <summary>
        /// リストアイテムの上下移動時に使用する列挙型です
        /// </summary>
        public enum ItemUpDownMember
        {
            /// <summary>
            /// Directions for ItemUpDown: to the top, one visible step up, one visible step down,
            /// or to the bottom.
            /// </summary>
            AllUp = 1,
            Up = 2,
            Down = 3,
            AllDown = 4
        }
        #endregion


        #region イベント
        public ListEx()
            : base()
        {
            this.InitializeComponent();
        }
        #endregion

        #region 制御系処理
        /// <summary>
        /// リストアイテムを上下に移動させる
        /// 設計段階で下記のようにイベントを追加してください
        /// 例 private void FrmTokusai_cmdItemUp_Click(object sender, System.EventArgs e) {listItem.ItemUpDown(TORVAVIK.Win.Controls.ListEx.ItemUpDownMember.Up );}
        /// </summary>
        /// <param name="itemUpDownMember">アイテムの上下移動を指定する</param>
        public void ItemUpDown(ItemUpDownMember itemUpDownMember)
        {
            // -1 means no move; every branch that finds no target leaves it there, and the method
            // then does nothing.
            int toIndex = -1;

            // Without a selection there is nothing to move.
            if (this.SelectedItem != null)
            {
                switch (itemUpDownMember)
                {
                    case ItemUpDownMember.AllUp:

                        // An item already at the top does not move; otherwise the copy is inserted
                        // at index 0.
                        if (this.SelectedIndex == 0)
                        {
                            toIndex = -1;

                        }
                        else
                        {
                            toIndex = 0;

                        }
                        break;

                    case ItemUpDownMember.Up:

                        if (this.SelectedIndex == 0)
                        {
                            toIndex = -1;

                        }
                        else
                        {
                            // Walks upward from the item above and stops at the first visible one,
                            // so hidden items are skipped; if every item above is hidden, nothing
                            // moves.
                            for (int i = this.SelectedIndex - 1; i >= 0; i--)
                            {
                                if (this.Items[i].Visible)
                                {
                                    toIndex = i;

                                    break;
                                }
                            }

                        }
                        break;

                    case ItemUpDownMember.Down:

                        if (this.SelectedIndex == this.Items.Count - 1)
                        {
                            toIndex = -1;

                        }
                        else
                        {
                            // Hidden items below are skipped; with no visible item below, toIndex
                            // stays -1.
                            for (int i = this.SelectedIndex + 1; i <= this.Items.Count - 1; i++)
                            {
                                if (this.Items[i].Visible)
                                {
                                    // The insert index is one past the visible neighbour because
                                    // the copy goes after it, and the original, still above, is
                                    // removed afterwards. Example: items A, B, C with A selected:
                                    // B is visible at 1, the copy goes to 2 giving A, B, A', C,
                                    // and removing A leaves B, A', C.
                                    toIndex = i + 1;

                                    break;
                                }
                            }

                        }
                        break;

                    case ItemUpDownMember.AllDown:

                        if (this.SelectedIndex == this.Items.Count - 1)
                        {
                            toIndex = -1;

                        }
                        else
                        {
                            // Inserting at Count appends the copy after the last item.
                            toIndex = this.Items.Count;

                        }
                        break;
                }

                if (toIndex > -1)
                {
                    // Only image, content, description and value are copied to the new item.
                    this.Items.Insert(toIndex, this.SelectedItem.Image, this.SelectedItem.Content, this.SelectedItem.Description);
                    this.Items[toIndex].Value = this.SelectedItem.Value;

                    // The original is captured before SelectedIndex changes, because afterwards
                    // SelectedItem refers to the copy.
                    ListItem deleteItem = this.SelectedItem;

                    // Example for Up: with A, B, C and B selected, the target is A at index 0, so
                    // inserting B' there yields B', A, B, C; selecting index 0 and removing the
                    // original B leaves B', A, C.
                    this.SelectedIndex = toIndex;
                    this.Items.Remove(deleteItem);
                }
            }
        }
        #endregion

        #region 入力処理系
        /// <summary>
        /// リストにアイテムを設定します
        /// </summary>
        /// <param name="content">リストに表示する値</param>
        /// <param name="image">アイテムの下に表示するイメージ</param>
        /// <param name="value">内部で保持する値</param>
        /// <param name="description">リストの右下に表示する値</param>
        /// <returns>追加したアイテムのインデックスを返す</returns>
        public int SetItem(object content, object value, object description, Image image)
        {
            // Items.Add returns the index of the new item, which is used both to fill in the
            // optional parts and as the return value.
            int result = -1;

            // アイテム設定処理
            result = this.Items.Add(content);

            // Optional parts are assigned only when non-null; otherwise the item keeps its
            // defaults.
            if (value != null)
            {
                this.Items[result].Value = value;
            }

            if (description != null)
            {
                this.Items[result].Description = description;
            }

            if (image != null)
            {
                this.Items[result].Image = image;
            }

            return result;
        }

        /// <summary>
        /// リストにアイテムを設定します
        /// </summary>
        /// <param name="content">リストに表示する値</param>
        /// <param name="value">内部で保持する値</param>
        /// <param name="description">リストの右下に表示する値</param>
        /// <returns>追加したアイテムのインデックスを返す</returns>
        public int SetItem(object content, object value, object description)
        {
            return SetItem(content, value, description, null);
        }

        /// <summary>
        /// リストにアイテムを設定します
        /// </summary>
        /// <param name="content">リストに表示する値</param>
        /// <param name="value">内部で保持する値</param>
        /// <returns>追加したアイテムのインデックスを返す</returns>
        public int SetItem(object content, object value)
        {
            return SetItem(content, value, null, null);
        }

        /// <summary>
        /// リストにアイテムを設定します
        /// </summary>
        /// <param name="content">リストに表示する値</param>
        /// <returns>追加したアイテムのインデックスを返す</returns>
        public int SetItem(object content)
        {
            return SetItem(content, null, null, null);
        }

        #endregion

        #region 出力処理系
        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <param name="targetMember">検索対象</param>
        /// <param name="sqlStringMember">SQL用文字列種類</param>
        /// <returns>SQL文</returns>
        public string ToSql(TargetMember targetMember, SqlStringMember sqlStringMember)
        {
            string result = " NULL ";

            // With a selection, the chosen member of the selected item is converted; a null member
            // leaves " NULL ".
            if (this.SelectedItem != null)
            {
                switch (targetMember)
                {
                    case TargetMember.Content:
                        if (this.SelectedItem.Content != null)
                        {
                            result = UtilString.ToSql(this.SelectedItem.Content.ToString(), sqlStringMember);
                        }
                        break;

                    case TargetMember.Value:
                        if (this.SelectedItem.Value != null)
                        {
                            result = UtilString.ToSql(this.SelectedItem.Value.ToString(), sqlStringMember);
                        }
                        break;

                    case TargetMember.Description:
                        if (this.SelectedItem.Description != null)
                        {
                            result = UtilString.ToSql(this.SelectedItem.Description.ToString(), sqlStringMember);
                        }
                        break;
                }
            }
            else
            {
                // With no selection, only the Content target falls back to the typed Text, and
                // only when that text is not empty; Value and Description give " NULL ".
                if (targetMember == TargetMember.Content && this.Text != "")
                {
                    result = UtilString.ToSql(this.Text, sqlStringMember);
                }
            }

            return result;
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <param name="sqlStringMember">SQL用文字列種類</param>
        /// <returns>SQL文</returns>
        public string ToSql(SqlStringMember sqlStringMember)
        {
            return ToSql(TargetMember.Content, sqlStringMember);
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <returns>SQL文</returns>
        public string ToSql()
        {
            // Uses the content and the Normal string mode.
            return ToSql(TargetMember.Content, SqlStringMember.Normal);
        }

        #endregion
    }
}
