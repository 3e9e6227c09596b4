' Modal print dialog that lists the installed printers and previews or prints a report built by
' the calling form. A caller invokes F_fncShow with a title, slip numbers and mode bytes. These
' are stored in P_stcNoStructure, and the form then opens modally over that caller. Clicking print
' or view, or double-clicking the printer list, asks the owner form for a report object and runs
' it with the stored numbers and the chosen printer. The report is then printed, and P_blnReturn
' records that printing happened and becomes F_fncShow's result.
Option Explicit On

Imports TORVAVIK.Win
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' 帳票をプレビュー・印刷する
''' </summary>
Public Class frmRPT000
    Private Sub frmRPT000_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
        Catch ex As Exception
            Call modBaseFunction.G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                                               "内容：" & ex.Message, _
                                               vbCritical + vbOKOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the printer list once per form instance and preselects the entry whose name matches
    ''' the report engine's default printer.
    ''' </summary>
    Private Sub frmRPT000_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' A throwaway report is created only to read the default printer name from its
            ' document, and it is disposed after the loop.
            Dim rptWork As New ActiveReport

            '-----------------------------------------------------------------------------------------------
            'モニタ処理カーソル
            '-----------------------------------------------------------------------------------------------
            Cursor = Cursors.WaitCursor

            Dim intIndex As Integer                         'コンボのアイテムのインデックス
            Dim strBuffer As String

            iliPrinter.Items.Clear()

            'インストールされているプリンターを取得する
            For Each strBuffer In Printing.PrinterSettings.InstalledPrinters
                ' Items.Add returns the position of the new entry, so the index can be used to
                ' select it without searching the list again.
                intIndex = iliPrinter.Items.Add(strBuffer)

                'デフォルトのプリンタをコンボボックスのインデックス番号にて表示
                If strBuffer.ToString = rptWork.Document.Printer.PrinterName Then
                    ' If no installed printer name matches the default, nothing is selected, and
                    ' the print handler then does nothing until the user picks one.
                    iliPrinter.SelectedIndex = intIndex
                End If
            Next

            'Reportクラスのメモリを解放
            rptWork.Dispose()

            ' Starts unchecked, so printing goes straight to the printer unless the user asks for
            ' the print settings dialog.
            chkProperty.Checked = False

        Catch ex As Exception
            '-----------------------------------------------------------------------------------------------
            'エラー発生
            '-----------------------------------------------------------------------------------------------
            Call modBaseFunction.G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                                               "内容：" & ex.Message, _
                                               vbCritical + vbOKOnly, My.Application.Info.Title)
        Finally
            '-----------------------------------------------------------------------------------------------
            'カーソル復元
            '-----------------------------------------------------------------------------------------------
            Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' 帳票プレビュー・印刷メソッド
    ''' </summary>
    ''' <param name="sender">
    ''' [in]イベント生成元オブジェクト
    ''' </param>
    ''' <param name="e">
    ''' [in]イベント生成情報
    ''' </param>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click, btnView.Click, iliPrinter.DoubleClick

        ' Stays False unless the print button or list double-click was used, or the preview form
        ' reported True, so a cancelled preview prints nothing.
        Dim blnReturnDlg As Boolean                     '戻り値用

        Try
            Dim frmOwner As Object
            ' Owner is the form passed to ShowDialog in F_fncShow. Because it is held as Object,
            ' the calls below are late-bound and fail with an exception, caught below, if the
            ' owner lacks G_fncGetReport.
            frmOwner = Owner

            '-----------------------------------------------------------------------------------------------
            'モニタ処理カーソル
            '-----------------------------------------------------------------------------------------------
            Cursor = Cursors.WaitCursor

            '-----------------------------------------------------------------------------------------------
            '帳票処理
            '-----------------------------------------------------------------------------------------------
            If iliPrinter.SelectedItem IsNot Nothing Then
                'プレビューボタンの場合
                If sender.Equals(btnView) Then
                    Dim Rpt As Object
                    ' The report is fetched from the owner form so that each calling screen
                    ' supplies its own layout and data.
                    Rpt = frmOwner.G_fncGetReport()

                    ' Passes the slip numbers and modes set in F_fncShow, the selected printer and
                    ' the window title to the report, which builds its document before preview.
                    Rpt.G_fncRunDocument(P_stcNoStructure, iliPrinter.SelectedItem.Content, _
                                                                            Me.Text)

                    'プレビュー処理
                    Dim frmPreview As New frmRPT000_01()
                    Using frmPreview
                        ' Only a True result from the preview form lets the print step below run.
                        If frmPreview.F_fncShow(Rpt.Document) = True Then
                            blnReturnDlg = True
                        End If
                    End Using
                Else
                    ' Print button and list double-click skip the preview and print directly.
                    blnReturnDlg = True
                End If

                '直接印刷
                If blnReturnDlg = True Then
                    Dim Rpt As Object
                    ' A fresh report is fetched and run again for printing, so the preview path
                    ' builds the document twice.
                    Rpt = frmOwner.G_fncGetReport()

                    Rpt.G_fncRunDocument(P_stcNoStructure, iliPrinter.SelectedItem.Content, _
                                                                            Me.Text)

                    ' The check box decides whether the print dialog is shown. The second argument
                    ' is always True.
                    Rpt.Document.Print(chkProperty.Checked, True)
                    ' Read by F_fncShow after the modal dialog closes, so the caller learns that a
                    ' print was issued.
                    P_blnReturn = True
                End If
            End If

        Catch ex As Exception
            '-----------------------------------------------------------------------------------------------
            'エラー発生
            '-----------------------------------------------------------------------------------------------
            Call modBaseFunction.G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                                               "内容：" & ex.Message, _
                                               vbCritical + vbOKOnly, My.Application.Info.Title)
        Finally
            '-----------------------------------------------------------------------------------------------
            'カーソル復元
            '-----------------------------------------------------------------------------------------------
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 戻るメソッド
    ''' </summary>
    ''' <param name="sender">
    ''' [in]イベント生成元オブジェクト
    ''' </param>
    ''' <param name="e">
    ''' [in]イベント生成情報
    ''' </param>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        Try
            ' Closing ends ShowDialog in F_fncShow, which then returns and disposes the form.
            Call Me.Close()
        Catch ex As Exception
            '-----------------------------------------------------------------------------------------------
            'エラー発生
            '-----------------------------------------------------------------------------------------------
            Call modBaseFunction.G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.NewLine & _
                                               "内容：" & ex.Message, _
                                               vbCritical + vbOKOnly, My.Application.Info.Title)
        End Try
    End Sub

#Region "内部処理"
    ''' <summary>
    ''' 印刷設定呼び出しメソッド
    ''' </summary>
    ''' <param name="frmForm">
    ''' [in]呼び出し元FORM
    ''' </param>
    ''' <param name="strReportTitle">
    ''' [in]画面ID
    ''' </param>
    ''' <param name="strNo1">
    ''' [in]伝票番号(開始)
    ''' </param>
    ''' <param name="strNo2">
    ''' [in]伝票番号(開始)
    ''' </param>
    ''' <param name="bytMode1">
    ''' [in]処理モード1
    ''' </param>
    ''' <param name="bytMode2">
    ''' [in]処理モード2
    ''' </param>
    ''' <param name="bytMode3">
    ''' [in]処理モード3
    ''' </param>
    ''' <returns>
    ''' True：印刷処理
    ''' False:空振り
    ''' </returns>
    Friend Function F_fncShow(ByRef frmForm As Form, _
                              ByRef strReportTitle As String, _
                              ByRef strNo1 As String, _
                              Optional ByRef strNo2 As String = "", _
                              Optional ByRef bytMode1 As Byte = 0, _
                              Optional ByRef bytMode2 As Byte = 0, _
                              Optional ByRef bytMode3 As Byte = 0) As Boolean

        ' Stores the inputs, shows the form modally and returns whether anything was printed. The
        ' ByRef parameters are only read, never written back.
        Try
            '-----------------------------------------------------------------------------------------------
            '内部変数を初期設定
            '-----------------------------------------------------------------------------------------------
            P_blnReturn = False

            ' Cleared first so values from an earlier call do not survive when optional arguments
            ' are left out. The defaults are an empty second number and zero modes.
            P_stcNoStructure.Clear()
            P_stcNoStructure.strNo1 = strNo1
            P_stcNoStructure.strNo2 = strNo2
            P_stcNoStructure.bytMode1 = bytMode1
            P_stcNoStructure.bytMode2 = bytMode2
            P_stcNoStructure.bytMode3 = bytMode3
            ' The title is both the window caption and the name used in error messages and passed
            ' to the report.
            Text = strReportTitle

            '-----------------------------------------------------------------------------------------------
            '画面表示
            '-----------------------------------------------------------------------------------------------
            Me.ShowDialog(frmForm)

        Catch ex As Exception
            '-----------------------------------------------------------------------------------------------
            'エラー発生
            '-----------------------------------------------------------------------------------------------
            Throw
        Finally
            '-----------------------------------------------------------------------------------------------
            '終了処理
            '-----------------------------------------------------------------------------------------------
            F_fncShow = P_blnReturn
            ' Runs even when an exception is rethrown, so the form is disposed after every call
            ' and each call needs a new instance. The return value is set here too, but a rethrown
            ' exception still reaches the caller.
            Me.Dispose()
        End Try
    End Function
#End Region

#Region "内部変数"
    ''' <summary>
    ''' Filled by F_fncShow before the dialog opens and handed to the report on every preview and
    ''' print.
    ''' </summary>
    Private P_stcNoStructure As modBaseStructure.NoStructure     '伝票番号取得用
#End Region

End Class
