' Provides a modal dialog for editing the ordered list of single-column display values that belong
' to one kind code in table BMT015. The caller uses F_fncShow to set the kind code, name and
' maximum entry length, then opens the dialog; Load fills the sheet through P_fncDisp. Cell edits,
' added rows and the four move buttons all set the shared change flag F_UpdateFlg, and FormClosing
' asks for confirmation while it is set. Registering replaces every stored row of the kind inside
' one transaction, numbering rows by their position on the sheet, and then reloads, which clears
' the flag.
Imports TORVAVIK.Common.Utility.UtilString
Imports TORVAVIK.Common.Utility.UtilNumber

Public Class frmMST015

#Region " 変数定義 "

#Region " フォーム内変数定義 "

    ''' <summary>
    ''' Kind code key used in the WHERE clause of the load query and in the delete and insert on
    ''' save. It must be set before Load runs, so F_fncShow assigns it before ShowDialog.
    ''' </summary>
    Private P_strKindCd As String = ""                                  '種別コード
    ''' <summary>
    ''' Written into KIND_NM of every inserted row; the same value becomes the window caption.
    ''' </summary>
    Private P_strKindNm As String = ""                                  '種別名称

#End Region

#Region " 列挙体定義 "

    ''' <summary>
    ''' The sheet has a single data column, VALUE1, at index 0.
    ''' </summary>
    Private Enum LIST_COL_NO                                            'スプレッドの列番号
        VALUE1 = 0
    End Enum

#End Region

#End Region

