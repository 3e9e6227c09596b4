/*
 * Extends the GrapeCity number input with a setter that clamps to the control's range and a
 * conversion of the value to an SQL literal. SetValue uses UtilNumber to test and convert the
 * input. ToSql passes the value's text to UtilString.ToSql in the Kin mode. For an empty control,
 * it offers a choice between " NULL " and " 0 ".
 */
using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.Input;
using TORVAVIK.Common.Utility;

namespace TORVAVIK.Win.Controls
{
    //NumberEx(数値入力)
    //概 　要：数値入力の拡張。
    //ライブラリ：TORVAVIK.Win

    [ToolboxBitmap(typeof(NumberEx), "_TORVAVIK.bmp")]
    public class NumberEx : GrapeCity.Win.Input.Number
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


        #region イベント
        /// <summary>
        /// コンストラク
        /// </summary>
        public NumberEx(): base()
        {
            this.InitializeComponent();
        }
        #endregion

        #region 入力処理系
        /// <summary>
        /// 値の設定
        /// ※外部キーなどの条件が整っているかチェックを行う際に使用する
        /// 不正な値であった場合は、既定値を設定する
        /// </summary>
        /// <param name="args">書き込む値</param>
        public void SetValue(object args)
        {
            // Input that UtilNumber.IsDecimal rejects clears the control.
            if (UtilNumber.IsDecimal(args))
            {
                decimal val = UtilNumber.ToDecimal(args);

                // Out-of-range numbers are clamped rather than rejected: with MinValue 0 and
                // MaxValue 100, 150 becomes 100 and -5 becomes 0.
                if (val > this.MaxValue)
                {
                    this.Value = this.MaxValue;
                }
                else if (val < this.MinValue)
                {
                    this.Value = this.MinValue;
                }
                else
                {
                    this.Value = val;
                }
            }
            else
            {
                this.Value = null;
            }
        }
        #endregion

        #region 出力処理系
        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <param name="nullToZero">nullの場合0を出力するかどうか</param>
        /// <returns>数値入力の状態を表すSQL文</returns>
        public string ToSql(bool nullToZero)
        {
            string result = "";

            if (this.Value == null)
            {
                // An empty control gives " 0 " when nullToZero is set and " NULL " otherwise; both
                // keep the surrounding spaces.
                if (nullToZero)
                {
                    result = " 0 ";
                }
                else
                {
                    result = " NULL ";
                }
            }
            else
            {
                // A present value is formatted in the Kin mode here, whatever mode the caller
                // might use elsewhere.
                result = UtilString.ToSql(this.Value.ToString(), SqlStringMember.Kin);
            }

            return result;
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <returns>数値入力の状態を表すSQL文</returns>
        public string ToSql()
        {
           // An empty control yields " NULL ".
           return ToSql(false);
        }
        #endregion
    }
}
