' Edits the system-wide screen colour scheme. It holds six colours: function background and text,
' group background and text, selection highlight, and required-input background. Each is kept as a
' Win32 colour number in a GrapeCity Number input beside a swatch label. P_fncDisp loads them from
' the SAT001 row whose KIND_CD is G_SYSTEM_COLOR and CODE is "*", or from the current user's
' colours when that row is missing. Colour buttons and sample controls open P_fncShowColorDialog,
' whose result goes into a Number input, and each input's ValueChanged handler repaints its swatch
' and the previews. F_UpdateFlg is set by the overridden change handler and cleared after each
' load, and it drives the unsaved-changes prompts before closing or reloading, while btnReg writes
' all six colours back inside one transaction.
Imports System.Text
Imports System.Data.Common
Imports GrapeCity.Win.Input

Imports TORVAVIK.Common
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Win.Controls

''' <summary>
''' Every event handler wraps its work in Try/Catch and reports failures through G_fncMsgBox with
''' the form's title, so no exception leaves a handler; the two private helpers rethrow instead and
''' leave reporting to the handler that called them.
''' </summary>
Public Class frmSYS901

#Region "リスト列番号"
    '** リスト列番号
    Private Enum LIST_COL_NO
        ''' <summary>
        ''' Members take the implicit values 0, 1 and 2 in declaration order.
        ''' </summary>
        CODE
        VALUE1
        VALUE2
    End Enum
#End Region

