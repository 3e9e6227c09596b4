/*
 * Extends the GrapeCity input combo with an optional input length limit, helpers that select or
 * add items, and conversion of the current text or selected item to an SQL literal. Selection can
 * match on content, value or description. The constructor wires a TextChanging handler that reads
 * maxLength and lengthAsByte on every edit, so changes to those properties take effect on the next
 * edit without re-hooking. SetSelectedIndex and SetItem each send their shorter overloads into one
 * full version, filling omitted arguments with TargetMember.Content, -1 or null. ToSql leaves
 * formatting to UtilString.ToSql and returns " NULL " when there is nothing to send.
 */
using System;

using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.Input;
using TORVAVIK.Common.Utility;

namespace TORVAVIK.Win.Controls
{
    //ComboEx(コンボボックス)
    //概 　要：コンボボックスの拡張。
    //ライブラリ：TORVAVIK.Win

    [ToolboxBitmap(typeof(ComboEx), "_TORVAVIK.bmp")]
    public class ComboEx : GrapeCity.Win.Input.Combo
    {
        //　<メモ> バインド時必要な設定
        //・DataSource   : バインドしたいリストのプロパティ名を文字列で記述
        //・DisplayMember: コンボボックスへ表示させたいメンバ
        //・ValueMember  : コンボボックスから取得したい値(value)
        //・ValueType    : クラスバインド時にクラスの型を指定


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
            // Disposes the designer container only when called for explicit disposal, then always
            // lets the base combo clean up.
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


        #region 変数
        /// <summary>
        /// Zero, the default, or any negative value turns the length check off entirely.
        /// </summary>
        private int maxLength = 0;                  //最大入力文字数
        /// <summary>
        /// When true, the limit is compared with the byte count in code page 932 (Shift_JIS), where
        /// a full-width character counts as two bytes.
        /// </summary>
        private bool lengthAsByte = false;          //文字列をバイト単位で扱うかどうか（True:バイト / False:文字）
        #endregion

        #region プロパティ
        /// <summary>
        /// コンボボックスの最大入力文字数プロパティです
        /// </summary>
        public int MaxLength
        {
            get { return this.maxLength; }
            set { this.maxLength = value; }
        }

        /// <summary>
        /// 文字列単位を指定するプロパティです
        /// </summary>
        public bool LengthAsByte
        {
            get { return this.lengthAsByte; }
            set { this.lengthAsByte = value; }
        }
        #endregion

        #region イベント
        /// <summary>
        /// 文字列入力時のイベントを設定する
        /// </summary>
        public ComboEx() : base()
        {
            this.InitializeComponent();

            // 文字列入力時のイベントを設定する
            // 最大値＞０の場合だけ入力ﾁｪｯｸするように変更
            this.TextChanging += delegate(object sender, TextChangingEventArgs e)
            {
                // The candidate text in e.Result is measured and, if too long, the edit is
                // cancelled as a whole instead of being cut down.
                if (this.maxLength > 0)
                {
                    if (this.lengthAsByte)
                    {
                        // Example: with MaxLength 4 and LengthAsByte true, an edit producing "ab"
                        // plus two full-width characters gives 2 + 2×2 = 6 bytes, which exceeds 4,
                        // so it is cancelled; in character mode the same 4 characters would be
                        // accepted.
                        if (System.Text.Encoding.GetEncoding(932).GetByteCount(e.Result) > this.maxLength)
                        {
                            e.Cancel = true;
                        }
                    }
                    else
                    {
                        if (e.Result.Length > this.maxLength)
                        {
                            e.Cancel = true;
                        }
                    }
                }
            };
        }
        #endregion

        #region 入力処理系

        /// <summary>
        /// コンボボックスの値を選択する
        /// </summary>
        /// <param name="args">選択するコンボボックスの項目</param>
        /// <param name="targetMember">検索対象</param>
        /// <param name="defIndex">候補が見つからなかったときに選択する項目のインデックス</param>
        public void SetSelectedIndex(object args, TargetMember targetMember, int defIndex)
        {
            // A null argument skips the search and selects defIndex directly.
            if (args == null)
            {
                this.SelectedIndex = defIndex;
            }
            else
            {
                // The argument is matched exactly by its ToString() text against the member chosen
                // by targetMember; a miss yields -1.
                int index = this.FindStringExact(args.ToString(), -1, targetMember);

                // When nothing matches, defIndex is used instead; the overloads without it pass
                // -1, so an unmatched value selects index -1.
                if (index == -1)
                {
                    index = defIndex;
                }
                this.SelectedIndex = index;
            }
        }

