Imports TORVAVIK.Common.Utility

''' <summary>
''' 勤怠種別リストの編集画面。frmMST015 と違い、コードは利用者が付けたものを保つ
''' （BDT501.WORK_KIND_CD と SAT001 AT_SHT.WORK_KIND_CD がコードを参照するため）。
''' </summary>
Public Class frmMST015_01

#Region " 変数定義 "

    ''' <summary>
    ''' This value is the KIND_CD bound in every query on this screen. It must be set by F_fncShow
    ''' before ShowDialog, because Load reads it during ShowDialog.
    ''' </summary>
    Private P_strKindCd As String = ""                                  '種別コード
    ''' <summary>
    ''' Used as the window title and written to KIND_NM on every row that is saved.
    ''' </summary>
    Private P_strKindNm As String = ""                                  '種別名称
    ''' <summary>
    ''' Codes are padded on the left with "0" to this width before they are compared and saved. With
    ''' width 2, "7" becomes "07".
    ''' </summary>
    Private P_intCodeLength As Integer = 2                              'コード桁数

    ''' <summary>
    ''' Column indexes of eshList: the code is in column 0 and the display name in column 1.
    ''' </summary>
    Private Enum LIST_COL_NO                                            'スプレッドの列番号
        CODE = 0
        VALUE1 = 1
    End Enum

#End Region