#Region "フォームイベント"

    Private Sub frmSYS901_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            Me.Dispose()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    Private Sub frmSYS901_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Asks only when something has changed since the last load or save; answering No sets
            ' e.Cancel, so the form stays open with its edits intact.
            If Me.F_UpdateFlg = True Then
                Dim strMsg As String
                Dim intType As Integer
                Dim strTitle As String

                strMsg = "保存されていません。よろしいですか？"
                ' DefaultButton2 makes No the default answer, so pressing Enter keeps the form
                ' open rather than discarding edits.
                intType = MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2
                strTitle = My.Application.Info.Title

                If G_fncMsgBox(strMsg, intType, strTitle) = MsgBoxResult.No Then
                    '** フォームを閉じない
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmSYS901_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' P_fncSetChangedHandle runs before P_fncDisp, and P_fncDisp clears F_UpdateFlg as its
            ' last step, so the values filled in while loading are not treated as unsaved edits.
            Me.P_fncSetChangedHandle(Me)
            Me.P_fncDisp()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "コントロールイベント"
    Private Sub btnReverceColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReverceColor.Click
        Try

            ' The swatch label gives the dialog its starting colour and the Number input receives
            ' the chosen one; every colour button below uses the same input and label pairing.
            Me.P_fncShowColorDialog(Me.inuReverceColor, Me.lblReverceColor)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking lblSample2, which previews the required-input background, opens the same picker as
    ''' btnNeedColor.
    ''' </summary>
    Private Sub btnNeedColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeedColor.Click, lblSample2.Click
        Try

            Me.P_fncShowColorDialog(Me.inuNeedColor, Me.lblNeedColor)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' btnSample2 is painted with the group background, so clicking that preview edits this colour.
    ''' </summary>
    Private Sub btnGroupColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupColor.Click, btnSample2.Click
        Try

            Me.P_fncShowColorDialog(Me.inuGroupColor, Me.lblGroupColor)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' btnSample3 shows the group text colour, so clicking it opens the group text picker.
    ''' </summary>
    Private Sub btnGroupFColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupFColor.Click, btnSample3.Click
        Try

            Me.P_fncShowColorDialog(Me.inuGroupFColor, Me.lblGroupFColor)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' btnSample1 uses the function background as its text colour and btnSample4 as its background,
    ''' so clicking either preview edits this colour.
    ''' </summary>
    Private Sub btnFuncColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuncColor.Click, btnSample1.Click, btnSample4.Click
        Try

            Me.P_fncShowColorDialog(Me.inuFuncColor, Me.lblFuncColor)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' btnSample5 shows the function text colour, so clicking it opens the same picker.
    ''' </summary>
    Private Sub btnFuncFColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuncFColor.Click, btnSample5.Click
        Try

            Me.P_fncShowColorDialog(Me.inuFuncFColor, Me.lblFuncFColor)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Try
            Dim strMsg As String
            Dim intType As Integer
            Dim strTitle As String

            Try
                ' Reloading overwrites the inputs, so the same unsaved-changes prompt as on
                ' closing comes first; Exit Sub inside the inner Try still runs the outer Finally,
                ' which restores the cursor.
                If Me.F_UpdateFlg = True Then
                    strMsg = "保存されていません。よろしいですか？"
                    intType = MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2
                    strTitle = My.Application.Info.Title

                    If G_fncMsgBox(strMsg, intType, strTitle) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                Me.Cursor = Cursors.WaitCursor

                ' Rereads the saved colours, which also clears F_UpdateFlg.
                Me.P_fncDisp()

            Catch ex As Exception
                G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Try
            Dim strMsg As String
            Dim intType As Integer
            Dim strTitle As String

            '作業データ作成
            Dim intFuncBgColor As Long
            Dim intFuncFgColor As Long
            Dim intGroupBgColor As Long
            Dim intGroupFgColor As Long
            Dim intReverseBgColor As Long
            Dim intNeedBgColor As Long

            Dim strFuncBgColor As String
            Dim strFuncFgColor As String
            Dim strGroupBgColor As String
            Dim strGroupFgColor As String
            Dim strReverseBgColor As String
            Dim strNeedBgColor As String

            Dim strItem04 As String
            Dim strItem05 As String
            Dim strItem06 As String
            Dim strItem07 As String
            Dim intSort As Long
            Dim strNote As String

            Try
                strMsg = "登録します。よろしいですか？"
                intType = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                strTitle = My.Application.Info.Title

                If G_fncMsgBox(strMsg, intType, strTitle) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                ' The transaction starts before the conversions, so a failure in them or in the
                ' write reaches the inner Catch, which rolls it back.
                G_objDbClient.BeginTransaction()

                Try
                    '背景色のデータ変換
                    intFuncBgColor = UtilNumber.ToLong(Me.inuFuncColor.Value)   '機能背景色
                    ' Each colour is saved as the decimal text of its Win32 number; for example
                    ' pure blue, RGB(0,0,255), is 16711680 in Win32 BGR order and is stored as
                    ' "16711680".
                    strFuncBgColor = intFuncBgColor.ToString
                    intFuncFgColor = UtilNumber.ToLong(Me.inuFuncFColor.Value)  '機能文字色
                    strFuncFgColor = intFuncFgColor.ToString
                    intGroupBgColor = UtilNumber.ToLong(Me.inuGroupColor.Value)   '分類背景色
                    strGroupBgColor = intGroupBgColor.ToString
                    intGroupFgColor = UtilNumber.ToLong(Me.inuGroupFColor.Value)  '分類文字色
                    strGroupFgColor = intGroupFgColor.ToString
                    intReverseBgColor = UtilNumber.ToLong(Me.inuReverceColor.Value) '反転表示背景色
                    strReverseBgColor = intReverseBgColor.ToString
                    ' Required-input background, read back by P_fncDisp as VALUE6.
                    intNeedBgColor = UtilNumber.ToLong(Me.inuNeedColor.Value)
                    strNeedBgColor = intNeedBgColor.ToString

                    '拡張項目は特定しない
                    strItem04 = ""
                    strItem05 = ""
                    strItem06 = ""
                    strItem07 = ""

                    '上記以外
                    intSort = 0
                    ' Sort order and note are fixed at 0 and empty for this record.
                    strNote = ""

                    '色情報登録
                    G_fncSetSystemConfig(G_SYSTEM_COLOR, Me.Text, "*", strFuncBgColor, strFuncFgColor, _
                                         strGroupBgColor, strGroupFgColor, strReverseBgColor, strNeedBgColor, _
                                         strItem04, strItem05, strItem06, strItem07, intSort, strNote)
                    ' Commit runs only after G_fncSetSystemConfig returns. The six colour strings
                    ' are passed in the same order that P_fncDisp reads back as VALUE1 to VALUE6,
                    ' so reordering either side swaps colours on the next load.
                    G_objDbClient.Commit()

                    strMsg = "登録しました。"
                    intType = MsgBoxStyle.OkOnly + MsgBoxStyle.Information
                    strTitle = My.Application.Info.Title

                    ' After this message the user's colour info is reloaded and the screen
                    ' redisplayed; the redisplay also clears F_UpdateFlg.
                    G_fncMsgBox(strMsg, intType, strTitle)

                    '色設定の内容を変更する
                    G_fncGetUserInfo(G_stcUserInfo.strUserCd)

                    '画面を初期表示する
                    Me.P_fncDisp()

                Catch ex As Exception
                    ' A failure in the conversions or in G_fncSetSystemConfig undoes the write
                    ' here before the error is shown; Exit Sub still lets the outer Finally reset
                    ' the cursor.
                    G_objDbClient.Rollback()
                    G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End Try

            Catch ex As Exception
                ' Reached when the confirmation prompt or BeginTransaction throws, before any
                ' database write has been made.
                G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            End Try

        Finally
            ' Runs on every exit path, including a No answer and both error paths.
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try

            ' Close raises FormClosing, so the unsaved-changes prompt also guards this button.
            Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub inuReverceColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inuReverceColor.ValueChanged
        Try
            '選択反転色
            Me.lblReverceColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuReverceColor.Value))
            ' On the previews the selection colour appears only as the mouse-over background of
            ' the five flat sample buttons.
            Me.btnSample1.FlatAppearance.MouseOverBackColor = ColorTranslator.FromWin32(CInt(Me.inuReverceColor.Value))
            Me.btnSample2.FlatAppearance.MouseOverBackColor = ColorTranslator.FromWin32(CInt(Me.inuReverceColor.Value))
            Me.btnSample3.FlatAppearance.MouseOverBackColor = ColorTranslator.FromWin32(CInt(Me.inuReverceColor.Value))
            Me.btnSample4.FlatAppearance.MouseOverBackColor = ColorTranslator.FromWin32(CInt(Me.inuReverceColor.Value))
            Me.btnSample5.FlatAppearance.MouseOverBackColor = ColorTranslator.FromWin32(CInt(Me.inuReverceColor.Value))

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub inuNeedColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inuNeedColor.ValueChanged
        Try
            '必須入力色
            Me.lblNeedColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuNeedColor.Value))
            ' lblSample2 previews the required-input background.
            Me.lblSample2.BackColor = ColorTranslator.FromWin32(CInt(Me.inuNeedColor.Value))

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub inuGroupColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inuGroupColor.ValueChanged
        Try
            '分類背景色
            Me.lblGroupColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuGroupColor.Value))
            ' The group background fills btnSample2, btnSample3 and pnlSample1, and the two
            ' buttons' flat borders get the same colour so they blend into it.
            Me.btnSample2.BackColor = ColorTranslator.FromWin32(CInt(Me.inuGroupColor.Value))
            Me.btnSample3.BackColor = ColorTranslator.FromWin32(CInt(Me.inuGroupColor.Value))
            Me.pnlSample1.BackColor = ColorTranslator.FromWin32(CInt(Me.inuGroupColor.Value))
            Me.btnSample2.FlatAppearance.BorderColor = ColorTranslator.FromWin32(CInt(Me.inuGroupColor.Value))
            Me.btnSample3.FlatAppearance.BorderColor = ColorTranslator.FromWin32(CInt(Me.inuGroupColor.Value))

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub inuGroupFColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inuGroupFColor.ValueChanged
        Try
            '分類文字色
            Me.lblGroupFColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuGroupFColor.Value))
            ' The group text colour is applied to the same three previews that carry the group
            ' background.
            Me.btnSample2.ForeColor = ColorTranslator.FromWin32(CInt(Me.inuGroupFColor.Value))
            Me.btnSample3.ForeColor = ColorTranslator.FromWin32(CInt(Me.inuGroupFColor.Value))
            Me.pnlSample1.ForeColor = ColorTranslator.FromWin32(CInt(Me.inuGroupFColor.Value))

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub inuFuncColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inuFuncColor.ValueChanged
        Try
            '機能背景色
            Me.lblFuncColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuFuncColor.Value))
            ' btnSample1 shows the function background as its text colour, while btnSample4,
            ' btnSample5 and pnlSample2 use it as their background with matching flat borders.
            Me.btnSample1.ForeColor = ColorTranslator.FromWin32(CInt(Me.inuFuncColor.Value))
            Me.btnSample4.BackColor = ColorTranslator.FromWin32(CInt(Me.inuFuncColor.Value))
            Me.btnSample5.BackColor = ColorTranslator.FromWin32(CInt(Me.inuFuncColor.Value))
            Me.pnlSample2.BackColor = ColorTranslator.FromWin32(CInt(Me.inuFuncColor.Value))
            Me.btnSample4.FlatAppearance.BorderColor = ColorTranslator.FromWin32(CInt(Me.inuFuncColor.Value))
            Me.btnSample5.FlatAppearance.BorderColor = ColorTranslator.FromWin32(CInt(Me.inuFuncColor.Value))

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub inuFuncFColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inuFuncFColor.ValueChanged
        Try
            '機能文字色
            Me.lblFuncFColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuFuncFColor.Value))
            ' The function text colour goes on the previews that carry the function background.
            Me.btnSample4.ForeColor = ColorTranslator.FromWin32(CInt(Me.inuFuncFColor.Value))
            Me.btnSample5.ForeColor = ColorTranslator.FromWin32(CInt(Me.inuFuncFColor.Value))
            Me.pnlSample2.ForeColor = ColorTranslator.FromWin32(CInt(Me.inuFuncFColor.Value))

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Overrides the base class change handler so that any edit marks the form as unsaved; only
    ''' P_fncDisp clears the flag again.
    ''' </summary>
    Protected Overrides Sub TextChanged_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.F_UpdateFlg = True

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "共通関数"

    '
    '機能
    '   色変更モードを初期化する
    '
    '引数
    '   なし
    '
    '機能説明
    '   色変更モードを初期化する
    '
    Private Function P_fncDisp() As Boolean
        ' Returns True only when the whole load completes. Exceptions are rethrown to the calling
        ' handler, which shows the message, and Finally restores the cursor in both cases.
        Try
            Dim strSql As StringBuilder
            Dim objReader As DbDataReader = Nothing

            P_fncDisp = False

            Me.Cursor = Cursors.WaitCursor

            '画面クリア
            G_fncClearControl(Me)

            '色の設定
            strSql = New StringBuilder
            ' Selects the system colour record keyed by KIND_CD = G_SYSTEM_COLOR and CODE = "*",
            ' the same pair btnReg saves under; each key value is formatted by UtilString.ToSql.
            strSql.Append(" SELECT * ")
            strSql.Append(" FROM   SAT001 ")
            strSql.Append(" WHERE  KIND_CD = ").Append(UtilString.ToSql(G_SYSTEM_COLOR))
            strSql.Append(" AND    CODE    = ").Append(UtilString.ToSql("*"))

            ' The Using block disposes the reader even if a conversion below throws.
            objReader = G_objDbClient.ExecuteReader(strSql.ToString)
            Using objReader
                ' Only the first row is used, with VALUE1 to VALUE6 holding the six colours in the
                ' order btnReg saves them.
                If objReader.Read Then
                    ' Appending "" turns a DBNull column into a string before UtilNumber.ToLong
                    ' converts it.
                    Me.inuFuncColor.Value = UtilNumber.ToLong(objReader("VALUE1") & "")                 '機能背景色
                    Me.inuFuncFColor.Value = UtilNumber.ToLong(objReader("VALUE2") & "")                '機能文字色
                    Me.inuGroupColor.Value = UtilNumber.ToLong(objReader("VALUE3") & "")                '分類背景色
                    Me.inuGroupFColor.Value = UtilNumber.ToLong(objReader("VALUE4") & "")               '分類文字色
                    Me.inuReverceColor.Value = UtilNumber.ToLong(objReader("VALUE5") & "")              '反転表示背景色
                    Me.inuNeedColor.Value = UtilNumber.ToLong(objReader("VALUE6") & "")                 '必須入力背景色
                Else
                    ' With no saved row, the colours currently held in G_stcUserInfo are shown,
                    ' converted to Win32 numbers; for example Color.Red becomes 255.
                    Me.inuFuncColor.Value = ColorTranslator.ToWin32(G_stcUserInfo.objFuncColor)                   '機能背景色
                    Me.inuFuncFColor.Value = ColorTranslator.ToWin32(G_stcUserInfo.objFuncFColor)                 '機能文字色
                    Me.inuGroupColor.Value = ColorTranslator.ToWin32(G_stcUserInfo.objGroupColor)                 '分類背景色
                    Me.inuGroupFColor.Value = ColorTranslator.ToWin32(G_stcUserInfo.objGroupFColor)               '分類文字色
                    Me.inuReverceColor.Value = ColorTranslator.ToWin32(G_stcUserInfo.objReverceColor)             '反転表示背景色
                    Me.inuNeedColor.Value = ColorTranslator.ToWin32(G_stcUserInfo.objNeedColor)                   '必須入力背景色
                End If
                '機能背景色の文字色設定
                Me.lblFuncColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuFuncColor.Value))
                '機能文字色の文字色設定
                Me.lblFuncFColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuFuncFColor.Value))
                '分類背景色の文字色設定
                Me.lblGroupColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuGroupColor.Value))
                '分類文字色の文字色設定
                Me.lblGroupFColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuGroupFColor.Value))
                '選択反転色の文字色設定
                Me.lblReverceColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuReverceColor.Value))
                '必須入力色の文字色設定
                Me.lblNeedColor.BackColor = ColorTranslator.FromWin32(CInt(Me.inuNeedColor.Value))
                ' The swatches are set here directly as well as through the ValueChanged handlers,
                ' so each label matches its input after every load; lblSample2 also shows the
                ' required-input colour.
                Me.lblSample2.BackColor = ColorTranslator.FromWin32(CInt(Me.inuNeedColor.Value))

            End Using

            ' Cleared only after every input has been set, so changes raised during loading are
            ' not reported as unsaved.
            Me.F_UpdateFlg = False
            P_fncDisp = True

        Catch ex As Exception
            ' Rethrown unchanged so that the handler which called this reports the error.
            Throw

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Function

    '
    ' 機能
    '   色選択ダイアログの色設定を変更する
    '
    ' 引数
    '   inuArgs     色を設定するコントロール[I/ ]
    '   lblArgs     背景としたラベルコントロール[I/ ]
    '
    ' 機能説明
    '   色選択ダイアログを表示し、選択された色をインプットに反映し背景とする。
    '
    Private Function P_fncShowColorDialog( _
                            ByRef inuArgs As GrapeCity.Win.Input.Number, _
                            ByRef lblArgs As Label) As Boolean


        ' The caller passes a Number input and its swatch label; the label's colour seeds the
        ' dialog, and both controls receive the result.
        Try

            '色一覧ダイアログの生成
            Using dlg As New ColorDialog

                '背景色を再度選択できるように
                dlg.FullOpen = True
                '背景色を現在の設定にする
                dlg.Color = lblArgs.BackColor

                '色一覧ダイアログの関連付けと色一覧を開く
                dlg.ShowDialog()

                '結果を取得
                lblArgs.BackColor = dlg.Color
                ' Setting the Number input raises its ValueChanged handler, which repaints the
                ' previews. The stored value is the Win32 BGR number; for example RGB(0,128,255)
                ' becomes 16744448.
                inuArgs.Value = ColorTranslator.ToWin32(lblArgs.BackColor)

            End Using

        Catch ex As Exception
            ' Rethrown for the calling click handler to report.
            Throw

        End Try

    End Function

#End Region

End Class
