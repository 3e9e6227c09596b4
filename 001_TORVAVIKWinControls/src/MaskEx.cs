using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using GrapeCity.Win.Input;

namespace TORVAVIK.Win.Controls
{
    /// <summary>
    /// 任意の書式だけ入力可能なテキストボックスです。
    /// </summary>
    [ToolboxBitmap(typeof(NumberEx), "_TORVAVIK.bmp")]
    public class MaskEx : GrapeCity.Win.Input.Mask
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// 使用されているすべてのリソースをクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を設定します。それ以外の場合は false を設定します。ファイナライザから呼び出す際は false を設定する必要があります。</param>
        protected override void Dispose(bool disposing)
        {
            // Disposes designer components only when called from Dispose, not from a finalizer.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }



        #region コンポーネント デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }

        #endregion

        #region イニシャライザ
        /// <summary>
        /// MaskEx クラスの新しいインスタンスを初期化します。
        /// </summary>
        public MaskEx()
        {
            // Creates the designer container that Dispose releases.
            InitializeComponent();
        }

        #endregion

    }
}
