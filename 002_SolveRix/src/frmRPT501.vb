' Builds two monthly sheets for one user, an attendance sheet and a work sheet, either by handing
' them to the report output form for printing or by writing Excel files from templates. Load
' restores the last month and user from G_stcAtInfo. The month buttons move that month, and the
' user lookup and Validating handlers keep the code and name in step. The print/Excel handler
' validates input, derives a From/To range from the month, checks each selected sheet for rows,
' then branches to frmRPT000 or to P_fncAttendanceSheet and P_fncWorkSheet. Those two functions
' read cell positions from SAT001 through the nested config structures. Finally the handler saves
' the month and user back to G_stcAtInfo.
Option Explicit On

Imports TORVAVIK.Common.Utility

''' <summary>
''' Form for the two-sheet monthly output; frmRPT000 calls back into G_fncGetReport to get the
''' report object when printing.
''' </summary>
Public Class frmRPT501
    '***** メソッド *****************************************************************************
#Region "イベント"

    ' **********************************************
    ' *  機能：Formのクローズイベント
    ' *  備考：
    ' **********************************************
    Private Sub frmRPT501_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Disposes the form as soon as it has closed, so btnClose_Click, which only calls
            ' Close, is enough to release it.
            Me.Dispose()
        Catch ex As Exception
            ' Every event handler in this form ends with this same catch: it shows the form
            ' caption and the exception text in a critical message box and returns, so the form
            ' stays open. The private export functions rethrow instead, so their errors surface
            ' here through btnPrint_Click.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ' **********************************************
    ' *  機能：Formのロードイベント
    ' *  備考：
    ' **********************************************
    Private Sub frmRPT501_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '各コントロールをクリア
            G_fncClearControl(Me)

            '取引年月入力域の制御
            G_fncSetInputManConfig(idaDispDay, 1)

            ' In Trial mode the lookup button is hidden and the label is shown in its place, and
            ' the user-code field gets input configuration 2 instead of 1.
            If G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Trial Then
                btnUserCd.Visible = False
                lblUserCd.Visible = True
                '担当者入力域の入力制御設定
                G_fncSetInputManConfig(iedUserCd, 2)
            Else
                btnUserCd.Visible = True
                lblUserCd.Visible = False
                '担当者入力域の入力制御設定
                G_fncSetInputManConfig(iedUserCd, 1)
            End If

            ' Both sheets start checked, so pressing Print or Excel straight away asks for both
            ' outputs.
            chkAttendanceSheet.Checked = True
            chkWorkSheet.Checked = True

            ' Restores the month and user last saved by btnPrint_Click, and looks up the user name
            ' so the label matches the restored code.
            idaDispDay.SetValue(G_stcAtInfo.datDate)
            iedUserCd.Text = G_stcAtInfo.strUserCd
            lblUserNm.Text = G_fncGetMasterName(MASTER_NO.USER, G_stcAtInfo.strUserCd)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ' **********************************************
    ' *  機能：｜＜＜｜ボタン、｜＞＞｜ボタンクリックイベント
    ' *  備考：
    ' **********************************************
    Private Sub btnMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevMonth.Click, btnForwardMonth.Click
        Try
            '取引年月日入力域の入力チェック
            If Not G_fncNeedCheck(idaDispDay, "日付", True, Nothing, Nothing, False, False) Then
                Exit Sub
            End If

            ' One handler serves both arrow buttons. sender is late-bound Object, so it is matched
            ' by control name; a sender matching neither name only gets the snap below.
            Select Case sender.name
                Case btnRevMonth.Name
                    idaDispDay.Value = idaDispDay.Value.AddMonths(-1)
                Case btnForwardMonth.Name
                    idaDispDay.Value = idaDispDay.Value.AddMonths(1)
            End Select

            ' Snaps to the first of the month. AddMonths clamps to the last valid day, so 31 Jan
            ' moved forward gives 28 or 29 Feb, and this line turns it into 1 Feb.
            idaDispDay.Value = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ' **********************************************
    ' *  機能：担当者ボタンクリックイベント
    ' *  備考：
    ' **********************************************
    Private Sub btnUserCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserCd.Click
        Try
            'ユーザーマスターの検索
            Using Formclass As New frmLST000
                Dim Ret As frmLST000.Lst000_Return
                ' Opens the user master lookup list with no filter values; the lookup form is
                ' disposed when the Using block ends.
                Ret = Formclass.F_fncShow(MASTER_NO.USER, "", "", "", False)
                ' Code and name are copied only when the lookup reports a selection, so cancelling
                ' leaves the current entry untouched.
                If Ret.blnReturn = True Then
                    Me.iedUserCd.Text = Ret.strCode
                    Me.lblUserNm.Text = Ret.strName
                End If
            End Using

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ' **********************************************
    ' *  機能：担当者コード入力域のValidatingイベント
    ' *  備考：
    ' **********************************************
    Private Sub iedUserCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedUserCd.Validating
        Try
            ' Recomputes the name label whenever the code field is left, passing the button
            ' caption as the field label. This handler itself never sets e.Cancel.
            Me.lblUserNm.Text = G_fncCodeToName(MASTER_NO.USER, iedUserCd, btnUserCd.Text, "")
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ' **********************************************
    ' *  機能：印刷、Excel出力ボタンクリックイベント
    ' *  備考：
    ' **********************************************
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click, btnExcelOutput.Click
        Try
            ' At least one sheet must be chosen. Focus goes to the first check box so the user can
            ' tick one straight away.
            If Not chkAttendanceSheet.Checked AndAlso Not chkWorkSheet.Checked Then
                G_fncMsgBox(Me.grpOutList.Text & "を選択してください。", MsgBoxStyle.Exclamation, _
                                                                         My.Application.Info.Title)
                chkAttendanceSheet.Focus()
                Return
            End If

            '取引年月入力域の入力チェック
            If Not G_fncNeedCheck(idaDispDay, "日付", True, Nothing, Nothing, False, False) Then
                Exit Sub
            End If

            '担当者入力域の入力チェック
            If Not G_fncNeedCheck(iedUserCd, btnUserCd.Text, True, Nothing, Nothing, False, False) Then
                Exit Sub
            End If

            ' A typed date may carry any day, so it is snapped to the first of the month here, the
            ' same way the arrow buttons do it. This keeps the range below the same for any day in
            ' that month.
            idaDispDay.Value = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)

            ' Both range ends come from G_fncGetSettleDt on the first of the month, with selectors
            ' 3 and 4. The same pair feeds both sheet queries and the header cells of both Excel
            ' files.
            Dim datFrom As Date = G_fncGetSettleDt(idaDispDay.Value.Date, 3)
            Dim datTo As Date = G_fncGetSettleDt(idaDispDay.Value.Date, 4)

            ' Flags are 0 or 1 per sheet and are passed unchanged to frmRPT000. Example:
            ' attendance has rows and the work sheet has none, so the work-sheet message is shown,
            ' the sum is 1+0=1, and output goes ahead for attendance only.
            Dim bytAtData As Byte = 0
            Dim bytWkData As Byte = 0
            If chkAttendanceSheet.Checked Then
                ' This reader only probes HasRows and is closed by Using before any output.
                ' P_fncAttendanceSheet runs the same query again to read the rows.
                Using dbr As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(G_fncGetAtSheetSql(datFrom, datTo, iedUserCd.Text))
                    If dbr.HasRows Then
                        bytAtData = 1
                    Else
                        G_fncMsgBox("該当データが存在しません。（" & chkAttendanceSheet.Text & "）", MsgBoxStyle.Information, _
                                                                                                My.Application.Info.Title)
                    End If
                End Using
            End If
            If chkWorkSheet.Checked Then
                Using dbr As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(G_fncGetWkSheetSql(datFrom, datTo, iedUserCd.Text))
                    If dbr.HasRows Then
                        bytWkData = 1
                    Else
                        G_fncMsgBox("該当データが存在しません。（" & chkWorkSheet.Text & "）", MsgBoxStyle.Information, _
                                                                                            My.Application.Info.Title)
                    End If
                End Using
            End If

            ' When neither selected sheet has rows, nothing is output, but the month and user
            ' below are still saved.
            If bytAtData + bytWkData > 0 Then
                ' Print and Excel share this handler, so the button is told apart by reference.
                ' frmRPT000 receives the displayed month text, the user code and both flags.
                If sender.Equals(btnPrint) Then
                    Using objRPT000 As New frmRPT000
                        objRPT000.F_fncShow(Me, Me.Text, idaDispDay.Text, iedUserCd.Text, bytAtData, bytWkData, 0)
                    End Using
                Else
                    If bytAtData = 1 Then
                        ' A False result from the attendance export, given when no file path is
                        ' obtained, ends the handler. The work-sheet export and the save to
                        ' G_stcAtInfo are then skipped.
                        If Not P_fncAttendanceSheet(datFrom, datTo) Then
                            Exit Sub
                        End If
                    End If
                    If bytWkData = 1 Then
                        ' The work-sheet export's Boolean result is not checked; its errors still
                        ' reach the catch below.
                        Call P_fncWorkSheet(datFrom, datTo)
                    End If
                End If
            End If

            ' Remembers the month and user for the next Load; only reached when validation passed
            ' and no export stopped early.
            G_stcAtInfo.datDate = CStr(idaDispDay.Value.Date)
            G_stcAtInfo.strUserCd = Me.iedUserCd.Text


        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ' **********************************************
    ' *  機能：閉じるボタンクリックイベント
    ' *  備考：
    ' **********************************************
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Closing raises FormClosed, which disposes the form.
            Me.Close()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region


    '***** 関数 *********************************************************************************
