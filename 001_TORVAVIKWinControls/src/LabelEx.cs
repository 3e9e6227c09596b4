/*
 * Extends the standard label to show numbers with digit grouping and a fixed number of decimals,
 * and to read its text back as a number or an SQL literal. The public SetNumber overloads all
 * route to a private one that takes the colour as an object, where null means the colour is chosen
 * by sign. The reading methods parse the current Text through UtilNumber, so they see the
 * formatted string that SetNumber wrote.
 */
using System.Drawing;
using System.Windows.Forms;
using TORVAVIK.Common.Utility;

namespace TORVAVIK.Win.Controls
{
    //LabelEx(ラベル)
    //概 　要：obook内で使用するラベルの拡張
    //ライブラリ：TORVAVIK.Win
	
	[System.Drawing.ToolboxBitmap(typeof(LabelEx), "_TORVAVIK.bmp")]
	public class LabelEx : System.Windows.Forms.Label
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
		protected override void Dispose( bool disposing )
		{
			if( disposing && (components != null) )
			{
				components.Dispose();
			}
			base.Dispose( disposing );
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
        /// コンストラクタ
        /// </summary>
        public LabelEx() : base()
        {
            this.InitializeComponent();
        }

        #endregion

        #region Method

        #region 入力処理系

        /// <summary>
        /// 数値をラベルに設定
        /// </summary>
        /// <param name="args">設定する数値</param>
        /// <param name="pos">小数点以下の桁数</param>
        /// <param name="foreColor">フォントカラー</param>
        private void SetNumber(double args, int pos, object foreColor)
        {
            //フォントカラー
            if (foreColor == null)
            {
                //マイナスは赤字色
                if (args < 0)
                {
                    // With no colour given, negative values are shown in red, and zero or positive
                    // values in the system window text colour.
                    this.ForeColor = System.Drawing.Color.Red;
                }
                else
                {
                    this.ForeColor = System.Drawing.SystemColors.WindowText;
                }
            }
            else
            {
                // A non-null colour is unboxed as Color; of the public overloads, only the Color
                // one passes one.
                this.ForeColor = (Color)foreColor;
            }

            //数値に変換して設定する
            if (pos == 0)
            {
                // Example: 1234567 with pos 0 gives "1,234,567"; any fraction is rounded away by
                // the format.
                this.Text = args.ToString("#,##0");
            }
            else
            {
                // The pad builds pos zeros after the point, so pos 2 gives "#,##0.00" and
                // -1234.567 shows as "-1,234.57".
                this.Text = args.ToString("#,##0." + "0".PadLeft(pos, char.Parse("0")));
            }
        }

        /// <summary>
        /// フォントカラー固定
        /// </summary>
        /// <param name="args">設定する数値</param>
        /// <param name="pos">小数点以下の桁数</param>
        /// <param name="foreColor">フォントカラー</param>
        public void SetNumber(double args, int pos, System.Drawing.Color foreColor)
        {
            // The cast to object selects the private overload, so the fixed colour overrides the
            // sign rule.
            SetNumber(args, pos, (object)foreColor);
        }

        /// <summary>
        /// 手動でフォントカラー変更
        /// </summary>
        /// <param name="args">設定する数値</param>
        /// <param name="pos">小数点以下の桁数</param>
        public void SetNumber(double args, int pos)
        {
            // Passing null lets the sign decide the colour.
            SetNumber(args, pos, null);
        }

        /// <summary>
        /// 手動でフォントカラー変更
        /// </summary>
        /// <param name="args">設定する数値</param>
        public void SetNumber(double args)
        {
            // Shows a whole number with no decimals and a colour chosen by sign.
            SetNumber(args, 0, null);
        }
        #endregion

        #region 出力処理系

        /// <summary>
        /// doubleで返す
        /// </summary>
        /// <returns></returns>
        public double ToDouble()
        {
            return UtilNumber.ToDouble(this.Text);
        }

        /// <summary>
        /// intで返す
        /// </summary>
        /// <returns></returns>
        public int ToInt()
        {
            return UtilNumber.ToInt(this.Text);
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <param name="sqlStringMember">SQL用文字列種類</param>
        /// <returns>SQL文</returns>
        public string ToSql(SqlStringMember sqlStringMember)
        {
            // In the Kin mode the text is first parsed to a double and re-emitted with ToString(),
            // which has no group separators. Other modes send the text as displayed.
            if (sqlStringMember == SqlStringMember.Kin)
            {
                return UtilString.ToSql(ToDouble().ToString(), sqlStringMember);
            }
            else
            {
                return UtilString.ToSql(this.Text, sqlStringMember);
            }
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <returns>SQL文</returns>
        public string ToSql()
        {
            return ToSql(SqlStringMember.Normal);
        }

        public long ToLong()
        {
            return UtilNumber.ToLong(this.Text);
        }

        #endregion

        #endregion
    }
}
