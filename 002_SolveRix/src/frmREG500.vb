''' <summary>
''' メイン画面（MDI）
''' </summary>
''' <remarks>起動時にログイン画面を表示し、メニューと検索コンボから各画面を開く。</remarks>
Public Class frmREG500

#Region "フォームイベントプロシージャ"
    ''' <summary>
    ''' 表示時処理：ログイン画面を表示し、ログインせずに閉じられたら終了する。
    ''' </summary>
    Private Sub frmREG500_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            '検索コンボにメニューの画面名を設定
            For Each mnuGroup As ToolStripMenuItem In mnuMain.Items.OfType(Of ToolStripMenuItem)()
                For Each mnuItem As ToolStripItem In mnuGroup.DropDownItems
                    txtSearch.Items.Add(mnuItem.Text)
                Next
            Next

            'ログイン（成功時は frmSYS002 が F_fncShowREG501 を呼ぶ）
            Using frm As New frmSYS002
                ' Modal login; Using disposes the login form once it closes.
                frm.ShowDialog(Me)
            End Using
            ' An empty user code after the login closes means nobody logged in, so the main window
            ' closes. If a user code is already set before Show, the window stays open.
            If G_stcUserInfo.strUserCd = "" Then Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "コントロールイベントプロシージャ"
    ''' <summary>
    ''' メニュー選択時処理
    ''' </summary>
    Private Sub mnuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuREG501.Click, mnuREG502.Click, mnuMST001.Click, mnuMST002.Click, mnuRPT501.Click, mnuRPT503.Click, _
        mnuSYS004.Click, mnuSYS901.Click, mnuSYS902.Click, mnuSYS005.Click, mnuEnd.Click
        Try
            ' Select Case True runs the first Case whose reference comparison with sender is true.
            Select Case True
                Case sender Is mnuREG501 : F_fncShowREG501()
                ' REG502 and MST001 open as single-instance MDI children. The other screens are
                ' created afresh each time and shown modally.
                Case sender Is mnuREG502 : P_fncShowChild(Of frmREG502)()    '１ヶ月表示
                Case sender Is mnuMST001 : P_fncShowChild(Of frmMST001)()
                Case sender Is mnuMST002 : P_fncShowDialog(New frmMST002)
                Case sender Is mnuRPT501 : P_fncShowDialog(New frmRPT501)
                Case sender Is mnuRPT503 : P_fncShowDialog(New frmRPT503)
                Case sender Is mnuSYS004 : P_fncShowDialog(New frmSYS004)
                Case sender Is mnuSYS901 : P_fncShowDialog(New frmSYS901)
                Case sender Is mnuSYS902 : P_fncShowDialog(New frmSYS902)
                Case sender Is mnuSYS005 : P_fncShowDialog(New frmSYS005)
                Case sender Is mnuEnd : Me.Close()
            End Select
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 検索コンボ：選択または入力（Enter）された画面を開く
    ''' </summary>
    Private Sub txtSearch_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.SelectedIndexChanged, txtSearch.KeyDown
        ' The handler serves two events. Keys other than Enter are ignored, while
        ' SelectedIndexChanged passes a plain EventArgs and goes straight to the lookup.
        If TypeOf e Is KeyEventArgs AndAlso DirectCast(e, KeyEventArgs).KeyCode <> Keys.Enter Then Exit Sub
        For Each mnuGroup As ToolStripMenuItem In mnuMain.Items.OfType(Of ToolStripMenuItem)()
            For Each mnuItem As ToolStripItem In mnuGroup.DropDownItems
                ' The match must be exact, so text that is not a full menu caption opens nothing.
                If mnuItem.Text = txtSearch.Text Then
                    '選択を消す：一つの選択で開くのは一度だけ（続く Enter や一覧の表示で再び開かない）
                    txtSearch.SelectedIndex = -1
                    txtSearch.Text = ""
                    ' PerformClick raises the menu item's Click, so the screen opens through
                    ' mnuItem_Click exactly as from the menu.
                    mnuItem.PerformClick()
                    Exit Sub
                End If
            Next
        Next
    End Sub
#End Region

#Region "ファンクション"
    ''' <summary>
    ''' 勤怠表登録（frmREG501）を子画面として表示します。
    ''' </summary>
    Friend Sub F_fncShowREG501()
        P_fncShowChild(Of frmREG501)()
    End Sub

    ''' <summary>
    ''' 子画面を表示します（開いていれば前面へ）。
    ''' </summary>
    Private Sub P_fncShowChild(Of T As {Form, New})()
        ' At most one child of each type: an open one is brought to the front instead of a second
        ' being created.
        For Each frmChild As Form In Me.MdiChildren
            If TypeOf frmChild Is T Then
                frmChild.Activate()
                Exit Sub
            End If
        Next
        Dim frmShow As New T
        frmShow.MdiParent = Me
        frmShow.Show()
    End Sub

    ''' <summary>
    ''' 画面をモーダルで表示します。
    ''' </summary>
    Private Sub P_fncShowDialog(ByVal frmShow As Form)
        ' Using disposes the passed form after the dialog closes, so callers must not use it
        ' afterwards.
        Using frmShow
            frmShow.ShowDialog(Me)
        End Using
    End Sub
#End Region

End Class
