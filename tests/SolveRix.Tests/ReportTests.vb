Imports DataDynamics.ActiveReports.Document

''' <summary>Printing and preview of the attendance sheet and travel-expense statement (frmRPT501 → frmRPT000 → frmRPT000_01).</summary>
Public Class ReportTests
    Implements IClassFixture(Of FreshDatabase)

    ' February 2011 for 999: two days worked (8 h; 10.5 h with 2.5 h overtime), one paid holiday;
    ' 38 expense lines of 101..138 yen, one more than a page of rptRPT502 holds.
    Public Sub New()
        G_stcAtInfo.datDate = "2011/02/01"      ' frmRPT501 opens on this month and user
        G_stcAtInfo.strUserCd = "999"
        If CInt(G_objDbClient.ExecuteScalar("SELECT COUNT(*) FROM BDT501")) > 0 Then Return
        G_objDbClient.ExecuteNonQuery("UPDATE BMT011 SET COMPANY_NM = ? WHERE COMPANY_CD = ?", "テスト商事", "*")
        Dim sql = "INSERT INTO BDT501 (WORK_DT, USER_CD, WORK_KIND_CD, START_TIME, END_TIME, BREAK_TIME, WORK_TIME, RESERVE_TIME1, RESERVE_TIME2, MEMO) VALUES (?, '999', ?, ?, ?, ?, ?, ?, ?, ?)"
        G_objDbClient.ExecuteNonQuery(sql, #2/1/2011#, "01", "09:00", "18:00", 1, 8, 0, 0, "")
        G_objDbClient.ExecuteNonQuery(sql, #2/2/2011#, "01", "09:00", "20:30", 1, 10.5, 2.5, 0, "")
        G_objDbClient.ExecuteNonQuery(sql, #2/3/2011#, "03", DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, "有給")
        For i = 1 To 38
            G_objDbClient.ExecuteNonQuery("INSERT INTO BDT502 (WORK_DT, USER_CD, DETAIL_NO, TRANSPORT, DEPARTURE, ARRIVAL, PRICE, MEMO) VALUES (?, '999', ?, '電車', '新宿', '渋谷', ?, '')",
                                          #2/1/2011#.AddDays((i - 1) \ 2), i, 100 + i)
        Next
    End Sub

    ''' <summary>The non-empty texts on the line <paramref name="down"/> mm below the first text equal to <paramref name="first"/>, left to right, without it.</summary>
    Private Shared Function Line(page As Page, first As String, Optional down As Single = 0) As String()
        Dim texts = page.Items.OfType(Of PageText)()
        Dim y = texts.First(Function(t) t.Text = first).Bounds.Y + down
        Return texts.Where(Function(t) Math.Abs(t.Bounds.Y - y) < 0.01 AndAlso t.Text <> "" AndAlso t.Text <> first).OrderBy(Function(t) t.Bounds.X).Select(Function(t) t.Text).ToArray()
    End Function

    <Fact>
    Public Sub Print_Preview_ShowsAttendanceThenExpensePagesOfTheMonth()
        Dim doc As Document = Nothing, seen As New List(Of String), handled As New List(Of Form), act As EventHandler = Nothing
        ' Acts once on the topmost modal window: frmRPT000 previews, then goes back; the preview turns pages,
        ' then goes back (nothing is printed); anything else (an error box) is recorded and closed. Mono does
        ' not re-enter a timer's Tick, so a nested modal window gets a timer of its own.
        act = Sub(sender, e)
                  Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                  If f Is Nothing OrElse handled.Contains(f) Then Return
                  handled.Add(f)
                  If TypeOf f Is frmRPT000_01 Then
                      Dim pv = DirectCast(f, frmRPT000_01)
                      doc = pv.pvwPage.Document
                      seen.Add(pv.lblPage.Text & pv.btnPrev.Enabled & pv.btnNext.Enabled)
                      pv.btnNext.PerformClick() : pv.btnNext.PerformClick() : pv.btnNext.PerformClick()
                      seen.Add(pv.lblPage.Text & pv.btnPrev.Enabled & pv.btnNext.Enabled)
                      pv.btnPrev.PerformClick()
                      seen.Add(pv.lblPage.Text & pv.btnPrev.Enabled & pv.btnNext.Enabled)
                      pv.btnBack.PerformClick()
                  ElseIf TypeOf f Is frmRPT000 Then
                      Dim rpt = DirectCast(f, frmRPT000)
                      seen.Add(CStr(rpt.iliPrinter.SelectedItem?.Content))
                      Using inner As New Timer With {.Interval = 50, .Enabled = True}
                          AddHandler inner.Tick, act
                          rpt.btnView.PerformClick()
                      End Using
                      rpt.btnBack.PerformClick()
                  Else
                      seen.Add(f.GetType().Name) : f.Close()
                  End If
              End Sub
        Using timer As New Timer With {.Interval = 50, .Enabled = True}, frm As New frmRPT501
            AddHandler timer.Tick, act
            frm.Show()
            frm.btnPrint.PerformClick()
        End Using

        Assert.Equal({New System.Drawing.Printing.PrinterSettings().PrinterName, "1 / 3 頁FalseTrue", "3 / 3 頁TrueFalse", "2 / 3 頁TrueTrue"}, seen.ToArray())
        ' Attendance: heading, one line a day, totals (days with a start time), work-kind counts.
        Dim texts = doc.Pages(0).Items.OfType(Of PageText)().Select(Function(t) t.Text)
        Assert.Subset(New HashSet(Of String)(texts), New HashSet(Of String)({"テスト商事", "2011", "02", "02/01", "02/28", "管理者", "有給"}))
        Assert.Equal({"水", "09:00", "～", "20:30", "1", "10.5", "2.5", "0", "出勤"}, Line(doc.Pages(0), "2"))
        Assert.Equal({"2日", "2", "18.5", "2.5", "0"}, Line(doc.Pages(0), "合計"))
        Assert.Equal({"出勤", "有給休暇", "欠勤"}, Line(doc.Pages(0), "休日出勤"))
        Assert.Equal({"2", "0", "1", "0"}, Line(doc.Pages(0), "休日出勤", 6))
        ' Expenses: 37 lines and a "*****" carry-over row, then the 38th line and the total.
        Assert.Equal({"*****"}, Line(doc.Pages(1), "合計"))
        Assert.Contains("137", doc.Pages(1).Items.OfType(Of PageText)().Select(Function(t) t.Text))
        Assert.Equal({"土", "新宿", "～", "渋谷", "電車", "138"}, Line(doc.Pages(2), "19"))
        Assert.Equal({"4541"}, Line(doc.Pages(2), "合計"))
    End Sub

    <Fact>
    Public Sub Print_PrintsWithoutError_AndLeavesNoFormOpen()
        Dim before = Application.OpenForms.Count, messages As New List(Of String)
        Using timer As New Timer With {.Interval = 50, .Enabled = True}, frm As New frmRPT501
            AddHandler timer.Tick, Sub()
                                       Dim rpt = Application.OpenForms.OfType(Of frmRPT000)().FirstOrDefault(Function(f) f.Visible)
                                       If rpt Is Nothing Then Return
                                       timer.Stop()
                                       Using dialogs As New DialogWatcher      ' records an error box instead of waiting on it
                                           dialogs.Forms.Add(rpt)
                                           rpt.btnPrint.PerformClick()
                                           messages.AddRange(dialogs.Messages)
                                       End Using
                                       rpt.btnBack.PerformClick()
                                   End Sub
            frm.Show()
            frm.btnPrint.PerformClick()
        End Using
        Assert.Empty(messages)
        ' The application ends when its last form closes: printing must leave none behind.
        Assert.Equal(before, Application.OpenForms.Count)
    End Sub

    <Fact>
    Public Sub Print_ChecksDocumentsAndRowsFirst()
        Using dialogs As New DialogWatcher, frm As New frmRPT501
            frm.Show()
            frm.chkAttendanceSheet.Checked = False
            frm.chkWorkSheet.Checked = False
            frm.btnPrint.PerformClick()
            Assert.Equal({"出力帳票を選択してください。"}, dialogs.Messages)

            frm.chkAttendanceSheet.Checked = True
            frm.chkWorkSheet.Checked = True
            frm.btnForwardMonth.PerformClick()
            frm.btnPrint.PerformClick()
            Assert.Equal({"該当データが存在しません。（勤怠表）", "該当データが存在しません。（交通費精算書）"}, dialogs.Messages.Skip(1))
            Assert.Empty(dialogs.Forms.OfType(Of frmRPT000)())
        End Using
    End Sub

    <Fact>
    Public Sub Preview_PrintReturnsTrue_BackReturnsFalse()
        For Each toPrint In {True, False}
            Using timer As New Timer With {.Interval = 50, .Enabled = True}, frm As New frmRPT000_01
                AddHandler timer.Tick, Sub()
                                           timer.Stop()
                                           If toPrint Then frm.btnPrint.PerformClick() Else frm.btnBack.PerformClick()
                                       End Sub
                Assert.Equal(toPrint, frm.F_fncShow(New Document()))
            End Using
        Next
    End Sub
End Class
