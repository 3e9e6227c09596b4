' Produces an Excel workbook that totals worked hours, overtime, late-night hours and transport
' cost for each month and each user over a chosen range of months. The Excel button checks the
' inputs, moves both dates to the first of their months and reads the user list. That open reader
' is handed to F_fncExcelOut, which gives each user a four-column block and stores the block's
' first column in a hashtable. A second query for each month sums the figures over the period
' returned by G_fncGetSettleDt and fills one row, and a final row totals each column with R1C1
' formulas. The user code picker and the Validating handler keep the code box and the name label
' in step.
Imports SolveRix.modBaseConstant
Imports SolveRix.modBaseFunction
Imports SolveRix.modBaseVariable
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Common.Utility.UtilString
Imports TORVAVIK.Common.Utility.UtilDate
Imports TORVAVIK.Common.Utility.UtilNumber
Imports TORVAVIK.Win.Utility.Excel
Imports SolveRix.modBaseConstant.MASTER_NO
Imports System.Text
Imports TORVAVIK.Win.Utility

''' <summary>
''' 名称：月別勤務時間・交通費集計表
''' 機能：月別勤務時間・交通費集計表
''' </summary>
''' <remarks></remarks>
Public Class frmRPT503

#Region " メンバー変数定義 "

#End Region

#Region " コントロール [Load] イベント "

    ''' <summary>
    ''' フォーム [Load] イベントプロシージャ
    ''' </summary>
    ''' <param name="sender">[Load] イベント発生オブジェクト</param>
    ''' <param name="e">イベントのデータ</param>
    ''' <remarks></remarks>
    Private Sub frmRPT503_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Controls are cleared first so that the configuration and default dates set below are
            ' not wiped out afterwards.
            Call G_fncClearControl(Me)

            ' The two date boxes are configured with argument 1 and the user code box with 0. The
            ' date boxes then both default to G_stcAtInfo.datDate, so a single-month report is
            ' ready by default.
            Call G_fncSetInputManConfig(idaWorkDtFrom, 1)
            Call G_fncSetInputManConfig(idaWorkDtTo, 1)

            Call G_fncSetInputManConfig(iedUserCd, 0)


            '初期値設定
            idaWorkDtFrom.SetValue(G_stcAtInfo.datDate)
            idaWorkDtTo.SetValue(G_stcAtInfo.datDate)
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' フォーム [FormClosed] イベントプロシージャ
    ''' </summary>
    ''' <param name="sender">[FormClosed] イベント発生オブジェクト</param>
    ''' <param name="e">イベントのデータ</param>
    ''' <remarks></remarks>
    Private Sub frmRPT503_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Disposing on close releases the form and its controls right after the user closes
            ' it.
            Me.Dispose()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region " コントロール [Click] イベント "

#Region " 担当者 [Click] イベント "

    ''' <summary>
    ''' ボタン [Click] イベントプロシージャ
    ''' </summary>
    ''' <param name="sender">[Click] イベント発生オブジェクト</param>
    ''' <param name="e">イベントのデータ</param>
    ''' <remarks></remarks>
    Private Sub btnUserCd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUserCd.Click
        Try
            ' The Using block disposes the lookup form once it returns. The code box and name
            ' label change only when the lookup reports a selection (blnReturn True), so
            ' cancelling keeps the current values.
            Using objForm As New frmLST000
                Dim stcReturn As frmLST000.Lst000_Return
                stcReturn = objForm.F_fncShow(MASTER_NO.USER, "", "", "", False)
                If stcReturn.blnReturn = True Then
                    iedUserCd.Text = stcReturn.strCode
                    lblUserNm.Text = stcReturn.strName
                End If
            End Using
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

    Private Sub iedUserCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedUserCd.Validating
        Try
            ' This runs whenever the code box loses focus, so a typed or cleared code refreshes
            ' the name label through G_fncCodeToName. Focus is never held here because e.Cancel is
            ' not set.
            lblUserNm.Text = G_fncCodeToName(MASTER_NO.USER, iedUserCd, btnUserCd.Text, "")
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#Region " Excel出力 [Click] イベント "

    ''' <summary>
    ''' ボタン [Click] イベントプロシージャ
    ''' </summary>
    ''' <param name="sender">[Click] イベント発生オブジェクト</param>
    ''' <param name="e">イベントのデータ</param>
    ''' <remarks></remarks>
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles btnExcelOutput.Click
        Try
            Dim strFileName As String = ""
            Dim strFilePath As String = ""

            Dim objRdr As System.Data.Common.DbDataReader

            '************************************************************
            '* 入力チェック
            '************************************************************

            If Not G_fncNeedCheck(idaWorkDtFrom, lblWorkDt.Text, True, Nothing, Nothing, False, False) Then Exit Sub
            ' Each check exits the handler on failure, before any date is changed or the database
            ' is read.
            If Not G_fncNeedCheck(idaWorkDtTo, lblWorkDt.Text, True, Nothing, Nothing, False, False) Then Exit Sub
            If Not G_fncNeedCheck(iedUserCd, btnUserCd.Text, True, Nothing, Nothing, False, False) Then Exit Sub

            ' Only the year and month matter. Both dates move to the 1st of their month, so the
            ' comparison and the month loop in F_fncExcelOut step in whole months. For example, a
            ' From on the 20th and a To on the 5th of the following month become the 1st of each
            ' month, which gives two rows.
            idaWorkDtFrom.Value = New Date(idaWorkDtFrom.Value.Year, idaWorkDtFrom.Value.Month, 1)
            idaWorkDtTo.Value = New Date(idaWorkDtTo.Value.Year, idaWorkDtTo.Value.Month, 1)

            ' This check runs after the move to the 1st, so only the months take part in the
            ' comparison.
            If Not G_fncDateCompareCheck(idaWorkDtFrom, idaWorkDtTo, lblWorkDt.Text) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            Dim strSQL As New StringBuilder

#Region " SQL文作成 "


            strSQL.Append(" SELECT [BMT001].[USER_CD] ")
            strSQL.Append("       ,[BMT001].[USER_NM] ")
            strSQL.Append(" FROM   [BMT001] ")
            strSQL.Append(" WHERE  [BMT001].[DEL_FLG] = 0 ")
            ' "9".PadLeft(3, "9"c) yields "999", so user code 999 is left out. The same condition
            ' is repeated in the monthly query in F_fncExcelOut, and both must change together or
            ' the hashtable lookups will miss rows.
            strSQL.Append(" AND    [BMT001].[USER_CD] <> ").Append(UtilString.ToSql("9".PadLeft(3, "9"c))) '自給員を除く
            ' When a user code is entered, only that user is listed, and the sheet gets a single
            ' four-column block.
            If iedUserCd.Text <> "" Then

                strSQL.Append(" AND ")
                strSQL.Append(" [BMT001].[USER_CD] = ").Append(iedUserCd.ToSql())


            End If
            ' Ordering by OUT_ORDER and then USER_CD fixes the left-to-right order of the user
            ' blocks in the sheet.
            strSQL.Append(" ORDER BY ")
            strSQL.Append("     [BMT001].[OUT_ORDER] ")
            strSQL.Append("    ,[BMT001].[USER_CD] ")

#End Region

            'SQL文実行()
            objRdr = G_objDbClient.ExecuteReader(strSQL.ToString)

            Using objRdr

                ' HasRows guards the export. With no users, no workbook is opened, and
                ' F_fncExcelOut can rely on at least one user, so its last-column letter is always
                ' set.
                If objRdr.HasRows = True Then

                    ' The file name comes from the system config key built from the form name, and
                    ' falls back to the form's text when empty. G_fncGetFilePath then supplies the
                    ' folder, and a False result ends the export without writing.
                    strFileName = G_fncGetSystemConfig(Me.Name & ".FILE_NM", "1", 1)
                    '// [ファイル名]取得 
                    If strFileName = "" Then strFileName = Me.P_fncGetMeText

                    '// [ファイル保存場所]取得 
                    If G_fncGetFilePath(strFileName, strFilePath) Then

                        ' The reader is still open here and is read to the end by F_fncExcelOut;
                        ' the surrounding Using closes it afterwards.
                        Call F_fncExcelOut(objRdr, strFileName, strFilePath)

                    End If
                Else
                    Call G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, My.Application.Info.Title)
                End If

            End Using

        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' The Finally block resets the cursor on every exit, including the early Exit Sub
            ' checks inside the Try and the errors shown by the Catch.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region " 閉じる [Click] イベント "

    ''' <summary>
    ''' ボタン [Click] イベントプロシージャ
    ''' </summary>
    ''' <param name="sender">[Click] イベント発生オブジェクト</param>
    ''' <param name="e">イベントのデータ</param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                    Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region


