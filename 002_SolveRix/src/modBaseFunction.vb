' Shared helpers used across the screens: recursive walks over a form's control tree that set
' colours, enabled state, visibility or clear values, and validation routines that show a message
' box, reveal a hidden parent and focus the offending control. A control counts as required only
' when its BackColor equals G_stcUserInfo.objNeedColor, the colour G_fncSetInputManConfig applies
' for kind 1, so the two must stay in step. Database helpers build SQL text with UtilString.ToSql
' and run it through the shared G_objDbClient, reading masters, SAT001 settings and combo lists.
' G_fncMsgBox routes every message through G_fncSetStatusLabel so exclamation messages stay on the
' status bar. Sheet export, closing-date and fiscal-period arithmetic, minute/time conversion and
' attendance query builders complete the module.
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Text
Imports System.Data
Imports System.Data.Common
Imports GrapeCity.Win.BaseGrid
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.Input
Imports GrapeCity.Win.MultiRow
Imports TORVAVIK.Win.Controls
Imports TORVAVIK.Common
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Win.Common
Imports TORVAVIK.OleDb
Imports SolveRix.modBaseConstant
Imports SolveRix.modBaseVariable
Imports SolveRix.modBaseStructure
Imports GrapeCity.Win.ElTabelle.Editors


Public Module modBaseFunction

    '********************************************************************************
    ' ボタンのフォーカス処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncButtonFocus(ByRef objArgs As Control, ByRef btnButton As System.Windows.Forms.Button) As Boolean

        Try
            ' The result is False only while the walk is running; any exception is rethrown, so
            ' callers never actually see False.
            G_fncButtonFocus = False

            ' 子コントロールにフォーカスセット
            For Each ctlControl As Control In objArgs.Controls

                ' タイプ、Tagが等しい場合ボタンの指定
                If ctlControl.GetType Is GetType(Button) Then
                    ' Tag is an Object, so this is a late-bound comparison; buttons with another
                    ' tag, or none, are left untouched.
                    If ctlControl.Tag = btnButton.Tag Then
                        Select Case ctlControl.Tag
                            Case "0", "3"
                                If btnButton.Equals(ctlControl) Then
                                    ctlControl.BackColor = G_stcUserInfo.objReverceColor
                                Else
                                    ctlControl.BackColor = G_stcUserInfo.objFuncColor
                                End If
                            ' For tag "1" the unselected buttons take the background of objArgs,
                            ' which in a recursive call is the button's immediate parent, so they
                            ' blend into whatever panel holds them.
                            Case "1"
                                If btnButton.Equals(ctlControl) Then
                                    ctlControl.BackColor = G_stcUserInfo.objReverceColor
                                Else
                                    ctlControl.BackColor = objArgs.BackColor
                                End If
                            Case "2", "4", "5", "6", "7", "8", "9"
                                If btnButton.Equals(ctlControl) Then
                                    ctlControl.BackColor = G_stcUserInfo.objReverceColor
                                Else
                                    ctlControl.BackColor = G_stcUserInfo.objGroupColor
                                End If
                        End Select
                    End If
                End If

                ' Recursion reaches buttons nested in panels or group boxes; the result of the
                ' nested call is not checked because failures surface as exceptions.
                If ctlControl.HasChildren = True Then
                    Call G_fncButtonFocus(ctlControl, btnButton)
                End If
            Next

            G_fncButtonFocus = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' Controlそれぞれへの使用可能状態へのセット
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncControlEnabled(ByRef objArgs As Control, ByRef bytKind As Byte) As Boolean

        Try
            G_fncControlEnabled = False

            Dim objControl As Control

            '全てのコントロールで回す
            For Each objControl In objArgs.Controls
                ' 子コントロールがある場合、再帰的にコールする
                If objControl.HasChildren = True Then
                    ' Children are processed before the container itself is classified, so a
                    ' container that is also one of the listed types is handled after everything
                    ' inside it.
                    Call G_fncControlEnabled(objControl, bytKind)
                End If

                ' 子コントロールからコントロールタイプに応じた処理を実行します
                Select Case True
                    ' Select Case True takes the first matching case, so a control type that
                    ' matched several cases would only get the first treatment.
                    Case TypeOf objControl Is ComboEx, TypeOf objControl Is DateEx, TypeOf objControl Is EditEx, _
                         TypeOf objControl Is MaskEx, TypeOf objControl Is NumberEx
                        Call G_fncSetInputManConfig(objControl, bytKind)
                    Case TypeOf objControl Is ListEx
                        ' Example: bytKind 2, 3 or 4 makes this expression False, disabling the
                        ' list even though input controls with kind 4 stay enabled as read-only.
                        CType(objControl, ListEx).Enabled = (bytKind = 0 OrElse bytKind = 1)
                    Case TypeOf objControl Is Button
                        CType(objControl, Button).Enabled = (bytKind = 0 OrElse bytKind = 1)
                    Case TypeOf objControl Is CheckBoxEx
                        CType(objControl, CheckBoxEx).Enabled = (bytKind = 0 OrElse bytKind = 1)
                    Case TypeOf objControl Is RadioButtonEx
                        CType(objControl, RadioButtonEx).Enabled = (bytKind = 0 OrElse bytKind = 1)
                End Select
            Next

            G_fncControlEnabled = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' Controlそれぞれへの表示・非表示処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncControlVisible(ByRef objArgs As Control, ByRef blnVisible As Boolean) As Boolean

        Try
            G_fncControlVisible = False

            Dim objControl As Control

            '全てのコントロールで回す
            For Each objControl In objArgs.Controls
                ' 子コントロールの表示制御
                objControl.Visible = blnVisible

                ' Recursion runs after the parent's own Visible is set, so nested containers and
                ' their contents all end with the same value.
                If objControl.HasChildren = True Then
                    Call G_fncControlVisible(objControl, blnVisible)
                End If
            Next

            G_fncControlVisible = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' Control配下の入力コントロールと表示欄のクリア処理
    ' （シートの書式はそのまま）
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncClearControl(ByRef objArgs As Control) As Boolean

        Try
            ' 型ごとのメンバーは遅延バインディングで設定する
            For Each objControl As Object In objArgs.Controls
                Select Case True
                    ' Number controls keep their value; per the note, screens set it on display
                    ' and their change handlers expect a value to be present.
                    Case TypeOf objControl Is GrapeCity.Win.Input.Number
                        ' 数値はそのまま（画面が表示時に値を設定し、値変更処理は値があるものとして動く）
                    Case TypeOf objControl Is GrapeCity.Win.Input.Date
                        objControl.Value = Nothing
                    Case TypeOf objControl Is ComboBox, TypeOf objControl Is ListBox
                        ' SelectedIndex is reset before Text so an editable combo ends with
                        ' neither a selection nor typed text.
                        objControl.SelectedIndex = -1
                        objControl.Text = ""
                    Case TypeOf objControl Is TextBoxBase
                        objControl.Text = ""
                    ' AndAlso keeps BorderStyle from being read on non-labels; only bordered
                    ' labels, which show values, are blanked, while caption labels keep their
                    ' text.
                    Case TypeOf objControl Is Label AndAlso objControl.BorderStyle <> BorderStyle.None
                        ' 枠付きのラベルは値の表示欄（項目名のラベルはそのまま）
                        objControl.Text = ""
                    Case TypeOf objControl Is Sheet
                    ' With Select Case True this case compares True to HasChildren, so only
                    ' containers not matched above (panels, group boxes and the like) are cleared
                    ' recursively.
                    Case objControl.HasChildren
                        Call G_fncClearControl(objControl)
                End Select
            Next

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' Controlそれぞれへ使用可能状態へのセット
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncSetInputManConfig(ByRef objArgs As Object, ByRef bytKind As Byte) As Boolean

        Try
            G_fncSetInputManConfig = False

            Select Case bytKind
                Case 0
                    objArgs.Enabled = True
                    objArgs.ReadOnly = False
                    objArgs.BackColor = SystemColors.Window
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.GrayText
                Case 1
                    objArgs.Enabled = True
                    objArgs.ReadOnly = False
                    ' This colour is the only marker of a required field; G_fncNeedCheck and
                    ' G_fncSheetNeedCheck decide by comparing BackColor against it.
                    objArgs.BackColor = G_stcUserInfo.objNeedColor
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.GrayText
                Case 2    ' 編集不可(AUTO)
                    objArgs.Enabled = False
                    objArgs.ReadOnly = False
                    objArgs.BackColor = SystemColors.Window
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    ' Unlike kind 3, the disabled text stays in WindowText rather than GrayText,
                    ' so the value remains readable while disabled.
                    objArgs.DisabledForeColor = SystemColors.WindowText
                Case 3    ' 編集可(不可)
                    objArgs.Enabled = False
                    objArgs.ReadOnly = False
                    objArgs.BackColor = SystemColors.Window
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.GrayText
                Case 4    ' 参照のみ
                    objArgs.Enabled = True
                    ' ReadOnly with Enabled left True lets the user still focus and copy the value
                    ' but not edit it.
                    objArgs.ReadOnly = True
                    objArgs.BackColor = SystemColors.Control
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.GrayText
            End Select

            G_fncSetInputManConfig = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' Sheetセット処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncSheetDelRowColor(ByRef eshArgs As Sheet, ByRef intDelFlgCol As Integer) As Boolean

        Try
            G_fncSheetDelRowColor = False

            Dim intCountRow As Integer
            Dim intCountCol As Integer

            ' Both loops run from 0 to Max-1; an empty sheet (MaxRows 0) skips the loop and
            ' returns True.
            For intCountRow = 0 To eshArgs.MaxRows - 1
                If eshArgs(intDelFlgCol, intCountRow).Text = "1" Then
                    For intCountCol = 0 To eshArgs.MaxColumns - 1
                        eshArgs(intCountCol, intCountRow).BackColor = G_stcUserInfo.objSheetDelRowColor
                    Next
                End If

            Next

            G_fncSheetDelRowColor = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 必須入力チェック
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncNeedCheck(ByRef objArgs As Object, ByRef strTitle As String, _
                                   Optional ByRef blnZeroNg As Boolean = True, _
                                   Optional ByRef idaTime As DateEx = Nothing, _
                                   Optional ByRef objParent As Object = Nothing, _
                                   Optional ByRef blnVisibleOnly As Boolean = False, _
                                   Optional ByRef blnDropDownStyleText As Boolean = False) As Boolean

        Dim strMessage As String
        Dim intIcon As Integer
        Dim strCaption As String

        Try
            G_fncNeedCheck = False

            ' 非表示かつ表示中のみチェック指定の場合、チェックを行わない。
            If objArgs.Visible OrElse Not blnVisibleOnly Then

                Select Case True
                    Case TypeOf objArgs Is ComboEx
                        Select Case CType(objArgs, ComboEx).DropDownStyle
                            Case ComboBoxStyle.DropDownList
                                ' A drop-down list counts as empty only when nothing is selected.
                                ' The blank row that G_fncSetCombo adds sits at index 0, so
                                ' choosing it gives SelectedIndex 0 and passes this test; that
                                ' case is caught below only with blnDropDownStyleText.
                                If CType(objArgs, ComboEx).BackColor = G_stcUserInfo.objNeedColor AndAlso _
                                   CType(objArgs, ComboEx).SelectedIndex = -1 Then
                                    strMessage = strTitle & "を選択してください。"
                                    intIcon = MsgBoxStyle.Exclamation
                                    strCaption = My.Application.Info.Title
                                    Call G_fncMsgBox(strMessage, intIcon, strCaption)
                                    ' Showing the parent (for example a hidden panel) is needed
                                    ' before Focus can move into the control; it is done after the
                                    ' message box closes.
                                    If Not objParent Is Nothing Then
                                        objParent.Visible = True
                                    End If
                                    If CType(objArgs, ComboEx).Enabled = True Then
                                        CType(objArgs, ComboEx).Focus()
                                    End If
                                    Exit Function
                                ElseIf blnDropDownStyleText = True AndAlso _
                                       CType(objArgs, ComboEx).BackColor = G_stcUserInfo.objNeedColor AndAlso _
                                       CType(objArgs, ComboEx).Text = "" Then
                                    strMessage = strTitle & "を選択してください。"
                                    intIcon = MsgBoxStyle.Exclamation
                                    strCaption = My.Application.Info.Title
                                    Call G_fncMsgBox(strMessage, intIcon, strCaption)
                                    If Not objParent Is Nothing Then
                                        objParent.Visible = True
                                    End If
                                    If CType(objArgs, ComboEx).Enabled = True Then
                                        CType(objArgs, ComboEx).Focus()
                                    End If
                                    Exit Function
                                End If
                            Case Else
                                ' Editable combo styles are judged by Text alone, so typed text
                                ' that matches no item still passes.
                                If CType(objArgs, ComboEx).BackColor = G_stcUserInfo.objNeedColor AndAlso _
                                   CType(objArgs, ComboEx).Text = "" Then
                                    strMessage = strTitle & "を入力してください。"
                                    intIcon = MsgBoxStyle.Exclamation
                                    strCaption = My.Application.Info.Title
                                    Call G_fncMsgBox(strMessage, intIcon, strCaption)
                                    If Not objParent Is Nothing Then
                                        objParent.Visible = True
                                    End If
                                    If CType(objArgs, ComboEx).Enabled = True Then
                                        CType(objArgs, ComboEx).Focus()
                                    End If
                                    Exit Function
                                End If
                        End Select

                    Case TypeOf objArgs Is EditEx
                        If CType(objArgs, EditEx).BackColor = G_stcUserInfo.objNeedColor AndAlso _
                           CType(objArgs, EditEx).Text = "" Then
                            strMessage = strTitle & "を入力してください。"
                            intIcon = MsgBoxStyle.Exclamation
                            strCaption = My.Application.Info.Title
                            Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            If Not objParent Is Nothing Then
                                objParent.Visible = True
                            End If
                            If CType(objArgs, EditEx).Enabled = True Then
                                CType(objArgs, EditEx).Focus()
                            End If
                            Exit Function
                        End If

                    Case TypeOf objArgs Is NumberEx

                        ' Nothing is always empty; a zero counts as empty only while blnZeroNg is
                        ' True (the default), so callers pass False for fields where 0 is a
                        ' legitimate entry.
                        If CType(objArgs, NumberEx).BackColor = G_stcUserInfo.objNeedColor AndAlso _
                           (CType(objArgs, NumberEx).Value Is Nothing OrElse _
                           (CType(objArgs, NumberEx).Value = 0 AndAlso _
                           blnZeroNg = True)) Then
                            strMessage = strTitle & "を入力してください。"
                            intIcon = MsgBoxStyle.Exclamation
                            strCaption = My.Application.Info.Title
                            Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            If Not objParent Is Nothing Then
                                objParent.Visible = True
                            End If
                            If CType(objArgs, NumberEx).Enabled = True Then
                                CType(objArgs, NumberEx).Focus()
                            End If
                            Exit Function
                        End If

                    Case TypeOf objArgs Is DateEx
                        If CType(objArgs, DateEx).BackColor = G_stcUserInfo.objNeedColor AndAlso _
                           CType(objArgs, DateEx).Value Is Nothing Then
                            ' With a companion time control the message says the date part is
                            ' missing, so the user can tell which of the two fields to fill.
                            If idaTime Is Nothing Then
                                strMessage = strTitle & "を入力してください。"
                                intIcon = MsgBoxStyle.Exclamation
                                strCaption = My.Application.Info.Title
                                Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            Else
                                strMessage = strTitle & "（日付）を入力してください。"
                                intIcon = MsgBoxStyle.Exclamation
                                strCaption = My.Application.Info.Title
                                Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            End If
                            If Not objParent Is Nothing Then
                                objParent.Visible = True
                            End If
                            If CType(objArgs, DateEx).Enabled = True Then
                                CType(objArgs, DateEx).Focus()
                            End If
                            Exit Function
                        End If

                        ' The companion time control is checked only after the date passed; its
                        ' own required colour decides whether an empty time is an error.
                        If Not idaTime Is Nothing Then
                            If idaTime.BackColor = G_stcUserInfo.objNeedColor AndAlso _
                               idaTime.Value Is Nothing Then
                                strMessage = strTitle & "（時間）を入力してください。"
                                intIcon = MsgBoxStyle.Exclamation
                                strCaption = My.Application.Info.Title
                                Call G_fncMsgBox(strMessage, intIcon, strCaption)
                                If Not objParent Is Nothing Then
                                    objParent.Visible = True
                                End If
                                If idaTime.Enabled = True Then
                                    idaTime.Focus()
                                End If
                                Exit Function
                            End If

                            ' Reached when the date is not marked required: a time without a date
                            ' is rejected so the pair is either fully filled or fully empty.
                            If CType(objArgs, DateEx).Value Is Nothing AndAlso _
                               Not idaTime.Value Is Nothing Then
                                strMessage = strTitle & "（日付）を入力してください。"
                                intIcon = MsgBoxStyle.Exclamation
                                strCaption = My.Application.Info.Title
                                Call G_fncMsgBox(strMessage, intIcon, strCaption)
                                If Not objParent Is Nothing Then
                                    objParent.Visible = True
                                End If
                                If CType(objArgs, DateEx).Enabled = True Then
                                    CType(objArgs, DateEx).Focus()
                                End If
                                Exit Function
                            End If

                            ' The opposite case, a date without a time, is likewise rejected even
                            ' when neither control is marked required.
                            If Not CType(objArgs, DateEx).Value Is Nothing AndAlso _
                               idaTime.Value Is Nothing Then
                                strMessage = strTitle & "（時間）を入力してください。"
                                intIcon = MsgBoxStyle.Exclamation
                                strCaption = My.Application.Info.Title
                                Call G_fncMsgBox(strMessage, intIcon, strCaption)
                                If Not objParent Is Nothing Then
                                    objParent.Visible = True
                                End If
                                If idaTime.Enabled = True Then
                                    idaTime.Focus()
                                End If
                                Exit Function
                            End If
                        End If
                End Select

            End If

            G_fncNeedCheck = True
            ' Exit Function here only returns; the True set just above is the result.
            Exit Function

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 予定日時比較チェック
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncReserveDtCheck(ByRef idaReserveDt1 As DateEx, ByRef strReserveDt1 As String, _
                                        ByRef idaReserveDt2 As DateEx, ByRef strReserveDt2 As String, _
                                        Optional ByRef objParent As Object = Nothing) As Boolean

        Dim dtmWork As DateTimeEx = Nothing     ' 日時ワーク
        Dim intCount As Integer
        Dim aryReserveDt(1) As DateEx
        Dim aryReserveDtTitle(1) As String


        Dim strMessage As String
        Dim intIcon As Integer
        Dim strCaption As String

        Try
            G_fncReserveDtCheck = False

            ' Packing both controls into arrays lets the loop below compare each entry with the
            ' latest non-empty value before it.
            aryReserveDt(0) = idaReserveDt1
            aryReserveDt(1) = idaReserveDt2
            aryReserveDtTitle(0) = strReserveDt1
            aryReserveDtTitle(1) = strReserveDt2

            ' dtmWork starts as the first value, or stays Nothing when the first control is empty,
            ' which disables the comparison in the loop.
            If Not idaReserveDt1.Value Is Nothing AndAlso _
                Not idaReserveDt1.Value Is Nothing Then
                dtmWork = idaReserveDt1.Value
            End If

            ' With two entries the loop runs once, for index 1; the titles array supplies the
            ' length.
            For intCount = 1 To aryReserveDtTitle.Length - 1
                If Not aryReserveDt(intCount) Is Nothing AndAlso _
                        Not aryReserveDt(intCount).Value Is Nothing Then
                    If Not dtmWork Is Nothing AndAlso _
                        aryReserveDt(intCount).Value < dtmWork Then
                        strMessage = aryReserveDtTitle(intCount) & "の日付が正しくありません。"
                        intIcon = MsgBoxStyle.Exclamation
                        strCaption = My.Application.Info.Title
                        Call G_fncMsgBox(strMessage, intIcon, strCaption)
                        If Not objParent Is Nothing Then
                            objParent.Visible = True
                        End If
                        If aryReserveDt(intCount).Enabled = True Then
                            aryReserveDt(intCount).Focus()
                        End If
                        Exit Function
                    Else
                        ' Example: first 2024/05/10 09:00, second 2024/05/10 08:30 fails and
                        ' reports the second title; a second of 10:00 passes and becomes the new
                        ' baseline.
                        dtmWork = aryReserveDt(intCount).Value
                    End If
                End If
            Next

            G_fncReserveDtCheck = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 予定日時取得
    '
    ' 戻り値 : 予定日時
    '********************************************************************************
    Public Function G_fncSetReserveDt(ByRef idaReserveDt As DateEx, ByRef idaReserveDtTime As DateEx) As DateTimeEx

        Try
            If idaReserveDt.Value Is Nothing OrElse idaReserveDtTime.Value Is Nothing Then
                G_fncSetReserveDt = idaReserveDt.Value
            Else
                ' The two parts are joined through text and reparsed, so only hours and minutes of
                ' the time survive. Example: 2024/05/10 with time 13:45:30 gives "2024/05/10
                ' 13:45", parsed by UtilDate.ToDate to 13:45:00 on that day.
                G_fncSetReserveDt = DateTimeEx.FromDateTime(UtilDate.ToDate(idaReserveDt.Value.ToString("yyyy/MM/dd") & " " & idaReserveDtTime.Value.ToString("HH:mm")))
            End If
        Catch ex As Exception
            ' The result is reset before rethrowing; the exception still reaches the caller, so
            ' the assignment has no effect on its outcome.
            G_fncSetReserveDt = Nothing
            Throw
        End Try

    End Function

    '********************************************************************************
    ' セルの必須入力チェック
    '
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncSheetNeedCheck(ByRef eshSheet As Sheet, ByRef objCell As Cell, ByRef strTitle As String) As Boolean

        Dim strMessage As String
        Dim intIcon As Integer
        Dim strCaption As String

        Try
            G_fncSheetNeedCheck = False

            If objCell.BackColor = G_stcUserInfo.objNeedColor Then
                Select Case True
                    Case TypeOf objCell.Editor Is TextEditor, _
                         TypeOf objCell.Editor Is SuperiorComboEditor
                        If objCell.Text = "" Then
                            ' Redraw is forced on before the message box so the sheet is painted
                            ' behind the dialog even if the caller had suspended drawing.
                            eshSheet.Redraw = True
                            strMessage = strTitle & "を入力してください。"
                            intIcon = MsgBoxStyle.Exclamation
                            strCaption = My.Application.Info.Title
                            Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            eshSheet.Focus()
                            Exit Function
                        End If

                    Case TypeOf objCell.Editor Is NumberEditor
                        ' A number cell is empty only when its text is blank and its value is 0; a
                        ' typed 0 has text and passes.
                        If objCell.Text = "" AndAlso objCell.Value = 0 Then
                            eshSheet.Redraw = True
                            strMessage = strTitle & "を入力してください。"
                            intIcon = MsgBoxStyle.Exclamation
                            strCaption = My.Application.Info.Title
                            Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            eshSheet.Focus()
                            Exit Function
                        End If
                    Case TypeOf objCell.Editor Is DateEditor
                        If objCell.Text = "" AndAlso objCell.Value Is Nothing Then
                            eshSheet.Redraw = True
                            strMessage = strTitle & "を入力してください。"
                            intIcon = MsgBoxStyle.Exclamation
                            strCaption = My.Application.Info.Title
                            Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            eshSheet.Focus()
                            Exit Function
                        End If
                    Case TypeOf objCell.Editor Is MaskEditor
                        ' Mask cells are judged by Value instead of Text, since the mask's literal
                        ' characters can make Text non-empty.
                        If objCell.Value = "" OrElse objCell.Value Is Nothing Then
                            eshSheet.Redraw = True
                            strMessage = strTitle & "を入力してください。"
                            intIcon = MsgBoxStyle.Exclamation
                            strCaption = My.Application.Info.Title
                            Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            eshSheet.Focus()
                            Exit Function
                        End If
                    ' Check boxes always hold a state, so they are never reported missing; other
                    ' editor types also fall through and pass.
                    Case TypeOf objCell.Editor Is CheckBoxEditor
                        ' チェックボックスの場合、必須チェックは任意のため行わない
                End Select
            End If

            G_fncSheetNeedCheck = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 日付比較チェック
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncDateCompareCheck(ByRef idaFrom As DateEx, _
                                          ByRef idaTo As DateEx, _
                                          ByRef strTitle As String) As Boolean

        Try
            G_fncDateCompareCheck = False

            If Not idaFrom.Value Is Nothing Then
                ' Example: a from value of 2024/05/10 18:00 becomes 2024/05/10 00:00, so a to
                ' value of 2024/05/10 09:00 (truncated the same way) still passes.
                idaFrom.Value = idaFrom.Value.Date
            End If
            If Not idaTo.Value Is Nothing Then
                idaTo.Value = idaTo.Value.Date
            End If
            If Not G_fncReserveDtCheck(idaFrom, strTitle, idaTo, strTitle) Then
                Exit Function
            End If

            G_fncDateCompareCheck = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' コードから名称取得処理
    ' 
    ' 戻り値 : 取得名称
    '********************************************************************************
    Public Function G_fncCodeToName(ByRef intMasterNo As MASTER_NO, ByRef objCode As Object, _
                                    Optional ByRef strMsg As String = "", _
                                    Optional ByRef strWhere As String = "") As String

        Dim sbSql As StringBuilder = Nothing            ' SQL文
        Dim drData As DbDataReader = Nothing            ' Reader
        Dim stcMasterInfo As MasterInfo = Nothing       ' マスタ情報
        Dim strMessage As String
        Dim intIcon As Integer
        Dim strCaption As String

        Try
            G_fncCodeToName = ""

            sbSql = New StringBuilder

            ' objCode is late bound; appending "" turns a Nothing Text into an empty string before
            ' Trim and Len.
            If Len(Trim(objCode.Text & "")) <> 0 Then

                stcMasterInfo = G_fncGetMasterInfo(intMasterNo)

                ' SQL文生成
                sbSql.Append("SELECT ")
                sbSql.Append(stcMasterInfo.strCodeColNm & " AS CODE, ")
                sbSql.Append(stcMasterInfo.strNameColNm & " AS NAME ")
                sbSql.Append("FROM ")
                ' strView is written immediately before the table name, so the FROM clause becomes
                ' "strView strTableNm"; MasterInfo.Clear decides what strView holds when a master
                ' does not set it.
                sbSql.Append(stcMasterInfo.strView & " ")
                sbSql.Append(stcMasterInfo.strTableNm & " ")
                sbSql.Append("WHERE ")
                sbSql.Append(stcMasterInfo.strCodeColNm & " = " & UtilString.ToSql(objCode.text) & " ")
                ' Masters flagged with blnDelFlg exclude logically deleted rows, so a deleted code
                ' is reported as not found.
                If stcMasterInfo.blnDelFlg = True Then
                    sbSql.Append("AND ")
                    sbSql.Append("DEL_FLG = 0 ")
                End If
                If strWhere <> "" Then
                    sbSql.Append("AND ")
                    ' strWhere is inserted verbatim inside parentheses and ANDed to the code
                    ' match, so it must be complete SQL for the master's table.
                    sbSql.Append(" (").Append(strWhere).Append(") ")
                End If

                ' SQL発行
                drData = G_objDbClient.ExecuteReader(sbSql.ToString())
                Using drData
                    If drData.Read() Then
                        ' Only the first row is read; appending "" turns a database null name into
                        ' an empty string.
                        G_fncCodeToName = drData("NAME") & ""
                    Else
                        If strMsg <> "" Then
                            strMessage = "入力された" + strMsg + "は該当データが存在しません。"
                            intIcon = MsgBoxStyle.Information
                            strCaption = My.Application.Info.Title
                            Call G_fncMsgBox(strMessage, intIcon, strCaption)
                            objCode.Focus()
                            ' The text is cleared after the focus move so the user lands on an
                            ' empty field ready for a new code.
                            objCode.Text = ""
                        End If
                    End If
                End Using

            End If
            Exit Function

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' マスタ情報を取得します。
    '
    ' 戻り値 : マスタ情報
    '********************************************************************************
    Public Function G_fncGetMasterInfo(ByRef intMasterNo As MASTER_NO) As MasterInfo

        Dim stcMasterInfo As MasterInfo = Nothing         ' マスタ情報
        Dim strKindCd As String                     ' 種別コード
        Dim intNo As Integer

        Try

            stcMasterInfo = New MasterInfo()

            ' Clear starts every field from its reset state so the "" tests below know which
            ' fields a case did not set.
            stcMasterInfo.Clear()

            strKindCd = ""
            Select Case intMasterNo
                Case MASTER_NO.USER
                    stcMasterInfo.strMasterName = "氏名"
                    stcMasterInfo.strNameNm = "氏名"
                    strKindCd = "USER"
                Case MASTER_NO.SECTION
                    stcMasterInfo.strMasterName = "部門"
                    strKindCd = "SECTION"
                Case MASTER_NO.COMPANY
                    stcMasterInfo.strMasterName = "会社情報"
                    stcMasterInfo.strCodeNm = "会社コード"
                    stcMasterInfo.strNameNm = "会社名"
                    strKindCd = "COMPANY"
                    'For Attendance System
                Case MASTER_NO.CODE
                    stcMasterInfo.strMasterName = "コード"
                    stcMasterInfo.strCodeNm = "種別コード"
                    stcMasterInfo.strNameNm = "種別名"
                    stcMasterInfo.strSubCodeNm = "コード"
                    stcMasterInfo.strSubNameNm = "値１"
                    ' The CODE master supplies its own column names, so the table-qualified
                    ' defaults are not used for it; only its table name is derived.
                    stcMasterInfo.strCodeColNm = "KIND_CD"
                    stcMasterInfo.strNameColNm = "KIND_NM"
                    stcMasterInfo.strSubCodeColNm = "CODE"
                    stcMasterInfo.strSubNameColNm = "VALUE1"

            End Select

            If stcMasterInfo.strMasterName <> "" Then
                intNo = intMasterNo
                ' Example: an enum value of 7 formats as "007", giving table BMT007; with kind
                ' code "USER" the code column defaults to BMT007.USER_CD.
                If stcMasterInfo.strTableNm = "" Then stcMasterInfo.strTableNm = "BMT" & intNo.ToString("000")
                If stcMasterInfo.strCodeNm = "" Then stcMasterInfo.strCodeNm = stcMasterInfo.strMasterName & "コード"
                If stcMasterInfo.strNameNm = "" Then stcMasterInfo.strNameNm = stcMasterInfo.strMasterName & "名"
                If stcMasterInfo.strCodeColNm = "" Then stcMasterInfo.strCodeColNm = stcMasterInfo.strTableNm & "." & strKindCd & "_CD"
                If stcMasterInfo.strNameColNm = "" Then stcMasterInfo.strNameColNm = stcMasterInfo.strTableNm & "." & strKindCd & "_NM"
            End If

        Catch ex As Exception
            Throw
        Finally
            ' Returning from Finally means the caller also gets the partly filled structure when
            ' an exception is rethrown.
            G_fncGetMasterInfo = stcMasterInfo
        End Try

    End Function

    '********************************************************************************
    ' コードから名称取得処理
    ' 
    ' 戻り値 : 取得名称
    '********************************************************************************
    Public Function G_fncGetMasterName(ByRef intMasterNo As MASTER_NO, ByRef strCode As String) As String

        Dim sbSql As StringBuilder = Nothing            ' SQL文
        Dim drData As DbDataReader = Nothing            ' Reader
        Dim stcMasterInfo As MasterInfo = Nothing       ' マスタ情報

        Try
            G_fncGetMasterName = ""

            sbSql = New StringBuilder

            If Len(strCode) <> 0 Then

                stcMasterInfo = G_fncGetMasterInfo(intMasterNo)

                ' SQL文生成
                sbSql.Append("SELECT ")
                sbSql.Append(stcMasterInfo.strCodeColNm & " AS CODE, ")
                sbSql.Append(stcMasterInfo.strNameColNm & " AS NAME ")
                sbSql.Append("FROM ")
                sbSql.Append(stcMasterInfo.strTableNm & " ")
                sbSql.Append("WHERE ")
                sbSql.Append(stcMasterInfo.strCodeColNm & " = " & UtilString.ToSql(strCode) & " ")
                If stcMasterInfo.blnDelFlg = True Then
                    sbSql.Append("AND ")
                    sbSql.Append("DEL_FLG = 0 ")
                End If

                ' SQL発行
                drData = G_objDbClient.ExecuteReader(sbSql.ToString())
                Using drData
                    If drData.Read() Then
                        G_fncGetMasterName = drData("NAME") & ""
                    Else
                        G_fncGetMasterName = ""
                    End If
                End Using

            End If
            Exit Function

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' システムコンフィグ取得処理
    ' 
    ' 戻り値 : 取得名称
    '********************************************************************************
    Public Function G_fncGetSystemConfig(ByRef strKindCd As String, Optional ByRef strCode As String = "*", Optional ByRef bytValueNo As Byte = 1) As String

        Dim sbSql As StringBuilder = Nothing            ' SQL文
        Dim drData As DbDataReader = Nothing            ' Reader

        Try
            G_fncGetSystemConfig = ""

            ' SQL文生成
            sbSql = New StringBuilder
            sbSql.Append(" SELECT VALUE").Append(bytValueNo.ToString()).Append(" AS VALUE_ ")
            sbSql.Append("   FROM SAT001 ")
            sbSql.Append("  WHERE KIND_CD = ").Append(UtilString.ToSql(strKindCd))
            sbSql.Append("    AND CODE    = ").Append(UtilString.ToSql(strCode))

            ' SQL発行
            drData = G_objDbClient.ExecuteReader(sbSql.ToString())
            Using drData
                If drData.Read() Then
                    G_fncGetSystemConfig = drData("VALUE_") & ""
                End If
            End Using

        Catch ex As Exception
            ' Reset before rethrowing; the caller receives the exception, not the empty string.
            G_fncGetSystemConfig = ""
            Throw
        End Try

    End Function

    '********************************************************************************
    ' システムコンフィグセット処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncSetSystemConfig(ByRef strKindCd As String, _
                                         ByRef strKindNm As String, _
                                         ByRef strCode As String, _
                                         ByRef strValue1 As String, _
                                         Optional ByRef strValue2 As String = "", _
                                         Optional ByRef strValue3 As String = "", _
                                         Optional ByRef strValue4 As String = "", _
                                         Optional ByRef strValue5 As String = "", _
                                         Optional ByRef strValue6 As String = "", _
                                         Optional ByRef strValue7 As String = "", _
                                         Optional ByRef strValue8 As String = "", _
                                         Optional ByRef strValue9 As String = "", _
                                         Optional ByRef strValue10 As String = "", _
                                         Optional ByRef lngOutOrder As Long = 0, _
                                         Optional ByRef strMemo As String = "") As Boolean

        Dim sbSql As StringBuilder = Nothing            ' SQL文

        Try
            G_fncSetSystemConfig = False

            ' SQL文生成
            sbSql = New StringBuilder

            ' Delete-then-insert means a duplicate key never arises, and it also works when no row
            ' exists yet.
            sbSql.Append(" DELETE FROM SAT001 ")
            sbSql.Append(" WHERE  [KIND_CD] = ").Append(UtilString.ToSql(strKindCd))
            sbSql.Append(" AND    [CODE]    = ").Append(UtilString.ToSql(strCode))

            ' SQL発行
            G_objDbClient.ExecuteNonQuery(sbSql.ToString())

            ' SQL文生成
            sbSql = New StringBuilder
            sbSql.Append(" INSERT INTO" & vbTab & "SAT001 ")
            sbSql.Append(" ( ")
            sbSql.Append("     [KIND_CD] ")
            sbSql.Append("    ,[CODE] ")
            sbSql.Append("    ,[KIND_NM] ")
            sbSql.Append("    ,[VALUE1] ")
            sbSql.Append("    ,[VALUE2] ")
            sbSql.Append("    ,[VALUE3] ")
            sbSql.Append("    ,[VALUE4] ")
            sbSql.Append("    ,[VALUE5] ")
            sbSql.Append("    ,[VALUE6] ")
            sbSql.Append("    ,[VALUE7] ")
            sbSql.Append("    ,[VALUE8] ")
            sbSql.Append("    ,[VALUE9] ")
            sbSql.Append("    ,[VALUE10] ")
            sbSql.Append("    ,[OUT_ORDER] ")
            sbSql.Append("    ,[MEMO] ")
            sbSql.Append(" ) ")
            sbSql.Append(" VALUES ")
            sbSql.Append(" ( ")
            sbSql.Append("     ").Append(UtilString.ToSql(strKindCd))
            sbSql.Append("    ,").Append(UtilString.ToSql(strCode))
            sbSql.Append("    ,").Append(UtilString.ToSql(strKindNm))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue1))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue2))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue3))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue4))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue5))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue6))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue7))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue8))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue9))
            sbSql.Append("    ,").Append(UtilString.ToSql(strValue10))
            ' OUT_ORDER is numeric and written as a bare number; every text field goes through
            ' UtilString.ToSql.
            sbSql.Append("    ,").Append(lngOutOrder.ToString())
            sbSql.Append("    ,").Append(UtilString.ToSql(strMemo))
            sbSql.Append(" ) ")


            ' SQL発行
            G_objDbClient.ExecuteNonQuery(sbSql.ToString())

            G_fncSetSystemConfig = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' ユーザー情報取得処理
    ' 
    ' 戻り値 True:成功 False:失敗
    '********************************************************************************
    Public Function G_fncGetUserInfo(ByVal strUserCd As String) As Boolean

        Dim sbSql As StringBuilder = Nothing            ' SQL文
        Dim drData As DbDataReader = Nothing            ' Reader

        Try
            G_fncGetUserInfo = False

            sbSql = New StringBuilder

            G_stcUserInfo.Clear()

            G_stcUserInfo.strUserCd = strUserCd

            ' An empty code skips the query, leaving only the code in G_stcUserInfo.
            If strUserCd <> "" AndAlso strUserCd <> vbNullString Then
                ' SQL文生成
                sbSql.Append(" SELECT BMT001.USER_CD ")
                sbSql.Append("       ,BMT001.USER_NM ")
                sbSql.Append("       ,BMT001.USER_NM_KANA ")
                sbSql.Append("       ,BMT001.PSWD ")
                sbSql.Append("       ,BMT002.SECTION_CD ")
                sbSql.Append("       ,BMT002.SECTION_NM ")
                sbSql.Append("       ,BMT002.SECTION_NM_S ")
                sbSql.Append("   FROM BMT001 ")
                ' The outer join keeps the user row when the section is missing or deleted; the
                ' section fields then read as null and become "".
                sbSql.Append("         LEFT OUTER JOIN BMT002 ")
                sbSql.Append("             ON (BMT002.SECTION_CD    = BMT001.SECTION_CD ")
                sbSql.Append("             AND BMT002.DEL_FLG       = 0 ) ")
                sbSql.Append("  WHERE BMT001.USER_CD       = " & UtilString.ToSql(strUserCd))
                sbSql.Append("    AND BMT001.DEL_FLG       = 0 ")

                ' SQL発行
                drData = G_objDbClient.ExecuteReader(sbSql.ToString())
                Using drData
                    If drData.Read() Then
                        G_stcUserInfo.strUserNm = drData("USER_NM") & ""
                        G_stcUserInfo.strSectionCd = drData("SECTION_CD") & ""
                        G_stcUserInfo.strSectionNm = drData("SECTION_NM") & ""
                    End If
                End Using
            End If

            G_fncGetUserInfo = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' コンボ用データセット
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncSetCombo(ByRef bytKind As Byte, _
                                  ByRef icoCombo1 As ComboEx, _
                                  ByRef strKindCd1 As String, _
                                  Optional ByRef bytValNo1 As Byte = 1, _
                                  Optional ByRef blnBlank1 As Boolean = True, _
                                  Optional ByRef icoCombo2 As ComboEx = Nothing, _
                                  Optional ByRef strKindCd2 As String = "", _
                                  Optional ByRef bytValNo2 As Byte = 1, _
                                  Optional ByRef blnBlank2 As Boolean = True, _
                                  Optional ByRef icoCombo3 As ComboEx = Nothing, _
                                  Optional ByRef strKindCd3 As String = "", _
                                  Optional ByRef bytValNo3 As Byte = 1, _
                                  Optional ByRef blnBlank3 As Boolean = True, _
                                  Optional ByRef icoCombo4 As ComboEx = Nothing, _
                                  Optional ByRef strKindCd4 As String = "", _
                                  Optional ByRef bytValNo4 As Byte = 1, _
                                  Optional ByRef blnBlank4 As Boolean = True, _
                                  Optional ByRef icoCombo5 As ComboEx = Nothing, _
                                  Optional ByRef strKindCd5 As String = "", _
                                  Optional ByRef bytValNo5 As Byte = 1, _
                                  Optional ByRef blnBlank5 As Boolean = True, _
                                  Optional ByRef icoCombo6 As ComboEx = Nothing, _
                                  Optional ByRef strKindCd6 As String = "", _
                                  Optional ByRef bytValNo6 As Byte = 1, _
                                  Optional ByRef blnBlank6 As Boolean = True) As Boolean

        Dim sbSql As StringBuilder = Nothing            ' SQL文
        Dim drData As DbDataReader = Nothing            ' Reader

        Try
            G_fncSetCombo = False

            ' SQL文生成
            sbSql = New StringBuilder
            If Not icoCombo1 Is Nothing Then
                icoCombo1.Items.Clear()
            End If
            If Not icoCombo2 Is Nothing Then
                icoCombo2.Items.Clear()
            End If
            If Not icoCombo3 Is Nothing Then
                icoCombo3.Items.Clear()
            End If
            If Not icoCombo4 Is Nothing Then
                icoCombo4.Items.Clear()
            End If
            If Not icoCombo5 Is Nothing Then
                icoCombo5.Items.Clear()
            End If
            If Not icoCombo6 Is Nothing Then
                icoCombo6.Items.Clear()
            End If
            ' Blank items are added only after every combo has been cleared, so each blank is the
            ' first item of its list.
            If Not icoCombo1 Is Nothing AndAlso blnBlank1 = True Then
                icoCombo1.SetItem("", -1, "")
            End If
            If Not icoCombo2 Is Nothing AndAlso blnBlank2 = True Then
                icoCombo2.SetItem("", -1, "")
            End If
            If Not icoCombo3 Is Nothing AndAlso blnBlank3 = True Then
                icoCombo3.SetItem("", -1, "")
            End If
            If Not icoCombo4 Is Nothing AndAlso blnBlank4 = True Then
                icoCombo4.SetItem("", -1, "")
            End If
            If Not icoCombo5 Is Nothing AndAlso blnBlank5 = True Then
                icoCombo5.SetItem("", -1, "")
            End If
            If Not icoCombo6 Is Nothing AndAlso blnBlank6 = True Then
                icoCombo6.SetItem("", -1, "")
            End If

            sbSql.Append(" SELECT KIND_CD ")
            Select Case bytKind
                Case 1
                    sbSql.Append(" ,CODE   AS VALUE_ ")
                    ' VALUE0 repeats the code, so passing bytValNo 0 makes the combo display the
                    ' code itself instead of one of VALUE1 to VALUE10.
                    sbSql.Append(" ,CODE   AS VALUE0 ")
                Case 4
                    sbSql.Append(" ,FLG_ID AS VALUE_ ")
                    sbSql.Append(" ,FLG_ID AS VALUE0 ")
                Case 15
                    sbSql.Append(" ,CODE   AS VALUE_ ")
                    sbSql.Append(" ,CODE   AS VALUE0 ")
            End Select
            sbSql.Append(" ,VALUE1 ")
            sbSql.Append(" ,VALUE2 ")
            sbSql.Append(" ,VALUE3 ")
            sbSql.Append(" ,VALUE4 ")
            sbSql.Append(" ,VALUE5 ")
            sbSql.Append(" ,VALUE6 ")
            sbSql.Append(" ,VALUE7 ")
            sbSql.Append(" ,VALUE8 ")
            sbSql.Append(" ,VALUE9 ")
            sbSql.Append(" ,VALUE10 ")
            sbSql.Append(" ,MEMO ")
            Select Case bytKind
                Case 1
                    sbSql.Append(" FROM SAT001 ")
                Case 4
                    sbSql.Append(" FROM SAT004 ")
                Case 15
                    sbSql.Append(" FROM BMT015 ")
            End Select
            sbSql.Append(" WHERE KIND_CD IN ( ")
            ' The kind codes form one IN list so a single round trip serves all combos; empty kind
            ' codes for unused slots are left out.
            sbSql.Append(UtilString.ToSql(strKindCd1))
            If strKindCd2 <> "" Then
                sbSql.Append(",").Append(UtilString.ToSql(strKindCd2))
            End If
            If strKindCd3 <> "" Then
                sbSql.Append(",").Append(UtilString.ToSql(strKindCd3))
            End If
            If strKindCd4 <> "" Then
                sbSql.Append(",").Append(UtilString.ToSql(strKindCd4))
            End If
            If strKindCd5 <> "" Then
                sbSql.Append(",").Append(UtilString.ToSql(strKindCd5))
            End If
            If strKindCd6 <> "" Then
                sbSql.Append(",").Append(UtilString.ToSql(strKindCd6))
            End If
            sbSql.Append(" ) ")
            Select Case bytKind
                Case 1
                    sbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, CODE ")
                Case 4
                    sbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, FLG_ID ")
                Case 15
                    sbSql.Append(" AND   DEL_FLG = 0 ")
                    sbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, CODE ")
            End Select

            ' SQL発行
            drData = G_objDbClient.ExecuteReader(sbSql.ToString())
            Using drData
                Do While drData.Read()
                    ' Rows are routed by KIND_CD, so two combos given the same kind code both
                    ' receive the same items.
                    If Not icoCombo1 Is Nothing AndAlso drData("KIND_CD") & "" = strKindCd1 Then
                        ' Display text comes from column "VALUE" plus bytValNo; for kind 4 the
                        ' stored value is converted to an integer, otherwise kept as text. IIf
                        ' evaluates both branches, so ToInt runs on every row regardless of kind.
                        icoCombo1.SetItem(drData("VALUE" + bytValNo1.ToString()) & "", _
                                           IIf(bytKind = 4, UtilNumber.ToInt(drData("VALUE_") & ""), drData("VALUE_") & ""), _
                                           drData("MEMO") & "")
                    End If
                    If Not icoCombo2 Is Nothing AndAlso drData("KIND_CD") & "" = strKindCd2 Then
                        icoCombo2.SetItem(drData("VALUE" + bytValNo2.ToString()) & "", _
                                          IIf(bytKind = 4, UtilNumber.ToInt(drData("VALUE_") & ""), drData("VALUE_") & ""), _
                                          drData("MEMO") & "")
                    End If
                    If Not icoCombo3 Is Nothing AndAlso drData("KIND_CD") & "" = strKindCd3 Then
                        icoCombo3.SetItem(drData("VALUE" + bytValNo3.ToString()) & "", _
                                           IIf(bytKind = 4, UtilNumber.ToInt(drData("VALUE_") & ""), drData("VALUE_") & ""), _
                                           drData("MEMO") & "")
                    End If
                    If Not icoCombo4 Is Nothing AndAlso drData("KIND_CD") & "" = strKindCd4 Then
                        icoCombo4.SetItem(drData("VALUE" + bytValNo4.ToString()) & "", _
                                           IIf(bytKind = 4, UtilNumber.ToInt(drData("VALUE_") & ""), drData("VALUE_") & ""), _
                                           drData("MEMO") & "")
                    End If
                    If Not icoCombo5 Is Nothing AndAlso drData("KIND_CD") & "" = strKindCd5 Then
                        icoCombo5.SetItem(drData("VALUE" + bytValNo5.ToString()) & "", _
                                           IIf(bytKind = 4, UtilNumber.ToInt(drData("VALUE_") & ""), drData("VALUE_") & ""), _
                                           drData("MEMO") & "")
                    End If
                    If Not icoCombo6 Is Nothing AndAlso drData("KIND_CD") & "" = strKindCd6 Then
                        icoCombo6.SetItem(drData("VALUE" + bytValNo6.ToString()) & "", _
                                           IIf(bytKind = 4, UtilNumber.ToInt(drData("VALUE_") & ""), drData("VALUE_") & ""), _
                                           drData("MEMO") & "")
                    End If

                Loop
            End Using

            G_fncSetCombo = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' コンボ用データ取得
    ' 
    ' 戻り値 : コンボ用データ
    '********************************************************************************
    Public Function G_fncGetComboItem(ByRef bytKind As Byte, _
                                      ByRef strKindCd1 As String, _
                                      Optional ByRef bytValNo1 As Byte = 1, _
                                      Optional ByRef blnBlank1 As Boolean = True) As List(Of ComboItem)

        Dim lstCombo As List(Of ComboItem)
        Dim sbSql As StringBuilder = Nothing            ' SQL文
        Dim drData As DbDataReader = Nothing            ' Reader

        Try
            lstCombo = New List(Of ComboItem)
            ' SQL文生成
            sbSql = New StringBuilder
            lstCombo.Clear()
            If blnBlank1 = True Then
                ' The ComboItem arguments are ordered with the display text third, the memo fourth
                ' and the value last, matching the row items below.
                lstCombo.Add(New ComboItem(0, Nothing, "", "", -1))
            End If

            sbSql.Append(" SELECT KIND_CD ")
            Select Case bytKind
                Case 1
                    sbSql.Append(" ,CODE   AS VALUE_ ")
                    sbSql.Append(" ,CODE   AS VALUE0 ")
                Case 4
                    sbSql.Append(" ,FLG_ID AS VALUE_ ")
                    sbSql.Append(" ,FLG_ID AS VALUE0 ")
                Case 15
                    sbSql.Append(" ,CODE   AS VALUE_ ")
                    sbSql.Append(" ,CODE   AS VALUE0 ")
            End Select
            sbSql.Append(" ,VALUE1 ")
            sbSql.Append(" ,VALUE2 ")
            sbSql.Append(" ,VALUE3 ")
            sbSql.Append(" ,VALUE4 ")
            sbSql.Append(" ,VALUE5 ")
            sbSql.Append(" ,VALUE6 ")
            sbSql.Append(" ,VALUE7 ")
            sbSql.Append(" ,VALUE8 ")
            sbSql.Append(" ,VALUE9 ")
            sbSql.Append(" ,VALUE10 ")
            sbSql.Append(" ,MEMO ")
            Select Case bytKind
                Case 1
                    sbSql.Append(" FROM SAT001 ")
                Case 4
                    sbSql.Append(" FROM SAT004 ")
                Case 15
                    sbSql.Append(" FROM BMT015 ")
            End Select
            sbSql.Append(" WHERE KIND_CD = ").Append(UtilString.ToSql(strKindCd1))
            Select Case bytKind
                Case 1
                    sbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, CODE ")
                Case 4
                    sbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, FLG_ID ")
                Case 15
                    sbSql.Append(" AND   DEL_FLG = 0 ")
                    sbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, CODE ")
            End Select


            ' SQL発行
            drData = G_objDbClient.ExecuteReader(sbSql.ToString())
            Using drData
                Do While drData.Read()
                    ' The WHERE clause already filters by this kind code, so this test only
                    ' repeats the filter.
                    If drData("KIND_CD") & "" = strKindCd1 Then
                        lstCombo.Add(New ComboItem(0, Nothing, drData("VALUE" + bytValNo1.ToString()) & "", drData("MEMO") & "", _
                                                   IIf(bytKind = 4, UtilNumber.ToInt(drData("VALUE_") & ""), drData("VALUE_") & "")))
                    End If
                Loop
            End Using

            Return lstCombo

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' シートデータエクセル出力処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncElTabelleSaveXlsFile(ByRef eshSheet As SheetEx, _
                                              ByRef strFileName As String, _
                                              Optional ByRef blnHeaderOut As Boolean = True, _
                                              Optional ByRef intLeftColumn As Integer = -1, _
                                              Optional ByRef intRightColumn As Integer = -1, _
                                              Optional ByRef blnHiddenOut As Boolean = False) As Boolean

        Dim strFilePath As String = ""
        Dim eshOutput As SheetEx = New SheetEx
        Dim intCount As Integer
        Dim strSheetName As String = ""
        Dim strDefaultFilePath As String

        Try
            G_fncElTabelleSaveXlsFile = False

            ' システムコンフィグから出力パス取得
            strDefaultFilePath = G_fncGetSystemConfig(G_SYSTEM_FILE_OUT_PATH)
            ' SAVEダイアログへのパス設定
            Using dialogSaveFileDlg As New SaveFileDialog
                ' The suggested name appends the database server's current time. Example: "List"
                ' at 2024/05/10 13:45:07 gives "List_20240510134507.xls".
                dialogSaveFileDlg.FileName = strFileName & "_" & G_objDbClient.Sysdate().ToString("yyyyMMddHHmmss") & ".xls"
                If Directory.Exists(strDefaultFilePath) Then
                    dialogSaveFileDlg.InitialDirectory = strDefaultFilePath
                Else
                    ' When the stored folder is missing or no longer exists, the dialog opens in
                    ' the user's Personal (documents) folder.
                    dialogSaveFileDlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
                dialogSaveFileDlg.Filter = "Microsoft Office Excel ブック (*.xls)|*.xls|すべてのファイル (*.*)|*.*"
                dialogSaveFileDlg.Title = "Excelファイルの保存"
                dialogSaveFileDlg.RestoreDirectory = True

                'ダイアログを表示する
                If dialogSaveFileDlg.ShowDialog() = DialogResult.Cancel Then
                    ' Leaving here still runs Finally, which disposes the copy and resets the
                    ' cursor even though the wait cursor was never set.
                    Exit Function
                End If

                strFilePath = dialogSaveFileDlg.FileName
            End Using

            ' カーソルを砂時計にする
            If Not eshSheet.FindForm() Is Nothing Then
                eshSheet.FindForm().Cursor = Cursors.WaitCursor
            End If

            eshOutput.MaxRows = eshSheet.MaxRows
            eshOutput.MaxColumns = eshSheet.MaxColumns
            ' Working on a copy keeps the on-screen sheet unchanged by the row insert and column
            ' removals below.
            eshOutput.Copy(eshSheet, New Range("*:*"), New Position("A1"), DataTransferMode.All)
            If blnHeaderOut = True Then
                ' The source sheet's sort string is cleared, which affects the visible sheet as
                ' well as the copy.
                eshSheet.ClearSortString()
                ' The header row is inserted at the top of the copy and filled with the source
                ' column-header captions in the group colours.
                eshOutput.InsertRow(0, False)
                eshOutput.Rows(0).Editor = New TextEditor
                eshOutput.Rows(0).AlignHorizontal = AlignHorizontal.Center
                eshOutput.Rows(0).Font = eshSheet.ColumnHeaders.Font
                For intCount = 0 To eshSheet.ColumnHeaders.MaxColumns - 1
                    eshOutput(intCount, 0).Text = eshSheet.ColumnHeaders(intCount, 0).Caption
                    eshOutput(intCount, 0).BackColor = G_stcUserInfo.objGroupColor
                    eshOutput(intCount, 0).ForeColor = G_stcUserInfo.objGroupFColor
                Next
            End If

            ' The right edge is trimmed before the left so intRightColumn still refers to original
            ' column indexes. Example: 10 columns with left 2 and right 6 first removes columns 7
            ' to 9 (10 - 6 - 1 = 3), then columns 0 and 1, leaving the original columns 2 to 6.
            If intRightColumn > 0 AndAlso intRightColumn < eshOutput.MaxColumns - 1 Then
                eshOutput.RemoveColumn(intRightColumn + 1, eshOutput.MaxColumns - intRightColumn - 1, False)
            End If
            ' Values of 0 or -1 disable each trim, so the default exports every column.
            If intLeftColumn > 0 AndAlso intLeftColumn <= eshOutput.MaxColumns - 1 Then
                eshOutput.RemoveColumn(0, intLeftColumn, False)
            End If
            If Not blnHiddenOut Then
                ' Walking from the last column backwards keeps the indexes of unvisited columns
                ' stable while hidden ones are removed.
                For intCount = eshOutput.MaxColumns - 1 To 0 Step -1
                    If eshOutput.Columns(intCount).Hidden = True Then
                        eshOutput.RemoveColumn(intCount, 1, False)
                    End If
                Next
            End If
            eshOutput.SetBorder(New Range(0, 0, eshOutput.MaxColumns - 1, eshOutput.MaxRows - 1), New BorderLine(G_stcUserInfo.objSheetLineColor, BorderLineStyle.Thin), Borders.AllInside)
            For intCount = 0 To strFileName.Length - 1
                ' Characters found in the list of ASCII and full-width symbols and spaces are
                ' dropped, so the sheet name keeps only letters, digits and other characters.
                ' Example: "Work-List 2024" becomes "WorkList2024".
                If Not InStr("=><+-*/%^!_|~?:(),""{};[] ＝＞＜＋－＊／％＾！＿｜￣？：（），""｛｝；［］　", strFileName.Substring(intCount, 1)) <> 0 Then
                    strSheetName = strSheetName & strFileName.Substring(intCount, 1)
                End If
            Next
            If strSheetName = "" Then
                ' A file name made only of symbols falls back to "SolveRix" as the sheet name.
                strSheetName = "SolveRix"
            End If
            eshOutput.Name = strSheetName
            eshOutput.SaveXlsFile(strFilePath)
            If System.IO.File.Exists(strFilePath) Then
                ' Process.Start with a file path opens it through the shell's file association.
                System.Diagnostics.Process.Start(strFilePath)
            Else
                Call G_fncMsgBox("Excel出力に失敗しました。" & strFilePath & "が存在しません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
            ' The folder is saved only after the export, in its own transaction; a failure here
            ' rolls back and rethrows even though the file was already written.
            G_objDbClient.BeginTransaction()
            Try

                ' The directory is cut to 100 by UtilString.LeftB before storing in VALUE1 of the
                ' setting row whose code is "*".
                Call G_fncSetSystemConfig(G_SYSTEM_FILE_OUT_PATH, "ファイル出力パス", "*", UtilString.LeftB(Path.GetDirectoryName(strFilePath), 100))

                G_objDbClient.Commit()

            Catch ex As Exception
                G_objDbClient.Rollback()
                Throw
            End Try
            G_fncElTabelleSaveXlsFile = True
            Exit Function

        Catch ex As Exception
            Throw
        Finally
            ' Disposing the copy and restoring the cursor in Finally covers cancel, success and
            ' exceptions alike.
            eshOutput.Dispose()
            If Not eshSheet.FindForm() Is Nothing Then
                eshSheet.FindForm().Cursor = Cursors.Default
            End If
        End Try

    End Function

    '********************************************************************************
    ' ファイルパス取得処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncGetFilePath(ByRef strFileName As String, ByRef strFilePath As String) As Boolean

        Dim strDefaultFilePath As String = ""

        Try
            G_fncGetFilePath = False

            ' システムコンフィグから出力パス取得
            strDefaultFilePath = G_fncGetSystemConfig(G_SYSTEM_FILE_OUT_PATH)

            ' SAVEダイアログへのパス設定
            Using dialogSaveFileDlg As New SaveFileDialog
                dialogSaveFileDlg.FileName = strFileName & "_" & G_objDbClient.Sysdate().ToString("yyyyMMddHHmmss") & ".xls"
                If Directory.Exists(strDefaultFilePath) Then
                    dialogSaveFileDlg.InitialDirectory = strDefaultFilePath
                Else
                    dialogSaveFileDlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
                dialogSaveFileDlg.Filter = "Microsoft Office Excel ブック (*.xls)|*.xls|すべてのファイル (*.*)|*.*"
                dialogSaveFileDlg.Title = "Excelファイルの保存"
                dialogSaveFileDlg.RestoreDirectory = True

                'ダイアログを表示する
                If dialogSaveFileDlg.ShowDialog() = DialogResult.Cancel Then
                    Exit Function
                End If
                strFilePath = dialogSaveFileDlg.FileName
            End Using
            G_objDbClient.BeginTransaction()
            Try

                Call G_fncSetSystemConfig(G_SYSTEM_FILE_OUT_PATH, "ファイル出力パス", "*", _
                                          UtilString.LeftB(Path.GetDirectoryName(strFilePath), 100))

                G_objDbClient.Commit()

            Catch ex As Exception

                G_objDbClient.Rollback()
                Throw
            End Try
            G_fncGetFilePath = True
            Exit Function

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' SQL発行結果をシートにセットします。
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncSqlToSheet(ByRef strSql As String, ByRef eshSheet As Sheet, _
                                    Optional ByRef blnMsgOut As Boolean = True, _
                                    Optional ByRef intRowHeight As Integer = -1, _
                                    Optional ByRef intMaxCnt As Integer = -1) As Boolean

        Dim eshDataSheet As DataSet = New DataSet               ' データセット
        Dim blnDrawState As Boolean

        Try
            G_fncSqlToSheet = False

            blnDrawState = eshSheet.Redraw
            ' The data source is dropped first so the sheet is empty while the query runs and
            ' stays empty if the row limit is exceeded.
            eshSheet.DataSource = Nothing

            ' The adapter is late bound as Object, so Fill is resolved at run time; the result
            ' table is always named "List".
            Using dabSheetDataAdapter As Object = G_objDbClient.DataAdapter(strSql)
                dabSheetDataAdapter.Fill(eshDataSheet, "List")
            End Using

            If intMaxCnt > 0 AndAlso eshDataSheet.Tables("List").Rows.Count > intMaxCnt Then
                ' Redraw is turned on for the message so the sheet paints behind the dialog, then
                ' restored to the caller's setting.
                eshSheet.Redraw = True
                ' Example: with intMaxCnt 5000 the message reads "5,000" using the thousands
                ' format.
                Call G_fncMsgBox("該当データが" & intMaxCnt.ToString("#,##0") & "件を超えています。再度絞込み条件を追加してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                eshSheet.Redraw = blnDrawState
            Else
                eshSheet.DataSource = eshDataSheet.Tables("List")

                ' Borders and row heights are applied only when there is at least one row, so the
                ' range passed to SetBorder is never negative.
                If eshSheet.MaxRows > 0 Then
                    eshSheet.SetBorder(New Range(0, 0, eshSheet.MaxColumns - 1, eshSheet.MaxRows - 1), New BorderLine(G_stcUserInfo.objSheetLineColor, BorderLineStyle.Thin), Borders.AllInside)
                    If intRowHeight > 0 Then eshSheet.Rows.SetAllRowsHeight(intRowHeight)
                End If

                If blnMsgOut AndAlso eshSheet.MaxRows = 0 Then
                    eshSheet.Redraw = True
                    Call G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, My.Application.Info.Title)
                    eshSheet.Redraw = blnDrawState
                End If
            End If
            G_fncSqlToSheet = True

        Catch ex As Exception
            Throw
        Finally
            eshDataSheet.Dispose()
        End Try

    End Function


    '********************************************************************************
    ' Excel出力処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncExcelOutput(ByRef eshList As SheetEx, _
                                     ByRef strTitle As String) As Boolean

        Dim strMessage As String
        Dim intIcon As Integer
        Dim strCaption As String

        Try
            G_fncExcelOutput = False

            If eshList.MaxRows = 0 Then
                strMessage = "該当データが存在しません。"
                intIcon = MsgBoxStyle.Information
                strCaption = My.Application.Info.Title
                Call G_fncMsgBox(strMessage, intIcon, strCaption)
            Else
                Call G_fncElTabelleSaveXlsFile(eshList, strTitle, True)
            End If

            G_fncExcelOutput = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' カウントセット処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncSetCount(ByRef lblCount As LabelEx, _
                                  ByRef eshList As SheetEx) As Boolean

        Try
            G_fncSetCount = False

            lblCount.Text = "対象件数 " & eshList.MaxRows.ToString("#,##0") & "件"

            G_fncSetCount = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 締日算出処理
    ' 
    ' 戻り値 : 締日
    '********************************************************************************
    Public Function G_fncGetSettleDt(ByRef datArgs As Date, _
                                     ByRef bytKindId As Byte) As Date

        Dim intYear As Integer              ' 年
        Dim intMonth As Integer             ' 月
        Dim intDay As Integer               ' 日
        Dim sbSql As StringBuilder = Nothing            ' SQL文
        Dim drData As DbDataReader = Nothing            ' Reader
        Dim strDt As String

        Try

            sbSql = New StringBuilder
            Select Case bytKindId
                ' Calendar defaults used when BMT011 has no row: 1 is January 1, 2 December 31, 3
                ' the first of the month, and any other kind the last day of the month.
                Case 1
                    G_fncGetSettleDt = CDate(datArgs.Year.ToString("0000") & "/01/01")
                Case 2
                    G_fncGetSettleDt = CDate(datArgs.Year.ToString("0000") & "/12/31")
                Case 3
                    G_fncGetSettleDt = CDate(datArgs.Year.ToString("0000") & "/" & datArgs.Month.ToString("00") & "/01")
                Case Else
                    G_fncGetSettleDt = CDate(datArgs.Year.ToString("0000") & "/" & datArgs.Month.ToString("00") & "/01")
                    G_fncGetSettleDt = G_fncGetSettleDt.AddMonths(1).AddDays(-1)
            End Select

            ' SQL文生成
            sbSql.Append(" SELECT IIF(ISNULL(SETTLE_M), 0, SETTLE_M) AS SETTLE_M ")
            sbSql.Append("       ,IIF(ISNULL(SETTLE_D), 0, SETTLE_D) AS SETTLE_D ")
            sbSql.Append(" FROM   BMT011 ")
            sbSql.Append(" WHERE  COMPANY_CD = ").Append(UtilString.ToSql("*"))

            ' SQL発行
            drData = G_objDbClient.ExecuteReader(sbSql.ToString())
            Using drData

                strDt = ""

                If drData.Read() Then

                    If UtilNumber.ToByte(drData("SETTLE_M")) >= 1 And UtilNumber.ToByte(drData("SETTLE_M")) <= 12 Then
                        intMonth = UtilNumber.ToByte(drData("SETTLE_M") & "")
                    Else
                        intMonth = 12
                    End If

                    ' Days of 28 or more become 31, meaning month end; an invalid date from this
                    ' (or from a stored 0) falls back to the real last day of the month below.
                    If UtilNumber.ToByte(drData("SETTLE_D")) < 28 Then
                        intDay = UtilNumber.ToByte(drData("SETTLE_D") & "")
                    Else
                        intDay = 31
                    End If

                    ' Kinds up to 2 build the yearly date. Example: closing month 3, day 31,
                    ' datArgs 2024/05/10: 2024/03/31 is before the argument, so it moves to
                    ' 2025/03/31 for kind 2; kind 1 adds a day and subtracts a year, giving
                    ' 2024/04/01.
                    If bytKindId <= 2 Then
                        strDt = datArgs.Year.ToString("0000") & "/" & _
                                intMonth.ToString("00") & "/" & intDay.ToString("00")
                        If Not IsDate(strDt) Then
                            strDt = UtilDate.ToDate(datArgs.Year.ToString("0000") & _
                                     "/" & intMonth.ToString("00") & "/01").AddMonths(1).AddDays(-1)
                        End If
                        If datArgs.Date > UtilDate.ToDate(strDt) Then
                            strDt = UtilDate.ToDate(strDt).AddYears(1)
                        End If
                        If bytKindId = 1 Then
                            strDt = UtilDate.ToDate(strDt).AddDays(1).AddYears(-1)
                        End If
                    Else
                        ' Monthly kinds use the argument's month. Example: closing day 20, datArgs
                        ' 2024/05/25: 2024/05/20 is past, so it becomes 2024/06/20; kind 3 adds a
                        ' day and goes back a month, giving 2024/05/21.
                        strDt = datArgs.Year.ToString("0000") & "/" & datArgs.Month.ToString("00") & "/" & intDay.ToString("00")
                        If Not IsDate(strDt) Then
                            strDt = UtilDate.ToDate(datArgs.Year.ToString("0000") & "/" & datArgs.Month.ToString("00") & "/01").AddMonths(1).AddDays(-1)
                        End If
                        If datArgs.Date > UtilDate.ToDate(strDt) Then
                            strDt = UtilDate.ToDate(strDt).AddMonths(1)
                        End If
                        If bytKindId = 3 Then
                            strDt = UtilDate.ToDate(strDt).AddDays(1).AddMonths(-1)
                        End If
                    End If

                End If

                ' strDt stays "" when no BMT011 row exists, so the calendar default from the first
                ' Select is returned.
                If strDt <> "" Then
                    G_fncGetSettleDt = UtilDate.ToDate(strDt)
                End If

            End Using

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 年度基準年算出処理
    ' 
    ' 戻り値 : 年度(bytKindId = 0) または 四半期
    '********************************************************************************
    Public Function G_fncGetSettleYear(ByRef datArgs As Date, _
                                       ByRef bytKindId As Byte) As Integer

        Dim datWork As Date
        Dim intQuarter As Integer
        Dim intSettleDay As Integer
        Dim intSettleYear As Integer
        Dim intReturn As Integer
        Dim stcCompanyMaster As CompanyMaster
        Dim strSettleM As String
        Dim strSettleD As String
        Dim strYear As String
        Dim strSettleYear As String

        Try

            strYear = datArgs.ToString("yyyy")
            datWork = UtilDate.ToDate(strYear & "/03/31")

            stcCompanyMaster = New CompanyMaster()
            strSettleM = stcCompanyMaster.strSettleM
            strSettleD = stcCompanyMaster.strSettleD

            strSettleYear = G_fncGetSystemConfig("SETTLE_YEAR")

            If UtilNumber.ToInt(strSettleM) >= 1 AndAlso UtilNumber.ToInt(strSettleM) <= 12 _
            AndAlso UtilNumber.ToInt(strSettleD) >= 1 AndAlso UtilNumber.ToInt(strSettleD) <= 31 Then
                ' Closing days of 28 or more mean the last day of the closing month.
                If UtilNumber.ToInt(strSettleD) >= 28 Then
                    datWork = DateAdd("d", -1, DateAdd("m", 1, UtilDate.ToDate(strYear & "/" & strSettleM & "/01")))
                Else
                    datWork = UtilDate.ToDate(strYear & "/" & strSettleM & "/" & strSettleD)
                End If
            End If

            ' After the closing date the period runs from the day after it. Example with March 31
            ' and "0": datArgs 2024/05/10 gives year 2024, with the period starting 2024/04/01.
            If datArgs > datWork Then
                If strSettleYear = "0" Then
                    intSettleYear = UtilNumber.ToInt(strYear)
                Else
                    intSettleYear = UtilNumber.ToInt(DateAdd("yyyy", 1, datArgs).ToString("yyyy"))
                End If
            Else
                ' A closing date at the end of December makes the period match the calendar year,
                ' so the year is datArgs's own year in both labelling modes.
                If datWork.ToString("MM") = "12" AndAlso UtilNumber.ToInt(datWork.ToString("dd")) >= 28 Then
                    intSettleYear = UtilNumber.ToInt(strYear)
                    datWork = DateAdd("yyyy", -1, datWork)
                Else
                    ' Example with March 31 and "0": datArgs 2024/02/10 falls in the period that
                    ' began 2023/04/01, so the year is 2023; datWork is moved back one year to
                    ' that period's closing date.
                    If strSettleYear = "0" Then
                        intSettleYear = UtilNumber.ToInt(DateAdd("yyyy", -1, datArgs).ToString("yyyy"))
                    Else
                        intSettleYear = UtilNumber.ToInt(strYear)
                    End If
                    datWork = DateAdd("yyyy", -1, datWork)
                End If
            End If


            ' Quarters start at the day after datWork in three-month steps. Example: period from
            ' 2023/04/01, so 2024/01/01 starts quarter 4 and 2024/02/10 returns 4.
            If datArgs >= DateAdd("m", 9, DateAdd("d", 1, datWork)) Then
                intQuarter = 4
            ElseIf datArgs >= DateAdd("m", 6, DateAdd("d", 1, datWork)) Then
                intQuarter = 3
            ElseIf datArgs >= DateAdd("m", 3, DateAdd("d", 1, datWork)) Then
                intQuarter = 2
            Else
                intQuarter = 1
            End If

            If bytKindId = 0 Then
                intReturn = intSettleYear
            Else
                intReturn = intQuarter
            End If

            Return intReturn

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' ステータスバーのラベルセット処理
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncSetStatusLabel(Optional ByRef strLabelText As String = "") As Boolean
        Try
            frmREG500.ToolStripStatusLabel.Text = strLabelText
        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' メッセージボックスの拡張
    '
    ' 戻り値 :ボタン押下後のダイアログボックスの情報
    '    MsgBoxResult.Ok     //OK
    '    MsgBoxResult.Cancel //キャンセル
    '********************************************************************************
    Public Function G_fncMsgBox(ByRef strPrompt As String, _
                                ByRef intButtons As Integer, _
                                ByRef strTitle As String) As MsgBoxResult
        Try

            G_fncMsgBox = MsgBox(strPrompt, intButtons, strTitle)

            If intButtons = MsgBoxStyle.Exclamation Then
                ' ステータスバーにMSG保持
                Call G_fncSetStatusLabel(strPrompt.Replace(vbCr, "").Replace(vbLf, "").Replace(vbCrLf, ""))
            Else
                Call G_fncSetStatusLabel("")
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' カレンダーマスタ自動採番
    ' 
    ' 戻り値 : True = 正常:False = 異常
    '********************************************************************************
    Public Function G_fncCreateCalendar() As Boolean

        Dim sbSql As StringBuilder = Nothing                ' SQL文
        Dim dtmStart As Date                                ' 開始年月
        Dim dtmEnd As Date                                  ' 終了年月

        Try
            G_fncCreateCalendar = False

            ' 一件もデータが登録されていない場合、カレンダーマスタを自動採番
            If UtilNumber.ToInt(G_objDbClient.ExecuteScalar(" SELECT COUNT(HOLIDAY) AS CNT FROM BMT012 ")) = 0 Then

                dtmStart = UtilDate.ToDate(G_objDbClient.Sysdate().Year.ToString("0000") & "/" & G_objDbClient.Sysdate().Month.ToString("00") & "/01")
                ' Example: server date 2024/05/17 gives a start of 2024/05/01 and an end of
                ' 2034/04/30; the start is then moved back to 2024/04/01.
                dtmEnd = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Year, 10, dtmStart))
                G_objDbClient.BeginTransaction()
                Try
                    '開始日の前月分に減らしておく。
                    dtmStart = DateAdd(DateInterval.Month, -1, dtmStart)
                    ' Comparing the Date parts keeps the loop inclusive of the end day.
                    Do While dtmStart.Date <= dtmEnd.Date

                        sbSql = New StringBuilder

                        sbSql.Append(" INSERT INTO" & vbTab & "BMT012 ")
                        sbSql.Append(" ( ")
                        sbSql.Append("     [HOLIDAY] ")
                        sbSql.Append("    ,[UPDT_DT] ")
                        sbSql.Append("    ,[UPDT_USER] ")
                        sbSql.Append("    ,[ISRT_DT] ")
                        sbSql.Append("    ,[ISRT_USER] ")
                        sbSql.Append("    ,[KIND_ID] ")
                        sbSql.Append("    ,[MEMO] ")
                        sbSql.Append(" ) ")
                        sbSql.Append(" VALUES ")
                        sbSql.Append(" ( ")
                        sbSql.Append("     ").Append(UtilDate.ToSql(dtmStart, SqlDateMember.Date))
                        sbSql.Append("    ,NOW() ")
                        sbSql.Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                        sbSql.Append("    ,NOW() ")
                        sbSql.Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                        If dtmStart.DayOfWeek = DayOfWeek.Sunday Then
                            sbSql.Append("    ,1 ")
                        Else
                            sbSql.Append("    ,0 ")
                        End If
                        sbSql.Append("    ,NULL ")
                        sbSql.Append(" ) ")

                        ' SQL発行
                        G_objDbClient.ExecuteNonQuery(sbSql.ToString())

                        dtmStart = DateAdd(DateInterval.Day, 1, dtmStart)
                    Loop
                    G_objDbClient.Commit()
                Catch ex As Exception
                    G_objDbClient.Rollback()
                    Throw
                End Try

            End If

            G_fncCreateCalendar = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 時間(Ex. 13:00)を分数に変換
    '
    ' 戻り値 : 分数
    '********************************************************************************
    Public Function G_fncTimeToMinute(ByRef strTime As String) As Integer

        Dim intMinute As Integer = 0                    ' 分
        Dim astrWork() As String
        Try

            If strTime <> "" Then
                astrWork = strTime.Split(":"c)
                If astrWork.Length = 2 AndAlso UtilNumber.IsInt(astrWork(0)) AndAlso UtilNumber.IsInt(astrWork(1)) Then
                    intMinute = UtilNumber.ToInt(astrWork(0)) * 60 + UtilNumber.ToInt(astrWork(1))
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
        Return intMinute

    End Function

    '********************************************************************************
    ' 分数を時間(Ex. 13:00)に変換
    '
    ' 戻り値 : 時間を文字列で返す
    '********************************************************************************
    Public Function G_fncMinuteToTime(ByRef intMinute As Integer) As String

        Try
            G_fncMinuteToTime = ""

            If intMinute >= 0 Then
                ' The / operator divides as floating point, so Fix is needed to drop the fraction
                ' before formatting the hours.
                G_fncMinuteToTime = Fix((intMinute / 60)).ToString() & ":" & (intMinute Mod 60).ToString("00")
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 勤怠データ取得SQL
    ' 
    ' 戻り値 : 取得Sql
    '********************************************************************************
    Public Function G_fncGetAtSheetSql(ByRef datFrom As Date, _
                                       ByRef datTo As Date, _
                                       ByRef strUserCd As String) As String
        Try
            G_fncGetAtSheetSql = ""

            Dim sbSql As New StringBuilder

            sbSql.Append(" SELECT BDT501.* ")
            sbSql.Append("       ,BMT015.VALUE1 AS WORK_KIND_NM ")
            sbSql.Append(" FROM   BDT501 ")
            sbSql.Append("         LEFT OUTER JOIN BMT015 ")
            sbSql.Append("             ON (BMT015.KIND_CD = 'BDT501.WORK_KIND_CD' ")
            sbSql.Append("             AND BMT015.CODE    = BDT501.WORK_KIND_CD) ")
            sbSql.Append(" WHERE  BDT501.WORK_DT >= ").Append(UtilDate.ToSql(datFrom))
            ' The upper bound is formatted with SqlDateMember.All and the lower bound with
            ' UtilDate.ToSql's default member, so the two bounds may render differently.
            sbSql.Append(" AND    BDT501.WORK_DT <= ").Append(UtilDate.ToSql(datTo, SqlDateMember.All))
            sbSql.Append(" AND    BDT501.USER_CD  = ").Append(UtilString.ToSql(strUserCd))
            sbSql.Append(" ORDER BY ")
            sbSql.Append("        BDT501.WORK_DT ")

            Return sbSql.ToString

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 勤怠データ取得SQL
    ' 
    ' 戻り値 : 取得Sql
    '********************************************************************************
    Public Function G_fncGetAtSheetSumSql(ByRef datFrom As Date, _
                                          ByRef datTo As Date, _
                                          ByRef strUserCd As String) As String
        Try
            G_fncGetAtSheetSumSql = ""

            Dim sbSql As New StringBuilder

            sbSql.Append(" SELECT SUM(BDT501.BREAK_TIME)    AS BREAK_TIME ")
            sbSql.Append("       ,SUM(BDT501.WORK_TIME)     AS WORK_TIME ")
            sbSql.Append("       ,SUM(BDT501.RESERVE_TIME1) AS RESERVE_TIME1 ")
            sbSql.Append("       ,SUM(BDT501.RESERVE_TIME2) AS RESERVE_TIME2 ")
            sbSql.Append(" FROM   BDT501 ")
            sbSql.Append(" WHERE  BDT501.WORK_DT >= ").Append(UtilDate.ToSql(datFrom))
            sbSql.Append(" AND    BDT501.WORK_DT <= ").Append(UtilDate.ToSql(datTo, SqlDateMember.All))
            sbSql.Append(" AND    BDT501.USER_CD  = ").Append(UtilString.ToSql(strUserCd))


            Return sbSql.ToString

        Catch ex As Exception
            Throw
        End Try

    End Function

    '********************************************************************************
    ' 勤怠作業データ取得SQL
    ' 
    ' 戻り値 : 取得Sql
    '********************************************************************************
    Public Function G_fncGetAtSheetWorkKindSql(ByRef datFrom As Date, _
                                               ByRef datTo As Date, _
                                               ByRef strUserCd As String) As String
        Try
            G_fncGetAtSheetWorkKindSql = ""

            Dim sbSql As New StringBuilder

            sbSql.Append(" SELECT BMT015.VALUE1 AS WORK_KIND_NM ")
            sbSql.Append("       ,SAT001.VALUE1 AS TITLE_ROW ")
            sbSql.Append("       ,SAT001.VALUE2 AS TITLE_COL ")
            sbSql.Append("       ,SAT001.VALUE3 AS COUNT_ROW ")
            sbSql.Append("       ,SAT001.VALUE4 AS COUNT_COL ")
            sbSql.Append("       ,BDT501.CNT    AS CNT ")
            ' The first join is parenthesised so the second join can be chained onto it, as
            ' multi-join queries in this SQL dialect require.
            sbSql.Append(" FROM  (BMT015 ")
            sbSql.Append("         INNER JOIN SAT001 ")
            sbSql.Append("             ON (BMT015.CODE    = SAT001.CODE ")
            sbSql.Append("             AND SAT001.KIND_CD = 'AT_SHT.WORK_KIND_CD')) ")
            ' Counting in a grouped subquery before the outer join keeps one row per work kind
            ' instead of one per attendance record.
            sbSql.Append("         LEFT OUTER JOIN ( SELECT BDT501.WORK_KIND_CD        AS WORK_KIND_CD ")
            sbSql.Append("                                 ,COUNT(BDT501.WORK_KIND_CD) AS CNT ")
            sbSql.Append("                           FROM   BDT501 ")
            sbSql.Append("                           WHERE  BDT501.WORK_DT >= ").Append(UtilDate.ToSql(datFrom))
            sbSql.Append("                           AND    BDT501.WORK_DT <= ").Append(UtilDate.ToSql(datTo, SqlDateMember.All))
            sbSql.Append("                           AND    BDT501.USER_CD  = ").Append(UtilString.ToSql(strUserCd))
            sbSql.Append("                           GROUP BY ")
            sbSql.Append("                                  BDT501.WORK_KIND_CD ) BDT501 ")
            sbSql.Append("             ON (BDT501.WORK_KIND_CD = BMT015.CODE) ")
            sbSql.Append(" WHERE  BMT015.KIND_CD = 'BDT501.WORK_KIND_CD' ")
            sbSql.Append(" ORDER BY ")
            sbSql.Append("        BMT015.OUT_ORDER ")
            sbSql.Append("       ,BMT015.CODE ")


            Return sbSql.ToString

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Builds the query for one user's BDT502 rows in the date range, ordered by WORK_DT and then
    ''' DETAIL_NO so the detail lines of each day stay together and in sequence.
    ''' </summary>
    Public Function G_fncGetWkSheetSql(ByRef datFrom As Date, _
                                       ByRef datTo As Date, _
                                       ByRef strUserCd As String) As String
        Try
            G_fncGetWkSheetSql = ""

            Dim sbSql As New StringBuilder

            sbSql.Append(" SELECT BDT502.* ")
            sbSql.Append(" FROM   BDT502 ")
            sbSql.Append(" WHERE  BDT502.WORK_DT >= ").Append(UtilDate.ToSql(datFrom))
            sbSql.Append(" AND    BDT502.WORK_DT <= ").Append(UtilDate.ToSql(datTo, SqlDateMember.All))
            sbSql.Append(" AND    BDT502.USER_CD  = ").Append(UtilString.ToSql(strUserCd))
            sbSql.Append(" ORDER BY ")
            sbSql.Append("        BDT502.WORK_DT ")
            sbSql.Append("       ,BDT502.DETAIL_NO ")

            Return sbSql.ToString

        Catch ex As Exception
            Throw
        End Try

    End Function

End Module