#Region " フォームイベント "

    Private Sub frmMST015_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            '破棄
            Me.Dispose()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' While the change flag is set, answering No cancels the close. DefaultButton2 makes No the
    ''' default, so pressing Enter keeps the form open; answering Yes discards the edits.
    ''' </summary>
    Private Sub frmMST015_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            '更新がある場合
            If F_UpdateFlg = True Then

                If G_fncMsgBox("保存されていません。よろしいですか？", _
                    MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, _
                    My.Application.Info.Title) = MsgBoxResult.No Then

                    'キャンセル
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' Draws borders on every cell ("*:*") in the user's sheet line colour before loading the rows.
    ''' </summary>
    Private Sub frmMST015_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            'フォーム情報の設定
            Me.eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range("*:*"), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, 7), GrapeCity.Win.ElTabelle.Borders.All)
            '画面を表示する
            Call P_fncDisp()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " コントロールイベント "

    ''' <summary>
    ''' Pressing Down on the last row while no cell is being edited appends one empty row and marks
    ''' the form changed. For example, with MaxRows 3 and the cursor on row 2, MaxRows becomes 4.
    ''' The Finally block turns redraw back on whether or not a row was added.
    ''' </summary>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown

        Try
            '最終行の場合
            If e.KeyCode = Keys.Down AndAlso _
               Me.eshList.EditType = GrapeCity.Win.ElTabelle.EditType.None AndAlso _
               Me.eshList.EditState = False AndAlso _
               Me.eshList.ActivePosition.Row = Me.eshList.MaxRows - 1 Then

                '再描画を停止
                Me.eshList.Redraw = False
                '行を追加する
                Me.eshList.MaxRows += 1
                F_UpdateFlg = True
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        Finally
            '再描画を開始
            Me.eshList.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' Any cell value change marks the form as unsaved.
    ''' </summary>
    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged

        Try
            F_UpdateFlg = True

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' Up1 moves the active value to the top and shifts the rows above it down by one, Down1 moves
    ''' it to the bottom, and Up2 or Down2 swap it with the neighbouring row. Row order matters
    ''' because save turns row position into CODE and OUT_ORDER. Example: for rows A,B,C,D with the
    ''' cursor on C (row 2), Up1 copies B into row 2 and A into row 1, then writes C into row 0,
    ''' giving C,A,B,D.
    ''' </summary>
    Private Sub btnUpDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp1.Click, _
                                                                                            btnUp2.Click, _
                                                                                            btnDown1.Click, _
                                                                                            btnDown2.Click

        Try
            ' The active value is kept first because the shifting loops overwrite its cell.
            Dim strSave As String = eshList.Item(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row).Text
            ' -1 means no move happened (the cursor was already at the top or bottom), so the
            ' final write-back is skipped.
            Dim intNewRow As Integer = -1
            If sender.Equals(btnUp1) = True Then
                If eshList.ActivePosition.Row > 0 Then
                    ' The loop runs downward so each cell is read before it is overwritten.
                    For i As Integer = eshList.ActivePosition.Row - 1 To 0 Step -1
                        eshList.Item(LIST_COL_NO.VALUE1, i + 1).Text = eshList.Item(LIST_COL_NO.VALUE1, i).Text
                    Next i
                    intNewRow = 0
                End If
            ElseIf sender.Equals(btnUp2) = True Then
                If eshList.ActivePosition.Row > 0 Then
                    eshList.Item(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row).Text = eshList.Item(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row - 1).Text
                    intNewRow = eshList.ActivePosition.Row - 1
                End If
            ElseIf sender.Equals(btnDown1) = True Then
                If eshList.ActivePosition.Row < eshList.MaxRows - 1 Then
                    ' The loop runs upward so each cell is read before it is overwritten.
                    For i As Integer = eshList.ActivePosition.Row + 1 To eshList.MaxRows - 1
                        eshList.Item(LIST_COL_NO.VALUE1, i - 1).Text = eshList.Item(LIST_COL_NO.VALUE1, i).Text
                    Next i
                    intNewRow = eshList.MaxRows - 1
                End If
            ElseIf sender.Equals(btnDown2) = True Then
                If eshList.ActivePosition.Row < eshList.MaxRows - 1 Then
                    eshList.Item(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row).Text = eshList.Item(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row + 1).Text
                    intNewRow = eshList.ActivePosition.Row + 1
                End If
            End If
            If intNewRow > -1 Then
                eshList.Item(LIST_COL_NO.VALUE1, intNewRow).Text = strSave
                ' The cursor keeps its column and follows the moved value, so a repeated click
                ' keeps moving the same item.
                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(eshList.ActivePosition.Column, intNewRow)
            End If
            ' The flag is set even when the cursor was already at a boundary and nothing moved.
            F_UpdateFlg = True
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
              "内容：" & ex.Message, _
              MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
              My.Application.Info.Title)
        End Try

    End Sub

    Friend Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click

        Try
            Me.eshList.ClearSortString()

            ' Clears the status label before asking for confirmation.
            G_fncSetStatusLabel("")

            '確認メッセージを表示
            If G_fncMsgBox("登録します。よろしいですか？", _
            MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
            My.Application.Info.Title) = MsgBoxResult.Yes Then

                ' The wait cursor is reset in the outer Finally, which also runs when the user
                ' answers No.
                Me.Cursor = Cursors.WaitCursor

                'トランザクション開始
                G_objDbClient.BeginTransaction()

                ' If the delete or any insert fails, the whole transaction rolls back, so the
                ' kind's previous rows stay intact. Commit runs only after every insert succeeds.
                Try
                    '追加処理
                    Call P_fncInsertUpdate()

                    'コミット
                    G_objDbClient.Commit()

                    G_fncMsgBox("登録しました。", _
                                MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, _
                                My.Application.Info.Title)

                    ' Reloading shows the saved order, drops skipped blank rows and clears the
                    ' change flag, so closing afterwards does not prompt.
                    Call P_fncDisp()

                Catch ex As Exception
                    ' The error is reported here and not passed to the outer handler.
                    G_objDbClient.Rollback()

                    G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                                "内容：" & ex.Message, _
                                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                                My.Application.Info.Title)
                End Try
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try
            '閉じる
            Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " ユーザー定義関数 "

    '-------------------------------------------------------------------------------
    '　機能：画面の表示
    '　引数：第1引数（B）：種別コード
    '　　　　第2引数（B）：種別名称
    '　　　　第3引数（B）：長さ
    '-------------------------------------------------------------------------------
    Friend Function F_fncShow(ByRef strKindCd As String, _
                              ByRef strKindNm As String, _
                              ByRef intMaxLength As Integer) As Boolean

        Try

            ' Uses the kind name as the window caption.
            Me.Text = strKindNm

            Me.P_strKindCd = strKindCd
            Me.P_strKindNm = strKindNm

            ' Limits entry in the value column to intMaxLength characters and sets the Hiragana
            ' input mode.
            Me.eshList.SetTextEditor(LIST_COL_NO.VALUE1, intMaxLength, System.Windows.Forms.ImeMode.Hiragana)

            ' Blocks until the dialog closes; Load, and therefore P_fncDisp, runs inside this call
            ' using the fields set above.
            Me.ShowDialog()

        Catch ex As Exception
            ' Errors go back to the caller, which has to report them.
            Throw
        End Try

    End Function