#End Region

#Region " 関数 "

#Region " Excel出力処理 "

    ''' <summary>
    ''' Excel出力処理
    ''' </summary>
    ''' <returns>True:終了 False:異常終了</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function F_fncExcelOut(ByRef objRdr As System.Data.Common.DbDataReader, _
                                   ByRef strFileName As String, _
                                   ByRef strFilePath As String) As Boolean

        Try

            ' Refreshing repaints the form before the long Excel work begins.
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor

            Using objExcel As New Excel

            objExcel.FilePath = strFilePath         '出力先ファイルパス
            objExcel.FileName = strFileName         '出力先ファイル名
            ' The page header codes set the font and size (16 for the title, 10 for the period
            ' line). vbCr splits the header into two lines: the file name, then the From–To
            ' period.
            objExcel.CenterHeader = "&""ＭＳ ゴシック,標準""&16" & strFileName & vbCr & "&""ＭＳ ゴシック,標準""&10 " & lblWorkDt.Text & "：" & idaWorkDtFrom.Text & "～" & idaWorkDtTo.Text
            objExcel.FitToPagesWide = False
            objExcel.FitToPagesTall = False
            objExcel.Zoom = 85

            objExcel.CenterHorizontally = False
            objExcel.CenterVertically = False

            ' Rows 1–2 and column A repeat on every printed page, so names and months stay visible
            ' when the sheet spans several pages.
            objExcel.PrintTitleRows = "$1:$2"
            objExcel.PrintTitleColumns = "$A:$A"

            'オープン
            objExcel.Open()

            ' Column A's header cell is merged over both header rows, matching the two-row user
            ' headers.
            objExcel.RangeMerge("A1:A2")
            objExcel.ColumnsColumnWidth("A:A", 10)

            objExcel.CellsValue(1, 1, "年月")
            objExcel.CellsHorizontalAlignment(1, 1, Excel.XlHAlign.xlHAlignCenter)
            objExcel.CellsVerticalAlignment(1, 1, Excel.XlVAlign.xlVAlignBottom)

            Dim htUser As New Hashtable
            Dim intCol As Integer = 2
            Dim strLastCell As String = ""
            ' Each user takes four columns starting at intCol. With two users, the first gets B–E
            ' and the second F–I, and intCol ends at 10. Hashtable.Add throws on a repeated user
            ' code, which ends the export through the Catch.
            While objRdr.Read()

                '担当者コード保持
                htUser.Add(objRdr("USER_CD") & "", intCol)

                objExcel.RangeMerge(objExcel.ToAlphabet(intCol) & "1" & ":" & objExcel.ToAlphabet(intCol + 3) & "1")

                '担当者名
                objExcel.CellsValue(1, intCol, objRdr("USER_NM") & "")

                '実勤時間
                objExcel.CellsValue(2, intCol, "実勤")
                '残業時間
                objExcel.CellsValue(2, intCol + 1, "残業")
                '深夜時間
                objExcel.CellsValue(2, intCol + 2, "深夜")
                '交通費
                objExcel.CellsValue(2, intCol + 3, "交通費")

                objExcel.RangeHorizontalAlignment(objExcel.ToAlphabet(intCol) & "2" & ":" & objExcel.ToAlphabet(intCol + 3) & "2", Excel.XlHAlign.xlHAlignCenter)

                objExcel.ColumnsColumnWidth(objExcel.ToAlphabet(intCol) & ":" & objExcel.ToAlphabet(intCol + 3), 8.5)

                ' The three time columns show two decimals and the transport column shows whole
                ' numbers, with negatives in red, using the local format syntax.
                objExcel.ColumnsNumberFormatLocal(objExcel.ToAlphabet(intCol) & ":" & objExcel.ToAlphabet(intCol + 2), "#,##0.00;[赤]-#,##0.00")
                objExcel.ColumnsNumberFormatLocal(objExcel.ToAlphabet(intCol + 3) & ":" & objExcel.ToAlphabet(intCol + 3), "#,##0;[赤]-#,##0")

                ' This is overwritten for each user, so after the loop it holds the letter of the
                ' last user's transport column, which is the right edge of the border range.
                strLastCell = objExcel.ToAlphabet(intCol + 3)

                intCol += 4

            End While

            '*******************************************************************
            '年月別
            Dim dtmTargetDtFr As GrapeCity.Win.Input.DateTimeEx = idaWorkDtFrom.Value.Date
            Dim intRow As Integer = 3

            ' There is one row per month from From to To inclusive. Because both dates sit on the
            ' 1st, adding a month on each pass lands exactly on To. Three months give rows 3, 4
            ' and 5, leaving intRow at 6 for the totals.
            Do While dtmTargetDtFr <= idaWorkDtTo.Value.Date

                ' The leading apostrophe keeps the yyyy/MM text from being turned into a date by
                ' Excel.
                objExcel.CellsValue(intRow, 1, "'" & dtmTargetDtFr.ToString("yyyy/MM"))

                '対象期間FROM TO取得
                Dim dtmKikanFr As Date = G_fncGetSettleDt(dtmTargetDtFr, 3)
                Dim dtmKikanTo As Date = G_fncGetSettleDt(dtmTargetDtFr, 4)

                Dim strSQL As New StringBuilder

