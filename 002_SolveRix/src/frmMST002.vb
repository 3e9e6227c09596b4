' Runs a modal picker and editor for the department master table BMT002 in a grid. The form has
' two modes held in P_bytMode: reference mode filters the list by the code and name boxes and
' returns the chosen row, and insert mode pads the grid to MAX_ROW editable rows for bulk editing.
' P_fncClear switches the mode, sets which buttons and boxes show, and reloads through P_fncDisp.
' Registration checks every row, then deletes the whole table and re-inserts the grid rows in one
' transaction. Cell edits and added rows set P_blnChangeFlg, which the close, redisplay and back
' actions check before dropping edits. Callers use ShowDialog(Owner), which returns the picked row
' through the P_stcReturn field.
Imports GrapeCity.Win.ElTabelle

Partial Public Class frmMST002

#Region " 変数定義 "
    ''' <summary>リスト列</summary>
    Private Enum LIST_COL_NO
        ''' <summary>
        ''' Members are sheet column indexes.
        ''' </summary>
        SECTION_CD                  ' 部門コード
        ''' <summary>
        ''' SECTION_CD to MEMO take the default values 0 to 3, so the sheet format sets MaxColumns
        ''' to MEMO + 1 = 4.
        ''' </summary>
        SECTION_NM                  ' 部門名
        SECTION_NM_S                ' 部門名略
        MEMO                        ' メモ
        ''' <summary>
        ''' MAX_ROW is not a column. It is the row count the sheet starts with and the count
        ''' P_fncDisp pads to in insert mode.
        ''' </summary>
        MAX_ROW = 50                ' 最大行数
    End Enum

    ''' <summary>戻り値</summary>
    Friend Structure Mst002_Return
        ''' <summary>戻り値あり？</summary>
        Friend blnReturn As Boolean
        ''' <summary>部門コード</summary>
        Friend strCode As String
        ''' <summary>部門名</summary>
        Friend strName As String

        ''' <summary>値のクリア</summary>
        Friend Sub Clear()
            ' A cleared result has blnReturn False, which tells the caller that nothing was
            ' picked, for example when the form is closed with the close button.
            blnReturn = False
            strCode = String.Empty
            strName = String.Empty
        End Sub
    End Structure

    ''' <summary>戻り値</summary>
    Dim P_stcReturn As Mst002_Return
#End Region

