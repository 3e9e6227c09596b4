''' <summary>
''' 勤怠種別リストの編集画面（未作成：issue 7 で画面を作る。それまでは何もしない）
''' </summary>
Public Class frmMST015_01
    Inherits frmBaseMaster

    Friend Function F_fncShow(ByRef strKindCd As String, ByRef strKindNm As String, _
                              ByVal intCodeLength As Integer, ByVal intNameLength As Integer) As Boolean
        Return False
    End Function
End Class
