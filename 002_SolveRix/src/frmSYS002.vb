Imports System.Text
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Win.Utility

''' <summary>
''' A login form. On load it clears the user code and password fields. If exactly one non-deleted
''' user exists in BMT001, it fills both fields from the row for G_ADMIN_USER_CD. Pressing OK checks
''' the entry against BMT001, and on a match it loads the user into the shared G_stcUserInfo and
''' initializes G_stcAtInfo for that code. It then asks an owning frmREG500 to show its next screen
''' and closes. The helper functions rethrow, so each event handler reports failures through
''' G_fncMsgBox.
''' </summary>
Public Class frmSYS002

#Region "定数"

#End Region

#Region "変数"

#End Region

#Region "フォームイベントプロシージャ"
    ''' <summary>
    ''' ロード時処理
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントの発生状況</param>
    ''' <remarks></remarks>
    Private Sub frmSYS002_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '[初期値表示]
            iedUserCd.Text = ""
            iedPswd.Text = ""
            ' This runs after the fields are cleared, so any values it fills in replace the
            ' blanks. Its return value is not used.
            Call P_fncDefaultCheck()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' フォームクローズ時処理
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントの発生状況</param>
    ''' <remarks></remarks>
    Private Sub frmSYS002_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.Dispose()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "キーイベントプロシージャ"
#End Region

#Region "コントロールイベントプロシージャ"
    ''' <summary>
    ''' ボタン押下時処理（閉じる）
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントの発生状況</param>
    ''' <remarks></remarks>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            Me.Close()                      'フォームを閉じる
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' ボタン押下時処理（Ｏ　Ｋ）
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントの発生状況</param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' On failure, P_fncInputCheck has already shown a message and moved focus, so nothing
            ' else happens here. On success, it has filled G_stcUserInfo, whose strUserCd the
            ' following Init call reads, so this check must come first.
            If Me.P_fncInputCheck() = True Then
                '勤怠データにユーザ情報を取得
                Call G_stcAtInfo.Init(G_stcUserInfo.strUserCd)
                If Not Owner Is Nothing Then
                    ' Only a frmREG500 owner is asked to show its next screen. With any other
                    ' owner, or none, the form simply closes.
                    If TypeOf Owner Is frmREG500 Then
                        Call DirectCast(Owner, frmREG500).F_fncShowREG501() 'メイン　表示
                    End If
                End If
                Call Me.Close()
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' ダブルクリック時処理
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントの発生状況</param>
    ''' <remarks></remarks>
    Private Sub picTitle_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picTitle.DoubleClick
        Try
            ' The Using block disposes the dialog once ShowDialog returns.
            Using frm As New frmSYS005
                Call frm.ShowDialog()

            End Using

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "ファンクション"
    ''' <summary>
    ''' 入力データのチェックを行います。
    ''' </summary>
    ''' <returns>True:チェックOK,False:チェックNG</returns>
    ''' <remarks></remarks>
    Private Function P_fncInputCheck() As Boolean
        Dim sql As StringBuilder = New StringBuilder()
        Try
            ' The result starts as False, so every path except a matching password returns False.
            P_fncInputCheck = False

            '必須チェック
            Select Case True
                ' Only the user code is required here. An empty password goes on to the comparison
                ' below and fails there unless the stored password is also empty, which takes the
                ' registration branch instead.
                Case (iedUserCd.Text = "")
                    G_fncMsgBox(lblUserCd.Text & "を入力してください。", _
                                MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    iedUserCd.Focus()
                    Return False
            End Select

            '入力チェックOKの場合
            sql.Append(" SELECT BMT001.USER_CD ")
            sql.Append("       ,BMT001.PSWD ")
            sql.Append("   FROM BMT001 ")
            ' The entered code is appended through ToSql. Rows with a nonzero DEL_FLG are
            ' excluded, so a deleted user gets the "no data" message.
            sql.Append("  WHERE BMT001.USER_CD = ").Append(iedUserCd.ToSql())
            sql.Append("    AND BMT001.DEL_FLG = 0 ")
            Using dr As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sql.ToString())
                If dr.Read() Then
                    ' Appending "" turns a DBNull into an empty string, so a null or empty stored
                    ' password both open frmSYS004 with that user code. The function still returns
                    ' False, so the user must press OK again after registering.
                    If dr("PSWD") & "" = "" Then
                        Call G_fncMsgBox("パスワードを登録してください。", _
                                         MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Using frm As New frmSYS004
                            frm.F_No1 = dr("USER_CD") & ""
                            frm.ShowDialog()
                        End Using
                        iedPswd.Focus()

                    ElseIf dr("PSWD") & "" = iedPswd.Text Then
                        'ユーザ情報を取得
                        Call G_fncGetUserInfo(dr("USER_CD") & "")
                        ' True is set only here, after G_fncGetUserInfo has loaded the user whose
                        ' code and password both matched.
                        P_fncInputCheck = True
                    Else
                        Call G_fncMsgBox(lblPswd.Text & "が誤っています。", _
                                         MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        iedPswd.Focus()

                    End If
                Else
                    ' No row means the code does not exist or the user is marked deleted.
                    Call G_fncMsgBox("該当データが存在しません。", _
                                     MsgBoxStyle.Information, My.Application.Info.Title)
                    iedUserCd.Focus()
                End If
            End Using

        Catch ex As Exception
            ' The exception is rethrown so the btnOk_Click handler shows it.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 初期選択値のチェックを行います。
    ''' </summary>
    ''' <returns>True:チェックOK,False:チェックNG</returns>
    ''' <remarks></remarks>
    Private Function P_fncDefaultCheck() As Boolean
        Try
            ' The form is prefilled only when the active-user count is 1. For example, a count of
            ' 0 or 3 leaves both fields empty.
            If UtilNumber.ToInt(G_objDbClient.ExecuteScalar(" SELECT COUNT(USER_CD) AS CNT FROM BMT001 WHERE BMT001.DEL_FLG = 0 ")) = 1 Then
                Dim sql As StringBuilder = New StringBuilder()
                sql.Append(" SELECT BMT001.USER_CD ")
                sql.Append("       ,BMT001.PSWD ")
                sql.Append("   FROM BMT001 ")
                ' The lookup uses G_ADMIN_USER_CD, not whichever user was counted. If the single
                ' active user has a different code, Read returns False and the fields stay empty.
                sql.Append("  WHERE BMT001.USER_CD = ").Append(UtilString.ToSql(G_ADMIN_USER_CD))
                sql.Append("    AND BMT001.DEL_FLG = 0 ")
                Using dr As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sql.ToString())
                    If dr.Read() Then
                        iedUserCd.Text = dr("USER_CD") & ""
                        ' The stored password is copied in as well, so pressing OK passes the
                        ' password comparison directly.
                        iedPswd.Text = dr("PSWD") & ""
                    End If
                End Using
            End If

        Catch ex As Exception
            ' The exception is rethrown so the Load handler reports it.
            Throw
        End Try
    End Function
#End Region
End Class
