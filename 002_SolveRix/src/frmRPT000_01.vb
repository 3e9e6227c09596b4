Option Explicit On

''' <summary>
''' 印刷プレビュー画面
''' </summary>
Public Class frmRPT000_01

#Region "イベント"
    ''' <summary>
    ''' 前頁・次頁ボタンクリックイベント
    ''' </summary>
    Private Sub btnPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click, btnNext.Click
        Try
            If sender.Equals(btnPrev) Then
                ' The Prev and Next buttons are disabled at either end by P_fncDispPage, so the
                ' buttons never move the index off the document.
                pvwPage.PageIndex = pvwPage.PageIndex - 1
            Else
                pvwPage.PageIndex = pvwPage.PageIndex + 1
            End If
            ' Refreshes the page label and the enabled state of the buttons after every page
            ' change.
            P_fncDispPage()
        Catch ex As Exception
            Call modBaseFunction.G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                                               "内容：" & ex.Message, _
                                               vbCritical + vbOKOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 印刷ボタンクリックイベント（印刷するを返して閉じる）
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Read back by the Finally block of F_fncShow once ShowDialog returns.
        P_blnReturn = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' 戻るボタンクリックイベント
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Close()
    End Sub
#End Region

#Region "内部処理"
    ''' <summary>
    ''' プレビュー表示メソッド
    ''' </summary>
    ''' <param name="objDocument">[in]帳票のドキュメント</param>
    ''' <returns>True：印刷する、False：戻る</returns>
    Friend Function F_fncShow(ByVal objDocument As DataDynamics.ActiveReports.Document.Document) As Boolean
        Try
            ' Reset on every call, so a reused instance returns False unless Print is pressed this
            ' time.
            P_blnReturn = False
            pvwPage.Document = objDocument
            P_fncDispPage()

            '画面表示
            Me.ShowDialog()
        Catch ex As Exception
            ' The exception is rethrown, but Finally still assigns the return value before it
            ' leaves.
            Throw
        Finally
            ' The return value comes from P_blnReturn, so it is True only when the window was
            ' closed with Print.
            F_fncShow = P_blnReturn
        End Try
    End Function

    ''' <summary>
    ''' 頁表示（n / 全頁数）とボタンの有効切替
    ''' </summary>
    Private Sub P_fncDispPage()
        ' The page shown counts from 1. For index 0 of 3 pages the label reads "1 / 3 頁", Prev is
        ' disabled and Next is enabled.
        lblPage.Text = (pvwPage.PageIndex + 1) & " / " & pvwPage.PageCount & " 頁"
        btnPrev.Enabled = pvwPage.PageIndex > 0
        btnNext.Enabled = pvwPage.PageIndex < pvwPage.PageCount - 1
    End Sub
#End Region

End Class
