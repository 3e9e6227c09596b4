/*
 * Extends the GrapeCity date input with a tolerant value setter and conversions of the entered
 * date to SQL literals. SetValue clears the control for anything UtilDate does not accept as a
 * date. ToSql hands the underlying date to UtilDate.ToSql with a mode. ToStringSql builds quoted
 * date text itself, choosing whole-day bounds or minute precision by mode. Both return " NULL "
 * when no date is entered.
 */
using System;

using System.Windows.Forms;
using GrapeCity.Win.Input;
using TORVAVIK.Common.Utility;

namespace TORVAVIK.Win.Controls
{
    //DateEx(日付入力)
    //概 　要：日付入力の拡張
    //ライブラリ：TORVAVIK.Win
	
	[System.Drawing.ToolboxBitmap(typeof(DateEx), "_TORVAVIK.bmp")]
	public class DateEx : GrapeCity.Win.Input.Date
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

        public DateEx()
            : base()
        {
            this.InitializeComponent();
        }

        #region 出力処理系
        /// <summary>
        /// 値の設定
        /// ※外部キーなどの条件が整っているかチェックを行う際に使用する
        /// </summary>
        /// <param name="args">書き込む値</param>
        public void SetValue(object args)
        {
            // Input that UtilDate.IsDate rejects clears the control instead of keeping the
            // previous date.
            if (UtilDate.IsDate(args))
            {
                this.Value = UtilDate.ToDate(args);
            }
            else
            {
                this.Value = null;
            }
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <param name="sqlDateMember"></param>
        /// <returns></returns>
        public string ToSql(SqlDateMember sqlDateMember)
        {
            // Stays " NULL " when the control is empty, so an unentered date becomes an SQL null.
            string result = " NULL ";

            if (this.Value != null)
            {
                // BaseDate is the DateTime passed to UtilDate.ToSql.
                result = UtilDate.ToSql(this.Value.BaseDate, sqlDateMember);
            }
            return result;
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <param name="sqlDateMember"></param>
        /// <returns></returns>
        public string ToSql(int sqlDateMember)
        {
            // Works like the enum overload but passes the mode as a plain int to the matching
            // UtilDate.ToSql overload.
            string result = " NULL ";

            if (this.Value != null)
            {
                result = UtilDate.ToSql(this.Value.BaseDate, sqlDateMember);
            }
            return result;
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <returns></returns>
        public string ToSql()
        {
            return ToSql(SqlDateMember.Lower);
        }

        /// <summary>
        /// CTI対応　画面固有 2012/02/16
        /// 文字列型の日付表記を返します。
        /// </summary>
        /// <param name="sqlDateMember"></param>
        /// <returns></returns>
        public string ToStringSql(SqlDateMember sqlDateMember)
        {
            string result = " NULL ";

            if (this.Value != null)
            {
                switch (sqlDateMember)
                {
                    case SqlDateMember.LowerTime:
                        // Keeps hours and minutes and appends ":00", so the seconds in the literal
                        // are always zero.
                        result = " '" + this.Value.ToString("yyyy/MM/dd HH:mm") + ":00' ";
                        break;


                    case SqlDateMember.Upper:
                        // Appends 23:59:59 to the day, giving the last second of the entered date
                        // as an inclusive upper bound.
                        result = " '" + this.Value.ToString("yyyy/MM/dd") + " 23:59:59' ";
                        break;

                    default:
                        // Every other mode, Lower included, yields the date alone in quotes, with
                        // the surrounding spaces kept.
                        result = " '" + this.Value.ToString("yyyy/MM/dd") + "' ";
                        break;
                }
            }
            return result;
        }

        /// <summary>
        /// SQL文をかえします。
        /// </summary>
        /// <returns></returns>
        public string ToStringSql()
        {
            // Defaults to Lower, which takes the date-only branch.
            return ToStringSql(SqlDateMember.Lower);
        }
        #endregion
    }
}
