Imports GrapeCity.Win.ElTabelle

''' <summary>Attendance (frmREG501, frmMST015_01), travel expenses (frmREG502, frmMST015) and the employee picker (frmLST000).</summary>
Public Class AttendanceTests
    Implements IClassFixture(Of FreshDatabase)

    ' frmREG501 columns: 2 start, 3 end, 4 break, 5 worked, 9 attendance type. frmREG502: 0 date, 1 transport, 3 from, 5 to, 7 amount, 8 memo.

    Private Shared Function OpenREG501(main As frmREG500) As frmREG501
        ' The calendar, user 999 and attendance settings must exist before REG501 opens, because
        ' REG501 loads its period when it opens.
        G_fncCreateCalendar()
        G_stcUserInfo.strUserCd = "999"
        G_stcAtInfo.Init("999")
        ShowMain(main)
        main.F_fncShowREG501()
        ' Single() also asserts that exactly one MDI child is open.
        Return CType(main.MdiChildren.Single(), frmREG501)
    End Function

    ''' <summary>MDI children load only in a shown main window; its login box is closed unanswered (a user is set).</summary>
    Private Shared Sub ShowMain(main As frmREG500)
        ' With a user code already set, frmREG500_Shown does not close the window when the login
        ' box is dismissed unanswered.
        G_stcUserInfo.strUserCd = "999"
        Using New DialogWatcher
            main.Show()
            ' Pumps messages for about 200 ms so that Shown runs and its login dialog opens and
            ' closes.
            For i = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(10) : Next
        End Using
    End Sub

    ''' <summary>Runs act on the modal T the code is about to open, with its own DialogWatcher for the boxes inside, then closes it.</summary>
    Private Shared Sub WhenShown(Of T As Form)(act As Action(Of T, DialogWatcher))
        ' The timer ticks on the UI thread while the code under test sits in ShowDialog, whose
        ' modal loop keeps pumping messages, so it can find the new form.
        Dim tm As New Timer With {.Interval = 10}
        AddHandler tm.Tick, Sub()
                                Dim frm = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                If frm Is Nothing Then Return
                                ' The timer is disposed on first sight of the form, so act runs
                                ' only once.
                                tm.Dispose()
                                Using dialogs As New DialogWatcher
                                    dialogs.Forms.Add(frm)
                                    act(frm, dialogs)
                                End Using
                                ' Closes the form if act left it open, so the blocked ShowDialog
                                ' returns and the caller continues.
                                If Not frm.IsDisposed AndAlso frm.Visible Then frm.Close()
                            End Sub
        tm.Start()
    End Sub

    <Fact>
    Public Sub REG501_WorkedHoursFollowTimeRound_RegisterWritesThePeriod_EndWithoutStartRefused()
        Using dialogs As New DialogWatcher, main As New frmREG500
            Dim reg = OpenREG501(main)
            Dim sheet = reg.eshList
            Dim days = sheet.MaxRows
            ' At least 28 day rows are expected; the collected messages appear in the failure
            ' text.
            Assert.True(days >= 28, String.Join("|", dialogs.Messages))

            sheet(2, 0).Text = "22:00" : sheet(3, 0).Text = "06:00" : sheet(4, 0).Value = 1
            ' 22:00 to 06:00 is 8 hours across midnight; minus a 1-hour break this gives 7.
            Assert.Equal(7.0, CDbl(sheet(5, 0).Value))          ' over midnight, minus the break
            sheet(4, 1).Value = 0 : sheet(2, 1).Text = "09:00"
            G_stcAtInfo.bytTimeRound = 1 : sheet(3, 1).Text = "17:20"
            ' 09:00 to 17:20 is 8 hours 20 minutes, which is 8.333… hours; mode 1 rounds it up to
            ' 8.34.
            Assert.Equal(8.34, CDbl(sheet(5, 1).Value))         ' 1: up
            G_stcAtInfo.bytTimeRound = 3 : sheet(3, 1).Text = "17:10"
            ' 17:10 gives 8.1666… hours, and mode 3 rounds down to 8.16.
            Assert.Equal(8.16, CDbl(sheet(5, 1).Value))         ' 3: down
            ' The cell already holds "17:10", so 17:00 is set first to make the value change
            ' again; mode 5 then rounds 8.1666… to the nearest 8.17.
            G_stcAtInfo.bytTimeRound = 5 : sheet(3, 1).Text = "17:00" : sheet(3, 1).Text = "17:10"
            Assert.Equal(8.17, CDbl(sheet(5, 1).Value))         ' else: nearest
            ' Empty cells count as 0, and the sum is compared with the label using the "##0.00"
            ' format.
            Dim total = Enumerable.Range(0, days).Sum(Function(r) CDbl(If(sheet(5, r).Value, 0)))
            Assert.Equal(total.ToString("##0.00"), reg.pnlSum.Controls("lblWorkTime").Text)

            ' An end time without a start time is refused.
            sheet(2, 2).Value = Nothing : sheet(3, 2).Text = "18:00"
            DialogWatcher.Raise(reg, "btnReg_Click")
            Assert.Equal("出社時間を入力してください。", dialogs.Messages.Last())
            Assert.Equal(0, CInt(G_objDbClient.ExecuteScalar("SELECT COUNT(*) FROM BDT501")))
            ' Clearing the rest of row 2 makes it a blank day, which registers as nulls.
            sheet(3, 2).Value = Nothing : sheet(4, 2).Value = Nothing : sheet(5, 2).Value = Nothing

            DialogWatcher.Raise(reg, "btnReg_Click")
            Assert.Equal("登録しました。", dialogs.Messages.Last())
            ' One row is written per day of the period, blank days included.
            Assert.Equal(days, CInt(G_objDbClient.ExecuteScalar("SELECT COUNT(*) FROM BDT501 WHERE USER_CD = ?", "999")))
            Using r = G_objDbClient.ExecuteReader("SELECT START_TIME, END_TIME, BREAK_TIME, WORK_TIME FROM BDT501 ORDER BY WORK_DT")
                ' Row 0 is stored as text values and row 2 as NULL start and end times.
                r.Read() : Assert.Equal({"22:00", "06:00", "1", "7"}, {r(0), r(1), r(2), r(3)}.Select(Function(v) CStr(v)))
                r.Read() : Assert.Equal(8.17, CDbl(r(3)))
                r.Read() : Assert.True(IsDBNull(r(0)) AndAlso IsDBNull(r(1)))
            End Using
            ' The saved month shows again as saved.
            Assert.Equal("22:00", sheet(2, 0).Text)
            Assert.Equal("", sheet(2, 2).Text)
            ' The redisplay after saving clears the update flag.
            Assert.False(reg.F_UpdateFlg)

            ' No calendar: nothing to register.
            G_objDbClient.ExecuteNonQuery("DELETE FROM BMT012")
            DialogWatcher.Raise(reg, "btnDisplay_Click")
            DialogWatcher.Raise(reg, "btnReg_Click")
            Assert.StartsWith("カレンダー情報が存在しません。", dialogs.Messages.Last())
            G_fncCreateCalendar()
        End Using
    End Sub

    ''' <summary>The drop-down lists on screen: Mono keeps every ToolStrip in ToolStripManager's list.</summary>
    Private Shared Function OpenLists() As List(Of ContextMenuStrip)
        ' Reads ToolStripManager's private static list of weak references by reflection and keeps
        ' the context menus still alive and visible.
        Dim strips = CType(GetType(ToolStripManager).GetField("toolstrips", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), List(Of WeakReference))
        Return strips.Select(Function(w) TryCast(w.Target, ContextMenuStrip)).Where(Function(m) m IsNot Nothing AndAlso m.Visible).ToList()
    End Function

    <Fact>
    Public Sub REG501_TypeListOpensOnce_SoEachChoiceLandsInItsOwnRow()
        Using dialogs As New DialogWatcher, main As New frmREG500
            Dim reg = OpenREG501(main)
            Dim sheet = reg.eshList
            Dim grid = sheet.Controls.OfType(Of DataGridView)().Single()
            ' Under Mono a click and then a double-click on the current cell each start an edit, and each opens the list.
            sheet.ActivePosition = New Position(9, 13)
            ' Two BeginEdit calls stand in for a click and a double-click; Single() asserts that
            ' only one list opened.
            grid.BeginEdit(False) : grid.BeginEdit(False)
            Dim list = OpenLists().Single()
            list.Items(3).PerformClick()                        ' item 0 is the blank one, item 3 is code 03
            Application.DoEvents()
            ' After a choice the list is closed and disposed, so the next edit opens a new one.
            Assert.Empty(OpenLists())
            Assert.True(list.IsDisposed)
            sheet.ActivePosition = New Position(9, 15)
            grid.BeginEdit(False)
            OpenLists().Single().Items(2).PerformClick()
            Application.DoEvents()
            ' Each choice is stored in the row that opened its list.
            Assert.Equal({"03", "02"}, {sheet.GetSupComboValue(9, 13), sheet.GetSupComboValue(9, 15)})

            DialogWatcher.Raise(reg, "btnReg_Click")
            ' WORK_DT is matched through the date text in "yyyy-MM-dd HH:mm:ss" form.
            Dim kinds = {13, 15}.Select(Function(r) CStr(G_objDbClient.ExecuteScalar("SELECT WORK_KIND_CD FROM BDT501 WHERE WORK_DT = ?", CDate(sheet(0, r).Text).ToString("yyyy-MM-dd HH:mm:ss"))))
            Assert.Equal({"03", "02"}, kinds)
            ' Cleared so the other REG501 tests start from an empty month.
            G_objDbClient.ExecuteNonQuery("DELETE FROM BDT501")      ' the other REG501 tests start from an empty month
        End Using
    End Sub

    <Fact>
    Public Sub MST015_01_KeepsCodes_SoftDeletesRemovedOnes_AndREG501ComboFollows()
        Using main As New frmREG500
            Dim reg = OpenREG501(main)
            ' Row 0 is preset to kind 03 so the rename can be seen to follow it into the sheet and
            ' the summary.
            reg.eshList.SetSupComboValue(9, 0, "03")
            reg.eshList.ActivePosition = New Position(9, 0)
            ' The watcher is armed before the button that opens the modal window, and act runs
            ' inside that window's modal loop.
            WhenShown(Of frmMST015_01)(
                Sub(frm, dialogs)
                    Dim list = frm.eshList
                    Assert.Equal({"01", "02", "03", "04", "05"}, Enumerable.Range(0, list.MaxRows).Select(Function(r) list(0, r).Text))
                    list(1, 2).Text = "年次有給"
                    ' Clearing the row for code 04 removes it from the list; the save below marks
                    ' it deleted.
                    list(0, 3).Text = "" : list(1, 3).Text = ""
                    ' A typed "7" is padded to "07" when saved.
                    list.MaxRows += 1 : list(0, 5).Text = "7" : list(1, 5).Text = "特別休暇"
                    DialogWatcher.Raise(frm, "btnReg_Click")
                    Assert.Equal("登録しました。", dialogs.Messages.Last())
                End Sub)
            ' Opens frmMST015_01; the timer armed above performs the edits and the save.
            DialogWatcher.Raise(reg, "btnMst000_Click")

            Dim rows = New List(Of String)
            Using r = G_objDbClient.ExecuteReader("SELECT CODE, VALUE1, DEL_FLG FROM BMT015 WHERE KIND_CD = ? ORDER BY CODE", "BDT501.WORK_KIND_CD")
                While r.Read() : rows.Add(r(0) & " " & r(1) & " " & r(2)) : End While
            End Using
            ' Code 04 stays with DEL_FLG 1, and code 07 was inserted.
            Assert.Equal({"01 出勤 0", "02 休日出勤 0", "03 年次有給 0", "04 欠勤 1", "05 代休 0", "07 特別休暇 0"}, rows)
            Assert.Equal("年次有給", reg.eshList(9, 0).Text)
            Assert.Equal("03", reg.eshList.GetSupComboValue(9, 0))
            Assert.Equal("1", reg.pnlSum.Controls("lblWorkKind03").Text)
            ' A deleted kind gets no summary label on REG501.
            Assert.Null(reg.pnlSum.Controls("lblWorkKind04"))
        End Using
    End Sub

    <Fact>
    Public Sub REG502_DayModeFromREG501_ChecksAmountAndBytes_ThenWritesTheDay()
        Using main As New frmREG500
            Dim reg = OpenREG501(main)
            Dim day = CDate(reg.eshList(0, 2).Text)
            ' A selected row on REG501 opens REG502 for that row's day.
            reg.eshList.ActivePosition = New Position(1, 2)
            WhenShown(Of frmREG502)(
                Sub(frm, dialogs)
                    Dim s = frm.eshList
                    s(1, 0).Text = "バス" : s(3, 0).Text = "東京" : s(5, 0).Text = "新宿"
                    DialogWatcher.Raise(frm, "btnReg_Click")
                    Assert.Equal("金額を入力してください。", dialogs.Messages.Last())
                    ' 21 full-width characters are one more than the 20 allowed.
                    s(7, 0).Value = 210 : s(3, 0).Text = New String("あ"c, 21)
                    DialogWatcher.Raise(frm, "btnReg_Click")
                    Assert.Equal("発地は全角２０文字以内で入力してください。", dialogs.Messages.Last())
                    ' Row 1 has only a transport and an amount, so its departure and arrival are
                    ' saved empty, giving the three spaces in "電車   160".
                    s(3, 0).Text = "東京" : s(1, 1).Text = "電車" : s(7, 1).Value = 160
                    DialogWatcher.Raise(frm, "btnReg_Click")
                    Assert.Equal("登録しました。", dialogs.Messages.Last())
                End Sub)
            DialogWatcher.Raise(reg, "btnREG502_Click")

            Dim rows = New List(Of String)
            Using r = G_objDbClient.ExecuteReader("SELECT WORK_DT, DETAIL_NO, TRANSPORT, DEPARTURE, ARRIVAL, PRICE FROM BDT502 ORDER BY DETAIL_NO")
                While r.Read() : rows.Add(CDate(r(0)).ToString("yyyy/MM/dd") & " " & r(1) & " " & r(2) & " " & r(3) & " " & r(4) & " " & r(5)) : End While
            End Using
            Dim d = day.ToString("yyyy/MM/dd")
            ' Both rows carry the chosen day and are numbered 1 and 2 in grid order.
            Assert.Equal({d & " 1 バス 東京 新宿 210", d & " 2 電車   160"}, rows)
        End Using
    End Sub

    <Fact>
    Public Sub REG502_MonthMode_RefusesADateOutsideThePeriod_ThenWritesTheRows_AndMST015SavesTheOrder()
        Using main As New frmREG500
            G_stcUserInfo.strUserCd = "999"
            G_stcAtInfo.Init("999")
            G_objDbClient.ExecuteNonQuery("DELETE FROM BDT502")
            ShowMain(main)
            main.mnuREG502.PerformClick()
            Dim frm = CType(main.MdiChildren.Single(), frmREG502)
            Dim s = frm.eshList
            ' The first 10 characters of the period label parse as the start date.
            Dim first = CDate(frm.lblPeriod.Text.Substring(0, 10))
            Dim dialogs As New DialogWatcher
            ' The day before the period start is refused as a wrong date.
            s(0, 0).Value = first.AddDays(-1) : s(1, 0).Text = "タクシー" : s(7, 0).Value = 1500
            DialogWatcher.Raise(frm, "btnReg_Click")
            Assert.Equal("日付が誤っています。", dialogs.Messages.Last())
            s(0, 0).Value = first.AddDays(1)
            s(0, 1).Value = first : s(8, 1).Text = "客先" : s(7, 1).Value = 300
            DialogWatcher.Raise(frm, "btnReg_Click")
            Assert.Equal("登録しました。", dialogs.Messages.Last())
            Assert.Equal(2, CInt(G_objDbClient.ExecuteScalar("SELECT COUNT(*) FROM BDT502 WHERE USER_CD = ?", "999")))
            Assert.Equal("客先", CStr(G_objDbClient.ExecuteScalar("SELECT MEMO FROM BDT502 WHERE WORK_DT = ? AND DETAIL_NO = 2", first.ToString("yyyy-MM-dd HH:mm:ss"))))

            ' Ctrl+C on row 1's cells and Ctrl+V on row 3 (the grid's own paste: a copy turns the form's off) are the user's edits, which 登録 stores.
            Dim grid = s.Controls.OfType(Of DataGridView)().Single()
            ' OnKeyDown is invoked by reflection so that the grid's own copy and paste handling
            ' runs.
            Dim key = GetType(DataGridView).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For c = 0 To 8 : grid(c, 1).Selected = True : Next
            key.Invoke(grid, {New KeyEventArgs(Keys.Control Or Keys.C)})
            s.ActivePosition = New Position(0, 2)
            key.Invoke(grid, {New KeyEventArgs(Keys.Control Or Keys.V)})
            Assert.True(frm.F_UpdateFlg)
            DialogWatcher.Raise(frm, "btnReg_Click")
            ' The copied row and its pasted copy both carry row 1's amount.
            Assert.Equal(2, CInt(G_objDbClient.ExecuteScalar("SELECT COUNT(*) FROM BDT502 WHERE PRICE = ?", CLng(s(7, 1).Value))))
            ' This watcher is disposed before WhenShown opens its own.
            dialogs.Dispose()

            ' frmMST015 from the transport column: the last entry moved to the top, one added.
            s.ActivePosition = New Position(1, 0)
            WhenShown(Of frmMST015)(
                Sub(lst, inner)
                    lst.eshList.ActivePosition = New Position(0, 2)
                    ' Row 2 is the last of three entries, and ∧∧ moves it to the top.
                    lst.btnUp1.PerformClick()
                    lst.eshList.MaxRows += 1 : lst.eshList(0, 3).Text = "新幹線"
                    DialogWatcher.Raise(lst, "btnReg_Click")
                End Sub)
            DialogWatcher.Raise(frm, "btnMst000_Click")
            Dim names = New List(Of String)
            Using r = G_objDbClient.ExecuteReader("SELECT VALUE1 FROM BMT015 WHERE KIND_CD = ? ORDER BY OUT_ORDER", "BDT502.TRANSPORT")
                While r.Read() : names.Add(CStr(r(0))) : End While
            End Using
            Assert.Equal({"タクシー", "電車", "バス", "新幹線"}, names)
            s.SetSupComboValue(1, 5, "新幹線", Editors.TargetMember.Content)
            Assert.Equal("新幹線", s(1, 5).Text)
            ' The flag is cleared so that Close does not ask about unsaved changes.
            frm.F_UpdateFlg = False
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LST000_FromRPT503_ReturnsTheChosenCodeAndName()
        ' Seeds user 001 so that frmLST000 has a row to pick.
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT001 (USER_CD, DEL_FLG, USER_NM, USER_NM_KANA, PSWD, OUT_ORDER) VALUES (?, 0, ?, ?, '', 0)", "001", "鈴木", "ｽｽﾞｷ")
        Using main As New frmREG500, rpt As New frmRPT503 With {.MdiParent = main}
            ShowMain(main)
            rpt.Show()
            WhenShown(Of frmLST000)(
                Sub(lst, dialogs)
                    Dim row = Enumerable.Range(0, lst.eshList.MaxRows).First(Function(r) lst.eshList(0, r).Text = "001")
                    lst.eshList.ActivePosition = New Position(0, row)
                    DialogWatcher.Raise(lst, "btnOk_Click")
                End Sub)
            DialogWatcher.Raise(rpt, "btnUserCd_Click")
            ' Choosing the row and pressing OK returns both the code and the name to frmRPT503.
            Assert.Equal("001", rpt.iedUserCd.Text)
            Assert.Equal("鈴木", rpt.lblUserNm.Text)
        End Using
    End Sub
End Class
