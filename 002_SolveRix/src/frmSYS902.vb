''' <summary>
''' Form whose load handler clears all controls, applies the shared enable setting with mode 3, then
''' turns off its three group boxes so that only the close button stays usable; any exception raised
''' on load or close is shown in a critical message box naming the form.
''' </summary>
Public Class frmSYS902

    Private Sub frmSYS902_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            '-----------------------------------------------------------------------
            'クリア処理
            '-----------------------------------------------------------------------
            G_fncClearControl(Me)

            '-----------------------------------------------------------------------
            '使用可否設定
            '-----------------------------------------------------------------------
            G_fncControlEnabled(Me, 3)
            ' These assignments run after the shared enable call, so they override whatever state
            ' that call gave the three groups.
            grpMaster.Enabled = False
            grpData.Enabled = False
            grpMasterConfig.Enabled = False
            ' This is set last so the form can still be closed whatever mode 3 did to the button.
            btnClose.Enabled = True

        Catch ex As Exception
            'キャッチした例外の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, _
                        MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            'キャッチした例外の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, _
                        MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
End Class
