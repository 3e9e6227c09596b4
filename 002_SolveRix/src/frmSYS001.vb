Option Strict On
Option Explicit On
Public NotInheritable Class frmSYS001

    Private Sub frmSYS001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The label's design-time text is the format string, with {0} for the major and {1}
            ' for the minor number; version 3.2 turns "Ver {0}.{1}" into "Ver 3.2".
            lblVersion.Text = String.Format(lblVersion.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
            lblCopyright.Text = My.Application.Info.Copyright
        Catch ex As Exception
            ' COMMENT: エラー処理
            G_fncMsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)

        End Try

    End Sub

End Class
