/*
 * Extends the GrapeCity edit box with optional left padding on validation and conversion of its
 * text to an SQL literal. The constructor hooks Validating, which reads padString and autoPad each
 * time, so both can be changed at run time. ToSql passes the text through UtilString.ToSql.
 */
using System.Drawing;
using System.Windows.Forms;
using TORVAVIK.Common.Utility;

namespace TORVAVIK.Win.Controls
{
    //EditEx(エディット)
    //概 　要：obook内で使用するエディットの拡張
    //ライブラリ：TORVAVIK.Win
	
	[System.Drawing.ToolboxBitmap(typeof(EditEx), "_TORVAVIK.bmp")]
	public class EditEx : GrapeCity.Win.Input.Edit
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


        #region 変数
        /// <summary>
        /// Character used to fill the left side up to MaxLength; defaults to '0'.
        /// </summary>
        private char padString = '0';               //エディットの文字列を補完する文字
        private bool autoPad = false;               //編集されたデータを補完する処理を行うかどうか
        #endregion

        #region プロパティ
        public char PadString
        {
            get { return this.padString; }
            set { this.padString = value; }
        }

        public bool AutoPad
        {
            get { return this.autoPad; }
            set { this.autoPad = value; }
        }
        #endregion

        #region イベント
        public EditEx() : base()
        {
            this.InitializeComponent();

            // フォーカスアウト時に入力内容の前に指定した文字を補完する
            this.Validating += delegate(object sender, System.ComponentModel.CancelEventArgs e)
            {
                if (this.autoPad)
                {
                    // Empty text is skipped, so a blank field is not turned into a run of pad
                    // characters.
                    if (this.padString.ToString().Length > 0 && this.Text.Length > 0)
                    {
                        // Example: with MaxLength 5 and pad '0', the text "42" becomes "00042";
                        // text longer than MaxLength comes back unchanged from PadLeft.
                        if (this.MaxLength != this.Text.Length)
                        {
                            this.Text = this.Text.PadLeft(this.MaxLength, this.padString);
                        }
                    }
                }
            };
        }
        #endregion

        #region 出力処理系
        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <param name="sqlStringMember">SQL用文字列種類</param>
        /// <returns>SQL文</returns>
        public string ToSql(SqlStringMember sqlStringMember)
        {
            // Formatting of the text, including any padding applied on validation, is left to
            // UtilString.ToSql with the chosen mode.
            return UtilString.ToSql(this.Text, sqlStringMember);
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <returns>SQL文</returns>
        public string ToSql()
        {
            // Uses the Normal string mode.
            return ToSql(SqlStringMember.Normal);
        }

        #endregion
    }
}
