/*
 * Wraps the GrapeCity MultiRowSheet with no behaviour of its own; the only added state is the
 * designer container, created in the constructor through InitializeComponent and disposed with the
 * control.
 */
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using GrapeCity.Win.ElTabelle;
using TORVAVIK.Common.Utility;

namespace TORVAVIK.Win.Controls
{
    //MultiRowSheetEx(マルチロウシート)
    //概 　要：マルチロウシートの拡張。
    //ライブラリ：TORVAVIK.Win
    
    [ToolboxBitmap(typeof(MultiRowSheetEx), "_TORVAVIK.bmp")]
    public class MultiRowSheetEx : GrapeCity.Win.ElTabelle.MultiRowSheet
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
            // The container is disposed only on explicit disposal, and the base sheet is always
            // disposed afterwards.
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

        public MultiRowSheetEx() : base()
        {
            // Creates the designer container before the sheet is used.
            this.InitializeComponent();
        }
    }
}