#End Region

#Region " 内部関数 "

    '------------------------------------------------------------------------------- 
    '　機能：コンボマスタスプレッドの設定／表示
    '　引数：なし
    '-------------------------------------------------------------------------------
    Private Function P_fncDisp() As Boolean

        Try

            ' Clears the sheet, then loads VALUE1 for the current kind, sorted by OUT_ORDER and
            ' then CODE. Errors are rethrown to Load or btnReg_Click, which report them.
            Me.Cursor = Cursors.WaitCursor

            Me.eshList.Redraw = False
            'スプレッドをクリアする
            Me.eshList.MaxRows = 0
            Me.eshList.DataSource = Nothing

            Dim sbSql As New System.Text.StringBuilder

            sbSql.Append(" SELECT BMT015.VALUE1 ")
            sbSql.Append(" FROM   BMT015 ")
            ' The kind code is placed into the SQL text through ToSql.
            sbSql.Append(" WHERE  BMT015.KIND_CD = ").Append(ToSql(Me.P_strKindCd))
            sbSql.Append(" ORDER BY BMT015.OUT_ORDER, BMT015.CODE ")

            Call G_fncSqlToSheet(sbSql.ToString, Me.eshList, False, -1, -1)

            '１行も存在しなかった場合は１行表示する
            If Me.eshList.MaxRows = 0 Then Me.eshList.MaxRows = 1

            ' The freshly loaded state counts as unchanged.
            F_UpdateFlg = False

        Catch ex As Exception
            Throw

        Finally
            '再描画を開始
            Me.eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Function

    '------------------------------------------------------------------------------- 
    '　機能：コンボマスタの追加／更新
    '　引数：なし 
    '　戻値：True  - 追加処理正常終了 
    '　　　　False - 追加処理失敗
    '-------------------------------------------------------------------------------
    Private Function P_fncInsertUpdate() As Boolean

        ' Replaces all stored rows of the kind. It must run inside the transaction opened by
        ' btnReg_Click, because the delete comes before the inserts.
        Dim sbSql As System.Text.StringBuilder
        Dim i As Integer

        Try  '例外処理の監視を開始

            P_fncInsertUpdate = False

            ' Every existing row for the kind is removed first, so rows left blank on the sheet
            ' are gone after saving.
            G_objDbClient.ExecuteNonQuery(" DELETE FROM BMT015 WHERE KIND_CD = " & ToSql(Me.P_strKindCd))

            For i = 0 To Me.eshList.MaxRows - 1

                ' Blank rows are skipped, but i still advances, so the numbers can have gaps. For
                ' example, rows A,"",B are stored as CODE 0000000001 and 0000000003, with
                ' OUT_ORDER 1 and 3.
                If Me.eshList.Item(LIST_COL_NO.VALUE1, i).Text <> "" Then

                    sbSql = New System.Text.StringBuilder

                    sbSql.Append(" INSERT INTO	BMT015 ")
                    sbSql.Append(" ( ")
                    sbSql.Append("     [KIND_CD] ")
                    sbSql.Append("    ,[CODE] ")
                    sbSql.Append("    ,[DEL_FLG] ")
                    sbSql.Append("    ,[DEL_DT] ")
                    sbSql.Append("    ,[UPDT_DT] ")
                    sbSql.Append("    ,[UPDT_USER] ")
                    sbSql.Append("    ,[ISRT_DT] ")
                    sbSql.Append("    ,[ISRT_USER] ")
                    sbSql.Append("    ,[KIND_NM] ")
                    sbSql.Append("    ,[VALUE1] ")
                    sbSql.Append("    ,[VALUE2] ")
                    sbSql.Append("    ,[VALUE3] ")
                    sbSql.Append("    ,[VALUE4] ")
                    sbSql.Append("    ,[VALUE5] ")
                    sbSql.Append("    ,[VALUE6] ")
                    sbSql.Append("    ,[VALUE7] ")
                    sbSql.Append("    ,[VALUE8] ")
                    sbSql.Append("    ,[VALUE9] ")
                    sbSql.Append("    ,[VALUE10] ")
                    sbSql.Append("    ,[DEL_IMPOS_ID] ")
                    sbSql.Append("    ,[OUT_ORDER] ")
                    sbSql.Append("    ,[MEMO] ")
                    sbSql.Append(" ) ")
                    sbSql.Append(" VALUES ")
                    sbSql.Append(" ( ")
                    sbSql.Append("     ").Append(ToSql(Me.P_strKindCd))
                    ' CODE is the 1-based row position padded to ten digits, so text ordering
                    ' matches numeric ordering ("0000000002" sorts before "0000000010").
                    sbSql.Append("    ,").Append(ToSql((i + 1).ToString("0000000000")))
                    sbSql.Append("    ,0 ")           '削除フラグ
                    sbSql.Append("    ,NULL ")        '削除日付
                    ' NOW() is evaluated by the database, so the update and insert times come from
                    ' the server clock.
                    sbSql.Append("    ,NOW() ")       '更新日付
                    sbSql.Append("    ,").Append(ToSql(G_stcUserInfo.strUserCd))      '更新者コード
                    sbSql.Append("    ,NOW() ")       '作成日付
                    sbSql.Append("    ,").Append(ToSql(G_stcUserInfo.strUserCd))      '作成者コード
                    sbSql.Append("    ,").Append(ToSql(Me.P_strKindNm))      '種別名称
                    sbSql.Append("    ,").Append(ToSql(Me.eshList.Item(LIST_COL_NO.VALUE1, i).Text))   '表示
                    sbSql.Append("    ,NULL ")        '数値設定欄１
                    sbSql.Append("    ,NULL ")        '数値設定欄２
                    sbSql.Append("    ,NULL ")        '数値設定欄３
                    sbSql.Append("    ,NULL ")        '数値設定欄４
                    sbSql.Append("    ,NULL ")        '数値設定欄５
                    sbSql.Append("    ,NULL ")        '文字列設定欄１
                    sbSql.Append("    ,NULL ")        '文字列設定欄２
                    sbSql.Append("    ,NULL ")        '文字列設定欄３
                    sbSql.Append("    ,NULL ")        '文字列設定欄４
                    sbSql.Append("    ,0 ")           '削除可能フラグ
                    ' OUT_ORDER is the unpadded 1-based row position, the primary sort key when
                    ' P_fncDisp reloads.
                    sbSql.Append("    ,").Append((i + 1).ToString())        '表示順
                    sbSql.Append("    ,NULL ")        '備考
                    sbSql.Append(" ) ")

                    G_objDbClient.ExecuteNonQuery(sbSql.ToString())
                End If
            Next

            '結果の設定
            P_fncInsertUpdate = True

        Catch ex As Exception
            ' Errors reach btnReg_Click, which rolls back the transaction.
            Throw
        End Try

    End Function

#End Region

End Class
