Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

''' <summary>Excel output (frmRPT501 attendance and expense sheets, frmRPT503 monthly summary), read back with NPOI.</summary>
Public Class ExcelOutputTests
    Implements IClassFixture(Of FreshDatabase), IDisposable

    ''' <summary>
    ''' Created when the field initialises, so each test gets its own empty folder: xUnit builds a
    ''' new instance per test. The save dialog writes there, Book expects only this test's files in
    ''' it, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "SolveRix.Excel." & Guid.NewGuid().ToString("N"))).FullName
    ' The forms open Application.StartupPath & "\TemplateFile\...": under the console runner that is the runner's folder.
    Private ReadOnly shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TemplateFile")
    Private ReadOnly templates As String = Path.Combine(Application.StartupPath, "TemplateFile")

    ' 2026/12 (closing at month end): user 999 works three days and has 21 expenses, one more than a sheet's 20 rows;
    ' 001 and 002 have rows in 2026/11 and 2026/12 for the summary.
    Public Sub New()
        ' Copies every shipped template into the folder the forms read, overwriting older copies.
        Directory.CreateDirectory(templates)
        For Each f In Directory.GetFiles(shipped)
            File.Copy(f, Path.Combine(templates, Path.GetFileName(f)), True)
        Next
        ' The class fixture's database is shared by every test in the class. Each constructor
        ' therefore empties the attendance and expense tables and removes the users other than
        ' 999, so each test starts from the same rows.
        G_objDbClient.ExecuteNonQuery("DELETE FROM BDT501")
        G_objDbClient.ExecuteNonQuery("DELETE FROM BDT502")
        G_objDbClient.ExecuteNonQuery("DELETE FROM BMT001 WHERE USER_CD <> '999'")
        ' This company name is what the attendance sheet shows in cell (2,2).
        G_objDbClient.ExecuteNonQuery("UPDATE BMT011 SET COMPANY_NM = ?", "株式会社サンプル")
        For Each u In {"001", "002"}
            ' 001 and 002 get OUT_ORDER 1 and 2; the summary lists 001's block first.
            G_objDbClient.ExecuteNonQuery("INSERT INTO BMT001 (USER_CD, DEL_FLG, USER_NM, OUT_ORDER) VALUES (?, 0, ?, ?)", u, "社員" & u, CInt(u))
        Next
        ' 999's three days in the month give the sheet's totals: break 1+1+0 = 2, work 9+8+0 = 17,
        ' overtime 1.5+0.5+0 = 2 and night 0+0.25+0 = 0.25. The day before the month counts in
        ' none of them.
        Attend("999", #12/1/2026#, "01", "09:00", "19:00", 9, 1, 1.5, 0)
        Attend("999", #12/2/2026#, "01", "09:00", "18:00", 8, 1, 0.5, 0.25)
        Attend("999", #12/3/2026#, "03", Nothing, Nothing, 0, 0, 0, 0)
        Attend("999", #11/30/2026#, "01", "09:00", "18:00", 8, 1, 0, 0)
        Attend("001", #11/2/2026#, "01", "09:00", "20:00", 10, 1, 2, 0.5)
        Attend("001", #12/1/2026#, "01", "09:00", "18:00", 8, 1, 0, 0)
        Attend("002", #12/1/2026#, "01", "09:00", "19:00", 9, 1, 1, 0)
        ' n \ 2 puts expense 1 on the 1st, 2 and 3 on the 2nd, and so on up to 20 and 21 on the
        ' 11th. Prices 100 to 2100 add up to 100 × 231 = 23100, the grand total on the second
        ' sheet.
        For n = 1 To 21
            Expense("999", #12/1/2026#.AddDays(n \ 2), n, 100 * n)
        Next
        ' Outside 999's month, and for 001 rows that feed only the summary: 300 in November and
        ' 440 in December.
        Expense("999", #11/30/2026#, 1, 5000)
        Expense("001", #11/2/2026#, 1, 300)
        Expense("001", #12/5/2026#, 1, 440)
        ' The form opens on the month and user set here, so 999's name fills the sheets' user
        ' cell.
        G_stcAtInfo.datDate = "2026/12/01"
        G_stcAtInfo.strUserCd = "999"
    End Sub

    ''' <summary>
    ''' Overtime goes into RESERVE_TIME1 and night time into RESERVE_TIME2, which the sheets show in
    ''' those columns. Each memo is "nov" plus the day of the month.
    ''' </summary>
    Private Shared Sub Attend(user As String, day As Date, kind As String, start As String, finish As String, work As Double, break As Double, over As Double, night As Double)
        G_objDbClient.ExecuteNonQuery("INSERT INTO BDT501 (WORK_DT, USER_CD, WORK_KIND_CD, START_TIME, END_TIME, WORK_TIME, BREAK_TIME, RESERVE_TIME1, RESERVE_TIME2, MEMO) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                      day, user, kind, start, finish, work, break, over, night, "nov" & day.Day)
    End Sub

    Private Shared Sub Expense(user As String, day As Date, no As Integer, price As Integer)
        G_objDbClient.ExecuteNonQuery("INSERT INTO BDT502 (WORK_DT, USER_CD, DETAIL_NO, TRANSPORT, DEPARTURE, ARRIVAL, PRICE, MEMO) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                                      day, user, no, "電車", "東京", "品川", price, "客先" & no)
    End Sub

    ''' <summary>The one file whose name starts so; its sheets.</summary>
    Private Function Book(prefix As String) As HSSFWorkbook
        ' Single both picks the file and requires that exactly one file with that prefix was
        ' written.
        Using stream = File.OpenRead(Directory.GetFiles(folder, prefix & "_*.xls").Single())
            Return New HSSFWorkbook(stream)
        End Using
    End Function

    ''' <summary>A cell as a number, text, "=formula" or Nothing.</summary>
    Private Shared Function Cell(sheet As ISheet, row As Integer, col As Integer) As Object
        ' Row and column are 1-based as on the sheet and shifted to NPOI's 0-based indexes. A
        ' missing row yields Nothing through ?. instead of throwing.
        Dim c = sheet.GetRow(row - 1)?.GetCell(col - 1)
        If c Is Nothing OrElse c.CellType = CellType.Blank Then Return Nothing
        If c.CellType = CellType.Formula Then Return "=" & c.CellFormula
        If c.CellType = CellType.String Then Return c.StringCellValue
        ' Dates also arrive here as their OLE Automation number, which is why the asserts compare
        ' with ToOADate().
        Return c.NumericCellValue
    End Function

    <Fact>
    Public Sub RPT501_ExcelOutput_FillsAttendanceTemplate_AndSplitsExpensesOverCopiedSheets()
        Using dialogs As New DialogWatcher With {.SaveIn = folder}, frm As New frmRPT501
            frm.Show()
            DialogWatcher.Raise(frm, "btnPrint_Click")     ' sender is not btnPrint: the Excel path
            Assert.DoesNotContain(dialogs.Messages, Function(m) m.Contains("エラー") OrElse m.Contains("該当データ"))
        End Using
        ' The folder accepted in the save dialog is stored as the output path setting.
        Assert.Equal(folder, G_fncGetSystemConfig("SYSTEM_FILE_OUT_PATH"))

        Dim at = Book("勤怠表").GetSheetAt(0)
        Assert.Equal({"株式会社サンプル", 2026.0, 12.0, #12/1/2026#.ToOADate(), #12/31/2026#.ToOADate(), "管理者"},
                     {Cell(at, 2, 2), Cell(at, 3, 2), Cell(at, 3, 4), Cell(at, 4, 2), Cell(at, 4, 4), Cell(at, 5, 2)})
        ' one row a day from row 8: date, start, end, break, work, overtime, night, kind, memo (text, though DateTime.TryParse reads "nov2")
        Assert.Equal({#12/2/2026#.ToOADate(), 0.375, 0.75, 1.0, 8.0, 0.5, 0.25, "出勤", "nov2"}, Enumerable.Range(1, 9).Select(Function(c) Cell(at, 9, c)))
        ' The row above holds 09:00 and 18:00 as fractions of a day: 9/24 = 0.375 and 18/24 =
        ' 0.75. Here the third day's kind 03 shows as 有給休暇.
        Assert.Equal("有給休暇", Cell(at, 10, 8))
        ' Rows exist only for days with records, so the row after the three days stays empty.
        Assert.Null(Cell(at, 11, 1))
        ' Row 39, columns 4 to 7, carries the sums traced at the Attend calls.
        Assert.Equal({2.0, 17.0, 2.0, 0.25}, Enumerable.Range(4, 4).Select(Function(c) Cell(at, 39, c)))
        ' Counts per kind: two days of kind 01, one of kind 03, none of the others.
        Assert.Equal({"出勤", 2.0, "休日出勤", 0.0, "有給休暇", 1.0, "欠勤", 0.0},
                     Enumerable.Range(42, 4).SelectMany(Function(r) {Cell(at, r, 1), Cell(at, r, 2)}))

        Dim wk = Book("交通費精算書")
        ' 21 expenses exceed a sheet's 20 rows (8 to 27), so a second copy of the sheet is added
        ' and both are numbered.
        Assert.Equal({"交通費精算書(1)", "交通費精算書(2)"}, Enumerable.Range(0, wk.NumberOfSheets).Select(Function(i) wk.GetSheetName(i)))
        Dim page1 = wk.GetSheetAt(0), page2 = wk.GetSheetAt(1)
        Assert.Equal({#12/1/2026#.ToOADate(), "東京", "品川", "電車", 100.0, "客先1"}, Enumerable.Range(1, 6).Select(Function(c) Cell(page1, 8, c)))
        ' Row 27 holds the 20th expense, 100 × 20. Below it, a sheet that is not the last shows a
        ' mask instead of a total.
        Assert.Equal(2000.0, Cell(page1, 27, 5))
        Assert.Equal("*****", Cell(page1, 28, 5))
        ' The copy repeats the user name. Its row 8 takes the 21st expense (2100), row 9 stays
        ' empty, and row 28 carries the total over all 21.
        Assert.Equal({"管理者", 2100.0, Nothing, 23100.0}, {Cell(page2, 5, 2), Cell(page2, 8, 5), Cell(page2, 9, 5), Cell(page2, 28, 5)})
    End Sub

    <Fact>
    Public Sub RPT501_ExcelOutput_AsksForADocument_AndSkipsEmptyOnes()
        Using dialogs As New DialogWatcher With {.SaveIn = folder}, frm As New frmRPT501
            frm.Show()
            ' With neither document checked, the form only asks for one and writes nothing.
            frm.chkAttendanceSheet.Checked = False
            frm.chkWorkSheet.Checked = False
            DialogWatcher.Raise(frm, "btnPrint_Click")
            frm.chkAttendanceSheet.Checked = True
            frm.chkWorkSheet.Checked = True
            ' A month with no rows makes each checked document report its own no-data message.
            frm.idaDispDay.Value = #1/1/2027#
            DialogWatcher.Raise(frm, "btnPrint_Click")
            Assert.Equal({"出力帳票を選択してください。", "該当データが存在しません。（勤怠表）", "該当データが存在しません。（交通費精算書）"}, dialogs.Messages)
        End Using
        ' None of the clicks left a file behind.
        Assert.Empty(Directory.GetFiles(folder))
    End Sub

    <Fact>
    Public Sub RPT503_ExcelOutput_WritesABlockPerUser_ARowPerMonth_AndSumFormulas()
        Using dialogs As New DialogWatcher With {.SaveIn = folder}, frm As New frmRPT503
            frm.Show()
            ' Starting from November, the summary covers both months that hold 001's and 002's
            ' rows.
            frm.idaWorkDtFrom.Value = #11/1/2026#
            DialogWatcher.Raise(frm, "btnExcelOutput_Click")
            Assert.DoesNotContain(dialogs.Messages, Function(m) m.Contains("エラー"))

            ' 999 is left out of the summary: alone it gives no file
            frm.iedUserCd.Text = "999"
            DialogWatcher.Raise(frm, "btnExcelOutput_Click")
            Assert.Equal("該当データが存在しません。", dialogs.Messages.Last())
        End Using

        Dim sh = Book("月別勤務時間・交通費集計表").GetSheetAt(0)
        ' Each user takes a block of four columns (work, overtime, night, travel), headed by the
        ' name in the block's first column.
        Assert.Equal({"年月", "社員001", Nothing, Nothing, Nothing, "社員002"}, Enumerable.Range(1, 6).Select(Function(c) Cell(sh, 1, c)))
        Assert.Equal({"実勤", "残業", "深夜", "交通費", "実勤"}, Enumerable.Range(2, 5).Select(Function(c) Cell(sh, 2, c)))
        ' From the seeded rows: 001 has 10 h work, 2 h overtime, 0.5 h night and 300 travel. 002
        ' has nothing that month, written as zeros rather than blanks.
        Assert.Equal({"2026/11", 10.0, 2.0, 0.5, 300.0, 0.0, 0.0, 0.0, 0.0}, Enumerable.Range(1, 9).Select(Function(c) Cell(sh, 3, c)))
        Assert.Equal({"2026/12", 8.0, 0.0, 0.0, 440.0, 9.0, 1.0, 0.0, 0.0}, Enumerable.Range(1, 9).Select(Function(c) Cell(sh, 4, c)))
        ' The totals row holds SUM formulas over rows 3 to 4 for all eight value columns, not
        ' fixed numbers.
        Assert.Equal({"合計", "=SUM(B3:B4)", "=SUM(C3:C4)", "=SUM(D3:D4)", "=SUM(E3:E4)", "=SUM(F3:F4)", "=SUM(G3:G4)", "=SUM(H3:H4)", "=SUM(I3:I4)"},
                     Enumerable.Range(1, 9).Select(Function(c) Cell(sh, 5, c)))
        ' Nothing is written below the totals row.
        Assert.Null(sh.GetRow(5))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
        ' The template folder is deleted only when it is not the shipped one, so the shipped
        ' templates survive.
        If Path.GetFullPath(templates) <> Path.GetFullPath(shipped) Then Directory.Delete(templates, True)
    End Sub
End Class
