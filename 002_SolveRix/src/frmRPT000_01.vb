''' <summary>
''' 印刷プレビュー画面（未作成：issue 9 で画面を作る。それまでは何もしない）
''' </summary>
Public Class frmRPT000_01
    Inherits frmBase

    Friend Function F_fncShow(ByVal objDocument As DataDynamics.ActiveReports.Document.Document) As Boolean
        Return False
    End Function
End Class
