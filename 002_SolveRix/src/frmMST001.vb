' Maintains the user master table BMT001 through the editable grid eshList. On load, the grid is
' formatted and then filled from BMT001 left-joined with BMT002, leaving out the admin user code.
' Cell edits, adding a row with the Down key and copying a row from its header all set the shared
' flag P_blnChangeFlg, and closing or redisplaying asks for confirmation while the flag is set.
' Registering first checks every non-blank row. Then, in one transaction, it deletes every
' non-admin row, inserts each non-blank grid row again, commits and reloads the grid, which clears
' the flag.
#Region "インポート"
Imports TORVAVIK.Common.Utility
#End Region

Partial Public Class frmMST001
#Region "列定数"
    ''' <summary>
    ''' 列定数
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum LIST_COL_NO
        ''' <summary>
        ''' These are column indexes into eshList, numbered 0 to 7, so PSWD_UPDT_DT + 1 gives the 8
        ''' columns the sheet is given.
        ''' </summary>
        USER_CD = 0
        USER_NM
        USER_NM_KANA
        SECTION_CD
        SECTION_NM
        MEMO
        ''' <summary>
        ''' The two password columns are hidden (width 0) and carry the stored values through the
        ''' reload and re-insert cycle, so existing users keep them.
        ''' </summary>
        PSWD
        PSWD_UPDT_DT
        ''' <summary>
        ''' MAX_ROW is a row count, not a column, and is the minimum number of rows P_fncDisp leaves
        ''' in the grid.
        ''' </summary>
        MAX_ROW = 50
    End Enum