        /// <summary>
        /// コンボボックスの値を選択する
        /// </summary>
        /// <param name="args">選択するコンボボックスの項目</param>
        /// <param name="targetMember">検索対象</param>
        public void SetSelectedIndex(object args, TargetMember targetMember)
        {
            SetSelectedIndex(args, targetMember, -1);
        }

        /// <summary>
        /// コンボボックスの値を選択する
        /// </summary>
        /// <param name="args">選択するコンボボックスの項目</param>
        /// <param name="defIndex">候補が見つからなかったときに選択する項目のインデックス</param>
        public void SetSelectedIndex(object args, int defIndex)
        {
            // Searches by the displayed content when no member is given.
            SetSelectedIndex(args, TargetMember.Content, defIndex);
        }

        /// <summary>
        /// コンボボックスの値を選択する
        /// </summary>
        /// <param name="args">選択するコンボボックスの項目</param>
        public void SetSelectedIndex(object args)
        {
            SetSelectedIndex(args, TargetMember.Content, -1);
        }

        /// <summary>
        /// コンボボックスの値を追加する
        /// </summary>
        /// <param name="content">リストに表示する値</param>
        /// <param name="value">内部で保持する値</param>
        /// <param name="description">リストの右下に表示する値</param>
        /// <param name="image">リストのアイテムの下に表示するイメージ</param>
        /// <returns>追加したアイテムのインデックス</returns>
        public int SetItem(object content, object value, object description, Image image)
        {
            // Items.Add returns the new item's index, which is used to fill in the optional parts
            // and is handed back to the caller.
            int result = -1;

            // アイテム設定処理
            result = this.Items.Add(content);

            // Each optional part is set only when non-null, so passing null leaves that part of
            // the new item at its default.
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
        /// コンボボックスの値を追加する
        /// </summary>
        /// <param name="content">リストに表示する値</param>
        /// <param name="value">内部で保持する値</param>
        /// <param name="description">リストの右下に表示する値</param>
        /// <returns>追加したアイテムのインデックス</returns>
        public int SetItem(object content, object value, object description)
        {
            return SetItem(content, value, description, null);
        }

        /// <summary>
        /// コンボボックスの値を追加する
        /// </summary>
        /// <param name="content">リストに表示する値</param>
        /// <param name="value">内部で保持する値</param>
        /// <returns>追加したアイテムのインデックス</returns>
        public int SetItem(object content, object value)
        {
            return SetItem(content, value, null, null);
        }

        /// <summary>
        /// コンボボックスの値を追加する
        /// </summary>
        /// <param name="content">リストに表示する値</param>
        /// <returns>追加したアイテムのインデックス</returns>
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
        /// <returns>コンボボックスの状態を表すSQL文</returns>
        public string ToSql(TargetMember targetMember, SqlStringMember sqlStringMember)
        {
            // Returned unchanged when no selected item exists or the chosen member of it is null.
            string result = " NULL ";

            // Content reads the edit text instead of the selected item, so typed text that matches
            // no list entry is still converted. The " NULL " default is then replaced by whatever
            // UtilString.ToSql makes of that text.
            if (targetMember == TargetMember.Content)
            {
                // 入力欄の場合
                result = UtilString.ToSql(this.Text, sqlStringMember);
            }
            else
            {
                // Value and Description need a selected item; with none selected, the default "
                // NULL " is returned.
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
                        case TargetMember.Description:
                            if (this.SelectedItem.Description != null)
                            {
                                result = UtilString.ToSql(this.SelectedItem.Description.ToString(), sqlStringMember);

                            }
                            break;
                        case TargetMember.Value:
                            if (this.SelectedItem.Value != null)
                            {
                                // The value is turned into text with ToString() before
                                // UtilString.ToSql formats it for the chosen sqlStringMember.
                                result = UtilString.ToSql(this.SelectedItem.Value.ToString(), sqlStringMember);

                            }
                            break;
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <param name="sqlStringMember">SQL用文字列種類</param>
        /// <returns>コンボボックスの状態を表すSQL文</returns>
        public string ToSql(SqlStringMember sqlStringMember)
        {
            return ToSql(TargetMember.Content, sqlStringMember);
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <returns>コンボボックスの状態を表すSQL文</returns>
        public string ToSql()
        {
            // Uses the edit text and the Normal string mode.
            return ToSql(TargetMember.Content, SqlStringMember.Normal);
        }
        #endregion
    }
}
