' Shows a modal lookup list for one master table and hands the chosen row back to the caller. A
' caller uses F_fncShow for a single list, optionally filtered by a class combo, or
' F_fncShowDouble for a parent list with a dependent sub list. Either one reads the master
' settings, prepares the controls and WHERE text, then blocks in ShowDialog. The Load event and
' the display button build and run the list query. Moving between rows reloads the sub list.
' Double-clicks and OK fill P_stcReturn and close the form, and the Show function returns that
' value once the dialog ends.
Option Explicit On
Imports GrapeCity.Win.ElTabelle
Imports TORVAVIK.Common.Const
Imports TORVAVIK.Common.Utility

Public Class frmLST000
    Inherits frmBase

#Region " 変数定義 "

    ''' <summary>
    ''' Set to 0 by F_fncShow and to 1 by F_fncShowDouble. P_fncSelectRow and P_subSubListDisp
    ''' branch on it: 0 returns only the main row, and 1 also needs a sub row and loads the sub
    ''' list.
    ''' </summary>
    Private P_bytMode As Byte       ' 処理モード
    ''' <summary>
    ''' Result handed back to the caller. It is cleared before ShowDialog and filled only by
    ''' P_fncSelectRow, so closing with the back button returns blnReturn = False.
    ''' </summary>
    Private P_stcReturn As Lst000_Return
    ''' <summary>
    ''' Master settings read once per Show call. Every query takes its column, table and view text
    ''' from here, and the class fields are blanked when no class is used, which turns off every
    ''' class branch in the queries.
    ''' </summary>
    Private P_stcMasterInfo As MasterInfo
    ''' <summary>
    ''' Extra condition from the caller, joined with the master's default condition. Each query adds
    ''' it wrapped in parentheses.
    ''' </summary>
    Private P_strWhere As String
    ''' <summary>
    ''' When False, each query excludes the code made of nines padded to iedCode.MaxLength, so a
    ''' MaxLength of 4 excludes '9999'.
    ''' </summary>
    Private P_blnSysCodeDisp As Boolean
    ''' <summary>
    ''' Passed to G_fncSqlToSheet as its third argument. It is False while the first list loads in
    ''' Load and during btnMST, and True for later reloads.
    ''' </summary>
    Private P_blnMsg As Boolean

#End Region