#Region " 共通イベント "
    ''' <summary>
    ''' フォームを閉じようとするときに発生するイべント
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub frmMST002_FormClosing(ByVal Sender As Object _
        , ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        ' The unsaved-changes prompt fires only in insert mode. OK and double-click also close the
        ' form through P_fncSelectRow, but both only work in reference mode, so they never raise
        ' it. DefaultButton2 makes "No" the default, which cancels the close.
        Try

            ' スプレッドに変更がある場合
            If Me.P_bytMode = MASTER_MODE.INSERT AndAlso Me.P_blnChangeFlg = True Then

                ' 保存されていません。よろしいですか？
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then

                    ' いいえ、キャンセル
                    e.Cancel = True

                End If
            End If

        Catch ex As Exception

            ' Handlers in this form catch their own exceptions and show the form caption plus the
            ' exception message, so a failure never ends the form.
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' フォームをロードします。
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub frmMST002_Load(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Load

        ' The handler is added before the first load so header double-click is live from the
        ' start. The sheet must be formatted, with 4 columns and 50 rows, before P_fncClear fills
        ' it.
        Try

            ' 行ヘッダーのヘッダーダブルクリックイベントの追加
            AddHandler eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeadersClick

            ' シートの書式作成
            Call Me.P_fncSheetFormat(eshList)

            '画面クリア
            Call Me.P_fncClear(MASTER_MODE.REFERENCE, True)
            ' An empty master opens straight in insert mode. True runs the query again, which pads
            ' the grid to MAX_ROW blank rows to type into.
            If eshList.MaxRows = 0 Then
                ' This second call also resets the mode, the button visibility and the change flag
                ' for insert mode.
                Call Me.P_fncClear(MASTER_MODE.INSERT, True)
            End If
        Catch ex As Exception

            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' フォームのサイズが変わったときに発生するイベント
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub frmMST002_Resize(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Resize
        ' Only the first three columns are reset to fixed widths. The memo column is left to
        ' AutoExtendLastColumn, which stretches it over the remaining width.
        Try
            eshList.Redraw = False

            eshList.Columns(LIST_COL_NO.SECTION_CD).Width = 68
            eshList.Columns(LIST_COL_NO.SECTION_NM).Width = 100
            eshList.Columns(LIST_COL_NO.SECTION_NM_S).Width = 80
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Placed in Finally so the grid repaints even if a width assignment throws.
            eshList.Redraw = True
        End Try
    End Sub
#End Region

#Region " スプレッドイベント "

    ''' <summary>
    ''' セルがダブルクリックされたときに発生するイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) _
        Handles eshList.CellDoubleClick

        Try

            ' In insert mode a double-click is for editing a cell, so it must not pick the row and
            ' close the form.
            If Me.P_bytMode = MASTER_MODE.INSERT Then
                Exit Try
            End If

            ' 選択した行を返す
            Call Me.P_fncSelectRow(eshList, e.Row)

        Catch ex As Exception

            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                     "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' アクティブなセルが変化するときに発生するイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) _
        Handles eshList.LeaveCell

        ' 対象のセル
        Dim intRow As Integer = eshList.ActivePosition.Row
        ' Both indexes come from the sheet's active position, not from the event arguments, and
        ' are read before the Try.
        Dim intCol As Integer = eshList.ActivePosition.Column

        ' Only the code column is normalized. The other columns are left exactly as typed.
        Try

            ' 部門コードの場合
            If intCol = LIST_COL_NO.SECTION_CD Then

                ' 入力データがクリアされた場合
                If eshList(intCol, intRow).Text.CompareTo(String.Empty) = 0 Then

                    ' 初期値
                    eshList(LIST_COL_NO.SECTION_NM, intRow).Text = String.Empty
                    ' Blanking both names when the code is cleared leaves the row fully empty, so
                    ' registration skips it instead of reporting a missing code.
                    eshList(LIST_COL_NO.SECTION_NM_S, intRow).Text = String.Empty

                Else

                    ' 0パディング
                    eshList(intCol, intRow).Text _
                        = eshList(intCol, intRow).Text.PadLeft(3, Convert.ToChar("0"))
                End If
            End If

        Catch ex As Exception

            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                     "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' セルの状態が変化したときに発生するイベント
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub eshList_CellNotify(ByVal Sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) _
        Handles eshList.CellNotify

        Try

            ' Any value change in the grid marks the form dirty. P_fncDisp and P_fncClear set the
            ' flag back to False after each reload.
            Select Case e.Name

                ' 値が変化したとき
                Case CellNotifyEvents.MutationValue
                    ' The flag is read by FormClosing, btnDisplay_Click and btnBack_Click to
                    ' decide whether to ask before edits are dropped.
                    Me.P_blnChangeFlg = True

            End Select

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

#End Region

#Region " ボタンイベント "
    ''' <summary>
    ''' 編集ボタンクリック時の処理を行います。
    ''' </summary>
    ''' <param name="Sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベントハンドラ（必須）</param>
    ''' <remarks>
    ''' 編集モードへ遷移します。
    ''' </remarks>
    Private Sub btnEdit_Click(ByVal Sender As Object, ByVal e As EventArgs) _
        Handles btnEdit.Click
        ' True reloads the list. In insert mode P_fncDisp ignores the search boxes, so every
        ' non-deleted row is loaded, then the grid is padded to MAX_ROW rows.
        Try

            ' 一覧の追加モードへ遷移します
            Call P_fncClear(modBaseConstant.MASTER_MODE.INSERT, True)

        Catch ex As Exception

            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub


    ''' <summary>
    ''' 再表示ボタンを押したときの処理を行います。
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnDisplay_Click(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles btnDisplay.Click

        ' The prompt applies only to insert mode, where a reload would replace the grid and lose
        ' unsaved edits.
        Try

            ' スプレッドに変更がある場合
            If Me.P_bytMode = MASTER_MODE.INSERT AndAlso Me.P_blnChangeFlg = True Then

                ' 保存されていません。よろしいですか？
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then

                    ' いいえ、キャンセル
                    Exit Try

                End If
            End If

            ' 検索処理
            Call Me.P_fncDisp(eshList)

        Catch ex As Exception

            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' OKボタンを押したときの処理を行います。
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnOK_Click(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles btnOK.Click

        ' If no row is active the row index is negative, so P_fncSelectRow closes the form with an
        ' empty result.
        Try
            ' 選択した行を返す
            Call Me.P_fncSelectRow(eshList, eshList.ActivePosition.Row)

        Catch ex As Exception

            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                         "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' 戻るボタンを押したときの処理を行います。
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnBack_Click(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles btnBack.Click

        ' This button shows only in insert mode, so this check tests just the change flag and not
        ' the mode.
        Try

            ' スプレッドに変更がある場合
            If Me.P_blnChangeFlg = True Then

                ' 保存されていません。よろしいですか？
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then

                    ' いいえ、キャンセル
                    Exit Try

                End If
            End If

            ' 閲覧モード
            Call Me.P_fncClear(MASTER_MODE.REFERENCE, True)

        Catch ex As Exception

            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' 一覧でキーが押されたときに発生するイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshList_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles eshList.KeyDown

        ' 対象のセル
        Dim intRow As Integer = CType(sender, TORVAVIK.Win.Controls.SheetEx).ActivePosition.Row
        ' 最終行
        Dim intLastRow As Integer = CType(sender, TORVAVIK.Win.Controls.SheetEx).MaxRows - 1

        ' A row is added only when all of these hold: Down is pressed, the sheet is editable, the
        ' last row is active and no cell is being edited. With 50 rows and row 49 active, row 50
        ' is appended with the same border as the others.
        Try

            ' 下キーが押された場合
            If e.KeyCode = Keys.Down Then

                ' 編集可能でない場合
                If CType(sender, TORVAVIK.Win.Controls.SheetEx).EditType <> EditType.Default Then
                    ' Only insert mode sets EditType.Default, so this stops reference mode from
                    ' growing the list.
                    Exit Try
                End If

                ' 最終行以外の場合
                If intRow <> intLastRow Then
                    ' On any row but the last, Down moves the cursor as usual.
                    Exit Try
                End If

                ' スプレッドに入力されている場合
                If eshList.EditState = True Then
                    ' While a cell is in edit, Down is left to the editor.
                    Exit Try
                End If

                ' 表示を止める
                CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = False

                ' 行を増やす
                sender.MaxRows += 1

                ' 罫線をつける
                CType(sender, TORVAVIK.Win.Controls.SheetEx).Rows(sender.MaxRows - 1).SetBorder( _
                                        New BorderLine( _
                                                modBaseVariable.G_stcUserInfo.objSheetLineColor _
                                                , BorderLineStyle.Medium) _
                                        , Borders.All)

                ' データ変更
                Me.P_blnChangeFlg = True

            End If

        Catch ex As Exception

            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                     "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally

            ' 表示再開
            CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = True

        End Try

    End Sub
#End Region

#Region " フッタボタン "
    ''' <summary>
    ''' 閉じるボタンを押したときの処理を行います。
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnClose_Click(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles btnClose.Click

        Try

            ' Close raises FormClosing, which may cancel the close with its unsaved-changes
            ' prompt.
            Me.Close()

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                         "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' 登録ボタンを押したときの処理を行います。
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnReg_Click(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles btnReg.Click

        ' Registration runs in order: clear sorting, check that code and name are both present,
        ' reject duplicate codes, confirm, then replace the table inside a transaction and reload
        ' in reference mode. Each check that fails moves focus to the bad cell and stops before
        ' anything is written.
        Try
            ' バインドされたソートを全てクリアする
            eshList.ClearSortString()

            ' Both loops index rows from 0 to MaxRows - 1. Messages show them 1-based.
            Dim intRow As Integer
            Dim intRow2 As Integer

            ' ステータスバーをクリア
            G_fncSetStatusLabel("")

            ' チェック
            For intRow = 0 To eshList.MaxRows - 1
                ' 部門コードと部門名が未入力の場合
                If eshList(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshList(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    ' 入力チェックなし

                ElseIf eshList(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) <> 0 AndAlso _
                    eshList(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    ' 部門名の入力チェック
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.SECTION_NM, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    ' フォーカス設定
                    eshList.ActivePosition = New Position(LIST_COL_NO.SECTION_NM, intRow)

                    ' フォーカスセット
                    eshList.Focus()
                    ' Exit Sub inside the Try still runs Finally, which restores Redraw and the
                    ' cursor.
                    Exit Sub

                ElseIf eshList(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshList(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) <> 0 Then
                    ' 部門コードの入力チェック
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.SECTION_CD, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    ' フォーカス設定
                    eshList.ActivePosition = New Position(LIST_COL_NO.SECTION_CD, intRow)

                    ' フォーカスセット
                    eshList.Focus()
                    Exit Sub

                End If
            Next
            ' After the first pass, every non-blank row has both a code and a name. Each such row
            ' is compared by code text with every later non-blank row. If indexes 1 and 4 match,
            ' the message shows rows 2 and 5 and focus moves to the later one.
            For intRow = 0 To eshList.MaxRows - 1
                ' 入力が空白のものは対象外
                If eshList(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                  eshList(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    ' Fully blank rows, such as the padding rows, are neither compared nor
                    ' written.
                    Continue For
                End If

                ' 確認
                For intRow2 = intRow + 1 To eshList.MaxRows - 1
                    ' 入力が空白のものは対象外
                    If eshList(LIST_COL_NO.SECTION_CD, intRow2).Text.CompareTo(String.Empty) = 0 AndAlso _
                      eshList(LIST_COL_NO.SECTION_NM, intRow2).Text.CompareTo(String.Empty) = 0 Then
                        Continue For
                    End If

                    ' 重複していないか確認
                    If eshList(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo _
                                (eshList(LIST_COL_NO.SECTION_CD, intRow2).Text) = 0 Then
                        ' The column title is read from the header cell, so the message follows
                        ' whatever heading SetColumn gave the code column.
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.SECTION_CD, 0).Value & "が重複している為、" & "登録できません。" & vbCrLf & _
                                                    "（" & (intRow + 1) & "行目と" & (intRow2 + 1) & "行目）", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' フォーカスセット
                        eshList.ActivePosition = New Position(LIST_COL_NO.SECTION_CD, intRow2)

                        ' フォーカスセット
                        eshList.Focus()
                        ' Stops at the first duplicate pair found. Later pairs are reported on the
                        ' next attempt.
                        Exit Sub

                    End If
                Next intRow2
            Next intRow

            ' 登録確認
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                ' いいえ、キャンセル
                Exit Try
            End If

            '　マウスカーソル制御
            Me.Cursor = Cursors.WaitCursor

            'トランザクション開始
            modBaseVariable.G_objDbClient.BeginTransaction()
            ' The inner Try ties the transaction to the insert. Any failure rolls back, so the
            ' delete-all in P_fncInsert never takes effect without its inserts.
            Try
                ' 確認されたものは登録対象
                If Me.P_fncInsert(eshList) = False Then
                    ' A False result is turned into an exception so it takes the same rollback
                    ' path as a database error.
                    Throw New ApplicationException("更新エラー")
                End If

                'コミット
                modBaseVariable.G_objDbClient.Commit()

                ' 登録完了
                G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)
                ' 再描画停止
                eshList.Redraw = False
                ' 閲覧モードへ
                Call Me.P_fncClear(modBaseConstant.MASTER_MODE.REFERENCE, True)
            Catch exc As Exception
                'ロールバック
                modBaseVariable.G_objDbClient.Rollback()
                ' The rethrow passes the original exception to the outer Catch, which shows its
                ' message after the rollback.
                Throw
            End Try

        Catch ex As Exception
            ' Finally then resets Redraw, which was turned off before the reload, and the wait
            ' cursor, on both the success and the failure paths.
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                         "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)


        Finally
            '再描画開始
            eshList.Redraw = True

            'マウスカーソル戻し
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Excel出力ボタンを押したときの処理を行います。
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnExcelOutput_Click(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles btnExcelOutput.Click

        ' Exports the grid as it is displayed, so a filtered reference-mode list or padded insert
        ' rows are what get written.
        Try

            ' カーソル待機中
            Me.Cursor = Cursors.WaitCursor

            ' Excel出力
            Call G_fncExcelOutput(eshList, Me.P_fncGetMasterExcelName)

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            ' カーソル元に戻す
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "テキストボックスイベント"
    ''' <summary>
    ''' バリデートします。
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub iedSectionCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles iedSectionCd.Validating, iedSectionNm.Validating

        ' Handles Validating for both search boxes, so leaving either one re-runs the search. In
        ' insert mode both boxes are disabled, and the check on the mode also keeps the grid from
        ' being reloaded.
        Try

            If Me.P_bytMode = MASTER_MODE.REFERENCE Then

                ' 検索項目が変わったら再検索
                Call Me.P_fncDisp(eshList)
            End If

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub
#End Region

#Region " 共通関数 "

    ''' <summary>
    ''' シートの書式作成を行います。
    ''' </summary>
    ''' <param name="eshSheet">対象のeSpreadシート</param>
    ''' <returns>True:成功,False:失敗（Boolean）</returns>
    ''' <remarks>
    ''' し終わった後にデータの取得を行っていればtrue,そうでなければfalse
    ''' を返します。
    ''' </remarks>
    Private Function P_fncSheetFormat(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        ' Sets up the layout, editors, headers and the starting read-only state once, at load. It
        ' returns True or rethrows, so the caller never sees False.
        Try

            ' enterキーを押すと右に移動
            eshSheet.ShortCuts.Add(Keys.Enter, New Integer() {GrapeCity.Win.ElTabelle.Command.LastFromCell})

            ' 入力データの全選択
            eshSheet.HighlightEditText = True

            ' ヘッダーを表示
            eshSheet.RowHeaders.Visible = True

            ' クリップボードの使用可
            eshSheet.AllowClipboard = True

            ' 初期列
            eshSheet.MaxColumns = LIST_COL_NO.MEMO + 1

            ' 初期行
            eshSheet.MaxRows = LIST_COL_NO.MAX_ROW

            ' フォント
            eshSheet.Font = New Font("ＭＳ ゴシック", 9)

            ' 行ヘッダーのフォント
            eshSheet.RowHeaders.Font = New Font("ＭＳ ゴシック", 9)

            ' 文字色
            eshSheet.ForeColor = Color.Black
            ' Disabled text is kept black, the same as enabled text.
            eshSheet.DisabledForeColor = Color.Black

            'ソート有効
            eshSheet.AutoSort = True

            ' 列幅の変更を許可
            eshSheet.ColumnHeaders.AllowResize = True

            ' 行ヘッダーの選択時の色変更無効
            eshSheet.RowHeaders.HighLight = False

            ' 最後の列の列幅自動拡張
            eshSheet.AutoExtendLastColumn = True

            ' シートのEditTypeをReadOnlyに設定
            eshSheet.EditType = EditType.ReadOnly

            ' シートのViewModeをRowに設定
            eshSheet.ViewMode = ViewMode.Row

            ' TextEditorを作成
            With eshSheet

                ' 部門コード
                .SetTextEditor(LIST_COL_NO.SECTION_CD, 3, System.Windows.Forms.ImeMode.Disable, True)

                ' 部門名
                .SetTextEditor(LIST_COL_NO.SECTION_NM, 40, System.Windows.Forms.ImeMode.Hiragana, False)

                ' 部門名略
                .SetTextEditor(LIST_COL_NO.SECTION_NM_S, 20, System.Windows.Forms.ImeMode.Hiragana, False)

                ' 備考
                .SetTextEditor(LIST_COL_NO.MEMO, 100, System.Windows.Forms.ImeMode.Hiragana, False)
            End With

            ' 列ヘッダーのフォント
            eshSheet.ColumnHeaders.Font = New Font("ＭＳ ゴシック", 9)

            ' シート列を作成
            With eshSheet
                ' These widths match those reapplied on Resize. The memo column starts at 10 and
                ' is widened by AutoExtendLastColumn.
                .SetColumn(LIST_COL_NO.SECTION_CD, "部門コード" _
                           , 68, Nothing, Nothing, False)
                .SetColumn(LIST_COL_NO.SECTION_NM, "部門名" _
                           , 100, Nothing, Nothing, False)
                .SetColumn(LIST_COL_NO.SECTION_NM_S, "部門名略" _
                           , 80, Nothing, Nothing, False)
                .SetColumn(LIST_COL_NO.MEMO, "備考" _
                           , 10, Nothing, Nothing, False)
            End With

            ' Both of this function's callers ignore the return value.
            Return True

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' コントロールをクリアして初期化します。
    ''' </summary>
    ''' <param name="bytMode">編集モードフラグ</param>
    ''' <param name="blnDisp">検索処理すればTRUE、そうでなければFALSE（Boolean）</param>
    ''' <returns>True:成功,False:失敗（Boolean）</returns>
    ''' <remarks>
    ''' 編集モードフラグに応じたコントロール制御を行います。
    ''' </remarks>
    Private Function P_fncClear(ByVal bytMode As modBaseConstant.MASTER_MODE, ByVal blnDisp As Boolean) As Boolean

        ' The mode is stored first because P_fncDisp reads P_bytMode to choose search filters and
        ' padding. The change flag is reset last so the reload does not count as an edit.
        Try

            ' 編集モードフラグを更新
            Me.P_bytMode = bytMode

            ' コントロールをクリア
            Call G_fncClearControl(Me)

            ' In insert mode the sheet becomes editable with cell-level selection, and the two
            ' required columns, code and name, get the required-entry color from the user
            ' settings.
            If bytMode = MASTER_MODE.INSERT Then
                eshList.EditType = EditType.Default
                eshList.ViewMode = ViewMode.Default
                eshList.Columns(LIST_COL_NO.SECTION_CD).BackColor = modBaseVariable.G_stcUserInfo.objSheetNeedColor
                eshList.Columns(LIST_COL_NO.SECTION_NM).BackColor = modBaseVariable.G_stcUserInfo.objSheetNeedColor
                eshList.Columns(LIST_COL_NO.SECTION_CD).DisabledBackColor = modBaseVariable.G_stcUserInfo.objSheetNeedColor
                eshList.Columns(LIST_COL_NO.SECTION_NM).DisabledBackColor = modBaseVariable.G_stcUserInfo.objSheetNeedColor
            Else
                ' Reference mode returns to read-only, whole-row selection and plain window
                ' background.
                eshList.EditType = EditType.ReadOnly
                eshList.ViewMode = ViewMode.Row
                eshList.Columns(LIST_COL_NO.SECTION_CD).BackColor = SystemColors.Window
                eshList.Columns(LIST_COL_NO.SECTION_NM).BackColor = SystemColors.Window
                eshList.Columns(LIST_COL_NO.SECTION_CD).DisabledBackColor = SystemColors.Window
                eshList.Columns(LIST_COL_NO.SECTION_NM).DisabledBackColor = SystemColors.Window
            End If
            ' 検索項目
            iedSectionCd.Enabled = (bytMode = MASTER_MODE.REFERENCE)
            ' Search boxes work only in reference mode. Insert mode always loads the full table.
            iedSectionNm.Enabled = (bytMode = MASTER_MODE.REFERENCE)

            ' ボタン制御
            btnEdit.Visible = (bytMode = MASTER_MODE.REFERENCE)
            ' Only one of each pair shows at a time: Edit and OK in reference mode, Register and
            ' Back in insert mode. Close shows in both.
            btnReg.Visible = (bytMode = MASTER_MODE.INSERT)
            btnOK.Visible = (bytMode = MASTER_MODE.REFERENCE)
            btnClose.Visible = True
            btnBack.Visible = (bytMode = MASTER_MODE.INSERT)

            ' Load, Edit, Back and post-registration all pass True. The flag exists so callers can
            ' change the mode without querying.
            If blnDisp = True Then
                ' データ表示
                Call P_fncDisp(eshList)

            End If

            ' 変更フラグをリセット
            Me.P_blnChangeFlg = False

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' 一覧を表示します。
    ''' </summary>
    ''' <param name="eshSheet">対象のeSpreadシート</param>
    ''' <returns>True:成功,False:失敗（Boolean）</returns>
    ''' <remarks>
    ''' し終わった後にデータの取得を行っていればtrue,そうでなければfalse
    ''' を返します。
    ''' </remarks>
    Private Function P_fncDisp(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        ' Builds and runs the list query, binds it to the sheet, pads and borders it, and clears
        ' the change flag. It returns True or rethrows.
        Try

            ' データ部展開-----------------------------------------------------------

            Dim sbSql As New System.Text.StringBuilder

            sbSql.Append(vbCrLf).Append("SELECT")
            sbSql.Append(vbCrLf).Append("        BMT002.SECTION_CD")           ' 部門コード
            sbSql.Append(vbCrLf).Append("       ,BMT002.SECTION_NM")           ' 部門名
            sbSql.Append(vbCrLf).Append("       ,BMT002.SECTION_NM_S")         ' 部門名略
            sbSql.Append(vbCrLf).Append("       ,BMT002.MEMO")                 ' 備考
            sbSql.Append(vbCrLf).Append("FROM   BMT002 ")
            ' Only rows whose DEL_FLG is 0 are listed.
            sbSql.Append(vbCrLf).Append("WHERE  BMT002.DEL_FLG = 0")

            ' 閲覧モードの場合は、検索条件をつける
            If Me.P_bytMode = MASTER_MODE.REFERENCE Then
                ' 部門コード
                If iedSectionCd.Text.CompareTo(String.Empty) <> 0 Then
                    ' The code filter uses the helper's Match mode, and the name filter uses its
                    ' Contain mode. Empty boxes add no condition.
                    sbSql.Append(" AND BMT002.SECTION_CD LIKE ").Append( _
                                                    TORVAVIK.Common.Utility.UtilString.ToSql(iedSectionCd.Text, TORVAVIK.Common.Utility.SqlStringMember.Match))
                End If

                ' 部門名
                If iedSectionNm.Text.CompareTo(String.Empty) <> 0 Then
                    sbSql.Append(" AND BMT002.SECTION_NM LIKE ").Append( _
                                        TORVAVIK.Common.Utility.UtilString.ToSql(iedSectionNm.Text, TORVAVIK.Common.Utility.SqlStringMember.Contain))
                End If
            End If

            ' The order puts rows by code, so the duplicate check and the list both follow code
            ' order.
            sbSql.Append(vbCrLf).Append("ORDER BY BMT002.SECTION_CD, BMT002.SECTION_NM")

            ' シートにバインドしているデータソースを解除
            eshSheet.DataSource = Nothing

            ' SQLをシートに反映
            Call G_fncSqlToSheet(sbSql.ToString, eshSheet, False, -1, -1)

            ' 追加モードで行数が最大行数未満の場合は最大行数まで増やす
            If Me.P_bytMode = MASTER_MODE.INSERT AndAlso eshSheet.MaxRows < LIST_COL_NO.MAX_ROW Then
                ' Padding gives room for new entries. For example, 12 loaded rows become 50, while
                ' 60 rows stay at 60.
                eshSheet.MaxRows = LIST_COL_NO.MAX_ROW
            End If

            ' 罫線をつける
            If eshSheet.MaxRows > 0 Then
                ' The border covers all 4 columns and every row. It is skipped on an empty grid,
                ' where the range end would be -1.
                eshSheet.SetBorder( _
                    New Range(0, 0, eshSheet.MaxColumns - 1, eshSheet.MaxRows - 1) _
                    , New BorderLine(modBaseVariable.G_stcUserInfo.objSheetLineColor _
                                     , BorderLineStyle.Medium) _
                    , Borders.All)
            End If

            ' 変更フラグをリセット
            Me.P_blnChangeFlg = False

            Return True

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' 処理対象データの取得。
    ''' </summary>
    ''' <param name="eshSheet">対象のeSpreadシート</param>
    ''' <param name="intRow">行位置（Integer）</param>
    ''' <returns>True:成功,False:失敗（Boolean）</returns>
    ''' <remarks>
    ''' し終わった後にデータの取得を行っていればtrue,そうでなければfalse
    ''' を返します。
    ''' </remarks>
    Private Function P_fncSelectRow(ByVal eshSheet As TORVAVIK.Win.Controls.SheetEx, ByVal intRow As Integer) As Boolean

        ' The result goes into the P_stcReturn field rather than the return value, because
        ' ShowDialog reads it after the modal loop ends.
        Try

            ' 戻り値のクリア
            P_stcReturn.Clear()

            ' 選択行があれば
            If intRow >= 0 Then
                ' 戻り値設定
                P_stcReturn.blnReturn = True
                ' Only code and name are returned. The short name and memo are not part of the
                ' result.
                P_stcReturn.strCode = eshSheet(LIST_COL_NO.SECTION_CD, intRow).Text
                P_stcReturn.strName = eshSheet(LIST_COL_NO.SECTION_NM, intRow).Text

            End If

            ' 画面を閉じる
            Me.Close()

        Catch ex As Exception

            Throw

        End Try

    End Function

    '''<summary>
    ''' フォームを表示します。
    ''' </summary>
    ''' <returns>戻り値</returns>
    ''' <remarks>
    ''' </remarks>
    Friend Overloads Function ShowDialog(ByVal Owner As System.Windows.Forms.IWin32Window) _
        As Mst002_Return

        ' The overload returns Mst002_Return instead of a DialogResult. The base ShowDialog blocks
        ' until Close, so P_stcReturn holds whatever P_fncSelectRow set, or the cleared value.
        Try

            ' 戻り値クリア
            P_stcReturn.Clear()

            ' フォームを表示します。
            Me.ShowDialog()

        Catch ex As Exception

            ' After an error the result is still returned, normally with blnReturn False.
            G_fncMsgBox("E0001", Me.Text, ex.Message)

        End Try

        ' 戻り値を返す
        Return P_stcReturn
    End Function

    ''' <summary>
    ''' 入力された内容で、マスタを更新します。
    ''' </summary>
    ''' <param name="eshSheet">対象のeSpreadシート</param>
    ''' <returns>True:成功,False:失敗（Boolean）</returns>
    ''' <remarks>
    ''' 更新処理を行い、レコードが登録または更新されればTrue、
    ''' そうでなければFalseを返します。
    ''' </remarks>
    Private Function P_fncInsert(ByVal eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        ' The table is first emptied through P_fncDelete, then each non-blank grid row is
        ' inserted. This relies on the caller's open transaction to undo the delete if any insert
        ' fails.
        Try

            ' 一度削除
            P_fncDelete()

            ' One builder is reused and emptied at the top of each row.
            Dim sbSql As New System.Text.StringBuilder

            Dim intRow As Integer

            ' 登録
            For intRow = 0 To eshSheet.MaxRows - 1

                ' 部門が未入力の場合、無視
                If eshSheet(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshSheet(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                ' テキストのクリア
                sbSql.Remove(0, sbSql.Length)

                ' Columns not shown in the grid are written as NULL or 0 for every row, whatever
                ' they held before the delete.
                sbSql.Append(vbCrLf).Append("INSERT INTO BMT002")
                sbSql.Append(vbCrLf).Append("( ")
                sbSql.Append(vbCrLf).Append("     [SECTION_CD]")                                ' 部門コード
                sbSql.Append(vbCrLf).Append("    ,[DEL_FLG]")                                   ' 削除フラグ
                sbSql.Append(vbCrLf).Append("    ,[DEL_DT]")                                    ' 削除日時
                sbSql.Append(vbCrLf).Append("    ,[UPDT_DT]")                                   ' 更新日時
                sbSql.Append(vbCrLf).Append("    ,[UPDT_USER]")                                 ' 更新者
                sbSql.Append(vbCrLf).Append("    ,[ISRT_DT]")                                   ' 登録日時
                sbSql.Append(vbCrLf).Append("    ,[ISRT_USER]")                                 ' 登録者
                sbSql.Append(vbCrLf).Append("    ,[SECTION_NM]")                                ' 部門名
                sbSql.Append(vbCrLf).Append("    ,[SECTION_NM_S]")                              ' 部門名略
                sbSql.Append(vbCrLf).Append("    ,[SECTION_NM_O]")                              ' 部門英名
                sbSql.Append(vbCrLf).Append("    ,[FUNC_ID]")                                   ' 機能ID
                sbSql.Append(vbCrLf).Append("    ,[COST_M]")                                    ' コスト資料額(月)
                sbSql.Append(vbCrLf).Append("    ,[COST_H]")                                    ' コスト資料額(時)
                sbSql.Append(vbCrLf).Append("    ,[PR_SECTION_CD]")                             ' 上位部門コード
                sbSql.Append(vbCrLf).Append("    ,[OUT_ORDER]")                                 ' 出力順
                sbSql.Append(vbCrLf).Append("    ,[MEMO]")                                      ' 備考
                sbSql.Append(vbCrLf).Append(")")
                sbSql.Append(vbCrLf).Append("VALUES")
                sbSql.Append(vbCrLf).Append("( ")
                sbSql.Append(vbCrLf).Append("     ").Append( _
                            TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.SECTION_CD, intRow).Text, TORVAVIK.Common.Utility.SqlStringMember.Val))              ' 部門コード
                sbSql.Append(vbCrLf).Append("    ,0")                                           ' 削除フラグ
                sbSql.Append(vbCrLf).Append("    ,NULL")                                        ' 削除日時
                ' Both timestamps come from the database's NOW() in the same statement, and both
                ' user columns get the logged-in user code.
                sbSql.Append(vbCrLf).Append("    ,NOW()")                                       ' 更新日時
                sbSql.Append(vbCrLf).Append("    ,").Append( _
                            TORVAVIK.Common.Utility.UtilString.ToSql(G_stcUserInfo.strUserCd))       ' 更新者
                sbSql.Append(vbCrLf).Append("    ,NOW()")                                       ' 登録日時
                sbSql.Append(vbCrLf).Append("    ,").Append( _
                            TORVAVIK.Common.Utility.UtilString.ToSql(modBaseVariable.G_stcUserInfo.strUserCd))  ' 登録者
                sbSql.Append(vbCrLf).Append("    ,").Append( _
                            TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.SECTION_NM, intRow).Text, TORVAVIK.Common.Utility.SqlStringMember.Val))              ' 部門名
                sbSql.Append(vbCrLf).Append("    ,").Append( _
                            TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.SECTION_NM_S, intRow).Text, TORVAVIK.Common.Utility.SqlStringMember.Val))              ' 部門名略
                sbSql.Append(vbCrLf).Append("    ,NULL")                                        ' 部門英名
                sbSql.Append(vbCrLf).Append("    ,NULL")                                        ' 機能ID
                sbSql.Append(vbCrLf).Append("    ,NULL")                                        ' コスト資料額(月)
                sbSql.Append(vbCrLf).Append("    ,NULL")                                        ' コスト資料額(時)
                sbSql.Append(vbCrLf).Append("    ,NULL")                                        ' 上位部門コード
                sbSql.Append(vbCrLf).Append("    ,0")                                           ' 出力順
                sbSql.Append(vbCrLf).Append("    ,").Append( _
                            TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.MEMO, intRow).Text, TORVAVIK.Common.Utility.SqlStringMember.Val))              ' 備考
                sbSql.Append(vbCrLf).Append(")")

                ' 登録
                G_objDbClient.ExecuteNonQuery(sbSql.ToString)

            Next intRow

            ' The function returns True or rethrows, so the caller never sees False.
            Return True

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' データ部門マスタを削除します。
    ''' </summary>
    ''' <returns>True:成功,False:失敗（Boolean）</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function P_fncDelete() As Boolean

        ' The statement has no WHERE clause, so it removes every row of BMT002, including rows
        ' with DEL_FLG other than 0 that the list never shows.
        Try

            Dim sbSql As New System.Text.StringBuilder

            ' 削除SQL
            sbSql.Append(vbCrLf).Append("DELETE FROM BMT002")

            ' 削除
            G_objDbClient.ExecuteNonQuery(sbSql.ToString)

            ' The caller ignores this result and depends on exceptions to signal failure.
            Return True

        Catch Ex As Exception

            Throw

        End Try

    End Function

#End Region

#Region " 行データの操作 "
    ''' <summary>
    ''' 行ヘッダーダブルクリック時にデータの挿入を行います
    ''' </summary>
    ''' <param name="sender">
    ''' イベント発生オブジェクト（eSpreadControl）
    ''' </param>
    ''' <param name="e">行位置（ClickEventArgs）</param>
    ''' <remarks></remarks>
    Private Sub eshListRowHeaders_HeadersClick( _
        ByVal sender As Object _
        , ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)


        ' 下に行挿入
        Dim intRow As Integer = (e.Row + 1)

        ' A header double-click inserts a row below and copies the clicked row into it. For
        ' example, double-clicking row 4 inserts a new row 5 and copies columns SECTION_CD through
        ' MEMO from row 4, so the copy fails the duplicate check at registration until its code is
        ' changed.
        Try

            ' 追加モード以外は処理を行わない
            If eshList.ViewMode <> GrapeCity.Win.ElTabelle.ViewMode.Default Then
                ' Only insert mode sets ViewMode.Default, so this limits row copying to insert
                ' mode.
                Exit Try
            End If

            ' ヘッダーが押下されていない場合
            If e.Row < 0 Then

                ' A negative row means no data row's header was clicked, so there is nothing to
                ' copy.
                Exit Try
            End If

            ' 再描画抑止
            eshList.Redraw = False

            ' 現在の行インデックスの下に行を挿入
            eshList.InsertRow(intRow, False)

            ' クリックされた行の値をコピー
            eshList.Copy( _
                New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.SECTION_CD, e.Row, LIST_COL_NO.MEMO, e.Row) _
                , New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SECTION_CD, intRow) _
                , GrapeCity.Win.ElTabelle.DataTransferMode.All)

            ' データ変更
            Me.P_blnChangeFlg = True

        Catch ex As Exception

            ' Finally turns redraw back on even when the insert or copy throws.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally

            ' 再描画開始
            eshList.Redraw = True

        End Try
    End Sub
#End Region

End Class
