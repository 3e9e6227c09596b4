/*
 * Extends the standard check box with a Modified flag and an SQL literal for its state. The
 * constructor builds the designer container and hooks CheckedChanged, so any change of Checked
 * sets the flag, whether the user or code made it. Nothing in the control clears the flag, so
 * callers reset Modified themselves. ToSql reads only Checked.
 */
using System;

using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;


namespace TORVAVIK.Win.Controls
{
    //CheckBoxEx(チェックボックス)
    //概 　要：チェックボックスの拡張。
    //ライブラリ：TORVAVIK.Win

    [ToolboxBitmap(typeof(CheckBoxEx), "_TORVAVIK.bmp")]
    public class CheckBoxEx : System.Windows.Forms.CheckBox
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
            // Only disposes the designer container on explicit disposal; the base call always
            // runs, so the underlying control is released too.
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
        private bool modified = false;              //変更されているかどうか
        #endregion

        #region プロパティ
        /// <summary>
        /// チェックボックス状態の変更判定プロパティです
        /// </summary>
        public bool Modified
        {
            get { return this.modified; }
            set { this.modified = value; }
        }
        #endregion

        #region イベント
        /// <summary>
        /// チェックボックスの変更判定のイベントを設定する
        /// </summary>
        public CheckBoxEx() : base()
        {
            this.InitializeComponent();

            // チェックボックスの変更判定のイベントを設定する
            this.CheckedChanged += delegate(object sender, EventArgs e)
            {
                // Both checking and unchecking set the flag, so toggling twice still leaves
                // Modified true.
                this.modified = true;
            };
        }
        #endregion

        #region 出力処理系

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <returns></returns>
        public string ToSql()
        {
            string result;

            // Returns the bare digit "1" or "0", with no quotes or padding spaces, unlike the "
            // NULL " form the other controls return.
            if (this.Checked)
            {
                result = "1";
            }
            else
            {
                result = "0";
            }

            return result;
        }
        #endregion
    }
}