#Region " フォームイベント "

    '------------------------------------------------------------------------------------------
    ' Name  : frmLST000_FormClosed
    '------------------------------------------------------------------------------------------
    Private Sub frmLST000_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try


        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Name  : frmLST000_Load
    '------------------------------------------------------------------------------------------
    Private Sub frmLST000_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Always False, so btnMST stays hidden below.
            Dim blnDefView As Boolean

            blnDefView = False
            '初期化
            P_blnMsg = False

            ' Both header clicks and header double-clicks reload the sub list for the active row.
            ' The handlers are added here in code, not with Handles.
            AddHandler eshList.ColumnHeaders.HeaderClick, AddressOf ColumnHeaders_HeadersClick
            AddHandler eshList.ColumnHeaders.HeaderDoubleClick, AddressOf ColumnHeaders_HeadersClick

            btnMST.Visible = blnDefView

            '一覧を再表示
            P_fncListDisp()

            ' Set only after the first load, so only later reloads pass True to G_fncSqlToSheet.
            P_blnMsg = True

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region " ボタンイベント "
    '------------------------------------------------------------------------------------------
    ' Name  : btnDisp_Click
    '------------------------------------------------------------------------------------------
    Private Sub btnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisp.Click
        Try
            '一覧を再表示
            P_fncListDisp()

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Name  : btnMST_Click
    '------------------------------------------------------------------------------------------
    Private Sub btnMST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMST.Click
        Try
            ' Same False/True bracket as in Load, so this reload passes False to G_fncSqlToSheet.
            P_blnMsg = False

            '一覧を再表示
            P_fncListDisp()

            P_blnMsg = True
        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Name  : btnOk_Click
    '------------------------------------------------------------------------------------------
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Uses the active rows of both sheets. If no row is active, the index is negative and
        ' P_fncSelectRow does nothing.
        Try
            '決定
            P_fncSelectRow(Me.eshList.ActivePosition.Row, Me.eshSubList.ActivePosition.Row)

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Name  : btnBack_Click
    '------------------------------------------------------------------------------------------
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            '閉じる
            Me.Close()

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region " シートイベント "

    '------------------------------------------------------------------------------------------
    ' Name  : eshList_LeaveCell
    '------------------------------------------------------------------------------------------
    Private Sub eshList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell
        Try
            ' Loads the sub list for the row being entered, not the row being left. This runs on
            ' every cell change, even within the same row.
            Me.P_subSubListDisp(e.NewPosition.Row)

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Name  : eshList_CellDoubleClick
    '------------------------------------------------------------------------------------------
    Private Sub eshList_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        ' The clicked main row is paired with the sub list's active row. In mode 1 nothing is
        ' returned until a sub row is active.
        Try
            '決定
            P_fncSelectRow(e.Row, Me.eshSubList.ActivePosition.Row)

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Public handler added in Load rather than by Handles.
    ''' </summary>
    Friend Sub ColumnHeaders_HeadersClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        Try
            Me.P_subSubListDisp(Me.eshList.ActivePosition.Row)

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Name  : eshSubList_CellDoubleClick
    '------------------------------------------------------------------------------------------
    Private Sub eshSubList_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshSubList.CellDoubleClick
        ' Mirror of the main-sheet double-click: the main row comes from the active position and
        ' the sub row from the click.
        Try
            '決定

            P_fncSelectRow(Me.eshList.ActivePosition.Row, e.Row)

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "公開関数"

    '------------------------------------------------------------------------------------------
    ' Name  : F_fncShow
    ' Comment: 複数選択付
    '------------------------------------------------------------------------------------------
    Friend Function F_fncShow(ByRef intMasterNo As Integer, _
                              Optional ByRef strCode As String = "", _
                              Optional ByRef strName As String = "", _
                              Optional ByRef strWhere As String = "", _
                              Optional ByRef blnSysCodeDisp As Boolean = False) As Lst000_Return
        Try
            ' Mode 0 is the single list. P_fncSelectRow then ignores the sub list, and
            ' P_subSubListDisp only clears it.
            P_bytMode = 0

            '初期化
            P_stcMasterInfo = G_fncGetMasterInfo(intMasterNo)
            '画面タイトル
            If P_stcMasterInfo.strMasterName <> "" Then
                ' If the master name is empty, nothing below runs and no dialog opens. The Finally
                ' block then returns P_stcReturn without Clear having run.
                Me.Text = P_stcMasterInfo.strMasterName & "一覧"
                Me.lblCode.Text = P_stcMasterInfo.strCodeNm
                Me.lblName.Text = P_stcMasterInfo.strNameNm
                ' Tall main list, with the sub list disabled because mode 0 never fills it.
                Me.eshList.Height = 376
                Me.eshSubList.Enabled = False
                ' Column 1 of eshList holds NAME. The columns follow the SELECT order: 0 CODE, 1
                ' NAME, 2 CLASS_CD, 3 CLASS_NM.
                Me.eshList.ColumnHeaders.Item(1).Value = P_stcMasterInfo.strNameNm

                '検索条件
                Me.iedCode.Tag = P_stcMasterInfo.strCodeColNm.Substring(P_stcMasterInfo.strCodeColNm.IndexOf(".") + 1)
                ' The Tag set just above keeps the text after the first dot of the code column, so
                ' 'M.CODE' gives 'CODE'. With no dot, IndexOf returns -1, the start index becomes
                ' 0, and the whole name is kept.
                Me.iedCode.Text = strCode
                Me.iedName.Text = strName
                ' The caller's text comes first. With 'A' from the caller and default 'B',
                ' P_strWhere becomes 'A AND B'.
                P_strWhere = strWhere
                P_blnSysCodeDisp = blnSysCodeDisp

                If P_stcMasterInfo.strDefWhere <> "" Then
                    If P_strWhere <> "" Then
                        P_strWhere = P_strWhere & " AND " & P_stcMasterInfo.strDefWhere
                    Else
                        P_strWhere = P_stcMasterInfo.strDefWhere
                    End If
                End If

                ' A class code label turns on the class combo and column 3. The combo must be
                ' filled after P_strWhere is set because its query uses it.
                If P_stcMasterInfo.strClassCodeNm <> "" Then
                    Me.Width = 680
                    P_fncSetClassCombo()
                    Me.lblClassNm.Text = P_stcMasterInfo.strClassNameNm
                    Me.lblClassNm.Visible = True
                    Me.icoClassNm.Visible = True
                    Me.eshList.ColumnHeaders.Item(3).Value = P_stcMasterInfo.strClassNameNm
                    Me.eshList.Columns(3).Hidden = False
                Else
                    ' With no class, all four class fields are blanked. Every later branch tests
                    ' strClassCodeColNm, so they all skip the class columns, the sub table and the
                    ' class filter.
                    Me.Width = 518
                    Me.lblClassNm.Visible = False
                    Me.icoClassNm.Visible = False
                    Me.eshList.Columns(3).Hidden = True
                    P_stcMasterInfo.strClassCodeNm = ""
                    P_stcMasterInfo.strClassNameNm = ""
                    P_stcMasterInfo.strClassCodeColNm = ""
                    P_stcMasterInfo.strClassNameColNm = ""
                End If

                '返り値初期化
                P_stcReturn.Clear()

                ' Load fires from here, so the first list query runs with the settings made above.
                Me.ShowDialog()
            End If

        Catch
            Throw
        Finally
            ' Runs after ShowDialog returns or after a rethrow, so the caller gets whatever
            ' P_fncSelectRow stored, or the cleared value.
            F_fncShow = P_stcReturn
        End Try

    End Function

    '------------------------------------------------------------------------------------------
    ' Name  : F_fncShowDouble
    ' Comment: 複々数選択付
    '------------------------------------------------------------------------------------------
    Friend Function F_fncShowDouble(ByRef intMasterNo As Integer, _
                                   Optional ByRef strCode As String = "", _
                                   Optional ByRef strName As String = "", _
                                   Optional ByRef strWhere As String = "", _
                                   Optional ByRef blnSysCodeDisp As Boolean = False) As Lst000_Return
        Try
            ' Mode 1 pairs the main list with a sub list loaded for the active main row.
            P_bytMode = 1

            '初期化
            P_stcMasterInfo = G_fncGetMasterInfo(intMasterNo)
            ' Needs both a master name and a sub code label. If either is empty, no dialog opens.
            If P_stcMasterInfo.strMasterName <> "" _
                AndAlso P_stcMasterInfo.strSubCodeNm <> "" Then

                '画面タイトル
                Me.Text = P_stcMasterInfo.strMasterName & "一覧"
                Me.lblCode.Text = P_stcMasterInfo.strCodeNm
                Me.lblName.Text = P_stcMasterInfo.strNameNm
                ' Shorter main list, leaving room for the enabled sub list below it.
                Me.eshList.Height = 184
                Me.eshSubList.Enabled = True
                Me.eshList.ColumnHeaders.Item(1).Value = P_stcMasterInfo.strNameNm
                Me.eshSubList.ColumnHeaders.Item(1).Value = P_stcMasterInfo.strSubNameNm
                ' With no name label, the name search box is disabled. Column 1 is hidden and its
                ' width added to column 0, so the code column fills the space.
                If P_stcMasterInfo.strNameNm = "" Then
                    Me.iedName.Enabled = False
                    Me.eshList.Columns(0).Width = Me.eshList.Columns(0).Width + Me.eshList.Columns(1).Width
                    Me.eshList.Columns(1).Hidden = True
                End If

                '検索条件
                Me.iedCode.Tag = P_stcMasterInfo.strCodeColNm.Substring(P_stcMasterInfo.strCodeColNm.IndexOf(".") + 1)
                ' The Tag above is set by the same first-dot rule as in F_fncShow.
                Me.iedCode.Text = strCode
                Me.iedName.Text = strName
                P_strWhere = strWhere
                P_blnSysCodeDisp = blnSysCodeDisp

                ' Mode 1 never uses classes. Clearing the class fields keeps the class columns and
                ' the combo out of every query.
                Me.Width = 518
                Me.lblClassNm.Visible = False
                Me.icoClassNm.Visible = False
                Me.eshList.Columns(3).Hidden = True
                P_stcMasterInfo.strClassCodeNm = ""
                P_stcMasterInfo.strClassNameNm = ""
                P_stcMasterInfo.strClassCodeColNm = ""
                P_stcMasterInfo.strClassNameColNm = ""

                '返り値初期化
                P_stcReturn.Clear()

                ' Load runs here and loads the main list, which in turn loads the sub list for the
                ' active row.
                Me.ShowDialog()
            End If

        Catch
            Throw
        Finally
            ' Returns the stored result after the dialog ends, or the cleared value if no dialog
            ' was shown.
            F_fncShowDouble = P_stcReturn
        End Try

    End Function

    ''' <summary>
    ''' Mode 0 fills the code and name, plus the class fields when a class is used. Mode 1 fills the
    ''' code, name and sub fields. blnReturn is True only when a row was chosen.
    ''' </summary>
    Friend Structure Lst000_Return
        Friend blnReturn As Boolean
        Friend strCode As String
        Friend strName As String
        Friend strSubCode As String
        Friend strSubName As String
        Friend strClassCode As String
        Friend strClassName As String

        ''' <summary>
        ''' Resets every field to False or an empty string, so fields that a mode does not fill come
        ''' back empty.
        ''' </summary>
        Friend Sub Clear()
            Me.blnReturn = False
            Me.strCode = ""
            Me.strName = ""
            Me.strSubCode = ""
            Me.strSubName = ""
            Me.strClassCode = ""
            Me.strClassName = ""
        End Sub
    End Structure

#End Region

#Region " 内部関数 "

    ''' <summary>
    ''' Copies the chosen row's cell texts into P_stcReturn and closes the form. Negative row
    ''' indexes, meaning no active row, leave the result untouched and keep the dialog open.
    ''' </summary>
    Private Function P_fncSelectRow(ByRef intRow As Integer, Optional ByRef intSubRow As Integer = -1) As Boolean
        Try
            ' Returns True whenever no exception occurs, whether or not a row was taken.
            P_fncSelectRow = False

            '行選択
            If intRow >= 0 Then
                ' Mode 0 closes on any valid main row.
                If P_bytMode = 0 Then
                    P_stcReturn.blnReturn = True
                    P_stcReturn.strCode = Me.eshList.Item(0, intRow).Text
                    P_stcReturn.strName = Me.eshList.Item(1, intRow).Text
                    ' Columns 2 and 3 exist in the data only when the class query branch ran.
                    If P_stcMasterInfo.strClassCodeNm <> "" Then
                        P_stcReturn.strClassCode = Me.eshList.Item(2, intRow).Text
                        P_stcReturn.strClassName = Me.eshList.Item(3, intRow).Text
                    End If

                    Me.Close()
                ElseIf P_bytMode = 1 Then
                    ' Mode 1 waits for a sub row as well, so a main row alone leaves the dialog
                    ' open.
                    If intSubRow >= 0 Then
                        P_stcReturn.blnReturn = True
                        P_stcReturn.strCode = Me.eshList.Item(0, intRow).Text
                        P_stcReturn.strName = Me.eshList.Item(1, intRow).Text
                        P_stcReturn.strSubCode = Me.eshSubList.Item(0, intSubRow).Text
                        P_stcReturn.strSubName = Me.eshSubList.Item(1, intSubRow).Text

                        Me.Close()
                    End If
                End If
            End If

            ' Close only ends ShowDialog, so this line still runs after a row is taken.
            P_fncSelectRow = True

        Catch
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Name  : P_fncListDisp
    ' Comment: 初期表示
    '------------------------------------------------------------------------------------------

    Private Function P_fncListDisp() As Boolean
        ' Builds the main list query from P_stcMasterInfo, the search boxes, the class combo and
        ' P_strWhere. It fills eshList, then reloads the sub list for the new active row.
        Dim objSBSql As New System.Text.StringBuilder()

        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            '初期化
            P_fncListDisp = False
            ' Redraw is turned off and the old data dropped before the refill. The Finally block
            ' turns Redraw back on even on error.
            Me.eshList.Redraw = False
            Me.eshList.MaxRows = 0
            Me.eshList.DataSource = Nothing

            ' Each condition is appended after strWhere, which then becomes ' AND '. The first
            ' condition added therefore gets WHERE and the rest get AND. With none added, no WHERE
            ' is written.
            Dim strWhere As String = " WHERE "

            objSBSql.Append(" SELECT ")
            ' The aliases CODE, NAME, CLASS_CD and CLASS_NM give the order of the sheet columns
            ' that P_fncSelectRow reads by index 0 to 3.
            objSBSql.Append(P_stcMasterInfo.strCodeColNm).Append(" AS CODE ")
            objSBSql.Append(", ")
            objSBSql.Append(P_stcMasterInfo.strNameColNm).Append(" AS NAME ")
            If P_stcMasterInfo.strClassCodeColNm <> "" Then
                objSBSql.Append(", ")
                objSBSql.Append(P_stcMasterInfo.strClassCodeColNm).Append(" AS CLASS_CD ")
                objSBSql.Append(", ")
                objSBSql.Append(P_stcMasterInfo.strClassNameColNm).Append(" AS CLASS_NM ")
            End If
            objSBSql.Append(" FROM ")
            ' The view text and the table name are joined by one space in the FROM clause.
            objSBSql.Append(P_stcMasterInfo.strView).Append(" ")
            objSBSql.Append(P_stcMasterInfo.strTableNm)

            ' The sub table is added as a comma join, and no join condition is written here.
            If P_stcMasterInfo.strClassCodeColNm <> "" Then
                objSBSql.Append(", ")
                objSBSql.Append(P_stcMasterInfo.strSubTableNm)
            End If

            ' Excludes the all-nines code. With iedCode.MaxLength 5, the condition becomes code <>
            ' '99999'.
            If Me.P_blnSysCodeDisp = False Then
                '機能対象外 不表示
                objSBSql.Append(strWhere).Append(P_stcMasterInfo.strCodeColNm).Append(" <> ").Append(UtilString.ToSql("9".PadLeft(Me.iedCode.MaxLength, "9"c)))
                strWhere = " AND "
            End If

            ' The DEL_FLG column is qualified with the table name because a second table may be in
            ' the FROM clause.
            If P_stcMasterInfo.blnDelFlg = True Then
                '削除済み 不表示
                objSBSql.Append(strWhere).Append(P_stcMasterInfo.strTableNm).Append(".DEL_FLG = 0 ")
                strWhere = " AND "
            End If

            ' The code box uses the Match form of ToSql, and the name box below uses Contain.
            If Me.iedCode.Text <> "" Then
                '検索条件 コード
                objSBSql.Append(strWhere).Append(P_stcMasterInfo.strCodeColNm)
                objSBSql.Append(" LIKE ").Append(Me.iedCode.ToSql(SqlStringMember.Match))
                strWhere = " AND "
            End If

            If Me.iedName.Text <> "" Then
                '検索条件 名称
                objSBSql.Append(strWhere).Append(P_stcMasterInfo.strNameColNm)
                objSBSql.Append(" LIKE ").Append(Me.iedName.ToSql(SqlStringMember.Contain))
                strWhere = " AND "
            End If

            ' The first combo item is the blank one added in P_fncSetClassCombo. Choosing it, or
            ' leaving nothing selected, adds no class filter. In mode 1 the combo is hidden, so
            ' this is always skipped.
            If Me.icoClassNm.Visible = True _
                AndAlso Me.icoClassNm.SelectedIndex > -1 _
                AndAlso Me.icoClassNm.Text <> "" Then

                '検索条件 分類コード
                objSBSql.Append(strWhere)
                ' Compares the class code column with the selected item's Value. The items are
                ' loaded with CLASS_CD as their second argument.
                objSBSql.Append(P_stcMasterInfo.strClassCodeColNm) _
                        .Append(" = " & UtilString.ToSql(Me.icoClassNm.SelectedItem.Value.ToString()) & " ")
                strWhere = " AND "
            End If

            ' The parentheses keep any OR inside the caller's condition from binding with the
            ' conditions before it.
            If P_strWhere <> "" Then
                objSBSql.Append(strWhere).Append(" (").Append(P_strWhere).Append(") ")
                strWhere = " AND "
            End If

            ' Groups on every selected column, so duplicate rows from the join fold into one row
            ' per code and name, plus class.
            objSBSql.Append(" GROUP BY ")
            objSBSql.Append(P_stcMasterInfo.strCodeColNm)
            objSBSql.Append(", ")
            objSBSql.Append(P_stcMasterInfo.strNameColNm)
            If P_stcMasterInfo.strClassCodeColNm <> "" Then
                objSBSql.Append(", ")
                objSBSql.Append(P_stcMasterInfo.strClassCodeColNm).Append(" ")
                objSBSql.Append(", ")
                objSBSql.Append(P_stcMasterInfo.strClassNameColNm).Append(" ")
            End If

            objSBSql.Append(" ORDER BY ")
            ' OUT_ORDER is not grouped, so it must be aggregated. Each group sorts by its smallest
            ' OUT_ORDER, then by code.
            objSBSql.Append(" MIN(").Append(P_stcMasterInfo.strTableNm).Append(".OUT_ORDER) ")
            objSBSql.Append(", ")
            objSBSql.Append(P_stcMasterInfo.strCodeColNm)
            If P_stcMasterInfo.strClassCodeColNm <> "" Then
                objSBSql.Append(", ")
                objSBSql.Append(P_stcMasterInfo.strClassCodeColNm).Append(" ")
                objSBSql.Append(", ")
                objSBSql.Append(P_stcMasterInfo.strClassNameColNm).Append(" ")
            End If

            ' The two -1 arguments are passed unchanged. P_blnMsg is False only during the first
            ' load and btnMST.
            G_fncSqlToSheet(objSBSql.ToString(), Me.eshList, P_blnMsg, -1, -1)

            ' Reloads the sub list so it matches the new main list. In mode 0 this only clears it.
            Me.P_subSubListDisp(Me.eshList.ActivePosition.Row)

            P_fncListDisp = True

        Catch
            Throw
        Finally
            ' Runs on success and on error, so the sheet never stays frozen and the cursor never
            ' stays busy.
            Me.eshList.Redraw = True
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Always clears eshSubList. Only in mode 1, with a non-negative row, does it reload the sub
    ''' list with the rows that share that main row's code.
    ''' </summary>
    Private Function P_subSubListDisp(ByRef intRow As Integer) As Boolean

        Dim objSbSql As New System.Text.StringBuilder()

        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            '初期化
            P_subSubListDisp = False
            ' Clearing first means a negative row, or mode 0, leaves an empty sub list.
            Me.eshSubList.Redraw = False
            Me.eshSubList.MaxRows = 0
            Me.eshSubList.DataSource = Nothing

            ' A row of -1, for example after a main list that returned no rows, skips the query.
            If P_bytMode = 1 AndAlso intRow >= 0 Then
                objSbSql.Append(" SELECT ")
                objSbSql.Append(P_stcMasterInfo.strSubCodeColNm).Append(" AS CODE ")
                objSbSql.Append(", ")
                objSbSql.Append(P_stcMasterInfo.strSubNameColNm).Append(" AS NAME ")

                objSbSql.Append(" FROM ")
                objSbSql.Append(P_stcMasterInfo.strView).Append(" ")
                objSbSql.Append(P_stcMasterInfo.strTableNm)

                objSbSql.Append(" WHERE ")
                ' WHERE is always present here because of the code equality, so every later
                ' condition starts with AND directly.
                objSbSql.Append(P_stcMasterInfo.strCodeColNm).Append(" = ").Append(UtilString.ToSql(Me.eshList.Item(0, intRow).Text))
                ' Same all-nines exclusion as the main list, also sized by iedCode.MaxLength.
                If Me.P_blnSysCodeDisp = False Then
                    '機能対象外 不表示
                    objSbSql.Append(" AND ").Append(P_stcMasterInfo.strCodeColNm).Append(" <> ").Append(UtilString.ToSql("9".PadLeft(Me.iedCode.MaxLength, "9"c)))
                End If

                ' DEL_FLG is unqualified here because this FROM clause names only one table.
                If P_stcMasterInfo.blnDelFlg = True Then
                    '削除済み 不表示
                    objSbSql.Append(" AND DEL_FLG = 0 ")
                End If
                ' Adds the same caller condition as the main list, also in parentheses.
                If P_strWhere <> "" Then
                    objSbSql.Append(" AND (").Append(P_strWhere).Append(") ")
                End If

                ' No grouping here, so OUT_ORDER is sorted on directly, then by sub code.
                objSbSql.Append(" ORDER BY ")
                objSbSql.Append(" OUT_ORDER ")
                objSbSql.Append(", ")
                objSbSql.Append(P_stcMasterInfo.strSubCodeColNm)

                ' Uses the same message flag as the main list, so the sub list load inside the
                ' first load also passes False.
                G_fncSqlToSheet(objSbSql.ToString(), Me.eshSubList, P_blnMsg, -1, -1)
            End If

            ' Returns True on success, whether or not the query ran.
            P_subSubListDisp = True

        Catch
            Throw
        Finally
            Me.eshSubList.Redraw = True
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try

    End Function

    '------------------------------------------------------------------------------------------
    ' Name  : P_fncSetClassCombo
    '------------------------------------------------------------------------------------------

    Private Function P_fncSetClassCombo() As Boolean
        ' Fills the class combo with each distinct class code and name that passes the same
        ' exclusions and caller condition as the list. It is called from F_fncShow before the
        ' dialog opens.
        Dim objSBSql As System.Text.StringBuilder
        Dim strWhere As String

        Try
            objSBSql = New System.Text.StringBuilder()

            '初期化
            P_fncSetClassCombo = False
            ' The blank first item gives the "no class filter" choice that P_fncListDisp looks
            ' for.
            Me.icoClassNm.Items.Clear()
            Me.icoClassNm.SetItem("", "")
            ' Same WHERE/AND switch as in P_fncListDisp.
            strWhere = " WHERE "

            objSBSql.Append(" SELECT ")
            objSBSql.Append(P_stcMasterInfo.strClassCodeColNm).Append(" AS CLASS_CD ")
            objSBSql.Append(", ")
            objSBSql.Append(P_stcMasterInfo.strClassNameColNm).Append(" AS CLASS_NM ")
            objSBSql.Append(" FROM ")
            ' Unlike the list query, the FROM clause here has no view prefix.
            objSBSql.Append(P_stcMasterInfo.strTableNm)
            objSBSql.Append(", ")
            objSBSql.Append(P_stcMasterInfo.strSubTableNm)


            ' With iedCode.MaxLength 3, '999' is excluded here too, so the combo offers only
            ' classes that can appear in the list.
            If Me.P_blnSysCodeDisp = False Then
                '機能対象外 不表示
                objSBSql.Append(strWhere).Append(P_stcMasterInfo.strCodeColNm).Append(" <> ").Append(UtilString.ToSql("9".PadLeft(Me.iedCode.MaxLength, "9"c)))
                strWhere = " AND "
            End If

            If P_stcMasterInfo.blnDelFlg = True Then
                '削除済み 不表示
                objSBSql.Append(strWhere).Append(P_stcMasterInfo.strTableNm).Append(".DEL_FLG = 0 ")
                strWhere = " AND "
            End If

            If P_strWhere <> "" Then
                objSBSql.Append(strWhere).Append(" (").Append(P_strWhere).Append(") ")
                strWhere = " AND "
            End If

            ' Grouping on the class code and name leaves one combo item per class.
            objSBSql.Append(" GROUP BY ")
            objSBSql.Append(P_stcMasterInfo.strClassCodeColNm).Append(" ")
            objSBSql.Append(", ")
            objSBSql.Append(P_stcMasterInfo.strClassNameColNm).Append(" ")

            objSBSql.Append(" ORDER BY ")
            ' Each class is ordered by the smallest OUT_ORDER among its rows, then by code and
            ' name.
            objSBSql.Append(" MIN(").Append(P_stcMasterInfo.strTableNm).Append(".OUT_ORDER) ")
            objSBSql.Append(", ")
            objSBSql.Append(P_stcMasterInfo.strClassCodeColNm).Append(" ")
            objSBSql.Append(", ")
            objSBSql.Append(P_stcMasterInfo.strClassNameColNm).Append(" ")

            ' The Using block disposes the reader once all rows are read, or if an error occurs.
            Using _reader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(objSBSql.ToString())
                While _reader.Read()
                    ' Concatenating with an empty string makes each value a String, so a database
                    ' null becomes an empty string. The name is passed first and the code second.
                    Me.icoClassNm.SetItem(_reader("CLASS_NM") & "", _reader("CLASS_CD") & "")
                End While
            End Using

            P_fncSetClassCombo = True

        Catch
            Throw
        Finally
            ' Turns eshList drawing back on and restores the default cursor, as P_fncListDisp
            ' does.
            Me.eshList.Redraw = True
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try

    End Function

#End Region

End Class
