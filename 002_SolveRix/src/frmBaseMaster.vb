''' <summary>
''' マスタメンテナンス画面の基底クラス
''' </summary>
Public Class frmBaseMaster

#Region "変数"
    ''' <summary>処理モード（MASTER_MODE）</summary>
    Protected P_bytMode As Byte = MASTER_MODE.REFERENCE
    ''' <summary>シート変更フラグ</summary>
    Protected P_blnChangeFlg As Boolean = False
#End Region

#Region "ファンクション"
    ''' <summary>
    ''' Excel 出力のファイル名・シート名の元（画面タイトルから「メンテナンス」を除いたもの）を返します。
    ''' </summary>
    Protected Function P_fncGetMasterExcelName() As String
        ' Every occurrence of the word is removed. For example, "種別メンテナンス" gives "種別", and a title
        ' without the word comes back unchanged.
        Return Me.Text.Replace("メンテナンス", "")
    End Function
#End Region

End Class