#Region " SQL文作成 "

                strSQL.Append(" SELECT [BMT001].[USER_CD] ")

                '実勤時間
                strSQL.Append("       ,[BDT501].[BREAK_TIME] ")
                strSQL.Append("       ,[BDT501].[WORK_TIME] ")
                '残業時間
                strSQL.Append("       ,[BDT501].[RESERVE_TIME1] ")
                '深夜時間
                strSQL.Append("       ,[BDT501].[RESERVE_TIME2] ")

                '交通費
                strSQL.Append("       ,[BDT502].[PRICE] ")

                strSQL.Append(" FROM  ([BMT001] ")

                ' Each subquery sums its table per user within the range before joining, so each
                ' user stays one row. Joining the raw BDT501 and BDT502 rows first would multiply
                ' each sum by the other table's row count. A user with no records still appears,
                ' with null sums.
                strSQL.Append(" LEFT OUTER JOIN ( ")
                strSQL.Append(" SELECT [BDT501].[USER_CD]            AS USER_CD ")
                strSQL.Append("       ,SUM([BDT501].[BREAK_TIME])    AS BREAK_TIME ")
                strSQL.Append("       ,SUM([BDT501].[WORK_TIME])     AS WORK_TIME ")
                strSQL.Append("       ,SUM([BDT501].[RESERVE_TIME1]) AS RESERVE_TIME1 ")
                strSQL.Append("       ,SUM([BDT501].[RESERVE_TIME2]) AS RESERVE_TIME2 ")
                strSQL.Append(" FROM   [BDT501] ")
                strSQL.Append(" WHERE  [BDT501].[WORK_DT] >= ").Append(UtilDate.ToSql(dtmKikanFr))
                strSQL.Append(" AND    [BDT501].[WORK_DT] <= ").Append(UtilDate.ToSql(dtmKikanTo, SqlDateMember.Date))
                strSQL.Append(" GROUP BY ")
                strSQL.Append("        [BDT501].[USER_CD] ")
                strSQL.Append(" ) AS BDT501 ")

                strSQL.Append(" ON [BDT501].[USER_CD] = [BMT001].[USER_CD]) ")

                strSQL.Append(" LEFT OUTER JOIN ( ")
                strSQL.Append(" SELECT [BDT502].[USER_CD]    AS USER_CD ")
                strSQL.Append("       ,SUM([BDT502].[PRICE]) AS PRICE ")
                strSQL.Append(" FROM   [BDT502] ")
                strSQL.Append(" WHERE  [BDT502].[WORK_DT] >= ").Append(UtilDate.ToSql(dtmKikanFr))
                strSQL.Append(" AND    [BDT502].[WORK_DT] <= ").Append(UtilDate.ToSql(dtmKikanTo, SqlDateMember.Date))
                strSQL.Append(" GROUP BY ")
                strSQL.Append("        [BDT502].[USER_CD] ")
                strSQL.Append(" ) AS BDT502 ")

                strSQL.Append(" ON [BDT502].[USER_CD] = [BMT001].[USER_CD] ")
                strSQL.Append(" WHERE  [BMT001].[DEL_FLG] = 0 ")
                strSQL.Append(" AND    [BMT001].[USER_CD] <> ").Append(UtilString.ToSql("9".PadLeft(3, "9"c))) '自給員を除く
                If iedUserCd.Text <> "" Then

                    strSQL.Append(" AND ")
                    strSQL.Append(" [BMT001].[USER_CD] = ").Append(iedUserCd.ToSql())


                End If
                strSQL.Append(" ORDER BY ")
                strSQL.Append("     [BMT001].[OUT_ORDER] ")
                strSQL.Append("    ,[BMT001].[USER_CD] ")
