''' <summary>Login (frmSYS002) on a fresh database, as a new user does it.</summary>
Public Class LoginTests
    Implements IClassFixture(Of FreshDatabase)

    <Fact>
    Public Sub Login_RefusesUnknownCode_SendsEmptyPasswordToSetOne_ThenLogsInAndShowsREG501()
        Using dialogs As New DialogWatcher, main As New frmREG500, login As New frmSYS002
            login.Owner = main

            login.iedUserCd.Text = "123"
            DialogWatcher.Raise(login, "btnOk_Click")
            Assert.Equal({"該当データが存在しません。"}, dialogs.Messages)

            ' 999 ships with an empty password: the password screen opens for 999.
            login.iedUserCd.Text = "999"
            DialogWatcher.Raise(login, "btnOk_Click")
            Assert.Equal("パスワードを登録してください。", dialogs.Messages.Last())
            Assert.Equal("999", dialogs.Forms.OfType(Of frmSYS004)().Single().F_No1)
            Assert.Equal("", G_stcUserInfo.strUserCd)

            G_objDbClient.ExecuteNonQuery("UPDATE BMT001 SET PSWD = ? WHERE USER_CD = ?", "pw", "999")
            login.iedPswd.Text = "px"
            DialogWatcher.Raise(login, "btnOk_Click")
            Assert.Equal("パスワードが誤っています。", dialogs.Messages.Last())
            Assert.Empty(main.MdiChildren)

            login.iedPswd.Text = "pw"
            DialogWatcher.Raise(login, "btnOk_Click")
            Assert.Equal("999", G_stcUserInfo.strUserCd)
            Assert.Equal("管理者", G_stcUserInfo.strUserNm)
            Assert.Equal("999", G_stcAtInfo.strUserCd)
            Assert.IsType(Of frmREG501)(main.MdiChildren.Single())
            Assert.Equal(3, dialogs.Messages.Count)     ' the attendance screen opened without an error box
        End Using
    End Sub
End Class

''' <summary>The startup's calendar build (G_fncCreateCalendar).</summary>
Public Class CalendarTests
    Implements IClassFixture(Of FreshDatabase)

    <Fact>
    Public Sub CreateCalendar_FillsBMT012FromLastMonthOnce()
        Assert.True(G_fncCreateCalendar())
        Dim rows = CInt(G_objDbClient.ExecuteScalar("SELECT COUNT(*) FROM BMT012"))
        Assert.True(rows > 3650, rows & " rows")
        Dim first = Today.AddDays(1 - Today.Day).AddMonths(-1)
        Assert.Equal(first, CDate(G_objDbClient.ExecuteScalar("SELECT MIN(HOLIDAY) FROM BMT012")))

        Assert.True(G_fncCreateCalendar())
        Assert.Equal(rows, CInt(G_objDbClient.ExecuteScalar("SELECT COUNT(*) FROM BMT012")))
    End Sub
End Class

''' <summary>The main window's search combo (frmREG500).</summary>
Public Class MainWindowTests
    Implements IClassFixture(Of FreshDatabase)

    <Fact>
    Public Sub Search_OpensTheChosenScreenOnce()
        G_stcUserInfo.strUserCd = "999"         ' logged in: closing the login screen keeps the main window
        Using dialogs As New DialogWatcher, main As New frmREG500
            main.Show()
            Application.DoEvents()              ' Shown: the combo gets the menu's screen names, the login screen opens and is closed
            main.txtSearch.SelectedIndex = main.txtSearch.FindStringExact("ISJexインターフェース")    ' chosen from the list
            main.GetType().GetMethod("txtSearch_Select", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {main.txtSearch, New KeyEventArgs(Keys.Enter)})
            Assert.Single(dialogs.Forms.OfType(Of frmSYS902)())
        End Using
    End Sub
End Class

''' <summary>The About screen (frmSYS005): a double-click on the logo sets it bouncing.</summary>
Public Class AboutTests
    Implements IClassFixture(Of FreshDatabase)

    <Fact>
    Public Sub LogoDoubleClickedTwice_BouncesInOneThread_ThatClosingStops()
        Dim worker = GetType(frmSYS005).GetField("workerThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using frm As New frmSYS005
            frm.Show()
            Dim start = frm.imgLogoPictureBox.Location
            DialogWatcher.Raise(frm, "imgLogoPictureBox_DoubleClick")
            Dim bouncing = CType(worker.GetValue(frm), Threading.Thread)
            For i = 1 To 10
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Next
            Assert.NotEqual(start, frm.imgLogoPictureBox.Location)

            DialogWatcher.Raise(frm, "imgLogoPictureBox_DoubleClick")
            Assert.Same(bouncing, worker.GetValue(frm))
            frm.Close()
            Assert.True(bouncing.Join(1000))
        End Using
        Application.DoEvents()              ' a step the stopped thread had already queued runs here, not in the next test's dialog
    End Sub
End Class