#Region " フォームイベント "

    ''' <summary>
    ''' F_UpdateFlg is set by cell edits, row moves and added rows, and cleared after each
    ''' P_fncDisp. Answering No cancels the close, whether it started from btnClose or from the
    ''' window frame.
    ''' </summary>
    Private Sub frmMST015_01_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            '更新がある場合
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", _
                    MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, _
                    My.Application.Info.Title) = MsgBoxResult.No Then
                    'キャンセル
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        End Try

    End Sub

    Private Sub frmMST015_01_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' The range "*:*" covers every cell, so all grid lines use the user's sheet line
            ' colour.
            Me.eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range("*:*"), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, 7), GrapeCity.Win.ElTabelle.Borders.All)
            '画面を表示する
            Call P_fncDisp()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " コントロールイベント "

    ''' <summary>最終行で↓を押すと行を追加する（frmMST015 と同じ）</summary>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown

        Try
            ' A row is added only when no cell is being edited and the cursor is on the last row,
            ' so ↓ on that row opens a fresh blank row below it. The flag is set even if the new
            ' row stays blank; P_fncCheck and P_fncInsertUpdate both skip blank rows.
            If e.KeyCode = Keys.Down AndAlso _
               Me.eshList.EditType = GrapeCity.Win.ElTabelle.EditType.None AndAlso _
               Me.eshList.EditState = False AndAlso _
               Me.eshList.ActivePosition.Row = Me.eshList.MaxRows - 1 Then
                '行を追加する
                Me.eshList.MaxRows += 1
                F_UpdateFlg = True
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        End Try

    End Sub

    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        ' This also fires for values written by code, such as the cells filled in P_fncDisp, which
        ' is why P_fncDisp clears the flag when it finishes.
        F_UpdateFlg = True
    End Sub

    ''' <summary>
    ''' 選択行（コードと名称）を移動する。∧∧ 先頭へ、∧ 一つ上へ、∨ 一つ下へ、∨∨ 末尾へ。
    ''' </summary>
    Private Sub btnUpDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp1.Click, btnUp2.Click, btnDown1.Click, btnDown2.Click

        Try
            Dim intRow As Integer = eshList.ActivePosition.Row
            Dim intNewRow As Integer = intRow
            ' Worked example with 5 rows and the cursor on row 2: ∧∧ gives 0, ∧ gives 1, ∨ gives
            ' 3, ∨∨ gives 4. Clamping means ∧ on row 0 gives 0 again, and the method exits below
            ' without changing anything.
            If sender.Equals(btnUp1) Then intNewRow = 0
            If sender.Equals(btnUp2) Then intNewRow = Math.Max(intRow - 1, 0)
            If sender.Equals(btnDown2) Then intNewRow = Math.Min(intRow + 1, eshList.MaxRows - 1)
            If sender.Equals(btnDown1) Then intNewRow = eshList.MaxRows - 1
            If intNewRow = intRow Then Exit Sub

            '行の内容を並べ替えて書き戻す
            Dim lstRows As New List(Of String())
            ' Takes a text snapshot of every row, then takes the moved row out and inserts it at
            ' the target. The rows in between shift by one: moving row 4 of A,B,C,D,E to row 0
            ' gives E,A,B,C,D.
            For i As Integer = 0 To eshList.MaxRows - 1
                lstRows.Add(New String() {eshList(LIST_COL_NO.CODE, i).Text, eshList(LIST_COL_NO.VALUE1, i).Text})
            Next
            Dim strMove() As String = lstRows(intRow)
            lstRows.RemoveAt(intRow)
            lstRows.Insert(intNewRow, strMove)
            For i As Integer = 0 To eshList.MaxRows - 1
                ' Codes move together with their names, so each entry keeps its own code. Only its
                ' screen position changes, and that position becomes OUT_ORDER when the list is
                ' registered.
                eshList(LIST_COL_NO.CODE, i).Text = lstRows(i)(0)
                eshList(LIST_COL_NO.VALUE1, i).Text = lstRows(i)(1)
            Next
            ' The column stays the same and the cursor follows the moved row, so repeated clicks
            ' keep moving the same entry.
            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(eshList.ActivePosition.Column, intNewRow)
            F_UpdateFlg = True

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
              "内容：" & ex.Message, _
              MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
              My.Application.Info.Title)
        End Try

    End Sub

    Friend Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click

        Try
            Me.eshList.ClearSortString()
            G_fncSetStatusLabel("")

            '入力チェック
            If P_fncCheck() = False Then Exit Sub

            If G_fncMsgBox("登録します。よろしいですか？", _
                MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                My.Application.Info.Title) = MsgBoxResult.Yes Then

                Me.Cursor = Cursors.WaitCursor

                'トランザクション開始
                G_objDbClient.BeginTransaction()
                Try
                    Call P_fncInsertUpdate()
                    G_objDbClient.Commit()

                Catch ex As Exception
                    G_objDbClient.Rollback()
                    Throw
                End Try

                ' Tells the caller of F_fncShow that something was registered. It stays True even
                ' if the user edits again afterwards and closes without saving.
                P_blnReturn = True
                G_fncMsgBox("登録しました。", _
                            MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, _
                            My.Application.Info.Title)
                ' Reloads from the database, so the grid shows the padded codes and the saved
                ' order, and F_UpdateFlg is cleared so closing does not ask again.
                Call P_fncDisp()
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                "内容：" & ex.Message, _
                MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
                My.Application.Info.Title)
        Finally
            ' Finally also runs when Exit Sub leaves after a failed check, so the cursor is always
            ' restored.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region

#Region " ユーザー定義関数 "

    '-------------------------------------------------------------------------------
    '　機能：画面の表示
    '　引数：第1引数（B）：種別コード
    '　　　　第2引数（B）：種別名称
    '　　　　第3引数：コード桁数
    '　　　　第4引数：名称の長さ
    '　戻値：True - 登録した
    '-------------------------------------------------------------------------------
    Friend Function F_fncShow(ByRef strKindCd As String, ByRef strKindNm As String, _
                              ByVal intCodeLength As Integer, ByVal intNameLength As Integer) As Boolean

        Me.Text = strKindNm
        Me.P_strKindCd = strKindCd
        Me.P_strKindNm = strKindNm
        Me.P_intCodeLength = intCodeLength

        ' The editors are set before ShowDialog so they are already in place when Load fills the
        ' grid. IME input is disabled for the code column and set to hiragana for the name column.
        Me.eshList.SetTextEditor(LIST_COL_NO.CODE, intCodeLength, System.Windows.Forms.ImeMode.Disable, True)
        Me.eshList.SetTextEditor(LIST_COL_NO.VALUE1, intNameLength, System.Windows.Forms.ImeMode.Hiragana)

        ' Blocks until the window closes. Load runs inside this call and uses the fields set
        ' above.
        Me.ShowDialog()

        ' False unless a registration succeeded while the window was open.
        Return P_blnReturn

    End Function

#End Region

#Region " 内部関数 "

    '-------------------------------------------------------------------------------
    '　機能：削除されていない種別を表示順に表示
    '-------------------------------------------------------------------------------
    Private Function P_fncDisp() As Boolean

        Try
            ' Drawing is switched off while rows are added one by one, and turned back on in
            ' Finally even if the query fails. The exception then goes to the caller's Catch.
            Me.eshList.Redraw = False
            Me.eshList.MaxRows = 0

            Using dr As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader( _
                " SELECT CODE, VALUE1 FROM BMT015 WHERE KIND_CD = ? AND DEL_FLG = 0 ORDER BY OUT_ORDER, CODE ", P_strKindCd)
                While dr.Read
                    ' The grid grows by one row per record, and the record is written into the new
                    ' last row at MaxRows - 1.
                    Me.eshList.MaxRows += 1
                    Me.eshList(LIST_COL_NO.CODE, Me.eshList.MaxRows - 1).Text = dr("CODE").ToString
                    Me.eshList(LIST_COL_NO.VALUE1, Me.eshList.MaxRows - 1).Text = dr("VALUE1").ToString
                End While
            End Using

            '１行も存在しなかった場合は１行表示する
            If Me.eshList.MaxRows = 0 Then Me.eshList.MaxRows = 1

            ' Filling the cells raised ValueChanged, so the flag is cleared here; otherwise a
            ' freshly loaded list would count as unsaved.
            F_UpdateFlg = False

        Finally
            Me.eshList.Redraw = True
        End Try

    End Function

    '-------------------------------------------------------------------------------
    '　機能：入力チェック（コードと名称はどちらも入力、コードは 1 以上の数字で重複なし）
    '-------------------------------------------------------------------------------
    Private Function P_fncCheck() As Boolean

        ' Holds the padded codes of the rows already accepted, and is used to detect duplicates.
        Dim lstCode As New List(Of String)

        For i As Integer = 0 To Me.eshList.MaxRows - 1
            ' The code is trimmed but the name is not, so a name of only spaces counts as filled
            ' in.
            Dim strCode As String = Me.eshList(LIST_COL_NO.CODE, i).Text.Trim
            Dim strName As String = Me.eshList(LIST_COL_NO.VALUE1, i).Text
            ' A row with both cells empty is skipped, here and in P_fncInsertUpdate, so blank rows
            ' left by ↓ do no harm.
            If strCode = "" AndAlso strName = "" Then Continue For

            Dim strMsg As String = ""
            If strCode = "" OrElse strName = "" Then
                ' The message starts with the header text of whichever column is empty.
                strMsg = eshList.ColumnHeaders(If(strCode = "", LIST_COL_NO.CODE, LIST_COL_NO.VALUE1), 0).Value & "を入力してください。"
            ElseIf Not IsNumeric(strCode) OrElse UtilNumber.ToInt(strCode) <= 0 Then
                strMsg = "コードは 1 以上の数字で入力してください。"
            ElseIf lstCode.Contains(strCode.PadLeft(P_intCodeLength, "0"c)) Then
                strMsg = "コードが重複しています。(" & (i + 1) & "行目)"
            End If
            If strMsg <> "" Then
                G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' The cursor goes to the name column only when the name is empty. For an empty
                ' code, a bad code or a duplicate code it goes to the code column.
                Me.eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(If(strName = "", LIST_COL_NO.VALUE1, LIST_COL_NO.CODE), i)
                Return False
            End If
            ' A code is added only after its row passes every check.
            lstCode.Add(strCode.PadLeft(P_intCodeLength, "0"c))
        Next

        ' An all-blank grid also passes, and saving it then marks every code of this kind as
        ' deleted.
        Return True

    End Function

    '-------------------------------------------------------------------------------
    '　機能：種別の登録。一覧にないコードは削除フラグを立てて残し（過去の勤怠が参照する）、
    '　　　　一覧のコードは名称・表示順を更新、なければ追加する
    '-------------------------------------------------------------------------------
    Private Function P_fncInsertUpdate() As Boolean

        ' Counts only the saved rows, so OUT_ORDER runs 1, 2, 3… by screen position with blank
        ' rows skipped.
        Dim intOrder As Integer = 0

        ' Every live code of this kind is first marked deleted. Codes still on screen are revived
        ' by the UPDATE below, so only the codes removed from the list keep DEL_FLG = 1, and the
        ' rows themselves stay for past records that refer to them.
        G_objDbClient.ExecuteNonQuery(" UPDATE BMT015 SET DEL_FLG = 1, DEL_DT = NOW(), UPDT_DT = NOW(), UPDT_USER = ? " & _
                                      " WHERE KIND_CD = ? AND DEL_FLG = 0 ", G_stcUserInfo.strUserCd, P_strKindCd)

        For i As Integer = 0 To Me.eshList.MaxRows - 1
            ' Padded before matching: with width 2, a typed "7" is stored as "07".
            Dim strCode As String = Me.eshList(LIST_COL_NO.CODE, i).Text.Trim.PadLeft(P_intCodeLength, "0"c)
            ' Rows without a name are skipped. After P_fncCheck, this means rows that were left
            ' blank.
            If Me.eshList(LIST_COL_NO.VALUE1, i).Text = "" Then Continue For
            intOrder += 1

            ' Matches the code whether or not it was deleted earlier, so re-entering an old code
            ' revives its row with the new name. Zero affected rows means the code never existed
            ' for this kind, and it is inserted below.
            If G_objDbClient.ExecuteNonQuery(" UPDATE BMT015 SET DEL_FLG = 0, DEL_DT = NULL, UPDT_DT = NOW(), UPDT_USER = ?, " & _
                                             " KIND_NM = ?, VALUE1 = ?, OUT_ORDER = ? WHERE KIND_CD = ? AND CODE = ? ", _
                                             G_stcUserInfo.strUserCd, P_strKindNm, Me.eshList(LIST_COL_NO.VALUE1, i).Text, intOrder, P_strKindCd, strCode) = 0 Then
                ' A new code gets DEL_IMPOS_ID 0 and the current user as both inserter and
                ' updater.
                G_objDbClient.ExecuteNonQuery(" INSERT INTO BMT015 ([KIND_CD], [CODE], [DEL_FLG], [UPDT_DT], [UPDT_USER], [ISRT_DT], [ISRT_USER], " & _
                                              " [KIND_NM], [VALUE1], [DEL_IMPOS_ID], [OUT_ORDER]) VALUES (?, ?, 0, NOW(), ?, NOW(), ?, ?, ?, 0, ?) ", _
                                              P_strKindCd, strCode, G_stcUserInfo.strUserCd, G_stcUserInfo.strUserCd, P_strKindNm, Me.eshList(LIST_COL_NO.VALUE1, i).Text, intOrder)
            End If
        Next

        ' Always returns True. Failures reach btnReg_Click as exceptions, where the transaction is
        ' rolled back.
        Return True

    End Function

#End Region

End Class
