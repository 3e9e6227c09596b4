/*
 * Extends the standard radio button with a Modified flag, which the constructor's CheckedChanged
 * handler sets on every change of Checked. The control never clears the flag itself, so callers
 * reset Modified themselves.
 */
using System;

using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;


namespace TORVAVIK.Win.Controls
{
    //RadioButtonEx(ラジオボタン)
    //概 　要：ラジオボタンの拡張。
    //ライブラリ：TORVAVIK.Win

    [ToolboxBitmap(typeof(RadioButtonEx), "_TORVAVIK.bmp")]
    public class RadioButtonEx : System.Windows.Forms.RadioButton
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
            // Disposes the designer container only on explicit disposal, then always disposes the
            // base button.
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
        /// ラジオボタン状態の変更判定プロパティです
        /// </summary>
        public bool Modified
        {
            get { return this.modified; }
            set { this.modified = value; }
        }
        #endregion

        #region イベント
        /// <summary>
        /// ラジオボタンの変更判定のイベントを設定する
        /// </summary>
        public RadioButtonEx() : base()
        {
            this.InitializeComponent();

            // ラジオボタンの変更判定のイベントを設定する
            this.CheckedChanged += delegate(object sender, EventArgs e)
            {
                // Both checking and unchecking set the flag. So when checking a sibling in the
                // same group automatically unchecks this button, this button is marked modified as
                // well.
                this.modified = true;
            };
        }
        #endregion
    }
}