#End Region
                'SQL文実行()
                Dim objRdrSub As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSQL.ToString)

                Using objRdrSub
                    Do Until objRdrSub.Read() = False

                        ' The column comes from the hashtable filled in the header loop. Values
                        ' are written only when the lookup gives a positive column, so a code with
                        ' no header block is skipped.
                        intCol = UtilNumber.ToInt(htUser(objRdrSub("USER_CD") & ""))

                        If intCol > 0 Then

                            '実勤時間
                            objExcel.CellsValue(intRow, intCol, UtilNumber.ToDouble(objRdrSub("WORK_TIME") & ""))
                            '残業時間
                            objExcel.CellsValue(intRow, intCol + 1, UtilNumber.ToDouble(objRdrSub("RESERVE_TIME1") & ""))
                            '深夜時間
                            objExcel.CellsValue(intRow, intCol + 2, UtilNumber.ToDouble(objRdrSub("RESERVE_TIME2") & ""))
                            '交通費
                            objExcel.CellsValue(intRow, intCol + 3, UtilNumber.ToLong(objRdrSub("PRICE") & ""))

                        End If

                    Loop
                End Using


                ' DateAdd keeps the day at 1, so the loop condition always compares month starts.
                dtmTargetDtFr = DateAdd(DateInterval.Month, 1, dtmTargetDtFr)
                intRow += 1

            Loop


            '合計
            objExcel.CellsValue(intRow, 1, "合計")
            ' The hashtable order is arbitrary but harmless, since each user's totals go to that
            ' user's stored column. The relative formula sums from row 3 up to the row above. At
            ' total row 6, R[-3]C:R[-1]C covers rows 3–5; with a single month, total row 4 gives
            ' R[-1]C:R[-1]C.
            For Each itm As DictionaryEntry In htUser
                intCol = UtilNumber.ToInt(itm.Value)
                If intCol > 0 Then

                    objExcel.CellsFormulaR1C1(intRow, intCol, "=SUM(R[-" & (intRow - 3).ToString() & "]C:R[-1]C)")

                    objExcel.CellsFormulaR1C1(intRow, intCol + 1, "=SUM(R[-" & (intRow - 3).ToString() & "]C:R[-1]C)")

                    objExcel.CellsFormulaR1C1(intRow, intCol + 2, "=SUM(R[-" & (intRow - 3).ToString() & "]C:R[-1]C)")

                    objExcel.CellsFormulaR1C1(intRow, intCol + 3, "=SUM(R[-" & (intRow - 3).ToString() & "]C:R[-1]C)")

                End If
            Next


            '罫線
            objExcel.RangeBorders("A1:" & strLastCell & intRow.ToString(), Excel.XlBordersIndex.xlEdgeTop, Excel.XlLineStyle.xlContinuous)
            ' All six border calls use the range from A1 to the last user's transport column on
            ' the totals row, drawing the outer edges and every inner line.
            objExcel.RangeBorders("A1:" & strLastCell & intRow.ToString(), Excel.XlBordersIndex.xlEdgeLeft, Excel.XlLineStyle.xlContinuous)
            objExcel.RangeBorders("A1:" & strLastCell & intRow.ToString(), Excel.XlBordersIndex.xlEdgeRight, Excel.XlLineStyle.xlContinuous)
            objExcel.RangeBorders("A1:" & strLastCell & intRow.ToString(), Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous)
            objExcel.RangeBorders("A1:" & strLastCell & intRow.ToString(), Excel.XlBordersIndex.xlInsideVertical, Excel.XlLineStyle.xlContinuous)
            objExcel.RangeBorders("A1:" & strLastCell & intRow.ToString(), Excel.XlBordersIndex.xlInsideHorizontal, Excel.XlLineStyle.xlContinuous)

            '保存
            objExcel.SaveClose(True)

            End Using

        Catch ex As Exception
            ' Rethrowing passes the error to btnExcelOutput_Click, whose Catch shows the message,
            ' while this Finally still resets the cursor.
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

#End Region

#End Region

End Class
