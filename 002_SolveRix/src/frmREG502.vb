' Edits one user's transport-expense rows in table BDT502 in a spreadsheet grid, either for a
' whole settlement month with a date per row or for a single fixed day. Each code column in the
' grid sits next to a name column. F_fncShow sets the mode and day before ShowDialog, Load formats
' the grid and picks the first date, and P_fncDisp loads rows for the chosen user and period,
' recording that period in P_dtStart and P_dtEnd and the loaded date and user in the temporary
' fields. Changing the date or user, or using the step buttons, reloads through P_fncDisp after
' asking whether unsaved edits tracked by F_UpdateFlg may be dropped. Registering checks every
' filled row, then in one transaction deletes the loaded period and reinserts each filled row.
' Copy and paste go through the hidden grid eshClip: a copy fills it and Ctrl+V writes it back.
Imports TORVAVIK.Common.Utility

''' <summary>交通費精算書</summary>
Partial Public Class frmREG502
    Inherits frmBase

    ''' <summary>表示列挙</summary>
    Private Enum LIST_COL_NO As Integer
        ''' <summary>
        ''' Column order matters. P_fncSetComboList writes to intCol + 1 as the name column. MAX_ROW
        ''' is given its own value of 50 and is not a column.
        ''' </summary>
        DAY = 0             '日付
        ''' <summary>
        ''' Values follow on from DAY = 0, so TRANSPORT is 1 and MEMO_NM is 9. Code columns sit at
        ''' 1, 3, 5 and 8, their name columns at 2, 4, 6 and 9, and PRICE at 7.
        ''' </summary>
        TRANSPORT           '交通機関
        TRANSPORT_NM        '交通機関名
        DEPARTURE           '発地
        DEPARTURE_NM        '発地名
        ARRIVAL             '着地
        ARRIVAL_NM          '着地名
        PRICE               '金額
        MEMO                '備考（行先）
        MEMO_NM             '備考（行先）名
        ''' <summary>
        ''' LAST_COL repeats the value 9 rather than adding a column, so P_fncSheetFormat's LAST_COL
        ''' + 1 gives a 10-column grid.
        ''' </summary>
        LAST_COL = MEMO_NM
        MAX_ROW = 50    '行数
    End Enum

    ''' <summary>
    ''' MONTH (0) edits a settlement month with a date in every row; DAY (1) edits one day. Callers
    ''' pass the value as a Byte through F_fncShow.
    ''' </summary>
    Public Enum DISP_TYPE As Integer
        MONTH       '１ヶ月
        DAY         '一日
    End Enum

    'フォーム利用メンバー
    Private P_bytDispType As Byte = DISP_TYPE.MONTH '表示区分
    ''' <summary>
    ''' Day shown in day mode. F_fncShow sets it only when its string parses as a date; otherwise it
    ''' keeps the Date default.
    ''' </summary>
    Private P_dtDay As Date
    ''' <summary>
    ''' P_dtStart and P_dtEnd hold the inclusive period last loaded by P_fncDisp. Registration
    ''' checks row dates against them, and P_fncInsertSql deletes exactly this period before
    ''' reinserting.
    ''' </summary>
    Private P_dtStart As Date '開始日付
    Private P_dtEnd As Date     '終了日付
    ''' <summary>
    ''' String form of the date last loaded, cut to day 1 in month mode. idaDispDay_Validating
    ''' compares against it to skip needless reloads, and restores it when the user refuses to drop
    ''' edits. It is empty after an accepted clearing of the date.
    ''' </summary>
    Private P_datTmpDate As String = ""         '一時保存用　日付
    ''' <summary>
    ''' User code last loaded, used by iedUserCd_Validating in the same way the date field is used.
    ''' </summary>
    Private P_strTmpUserCd As String = ""         '一時保存用 ユーザーコード
    Private P_blnPaste As Boolean = False '貼り付けチェック
    ''' <summary>
    ''' Gate for the Ctrl+V handler. P_fncDisp sets it True; Load, a copy into eshClip and a
    ''' finished paste set it False.
    ''' </summary>
    Private P_blnRedisp As Boolean = False      '再表示するかどうか

    ''' <summary>
    ''' Formats the grid, shows the controls that fit the mode, chooses the first date and loads it.
    ''' Redraw stays off for the whole setup and comes back on in Finally even when an error is
    ''' shown.
    ''' </summary>
    Private Sub frmREG502_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            eshList.Redraw = False

            '画面クリア
            G_fncClearControl(Me)

            ' Double-clicking a row header duplicates that row below it. This handler is attached
            ' here rather than with Handles.
            AddHandler eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeadersClick
            '【スプレッドシート】
            Call P_fncSheetFormat(eshList)

            ' eshClip is a hidden buffer grid that holds copied cells between eshList's copy
            ' handler and its Ctrl+V handler.
            eshClip.Visible = False
            eshClip.AllowClipboard = True

            '【IMEモード】
            '半角
            Call G_fncSetInputManConfig(idaDispDay, IMEconfig.AlphabetFull)

            'パラメタによって表示制御
            If P_bytDispType = DISP_TYPE.DAY Then
                ' Day mode hides the whole user selector, so the day belongs to the user stored in
                ' G_stcAtInfo, and P_fncInsertSql also uses that stored code in this mode.
                btnUserCd.Visible = False
                lblUserCd.Visible = False
                iedUserCd.Visible = False
                lblUserNm.Visible = False
            Else
                ' For the Trial type the code is typed in with half-width input and a plain label
                ' is shown; for other types the lookup button is offered instead.
                If G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Trial Then
                    btnUserCd.Visible = False
                    lblUserCd.Visible = True
                    Call G_fncSetInputManConfig(iedUserCd, IMEconfig.AlphabetHalf)
                Else
                    btnUserCd.Visible = True
                    lblUserCd.Visible = False
                    Call G_fncSetInputManConfig(iedUserCd, IMEconfig.AlphabetFull)
                End If
            End If

            'ログインしているユーザーを設定
            iedUserCd.Text = G_stcAtInfo.strUserCd
            lblUserNm.Text = G_fncGetMasterName(MASTER_NO.USER, G_stcAtInfo.strUserCd)

            '一か月と１日の切り替え
            lblPeriodTitle.Visible = P_bytDispType = DISP_TYPE.MONTH
            lblPeriod.Visible = P_bytDispType = DISP_TYPE.MONTH
            btnForwardMonth.Visible = P_bytDispType = DISP_TYPE.MONTH
            btnRevMonth.Visible = P_bytDispType = DISP_TYPE.MONTH
            btnForwardDay.Visible = P_bytDispType = DISP_TYPE.DAY
            btnRevDay.Visible = P_bytDispType = DISP_TYPE.DAY

            ' Month mode starts from the settlement date that G_fncGetSettleDt derives from the
            ' stored date, then moves to day 1 of that month. This matches the cut to day 1 made
            ' in idaDispDay_Validating and P_fncDisp. The narrower box fits the month display.
            If P_bytDispType = DISP_TYPE.MONTH Then
                idaDispDay.Width = 68
                idaDispDay.Value = CType(G_fncGetSettleDt(CType(G_stcAtInfo.datDate, Date), 3), GrapeCity.Win.Input.DateTimeEx)
                idaDispDay.Value = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)
            Else
                ' Day mode widens the box, switches both the display and edit formats to a full
                ' year/month/day pattern, and shows the day passed to F_fncShow.
                idaDispDay.Width = 86
                idaDispDay.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
                idaDispDay.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
                idaDispDay.Value = CType(P_dtDay, GrapeCity.Win.Input.DateTimeEx)
            End If
            'バインド
            Call P_fncDisp(eshList)
            'コピー貼り付け用
            P_blnRedisp = False

        Catch ex As Exception
            ' Errors here are reported, but the form still opens; Redraw is restored in Finally.
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the form once it closes. F_fncShow opens it with ShowDialog, and a modal form is
    ''' not disposed automatically on close.
    ''' </summary>
    Private Sub frmREG502_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
     Handles Me.FormClosed
        'フォーム破棄
        Try
            Me.Dispose()

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmREG502_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
     Handles Me.FormClosing
        Try

            ' Closing with unsaved edits asks first; any answer other than Yes cancels the close.
            If Me.F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '==========================================================================================
    '　イベント　
    '==========================================================================================

    ''' <summary>
    ''' 日付コンボ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub idaDispDay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles idaDispDay.Validating
        Try
            ' Stays empty when the box has been cleared, so a second clearing compares equal to
            ' the empty P_datTmpDate and does nothing.
            Dim datDay As String = ""
            '月初
            If idaDispDay.Value Is Nothing = False Then
                If P_bytDispType = DISP_TYPE.MONTH Then
                    datDay = CType(New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1), String)
                Else
                    datDay = CType(New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, idaDispDay.Value.Day), String)
                End If
            End If
            ' Example: month mode with the 3rd loaded stores day 1. Choosing the 20th of the same
            ' month also yields day 1, so the handler exits without a prompt or a reload.
            If P_datTmpDate = datDay Then Exit Sub
            '更新チェック
            If F_UpdateFlg = True Then
                '問い合わせメッセージ表示
                If G_fncMsgBox("保存されていません。よろしいですか？", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    '「いいえ」の場合は処理を抜ける
                    e.Cancel = True
                End If
            End If
            ' Declining the prompt cancels validation and puts back the date last loaded, so the
            ' box and the grid stay in step.
            If e.Cancel = True Then
                idaDispDay.Value = CType(P_datTmpDate, GrapeCity.Win.Input.DateTimeEx)
            Else

                ' An accepted clearing of the date empties the grid and drops the dirty flag,
                ' leaving nothing loaded.
                If idaDispDay.Value Is Nothing = True Then
                    eshList.MaxRows = 0
                    lblPeriod.Text = ""
                    F_UpdateFlg = False
                    P_datTmpDate = ""
                    Exit Sub
                End If

                ' P_fncDisp runs with Redraw off, and Finally turns it back on even if loading
                ' fails.
                eshList.Redraw = False

                '画面セット
                P_fncDisp(eshList)
            End If

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the four step buttons; each moves idaDispDay by one day or one month and reloads.
    ''' Setting Value in code does not raise idaDispDay_Validating, so the unsaved-edits prompt is
    ''' asked here directly.
    ''' </summary>
    Private Sub btnMonth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnForwardMonth.Click _
    , btnRevMonth.Click, btnForwardDay.Click, btnRevDay.Click
        Try
            '更新チェック
            If F_UpdateFlg = True Then
                '問い合わせメッセージ表示
                If G_fncMsgBox("保存されていません。よろしいですか？", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    '「いいえ」の場合は処理を抜ける
                    Exit Sub
                End If
            End If

            ' With no date there is nothing to step from, so the user is sent back to the date
            ' box.
            If idaDispDay.Value Is Nothing = True Then
                G_fncMsgBox("日付を入力してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Sub
            End If

            Select Case True
                Case sender.Equals(btnRevDay)
                    idaDispDay.Value = idaDispDay.Value.AddDays(-1)
                Case sender.Equals(btnForwardDay)
                    idaDispDay.Value = idaDispDay.Value.AddDays(1)
                Case sender.Equals(btnForwardMonth)
                    idaDispDay.Value = idaDispDay.Value.AddMonths(1)
                Case sender.Equals(btnRevMonth)
                    idaDispDay.Value = idaDispDay.Value.AddMonths(-1)
                Case Else
                    idaDispDay.Value = CType(G_objDbClient.Sysdate(), GrapeCity.Win.Input.DateTimeEx)
            End Select

            '月の場合は月初にする
            If (sender.Equals(btnForwardMonth) OrElse sender.Equals(btnRevMonth)) = True Then
                ' Month steps go back to day 1 to match the month form used elsewhere. AddMonths
                ' clamps to the end of a shorter month, so stepping from the 31st into a 30-day
                ' month lands on the 30th.
                idaDispDay.Value = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)
            End If

            eshList.Redraw = False

            ' P_fncDisp updates P_datTmpDate only at its end, so a failed load leaves the previous
            ' value for the next comparison.
            P_fncDisp(eshList)

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' ユーザー選択ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnUserCd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUserCd.Click
        ' Picks a user from the list form, then either reloads for that user or empties the grid
        ' when the returned code is blank. Cancelling the list leaves the screen unchanged.
        Try
            '更新チェック
            If F_UpdateFlg = True Then
                '問い合わせメッセージ表示
                If G_fncMsgBox("保存されていません。よろしいですか？", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    '「いいえ」の場合は処理を抜ける
                    Exit Sub
                End If
            End If

            Dim stcReturn As frmLST000.Lst000_Return

            'ユーザーマスタリストフォームのインスタンス生成
            Using frmLst As New frmLST000

                With frmLst
                    'パラメータのセット
                    'frmLST000に表示フラグを渡してあげる
                    stcReturn = .F_fncShow(CType(MASTER_NO.USER, Integer), "", "", "", False)

                    '復帰情報があれば
                    If stcReturn.blnReturn = True Then
                        ' The list returns both the code and the name, so no separate name lookup
                        ' is needed here.
                        iedUserCd.Text = stcReturn.strCode
                        lblUserNm.Text = stcReturn.strName

                        'ユーザーコードが指定されたら、その内容を表示
                        If iedUserCd.Text <> "" Then
                            eshList.Redraw = False

                            P_fncDisp(eshList)

                        Else
                            ' A blank code from the list empties the grid, while P_strTmpUserCd
                            ' keeps the earlier code.
                            eshList.MaxRows = 0
                            lblPeriod.Text = ""

                        End If
                    Else
                        '取り消しの場合は終了
                    End If
                End With
            End Using

            ' Reached after the list closes whether or not a user was chosen. The dirty flag is
            ' cleared only after the user has agreed to drop edits or had none.
            F_UpdateFlg = False

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)


        Finally

            eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' ユーザーコード変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub iedUserCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedUserCd.Validating
        ' Runs when the user code box loses focus. As in the date handler, an unchanged code exits
        ' before any prompt.
        Try
            '更新チェック
            If P_strTmpUserCd = iedUserCd.Text Then Exit Sub

            If F_UpdateFlg = True Then
                '問い合わせメッセージ表示
                If G_fncMsgBox("保存されていません。よろしいですか？", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    '「いいえ」の場合は処理を抜ける
                    e.Cancel = True
                End If
            End If

            ' A refused prompt restores the code last loaded, and the cancelled validation keeps
            ' focus in the box.
            If e.Cancel = True Then
                iedUserCd.Text = P_strTmpUserCd
            Else

                'ユーザー名を取得
                lblUserNm.Text = G_fncCodeToName(MASTER_NO.USER, iedUserCd, btnUserCd.Text, "")

                'ユーザーコードが指定されたら、その内容を表示
                If iedUserCd.Text <> "" Then

                    eshList.Redraw = False

                    P_fncDisp(eshList)
                Else
                    ' A blank code empties the grid and resets P_strTmpUserCd to empty, so leaving
                    ' the box blank again does not prompt.
                    eshList.MaxRows = 0
                    lblPeriod.Text = ""
                    F_UpdateFlg = False
                    P_strTmpUserCd = ""
                End If

            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try

    End Sub


    ''' <summary>
    ''' Ctrl+F moves focus to the search box of the MDI parent, cast to frmREG500. A form opened
    ''' without a parent ignores the key.
    ''' </summary>
    Private Sub frmREG502_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            '+Fキー押下時に検索コンボにフォーカスを移す
            If e.Control = True AndAlso e.KeyCode = Keys.F AndAlso Me.MdiParent Is Nothing = False Then
                CType(Me.MdiParent, frmREG500).txtSearch.Focus()
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub


    ''' <summary>
    ''' Inserts a row directly below the clicked one and copies the clicked row's values and text
    ''' into it across every column from DAY to LAST_COL.
    ''' </summary>
    Private Sub eshListRowHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        '選択された行を取得
        Dim intInsertRow As Integer = e.Row + 1

        Try
            '表示モードのチェック
            If eshList.ViewMode <> GrapeCity.Win.ElTabelle.ViewMode.Detail Then Exit Sub

            'ヘッダー行は処理しない
            If e.Row < 0 Then Exit Sub

            '再描画中止
            eshList.Redraw = False

            'その行の下に行を追加
            eshList.InsertRow(intInsertRow, False)
            '追加した行は値が不定なので、選択された行の値をコピー
            eshList.Copy(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.DAY, e.Row, LIST_COL_NO.LAST_COL, e.Row), New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DAY, intInsertRow), GrapeCity.Win.ElTabelle.DataTransferMode.ValuesAndText)
            '追加した行のRowTagはクリア
            eshList.Rows(intInsertRow).Tag = Nothing

            ' The inserted row counts as an edit, so closing or reloading asks before discarding
            ' it.
            F_UpdateFlg = True

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        Finally
            '再描画開始
            eshList.Redraw = True
        End Try
    End Sub


    ''' <summary>
    ''' Adds a row when Down is pressed on the last row outside editing, and handles Ctrl+V by
    ''' writing eshClip into eshList.
    ''' </summary>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown

        Try
            '末行の場合、下キーを押すと行追加 
            If e.KeyCode = Keys.Down AndAlso eshList.EditType = GrapeCity.Win.ElTabelle.EditType.None AndAlso eshList.EditState = False AndAlso eshList.ActivePosition.Row = eshList.MaxRows - 1 Then
                eshList.Redraw = False
                '行追加
                eshList.MaxRows += 1

                F_UpdateFlg = True
            End If

            ' Ctrl+V outside editing pastes from eshClip, not the system clipboard, and anchors
            ' the block at the active cell.
            If e.KeyCode = Keys.V AndAlso eshList.EditType = GrapeCity.Win.ElTabelle.EditType.None AndAlso eshList.EditState = False Then
                If e.Control = True Then    '少なくともCTRLは押されていること

                    '表示データがあるときしか処理は行わない
                    If eshClip.MaxRows = 0 Then Exit Sub

                    ' The paste goes ahead only while P_blnRedisp is True; see that field for what
                    ' sets and clears it.
                    If P_blnRedisp = False Then
                        Exit Sub
                    End If

                    Dim intColBase As Integer = 0
                    Dim intRowBase As Integer = 0
                    Dim intColIdx As Integer = 0
                    Dim intRowIdx As Integer = 0

                    eshList.Redraw = False

                    '格納開始セルは、アクティブポジション　を起点とする　仕様
                    intRowBase = eshList.ActivePosition.Row
                    ' Cells that would fall outside the grid are dropped: a column past LAST_COL
                    ' ends the inner loop, and a row past the last row ends the outer one.
                    ' Example: a 3-row, 4-column block pasted at column 8 of row 48 in a 50-row
                    ' grid writes only columns 8 and 9 of rows 48 and 49.
                    For intRowIdx = 0 To eshClip.MaxRows - 1
                        intColBase = eshList.ActivePosition.Column
                        For intColIdx = 0 To eshClip.MaxColumns - 1
                            ' Both Value and Text are copied because the copy handler stores the
                            ' date column in Value and the other columns in Text.
                            eshList(intColBase, intRowBase).Value = eshClip(intColIdx, intRowIdx).Value
                            eshList(intColBase, intRowBase).Text = eshClip(intColIdx, intRowIdx).Text

                            intColBase += 1
                            If intColBase > eshList.MaxColumns - 1 Then
                                Exit For
                            End If
                        Next
                        intRowBase += 1
                        If intRowBase > eshList.MaxRows - 1 Then
                            Exit For
                        End If

                    Next
                    ' The buffer is emptied after one paste, so another Ctrl+V does nothing until
                    ' the next copy and reload.
                    eshClip.MaxRows = 0
                    P_blnRedisp = False
                End If

            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Each time the cursor enters a cell, records that cell's text followed by its value in
    ''' P_strNoTmp.
    ''' </summary>
    Private Sub eshList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles eshList.EnteredCell
        Try
            P_strNoTmp = CStr(eshList.ActiveCell.Text & eshList.ActiveCell.Value)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' The master button is enabled only while the cursor is moving to one of the four code columns
    ''' that have master-backed combos.
    ''' </summary>
    Private Sub eshList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell
        Try
            '交通機関、発地、着地、備考（行先）列の時マスタ更新ボタン押下可能
            Select Case e.NewPosition.Column
                Case LIST_COL_NO.TRANSPORT, LIST_COL_NO.DEPARTURE, LIST_COL_NO.ARRIVAL, LIST_COL_NO.MEMO
                    btnMst000.Enabled = True
                Case Else
                    btnMst000.Enabled = False
            End Select

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Any cell change marks the form dirty; the close, reload and user-change handlers check this
    ''' flag before discarding.
    ''' </summary>
    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        Try
            F_UpdateFlg = True
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' On copy, mirrors the first selected block into eshClip so that Ctrl+V can later write it
    ''' back.
    ''' </summary>
    Private Sub eshList_ClippingData(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClippingDataEventArgs) Handles eshList.ClippingData
        Try
            Dim blocks As GrapeCity.Win.ElTabelle.Range() = eshList.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Selection)

            Dim col As Integer = 0
            Dim row As Integer = 0
            Dim indexCol As Integer = 0
            Dim indexRow As Integer = 0

            If e.ClippingAction = GrapeCity.Win.ElTabelle.ClippingAction.Copy Then
                'クリップボード保持領域をクリアする
                eshClip.MaxRows = 0

                'クリップボードバッファの行列最大サイズ設定
                'クリップボードコピー用の場所を確保する行列サイズを設定する
                P_blnRedisp = False

                ' The buffer takes the size of the block: rows 2 to 4 and columns 1 to 3 give 3
                ' rows and 3 columns. Only the first block of a multiple selection is kept.
                eshClip.MaxRows = blocks(0).BottomRow - blocks(0).TopRow + 1
                eshClip.MaxColumns = blocks(0).RightColumn - blocks(0).LeftColumn + 1
                'データのバックアップ
                '行

                For row = blocks(0).TopRow To blocks(0).BottomRow
                    indexCol = 0
                    '列
                    For col = blocks(0).LeftColumn To blocks(0).RightColumn
                        '日単位の場合、日付はコピーしない
                        If P_bytDispType = DISP_TYPE.DAY AndAlso col = LIST_COL_NO.DAY Then
                            Continue For
                        End If
                        ' The date is copied as Value and the other columns as Text, the same way
                        ' P_fncDisp fills them.
                        If col = LIST_COL_NO.DAY Then
                            eshClip(indexCol, indexRow).Value = eshList(LIST_COL_NO.DAY, row).Value
                        Else
                            eshClip(indexCol, indexRow).Text = eshList(col, row).Text
                        End If
                        indexCol += 1
                    Next
                    indexRow += 1
                Next
            End If
            If e.ClippingAction = GrapeCity.Win.ElTabelle.ClippingAction.Paste Then

            End If


        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)


        End Try
    End Sub

    ''' <summary>
    ''' マスタ更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMst000_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMst000.Click
        ' Opens master maintenance for the active code column, then reloads that column's combo
        ' items while keeping the current cell texts.
        Try
            ' Needs a grid with rows and an active cell.
            If eshList.MaxRows <= 0 OrElse eshList.ActiveCell Is Nothing Then
                Exit Sub
            End If

            '現在位置を取得
            Dim locPos As GrapeCity.Win.ElTabelle.Position = eshList.ActivePosition
            Dim intCol As Integer = locPos.Column
            Dim intListWidth As Integer = 0

            Select Case intCol
                Case LIST_COL_NO.TRANSPORT, LIST_COL_NO.DEPARTURE, LIST_COL_NO.ARRIVAL, LIST_COL_NO.MEMO

                Case Else
                    Exit Sub
            End Select

            ' The memo master gets a width of 100 and the other masters 40, the same numbers as
            ' the byte limits btnReg_Click applies to these columns.
            If intCol = LIST_COL_NO.MEMO Then
                intListWidth = 100
            Else
                intListWidth = 40
            End If

            ' The same column Tag passed here is read again by P_fncSetComboList afterwards to
            ' fetch the items.
            Using frmMST015Init As New frmMST015
                'パラメタのセット
                Call frmMST015Init.F_fncShow(eshList.Columns(intCol).Tag, _
                                      eshList.ColumnHeaders(intCol, 0).Value, intListWidth)
            End Using

            Me.Cursor = Cursors.WaitCursor
            eshList.Redraw = False

            ' After the dialog closes, the combo is rebuilt so that new or changed master entries
            ' appear.
            Call P_fncSetComboList(intCol)
            '発地と着地は同じマスタなので隣の列にもセット
            If intCol = LIST_COL_NO.ARRIVAL Then
                P_fncSetComboList(LIST_COL_NO.DEPARTURE)
            End If
            If intCol = LIST_COL_NO.DEPARTURE Then
                P_fncSetComboList(LIST_COL_NO.ARRIVAL)
            End If


        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)


        Finally
            eshList.Redraw = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub


    ''' <summary>
    ''' 登録ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReg.Click
        ' Checks every filled row, asks for confirmation, then replaces the loaded period in
        ' BDT502 within one transaction and reloads.
        Dim datDay As DateTime
        Try

            '日付
            If G_fncNeedCheck(idaDispDay, "日付", True, Nothing, Nothing, False, False) = False Then Exit Sub
            '担当者
            If G_fncNeedCheck(iedUserCd, "担当者", True, Nothing, Nothing, False, False) = False Then Exit Sub

            ' A row counts as filled when it has a date or price value, or text in transport,
            ' departure, arrival or memo. Fully empty rows are neither checked nor saved;
            ' P_fncInsertSql uses the same test.
            For intRowIdx As Integer = 0 To eshList.MaxRows - 1

                If eshList(LIST_COL_NO.DAY, intRowIdx).Value Is Nothing = False OrElse _
                   eshList(LIST_COL_NO.TRANSPORT, intRowIdx).Text.CompareTo(String.Empty) <> 0 OrElse _
                   eshList(LIST_COL_NO.DEPARTURE, intRowIdx).Text.CompareTo(String.Empty) <> 0 OrElse _
                   eshList(LIST_COL_NO.ARRIVAL, intRowIdx).Text.CompareTo(String.Empty) <> 0 OrElse _
                   eshList(LIST_COL_NO.PRICE, intRowIdx).Value Is Nothing = False OrElse _
                   eshList(LIST_COL_NO.MEMO, intRowIdx).Text.CompareTo(String.Empty) <> 0 Then

                    With eshList

                        ' Each visible column must pass the required check. The first failure
                        ' moves the cursor to that cell and stops the save.
                        For intColIdx As Integer = 0 To .MaxColumns - 1
                            If .Columns(intColIdx).Hidden = False Then
                                '1セルチェック
                                If G_fncSheetNeedCheck(eshList, eshList(intColIdx, intRowIdx), .ColumnHeaders(intColIdx, 0).Value) = False Then
                                    '未入力の場合は処理を抜ける
                                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intColIdx, intRowIdx)
                                    Exit Sub
                                End If
                            End If
                            Select Case intColIdx
                                Case LIST_COL_NO.TRANSPORT, LIST_COL_NO.DEPARTURE, LIST_COL_NO.ARRIVAL
                                    ' UtilString.LenB measures length in bytes: these columns
                                    ' allow 40 bytes, shown to the user as 20 full-width
                                    ' characters.
                                    If UtilString.LenB(eshList(intColIdx, intRowIdx).Text) > 40 Then
                                        G_fncMsgBox(.ColumnHeaders(intColIdx, 0).Value & "は全角２０文字以内で" & "入力してください。", vbOKOnly + vbExclamation, My.Application.Info.Title)
                                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intColIdx, intRowIdx)
                                        eshList.Focus()
                                        Exit Sub
                                    End If

                                Case LIST_COL_NO.MEMO
                                    ' The memo allows 100 bytes, shown to the user as 50
                                    ' full-width characters.
                                    If UtilString.LenB(eshList(intColIdx, intRowIdx).Text) > 100 Then
                                        G_fncMsgBox(.ColumnHeaders(intColIdx, 0).Value & "は全角５０文字以内で" & "入力してください。", vbOKOnly + vbExclamation, My.Application.Info.Title)
                                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intColIdx, intRowIdx)
                                        eshList.Focus()
                                        Exit Sub
                                    End If
                            End Select
                        Next

                        '日付
                        If eshList.Columns(LIST_COL_NO.DAY).Hidden = False Then
                            Debug.WriteLine(eshList(LIST_COL_NO.DAY, intRowIdx).Value)
                            ' The date text must convert to a date within P_dtStart and P_dtEnd
                            ' inclusive, because that whole period is deleted and rewritten on
                            ' save. Text that cannot convert raises an error, which the outer
                            ' handler reports.
                            datDay = CType(eshList(LIST_COL_NO.DAY, intRowIdx).Text, Date)
                            If datDay < P_dtStart OrElse P_dtEnd < datDay Then
                                'エラーメッセージを表示
                                G_fncMsgBox("日付が誤っています。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DAY, intRowIdx)
                                eshList.Focus()
                                Exit Sub
                            End If
                        End If
                    End With
                End If
            Next

            ' Nothing is written until the user confirms.
            If G_fncMsgBox("登録します。よろしいですか？", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Me.Cursor = Cursors.WaitCursor
                ' The delete and all the inserts share one transaction, so an error in any insert
                ' also rolls back the delete.
                G_objDbClient.BeginTransaction()

                Try
                    eshList.Redraw = False

                    Call P_fncInsertSql()

                    ' Redraw is restored before the commit and the message, then turned off again
                    ' for the reload.
                    eshList.Redraw = True

                    G_objDbClient.Commit()

                    G_fncMsgBox("登録しました。", vbOKOnly + vbInformation, My.Application.Info.Title)

                    eshList.Redraw = False

                    ' Reloading shows the rows as stored, ordered by date and then DETAIL_NO, and
                    ' clears the dirty flag.
                    P_fncDisp(eshList)

                Catch ex As Exception
                    ' A failure is reported here and not rethrown, so the grid keeps the user's
                    ' edits for another attempt.
                    G_objDbClient.Rollback()

                    G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, vbOKOnly + vbCritical, My.Application.Info.Title)

                End Try
            End If

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.Cursor = Cursors.Default
            eshList.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' Closing goes through FormClosing, so unsaved edits still prompt.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            '前フォームに移る
            Me.Close()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' 再表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>再表示</remarks>
    Private Sub btnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        ' Reloads the current date and user after the unsaved-edits prompt; only an explicit No
        ' stops it.
        Try
            '更新チェック
            If F_UpdateFlg = True Then
                '問い合わせメッセージ表示
                If G_fncMsgBox("保存されていません。よろしいですか？", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    '「いいえ」の場合、処理抜け
                    Exit Sub
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            eshList.Redraw = False

            '表示処理
            P_fncDisp(eshList)

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
            eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>表示</summary>
    ''' <param name="bytDispType">表示区分</param>
    ''' <param name="strDate">表示する日付（yyyy/mm/ddの文字列）</param>
    ''' <remarks>参照：frmREG500
    '''いったん画面を表示する。
    '''画面表示時にデータを検索し全てクリア。
    '''担当者が指定されていれば情報を表示。
    ''' </remarks>
    Friend Function F_fncShow(ByVal bytDispType As Byte, ByVal strDate As String) As Boolean
        ' Entry point for callers. It stores the mode and, when strDate is a valid date, the day,
        ' then shows the form modally; Load reads both. The Try only rethrows, so errors reach the
        ' caller.
        Try
            P_bytDispType = bytDispType
            '表示日付
            If IsDate(strDate) = True Then
                P_dtDay = CType(strDate, Date)
            End If
            '表示
            Me.Cursor = Cursors.Default
            ShowDialog()

        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "privateFunction"


    ''' <summary>
    ''' Builds the fixed grid layout: 10 columns, 50 rows, fonts, headers, editors and borders. Load
    ''' calls it once, before the first P_fncDisp.
    ''' </summary>
    Private Function P_fncSheetFormat(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        Try

            eshSheet.ShortCuts.Add(Keys.Enter, New Integer() {GrapeCity.Win.ElTabelle.Command.LastFromCell})
            eshSheet.AllowClipboard = True
            ' LAST_COL + 1 gives 10 columns, and MAX_ROW gives 50 starting rows.
            eshSheet.MaxColumns = LIST_COL_NO.LAST_COL + 1
            eshSheet.MaxRows = LIST_COL_NO.MAX_ROW
            eshSheet.Font = New Font("ＭＳ ゴシック", 9)
            eshSheet.ForeColor = Color.Black
            eshSheet.DisabledForeColor = Color.Black
            eshSheet.AutoSort = True
            eshSheet.HighlightEditText = True
            '行ヘッダー利用可
            eshSheet.RowHeaders.Visible = True
            '列の幅変更可
            eshSheet.ColumnHeaders.AllowResize = True
            'カレント行反転
            eshSheet.RowHeaders.HighLight = True
            '最終列の空白は拡大
            eshSheet.AutoExtendLastColumn = True

            Dim objDefBackColor As Color = Nothing
            '行ヘッダーフォント(幅)
            eshSheet.RowHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            eshSheet.ColumnHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            ' The date column's last argument is True only in day mode, where every row takes its
            ' date from idaDispDay instead.
            eshSheet.SetColumn(LIST_COL_NO.DAY, "日付", 100, G_stcUserInfo.objSheetNeedColor, P_bytDispType = DISP_TYPE.DAY)                       '編集日付
            eshSheet.SetColumn(LIST_COL_NO.TRANSPORT, "交通機関", 100)                     '交通機関
            eshSheet.SetColumn(LIST_COL_NO.TRANSPORT_NM, "交通機関名", 100, objDefBackColor, True)                      '交通機関名
            eshSheet.SetColumn(LIST_COL_NO.DEPARTURE, "発地", 100, objDefBackColor, False)                         '発地
            eshSheet.SetColumn(LIST_COL_NO.DEPARTURE_NM, "発地名", 100, objDefBackColor, True)                      '発地名
            eshSheet.SetColumn(LIST_COL_NO.ARRIVAL, "着地", 100)                           '着地
            eshSheet.SetColumn(LIST_COL_NO.ARRIVAL_NM, "着地名", 100, objDefBackColor, True)                        '着地名
            eshSheet.SetColumn(LIST_COL_NO.PRICE, "金額", 100, G_stcUserInfo.objSheetNeedColor, False)                   '金額
            eshSheet.SetColumn(LIST_COL_NO.MEMO, "備考（行先）", 150)                    '備考（行先）
            eshSheet.SetColumn(LIST_COL_NO.MEMO_NM, "備考（行先）名", 150, objDefBackColor, True)         '備考（行先）名

            'セル入力方法（上下）
            eshSheet.SetDateEditor(LIST_COL_NO.DAY)                                  '編集日付

            '上下コンボ
            eshSheet.SetSuperiorComboEditor(LIST_COL_NO.TRANSPORT, G_fncGetComboItem(15, "BDT502.TRANSPORT", 1, True), "BDT502.TRANSPORT", True, Windows.Forms.ImeMode.On)
            ' Departure and arrival are built from the same BDT502.PLACE list, which is why
            ' btnMst000_Click refreshes both.
            eshSheet.SetSuperiorComboEditor(LIST_COL_NO.DEPARTURE, G_fncGetComboItem(15, "BDT502.PLACE", 1, True), "BDT502.PLACE", True, Windows.Forms.ImeMode.Hiragana)
            eshSheet.SetSuperiorComboEditor(LIST_COL_NO.ARRIVAL, G_fncGetComboItem(15, "BDT502.PLACE", 1, True), "BDT502.PLACE", True, Windows.Forms.ImeMode.Hiragana)
            eshSheet.SetSuperiorComboEditor(LIST_COL_NO.MEMO, G_fncGetComboItem(15, "BDT502.MEMO", 1, True), "BDT502.MEMO", True, Windows.Forms.ImeMode.Hiragana)

            '数値セル
            eshSheet.SetNumberEditor(LIST_COL_NO.PRICE, 12, 0, 0D, 999999999999D)

            '罫線を引く
            eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range("*:*"), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' コンボにマスタセット
    ''' </summary>
    ''' <param name="intCol">列</param>
    ''' <returns>処理結果：True.正常終了、False.異常終了</returns>
    ''' <remarks>指定された列にコンボ（隣列に名称を表示）をセットする</remarks>
    Private Function P_fncSetComboList(ByVal intCol As Integer) As Boolean
        ' Rebuilds the combo on a code column with fresh master items while keeping each row's
        ' text. The name column at intCol + 1 serves as temporary storage.
        Dim intRowIdx As Integer

        Try
            '行名称をセット
            For intRowIdx = 0 To eshList.MaxRows - 1
                ' Saves each row's code text into the neighbouring name column before the editor
                ' is replaced.
                eshList(intCol + 1, intRowIdx).Text = eshList(intCol, intRowIdx).Text
            Next intRowIdx
            '行名称用にマスタコンボをセット
            eshList.SetSuperiorComboEditor(intCol, G_fncGetComboItem(15, eshList.Columns(intCol).Tag, 1, True), CType((eshList.Columns(intCol).Tag), String), True, Windows.Forms.ImeMode.Hiragana)

            'コード用にセル値を詰める
            For intRowIdx = 0 To eshList.MaxRows - 1
                ' Copies the saved text back once the new editor is in place. The name column
                ' keeps its copy, so both columns again show the code text.
                eshList(intCol, intRowIdx).Text = eshList(intCol + 1, intRowIdx).Text
            Next intRowIdx

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' 月内データを表示
    ''' </summary>
    ''' <param name="eshSheet">表示対象スプレッド</param>
    ''' <returns>処理結果：True.正常終了、False.異常終了</returns>
    ''' <remarks></remarks>
    Private Function P_fncDisp(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        ' Loads the user's BDT502 rows for the period into the grid, then records what was loaded
        ' so that later handlers can detect changes and save the same period.
        Try
            Dim strSql As New System.Text.StringBuilder

            '一覧
            eshList.MaxRows = 0
            '期間クリア
            lblPeriod.Text = ""
            '入力チェック
            If G_fncNeedCheck(idaDispDay, "日付", True, Nothing, Nothing, False, False) = False Then Exit Function

            ' If either the date or the user is missing, the grid stays empty and the label blank.
            ' The remembered date, the user and the dirty flag are left as they were.
            If G_fncNeedCheck(iedUserCd, "担当者", True, Nothing, Nothing, False, False) = False Then Exit Function

            ' Only the date part of the picker value is used.
            Dim datTarget As Date = idaDispDay.Value.Date
            Dim datStart As Date
            Dim datEnd As Date

            '月単位
            If P_bytDispType = DISP_TYPE.MONTH Then
                ' Month mode takes the period start from G_fncGetSettleDt and ends the period one
                ' day before the same day of the next month; for example, a start on the 21st
                ' gives an end on the 20th of the following month. Day mode uses the one day for
                ' both ends.
                datStart = G_fncGetSettleDt(datTarget, 3)
                datEnd = datStart.AddMonths(1).AddDays(-1)

                lblPeriod.Text = datStart.ToString("yyyy/MM/dd") & " ～ " & datEnd.ToString("yyyy/MM/dd")
            Else
                datStart = datTarget
                datEnd = datTarget
            End If

            ' Kept for btnReg_Click's range check and for the delete in P_fncInsertSql.
            P_dtStart = datStart
            P_dtEnd = datEnd
            P_blnEdit = False


            strSql = New System.Text.StringBuilder

            ' Each source column is selected twice under two aliases, so both the code column and
            ' its name column receive the stored text.
            strSql.Append(ControlChars.NewLine).Append("SELECT")
            '単位
            strSql.Append(ControlChars.NewLine).Append("     BDT502.WORK_DT")
            strSql.Append(ControlChars.NewLine).Append("    ,TRANSPORT AS TRANSPORT")
            strSql.Append(ControlChars.NewLine).Append("    ,TRANSPORT AS TRANSPORT_NM")
            strSql.Append(ControlChars.NewLine).Append("    ,DEPARTURE AS DEPARTURE")
            strSql.Append(ControlChars.NewLine).Append("    ,DEPARTURE AS DEPARTURE_NM")
            strSql.Append(ControlChars.NewLine).Append("    ,ARRIVAL AS ARRIVAL")
            strSql.Append(ControlChars.NewLine).Append("    ,ARRIVAL AS ARRIVAL_NM")
            strSql.Append(ControlChars.NewLine).Append("    ,PRICE")
            strSql.Append(ControlChars.NewLine).Append("    ,MEMO AS MEMO_VALUE")
            strSql.Append(ControlChars.NewLine).Append("    ,MEMO AS MEMO_NM")
            strSql.Append(ControlChars.NewLine).Append(" FROM BDT502 ")
            ' The user code and both dates are embedded as literals through the UtilString and
            ' UtilDate ToSql helpers; the end date uses SqlDateMember.ToOnly.
            strSql.Append(ControlChars.NewLine).Append(" WHERE BDT502.USER_CD = ").Append(UtilString.ToSql(iedUserCd.Text))
            strSql.Append(ControlChars.NewLine).Append(" AND   BDT502.WORK_DT >= ").Append(UtilDate.ToSql(datStart, SqlDateMember.None))
            strSql.Append(ControlChars.NewLine).Append(" AND   BDT502.WORK_DT <= ").Append(UtilDate.ToSql(datEnd, SqlDateMember.ToOnly))
            ' Rows come back by date and then DETAIL_NO, the order in which P_fncInsertSql numbers
            ' them.
            strSql.Append(ControlChars.NewLine).Append(" ORDER BY BDT502.WORK_DT, BDT502.DETAIL_NO ")

            'DataSource設定前にDataSourceをNothingにしたところ、高速化に繋がった為追加
            'http://www.grapecity.com/japan/tec/faq/faq005940.htm
            eshSheet.DataSource = Nothing

            ' Records are written from row 0 into a grid first emptied to 0 rows. The date goes
            ' into Value and the other columns into Text.
            Using objReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)
                With objReader

                    Dim intIdx As Integer = -1
                    Do While .Read
                        intIdx += 1
                        '【終端】
                        If intIdx >= eshSheet.MaxRows Then
                            ' Example: the first record finds MaxRows at 0 and makes it 1, so
                            ' after n records the grid has exactly n rows before padding.
                            eshSheet.MaxRows += 1
                        End If

                        eshList(LIST_COL_NO.DAY, intIdx).Value = .Item("WORK_DT").ToString
                        eshList(LIST_COL_NO.TRANSPORT, intIdx).Text = .Item("TRANSPORT").ToString
                        eshList(LIST_COL_NO.TRANSPORT_NM, intIdx).Text = .Item("TRANSPORT_NM").ToString
                        eshList(LIST_COL_NO.DEPARTURE, intIdx).Text = .Item("DEPARTURE").ToString
                        eshList(LIST_COL_NO.DEPARTURE_NM, intIdx).Text = .Item("DEPARTURE_NM").ToString
                        eshList(LIST_COL_NO.ARRIVAL, intIdx).Text = .Item("ARRIVAL").ToString
                        eshList(LIST_COL_NO.ARRIVAL_NM, intIdx).Text = .Item("ARRIVAL_NM").ToString
                        eshList(LIST_COL_NO.PRICE, intIdx).Value = .Item("PRICE").ToString
                        eshList(LIST_COL_NO.MEMO, intIdx).Text = .Item("MEMO_VALUE").ToString
                        eshList(LIST_COL_NO.MEMO_NM, intIdx).Text = .Item("MEMO_NM").ToString
                    Loop
                End With
            End Using

            '行数を最低でも設定する
            If eshList.MaxRows < LIST_COL_NO.MAX_ROW Then eshList.MaxRows = LIST_COL_NO.MAX_ROW

            'カレントセル
            If eshList.MaxRows > 0 AndAlso eshList.MaxColumns > 0 Then
                ' After padding to at least 50 rows (20 records give 50 rows, 60 records keep 60),
                ' the cursor starts at the top-left cell.
                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 0)
                eshList.Focus()

            End If
            'バインド用値取得
            P_strNoTmp = eshList.ActiveCell.Text

            ' The loaded date is stored in the same string form idaDispDay_Validating builds, so
            ' the two comparisons match.
            If P_bytDispType = DISP_TYPE.MONTH Then
                P_datTmpDate = CType(New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1), String)
            Else
                P_datTmpDate = CType(New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, idaDispDay.Value.Day), String)

            End If
            P_strTmpUserCd = iedUserCd.Text
            'それぞれモジュール変数へ
            G_stcAtInfo.datDate = P_datTmpDate
            G_stcAtInfo.strUserCd = P_strTmpUserCd

            '再表示可能
            btnMst000.Enabled = P_bytDispType = DISP_TYPE.DAY
            ' P_blnRedisp re-enables Ctrl+V after each load. The dirty flag is reset last, after
            ' the cell writes above, which may have raised ValueChanged.
            P_blnRedisp = True
            P_blnEdit = True
            '更新フラグ初期化
            F_UpdateFlg = False

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>変更データ登録処理</summary> 
    ''' <returns></returns>
    ''' <remarks>データ登録処理を行う</remarks>
    Private Function P_fncInsertSql() As Boolean
        ' Replaces the loaded period for one user: deletes that user's BDT502 rows from P_dtStart
        ' to P_dtEnd, then inserts one row for each filled grid row. It runs inside the
        ' transaction opened by btnReg_Click.
        Try
            Dim intListIdx As Integer = 0
            Dim strSql As System.Text.StringBuilder
            Dim strUserCd As String = ""
            ' Month mode saves under the code in the box. Day mode, where the box is hidden, uses
            ' the code in G_stcAtInfo, which P_fncDisp set from the box at the last load.
            If P_bytDispType = DISP_TYPE.MONTH Then
                strUserCd = iedUserCd.Text
            Else
                strUserCd = G_stcAtInfo.strUserCd
            End If
            strSql = New System.Text.StringBuilder

            '削除
            strSql.Append("DELETE FROM BDT502 ")
            strSql.Append("WHERE USER_CD = ").Append(UtilString.ToSql(strUserCd))
            strSql.Append(" AND  WORK_DT >= ").Append(UtilDate.ToSql(P_dtStart, SqlDateMember.None))
            strSql.Append(" AND  WORK_DT <= ").Append(UtilDate.ToSql(P_dtEnd, SqlDateMember.None))

            ' The delete covers the whole loaded period, so rows removed from the grid also
            ' disappear from the table.
            G_objDbClient.ExecuteNonQuery(strSql.ToString)

            For intRow As Integer = 0 To eshList.MaxRows - 1

                ' Same filled-row test as btnReg_Click, which has already checked these rows.
                If eshList(LIST_COL_NO.DAY, intRow).Value Is Nothing = False OrElse _
                   eshList(LIST_COL_NO.TRANSPORT, intRow).Text.CompareTo(String.Empty) <> 0 OrElse _
                   eshList(LIST_COL_NO.DEPARTURE, intRow).Text.CompareTo(String.Empty) <> 0 OrElse _
                   eshList(LIST_COL_NO.ARRIVAL, intRow).Text.CompareTo(String.Empty) <> 0 OrElse _
                   eshList(LIST_COL_NO.PRICE, intRow).Value Is Nothing = False OrElse _
                   eshList(LIST_COL_NO.MEMO, intRow).Text.CompareTo(String.Empty) <> 0 Then

                    ' DETAIL_NO counts filled rows in grid order across the whole period and skips
                    ' empty ones: filled rows at indexes 0, 2 and 5 get 1, 2 and 3.
                    intListIdx += 1

                    strSql = New System.Text.StringBuilder

                    ''新規データを登録する場合
                    strSql.Append(" INSERT INTO BDT502 ")
                    strSql.Append(" ( ")
                    strSql.Append("     [WORK_DT] ")
                    strSql.Append("    ,[USER_CD] ")
                    strSql.Append("    ,[DETAIL_NO] ")
                    strSql.Append("    ,[UPDT_DT] ")
                    strSql.Append("    ,[UPDT_USER] ")
                    strSql.Append("    ,[ISRT_DT] ")
                    strSql.Append("    ,[ISRT_USER] ")
                    strSql.Append("    ,[TRANSPORT] ")
                    strSql.Append("    ,[DEPARTURE] ")
                    strSql.Append("    ,[ARRIVAL] ")
                    strSql.Append("    ,[PRICE] ")
                    strSql.Append("    ,[MEMO] ")
                    strSql.Append(" ) ")
                    strSql.Append(" VALUES ")
                    strSql.Append(" ( ")

                    ' Month mode saves each row's own date; day mode writes the picker's day for
                    ' every row.
                    If P_bytDispType = DISP_TYPE.MONTH Then
                        strSql.Append(ControlChars.Tab & ControlChars.Tab).Append(UtilDate.ToSql(eshList(LIST_COL_NO.DAY, intRow).Value, SqlDateMember.None))
                    Else
                        strSql.Append(ControlChars.Tab & ControlChars.Tab).Append(UtilDate.ToSql(CType(idaDispDay.Value, Date), SqlDateMember.None))
                    End If
                    strSql.Append("    ,").Append(UtilString.ToSql(strUserCd))
                    strSql.Append("    ,").Append(intListIdx)
                    ' Every save is a fresh insert, so the update and insert timestamps both come
                    ' from the database's NOW(), and both user columns hold the logged-in user.
                    strSql.Append("    ,NOW() ")
                    strSql.Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                    strSql.Append("    ,NOW() ")
                    strSql.Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                    strSql.Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.TRANSPORT, intRow).Text))
                    strSql.Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.DEPARTURE, intRow).Text))
                    strSql.Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.ARRIVAL, intRow).Text))
                    ' The price is converted with UtilNumber.ToLong before it is appended.
                    strSql.Append("    ,").Append(UtilNumber.ToLong(eshList(LIST_COL_NO.PRICE, intRow).Value))
                    strSql.Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.MEMO, intRow).Text))
                    strSql.Append(" ) ")

                    G_objDbClient.ExecuteNonQuery(strSql.ToString)

                End If

            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
