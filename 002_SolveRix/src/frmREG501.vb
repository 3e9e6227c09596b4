' Lets one user's attendance for one settlement period be viewed, edited and saved as a grid of
' days, with a color legend and a totals panel beside it. P_fncDisp clears the screen and checks
' the date and user; P_fncDispMonthList then reads the calendar days of the period, joined with
' their kind colors and any saved BDT501 record, and fills default hours on empty weekdays and
' attendance days. Cell edits go through eshList_ValueChanged, which recomputes work time from
' start, end and break, refreshes the pnlSum labels and raises F_UpdateFlg. P_blnEdit is held
' False during loading, so filling the grid does not count as an edit. The month buttons, the date
' and user changes, redisplay and close all ask before discarding edits while F_UpdateFlg is set,
' and P_datTmpDate and P_strTmpUserCd remember what is shown so a declined change can be reverted.
' Saving checks the rows, then inside one transaction deletes the period's BDT501 rows for the
' user and inserts one row per grid day.
Option Explicit On 

Imports System.Text
Imports TORVAVIK.Common.Utility
Imports SolveRix.modBaseFunction
Imports SolveRix.modBaseVariable
Imports SolveRix.modBaseConstant
Imports SolveRix.modBaseStructure

Public Class frmREG501

#Region "変数定義"
    '***********************************************************************
    '
    '   機能：勤怠表入力（リスト）を定義（ｸﾗｽ内局所定数）する
    '
    '***********************************************************************
    '列定義
    Private Enum LIST_COL_NO
        ''' <summary>
        ''' The order matters: the save check loops from START_TIME to WORK_TIME.
        ''' </summary>
        WORK_DT = 0
        ''' <summary>
        ''' Shows the day number and weekday, built from the same calendar date as WORK_DT.
        ''' P_fncSheetFormat disables this column, and double-clicking it opens frmREG502 for the
        ''' row.
        ''' </summary>
        DAY = 1
        START_TIME = 2
        END_TIME = 3
        BREAK_TIME = 4
        WORK_TIME = 5
        ''' <summary>
        ''' Overtime and midnight hours are read from RESERVE_TIME1 and RESERVE_TIME2, saved back to
        ''' them, and totalled into lblReserveTime1 and lblReserveTime2.
        ''' </summary>
        OVERTIME = 6
        MIDNIGHT = 7
        ''' <summary>
        ''' Holds the kind code as text. Loading fills it from BDT501 and selects the WORK_KIND_NM
        ''' combo by it, and btnMst000_Click uses it to carry each row's selection across a combo
        ''' rebuild. Saving reads the combo value instead.
        ''' </summary>
        WORK_KIND_CD = 8
        WORK_KIND_NM = 9
        MEMO = 10

    End Enum

    '行定義
    Private Enum LIST_ROW_NO
        ''' <summary>
        ''' Only WORK_SHIFT1, value 0, is used here: it is the header row index the save checks use
        ''' when they read a column caption for their messages.
        ''' </summary>
        WORK_SHIFT1 = 0
        WORK_START1 = 1
        WORK_END1 = 2
        WORK_SHIFT2 = 3
        WORK_START2 = 4
        WORK_END2 = 5

    End Enum

    '***********************************************************************
    '
    '   機能：休日種別を定義（ｸﾗｽ内局所定数）する
    '
    '***********************************************************************
    Public Enum KIND_ID
        ''' <summary>
        ''' Compared with BMT012.KIND_ID as integers. When a day has no saved record, only WEEKDAY
        ''' and ATTENDANCE days get the default hours from BMT011.
        ''' </summary>
        WEEKDAY = 0             '平日
        PUBLIC_HOLIDAY = 1      '祝祭日
        BUISINESS_HOLIDAY = 2   '会社休日
        ATTENDANCE = 3          '勤務
        OTHER_HOLIDAY = 4       'その他休業
    End Enum

    '***********************************************************************
    '
    '   機能：勤務時間帯を定義（ｸﾗｽ内局所構造体）する
    '
    '***********************************************************************
    Private Structure WorkHour
        ''' <summary>
        ''' Filled by P_fncGetWorkHour. Start and end come as text from AM_FROM and PM_TO; break and
        ''' work are decimal hours, e.g. 1 and 8.
        ''' </summary>
        Dim strStartTime As String
        Dim strEndTime As String
        Dim dblBreakTime As Double
        Dim dblWorkTime As Double

        Friend Sub clear()
            Me.strStartTime = ""
            Me.strEndTime = ""
            Me.dblBreakTime = 0
            Me.dblWorkTime = 0

        End Sub
    End Structure

    '臨時変数
    Private P_datTmpDate As String = ""
    Private P_strTmpUserCd As String = ""
    ''' <summary>
    ''' Period bounds of the rows last loaded. P_fncInsert deletes exactly this range, so a save
    ''' follows what is on screen rather than the current date box.
    ''' </summary>
    Private P_dtStart As Date   '対象月開始日付
    Private P_dtEnd As Date     '対象月終了日付

#End Region

#Region "イベント処理"

    '*************************************************************************************
    ' 機能: フォームクローズ処理
    ' 
    ' 戻り: なし
    '
	' 機能説明: ユーザーがフォームを閉じようとしている時発生
    '
	' 備考:  なし(フォームイベント）
    '
    '*************************************************************************************
    Private Sub frmREG501_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors while disposing are reported in a message box and are not rethrown.
        Try
            MyBase.Dispose()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '*************************************************************************************
    ' 機能: フォームクロージング処理
    ' 
    ' 戻り: なし
    '
	' 機能説明: フォームの閉じる処理を行う前に発生
    '
	' 備考: なし(フォームイベント)
    '
    '*************************************************************************************
    Private Sub frmREG501_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' While edits are unsaved the user is asked first. DefaultButton2 makes No the
            ' default, and any answer but Yes cancels the close and keeps the edits.
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                              My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    e.Cancel = True

                End If
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)


        End Try

    End Sub

    '*************************************************************************************
    ' 機能: froLoadイベント
    ' 
    ' 戻り: なし
    '
	' 機能説明: フォームをロードした時発生
    '
	' 備考:  なし(フォームイベント）
    '
    '*************************************************************************************
    Private Sub frmREG501_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Redraw is off while the screen is built and is turned back on in Finally, even when a
        ' step throws.
        Try

            'イベント抑止
            eshList.Redraw = False

            '**画面構成の設定**
            'Clearコントロール
            G_fncClearControl(Me)

            '開始日付設定
            G_fncSetInputManConfig(idaDispDay, 1)

            'ユーザーコードコントロール設定
            If G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Trial Then

                ' In trial mode the lookup button is hidden, the label is shown instead, and
                ' iedUserCd gets setting 2. Otherwise the button is shown and iedUserCd gets
                ' setting 1.
                Me.btnUserCd.Visible = False
                Me.lblUserCd.Visible = True
                G_fncSetInputManConfig(iedUserCd, 2)

            Else
                Me.btnUserCd.Visible = True
                Me.lblUserCd.Visible = False
                G_fncSetInputManConfig(iedUserCd, 1)

            End If

            '**データの抽出**
            '開始日付
            idaDispDay.Value = G_fncGetSettleDt(G_stcAtInfo.datDate, 4)
            ' The value from G_fncGetSettleDt is moved to day 1 of its month, e.g. day 17 becomes
            ' day 1 of the same month. Every later step expects the date in this form.
            idaDispDay.Value = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)

            'ユーザーコード
            iedUserCd.Text = G_stcAtInfo.strUserCd

            'ユーザー名
            lblUserNm.Text = G_fncGetMasterName(MASTER_NO.USER, G_stcAtInfo.strUserCd)

            ' Order matters here. The legend and summary labels must exist before P_fncDisp,
            ' because the total routines find their labels in pnlSum by name. The sheet columns
            ' and editors must also be set before any rows are filled.
            P_fncCreateNote(pnlNote)
            P_fncCreateWorkKind(pnlSum)
            P_fncSheetFormat(eshList)

            P_fncDisp(eshList)

            '値の保持
            P_datTmpDate = G_stcAtInfo.datDate
            ' P_fncDisp already stores these after a successful display. If its required checks
            ' stop it early, this still records the starting month and user, so the Validating
            ' handlers have a baseline to compare against.
            P_strTmpUserCd = G_stcAtInfo.strUserCd

        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally

            eshList.Redraw = True
        End Try

    End Sub

    '*************************************************************************************
    ' 機能: キーダウンイベント
    ' 
    ' 戻り: なし
    '
	' 機能説明: キーを押下した時に発生
    '
	' 備考:  なし(フォームイベント）
    '
    '*************************************************************************************
    Private Sub frmREG501_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+F moves focus to the search box of the MDI parent. The cast requires the parent
            ' to be frmREG500, and any failure is shown in a plain MsgBox.
            If e.Control = True AndAlso e.KeyCode = Keys.F Then
                CType(Me.MdiParent, frmREG500).txtSearch.Focus()

            End If

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                  "内容：" & ex.Message, _
                  MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '*************************************************************************************
    ' 機能: リスト編集ボタンクリック
    ' 
    ' 戻り: なし
    '
    ' 機能説明: 勤怠種別列のヘッダコントロールを編集する（MST015）
    '
    ' 備考:  なし
    '
    '*************************************************************************************
    Private Sub btnMst000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMst000.Click
        Try
            ' Needs at least one row and an active cell; otherwise the click does nothing.
            If eshList.MaxRows > 0 AndAlso Not eshList.ActiveCell Is Nothing Then
                Dim Position As GrapeCity.Win.ElTabelle.Position = eshList.ActivePosition
                Dim intCol As Integer = Position.Column

                '勤怠種別
                If intCol = LIST_COL_NO.WORK_KIND_NM Then
                    ' Only the work kind name column is handled. On any other column the click
                    ' ends with just the reset in Finally.
                    Using frmObj As New frmMST015_01

                        With frmObj
                            ' The column Tag carries the kind code and header cell 0 carries the
                            ' caption. Both go to frmMST015_01.F_fncShow with 2 and 20, and both
                            ' are written back to the column after the dialog.
                            Dim strKindCd As String = eshList.Columns(intCol).Tag
                            Dim strCaption As String = eshList.ColumnHeaders(intCol, 0).Value
                            .F_fncShow(strKindCd, strCaption, 2, 20)
                            eshList.ColumnHeaders(intCol, 0).Value = strCaption
                            eshList.Columns(intCol).Tag = strKindCd
                        End With

                    End Using

                    ' The dialog is already disposed when the grid work starts. The cursor and
                    ' redraw set here are restored in Finally.
                    Me.Cursor = Cursors.WaitCursor
                    eshList.Redraw = False

                    ' Each row's current selection is copied as a code into WORK_KIND_CD before
                    ' the combo editor is replaced. The new editor is built from a fresh item
                    ' list, so the selections have to be saved first and put back afterwards.
                    For i As Integer = 0 To eshList.MaxRows - 1
                        eshList(LIST_COL_NO.WORK_KIND_CD, i).Value = eshList.GetSupComboValue(intCol, i)

                    Next

                    ' Uses the same item source and key as P_fncSheetFormat, so the rebuilt combo
                    ' matches the one created at load.
                    eshList.SetSuperiorComboEditor(LIST_COL_NO.WORK_KIND_NM, G_fncGetComboItem(15, "BDT501.WORK_KIND_CD", 1, True), "BDT501.WORK_KIND_CD", False, ImeMode.Disable)

                    ' Restores each row's selection from the code saved in WORK_KIND_CD just
                    ' before the editor was replaced.
                    For i As Integer = 0 To eshList.MaxRows - 1
                        eshList.SetSupComboValue(LIST_COL_NO.WORK_KIND_NM, i, eshList(LIST_COL_NO.WORK_KIND_CD, i).Text)
                    Next

                    ' The summary panel is rebuilt because the kind list may differ after editing.
                    ' The new labels all start at 0, so every total is recomputed right after.
                    P_fncCreateWorkKind(pnlSum)

                    '合計設定
                    P_fncSetSum(eshList, LIST_COL_NO.START_TIME, "lblWorkDay", True)
                    P_fncSetSum(eshList, LIST_COL_NO.WORK_TIME, "lblWorkTime")
                    P_fncSetSum(eshList, LIST_COL_NO.OVERTIME, "lblReserveTime1")
                    P_fncSetSum(eshList, LIST_COL_NO.MIDNIGHT, "lblReserveTime2")
                    P_fncSetWorkKindSum(eshList)

                End If

            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                  "内容：" & ex.Message, _
                  MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            ' Runs on every path, including clicks that changed nothing, so the grid is redrawn
            ' and the cursor restored.
            eshList.Redraw = True
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    '*************************************************************************************
    ' 機能: 勤怠表ボタンクリック
    ' 
    ' 戻り: なし
    '
	' 機能説明: リスト勤怠表を選択した時発生
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub btnREG502_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREG502.Click
        Try
            If eshList.MaxRows > 0 AndAlso Not eshList.ActiveCell Is Nothing Then
                ' P_fncShowREG502 rethrows its errors, and they are shown by the handler below.
                P_fncShowREG502()

            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            eshList.Redraw = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    '*************************************************************************************
    ' 機能: 閉じるボタンクリック
    ' 
    ' 戻り: なし
    '
	' 機能説明: 閉じるボタンを選択した時発生
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub btnMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu.Click
        Try
            ' Close raises FormClosing, which asks about unsaved edits and can cancel the close.
            Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    '*************************************************************************************
    ' 機能: 再表示ボタン押下処理
    ' 
    ' 戻り: なし
    '
    '
    ' 機能説明:  画面右上にある再表示ボタンを押した時発生
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub btnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisplay.Click

        Try

            ' Declining keeps the screen as it is. Accepting lets P_fncDisp clear and reload the
            ' grid, which discards the edits.
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                               My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Exit Sub

                End If
            End If

            P_fncDisp(eshList)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

    '*************************************************************************************
    ' 機能: 登録ボタンクリック処理
    ' 
    ' 戻り: なし
    '
	' 機能説明: 登録ボタンクリック時発生する
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Friend Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click

        ' Holds the recomputed work time for the row being checked in the time loop.
        Dim dblConfWorkTime As Double = 0
        Try

            '日付チェック
            If G_fncNeedCheck(idaDispDay, "日付", True, Nothing, Nothing, False, False) = False Then Exit Try

            '担当者チェック
            If G_fncNeedCheck(iedUserCd, "担当者", True, Nothing, Nothing, False, False) = False Then Exit Try

            'カレンダーの内容がない場合
            If eshList.MaxRows = 0 Then
                ' Without calendar rows there is nothing to save. Exit Try leaves through Finally
                ' without writing anything.
                G_fncMsgBox("カレンダー情報が存在しません。" & vbCrLf & _
                            "会社休日マスタメンテナンスを登録してください。", _
                            MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Try
            End If

            '入力形式チェック
            For bytCnt1 As Integer = 0 To eshList.MaxRows - 1
                '行によって、未入力列があるかをチェック
                If IsNothing(eshList(LIST_COL_NO.START_TIME, bytCnt1).Value) = False OrElse _
                   IsNothing(eshList(LIST_COL_NO.END_TIME, bytCnt1).Value) = False OrElse _
                    IsNothing(eshList(LIST_COL_NO.BREAK_TIME, bytCnt1).Value) = False OrElse _
                    IsNothing(eshList(LIST_COL_NO.WORK_TIME, bytCnt1).Value) = False OrElse _
                    IsNothing(eshList(LIST_COL_NO.OVERTIME, bytCnt1).Value) = False OrElse _
                    IsNothing(eshList(LIST_COL_NO.MIDNIGHT, bytCnt1).Value) = False Then
                    'いずれかのセルに値が入力されていた場合
                    '出社時間から実勤までの列をチェックする
                    For bytCnt2 As Integer = LIST_COL_NO.START_TIME To LIST_COL_NO.WORK_TIME
                        ' A row with any of the six time columns filled must have all four columns
                        ' from START_TIME to WORK_TIME; overtime and midnight stay optional. The
                        ' first empty cell is named by its header caption, becomes the active
                        ' cell, and the save stops.
                        If eshList(bytCnt2, bytCnt1).Value Is Nothing Then
                            eshList.Redraw = True
                            '必要項目が未入力のエラーメッセージ表示
                            G_fncMsgBox(eshList.ColumnHeaders(bytCnt2, LIST_ROW_NO.WORK_SHIFT1).Value & "を入力してください。", _
                                        MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(bytCnt2, bytCnt1)
                            eshList.Focus()
                            Exit Try
                        End If
                    Next
                End If

            Next
 
            '時間チェック
            For bytCnt1 As Integer = 0 To eshList.MaxRows - 1
                '実勤計算と異なる場合
                If Not IsNothing(eshList(LIST_COL_NO.WORK_TIME, bytCnt1).Value) Then
                    ' The expected work time is recomputed from the row's start and end text and
                    ' its break. Val turns an empty break into 0, and a start or end that does not
                    ' parse gives 0.
                    dblConfWorkTime = Me.P_fncGetWorkTime(eshList(LIST_COL_NO.START_TIME, bytCnt1).Text, eshList(LIST_COL_NO.END_TIME, bytCnt1).Text, Val(eshList(LIST_COL_NO.BREAK_TIME, bytCnt1).Value))
                    ' P_fncGetWorkTime has already rounded with the same setting, so this second
                    ' pass leaves an already rounded value as it is.
                    dblConfWorkTime = Me.P_fncSetTimeRound(dblConfWorkTime, G_stcAtInfo.bytTimeRound)
                    ' A mismatch only warns. No focuses the work time cell and stops the save; Yes
                    ' keeps the typed value and goes on to the next checks. E.g. 09:00 to 18:00
                    ' with break 1 computes 8, so an entered 7.5 prompts.
                    If eshList(LIST_COL_NO.WORK_TIME, bytCnt1).Value <> dblConfWorkTime Then
                        If G_fncMsgBox(eshList(LIST_COL_NO.DAY, bytCnt1).Text & "の" & eshList.ColumnHeaders(LIST_COL_NO.WORK_TIME, LIST_ROW_NO.WORK_SHIFT1).Value & "が計算と異なります。" & _
                                        "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                            eshList.Redraw = True
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.WORK_TIME, bytCnt1)
                            eshList.Focus()
                            Exit Try

                        End If
                    End If

                End If
                '残業時間が勤務時間より多い場合
                If eshList(LIST_COL_NO.OVERTIME, bytCnt1).Value > eshList(LIST_COL_NO.WORK_TIME, bytCnt1).Value Then
                    ' Overtime above work time is a warning, not a block. Only answering No stops
                    ' the save, with focus on the overtime cell.
                    If G_fncMsgBox(eshList(LIST_COL_NO.DAY, bytCnt1).Text & "の" & eshList.ColumnHeaders(LIST_COL_NO.OVERTIME, LIST_ROW_NO.WORK_SHIFT1).Value & "が" & eshList.ColumnHeaders(LIST_COL_NO.WORK_TIME, LIST_ROW_NO.WORK_SHIFT1).Value & "を超えています。" & _
                       "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                        eshList.Redraw = True
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.OVERTIME, bytCnt1)
                        eshList.Focus()
                        Exit Try

                    End If
                End If
                '深夜時間が勤務時間より多い場合
                If eshList(LIST_COL_NO.MIDNIGHT, bytCnt1).Value > eshList(LIST_COL_NO.WORK_TIME, bytCnt1).Value Then
                    ' The midnight check works like the overtime one and builds its message from
                    ' the same day text and captions.
                    If G_fncMsgBox(eshList(LIST_COL_NO.DAY, bytCnt1).Text & "の" & eshList.ColumnHeaders(LIST_COL_NO.MIDNIGHT, LIST_ROW_NO.WORK_SHIFT1).Value & "が" & eshList.ColumnHeaders(LIST_COL_NO.WORK_TIME, LIST_ROW_NO.WORK_SHIFT1).Value & "を超えています。" & _
                       "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                        eshList.Redraw = True
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.MIDNIGHT, bytCnt1)
                        eshList.Focus()
                        Exit Try

                    End If
                End If
            Next

            ' Final confirmation. Exit Sub still passes through Finally, and the grid and
            ' F_UpdateFlg are left unchanged.
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) _
                                   <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            '登録
            G_objDbClient.BeginTransaction()

            ' The inner handler rolls back on any failure and rethrows. The outer handler then
            ' shows the error, and the refresh at the end is skipped, so the unsaved edits stay on
            ' screen.
            Try

                '登録、更新
                If P_fncInsert(eshList) = False Then
                    ' P_fncInsert returns True or throws. A False return is turned into an
                    ' exception so that it also rolls back.
                    Throw New ApplicationException("更新エラー")

                End If

                ' Commit comes before the success message, so the message is shown only after the
                ' data is stored.
                G_objDbClient.Commit()

                G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

            Catch ex As Exception
                G_objDbClient.Rollback()
                Throw

            End Try

            ' Reloads what was just saved; P_fncDisp also clears F_UpdateFlg.
            P_fncDisp(eshList)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    '*************************************************************************************
    ' 機能: 前月、翌月ボタン押下処理
    ' 
    ' 戻り: なし
    '
    '
    ' 機能説明:  前月、翌月ボタンを押した時発生
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub btnMonth_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnRevMonth.Click, btnForwardMonth.Click
        Try

            ' Unsaved edits are confirmed before the month changes. Declining leaves both the date
            ' and the grid as they are.
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                               My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Exit Sub

                End If
            End If


            ' Parsed as (Value Is Nothing) = False, so this branch runs only when a date is
            ' present.
            If idaDispDay.Value Is Nothing = False Then

                ' sender.name() is late bound and tells the two buttons apart by control name.
                Select Case sender.name()
                    Case btnRevMonth.Name
                        ' E.g. day 1 of a month becomes day 1 of the previous month. The forward
                        ' button adds one month in the same way.
                        idaDispDay.Value = idaDispDay.Value.AddMonths(-1)

                    Case btnForwardMonth.Name
                        idaDispDay.Value = idaDispDay.Value.AddMonths(1)

                End Select

                ' AddMonths keeps the day when it fits, so the value is reset to day 1 to keep the
                ' month-start form.
                idaDispDay.Value = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)

                P_fncDisp(eshList)

            Else
                ' With no date the month cannot move, so the user is asked for one and focus goes
                ' to the date box.
                G_fncMsgBox("日付を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                idaDispDay.Focus()

            End If


        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

    '*************************************************************************************
    ' 機能: 日付validateイベント処理
    ' 
    ' 戻り: なし
    '
	' 機能説明: 日付コントロールのValidateイベント発生時に一度発生する
    '
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub idaDispDay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles idaDispDay.Validating
        ' A String, not a Date: the new month start is kept in string form so it can be compared
        ' with P_datTmpDate, which is built the same way.
        Dim datDay As String = ""

        Try

            ' Any entered day is moved to day 1, e.g. day 23 becomes day 1 of that month. When the
            ' box is empty, datDay stays empty and matches an empty P_datTmpDate.
            If idaDispDay.Value Is Nothing = False Then
                datDay = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)   '1日を設定
                idaDispDay.Value = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)
            End If

            '値の変更がない場合
            If P_datTmpDate = datDay Then Exit Sub

            ' Declining restores the previously displayed month from P_datTmpDate and leaves the
            ' grid unchanged.
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                               My.Application.Info.Title) <> MsgBoxResult.Yes Then

                    idaDispDay.Value = P_datTmpDate
                    Exit Sub

                End If
            End If

            '空の場合
            If idaDispDay.Value Is Nothing = True Then

                '消去
                Me.P_fncClear()

                '値の保持
                P_datTmpDate = ""

            Else
                ' A changed, non-empty date reloads the grid. The empty case above clears the
                ' screen instead.
                P_fncDisp(eshList)
            End If


        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

    '*************************************************************************************
    ' 機能: ユーザーコードボタンクリック処理
    ' 
    ' 戻り: なし
    '
	' 機能説明: ユーザーコードボタンクリック時に発生
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub btnUserCd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUserCd.Click
        ' Result of the user lookup dialog; its fields are read only when blnReturn is True.
        Dim strRtn As frmLST000.Lst000_Return

        Try

            ' Asked before the dialog opens, so declining means the lookup never appears.
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                               My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Exit Sub

                End If
            End If


            ' The lookup dialog is disposed at End Using, after its result has been copied into
            ' strRtn.
            Using frmObj As New frmLST000

                With frmObj
                    strRtn = .F_fncShow(MASTER_NO.USER, "", "", "", False)
                End With

            End Using

            ' A cancelled lookup leaves the code, the name and the grid untouched.
            If strRtn.blnReturn = True Then
                iedUserCd.Text = strRtn.strCode
                lblUserNm.Text = strRtn.strName

                ' An empty code from the lookup clears the grid and resets P_strTmpUserCd. A later
                ' Validating with empty text then sees no change.
                If iedUserCd.Text <> "" Then
                    P_fncDisp(eshList)

                Else
                    '消去
                    Me.P_fncClear()

                    '値の保持
                    P_strTmpUserCd = ""

                End If


            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    '*************************************************************************************
    ' 機能: ユーザーコードvalidateイベント処理
    ' 
    ' 戻り: なし
    '
	' 機能説明: ユーザーコードコントロールのValidateイベント発生時に一度発生する
    '
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub iedUserCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedUserCd.Validating
        Try

            'コードの変更がない場合
            If P_strTmpUserCd = iedUserCd.Text Then Exit Sub

            ' Reached only when the code differs from the one last displayed. Declining puts the
            ' old code back and stops.
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                               My.Application.Info.Title) <> MsgBoxResult.Yes Then

                    iedUserCd.Text = P_strTmpUserCd
                    Exit Sub

                End If
            End If

            ' G_fncCodeToName resolves the typed code into the name label before the grid is
            ' reloaded.
            lblUserNm.Text = G_fncCodeToName(MASTER_NO.USER, iedUserCd, btnUserCd.Text, "")

            ' Same split as the lookup button: a code reloads the grid, and an empty box clears
            ' the grid and the stored code.
            If iedUserCd.Text <> "" Then
                P_fncDisp(eshList)

            Else
                '消去
                Me.P_fncClear()

                '値の保持
                P_strTmpUserCd = ""

            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    '*************************************************************************************
    ' 機能: cell double click event
    ' 
    ' 戻り: なし
    '
	' 機能説明: セルをダブルクリック時に発生
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        Try
            ' Only the DAY column opens the detail form. P_fncShowREG502 takes the row from the
            ' active position, not from e.Row.
            Dim intCol As Integer = e.Column
            Dim intRow As Integer = e.Row

            '日付列以外の時
            If intCol <> LIST_COL_NO.DAY Then Exit Sub

            P_fncShowREG502()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    '*************************************************************************************
    ' 機能: cell entered event
    ' 
    ' 戻り: なし
    '
	' 機能説明: フォーカスがセルに入った時に発生する
    '
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub eshList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles eshList.EnteredCell
        ' On entering each cell, its Text concatenated with its Value is kept in P_strNoTmp.
        Try

            'おきかわり前の値を保持
            P_strNoTmp = eshList.ActiveCell.Text & eshList.ActiveCell.Value

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
           "内容：" & ex.Message, _
            MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '*************************************************************************************
    ' 機能: セルリーブ
    ' 
    ' 戻り: なし
    '
	' 機能説明: 別のセルに移動する時に発生
    '
    '
	' 備考:  なし
    '
    '*************************************************************************************
    Private Sub eshList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell
        Try

            ' btnMst000 is enabled only when the new position is in the work kind name column, the
            ' one column its click handler acts on.
            If e.NewPosition.Column = LIST_COL_NO.WORK_KIND_NM Then
                btnMst000.Enabled = True

            Else
                btnMst000.Enabled = False

            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    '*************************************************************************************
    ' 機能: リスト値変更処理
    ' 
    ' 戻り: なし
    '
    ' 機能説明: リストの値を変更時（or画面表示時）変更しようとした時に発生する
    '
    '
    ' 備考:  なし
    '
    '*************************************************************************************
    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        Dim intRow, intCol As Integer
        Dim dblWorkTime As Double = 0
        Try
            ' P_blnEdit is False while P_fncDisp fills the grid. Loaded values are therefore not
            ' recomputed, not totalled per cell, and do not set F_UpdateFlg.
            If P_blnEdit = False Then Exit Sub

            intRow = e.Position.Row
            intCol = e.Position.Column

            Select Case intCol
                ' Changing start, end or break recomputes work time only when both start and end
                ' hold values. E.g. 09:00, 18:00 and break 1 give (1080 - 540) / 60 - 1 = 8. If
                ' either time is empty, work time is emptied.
                Case LIST_COL_NO.START_TIME, LIST_COL_NO.END_TIME, LIST_COL_NO.BREAK_TIME
                    '勤怠時間が入力されている場合
                    If IsNothing(eshList(LIST_COL_NO.START_TIME, intRow).Value) = False AndAlso _
                       IsNothing(eshList(LIST_COL_NO.END_TIME, intRow).Value) = False Then
                        '開始終了両方に入力があれば、計算を行う
                        '勤務時間を計算
                        dblWorkTime = Me.P_fncGetWorkTime(eshList(LIST_COL_NO.START_TIME, intRow).Text, eshList(LIST_COL_NO.END_TIME, intRow).Text, _
                                                             Val(eshList(LIST_COL_NO.BREAK_TIME, intRow).Value))
                        '丸め処理をする
                        dblWorkTime = Me.P_fncSetTimeRound(dblWorkTime, G_stcAtInfo.bytTimeRound)
                        eshList(LIST_COL_NO.WORK_TIME, intRow).Value = dblWorkTime

                    Else
                        eshList(LIST_COL_NO.WORK_TIME, intRow).Value = Nothing     ' 空白の場合勤務時間も空白にする

                    End If

            End Select

            '見出し合計
            Select Case intCol
                ' Totals are refreshed only for the column that changed. The day count counts
                ' non-empty START_TIME cells, but it is refreshed under the WORK_TIME case, not
                ' when START_TIME itself changes.
                Case LIST_COL_NO.WORK_TIME
                    P_fncSetSum(eshList, LIST_COL_NO.WORK_TIME, "lblWorkTime")
                    P_fncSetSum(eshList, LIST_COL_NO.START_TIME, "lblWorkDay", True)

                Case LIST_COL_NO.OVERTIME
                    P_fncSetSum(eshList, LIST_COL_NO.OVERTIME, "lblReserveTime1")

                Case LIST_COL_NO.MIDNIGHT
                    P_fncSetSum(eshList, LIST_COL_NO.MIDNIGHT, "lblReserveTime2")

                ' Kind counts are recomputed from every row's combo value whenever a kind name
                ' changes.
                Case LIST_COL_NO.WORK_KIND_NM
                    P_fncSetWorkKindSum(eshList)

            End Select

            ' Any edit after loading, memo text included, marks the form as unsaved.
            F_UpdateFlg = True
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
               "内容：" & ex.Message, _
               MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

    '*************************************************************************************
    ' 機能: セル状態変更通知
    ' 
    ' 戻り: なし
    '
    ' 機能説明: 一部セルの状態を変更する
    '
    ' 備考:  なし
    '
    '*************************************************************************************
    Private Sub eshList_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles eshList.CellNotify

        Dim intRow As Integer = e.Position.Row
        Dim intCol As Integer = e.Position.Column

        Try

            Select Case e.Name
                ' CellEnable notifications are received, but nothing is done for them.
                Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellEnable

                ' When a cell's editor changes, its back and fore colors are copied from the
                ' START_TIME cell of the same row. That cell carries the row colors set in
                ' P_fncDispMonthList.
                Case GrapeCity.Win.ElTabelle.CellNotifyEvents.ChangeEditor
                    '列が変更されるとき、背景色やテキストの色を元に戻す
                    eshList.Redraw = False
                    eshList(intCol, intRow).BackColor = eshList(LIST_COL_NO.START_TIME, intRow).BackColor
                    eshList(intCol, intRow).ForeColor = eshList(LIST_COL_NO.START_TIME, intRow).ForeColor

            End Select

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                      "内容：" & ex.Message, _
                       MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            eshList.Redraw = True

        End Try

    End Sub

#End Region

#Region "メソッド"

    '***********************************************************************
    ' 機能: クリア処理
    '
    ' 戻り: True or False
    '
    ' 機能説明: 画面上に配置されているコントロールをクリアする
    '
    ' 備考:  日付と背景のコントロールはクリアしない
    '
    '***********************************************************************
    Private Function P_fncClear() As Boolean
        Dim ctlControl As System.Windows.Forms.Control

        Try
            ' Clears the period text, the rows and the totals, but not the date or user code, so
            ' the entered selection stays for the next display.
            lblPeriod.Text = ""

            'リストのデータをクリア
            eshList.MaxRows = 0

            'サム項目は０を戻す
            G_fncClearControl(pnlSum)
            ' G_fncClearControl empties pnlSum first. The labels that P_fncAddPnlControl tagged
            ' SUM are then set back to 0.
            For Each ctlControl In pnlSum.Controls
                If ctlControl.Tag = "SUM" Then
                    ctlControl.Text = "0"

                End If
            Next

            '更新フラグ
            F_UpdateFlg = False

            ' Returns True. Errors are rethrown to the calling event handler, which shows them.
            Return True

        Catch ex As Exception
            Throw

        End Try
    End Function

    '***********************************************************************
    ' 機能: シートのフォーマット定義を行う
    '
    ' パラメタ:
    '
    ' 戻り: True or False
    '
    ' 機能説明: シートにセルの情報を設定する
    '
    '***********************************************************************
    Private Function P_fncSheetFormat(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        Dim objColor As Color

        Try

            ' Enter is mapped to the LastFromCell command. These settings go straight to eshList,
            ' the same sheet that Load passes in as eshSheet.
            eshList.ShortCuts.Add(Keys.Return, New Integer() {GrapeCity.Win.ElTabelle.Command.LastFromCell})

            eshList.MouseWheelAction = GrapeCity.Win.ElTabelle.MouseWheelAction.Scroll
            eshList.AllowClipboard = True
            eshList.ClipMode = GrapeCity.Win.ElTabelle.DataTransferMode.OneCell

            '列の数
            eshSheet.MaxColumns = 11
            ' The 11 columns must match LIST_COL_NO 0 to 10.
            eshSheet.MaxRows = 0

            '列のフォーマット
            eshSheet.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)

            '見出し行表示
            eshSheet.RowHeaders.Visible = False

            '最終列を伸縮する
            eshSheet.AutoExtendLastColumn = True

            '入力モード解除時テキスト反転
            eshSheet.HighlightEditText = True

            '列幅変更可
            eshSheet.ColumnHeaders.AllowResize = True

            ' 見出し項目のフォーマット
            eshSheet.ColumnHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)

            '表示項目
            eshSheet.SetColumn(LIST_COL_NO.WORK_DT, "日付", 66, objColor, True)
            ' WORK_DT and DAY share the caption 日付. WORK_DT and WORK_KIND_CD are set up with extra
            ' color and flag arguments that the other columns omit.
            eshSheet.SetColumn(LIST_COL_NO.DAY, "日付", 66)
            eshSheet.SetColumn(LIST_COL_NO.START_TIME, "出社時間", 60)
            eshSheet.SetColumn(LIST_COL_NO.END_TIME, "退社時間", 60)
            eshSheet.SetColumn(LIST_COL_NO.BREAK_TIME, "休憩", 40)
            eshSheet.SetColumn(LIST_COL_NO.WORK_TIME, "実勤", 40)
            eshSheet.SetColumn(LIST_COL_NO.OVERTIME, "残業", 40)
            eshSheet.SetColumn(LIST_COL_NO.MIDNIGHT, "深夜", 40)
            eshSheet.SetColumn(LIST_COL_NO.WORK_KIND_CD, "勤怠種別コード", 100, objColor, True)
            eshSheet.SetColumn(LIST_COL_NO.WORK_KIND_NM, "勤怠種別", 100)
            eshSheet.SetColumn(LIST_COL_NO.MEMO, "備考", 100)

            '入力形式
            eshSheet.SetTimeOnlyDateEditor(LIST_COL_NO.START_TIME, GrapeCity.Win.ElTabelle.Editors.Visibility.NotShown)
            ' Start and end use time-only date editors. P_fncDispMonthList later reads each row's
            ' editor back as a DateEditor to set its literal color, so the editor type here must
            ' stay DateEditor.
            eshSheet.SetTimeOnlyDateEditor(LIST_COL_NO.END_TIME, GrapeCity.Win.ElTabelle.Editors.Visibility.NotShown)
            eshList.Columns(LIST_COL_NO.START_TIME).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center
            eshList.Columns(LIST_COL_NO.END_TIME).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center

            ' The four hour columns share one numeric editor setup, and P_fncSetSum adds their
            ' cell Values directly.
            eshSheet.SetNumberEditor(LIST_COL_NO.BREAK_TIME, 5, 2, 0.0, 24)
            eshSheet.SetNumberEditor(LIST_COL_NO.WORK_TIME, 5, 2, 0.0, 24)
            eshSheet.SetNumberEditor(LIST_COL_NO.OVERTIME, 5, 2, 0.0, 24)
            eshSheet.SetNumberEditor(LIST_COL_NO.MIDNIGHT, 5, 2, 0.0, 24)
            eshSheet.SetTextEditor(LIST_COL_NO.MEMO, 100, ImeMode.Hiragana, False)

            ' Same item source and key as the rebuild in btnMst000_Click; changing one means
            ' changing the other.
            eshSheet.SetSuperiorComboEditor(LIST_COL_NO.WORK_KIND_NM, G_fncGetComboItem(15, "BDT501.WORK_KIND_CD", 1, True), "BDT501.WORK_KIND_CD", False, ImeMode.Disable)

            ' The day text is display only, but double-clicking it still opens frmREG502 for the
            ' row.
            eshSheet.Columns(LIST_COL_NO.DAY).Enabled = False '勤怠日を入力させない。

        Catch ex As Exception
            Throw
        End Try
    End Function

    '***********************************************************************
    ' 機能: 画面右側の合計欄を作成する処理
    '
    ' 戻り: True or False
    '
    ' 機能説明: 画面右側の合計欄を作成する
    '
    '***********************************************************************

    Private Function P_fncCreateWorkKind(ByRef obj As Panel) As Boolean

        Dim intX As Integer = 0
        Dim intY As Integer = 0
        Dim intCnt As Integer = 0
        Try
            ' Existing labels are released with their fonts and removed, so that rebuilding after a
            ' list edit does not duplicate them.
            For Each ctl As Control In obj.Controls.Cast(Of Control).ToArray()
                ctl.Dispose()
                ctl.Font.Dispose()
            Next
            obj.Controls.Clear()
            ' Four fixed rows come first, at y 12, 40, 68 and 96, 28 pixels apart. One row per
            ' active kind follows from y 124, e.g. the third kind lands at 124 + 2 * 28 = 180.
            intX = 12 '左余白
            Me.P_fncAddPnlControl(obj, intX, 12, "出勤日数", "lblWorkDay")
            Me.P_fncAddPnlControl(obj, intX, 40, "勤務時間", "lblWorkTime")
            Me.P_fncAddPnlControl(obj, intX, 68, "残業時間", "lblReserveTime1")
            Me.P_fncAddPnlControl(obj, intX, 96, "深夜時間", "lblReserveTime2")

            intY = 124
            Dim sql As New StringBuilder

            ' Active kinds (DEL_FLG = 0) in code order. P_fncSetWorkKindSum runs the same query,
            ' so both see the same codes.
            sql.Append(ControlChars.CrLf).Append("SELECT CODE,VALUE1 ")
            sql.Append(ControlChars.CrLf).Append("FROM BMT015")
            sql.Append(ControlChars.CrLf).Append("WHERE KIND_CD = 'BDT501.WORK_KIND_CD'")
            sql.Append(ControlChars.CrLf).Append(" AND DEL_FLG = 0 ")
            sql.Append(ControlChars.CrLf).Append("ORDER BY CODE")

            Using dr As Common.DbDataReader = G_objDbClient.ExecuteReader(sql.ToString)

                'コントロールを生成
                While dr.Read

                    ' Each data label is named lblWorkKind plus the code, and P_fncSetWorkKindSum
                    ' finds its label by that exact name.
                    Me.P_fncAddPnlControl(obj, intX, intY, dr("VALUE1").ToString, "lblWorkKind" & dr("CODE").ToString)

                    intY += 28

                End While
            End Using

        Catch ex As Exception
            Throw
        End Try

    End Function

    '***********************************************************************
    ' 機能: パネルにコントロールを追加する処理
    '
    ' 戻り: True or False
    '
    ' 機能説明: 引数のパネルにコントロールを追加する
    '
    '***********************************************************************
    Private Function P_fncAddPnlControl(ByRef obj As Panel, ByVal intX As Integer, ByVal intY As Integer, _
                                        ByVal strTitle As String, ByVal strLblName As String) As Boolean

        ' Adds a title label at (intX, intY) and a value label 64 pixels right and 4 up. The value
        ' label starts at 0, with Tag SUM and Name strLblName; P_fncClear finds it by the tag and
        ' P_fncSetSum by the name.
        Try
            Dim lblTitle As New TORVAVIK.Win.Controls.LabelEx, lblData As New TORVAVIK.Win.Controls.LabelEx

            With lblTitle
                .Size = New Size(53, 12)
            End With

            With lblData
                .Size = New Size(48, 20)
            End With

            lblTitle.Location = New Point(intX, intY)
            lblData.Location = New Point(intX + 64, intY - 4)

            lblTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            lblData.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)

            lblTitle.TextAlign = ContentAlignment.TopLeft
            lblData.TextAlign = ContentAlignment.MiddleRight

            lblTitle.Text = strTitle
            lblData.Name = strLblName
            lblData.Text = "0"
            lblData.Tag = "SUM"
            lblData.BackColor = obj.BackColor
            lblData.BorderStyle = BorderStyle.Fixed3D

            obj.Controls.Add(lblTitle)
            obj.Controls.Add(lblData)

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Builds the color legend: one swatch and caption pair per SAT004 row of kind BMT012.KIND_ID,
    ''' in OUT_ORDER, laid out in a single row 120 pixels apart. The swatch colors come from VALUE2
    ''' and VALUE3, the same columns P_fncDispMonthList uses to color grid rows by day kind.
    ''' </summary>
    Private Function P_fncCreateNote(ByRef obj As Panel) As Boolean

        Dim intX As Integer = 0
        Dim intY As Integer = 0
        Dim intCnt As Integer = 0

        Try
            Dim sql As New StringBuilder

            sql.Append(ControlChars.CrLf).Append("SELECT ")
            sql.Append(ControlChars.CrLf).Append("     FLG_ID")
            sql.Append(ControlChars.CrLf).Append("    ,VALUE1")
            sql.Append(ControlChars.CrLf).Append("    ,VALUE2")     '背景色
            sql.Append(ControlChars.CrLf).Append("    ,VALUE3 ")    '文字色
            sql.Append(ControlChars.CrLf).Append("FROM SAT004")
            sql.Append(ControlChars.CrLf).Append("WHERE KIND_CD = 'BMT012.KIND_ID'")
            sql.Append(ControlChars.CrLf).Append("ORDER BY OUT_ORDER")

            intX = 8
            intY = 4
            intCnt = 0
            Using dr As Common.DbDataReader = G_objDbClient.ExecuteReader(sql.ToString)
                'コントロールを生成
                While dr.Read

                    Dim LblColor As New TORVAVIK.Win.Controls.LabelEx
                    Dim lblContent As New TORVAVIK.Win.Controls.LabelEx

                    LblColor.Size = New Size(37, 20)
                    lblContent.Size = New Size(72, 20)

                    LblColor.Location = New Point(intX, intY)
                    lblContent.Location = New Point(intX + 40, intY)

                    LblColor.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
                    lblContent.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)

                    LblColor.TextAlign = ContentAlignment.MiddleCenter
                    lblContent.TextAlign = ContentAlignment.MiddleLeft

                    ' A background value of 16777215 gets a single-line border around its swatch.
                    If UtilNumber.ToInt(dr("VALUE2")) = 16777215 Then
                        LblColor.BorderStyle = BorderStyle.FixedSingle

                    End If

                    lblContent.Text = dr("VALUE1").ToString
                    ' VALUE2 and VALUE3 are converted from Win32 color numbers with
                    ' ColorTranslator.FromWin32.
                    LblColor.BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dr("VALUE2"))) '背景色
                    LblColor.ForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dr("VALUE3"))) '文字色
                    lblContent.BackColor = obj.BackColor

                    obj.Controls.Add(LblColor)
                    obj.Controls.Add(lblContent)

                    intCnt += 1
                    ' E.g. the third pair starts at x 8 + 2 * 120 = 248, with its caption 40
                    ' pixels further right.
                    intX += 120

                End While
            End Using

        Catch ex As Exception
            Throw
        End Try

    End Function

    '***********************************************************************
    ' 機能: 表示する処理
    '
    ' パラメタ:
    '       eshSheet        IN  シート
    '
    ' 戻り: True or False
    '
    ' 機能説明: (ｼｽﾃﾑ条件、コードを元に）データを取得する
    '
    '***********************************************************************
    Private Function P_fncDisp(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        ' Clearing comes first, so even when the checks fail the grid is emptied and F_UpdateFlg
        ' is reset.
        Try
            P_fncClear()

            '必須チェック
            '日付
            If G_fncNeedCheck(idaDispDay, "日付", True, Nothing, Nothing, False, False) = False Then
                ' Exit Try skips loading but still reaches Finally, which turns redraw back on.
                Exit Try
            End If

            'ユーザーコード
            If G_fncNeedCheck(iedUserCd, "担当者", True, Nothing, Nothing, False, False) = False Then Exit Try

            eshSheet.Redraw = False

            '処理開始
            '----------------------------------------------------------------------------------
            '属性の設定
            P_blnEdit = False

            'リストの表示
            P_fncDispMonthList(eshSheet)

            '表示済の値を保持
            P_datTmpDate = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)
            ' The stored month and user become the baseline for the Validating handlers. They are
            ' also copied into G_stcAtInfo, which Load reads to choose its starting month and
            ' user.
            P_strTmpUserCd = iedUserCd.Text
            G_stcAtInfo.datDate = P_datTmpDate
            G_stcAtInfo.strUserCd = P_strTmpUserCd

            ' btnMst000 stays disabled until focus moves into the work kind name column.
            btnMst000.Enabled = False

            ' Editing is re-enabled and the flag cleared only after the fill, so loading never
            ' counts as an unsaved edit.
            P_blnEdit = True
            F_UpdateFlg = False

        Catch ex As Exception
            Throw

        Finally
            eshSheet.Redraw = True
        End Try

    End Function

    '***********************************************************************
    ' 機能: 月間リストを表示する処理
    '
    ' 戻り: True or False
    '
    ' 機能説明: 対象期間の日付ごとの勤怠をリストに表示する
    '
    '***********************************************************************
    Private Function P_fncDispMonthList(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        Dim datStart, datEnd As Date
        Dim dateEdit As GrapeCity.Win.ElTabelle.Editors.DateEditor
        Dim sql As New StringBuilder
        Dim stcWorkHour As WorkHour
        Dim intCnt As Integer
        Try


            'シートクリア
            eshSheet.MaxRows = 0

            ' The period starts at the value G_fncGetSettleDt returns for the chosen date with
            ' argument 3, and ends one day before the same day of the next month. E.g. a start on
            ' day 21 ends on day 20 of the next month; a start on day 1 ends on the last day of
            ' its month.
            datStart = idaDispDay.Value.Date
            datStart = G_fncGetSettleDt(datStart, 3)
            datEnd = datStart.AddMonths(1).AddDays(-1)

            dateEdit = New GrapeCity.Win.ElTabelle.Editors.DateEditor
            Me.lblPeriod.Text = datStart.ToString("yyyy/MM/dd") & " ～ " & datEnd.ToString("yyyy/MM/dd")
            ' Kept for P_fncInsert, so the save deletes the same range this load showed.
            P_dtStart = datStart
            P_dtEnd = datEnd

            '規定勤務時間の計算
            stcWorkHour = P_fncGetWorkHour()

            'SQL文

            sql.Append(ControlChars.CrLf).Append("SELECT")
            ' One grid row per BMT012 calendar day in the period, in date order. The LEFT JOINs
            ' add the day kind colors from SAT004 and the user's saved BDT501 record, so a day
            ' missing from BMT012 gets no row at all.
            sql.Append(ControlChars.CrLf).Append("     BMT012.HOLIDAY")
            sql.Append(ControlChars.CrLf).Append("    ,BMT012.KIND_ID")
            sql.Append(ControlChars.CrLf).Append("    ,SAT004.VALUE2 AS BACK_COLOR") '背景色
            sql.Append(ControlChars.CrLf).Append("    ,SAT004.VALUE3 AS FORE_COLOR") '文字色
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.WORK_DT")
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.START_TIME")
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.END_TIME")
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.WORK_TIME")
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.BREAK_TIME")
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.RESERVE_TIME1")
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.RESERVE_TIME2")
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.WORK_KIND_CD")
            sql.Append(ControlChars.CrLf).Append("    ,BDT501.MEMO")

            sql.Append(ControlChars.CrLf).Append("FROM ")
            ' The parentheses group the two joins. Their closing pairs come at the ON clauses
            ' below and must stay balanced with these.
            sql.Append(ControlChars.CrLf).Append("(((")
            sql.Append(ControlChars.CrLf).Append("    SELECT * FROM BMT012")
            sql.Append(ControlChars.CrLf).Append("    WHERE HOLIDAY >= " & UtilDate.ToSql(datStart, SqlDateMember.DateTime))
            sql.Append(ControlChars.CrLf).Append("      AND HOLIDAY <= " & UtilDate.ToSql(datEnd, SqlDateMember.Date))
            sql.Append(ControlChars.CrLf).Append(") AS BMT012")
            sql.Append(ControlChars.CrLf).Append("LEFT JOIN")
            sql.Append(ControlChars.CrLf).Append("(")
            sql.Append(ControlChars.CrLf).Append("    SELECT * FROM SAT004")
            sql.Append(ControlChars.CrLf).Append("    WHERE KIND_CD = 'BMT012.KIND_ID' ")
            sql.Append(ControlChars.CrLf).Append(") AS SAT004")
            sql.Append(ControlChars.CrLf).Append("ON ( BMT012.KIND_ID = SAT004.FLG_ID ))")
            sql.Append(ControlChars.CrLf).Append("LEFT JOIN")
            sql.Append(ControlChars.CrLf).Append("(")
            sql.Append(ControlChars.CrLf).Append("    SELECT * FROM BDT501 ")
            ' Only this user's BDT501 records take part in the join, so another user's data does
            ' not appear.
            sql.Append(ControlChars.CrLf).Append("    WHERE USER_CD = " & UtilString.ToSql(iedUserCd.Text))
            sql.Append(ControlChars.CrLf).Append(") AS BDT501")
            sql.Append(ControlChars.CrLf).Append("ON ( BMT012.HOLIDAY = BDT501.WORK_DT ))")
            sql.Append(ControlChars.CrLf).Append("ORDER BY BMT012.HOLIDAY")

            Using reader As Common.DbDataReader = G_objDbClient.ExecuteReader(sql.ToString)

                ' intCnt starts at -1 and the sheet was just cleared, so each read adds exactly
                ' one row and reader row n fills grid row n.
                intCnt = -1
                While reader.Read
                    intCnt += 1
                    '行数が足りない場合　行を追加
                    If intCnt >= eshSheet.MaxRows Then
                        eshSheet.MaxRows += 1
                    End If
                    ' WORK_DT holds a yyyy/MM/dd text. P_fncInsert parses it with CDate and
                    ' P_fncShowREG502 checks it with IsDate.
                    eshList(LIST_COL_NO.WORK_DT, intCnt).Text = UtilDate.ToDate(reader("HOLIDAY")).ToString("yyyy/MM/dd")
                    ' dd日（ddd） gives the day number and the abbreviated weekday name; ddd follows
                    ' the current culture.
                    eshList(LIST_COL_NO.DAY, intCnt).Text = UtilDate.ToDate(reader("HOLIDAY")).ToString("dd日（ddd）")

                    '今日の日付は太字にする
                    '日
                    Dim datNow As Date = G_objDbClient.Sysdate.Date
                    '日付(yyyy/mm/DD)
                    Dim datOnly As Date = UtilDate.ToDate(reader("HOLIDAY"))

                    ' Today is taken from G_objDbClient.Sysdate rather than the local clock, and
                    ' that row's day cell is drawn bold.
                    If datNow.CompareTo(datOnly.Date) = 0 Then
                        eshList(LIST_COL_NO.DAY, intCnt).Font = New System.Drawing.Font("ＭＳ ゴシック", 9, FontStyle.Bold)
                    End If

                    ' A non-null WORK_DT means a saved record exists. Its values are shown as
                    ' stored, even when empty, and no defaults are applied.
                    If IsDBNull(reader("WORK_DT")) = False Then
                        ' 初期表示時に読み込む
                        eshList(LIST_COL_NO.START_TIME, intCnt).Text = reader("START_TIME").ToString
                        eshList(LIST_COL_NO.END_TIME, intCnt).Text = reader("END_TIME").ToString
                        eshList(LIST_COL_NO.BREAK_TIME, intCnt).Text = reader("BREAK_TIME").ToString
                        eshList(LIST_COL_NO.WORK_TIME, intCnt).Text = reader("WORK_TIME").ToString
                        eshList(LIST_COL_NO.OVERTIME, intCnt).Text = reader("RESERVE_TIME1").ToString
                        eshList(LIST_COL_NO.MIDNIGHT, intCnt).Text = reader("RESERVE_TIME2").ToString
                        eshList(LIST_COL_NO.MEMO, intCnt).Text = reader("MEMO").ToString
                        eshList(LIST_COL_NO.WORK_KIND_CD, intCnt).Text = reader("WORK_KIND_CD").ToString
                        ' The kind combo is selected by the stored code text.
                        eshList.SetSupComboValue(LIST_COL_NO.WORK_KIND_NM, intCnt, eshList(LIST_COL_NO.WORK_KIND_CD, intCnt).Text)

                    Else
                        '平日と出勤日のとき規定時間を表示
                        If UtilNumber.ToInt(reader("KIND_ID")) = KIND_ID.WEEKDAY OrElse UtilNumber.ToInt(reader("KIND_ID").ToString) = KIND_ID.ATTENDANCE Then
                            ' Defaults are written while P_blnEdit is False, so they do not set
                            ' F_UpdateFlg. They reach BDT501 only when Register is pressed.
                            eshList(LIST_COL_NO.START_TIME, intCnt).Text = stcWorkHour.strStartTime
                            eshList(LIST_COL_NO.END_TIME, intCnt).Text = stcWorkHour.strEndTime
                            eshList(LIST_COL_NO.BREAK_TIME, intCnt).Text = UtilString.ZeroToNullString(stcWorkHour.dblBreakTime)
                            eshList(LIST_COL_NO.WORK_TIME, intCnt).Text = UtilString.ZeroToNullString(stcWorkHour.dblWorkTime)

                        End If

                    End If

                    '行の色変更
                    eshList.Rows(intCnt).BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(reader("BACK_COLOR").ToString)) '背景色
                    eshList.Rows(intCnt).ForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(reader("FORE_COLOR").ToString)) '文字色

                    ' Disabled colors get the same values, so the disabled DAY cell keeps the row
                    ' colors.
                    eshList.Rows(intCnt).DisabledBackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(reader("BACK_COLOR").ToString)) '背景色
                    eshList.Rows(intCnt).DisabledForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(reader("FORE_COLOR").ToString)) '文字色

                    '入力形式
                    eshList.CellRange = New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.START_TIME, intCnt, LIST_COL_NO.END_TIME, intCnt)
                    ' Selecting START_TIME to END_TIME of the row and reading its editor as a
                    ' DateEditor lets the literal color follow the row's text color. The cast
                    ' relies on the time-only editors set in P_fncSheetFormat.
                    dateEdit = CType(eshList.CellEditor, GrapeCity.Win.ElTabelle.Editors.DateEditor)
                    dateEdit.LiteralColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(reader("FORE_COLOR").ToString)) '文字色
                    eshList.CellEditor = dateEdit

                End While
            End Using

            ' Borders and totals are set only when rows exist. With no calendar rows, the totals
            ' keep the zeros from P_fncClear.
            If eshSheet.MaxRows > 0 Then

                eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, eshSheet.MaxColumns - 1, eshSheet.MaxRows - 1), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)


                '合計設定
                '出勤日数
                P_fncSetSum(eshSheet, LIST_COL_NO.START_TIME, "lblWorkDay", True)
                '勤務時間
                P_fncSetSum(eshSheet, LIST_COL_NO.WORK_TIME, "lblWorkTime")
                '残業時間
                P_fncSetSum(eshSheet, LIST_COL_NO.OVERTIME, "lblReserveTime1")
                '深夜時間
                P_fncSetSum(eshSheet, LIST_COL_NO.MIDNIGHT, "lblReserveTime2")
                '勤怠日数
                P_fncSetWorkKindSum(eshSheet)

            End If

            Return True

        Catch ex As Exception
            Throw
        Finally

        End Try

    End Function

    '***********************************************************************
    ' 機能: 合計を設定する処理
    '
    ' 戻り: True or False
    '
    ' 機能説明: 合計を設定する
    '
    '***********************************************************************
    Private Function P_fncSetSum(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx, ByVal intCol As Integer, _
                                 ByVal strLblName As String, Optional ByVal blnRowCnt As Boolean = False) As Boolean

        Dim dblTotal As Double
        Try

            '行がないときはreturn
            If eshSheet.MaxRows = 0 Then Exit Try

            ' Row-count mode counts rows whose cell is not empty, e.g. three filled start times
            ' show 3. Sum mode adds the cell Values, with empty cells adding 0, e.g. 8 and 7.5
            ' show 15.50 through ##0.00. Both loops read eshList directly.
            dblTotal = 0

            '出勤日数を行数で行う場合
            If blnRowCnt = True Then
                For i As Integer = 0 To eshList.MaxRows - 1
                    If eshList(intCol, i).Value <> Nothing Then
                        dblTotal = dblTotal + 1

                    End If
                Next
            Else
                '総和の計算
                For i As Integer = 0 To eshList.MaxRows - 1
                    dblTotal = dblTotal + eshList(intCol, i).Value

                Next
            End If

            ' The result is written to the pnlSum control whose Name equals strLblName. If no
            ' control matches, nothing is written.
            For Each ctlControl As Control In pnlSum.Controls
                If ctlControl.Name = strLblName Then
                    If blnRowCnt = True Then
                        ctlControl.Text = dblTotal
                    Else
                        ctlControl.Text = dblTotal.ToString("##0.00")
                    End If

                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Function

    '***********************************************************************
    ' 機能: 各勤怠日数を合計する処理
    '
    ' 戻り: True or False
    '
    ' 機能説明: 各勤怠日数を合計する(lblWorkKind + "コード")
    '
    '***********************************************************************
    Private Function P_fncSetWorkKindSum(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        Try
            '行がないときはreturn
            If eshSheet.MaxRows = 0 Then Exit Try

            ' Recounts every active kind. For each code from BMT015, the rows whose combo value
            ' equals that code are counted and written to lblWorkKind plus the code, e.g. code 01
            ' chosen on four rows shows 4. Rows with a code outside the active list are not
            ' counted under any label.
            Dim sql As New StringBuilder
            Dim intCnt As Integer = 0
            sql = New StringBuilder
            sql.Append(ControlChars.CrLf).Append("SELECT CODE ")
            sql.Append(ControlChars.CrLf).Append("FROM BMT015")
            sql.Append(ControlChars.CrLf).Append("WHERE KIND_CD = 'BDT501.WORK_KIND_CD'")
            sql.Append(ControlChars.CrLf).Append(" AND DEL_FLG = 0 ")
            sql.Append(ControlChars.CrLf).Append("ORDER BY CODE")

            Using reader As Common.DbDataReader = G_objDbClient.ExecuteReader(sql.ToString)

                While reader.Read
                    ' The count restarts for each code, and the whole grid is scanned once per
                    ' code.
                    intCnt = 0
                    For i As Integer = 0 To eshList.MaxRows - 1
                        If reader("CODE").ToString = eshList.GetSupComboValue(LIST_COL_NO.WORK_KIND_NM, i) Then
                            intCnt = intCnt + 1
                        End If

                    Next

                    For Each ctlControl As Control In pnlSum.Controls
                        If ctlControl.Name = "lblWorkKind" & reader("CODE").ToString Then
                            ctlControl.Text = intCnt
                        End If
                    Next
                End While
            End Using

        Catch ex As Exception
            Throw
        End Try
    End Function

    '***********************************************************************
    ' 機能: 規定勤務時間を求める(中抜けあり)
    '
    ' 戻り:   WorkHour構造体
    '
    ' 機能説明: 1日の規定出勤時間、規定退社時間、規定中抜け時間、規定実勤時間を求める
    '
    ' 備考:
    '***********************************************************************
    Private Function P_fncGetWorkHour() As WorkHour
        Dim dblBreakTime As Double = 0
        Dim stcWorkHour As New WorkHour

        Try

            ' Reads the first BMT011 row whose COMPANY_CD is *. If there is none, the structure
            ' comes back with empty times and zero hours.
            Using dbReader As Common.DbDataReader = G_objDbClient.ExecuteReader(" SELECT * FROM BMT011 WHERE COMPANY_CD = " & UtilString.ToSql("*"))

                If dbReader.Read = True Then


                    stcWorkHour.strStartTime = dbReader("AM_FROM").ToString
                    stcWorkHour.strEndTime = dbReader("PM_TO").ToString

                    '中抜け時間
                    If IsDate(dbReader("PM_FROM").ToString) = True AndAlso IsDate(dbReader("AM_TO").ToString) = True Then
                        ' The break is the gap from AM_TO to PM_FROM, computed only when both
                        ' parse as times, e.g. 12:00 to 13:00 gives 60 / 60 = 1. Otherwise the
                        ' break stays 0.
                        dblBreakTime = ((G_fncTimeToMinute(dbReader("PM_FROM").ToString) - G_fncTimeToMinute(dbReader("AM_TO").ToString)) / 60)
                        ' dblBreakTime is passed ByRef, so after this call it already holds the
                        ' rounded break used for the work time below. E.g. AM_FROM 09:00, PM_TO
                        ' 18:00 and a break of 1 give a default of 8 hours.
                        stcWorkHour.dblBreakTime = Me.P_fncSetTimeRound(dblBreakTime, G_stcAtInfo.bytTimeRound)

                    End If

                    '実勤時間を計算
                    stcWorkHour.dblWorkTime = Me.P_fncGetWorkTime(dbReader("AM_FROM").ToString, dbReader("PM_TO").ToString, dblBreakTime)

                End If
            End Using

            Return stcWorkHour

        Catch ex As Exception
            Throw

        End Try
    End Function

    '***********************************************************************
    ' 機能: 労働時間の計算
    '
    ' 戻り:
    '
    ' 機能説明: 開始時間、終了時間から労働時間を計算する
    '           休憩時間、深夜時間は含まれない労働時間である
    '
    ' 備考:   当日中に終わらない場合に対応する
    '***********************************************************************
    Private Function P_fncGetWorkTime(ByVal strStartTime As String, ByVal strEndTime As String, ByVal dblBreakTime As Double) As Double
        Dim intCarry As Integer = 0
        Dim dblWorkTime As Double = 0
        Dim dblReturnTime As Double = 0
        ' If either time does not parse, the function ends early and returns its default value 0.
        Try
            '例外処理 開始時間、終了時間未入力のとき計算をしない
            If IsDate(strStartTime) = False Then Exit Function
            If IsDate(strEndTime) = False Then Exit Function

            '開始時間より終了時間が前＝>繰上げ
            If G_fncTimeToMinute(strStartTime) > G_fncTimeToMinute(strEndTime) Then
                ' An end earlier than the start is taken as the next day, so 24 * 60 minutes are
                ' added. E.g. 22:00 to 06:00 gives (1440 + 360 - 1320) / 60 = 8 before the break.
                ' Equal times give 0.
                intCarry = 24 * 60
            End If

            dblWorkTime = ((intCarry + G_fncTimeToMinute(strEndTime)) - G_fncTimeToMinute(strStartTime)) / 60 - dblBreakTime
            '丸め処理
            dblWorkTime = Me.P_fncSetTimeRound(dblWorkTime, G_stcAtInfo.bytTimeRound)

            ' Negative results are clamped to 0, e.g. a one-hour span with a two-hour break gives
            ' 0 rather than -1.
            If dblWorkTime < 0 Then dblWorkTime = 0

            dblReturnTime = dblWorkTime

        Catch ex As Exception
            Throw
        End Try

        Return dblReturnTime
    End Function

    '***********************************************************************
    ' 機能: 各時間の端数処理関数
    '
    ' 戻り:
    '
    ' 機能説明: 時間の端数処理を行う
    '
    ' 備考:   時間を丸める方式 1:切り上げ 3:切り捨て その他:0.5方式
    '***********************************************************************
    Private Function P_fncSetTimeRound(ByRef dblValue As Double, ByVal bytTimeRound As Byte) As Double

        ' dblValue is ByRef, so the caller's variable is overwritten with the rounded value as
        ' well as returned. CEIL uses DecCeil, FLOOR uses DecFloor, and any other value uses
        ' DecRound, each with 2 as the second argument.
        Try
            P_fncSetTimeRound = 0

            ' Every caller on this form passes G_stcAtInfo.bytTimeRound, so all work and break
            ' times here follow the same rounding setting.
            Select Case bytTimeRound
                Case TAX_ROUND.CEIL '切り上げ
                    dblValue = UtilNumber.DecCeil(dblValue, 2)
                Case TAX_ROUND.FLOOR '切り捨て
                    dblValue = UtilNumber.DecFloor(dblValue, 2)
                Case Else
                    dblValue = UtilNumber.DecRound(dblValue, 2)
            End Select

            P_fncSetTimeRound = dblValue

        Catch ex As Exception
            Throw

        End Try
    End Function

    '***********************************************************************
    ' 機能: 登録処理
    '
    ' 引数: eshSheet       IN   イーシート
    '
    ' 戻り: True or False
    '
    '**********************************************************************
    Private Function P_fncInsert(ByVal eshSheet As GrapeCity.Win.ElTabelle.Sheet) As Boolean
        Dim datKey As Date        '指定月
        Dim strSql As StringBuilder

        Try

            datKey = idaDispDay.Value.Date

            strSql = New StringBuilder

            '------------------------------------------------------------------
            '*****勤怠表内容削除*****
            '------------------------------------------------------------------
            strSql = New StringBuilder

            ' The user's saved rows in the displayed period are deleted first. Then one row is
            ' inserted per grid row, so every displayed day is stored even when all its values are
            ' empty. This runs inside the transaction opened in btnReg_Click, so a failure rolls
            ' the delete back as well.
            strSql.Append("DELETE FROM BDT501 ")
            strSql.Append("WHERE USER_CD = " & UtilString.ToSql(iedUserCd.Text))
            strSql.Append(" AND  WORK_DT >= " & UtilDate.ToSql(P_dtStart, SqlDateMember.DateTime))
            strSql.Append(" AND  WORK_DT <= " & UtilDate.ToSql(P_dtEnd, SqlDateMember.DateTime))

            G_objDbClient.ExecuteNonQuery(strSql.ToString)
            '------------------------------------------------------------------
            '*****勤怠表内容挿入*****
            '------------------------------------------------------------------
            For i As Integer = 0 To eshList.MaxRows - 1

                strSql = New StringBuilder

                ' The column list and the VALUES below must stay in the same order, with WORK_TIME
                ' before BREAK_TIME in both. RESERVE_TIME3 to RESERVE_TIME5 are written as NULL
                ' for every row.
                strSql.Append(vbTab & "INSERT INTO ")
                strSql.Append(vbTab & "BDT501( ")
                strSql.Append(vbTab & "     [WORK_DT]")
                strSql.Append(vbTab & "    ,[USER_CD]")
                strSql.Append(vbTab & "    ,[UPDT_DT]")
                strSql.Append(vbTab & "    ,[UPDT_USER]")
                strSql.Append(vbTab & "    ,[ISRT_DT]")
                strSql.Append(vbTab & "    ,[ISRT_USER]")
                strSql.Append(vbTab & "    ,[WORK_KIND_CD]")
                strSql.Append(vbTab & "    ,[START_TIME]")
                strSql.Append(vbTab & "    ,[END_TIME]")
                strSql.Append(vbTab & "    ,[WORK_TIME]")
                strSql.Append(vbTab & "    ,[BREAK_TIME]")
                strSql.Append(vbTab & "    ,[RESERVE_TIME1]")
                strSql.Append(vbTab & "    ,[RESERVE_TIME2]")
                strSql.Append(vbTab & "    ,[RESERVE_TIME3]")
                strSql.Append(vbTab & "    ,[RESERVE_TIME4]")
                strSql.Append(vbTab & "    ,[RESERVE_TIME5]")
                strSql.Append(vbTab & "    ,[MEMO]")

                strSql.Append(") VALUES (")

                ' The yyyy/MM/dd text from WORK_DT is parsed back into a date for the key.
                strSql.Append(" " & UtilDate.ToSql(CDate(eshList(LIST_COL_NO.WORK_DT, i).Text)))   '勤怠日付
                strSql.Append("    ," & UtilString.ToSql(iedUserCd.Text))   'ユーザーコード
                ' NOW() is evaluated by the database, so the insert and update times come from the
                ' server.
                strSql.Append(",NOW() ")  '更新日付
                strSql.Append(", " & UtilString.ToSql(G_stcUserInfo.strUserCd))  '更新者
                strSql.Append(",NOW() ")  '登録日付
                strSql.Append(", " & UtilString.ToSql(G_stcUserInfo.strUserCd))  '登録者

                '勤怠種別
                If eshList.GetSupComboValue(LIST_COL_NO.WORK_KIND_NM, i) > 0 Then
                    ' Only a kind value above 0 is stored, as text; an empty selection becomes
                    ' NULL.
                    strSql.Append(", " & UtilString.ToSql(CStr(eshList.GetSupComboValue(LIST_COL_NO.WORK_KIND_NM, i))))
                Else
                    strSql.Append(",NULL ")
                End If

                '出社時間
                If IsNothing(eshList(LIST_COL_NO.START_TIME, i).Value) = False Then
                    ' Start and end are stored as the cell Text, not as numbers; empty cells
                    ' become NULL.
                    strSql.Append(", " & UtilString.ToSql(eshList(LIST_COL_NO.START_TIME, i).Text))
                Else
                    strSql.Append(",NULL ")
                End If

                '退社時間
                If IsNothing(eshList(LIST_COL_NO.END_TIME, i).Value) = False Then
                    strSql.Append(", " & UtilString.ToSql(eshList(LIST_COL_NO.END_TIME, i).Text))
                Else
                    strSql.Append(",NULL ")
                End If

                '勤務時間
                If IsNothing(eshList(LIST_COL_NO.WORK_TIME, i).Value) = False Then
                    strSql.Append(", ").Append(UtilNumber.ToDouble(eshList(LIST_COL_NO.WORK_TIME, i).Value))
                Else
                    strSql.Append(",NULL ")
                End If

                '休憩時間
                If IsNothing(eshList(LIST_COL_NO.BREAK_TIME, i).Value) = False Then
                    strSql.Append(", ").Append(UtilNumber.ToDouble(eshList(LIST_COL_NO.BREAK_TIME, i).Value))
                Else
                    strSql.Append(",NULL ")
                End If

                '残業時間
                If IsNothing(eshList(LIST_COL_NO.OVERTIME, i).Value) = False Then
                    strSql.Append(", ").Append(UtilNumber.ToDouble(eshList(LIST_COL_NO.OVERTIME, i).Value))
                Else
                    strSql.Append(",NULL ")
                End If

                '深夜時間
                If IsNothing(eshList(LIST_COL_NO.MIDNIGHT, i).Value) = False Then
                    strSql.Append(", ").Append(UtilNumber.ToDouble(eshList(LIST_COL_NO.MIDNIGHT, i).Value))
                Else
                    strSql.Append(",NULL ")

                End If

                '予備時間３
                strSql.Append(",NULL ")
                '予備時間４
                strSql.Append(",NULL ")
                '予備時間５
                strSql.Append(",NULL ")
                'メモ
                strSql.Append(", " & UtilString.ToSql(eshList(LIST_COL_NO.MEMO, i).Text))

                strSql.Append(");")

                G_objDbClient.ExecuteNonQuery(strSql.ToString)
            Next

            ' Returns True after all rows are inserted. Any database error is rethrown, so
            ' btnReg_Click rolls back.
            Return True

        Catch ex As Exception
            Throw

        End Try

    End Function

    '*************************************************************************************
    ' 機能: 勤怠表の内容を表示するフォームを表示
    '
    ' 引数： なし
    '
    ' 戻り値: なし
    '
    ' 機能説明: フォームを表示し、選択行の日付を渡す
    '
    ' 備考: REG502フォームに渡す
    '*************************************************************************************
    Friend Function P_fncShowREG502() As Boolean
        Dim frmObj As frmREG502
        Dim frmTmp As Form
        Dim intCol As Integer
        Dim intRow As Integer

        Try

            ' The row comes from the active position, so both callers act on the selected cell's
            ' row.
            intCol = eshList.ActivePosition.Column          '列位置を設定
            intRow = eshList.ActivePosition.Row             '行位置を設定

            '実行しようとしている画面がすでに開かれているかどうか
            frmObj = Nothing
            ' If a frmREG502 is already an MDI child of frmREG500, it is brought to the front and
            ' nothing new opens, whatever row is selected.
            For Each frmTmp In frmREG500.MdiChildren
                '実行画面オブジェクト名であれば
                If TypeOf frmTmp Is frmREG502 Then
                    'オブジェクト変数にキャスト
                    frmObj = CType(frmTmp, frmREG502)
                    '実行画面をアクティブにする
                    frmObj.Activate()
                    Exit Try
                End If
            Next

            'クリック行が日付でない場合
            If IsDate(eshList(LIST_COL_NO.WORK_DT, intRow).Text) = False Then Exit Try

            ' Only a row whose WORK_DT text parses as a date opens the form. frmShow is disposed
            ' when the Using block ends, right after F_fncShow returns.
            Using frmShow As New frmREG502

                Me.Cursor = Cursors.WaitCursor

                ' The shared month start and user are set from this form before the call, so they
                ' match what the grid shows.
                G_stcAtInfo.datDate = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)
                G_stcAtInfo.strUserCd = iedUserCd.Text

                '選択行の日付を表示する
                frmShow.F_fncShow(frmREG502.DISP_TYPE.DAY, eshList(LIST_COL_NO.WORK_DT, intRow).Text)

            End Using

        Catch ex As Exception
            Throw

        Finally
            ' The cursor is reset on every path, including the early exits above.
            Me.Cursor = Cursors.Default

        End Try

    End Function

#End Region

End Class
