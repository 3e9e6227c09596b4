' Builds a monthly work-sheet report for one tour conductor. G_fncGetDocument stores the requested
' year/month and user code, sets the printer and runs the report. On ReportStart the date range is
' computed, the layout's placeholder text is cleared, and the query rows are copied into a string
' DataTable. That table is padded into groups of 38 rows, where the last row of each group holds
' either a "*****" marker or the price total. Detail_Format then walks the same rows with a shared
' counter to style each group's last rows, and errors are shown in message boxes rather than
' rethrown.
Option Explicit On 

Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Common.Utility.UtilDate
Imports TORVAVIK.Common.Utility.UtilNumber
Imports SolveRix.modBaseFunction
Imports SolveRix.modBaseVariable

Imports System.Data.Common

''' <summary>
''' 【勤怠管理システム】添乗員勤務表レポート
''' </summary>
''' <remarks></remarks>
Public Class rptRPT502
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "定数"

    '''<summary>１ページの出力件数</summary>
    Private Const P_DETAIL_MAX As Integer = 38

#End Region

#Region "変数"

    '''<summary>１ページの出力件数用クラス変数</summary>
    Private P_intDetailCnt As Integer = 0

    '''<summary>番号構成用クラス変数</summary>
    Private P_stcNoStructure As modBaseStructure.NoStructure

#End Region

#Region "コントロール変数"

    ''' <summary>
    ''' The three section fields are bound to the loaded layout in InitializeReport; Detail is
    ''' declared WithEvents so that Detail_Format receives its Format event.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    ''' <summary>
    ''' These controls are filled by position from the layout. Code in this class writes only the
    ''' header and footer text boxes plus linDetailBottom, linDetail and lblSumText; every other
    ''' control keeps its designed settings.
    ''' </summary>
    Private lblMemo As DataDynamics.ActiveReports.Label
    Private lblPrice As DataDynamics.ActiveReports.Label
    Private lblTransport As DataDynamics.ActiveReports.Label
    Private lblDeparture As DataDynamics.ActiveReports.Label
    Private lblWeekDt2 As DataDynamics.ActiveReports.Label
    Private lblWeekDt1 As DataDynamics.ActiveReports.Label
    Private lblWorkDt2 As DataDynamics.ActiveReports.Label
    Private lblWorkDt1 As DataDynamics.ActiveReports.Label
    Private lblTitle As DataDynamics.ActiveReports.Label
    Private lblYear As DataDynamics.ActiveReports.Label
    Private txtSysdate As DataDynamics.ActiveReports.TextBox
    Private txtCompanyNm As DataDynamics.ActiveReports.TextBox
    Private txtYear As DataDynamics.ActiveReports.TextBox
    Private lblMonth As DataDynamics.ActiveReports.Label
    Private txtMonth As DataDynamics.ActiveReports.TextBox
    Private lblDateFrom As DataDynamics.ActiveReports.Label
    Private txtDateFrom As DataDynamics.ActiveReports.TextBox
    Private lblWaveDash As DataDynamics.ActiveReports.Label
    Private txtDateTo As DataDynamics.ActiveReports.TextBox
    Private lblDateTo As DataDynamics.ActiveReports.Label
    Private linHeader1 As DataDynamics.ActiveReports.Line
    Private linHeader4 As DataDynamics.ActiveReports.Line
    Private linHeader2 As DataDynamics.ActiveReports.Line
    Private linHeader3 As DataDynamics.ActiveReports.Line
    Private linHeader5 As DataDynamics.ActiveReports.Line
    Private linHeader6 As DataDynamics.ActiveReports.Line
    Private linHeader10 As DataDynamics.ActiveReports.Line
    Private linHeader12 As DataDynamics.ActiveReports.Line
    Private linHeader13 As DataDynamics.ActiveReports.Line
    Private txtArrival As DataDynamics.ActiveReports.TextBox
    Private txtWaveDash As DataDynamics.ActiveReports.TextBox
    Private txtDeparture As DataDynamics.ActiveReports.TextBox
    Private txtMemo As DataDynamics.ActiveReports.TextBox
    Private txtPrice As DataDynamics.ActiveReports.TextBox
    Private txtTransport As DataDynamics.ActiveReports.TextBox
    Private lblSumText As DataDynamics.ActiveReports.Label
    Private txtWeekDt As DataDynamics.ActiveReports.TextBox
    Private txtWorkDt As DataDynamics.ActiveReports.TextBox
    Private linDetailBottom As DataDynamics.ActiveReports.Line
    Private linDetail As DataDynamics.ActiveReports.Line
    Private linDetail2 As DataDynamics.ActiveReports.Line
    Private linDetail3 As DataDynamics.ActiveReports.Line
    Private linDetail7 As DataDynamics.ActiveReports.Line
    Private linDetail8 As DataDynamics.ActiveReports.Line
    Private linDetail9 As DataDynamics.ActiveReports.Line
    Private linDetail1 As DataDynamics.ActiveReports.Line
    Private txtUserNm As DataDynamics.ActiveReports.TextBox
    Private lblUserNm As DataDynamics.ActiveReports.Label
    Private linFooter14 As DataDynamics.ActiveReports.Line
    Private linFooter19 As DataDynamics.ActiveReports.Line
    Private linFooter18 As DataDynamics.ActiveReports.Line
    Private linFooter15 As DataDynamics.ActiveReports.Line
    Private linFooter16 As DataDynamics.ActiveReports.Line
    Private linFooter17 As DataDynamics.ActiveReports.Line
    Private linFooter20 As DataDynamics.ActiveReports.Line
#End Region

#Region "New"
    ''' <summary>
    ''' The sections start as Nothing and are rebound from the loaded layout, so every control field
    ''' depends on InitializeReport running here.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、デザイナで必要です。
        PageHeader = Nothing
        Detail = Nothing
        PageFooter = Nothing
        ' InitializeReport is public, so calling it again reloads the layout and rebinds every
        ' control field.
        InitializeReport()
    End Sub

    ''' <summary>
    ''' イニシャライズレポート
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitializeReport()

        ' Holds whichever section is being unpacked, so the lookups below can share one expression
        ' shape.
        Dim stcSection As DataDynamics.ActiveReports.Section

        '--------------------------------------------------------------------------------
        'レポートレイアウト設定（レポートの定義の読込）
        '--------------------------------------------------------------------------------
        MyBase.LoadLayout(Me.GetType, "SolveRix.rptRPT502.rpx")

        '--------------------------------------------------------------------------------
        'コントロール初期化
        '--------------------------------------------------------------------------------
        '（セクション設定）
        PageHeader = CType(MyBase.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Detail = CType(MyBase.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        PageFooter = CType(MyBase.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)

        '（コントロールオブジェクトの初期化）
        '構築したコントロールをオブジェクトへセットするために定義
        stcSection = PageHeader
        ' Controls are taken by their position in the embedded .rpx layout, so each index must
        ' match the control order in that file. Moving or adding a control there shifts the
        ' indices and either makes a cast fail or binds the wrong control.
        lblMemo = CType(stcSection.Controls(0), DataDynamics.ActiveReports.Label)
        lblPrice = CType(stcSection.Controls(1), DataDynamics.ActiveReports.Label)
        lblTransport = CType(stcSection.Controls(2), DataDynamics.ActiveReports.Label)
        lblDeparture = CType(stcSection.Controls(3), DataDynamics.ActiveReports.Label)
        lblWeekDt2 = CType(stcSection.Controls(4), DataDynamics.ActiveReports.Label)
        lblWeekDt1 = CType(stcSection.Controls(5), DataDynamics.ActiveReports.Label)
        lblWorkDt2 = CType(stcSection.Controls(6), DataDynamics.ActiveReports.Label)
        lblWorkDt1 = CType(stcSection.Controls(7), DataDynamics.ActiveReports.Label)
        lblTitle = CType(stcSection.Controls(8), DataDynamics.ActiveReports.Label)
        lblYear = CType(stcSection.Controls(9), DataDynamics.ActiveReports.Label)
        txtSysdate = CType(stcSection.Controls(10), DataDynamics.ActiveReports.TextBox)
        txtCompanyNm = CType(stcSection.Controls(11), DataDynamics.ActiveReports.TextBox)
        txtYear = CType(stcSection.Controls(12), DataDynamics.ActiveReports.TextBox)
        lblMonth = CType(stcSection.Controls(13), DataDynamics.ActiveReports.Label)
        txtMonth = CType(stcSection.Controls(14), DataDynamics.ActiveReports.TextBox)
        lblDateFrom = CType(stcSection.Controls(15), DataDynamics.ActiveReports.Label)
        txtDateFrom = CType(stcSection.Controls(16), DataDynamics.ActiveReports.TextBox)
        lblWaveDash = CType(stcSection.Controls(17), DataDynamics.ActiveReports.Label)
        txtDateTo = CType(stcSection.Controls(18), DataDynamics.ActiveReports.TextBox)
        lblDateTo = CType(stcSection.Controls(19), DataDynamics.ActiveReports.Label)
        linHeader1 = CType(stcSection.Controls(20), DataDynamics.ActiveReports.Line)
        linHeader4 = CType(stcSection.Controls(21), DataDynamics.ActiveReports.Line)
        linHeader2 = CType(stcSection.Controls(22), DataDynamics.ActiveReports.Line)
        linHeader3 = CType(stcSection.Controls(23), DataDynamics.ActiveReports.Line)
        linHeader5 = CType(stcSection.Controls(24), DataDynamics.ActiveReports.Line)
        linHeader6 = CType(stcSection.Controls(25), DataDynamics.ActiveReports.Line)
        linHeader10 = CType(stcSection.Controls(26), DataDynamics.ActiveReports.Line)
        linHeader12 = CType(stcSection.Controls(27), DataDynamics.ActiveReports.Line)
        linHeader13 = CType(stcSection.Controls(28), DataDynamics.ActiveReports.Line)
        ' Indices restart at 0 because each section has its own control collection.
        stcSection = Detail
        txtArrival = CType(stcSection.Controls(0), DataDynamics.ActiveReports.TextBox)
        txtWaveDash = CType(stcSection.Controls(1), DataDynamics.ActiveReports.TextBox)
        txtDeparture = CType(stcSection.Controls(2), DataDynamics.ActiveReports.TextBox)
        txtMemo = CType(stcSection.Controls(3), DataDynamics.ActiveReports.TextBox)
        txtPrice = CType(stcSection.Controls(4), DataDynamics.ActiveReports.TextBox)
        txtTransport = CType(stcSection.Controls(5), DataDynamics.ActiveReports.TextBox)
        lblSumText = CType(stcSection.Controls(6), DataDynamics.ActiveReports.Label)
        txtWeekDt = CType(stcSection.Controls(7), DataDynamics.ActiveReports.TextBox)
        txtWorkDt = CType(stcSection.Controls(8), DataDynamics.ActiveReports.TextBox)
        linDetailBottom = CType(stcSection.Controls(9), DataDynamics.ActiveReports.Line)
        linDetail = CType(stcSection.Controls(10), DataDynamics.ActiveReports.Line)
        linDetail2 = CType(stcSection.Controls(11), DataDynamics.ActiveReports.Line)
        linDetail3 = CType(stcSection.Controls(12), DataDynamics.ActiveReports.Line)
        linDetail7 = CType(stcSection.Controls(13), DataDynamics.ActiveReports.Line)
        linDetail8 = CType(stcSection.Controls(14), DataDynamics.ActiveReports.Line)
        linDetail9 = CType(stcSection.Controls(15), DataDynamics.ActiveReports.Line)
        linDetail1 = CType(stcSection.Controls(16), DataDynamics.ActiveReports.Line)
        ' The footer holds the user-name box, its label and the frame lines.
        stcSection = PageFooter
        txtUserNm = CType(stcSection.Controls(0), DataDynamics.ActiveReports.TextBox)
        lblUserNm = CType(stcSection.Controls(1), DataDynamics.ActiveReports.Label)
        linFooter14 = CType(stcSection.Controls(2), DataDynamics.ActiveReports.Line)
        linFooter19 = CType(stcSection.Controls(3), DataDynamics.ActiveReports.Line)
        linFooter18 = CType(stcSection.Controls(4), DataDynamics.ActiveReports.Line)
        linFooter15 = CType(stcSection.Controls(5), DataDynamics.ActiveReports.Line)
        linFooter16 = CType(stcSection.Controls(6), DataDynamics.ActiveReports.Line)
        linFooter17 = CType(stcSection.Controls(7), DataDynamics.ActiveReports.Line)
        linFooter20 = CType(stcSection.Controls(8), DataDynamics.ActiveReports.Line)

    End Sub

#End Region

#Region "private"

    ''' <summary>
    ''' ReportStartイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rptRPT502_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        ' Any exception in this handler is shown in a message box and swallowed, so the report
        ' still runs and G_fncGetDocument still returns True.
        Try
            ' strNo1 is a year/month string, and appending "/01" gives the first day of that
            ' month. G_fncGetSettleDt, called with arguments 3 and 4 respectively, derives from it
            ' the from and to dates used by both the query and the header.
            Dim datFrom As Date = G_fncGetSettleDt( _
                                    ToDate(P_stcNoStructure.strNo1 & "/01"), 3)
            Dim datTo As Date = G_fncGetSettleDt( _
                                    ToDate(P_stcNoStructure.strNo1 & "/01"), 4)
            ' strNo2 serves both as the user code for the query and as the key for the footer's
            ' user-name lookup.
            Dim strUserCode As String = P_stcNoStructure.strNo2

            'ページヘッダー配下のコントロールの背景色が透過色の場合、テキストを消去
            P_intDetailCnt = 0
            ' Only TextBox controls are touched; labels and lines keep their layout text. The
            ' counter reset just above matters because Detail_Format also advances this same
            ' field.
            For Each objDetail As Object In Sections("PageHeader").Controls
                If TypeOf objDetail Is DataDynamics.ActiveReports.TextBox Then
                    ' The objects are late-bound, and this file does not set Option Strict On.
                    ' Text boxes with a transparent background get their layout text cleared
                    ' before data is filled in.
                    If CType(objDetail.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                        objDetail.Text = ""
                    End If
                End If
            Next

            'ディテール配下のコントロールの背景色が透過色の場合、テキストを消去
            For Each objDetail As Object In Sections("Detail").Controls
                If TypeOf objDetail Is DataDynamics.ActiveReports.TextBox Then
                    If CType(objDetail.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                        objDetail.Text = ""
                    End If
                End If
            Next

            'ページフッター配下のコントロールの背景色が透過色の場合、テキストを消去
            For Each objDetail As Object In Sections("PageFooter").Controls
                If TypeOf objDetail Is DataDynamics.ActiveReports.TextBox Then
                    If CType(objDetail.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                        objDetail.Text = ""
                    End If
                End If
            Next

            '添乗員勤務表のSQL
            Dim dbReader As DbDataReader = G_objDbClient.ExecuteReader(G_fncGetWkSheetSql(datFrom, datTo, strUserCode))
            Using dbReader

                ' With no rows, the header fields and DataSource are left unset and only a notice
                ' is shown.
                If dbReader.HasRows Then

                    ' The company master is built here only to read the company name for the
                    ' header.
                    Dim compMst As New modBaseStructure.CompanyMaster("")
                    ' There are eight slots, one per Detail column in the order the columns are
                    ' added below. Rows.Add maps array elements to columns by position, so the two
                    ' orders must stay aligned.
                    Dim strDetail(7) As String
                    Dim intPrice As Long = 0
                    '抽出データの抽出
                    Dim dstRptData As DataSet
                    ' Every column is an untyped string column, so dates and numbers are already
                    ' preformatted text when they reach the layout.
                    dstRptData = New DataSet
                    dstRptData.Tables.Add("Detail")
                    dstRptData.Tables("Detail").Columns.Add("WorkDt")
                    dstRptData.Tables("Detail").Columns.Add("WeekDt")
                    dstRptData.Tables("Detail").Columns.Add("Departure")
                    dstRptData.Tables("Detail").Columns.Add("WaveDash")
                    dstRptData.Tables("Detail").Columns.Add("Arrival")
                    dstRptData.Tables("Detail").Columns.Add("Transport")
                    dstRptData.Tables("Detail").Columns.Add("Price")
                    dstRptData.Tables("Detail").Columns.Add("Memo")

                    '（システム情報）
                    txtSysdate.Text = G_objDbClient.Sysdate.ToString("yyyy年MM月dd日")
                    txtCompanyNm.Text = compMst.strCompanyNm
                    ' Year and month are printed from the same first-of-month date built from
                    ' strNo1, not from the computed range.
                    txtYear.Text = ToDate(P_stcNoStructure.strNo1 & "/01").ToString("yyyy")
                    txtMonth.Text = ToDate(P_stcNoStructure.strNo1 & "/01").ToString("MM")
                    txtDateFrom.Text = datFrom.ToString("MM/dd")
                    txtDateTo.Text = datTo.ToString("MM/dd")
                    ' The footer name is looked up in the user master with the same code that was
                    ' passed to the query.
                    txtUserNm.Text = G_fncGetMasterName(modBaseConstant.MASTER_NO.USER, P_stcNoStructure.strNo2)

                    ' Rows are counted per group: each group holds 37 data rows followed by one
                    ' marker row.
                    Do While dbReader.Read
                        P_intDetailCnt = P_intDetailCnt + 1

                        'レポート出力
                        If P_intDetailCnt > P_DETAIL_MAX - 1 Then
                            strDetail = New String(7) {}
                            strDetail(6) = "*****"
                            dstRptData.Tables("Detail").Rows.Add(strDetail)
                            P_intDetailCnt = 1
                        End If
                        strDetail = New String(7) {}

                        ' " d" with a leading space is a custom pattern for the day of the month
                        ' without zero padding; a lone "d" would be the short-date standard
                        ' format. Trim drops the space, so day 5 becomes "5". Concatenating ""
                        ' turns a database null into an empty string first.
                        strDetail(0) = ToDate(dbReader("WORK_DT") & "").ToString(" d").Trim
                        ' In the same way, " ddd" yields the abbreviated weekday name in the
                        ' current culture.
                        strDetail(1) = ToDate(dbReader("WORK_DT") & "").ToString(" ddd").Trim
                        strDetail(2) = (dbReader("DEPARTURE") & "")
                        ' The wave dash between departure and arrival appears only when a
                        ' departure value exists, so rows without one show no stray separator.
                        If strDetail(2) <> "" Then
                            strDetail(3) = "～"
                        Else
                            strDetail(3) = ""
                        End If
                        strDetail(4) = (dbReader("ARRIVAL") & "")
                        strDetail(5) = (dbReader("TRANSPORT") & "")
                        ' The price is kept as raw text for display, while the running total below
                        ' converts it with ToLong.
                        strDetail(6) = (dbReader("PRICE") & "")
                        strDetail(7) = (dbReader("MEMO") & "")

                        dstRptData.Tables("Detail").Rows.Add(strDetail)
                        ' The total covers data rows only; the "*****" marker rows never enter it.
                        intPrice = intPrice + ToLong(dbReader("PRICE") & "")
                    Loop

                    'データ合わせ
                    strDetail = New String(7) {}
                    ' Blank rows pad the last group until it holds 37 rows. For example, after 40
                    ' records the counter is 3, so 34 blanks are added; if the counter is already
                    ' 37, none are added.
                    Do Until P_intDetailCnt >= P_DETAIL_MAX - 1
                        P_intDetailCnt = P_intDetailCnt + 1
                        dstRptData.Tables("Detail").Rows.Add(strDetail)
                    Loop

                    '合計欄追加
                    strDetail = New String(7) {}
                    strDetail(6) = CStr(intPrice)
                    dstRptData.Tables("Detail").Rows.Add(strDetail)

                    'データの集約
                    DataSource = dstRptData.Tables("Detail")
                    ' Resetting the counter lets Detail_Format count the same 38-row groups from
                    ' the first row onward.
                    P_intDetailCnt = 0

                    'データソースの削除
                    dstRptData.Dispose()

                Else
                    'データが存在しない場合
                    G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, My.Application.Info.Title)
                End If

            End Using

        Catch exp As System.Exception
            G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & exp.Message, _
                        MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' Formatイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

        Try

            ' Counts formatted rows in step with the groups built in ReportStart, running from 1
            ' to 38 and then back to 0.
            P_intDetailCnt = P_intDetailCnt + 1
            ' Rows 37 and 38 of each group get a bottom line of weight 2, while all other rows get
            ' weight 0.
            If P_intDetailCnt >= P_DETAIL_MAX - 1 Then
                linDetailBottom.LineStyle = DataDynamics.ActiveReports.LineStyle.Solid
                linDetailBottom.LineWeight = 2
            Else
                linDetailBottom.LineStyle = DataDynamics.ActiveReports.LineStyle.Solid
                linDetailBottom.LineWeight = 0
            End If
            ' The 38th row of each group is the marker or total row, so the sum label is shown
            ' there and linDetail is hidden. On earlier groups that row shows "*****"; on the last
            ' group it shows the total.
            If P_intDetailCnt = P_DETAIL_MAX Then
                lblSumText.Visible = True
                linDetail.Visible = False
            Else
                lblSumText.Visible = False
                linDetail.Visible = True
            End If
            ' Resetting at 38 starts the next group's count, matching the restart at 1 in
            ' ReportStart.
            If P_intDetailCnt = P_DETAIL_MAX Then
                P_intDetailCnt = 0
            End If

        Catch exp As System.Exception
            ' Errors are caught per row, so a failure that repeats can raise one message box for
            ' each detail row.
            G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & exp.Message, _
                        MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "public"

    ''' <summary>
    ''' 帳票の出力処理
    ''' </summary>
    ''' <param name="stcNoStructure">番号構成用構造体</param>
    ''' <param name="strPrinterName">印刷用プリンタ</param>
    ''' <param name="strReportTitle">印刷用ファイル</param>
    ''' <returns>True：成功、False：失敗</returns>
    ''' <remarks></remarks>
    Public Overloads Function G_fncGetDocument(ByRef stcNoStructure As modBaseStructure.NoStructure, _
                                               ByRef strPrinterName As String, _
                                               ByRef strReportTitle As String) As Boolean

        Try

            ' The result starts as False so that any exception path returns failure.
            G_fncGetDocument = False

            '情報の設定
            P_stcNoStructure = stcNoStructure

            'プリンターの指定
            Document.Printer.PrinterName = strPrinterName
            ' The printer and document names come from the caller. P_stcNoStructure must be set
            ' before Run, because ReportStart reads it.
            Document.Printer.DocumentName = strReportTitle

            'レポート呼出（実行）
            Run()

            ' Reached only when Run completes without throwing; errors inside the event handlers
            ' are caught there and never reach this point.
            G_fncGetDocument = True

        Catch exp As System.Exception
            G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & exp.Message, _
                        MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
            G_fncGetDocument = False
        End Try

    End Function

#End Region

End Class