#End Region

    ''' <summary>
    ''' Ctrl+F moves focus to the MDI parent's search box.
    ''' </summary>
    Private Sub frmMST001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control AndAlso e.KeyCode = Keys.F Then
                ' Any parent other than frmREG500 makes this line throw, and the Catch below shows
                ' the error instead.
                CType(Me.MdiParent, frmREG500).txtSearch.Focus()
            End If
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmMST001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The header double-click handler is attached here at runtime rather than through Handles.
        ' Formatting must run before display, because P_fncDisp sizes its border range from the
        ' MaxColumns value that P_fncSheetFormat sets.
        Try
            ' 行ヘッダダブルクリックイベントを追加
            AddHandler Me.eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeadersClick

            ' フォーマット設定
            P_fncSheetFormat(Me.eshList)
            ' データ表示
            P_fncDisp(Me.eshList)
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' フォームリサイズイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmMST001_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Redraw is switched off so the widths are applied without repainting after each one,
            ' and the Finally block turns it back on even when a step throws.
            Me.eshList.Redraw = False

            ' ヘッダーにセットした幅にする
            Me.eshList.Columns(LIST_COL_NO.USER_CD).Width = 68
            ' These widths match the ones given to SetColumn in P_fncSheetFormat. MEMO and the two
            ' hidden password columns are not reset here.
            Me.eshList.Columns(LIST_COL_NO.USER_NM).Width = 100
            Me.eshList.Columns(LIST_COL_NO.USER_NM_KANA).Width = 120
            Me.eshList.Columns(LIST_COL_NO.SECTION_CD).Width = 68
            Me.eshList.Columns(LIST_COL_NO.SECTION_NM).Width = 150

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' フォームクローズイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmMST001_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' The form disposes itself once it has closed.
            Me.Dispose()
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロージングイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmMST001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' With unsaved changes, any answer other than Yes, including the default No button,
        ' cancels the close.
        Try
            ' 変更フラグチェック
            If P_blnChangeFlg Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    ' はいボタン押下時以外の場合、終了しない
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' ダブルクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        ' Only the section code and section name columns respond to a double-click. Other columns
        ' do nothing.
        Dim intCol As Integer = e.Column
        Dim intRow As Integer = e.Row

        Try
            Select Case intCol
                Case LIST_COL_NO.SECTION_CD, LIST_COL_NO.SECTION_NM
                    Using frmJin As New frmMST002
                        ' frmMST002's ShowDialog returns a Mst002_Return. When blnReturn is False,
                        ' the row's section cells are left unchanged.
                        Dim objReturn As frmMST002.Mst002_Return = frmJin.ShowDialog(Me)
                        If objReturn.blnReturn Then
                            ' The picked code and name are written together, so the later check
                            ' that a code has a matching name passes for picked values.
                            eshList(LIST_COL_NO.SECTION_CD, intRow).Text = objReturn.strCode
                            eshList(LIST_COL_NO.SECTION_NM, intRow).Text = objReturn.strName
                        End If
                    End Using
            End Select
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' セル通知イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshList_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles eshList.CellNotify
        Try
            Select Case e.Name
                ' A value change in any cell marks the grid as unsaved.
                Case GrapeCity.Win.ElTabelle.CellNotifyEvents.ValueChanged
                    ' 変更フラグを設定する
                    P_blnChangeFlg = True
            End Select
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown
        ' A Down key press on the last row appends one new row, but only when the sheet is in its
        ' default edit type and no cell editor is open. Every other case exits early and keeps
        ' normal navigation.
        Dim intRow As Integer = CType(sender, TORVAVIK.Win.Controls.SheetEx).ActivePosition.Row
        ' This is the zero-based index of the last row. For example, with 50 rows it is 49.
        Dim intRowMax As Integer = CType(sender, TORVAVIK.Win.Controls.SheetEx).MaxRows - 1

        Try
            If e.KeyCode = Keys.Down Then
                If CType(sender, TORVAVIK.Win.Controls.SheetEx).EditType <> GrapeCity.Win.ElTabelle.EditType.Default Then
                    Exit Sub
                End If
                ' Rows above the last one just move down as usual.
                If intRow <> intRowMax Then
                    Exit Sub
                End If
                ' While a cell is being edited, the key is left to the editor.
                If eshList.EditState Then
                    Exit Sub
                End If

                CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = False

                ' MaxRows is read and written through the untyped sender by late binding. Going
                ' from 50 to 51 rows makes row index 50 the new row.
                sender.MaxRows += 1
                Dim objRow As GrapeCity.Win.ElTabelle.Row = CType(sender, TORVAVIK.Win.Controls.SheetEx).Rows(sender.MaxRows - 1)
                Dim objBorder As GrapeCity.Win.ElTabelle.BorderLine = New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin)
                ' The new row gets the same thin borders on all sides that P_fncDisp draws over
                ' the whole grid.
                objRow.SetBorder(objBorder, GrapeCity.Win.ElTabelle.Borders.LeftBorder Or GrapeCity.Win.ElTabelle.Borders.RightBorder Or GrapeCity.Win.ElTabelle.Borders.TopBorder Or GrapeCity.Win.ElTabelle.Borders.BottomBorder Or GrapeCity.Win.ElTabelle.Borders.HorizontalBorder Or GrapeCity.Win.ElTabelle.Borders.VerticalBorder)

                ' 変更フラグを設定する
                P_blnChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            ' This Finally block also runs on the early Exit Sub paths, so Redraw is set to True
            ' there even though it was never turned off.
            CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' 閉じるボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Try
            ' Close raises FormClosing, where the unsaved-changes prompt can cancel it.
            Close()
        Catch ex As System.Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 再表示ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDisplay_Click(sender As System.Object, e As System.EventArgs) Handles btnDisplay.Click
        ' Reloading throws away unsaved edits, so the user must confirm first when the flag is
        ' set. Leaving early still runs the Finally block.
        Try
            ' 変更フラグチェック
            If P_blnChangeFlg Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            Me.eshList.Redraw = False

            ' データ表示
            P_fncDisp(Me.eshList)

        Catch ex As System.Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 行ヘッダーダブルクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshListRowHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        ' Double-clicking a row header inserts a copy of that row directly below it. For example,
        ' double-clicking row 4 inserts row 5 and copies columns 0 (USER_CD) to PSWD - 1 = 5
        ' (MEMO), values and back colors.
        Dim intRow As Integer = e.Row + 1
        Try
            ' 未選択は処理を抜ける
            If e.Row < 0 Then
                Exit Sub
            End If

            Me.eshList.Redraw = False

            ' 行追加
            Me.eshList.InsertRow(intRow, False)

            ' コピー貼り付け
            Me.eshList.Copy(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.USER_CD, e.Row, LIST_COL_NO.PSWD - 1, e.Row), New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.USER_CD, intRow), GrapeCity.Win.ElTabelle.DataTransferMode.Values Or GrapeCity.Win.ElTabelle.DataTransferMode.BackColor)

            ' 変更フラグを設定する
            P_blnChangeFlg = True

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' 登録ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnReg_Click(sender As System.Object, e As System.EventArgs) Handles btnReg.Click
        ' Clears any sort set by AutoSort before the checks, which loop over rows by index and
        ' report row numbers.
        Try
            ' ソート解除をする。
            eshList.ClearSortString()

            ' A row counts as blank only when both USER_CD and USER_NM are empty. Blank rows are
            ' skipped by every check below and by P_fncInsert, so a row with only a section or
            ' memo is neither checked nor saved.
            Dim intRow As Integer       ' 設定行
            Dim intRow2 As Integer      ' 比較行
            Dim strMessage As String    ' メッセージ
            Dim strTitle As String      ' タイトル

            ' エラーメッセージ非表示
            G_fncSetStatusLabel(String.Empty)

            ' 必須チェック
            For intRow = 0 To eshList.MaxRows - 1
                ' 空行は除外
                If eshList(LIST_COL_NO.USER_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshList(LIST_COL_NO.USER_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                ' 氏名コード
                If eshList(LIST_COL_NO.USER_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshList(LIST_COL_NO.USER_NM, intRow).Text.CompareTo(String.Empty) <> 0 Then
                    ' Messages use the column header text set in P_fncSheetFormat. Each failed
                    ' check shows a message, moves the cursor to the failing cell and stops
                    ' registration.
                    strMessage = eshList.ColumnHeaders(LIST_COL_NO.USER_CD, 0).Value & "を入力してください。"
                    G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.USER_CD, intRow)
                    eshList.Focus()
                    Exit Sub
                End If

                ' 氏名
                If eshList(LIST_COL_NO.USER_CD, intRow).Text.CompareTo(String.Empty) <> 0 AndAlso _
                    eshList(LIST_COL_NO.USER_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    strMessage = eshList.ColumnHeaders(LIST_COL_NO.USER_NM, 0).Value & "を入力してください。"
                    G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.USER_NM, intRow)
                    eshList.Focus()
                    Exit Sub
                End If

                ' 桁数チェック
                If eshList(LIST_COL_NO.USER_CD, intRow).Text.Length <> 3 Then
                    ' The code must be exactly 3 characters. A code padded in eshList_LeaveCell,
                    ' such as "7" becoming "007", passes. A code that was never padded fails here.
                    strMessage = eshList.ColumnHeaders(LIST_COL_NO.USER_CD, 0).Value & "が誤っています。"
                    G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.USER_CD, intRow)
                    eshList.Focus()
                    Exit Sub
                End If
            Next intRow

            ' 一意チェック
            For intRow = 0 To eshList.MaxRows - 1
                ' 空行は除外
                If eshList(LIST_COL_NO.USER_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshList(LIST_COL_NO.USER_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                ' 999チェック
                If eshList(LIST_COL_NO.USER_CD, intRow).Text.CompareTo(G_ADMIN_USER_CD) = 0 Then
                    ' The admin code is never shown, deleted or re-inserted, because P_fncDisp and
                    ' P_fncDelete both exclude it. So a grid row may not use it.
                    strMessage = eshList.ColumnHeaders(LIST_COL_NO.USER_CD, 0).Value & "に " & G_ADMIN_USER_CD & " は" & "登録できません。"
                    G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.USER_CD, intRow)
                    eshList.Focus()
                    Exit Sub
                End If

                ' Each non-blank row is compared with every later row. For example, a clash
                ' between indexes 2 and 7 is reported as rows 3 and 8, and the cursor goes to the
                ' later row.
                For intRow2 = intRow + 1 To eshList.MaxRows - 1
                    ' 空行は除外
                    If eshList(LIST_COL_NO.USER_CD, intRow2).Text.CompareTo(String.Empty) = 0 AndAlso _
                        eshList(LIST_COL_NO.USER_NM, intRow2).Text.CompareTo(String.Empty) = 0 Then
                        Continue For
                    End If

                    If eshList(LIST_COL_NO.USER_CD, intRow).Text.CompareTo(eshList(LIST_COL_NO.USER_CD, intRow2).Text) = 0 Then
                        strMessage = "" _
                                    & eshList.ColumnHeaders(LIST_COL_NO.USER_CD, 0).Value _
                                    & "が重複している為、" _
                                    & "登録できません。" _
                                    & ControlChars.NewLine _
                                    & "（" _
                                    & intRow + 1 & "行目と" _
                                    & intRow2 + 1 & "行目" _
                                    & "）"
                        G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.USER_CD, intRow2)
                        eshList.Focus()
                        Exit Sub
                    End If
                Next intRow2
            Next intRow

            ' ログインユーザが一覧に残っているか確認する
            Dim lstUserCd As New List(Of String)
            ' The admin code is added to the list first, so a login as the admin user passes the
            ' check below even though that row never appears in the grid.
            lstUserCd.Add(G_ADMIN_USER_CD)
            For intRow = 0 To eshList.MaxRows - 1
                ' 空行は除外
                If eshList(LIST_COL_NO.USER_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshList(LIST_COL_NO.USER_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                lstUserCd.Add(eshList(LIST_COL_NO.USER_CD, intRow).Text)
            Next intRow

            ' If the logged-in user's code is not in the grid, the delete and re-insert would
            ' remove that user, so registration stops.
            If lstUserCd.IndexOf(G_stcUserInfo.strUserCd) < 0 Then
                strMessage = "ログインユーザを削除できません。"
                G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' No single row is at fault here, so the cursor goes to the first row.
                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.USER_CD, 0)
                eshList.Focus()
                Exit Sub
            End If

            ' 部門マスタ
            For intRow = 0 To eshList.MaxRows - 1
                ' 空行は除外
                If eshList(LIST_COL_NO.USER_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshList(LIST_COL_NO.USER_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                ' A section name is filled in only by eshList_LeaveCell or the picker, so a code
                ' with an empty name never matched the section master.
                If eshList(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) <> 0 AndAlso _
                    eshList(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    strMessage = eshList.ColumnHeaders(LIST_COL_NO.SECTION_CD, 0).Value & "が誤っています。"
                    G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SECTION_CD, intRow)
                    eshList.Focus()
                    Exit Sub
                End If

                If eshList(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) <> 0 Then
                    ' The code is checked again against the section master, and an empty name
                    ' means no match. An empty section code is allowed.
                    If G_fncGetMasterName(MASTER_NO.SECTION, eshList(LIST_COL_NO.SECTION_CD, intRow).Text).CompareTo(String.Empty) = 0 Then
                        strMessage = eshList.ColumnHeaders(LIST_COL_NO.SECTION_CD, 0).Value & "が誤っています。"
                        G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SECTION_CD, intRow)
                        eshList.Focus()
                        Exit Sub
                    End If
                End If
            Next intRow

            ' 登録確認
            strMessage = "登録します。よろしいですか？"
            strTitle = My.Application.Info.Title
            ' Here the default button is Yes, unlike the No default on the discard prompts.
            If G_fncMsgBox(strMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton1 Or MsgBoxStyle.Question, strTitle) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            ' The wait cursor and Redraw are restored in the outer Finally block.
            Me.Cursor = Cursors.WaitCursor

            ' The delete and every insert run in one transaction. A False result from P_fncInsert
            ' is turned into an exception so the inner Catch rolls back.
            G_objDbClient.BeginTransaction()

            Try
                ' データ登録
                If Not P_fncInsert(Me.eshList) Then
                    Throw New System.ApplicationException("更新エラー")
                End If

                ' The commit happens before the success message and the reload, so the reloaded
                ' grid shows the committed data and its unsaved flag is cleared.
                G_objDbClient.Commit()

                ' 終了MSGを出し画面クリア
                strMessage = "登録しました。"
                strTitle = My.Application.Info.Title
                G_fncMsgBox(strMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, strTitle)

                ' Redraw is switched off for the reload and turned back on in the outer Finally
                ' block.
                Me.eshList.Redraw = False

                ' データ表示
                P_fncDisp(Me.eshList)

            Catch ex As Exception
                ' After the rollback, the exception is rethrown to the outer Catch. No reload
                ' happens, so the grid keeps the user's edits and the unsaved flag stays set.
                G_objDbClient.Rollback()
                Throw
            End Try


        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' フォーカスの外れたセル通知イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell
        ' The row and column of the cell come from ActivePosition, not from the event arguments.
        Dim intRow As Integer = eshList.ActivePosition.Row
        Dim intCol As Integer = eshList.ActivePosition.Column
        Try
            Select Case intCol
                ' Clearing the user code also clears the name and kana, which makes the row blank
                ' under the blank-row rule, so registration skips it.
                Case LIST_COL_NO.USER_CD
                    ' 3桁ゼロパディング
                    If eshList(intCol, intRow).Text.CompareTo(String.Empty) = 0 Then
                        eshList(LIST_COL_NO.USER_NM, intRow).Text = String.Empty
                        eshList(LIST_COL_NO.USER_NM_KANA, intRow).Text = String.Empty
                        Exit Sub
                    End If

                    ' The code is left-padded with zeros to 3 characters. For example, "12"
                    ' becomes "012", and a 3-character code is unchanged.
                    eshList(intCol, intRow).Text = eshList(intCol, intRow).Text.PadLeft(3, "0"c)

                Case LIST_COL_NO.SECTION_CD
                    ' 3桁ゼロパディング
                    If eshList(intCol, intRow).Text.CompareTo(String.Empty) = 0 Then
                        ' An empty section code clears the section name as well, so no stale name
                        ' is left behind.
                        eshList(LIST_COL_NO.SECTION_CD, intRow).Text = String.Empty
                        eshList(LIST_COL_NO.SECTION_NM, intRow).Text = String.Empty
                        Exit Sub
                    End If

                    ' The padded code is looked up in the section master. For example, "5" becomes
                    ' "005". If no name comes back, the code is cleared too, so code and name stay
                    ' empty together.
                    eshList.ActiveCell.Text = eshList(intCol, intRow).Text.PadLeft(3, "0"c)
                    eshList(LIST_COL_NO.SECTION_NM, intRow).Text = G_fncGetMasterName(MASTER_NO.SECTION, eshList.ActiveCell.Text)

                    If eshList(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                        eshList.ActiveCell.Text = String.Empty
                    End If
            End Select

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Excel出力ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExcelOutput_Click(sender As System.Object, e As System.EventArgs) Handles btnExcelOutput.Click
        Try
            ' Exports the grid's contents to Excel under the name that P_fncGetMasterExcelName
            ' supplies.
            Me.Cursor = Cursors.WaitCursor

            ' EXCEL出力
            G_fncExcelOutput(Me.eshList, P_fncGetMasterExcelName)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "シートフォーマット設定"
    ''' <summary>
    ''' シートフォーマット設定
    ''' </summary>
    ''' <param name="eshSheet">シート</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncSheetFormat(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        ' Sets up the sheet's behaviour, its 8 columns, an initial 50 rows, fonts and editors. The
        ' column header text set here is reused in the validation messages in btnReg_Click.
        Try
            ' シート設定
            eshSheet.ShortCuts.Add(Keys.Enter, New Integer() {GrapeCity.Win.ElTabelle.Command.LastFromCell})
            eshSheet.AllowClipboard = True                      ' クリップボードから貼り付け可
            eshSheet.MaxColumns = LIST_COL_NO.PSWD_UPDT_DT + 1  ' 列数
            eshSheet.MaxRows = LIST_COL_NO.MAX_ROW              ' 行数
            eshSheet.Font = New Font("ＭＳ ゴシック", 9)        ' フォント
            eshSheet.RowHeaders.Font = New Font("ＭＳ ゴシック", 9)        ' フォント
            eshSheet.ForeColor = Color.Black                    ' 通常時文字色
            eshSheet.DisabledForeColor = Color.Black            ' 操作不能時文字色
            eshSheet.AutoSort = True                            ' ソート可
            eshSheet.HighlightEditText = True                   ' 全選択
            eshSheet.RowHeaders.Visible = True                  ' 行ヘッダー表示
            eshSheet.ColumnHeaders.AllowResize = True           ' ヘッダー部幅変更
            eshSheet.RowHeaders.HighLight = True
            eshSheet.AutoExtendLastColumn = True

            ' テキストタイプ設定
            eshSheet.SetTextEditor(LIST_COL_NO.USER_CD, 3, ImeMode.Disable, True)
            eshSheet.SetTextEditor(LIST_COL_NO.USER_NM, 20, ImeMode.Hiragana, False)
            eshSheet.SetTextEditor(LIST_COL_NO.USER_NM_KANA, 40, ImeMode.Katakana, False)
            eshSheet.SetTextEditor(LIST_COL_NO.SECTION_CD, 3, ImeMode.Disable, True)
            eshSheet.SetTextEditor(LIST_COL_NO.MEMO, 100, ImeMode.Hiragana, False)
            ' The section name column gets a label editor, so it is filled only by the section
            ' lookup in eshList_LeaveCell or the picker.
            eshSheet.SetLabelEditor(LIST_COL_NO.SECTION_NM)

            ' 列幅、移動不可属性、列タイトル設定
            eshSheet.ColumnHeaders.Font = New Font("ＭＳ ゴシック", 9)        ' フォント
            ' The user code and user name columns are given the required-field color, and these
            ' are the two columns the required check in btnReg_Click enforces.
            eshSheet.SetColumn(LIST_COL_NO.USER_CD, "氏名コード", 68, G_stcUserInfo.objSheetNeedColor, False)
            eshSheet.SetColumn(LIST_COL_NO.USER_NM, "氏名", 100, G_stcUserInfo.objSheetNeedColor, False)
            eshSheet.SetColumn(LIST_COL_NO.USER_NM_KANA, "氏名カナ", 120)
            eshSheet.SetColumn(LIST_COL_NO.SECTION_CD, "部門コード", 68)
            eshSheet.SetColumn(LIST_COL_NO.SECTION_NM, "部門名", 150)
            eshSheet.SetColumn(LIST_COL_NO.MEMO, "備考", 10)
            ' Width 0 hides both password columns. Their header text is the enum member name.
            eshSheet.SetColumn(LIST_COL_NO.PSWD, LIST_COL_NO.PSWD.ToString, 0, Color.Empty, Color.Empty, True)
            eshSheet.SetColumn(LIST_COL_NO.PSWD_UPDT_DT, LIST_COL_NO.PSWD_UPDT_DT.ToString, 0, Color.Empty, Color.Empty, True)
            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "シートデータ設定"
    ''' <summary>
    ''' シートデータ設定
    ''' </summary>
    ''' <param name="eshSheet">シート</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncDisp(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        ' Builds a SELECT of every non-admin user, left-joined to the section master so users
        ' without a matching section still appear with an empty section name. Rows are ordered by
        ' code and then by kana. The grid is emptied and filled, padded to at least 50 rows and
        ' bordered, and finally the unsaved flag is cleared, after the fill has written the cells.
        Try
            Dim strSQL As New System.Text.StringBuilder

            strSQL.Append(vbNewLine).Append("SELECT")
            strSQL.Append(vbNewLine).Append("     BMT001.USER_CD")
            strSQL.Append(vbNewLine).Append("    ,BMT001.USER_NM")
            strSQL.Append(vbNewLine).Append("    ,BMT001.USER_NM_KANA")
            strSQL.Append(vbNewLine).Append("    ,BMT001.SECTION_CD")
            strSQL.Append(vbNewLine).Append("    ,BMT002.SECTION_NM")
            strSQL.Append(vbNewLine).Append("    ,BMT001.MEMO")
            strSQL.Append(vbNewLine).Append("    ,BMT001.PSWD")
            strSQL.Append(vbNewLine).Append("    ,BMT001.PSWD_UPDT_DT")
            strSQL.Append(vbNewLine).Append("FROM")
            strSQL.Append(vbNewLine).Append("    (")
            strSQL.Append(vbNewLine).Append("        BMT001")
            strSQL.Append(vbNewLine).Append("        LEFT JOIN BMT002")
            strSQL.Append(vbNewLine).Append("        ON ( BMT001.SECTION_CD = BMT002.SECTION_CD )")
            strSQL.Append(vbNewLine).Append("    )")

            ' This admin exclusion matches the WHERE clause in P_fncDelete, so the admin row is
            ' never loaded, deleted or inserted again.
            strSQL.Append(vbNewLine).Append("WHERE BMT001.USER_CD <> ").Append(UtilString.ToSql(G_ADMIN_USER_CD))

            strSQL.Append(vbNewLine).Append("ORDER BY BMT001.USER_CD, BMT001.USER_NM_KANA")

            ' The grid is emptied before filling, so rows from an earlier load cannot remain.
            eshSheet.MaxRows = 0
            eshSheet.DataSource = Nothing

            G_fncSqlToSheet(strSQL.ToString, eshSheet, True, -1, -1)

            ' 最低限の行数を満たしているか
            If eshSheet.MaxRows < LIST_COL_NO.MAX_ROW Then
                eshSheet.MaxRows = LIST_COL_NO.MAX_ROW
            End If

            ' 罫線設定
            eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, eshSheet.MaxColumns - 1, eshSheet.MaxRows - 1), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.LeftBorder Or GrapeCity.Win.ElTabelle.Borders.RightBorder Or GrapeCity.Win.ElTabelle.Borders.TopBorder Or GrapeCity.Win.ElTabelle.Borders.BottomBorder Or GrapeCity.Win.ElTabelle.Borders.HorizontalBorder Or GrapeCity.Win.ElTabelle.Borders.VerticalBorder)

            ' 変更フラグクリア
            P_blnChangeFlg = False

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "01.クリアー・データ削除別処理"
    ''' <summary>
    ''' データ削除処理
    ''' </summary>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks></remarks>
    Private Function P_fncDelete() As Boolean
        ' Deletes every BMT001 row except the admin user. It runs inside the transaction started
        ' in btnReg_Click, returns True when it finishes and passes any error up as an exception.
        Try
            ' 削除
            Dim strSQL As New System.Text.StringBuilder

            strSQL.Append(vbNewLine).Append("DELETE FROM BMT001")
            strSQL.Append(vbNewLine).Append("WHERE BMT001.USER_CD <> ").Append(UtilString.ToSql(G_ADMIN_USER_CD))

            G_objDbClient.ExecuteNonQuery(strSQL.ToString)

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "02.登録処理"
    ''' <summary>
    ''' データ登録処理
    ''' </summary>
    ''' <param name="eshSheet">シート</param>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks></remarks>
    Private Function P_fncInsert(eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        Try
            ' The table is replaced wholesale. Every non-admin row is deleted first, then each
            ' non-blank grid row is inserted, so rows removed from the grid disappear from the
            ' table.
            P_fncDelete()

            Dim strSQL As New System.Text.StringBuilder

            Dim i As Integer

            ' Blank rows are skipped by the same code-and-name test used in validation.
            For i = 0 To eshSheet.MaxRows - 1
                ' 空行は除外
                If eshSheet(LIST_COL_NO.USER_CD, i).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshSheet(LIST_COL_NO.USER_NM, i).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                ' One StringBuilder is reused, and it is emptied before each row's statement.
                strSQL.Remove(0, strSQL.Length)

                ' 登録
                strSQL.Append(vbNewLine).Append("INSERT INTO BMT001")
                strSQL.Append(vbNewLine).Append("( ")
                strSQL.Append(vbNewLine).Append("     [USER_CD]")
                strSQL.Append(vbNewLine).Append("    ,[DEL_FLG]")
                strSQL.Append(vbNewLine).Append("    ,[DEL_DT]")
                strSQL.Append(vbNewLine).Append("    ,[UPDT_DT]")
                strSQL.Append(vbNewLine).Append("    ,[UPDT_USER]")
                strSQL.Append(vbNewLine).Append("    ,[ISRT_DT]")
                strSQL.Append(vbNewLine).Append("    ,[ISRT_USER]")
                strSQL.Append(vbNewLine).Append("    ,[USER_NM]")
                strSQL.Append(vbNewLine).Append("    ,[USER_NM_KANA]")
                strSQL.Append(vbNewLine).Append("    ,[PSWD]")
                strSQL.Append(vbNewLine).Append("    ,[PSWD_UPDT_DT]")
                strSQL.Append(vbNewLine).Append("    ,[SECTION_CD]")
                strSQL.Append(vbNewLine).Append("    ,[OUT_ORDER]")
                strSQL.Append(vbNewLine).Append("    ,[MEMO]")
                strSQL.Append(vbNewLine).Append(")")
                strSQL.Append(vbNewLine).Append("VALUES")
                strSQL.Append(vbNewLine).Append("( ")
                strSQL.Append(vbNewLine).Append("     ").Append(UtilString.ToSql(eshList(LIST_COL_NO.USER_CD, i).Text, SqlStringMember.None))
                ' DEL_FLG is set to 0 and DEL_DT to NULL. Both the update and insert timestamps
                ' use the database's NOW(), and both user columns record the logged-in user.
                strSQL.Append(vbNewLine).Append("    ,0")
                strSQL.Append(vbNewLine).Append("    ,NULL")
                strSQL.Append(vbNewLine).Append("    ,NOW()")
                strSQL.Append(vbNewLine).Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                strSQL.Append(vbNewLine).Append("    ,NOW()")
                strSQL.Append(vbNewLine).Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                strSQL.Append(vbNewLine).Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.USER_NM, i).Text, SqlStringMember.None))
                strSQL.Append(vbNewLine).Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.USER_NM_KANA, i).Text, SqlStringMember.None))
                ' The password and its update date come from the hidden columns filled by
                ' P_fncDisp. Rows added in the grid have these cells empty.
                strSQL.Append(vbNewLine).Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.PSWD, i).Text, SqlStringMember.None))
                strSQL.Append(vbNewLine).Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.PSWD_UPDT_DT, i).Text, SqlStringMember.None))
                strSQL.Append(vbNewLine).Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.SECTION_CD, i).Text, SqlStringMember.None))
                ' OUT_ORDER is always written as 0.
                strSQL.Append(vbNewLine).Append("    ,0")
                strSQL.Append(vbNewLine).Append("    ,").Append(UtilString.ToSql(eshList(LIST_COL_NO.MEMO, i).Text, SqlStringMember.None))
                strSQL.Append(vbNewLine).Append(")")

                ' One INSERT runs per row, and all of them run in the caller's transaction, so a
                ' failure rolls back the delete as well.
                G_objDbClient.ExecuteNonQuery(strSQL.ToString)
            Next i

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region


End Class
