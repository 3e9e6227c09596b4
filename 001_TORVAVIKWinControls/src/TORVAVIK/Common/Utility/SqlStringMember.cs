namespace TORVAVIK.Common.Utility
{
	/// <summary>
	/// UtilString.ToSql が返す SQL 文字列の種類
	/// </summary>
	public enum SqlStringMember
	{
		/// <summary>'値'（空文字は ''）</summary>
		Normal = 0,
		/// <summary>前方一致 '値%'</summary>
		Match = 1,
		/// <summary>部分一致 '%値%'</summary>
		Contain = 3,
		/// <summary>'値'（空文字は NULL）</summary>
		None = 4,
		/// <summary>'値'（Normal と同じ）</summary>
		Val = 5,
		/// <summary>金額：引用符なしの数値（数値でなければ 0）</summary>
		Kin = 6,
	}

	/// <summary>
	/// UtilDate.ToSql が返す Jet の日付リテラルの種類
	/// </summary>
	public enum SqlDateMember
	{
		/// <summary>#yyyy/MM/dd HH:mm:ss#</summary>
		None = 0,
		/// <summary>#yyyy/MM/dd#</summary>
		Date = 1,
		/// <summary>#yyyy/MM/dd HH:mm:ss#</summary>
		DateTime = 2,
		/// <summary>その日の始まり #yyyy/MM/dd 00:00:00#</summary>
		Lower = 3,
		/// <summary>その日の終わり #yyyy/MM/dd 23:59:59#</summary>
		Upper = 4,
		/// <summary>秒を 0 にする #yyyy/MM/dd HH:mm:00#</summary>
		LowerTime = 5,
		/// <summary>上限：その日の終わり #yyyy/MM/dd 23:59:59#</summary>
		ToOnly = 6,
		/// <summary>上限：その日の終わり #yyyy/MM/dd 23:59:59#</summary>
		All = 7,
	}

	/// <summary>
	/// 入力設定の種類（G_fncSetInputManConfig の bytKind：1 入力必須、2 入力不可）
	/// </summary>
	public enum IMEconfig
	{
		AlphabetFull = 1,
		AlphabetHalf = 2,
	}
}
