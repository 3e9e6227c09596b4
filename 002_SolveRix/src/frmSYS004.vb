Imports TORVAVIK.Common.Utility

''' <summary>
''' [システムメンテナンス]更新画面クラス
''' </summary>
''' <remarks>パスワード変更</remarks>
Public Class frmSYS004

#Region " イベント処理 "

    ''' <summary>
    ''' 画面クローズ後処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>自身を開放し、メモリ解放する。</remarks>
    Private Sub frmSYS004_FormClosed(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                     Handles MyBase.FormClosed
        ' Dispose runs after the form has fully closed, so this form instance is released and
        ' cannot be reused.
        Try
            ' 自身を開放し、メモリ解放する
            Me.Dispose()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" _
                        & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 画面クローズ前処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">キャンセルイベント引数</param>
    ''' <remarks>画面のクローズをキャンセル</remarks>
    Private Sub frmSYS004_FormClosing(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                      Handles MyBase.FormClosing
        Try
            ' The flag is True only after an edit that has not been saved; a successful save
            ' resets it before closing, so no prompt appears then.
            If P_blnUpdateFlg = True Then
                ' The second button (No) is the default, so pressing Enter keeps the form open
                ' rather than discarding the entered passwords.
                If G_fncMsgBox("保存されていません。よろしいですか？", _
                               vbYesNo + vbQuestion + vbDefaultButton2, _
                               My.Application.Info.Title) = MsgBoxResult.No Then
                    ' Cancelling keeps the form open; answering Yes lets the close proceed and the
                    ' input is lost.
                    e.Cancel = True
                End If

            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" _
                        & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 画面ロード時処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub frmSYS004_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
                                   Handles MyBase.Load

        Try
            ' 入力チェック
            Me.P_fncSetChangedHandle(Me)
            ' Both password boxes get the same input configuration (setting 1), so the entry and
            ' its confirmation accept the same input.
            G_fncSetInputManConfig(iedPswd1, 1)
            G_fncSetInputManConfig(iedPswd2, 1)

            ' 画面クリア
            G_fncClearControl(Me)
            ' 更新フラグOFF
            P_blnUpdateFlg = False

            ' If the caller did not set F_No1 before the form loads, the logged-in user's code is
            ' used, so the UPDATE changes the current user's own password.
            If F_No1 = "" Then
                F_No1 = G_stcUserInfo.strUserCd
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" _
                        & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' 登録ボタン押下時処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click

        ' The checks run in order and each failing one stops the save, so the database is touched
        ' only when every check passes.
        Try
            ' 入力チェック
            If G_fncNeedCheck(iedPswd1, lblPswd1.Text, True, Nothing, Nothing, False, False) = False Then
                Exit Sub
            End If

            If G_fncNeedCheck(iedPswd2, lblPswd2.Text, True, Nothing, Nothing, False, False) = False Then
                Exit Sub
            End If


            ' The comparison is exact and case-sensitive; on a mismatch the focus moves to the
            ' confirmation box so only that box needs retyping.
            If iedPswd1.Text <> iedPswd2.Text Then
                G_fncMsgBox(lblPswd2.Text & "が誤っています。", vbExclamation, My.Application.Info.Title)

                iedPswd2.Focus()
                Exit Sub
            End If

            If G_fncMsgBox("登録します。よろしいですか？", vbYesNo + vbQuestion, _
                           My.Application.Info.Title) = MsgBoxResult.Yes Then

                ' The wait cursor is set only once the user confirms; the Finally block restores
                ' it on every path, including the early Exit Sub returns.
                Me.Cursor = Cursors.WaitCursor

                ' データ登録処理実行
                With G_objDbClient
                    ' トランザクション開始
                    .BeginTransaction()

                    Try
                        ' 登録処理  
                        Dim sqlSB As New System.Text.StringBuilder

                        'ユーザマスタ画面入力 更新
                        sqlSB.Append(" UPDATE BMT001 ")
                        ' The new password is embedded in the SQL text as the literal produced by
                        ' ToSql, not passed as a parameter.
                        sqlSB.Append(" SET    [PSWD]         = ").Append(iedPswd1.ToSql)
                        ' The change time comes from the database's NOW() function, not from the
                        ' client clock.
                        sqlSB.Append("       ,[PSWD_UPDT_DT] = NOW() ")
                        ' Only rows whose USER_CD equals F_No1 are updated; if no row matches, the
                        ' statement changes nothing and the success message is still shown.
                        sqlSB.Append(" WHERE  [USER_CD]      = ").Append(UtilString.ToSql(F_No1))
                        .ExecuteNonQuery(sqlSB.ToString)
                        ' The commit comes before the success message and the close, so a failed
                        ' UPDATE never reaches them.
                        .Commit()

                        G_fncMsgBox("登録しました。", vbInformation, My.Application.Info.Title)
                        ' 更新フラグOFF
                        P_blnUpdateFlg = False

                        ' 画面クローズ
                        Me.Close()


                    Catch ex As Exception
                        ' Rollback undoes the UPDATE when it fails inside the transaction opened
                        ' above.
                        .Rollback()

                        G_fncMsgBox(Me.Text & "でエラーが発生しました。" _
                                    & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
                    End Try


                End With

            End If

        Catch ex As Exception
            ' This outer handler catches errors raised before the transaction begins, such as in
            ' the input checks or the confirmation dialog.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" _
                        & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 閉じるボタン押下時処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' 画面クローズ
            Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" _
                        & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' コントロール値変更時処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>更新フラグON</remarks>
    Protected Overrides Sub TextChanged_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This override sets the unsaved-changes flag that FormClosing checks. The flag is reset
        ' after the controls are cleared at load, so the form always opens with it False.
        Try
            ' 更新フラグON
            P_blnUpdateFlg = True

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" _
                        & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

End Class
