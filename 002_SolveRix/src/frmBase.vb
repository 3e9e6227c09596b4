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

#Region "フォームイベント"
    ''' <summary>
    ''' 画面表示時処理（ボタンとその台のパネルにシステム色を設定）
    ''' </summary>
    Private Sub frmBase_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Colours come from G_stcUserInfo when the form loads, so they are read once per window; a
        ' colour changed afterwards shows only in windows opened later.
        P_fncSetSystemColor(Me)
    End Sub

    ''' <summary>
    ''' ボタンのフォーカス取得時処理（同じ台にある同じ Tag のボタンのうち、フォーカスのあるものを選択反転色に）
    ''' </summary>
    Private Sub Button_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' sender is declared as Object, so Parent is resolved by late binding. The button's
        ' container and the button itself are passed to G_fncButtonFocus, which limits the focus
        ' colouring to buttons on the same container.
        G_fncButtonFocus(sender.Parent, sender)
    End Sub
#End Region

#Region "ファンクション"
    ''' <summary>
    ''' 配下の検索ボタン（Tag "1"）、分類ボタン（Tag "2"）、機能ボタン（Tag "3"）とその台のパネルにシステム色を設定し、
    ''' ボタンのフォーカス取得を Button_Enter に結びます。
    ''' </summary>
    ''' <param name="ctlParent">対象のコントロール</param>
    Private Sub P_fncSetSystemColor(ByVal ctlParent As Control)
        ' Walks every descendant depth first: the recursive call at the end of the loop reaches
        ' controls nested in panels and group boxes at any depth.
        For Each ctlControl As Control In ctlParent.Controls
            ' TryCast gives Nothing for non-buttons. Case Else clears it for buttons without a Tag
            ' of "1", "2" or "3". So the block below runs only for tagged buttons, while a panel
            ' with Tag "2" or "3" still gets the colours but no handler.
            Dim btnButton As Button = TryCast(ctlControl, Button)
            ' Tag is an Object compared with string literals. A control whose Tag is Nothing or
            ' some other value falls to Case Else and keeps its designer colours.
            Select Case ctlControl.Tag
                Case "1"
                    ctlControl.ForeColor = G_stcUserInfo.objFuncColor
                Case "2"
                    ctlControl.BackColor = G_stcUserInfo.objGroupColor
                    ctlControl.ForeColor = G_stcUserInfo.objGroupFColor
                Case "3"
                    ctlControl.BackColor = G_stcUserInfo.objFuncColor
                    ctlControl.ForeColor = G_stcUserInfo.objFuncFColor
                Case Else
                    btnButton = Nothing
            End Select
            If btnButton IsNot Nothing Then
                ' 分類・機能ボタンの枠は背景色に合わせる（システムプロパティのサンプルと同じ）
                If btnButton.Tag <> "1" Then btnButton.FlatAppearance.BorderColor = btnButton.BackColor
                btnButton.FlatAppearance.MouseOverBackColor = G_stcUserInfo.objReverceColor
                ' The focus colouring rests on this handler. Buttons added to the form after Load
                ' are not covered because this walk has already run.
                AddHandler btnButton.Enter, AddressOf Button_Enter
            End If
            P_fncSetSystemColor(ctlControl)
        Next
    End Sub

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
            ' Text boxes, combo boxes and list boxes raise TextChanged and are not searched
            ' further. Any other control with children is searched recursively. Handlers are
            ' attached only when a derived form calls this, so controls created later are not
            ' watched.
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
        ' Every text change sets the flag, including text that code writes while filling the
        ' screen. A form that loads data into watched controls has to set F_UpdateFlg back to
        ' False afterwards, as frmMST015_01.P_fncDisp does for its sheet.
        F_UpdateFlg = True
    End Sub
#End Region

End Class