#Region "関数"

    ''' <summary>
    ''' 帳票出力画面（frmRPT000）が実行する帳票を返す
    ''' </summary>
    Public Function G_fncGetReport() As Object
        ' Returns a fresh report instance on every call.
        Return New rptRPT501
    End Function

    ''' <summary>
    ''' Writes the attendance Excel file for the range and the entered user. Returns False only when
    ''' G_fncGetFilePath fails. When the query has no rows it shows a message and still returns
    ''' True. The dates are passed ByRef but are not changed.
    ''' </summary>
    Private Function P_fncAttendanceSheet(ByRef datFrom As Date, ByRef datTo As Date) As Boolean
        Try
            P_fncAttendanceSheet = True
            Dim strTemp As String = ""
            Dim strPath As String = ""
            Me.Cursor = Cursors.WaitCursor
            Using dbr As System.Data.Common.DbDataReader = _
                                G_objDbClient.ExecuteReader(G_fncGetAtSheetSql(datFrom, datTo, iedUserCd.Text))
                If dbr.HasRows Then
                    ' The output file name is read from system config under "<form name>.FILE_NM"
                    ' with arguments "1", 1. When that yields an empty string, the check box
                    ' caption is used instead.
                    strTemp = Me.Name & ".FILE_NM"
                    strTemp = G_fncGetSystemConfig(strTemp, "1", 1)
                    If strTemp = "" Then
                        strTemp = chkAttendanceSheet.Text
                    End If
                    ' Only when a path is obtained is anything written. Otherwise the open reader
                    ' is simply closed and False is returned.
                    If G_fncGetFilePath(strTemp, strPath) Then
                        ' Repaints the form and sets the wait cursor again before the Excel write,
                        ' which may take a while.
                        Me.Refresh()
                        Me.Cursor = Cursors.WaitCursor
                        Using objEXCEL As New TORVAVIK.Win.Utility.Excel
                            ' Starts from an all-zero structure; GetConfig fills it in place
                            ' because it runs on this local value. Any code missing from SAT001
                            ' leaves its row or column at 0.
                            Dim Conf As AtShtConfig = Nothing
                            Conf.GetConfig()
                            Dim objCpy As New CompanyMaster("")
                            ' Detail rows start at the configured row and move down one per
                            ' record, with no page break on this sheet.
                            Dim intRow As Integer = Conf.intDetailStartRow
                            objEXCEL.FilePath = strPath
                            objEXCEL.FileName = strTemp
                            'テンプレート取り込み
                            objEXCEL.Open(Application.StartupPath & G_ATTENDANCE_SHEET)
                            'システム日付設定
                            objEXCEL.CellsValue(Conf.intSysdateRow, Conf.intSysdateCol, G_objDbClient.Sysdate())
                            '会社名設定
                            objEXCEL.CellsValue(Conf.intCompanyNmRow, Conf.intCompanyNmCol, objCpy.strCompanyNm)
                            '年
                            objEXCEL.CellsValue(Conf.intYearRow, Conf.intYearCol, idaDispDay.Value.Year)
                            '月
                            objEXCEL.CellsValue(Conf.intMonthRow, Conf.intMonthCol, idaDispDay.Value.Month)
                            '日付From
                            objEXCEL.CellsValue(Conf.intDateFromRow, Conf.intDateFromCol, datFrom)
                            '日付To
                            objEXCEL.CellsValue(Conf.intDateToRow, Conf.intDateToCol, datTo)
                            '担当者
                            objEXCEL.CellsValue(Conf.intUserNmRow, Conf.intUserNmCol, lblUserNm.Text)

                            ' Each field is joined with "" so a DBNull value is written as an
                            ' empty string rather than failing.
                            Do While dbr.Read()
                                '日付
                                objEXCEL.CellsValue(intRow, Conf.intWorkDtCol, dbr.Item("WORK_DT") & "")
                                '開始時刻
                                objEXCEL.CellsValue(intRow, Conf.intStartTimeCol, dbr.Item("START_TIME") & "")
                                '終了時刻
                                objEXCEL.CellsValue(intRow, Conf.intEndTimeCol, dbr.Item("END_TIME") & "")
                                '休憩時間
                                objEXCEL.CellsValue(intRow, Conf.intBreakTimeCol, dbr.Item("BREAK_TIME") & "")
                                '業務時間
                                objEXCEL.CellsValue(intRow, Conf.intWorkTimeCol, dbr.Item("WORK_TIME") & "")
                                '予備時間1
                                objEXCEL.CellsValue(intRow, Conf.intReserveTime1Col, dbr.Item("RESERVE_TIME1") & "")
                                '予備時間2
                                objEXCEL.CellsValue(intRow, Conf.intReserveTime2Col, dbr.Item("RESERVE_TIME2") & "")
                                '作業内容
                                objEXCEL.CellsValue(intRow, Conf.intWorkKindNmCol, dbr.Item("WORK_KIND_NM") & "")
                                '摘要
                                objEXCEL.CellsValue(intRow, Conf.intMemoCol, dbr.Item("MEMO") & "")
                                intRow += 1
                            Loop

                            '集計欄設定
                            Using dbr2 As System.Data.Common.DbDataReader = _
                                G_objDbClient.ExecuteReader(G_fncGetAtSheetSumSql(datFrom, datTo, iedUserCd.Text))
                                ' Only the first row of the totals query is used. With no row, the
                                ' total cells keep whatever the template holds.
                                If dbr2.Read() Then
                                    '休憩時間合計
                                    objEXCEL.CellsValue(Conf.intSumBreakTimeRow, Conf.intSumBreakTimeCol, dbr2.Item("BREAK_TIME") & "")

                                    '作業時間合計
                                    objEXCEL.CellsValue(Conf.intSumWorkTimeRow, Conf.intSumWorkTimeCol, dbr2.Item("WORK_TIME") & "")

                                    '予備1時間合計
                                    objEXCEL.CellsValue(Conf.intSumReserveTime1Row, Conf.intSumReserveTime1Col, dbr2.Item("RESERVE_TIME1") & "")

                                    '予備2時間合計
                                    objEXCEL.CellsValue(Conf.intSumReserveTime2Row, Conf.intSumReserveTime2Col, dbr2.Item("RESERVE_TIME2") & "")
                                End If
                            End Using

                            '作業別集計設定
                            Using dbr3 As System.Data.Common.DbDataReader = _
                                G_objDbClient.ExecuteReader(G_fncGetAtSheetWorkKindSql(datFrom, datTo, iedUserCd.Text))
                                ' Each work-kind row brings its own title and count cell
                                ' coordinates, so this block's layout comes from the query rather
                                ' than from Conf.
                                Do While dbr3.Read()
                                    '項目設定
                                    objEXCEL.CellsValue(UtilNumber.ToInt(dbr3.Item("TITLE_ROW") & ""), UtilNumber.ToInt(dbr3.Item("TITLE_COL") & ""), dbr3.Item("WORK_KIND_NM") & "")
                                    '日数設定
                                    objEXCEL.CellsValue(UtilNumber.ToInt(dbr3.Item("COUNT_ROW") & ""), UtilNumber.ToInt(dbr3.Item("COUNT_COL") & ""), UtilNumber.ToInt(dbr3.Item("CNT") & ""))
                                Loop
                            End Using

                            ' The workbook is saved and closed before the Excel object is disposed
                            ' by End Using.
                            objEXCEL.SaveClose(True)
                        End Using
                    Else
                        P_fncAttendanceSheet = False
                    End If
                Else
                    G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, _
                                                            My.Application.Info.Title)
                End If
            End Using
        Catch
            ' Rethrows so btnPrint_Click shows the message; Finally resets the cursor on both
            ' success and failure.
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Cell coordinates for the attendance template: a row/column pair per header and total cell, a
    ''' start/end row for the details and one column per detail field.
    ''' </summary>
    Private Structure AtShtConfig
        Dim intSysdateRow As Integer
        Dim intSysdateCol As Integer
        Dim intCompanyNmRow As Integer
        Dim intCompanyNmCol As Integer
        Dim intYearRow As Integer
        Dim intYearCol As Integer
        Dim intMonthRow As Integer
        Dim intMonthCol As Integer
        Dim intDateFromRow As Integer
        Dim intDateFromCol As Integer
        Dim intDateToRow As Integer
        Dim intDateToCol As Integer
        Dim intUserNmRow As Integer
        Dim intUserNmCol As Integer
        Dim intSumBreakTimeRow As Integer
        Dim intSumBreakTimeCol As Integer
        Dim intSumWorkTimeRow As Integer
        Dim intSumWorkTimeCol As Integer
        Dim intSumReserveTime1Row As Integer
        Dim intSumReserveTime1Col As Integer
        Dim intSumReserveTime2Row As Integer
        Dim intSumReserveTime2Col As Integer
        Dim intDetailStartRow As Integer
        Dim intDetailEndRow As Integer
        Dim intWorkDtCol As Integer
        Dim intStartTimeCol As Integer
        Dim intEndTimeCol As Integer
        Dim intBreakTimeCol As Integer
        Dim intWorkTimeCol As Integer
        Dim intReserveTime1Col As Integer
        Dim intReserveTime2Col As Integer
        Dim intWorkKindNmCol As Integer
        Dim intMemoCol As Integer

        ''' <summary>
        ''' Reads SAT001 rows of kind AT_SHT.CONFIG. CODE chooses the target pair; VALUE1/VALUE2
        ''' give row and column, or start and end row for code 90. Code 91 gives nine detail columns
        ''' in VALUE1 to VALUE9. Unknown codes are ignored, and a repeated code overwrites the
        ''' earlier one. Example: CODE "01" with VALUE1 "2" and VALUE2 "5" sets the system-date cell
        ''' to row 2, column 5.
        ''' </summary>
        Sub GetConfig()
            Try
                Using Dbr As System.Data.Common.DbDataReader = _
                            G_objDbClient.ExecuteReader("SELECT * FROM SAT001 WHERE KIND_CD LIKE 'AT_SHT.CONFIG'")
                    Do While Dbr.Read()
                        Select Case Dbr.Item("CODE") & ""
                            Case "01"
                                intSysdateRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intSysdateCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "02"
                                intCompanyNmRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intCompanyNmCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "03"
                                intYearRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intYearCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "04"
                                intMonthRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intMonthCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "05"
                                intDateFromRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intDateFromCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "06"
                                intDateToRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intDateToCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "07"
                                intUserNmRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intUserNmCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "10"
                                intSumBreakTimeRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intSumBreakTimeCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "11"
                                intSumWorkTimeRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intSumWorkTimeCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "12"
                                intSumReserveTime1Row = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intSumReserveTime1Col = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "13"
                                intSumReserveTime2Row = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intSumReserveTime2Col = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "90"
                                intDetailStartRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intDetailEndRow = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "91"
                                intWorkDtCol = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intStartTimeCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                                intEndTimeCol = UtilNumber.ToInt(Dbr.Item("VALUE3") & "")
                                intBreakTimeCol = UtilNumber.ToInt(Dbr.Item("VALUE4") & "")
                                intWorkTimeCol = UtilNumber.ToInt(Dbr.Item("VALUE5") & "")
                                intReserveTime1Col = UtilNumber.ToInt(Dbr.Item("VALUE6") & "")
                                intReserveTime2Col = UtilNumber.ToInt(Dbr.Item("VALUE7") & "")
                                intWorkKindNmCol = UtilNumber.ToInt(Dbr.Item("VALUE8") & "")
                                intMemoCol = UtilNumber.ToInt(Dbr.Item("VALUE9") & "")
                        End Select
                    Loop
                End Using
            Catch
                Throw
            End Try
        End Sub
    End Structure

    ''' <summary>
    ''' Writes the work-sheet Excel file, splitting details over several sheets when they pass the
    ''' configured end row. The return values and the no-data behaviour match P_fncAttendanceSheet.
    ''' </summary>
    Private Function P_fncWorkSheet(ByRef datFrom As Date, ByRef datTo As Date) As Boolean
        Try
            P_fncWorkSheet = True
            Dim strTemp As String = ""
            Dim strPath As String = ""
            Me.Cursor = Cursors.WaitCursor
            Using dbr As System.Data.Common.DbDataReader = _
                                G_objDbClient.ExecuteReader(G_fncGetWkSheetSql(datFrom, datTo, iedUserCd.Text))
                If dbr.HasRows Then
                    strTemp = Me.Name & ".FILE_NM"
                    ' Same file-name lookup as the attendance sheet but with third argument 2; it
                    ' falls back to the work-sheet check box caption.
                    strTemp = G_fncGetSystemConfig(strTemp, "1", 2)
                    If strTemp = "" Then
                        strTemp = chkWorkSheet.Text
                    End If
                    If G_fncGetFilePath(strTemp, strPath) Then
                        Me.Refresh()
                        Me.Cursor = Cursors.WaitCursor
                        Using objEXCEL As New TORVAVIK.Win.Utility.Excel
                            Dim Conf As WkShtConfig = Nothing
                            Conf.GetConfig()
                            Dim objCpy As New CompanyMaster("")
                            ' intSeq counts sheets and lonSum totals PRICE across every sheet, not
                            ' per sheet.
                            Dim intRow As Integer = Conf.intDetailStartRow
                            Dim intSeq As Integer = 1
                            Dim lonSum As Long = 0
                            objEXCEL.FilePath = strPath
                            objEXCEL.FileName = strTemp
                            'テンプレート取り込み
                            objEXCEL.Open(Application.StartupPath & G_WORK_SHEET)
                            'システム日付設定
                            objEXCEL.CellsValue(Conf.intSysdateRow, Conf.intSysdateCol, G_objDbClient.Sysdate())
                            '会社名設定
                            objEXCEL.CellsValue(Conf.intCompanyNmRow, Conf.intCompanyNmCol, objCpy.strCompanyNm)
                            '年
                            objEXCEL.CellsValue(Conf.intYearRow, Conf.intYearCol, idaDispDay.Value.Year)
                            '月
                            objEXCEL.CellsValue(Conf.intMonthRow, Conf.intMonthCol, idaDispDay.Value.Month)
                            '日付From
                            objEXCEL.CellsValue(Conf.intDateFromRow, Conf.intDateFromCol, datFrom)
                            '日付To
                            objEXCEL.CellsValue(Conf.intDateToRow, Conf.intDateToCol, datTo)
                            '担当者
                            objEXCEL.CellsValue(Conf.intUserNmRow, Conf.intUserNmCol, lblUserNm.Text)

                            Do While dbr.Read()
                                ' A full sheet is closed off before the next record is written.
                                ' Only on the first overflow is the current sheet renamed
                                ' "name(1)". The full sheet's total cell gets "*****", the row is
                                ' reset and a copy named with the next number takes the remaining
                                ' records. Example with detail rows 10 to 39 and 45 records:
                                ' records 1 to 30 fill sheet (1), and records 31 to 45 fill rows
                                ' 10 to 24 of sheet (2).
                                If intRow > Conf.intDetailEndRow Then
                                    ' If all records fit on one sheet, it keeps its template name
                                    ' with no number.
                                    If intSeq = 1 Then
                                        'シート名設定
                                        objEXCEL.SheetSetName(strTemp & "(" & intSeq.ToString() & ")")
                                    End If
                                    objEXCEL.CellsValue(Conf.intSumPriceRow, Conf.intSumPriceCol, "*****")

                                    intRow = Conf.intDetailStartRow
                                    intSeq += 1
                                    'コピー
                                    objEXCEL.SheetCopy(strTemp & "(" & intSeq.ToString() & ")")
                                End If
                                '日付
                                objEXCEL.CellsValue(intRow, Conf.intWorkDtCol, dbr.Item("WORK_DT") & "")
                                '出発地
                                objEXCEL.CellsValue(intRow, Conf.intDepartureCol, dbr.Item("DEPARTURE") & "")
                                '到着地
                                objEXCEL.CellsValue(intRow, Conf.intArrivalCol, dbr.Item("ARRIVAL") & "")
                                '交通機関
                                objEXCEL.CellsValue(intRow, Conf.intTransportCol, dbr.Item("TRANSPORT") & "")
                                '金額
                                objEXCEL.CellsValue(intRow, Conf.intPriceCol, dbr.Item("PRICE") & "")
                                '摘要
                                objEXCEL.CellsValue(intRow, Conf.intMemoCol, dbr.Item("MEMO") & "")

                                ' PRICE is written as text above but converted to Long here for
                                ' the grand total.
                                lonSum += UtilNumber.ToLong(dbr.Item("PRICE") & "")

                                intRow += 1
                            Loop
                            ' Clears every detail row after the last record up to the end row, so
                            ' those rows hold nothing from an earlier sheet or from the template.
                            ' In the example above, this clears rows 25 to 39 of sheet (2).
                            Do While intRow <= Conf.intDetailEndRow
                                objEXCEL.CellsValue(intRow, Conf.intWorkDtCol, "")
                                objEXCEL.CellsValue(intRow, Conf.intDepartureCol, "")
                                objEXCEL.CellsValue(intRow, Conf.intArrivalCol, "")
                                objEXCEL.CellsValue(intRow, Conf.intTransportCol, "")
                                objEXCEL.CellsValue(intRow, Conf.intPriceCol, "")
                                objEXCEL.CellsValue(intRow, Conf.intMemoCol, "")

                                intRow += 1
                            Loop

                            '集計欄設定
                            objEXCEL.CellsValue(Conf.intSumPriceRow, Conf.intSumPriceCol, lonSum)

                            objEXCEL.SaveClose(True)
                        End Using
                    Else
                        P_fncWorkSheet = False
                    End If
                Else
                    G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, _
                                                            My.Application.Info.Title)
                End If
            End Using
        Catch
            ' Rethrows to btnPrint_Click; Finally restores the default cursor either way.
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Cell coordinates for the work-sheet template: header pairs, one total cell, the detail
    ''' start/end rows and six detail columns.
    ''' </summary>
    Private Structure WkShtConfig
        Dim intSysdateRow As Integer
        Dim intSysdateCol As Integer
        Dim intCompanyNmRow As Integer
        Dim intCompanyNmCol As Integer
        Dim intYearRow As Integer
        Dim intYearCol As Integer
        Dim intMonthRow As Integer
        Dim intMonthCol As Integer
        Dim intDateFromRow As Integer
        Dim intDateFromCol As Integer
        Dim intDateToRow As Integer
        Dim intDateToCol As Integer
        Dim intUserNmRow As Integer
        Dim intUserNmCol As Integer
        Dim intSumPriceRow As Integer
        Dim intSumPriceCol As Integer
        Dim intDetailStartRow As Integer
        Dim intDetailEndRow As Integer
        Dim intWorkDtCol As Integer
        Dim intDepartureCol As Integer
        Dim intArrivalCol As Integer
        Dim intTransportCol As Integer
        Dim intPriceCol As Integer
        Dim intMemoCol As Integer

        ''' <summary>
        ''' Same scheme as AtShtConfig.GetConfig but for kind WK_SHT.CONFIG. Code 10 sets the single
        ''' price total cell and code 91 sets six detail columns from VALUE1 to VALUE6. The end row
        ''' from code 90 drives the sheet splitting in P_fncWorkSheet.
        ''' </summary>
        Sub GetConfig()
            Try
                Using Dbr As System.Data.Common.DbDataReader = _
                            G_objDbClient.ExecuteReader("SELECT * FROM SAT001 WHERE KIND_CD LIKE 'WK_SHT.CONFIG'")
                    Do While Dbr.Read()
                        Select Case Dbr.Item("CODE") & ""
                            Case "01"
                                intSysdateRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intSysdateCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "02"
                                intCompanyNmRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intCompanyNmCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "03"
                                intYearRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intYearCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "04"
                                intMonthRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intMonthCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "05"
                                intDateFromRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intDateFromCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "06"
                                intDateToRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intDateToCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "07"
                                intUserNmRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intUserNmCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "10"
                                intSumPriceRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intSumPriceCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "90"
                                intDetailStartRow = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intDetailEndRow = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                            Case "91"
                                intWorkDtCol = UtilNumber.ToInt(Dbr.Item("VALUE1") & "")
                                intDepartureCol = UtilNumber.ToInt(Dbr.Item("VALUE2") & "")
                                intArrivalCol = UtilNumber.ToInt(Dbr.Item("VALUE3") & "")
                                intTransportCol = UtilNumber.ToInt(Dbr.Item("VALUE4") & "")
                                intPriceCol = UtilNumber.ToInt(Dbr.Item("VALUE5") & "")
                                intMemoCol = UtilNumber.ToInt(Dbr.Item("VALUE6") & "")
                        End Select
                    Loop
                End Using
            Catch
                Throw
            End Try
        End Sub
    End Structure

#End Region



End Class
