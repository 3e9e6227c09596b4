''' <summary>
''' 画面の基底クラス
''' </summary>
''' <remarks>各画面共通の状態と変更検知</remarks>
Public Class frmBase

#Region "変数"
    ''' <summary>更新フラグ（保存されていない変更あり）</summary>
    Friend F_UpdateFlg As Boolean = False
    ''' <summary>呼出元から渡すコード（frmSYS004：パスワードを変更する氏名コード）</summary>
    Friend F_No1 As String = ""
    ''' <summary>編集中フラグ（False の間はシートへの表示で、変更とみなさない）</summary>
    Protected P_blnEdit As Boolean = False
    ''' <summary>編集前のセルの値</summary>
    Protected P_strNoTmp As String = ""
    ''' <summary>画面の戻り値</summary>
    Protected P_blnReturn As Boolean = False
    ''' <summary>更新フラグ</summary>
    Protected P_blnUpdateFlg As Boolean = False
#End Region

#Region "ファンクション"
    ''' <summary>
    ''' 画面のタイトルを返します。
    ''' </summary>
    Protected Function P_fncGetMeText() As String
        Return Me.Text
    End Function

    ''' <summary>
    ''' 配下の入力コントロールの値変更を TextChanged_ValueChanged に結びます。
    ''' </summary>
    ''' <param name="ctlParent">対象のコントロール</param>
    Protected Sub P_fncSetChangedHandle(ByVal ctlParent As Control)
        For Each ctlControl As Control In ctlParent.Controls
            If TypeOf ctlControl Is TextBoxBase OrElse TypeOf ctlControl Is ListControl Then
                AddHandler ctlControl.TextChanged, AddressOf TextChanged_ValueChanged
            ElseIf ctlControl.HasChildren Then
                P_fncSetChangedHandle(ctlControl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' コントロール値変更時処理（更新フラグON）
    ''' </summary>
    Protected Overridable Sub TextChanged_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        F_UpdateFlg = True
    End Sub
#End Region

End Class
