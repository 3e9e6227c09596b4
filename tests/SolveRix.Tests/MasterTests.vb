Imports System.Reflection
Imports System.Drawing
Imports GrapeCity.Win.ElTabelle

''' <summary>The masters and settings the main window opens (frmMST001, frmMST002, frmSYS004, frmSYS901), each on a fresh database.</summary>
Public Class MasterTests
    Implements IClassFixture(Of FreshDatabase)

    ''' <summary>Runs a form's own handler with the event arguments the control would give.</summary>
    Private Shared Sub Fire(frm As Form, handler As String, sender As Object, e As EventArgs)
        ' Reflection reaches the form's private handler, so the test passes the sender and event
        ' arguments it chooses, such as a key or a target cell, without real input.
        frm.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {sender, e})
    End Sub

    ''' <summary>
    ''' Renders a query as text, with fields joined by "|" and rows by ";". Appending "" turns
    ''' database nulls into empty fields, which is why "003|佐藤||001|002" shows an empty password.
    ''' </summary>
    Private Shared Function Rows(sql As String) As String
        Dim lines As New List(Of String)
        Using reader = G_objDbClient.ExecuteReader(sql)
            Do While reader.Read()
                lines.Add(String.Join("|", Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader(i) & "")))
            Loop
        End Using
        Return String.Join(";", lines)
    End Function

    <Fact>
    Public Sub EmployeeMaster_RefusesBadRows_ThenRewritesBMT001Keeping999AndPasswords()
        ' The class fixture's database is shared, so the test first leaves only 999, then adds one
        ' department and user 002 in it.
        G_objDbClient.ExecuteNonQuery("DELETE FROM BMT001 WHERE USER_CD <> '999'")
        G_objDbClient.ExecuteNonQuery("DELETE FROM BMT002")
        G_objDbClient.ExecuteNonQuery("UPDATE BMT001 SET PSWD = ? WHERE USER_CD = ?", "pw", "999")
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT002 (SECTION_CD, SECTION_NM, DEL_FLG) VALUES (?, ?, 0)", "001", "総務")
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT001 (USER_CD, USER_NM, PSWD, SECTION_CD, DEL_FLG) VALUES (?, ?, ?, ?, 0)", "002", "佐藤", "p2", "001")
        ' 002 becomes the logged-in user, the one the removal check protects and the one written
        ' into ISRT_USER.
        G_stcUserInfo.strUserCd = "002"
        Using dialogs As New DialogWatcher, f As New frmMST001
            f.Show()
            Dim grid = f.eshList
            ' Columns 0, 1, 3 and 4 hold code, name, department code and department name. The grid
            ' lists 002 but not 999.
            Assert.Equal({"002", "佐藤", "001", "総務"}, {grid(0, 0).Text, grid(1, 0).Text, grid(3, 0).Text, grid(4, 0).Text})

            ' Down on the last row adds a row; a row-header double-click copies the row below it, without the password.
            grid.ActivePosition = New Position(0, grid.MaxRows - 1)
            Fire(f, "eshList_KeyDown", grid, New KeyEventArgs(Keys.Down))
            Assert.Equal(51, grid.MaxRows)
            ' Column -1 stands for the row header and row 0 for the first row. The copy lands in
            ' row 1 with column 6, the password, left empty.
            Fire(f, "eshListRowHeaders_HeadersClick", grid, New ClickEventArgs(-1, 0))
            Assert.Equal({"002", "佐藤", "001", ""}, {grid(0, 1).Text, grid(1, 1).Text, grid(3, 1).Text, grid(6, 1).Text})
            DialogWatcher.Raise(f, "btnReg_Click")
            ' Rows in the message are 1-based: grid rows 0 and 1 both hold 002.
            Assert.Equal("氏名コードが重複している為、登録できません。" & vbCrLf & "（1行目と2行目）", dialogs.Messages.Last())

            ' Leaving the code pads it to three digits.
            grid.ActivePosition = New Position(0, 1)
            grid(0, 1).Text = "9"
            ' Leaving for cell (1,1) runs the padding, so "9" becomes "009".
            Fire(f, "eshList_LeaveCell", grid, New LeaveCellEventArgs(New Position(1, 1)))
            Assert.Equal("009", grid(0, 1).Text)

            grid(0, 1).Text = "999"
            DialogWatcher.Raise(f, "btnReg_Click")
            ' 999 is refused as a code even though the table already holds it.
            Assert.Equal("氏名コードに 999 は登録できません。", dialogs.Messages.Last())

            grid(0, 1).Text = "003"
            grid(3, 1).Text = "005"                 ' unknown department (the copied name is looked up again)
            DialogWatcher.Raise(f, "btnReg_Click")
            Assert.Equal("部門コードが誤っています。", dialogs.Messages.Last())
            grid(3, 1).Text = "001"

            ' Clearing row 0's code and name drops 002, the logged-in user, from what would be
            ' written.
            grid(0, 0).Text = "" : grid(1, 0).Text = ""     ' the logged-in user 002 removed
            DialogWatcher.Raise(f, "btnReg_Click")
            Assert.Equal("ログインユーザを削除できません。", dialogs.Messages.Last())
            ' The refusal also appears in the main window's status bar.
            Assert.Equal("ログインユーザを削除できません。", SolveRix.My.MyProject.Forms.frmREG500.ToolStripStatusLabel.Text)
            ' A refused register leaves the table as it was, passwords included.
            Assert.Equal("002|p2;999|pw", Rows("SELECT USER_CD, PSWD FROM BMT001 ORDER BY USER_CD"))

            grid(0, 0).Text = "002" : grid(1, 0).Text = "佐藤"
            DialogWatcher.Raise(f, "btnReg_Click")
            ' The watcher answers Yes to the confirmation, so the rows are written and the
            ' completion message follows.
            Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, dialogs.Messages.Skip(dialogs.Messages.Count - 2))
            ' A successful register clears the status text left by the refusal.
            Assert.Equal("", SolveRix.My.MyProject.Forms.frmREG500.ToolStripStatusLabel.Text)
        End Using
        ' The rewrite keeps 002's password p2 and gives the copied 003 none. It keeps 999 with pw
        ' although the grid never listed it, and stamps both grid rows with 002 as ISRT_USER.
        Assert.Equal("002|佐藤|p2|001|002;003|佐藤||001|002;999|管理者|pw||",
                     Rows("SELECT USER_CD, USER_NM, PSWD, SECTION_CD, ISRT_USER FROM BMT001 ORDER BY USER_CD"))
    End Sub

    <Fact>
    Public Sub DepartmentMaster_EmptyOpensInEditMode_RegistersSearches_AndPicksForTheEmployeeMaster()
        G_objDbClient.ExecuteNonQuery("DELETE FROM BMT002")
        Using dialogs As New DialogWatcher, f As New frmMST002
            f.Show()
            Assert.Equal(50, f.eshList.MaxRows)     ' an empty master opens in edit mode with rows to type into
            Assert.True(f.btnReg.Visible)
            ' Row 1 gets a name but no code, so the first register is refused.
            f.eshList(0, 0).Text = "001" : f.eshList(1, 0).Text = "営業"
            f.eshList(1, 1).Text = "総務"
            DialogWatcher.Raise(f, "btnReg_Click")
            Assert.Equal("部門コードを入力してください。", dialogs.Messages.Last())
            f.eshList(0, 1).Text = "002"
            DialogWatcher.Raise(f, "btnReg_Click")
            Assert.Equal("登録しました。", dialogs.Messages.Last())
            ' Both rows are saved with DEL_FLG 0.
            Assert.Equal("001|営業|0;002|総務|0", Rows("SELECT SECTION_CD, SECTION_NM, DEL_FLG FROM BMT002 ORDER BY SECTION_CD"))
            ' After a register the form returns to view mode: edit and OK show, and register
            ' hides.
            Assert.True(f.btnEdit.Visible AndAlso f.btnOK.Visible AndAlso Not f.btnReg.Visible)

            ' "総" occurs in only one of the two names, so one row is left.
            f.iedSectionNm.Text = "総"
            DialogWatcher.Raise(f, "btnDisplay_Click")
            Assert.Equal(1, f.eshList.MaxRows)
            ' Edit mode pads the list back to 50 rows, and Back returns to view mode with OK shown
            ' again.
            DialogWatcher.Raise(f, "btnEdit_Click")
            Assert.Equal(50, f.eshList.MaxRows)
            DialogWatcher.Raise(f, "btnBack_Click")
            Assert.True(f.btnOK.Visible)
        End Using

        ' The picker: a double-click on the department cell of frmMST001 opens frmMST002; OK on its second row returns it,
        ' and the code stays when the cell's editor, which the double-click's second click opened, is left.
        G_stcUserInfo.strUserCd = "999"
        ' The handler does not return until the picker is answered. A timer ticking in the message
        ' loop finds the visible picker and answers it, then stops so it acts only once.
        Using f As New frmMST001, timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    Dim picker = Application.OpenForms.OfType(Of frmMST002)().FirstOrDefault(Function(p) p.Visible)
                    If picker Is Nothing Then Exit Sub
                    timer.Stop()
                    ' Row 1 of the picker holds 002 総務, which OK sends back.
                    picker.eshList.ActivePosition = New Position(0, 1)
                    DialogWatcher.Raise(picker, "btnOK_Click")
                End Sub
            timer.Start()
            f.Show()
            ' The sheet control hosts a DataGridView, and the double-click is raised on that grid
            ' directly.
            Dim grid = f.eshList.Controls.OfType(Of DataGridView)().Single()
            f.eshList.ActivePosition = New Position(3, 2)
            ' Opening the editor first reproduces the state the double-click's second click
            ' leaves.
            grid.BeginEdit(True)
            GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(3, 2)})
            ' Moving to column 5 leaves the editor; the picked code must survive that, with its
            ' name beside it.
            f.eshList.ActivePosition = New Position(5, 2)
            Assert.Equal({"002", "総務"}, {f.eshList(3, 2).Text, f.eshList(4, 2).Text})
        End Using
    End Sub

    <Fact>
    Public Sub PasswordChange_RefusesAMismatch_ThenSetsTheLoggedInUsersPassword()
        G_stcUserInfo.strUserCd = "999"
        Using dialogs As New DialogWatcher, f As New frmSYS004
            f.Show()
            f.iedPswd1.Text = "new1" : f.iedPswd2.Text = "new2"
            DialogWatcher.Raise(f, "btnReg_Click")
            Assert.Equal("確認入力が誤っています。", dialogs.Messages.Last())
            f.iedPswd2.Text = "new1"
            DialogWatcher.Raise(f, "btnReg_Click")
            Assert.Equal("登録しました。", dialogs.Messages.Last())
        End Using
        ' The new password is stored and its update date set; SQLite returns the IS NOT NULL test
        ' as 1.
        Assert.Equal("new1|1", Rows("SELECT PSWD, PSWD_UPDT_DT IS NOT NULL FROM BMT001 WHERE USER_CD = '999'"))
    End Sub

    <Fact>
    Public Sub Colours_RegisterWritesSYSTEM_COLOR_AndTheProgramsColoursFollow()
        G_stcUserInfo.strUserCd = "999"
        Using dialogs As New DialogWatcher, f As New frmSYS901
            f.Show()
            ' ToWin32 puts red in the low byte, so Red gives 255. Lime's green sits in the second
            ' byte, giving 255 × 256 = 65280.
            f.inuNeedColor.Value = ColorTranslator.ToWin32(Color.Red)       ' as the ColorDialog sets it
            f.inuFuncColor.Value = ColorTranslator.ToWin32(Color.Lime)
            ' The preview label follows the value at once, before anything is saved.
            Assert.Equal(Color.Red.ToArgb(), f.lblNeedColor.BackColor.ToArgb())
            DialogWatcher.Raise(f, "btnReg_Click")
            Assert.Equal("登録しました。", dialogs.Messages.Last())
        End Using
        ' VALUE1 holds the function colour (Lime, 65280) and VALUE6 the required-field colour
        ' (Red, 255).
        Assert.Equal("65280|255", Rows("SELECT VALUE1, VALUE6 FROM SAT001 WHERE KIND_CD = 'SYSTEM_COLOR' AND CODE = '*'"))
        ' After registering, the globals the other screens read carry the new colours.
        Assert.Equal(Color.Red.ToArgb(), G_stcUserInfo.objNeedColor.ToArgb())
        Assert.Equal(Color.Lime.ToArgb(), G_stcUserInfo.objFuncColor.ToArgb())
    End Sub

    <Fact>
    Public Sub Screens_OpenInTheSystemColours_AndAFocusedButtonTakesTheSelectionColour()
        ' VALUE1, VALUE2 and VALUE5 set the function background, function text and selection
        ' colours checked below.
        G_objDbClient.ExecuteNonQuery("UPDATE SAT001 SET VALUE1 = ?, VALUE2 = ?, VALUE5 = ? WHERE KIND_CD = 'SYSTEM_COLOR' AND CODE = '*'",
                                      ColorTranslator.ToWin32(Color.Maroon), ColorTranslator.ToWin32(Color.Yellow), ColorTranslator.ToWin32(Color.Orange))
        ' Loads the colours into G_stcUserInfo before the form is built, so the form starts from
        ' them.
        G_fncGetUserInfo("999")
        Using f As New frmSYS004
            f.Show()
            ' The function bar in 機能背景色 with 機能文字色 text, 選択反転色 under the mouse (not the designer's Navy, White, Lime).
            Assert.Equal({Color.Maroon.ToArgb(), Color.Maroon.ToArgb(), Color.Yellow.ToArgb(), Color.Orange.ToArgb()},
                         {f.pnlRunButton.BackColor.ToArgb(), f.btnReg.BackColor.ToArgb(), f.btnReg.ForeColor.ToArgb(), f.btnReg.FlatAppearance.MouseOverBackColor.ToArgb()})
            ' Focus gives btnClose the selection colour, while btnReg keeps the function
            ' background.
            f.ActiveControl = f.btnClose
            Assert.Equal({Color.Orange.ToArgb(), Color.Maroon.ToArgb()}, {f.btnClose.BackColor.ToArgb(), f.btnReg.BackColor.ToArgb()})
        End Using
    End Sub

    <Fact>
    Public Sub ExcelOutput_WritesTheVisibleColumnsToAnXls()
        ' A folder of the test's own, stored as the output path so the save dialog proposes it.
        Dim folder = Path.Combine(Path.GetTempPath(), "SolveRix.Excel." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' Deleting first leaves exactly one output-path row.
        G_objDbClient.ExecuteNonQuery("DELETE FROM SAT001 WHERE KIND_CD = 'SYSTEM_FILE_OUT_PATH'")
        G_objDbClient.ExecuteNonQuery("INSERT INTO SAT001 (KIND_CD, CODE, VALUE1) VALUES ('SYSTEM_FILE_OUT_PATH', '*', ?)", folder)
        ' The password "secret" must not reach the file: the header lists only the six visible
        ' columns.
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT001 (USER_CD, USER_NM, PSWD, DEL_FLG) VALUES (?, ?, ?, 0)", "010", "鈴木", "secret")
        Dim messages As New List(Of String)
        ' The save dialog is accepted with its own folder and name; message boxes are answered OK.
        Using f As New frmMST001, timer As New Timer With {.Interval = 50, .Enabled = True}
            AddHandler timer.Tick,
                Sub()
                    ' This handler acts on every visible modal form on each tick. Message boxes
                    ' get OK, and other forms have their Save button clicked, whether its text is
                    ' English or Japanese.
                    For Each frm In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                        Dim text = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If text IsNot Nothing Then
                            messages.Add(CStr(text.GetValue(frm)))
                            frm.DialogResult = DialogResult.OK
                        Else
                            Dim save = AllControls(frm).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Save" OrElse b.Text = "保存(&S)")
                            If save IsNot Nothing Then save.PerformClick()
                        End If
                    Next
                End Sub
            f.Show()
            DialogWatcher.Raise(f, "btnExcelOutput_Click")
        End Using
        ' Single requires exactly one file matching the name pattern.
        Dim file = Directory.GetFiles(folder, "氏名マスタ_*.xls").Single()
        Using stream = IO.File.OpenRead(file)
            Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(stream).GetSheetAt(0)
            Dim header = sheet.GetRow(0)
            ' LastCellNum is one past the last header cell, so the range covers all six.
            Assert.Equal({"氏名コード", "氏名", "氏名カナ", "部門コード", "部門名", "備考"}, Enumerable.Range(0, header.LastCellNum).Select(Function(c) header.GetCell(c).StringCellValue))
            Assert.Equal({"010", "鈴木"}, {sheet.GetRow(1).GetCell(0).StringCellValue, sheet.GetRow(1).GetCell(1).StringCellValue})
        End Using
        ' Mono 6.8's Process.Start(file) fails after the save ("Access denied"), before the folder would be stored.
        Assert.Equal(1, messages.Count)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Walks depth-first, yielding each control before its children, so buttons nested in panels
    ''' are found too.
    ''' </summary>
    Private Shared Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each child In AllControls(c)
                Yield child
            Next
        Next
    End Function
End Class
