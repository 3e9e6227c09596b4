' Builds a monthly work-time sheet report for one user with ActiveReports, and can gather that
' report and a second one into a single document. G_fncGetDocument stores the print parameters and
' calls Run, which raises ReportStart. That handler reads detail, total and work-kind rows through
' the shared database client, fills the header and work-kind boxes, and binds a table padded to a
' fixed row count. Detail_Format then runs for each bound row and uses the shared P_intDetailCnt
' counter, which ReportStart resets to zero, to style the closing rows. G_fncRunDocument uses two
' mode flags to decide which reports to produce on fresh instances, and appends their pages to its
' own document.
Option Strict Off
Option Explicit On

Imports TORVAVIK.Common.Utility
Imports System.Data.Common

Public Class rptRPT501

#Region " 定数宣言 "

  '明細行最大件数
  Private Const P_DETAIL_MAX As Integer = 32

#End Region

#Region " モジュール変数宣言 "

  '明細出力位置用カウント
  Private P_intDetailCnt As Integer

  '印刷パラメータ
  Private P_stcNoStructure As NoStructure

  '機能：引数なし生成コン
  '引数：なし
  '戻値：なし
  '備考：
  Public Sub New()
    MyBase.New()

    P_intDetailCnt = 0

    Me.PageHeader = Nothing
    Me.Detail = Nothing
    Me.PageFooter = Nothing

    InitializeReport()
  End Sub

#End Region

#Region " イベント定義 "

  '帳票クラス初期処理
  Private Sub rptRPT501_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
    Try
      Dim dtmDateFrom As Date
      Dim dtmDateTo As Date
      ' The same two period bounds feed all three queries and the from/to header fields.
      dtmDateFrom = G_fncGetSettleDt(UtilDate.ToDate(P_stcNoStructure.strNo1 & "/01"), 3)
      dtmDateTo = G_fncGetSettleDt(UtilDate.ToDate(P_stcNoStructure.strNo1 & "/01"), 4)

      Dim strUserCd As String
      strUserCd = P_stcNoStructure.strNo2

      '明細行数
      P_intDetailCnt = 0

      ' Only text boxes with a transparent background are blanked, so unfilled fields print empty;
      ' for example, work-kind slots beyond the returned rows. Boxes with a fill colour keep their
      ' designed text.
      For Each objControl As Object In Sections.Item("PageHeader").Controls

        If (TypeOf objControl Is DataDynamics.ActiveReports.TextBox AndAlso CType(objControl.BackColor, Color) = Color.Transparent) Then
          objControl.Text = ""
        End If

      Next

      For Each objControl As Object In Sections.Item("Detail").Controls

        If (TypeOf objControl Is DataDynamics.ActiveReports.TextBox AndAlso CType(objControl.BackColor, Color) = Color.Transparent) Then
          objControl.Text = ""
        End If

      Next

      For Each objControl As Object In Sections.Item("PageFooter").Controls

        If (TypeOf objControl Is DataDynamics.ActiveReports.TextBox AndAlso CType(objControl.BackColor, Color) = Color.Transparent) Then
          objControl.Text = ""
        End If

      Next

      Dim dbReader As DbDataReader

      ' The reader is disposed in the Finally below on every path, including when it returns no
      ' rows.
      dbReader = G_objDbClient.ExecuteReader(G_fncGetAtSheetSql(dtmDateFrom, dtmDateTo, strUserCd))

      Try
        If (dbReader.HasRows = True) Then

          Dim objCompanyMaster As CompanyMaster = New CompanyMaster("*")
          Dim intCnt As Integer


          Dim objDs As DataSet

          intCnt = 0

          ' The header fields are filled only when detail rows exist.
          txtSysdate.Text = G_objDbClient.Sysdate().ToString("yyyy年MM月dd日")
          txtCompanyNm.Text = objCompanyMaster.strCompanyNm
          txtYear.Text = UtilDate.ToDate(P_stcNoStructure.strNo1 & "/01").ToString("yyyy")
          txtMonth.Text = UtilDate.ToDate(P_stcNoStructure.strNo1 & "/01").ToString("MM")
          txtDateFrom.Text = dtmDateFrom.ToString("MM/dd")
          txtDateTo.Text = dtmDateTo.ToString("MM/dd")
          txtUserNm.Text = G_fncGetMasterName(MASTER_NO.USER, P_stcNoStructure.strNo2)

          Dim strArray(10) As String

          objDs = New DataSet
          objDs.Tables.Add("Detail")
          ' The column order here must match strArray's indexes 0 to 10 used when rows are added.
          objDs.Tables("Detail").Columns.Add("WorkDt")
          objDs.Tables("Detail").Columns.Add("WeekDt")
          objDs.Tables("Detail").Columns.Add("StartTime")
          objDs.Tables("Detail").Columns.Add("WaveDash")
          objDs.Tables("Detail").Columns.Add("EndTime")
          objDs.Tables("Detail").Columns.Add("BreakTime")
          objDs.Tables("Detail").Columns.Add("WorkTime")
          objDs.Tables("Detail").Columns.Add("ReserveTime1")
          objDs.Tables("Detail").Columns.Add("ReserveTime2")
          objDs.Tables("Detail").Columns.Add("WorkKindNm")
          objDs.Tables("Detail").Columns.Add("Memo")


          While dbReader.Read()
            P_intDetailCnt = P_intDetailCnt + 1

            strArray = New String(10) {}
            ' The leading space turns "d" into a custom day-of-month format without a leading
            ' zero, so the 5th gives "5" once Trim removes the space. " ddd" likewise gives the
            ' culture's short weekday name.
            strArray(0) = UtilDate.ToDate(dbReader.Item("WORK_DT") & "").ToString(" d").Trim()
            strArray(1) = UtilDate.ToDate(dbReader.Item("WORK_DT") & "").ToString(" ddd").Trim()
            strArray(2) = dbReader.Item("START_TIME") & ""

            ' The "～" between start and end shows only on days that have a start time.
            If (strArray(2) <> "") Then
              strArray(3) = "～"
              ' intCnt counts only days with a start time; it becomes the day total in the totals
              ' row.
              intCnt = intCnt + 1
            Else
              strArray(3) = ""
            End If

            strArray(4) = dbReader.Item("END_TIME") & ""
            strArray(5) = dbReader.Item("BREAK_TIME") & ""
            strArray(6) = dbReader.Item("WORK_TIME") & ""
            strArray(7) = dbReader.Item("RESERVE_TIME1") & ""
            strArray(8) = dbReader.Item("RESERVE_TIME2") & ""
            strArray(9) = dbReader.Item("WORK_KIND_NM") & ""
            strArray(10) = dbReader.Item("MEMO") & ""

            objDs.Tables("Detail").Rows.Add(strArray)

          End While


          '2011.02.09 Add-Start
          strArray = New String(10) {}

          ' Pads the table to 31 rows so the sheet always has 31 day lines. For example, 28 rows
          ' read leads to 3 empty rows being added, and the counter ends at 31.
          While P_intDetailCnt < 31

            P_intDetailCnt = P_intDetailCnt + 1

            'データセットにはNothingをAddするこで、DataSourceに設定されてはいるが明細行では何も表示されない
            objDs.Tables("Detail").Rows.Add(strArray)

          End While
          '2011.02.09 Add-End

          Dim dbReaderSumData As DbDataReader
          ' Only the first row of the totals query is used, and no totals row is added if the
          ' query returns none. The day count goes in the end-time column, for example "20日", and
          ' the summed times go under their own columns.
          dbReaderSumData = G_objDbClient.ExecuteReader(G_fncGetAtSheetSumSql(dtmDateFrom, dtmDateTo, strUserCd))

          Try
            If (dbReaderSumData.Read() = True) Then

              strArray = New String(10) {}
              strArray(4) = intCnt.ToString() & "日"
              strArray(5) = dbReaderSumData.Item("BREAK_TIME") & ""
              strArray(6) = dbReaderSumData.Item("WORK_TIME") & ""
              strArray(7) = dbReaderSumData.Item("RESERVE_TIME1") & ""
              strArray(8) = dbReaderSumData.Item("RESERVE_TIME2") & ""

              objDs.Tables("Detail").Rows.Add(strArray)

            End If

          Finally
            'DBリーダーオブジェクト開放
            If dbReaderSumData IsNot Nothing Then
              dbReaderSumData.Dispose()
            End If
          End Try

          ' cnt indexes the nine paired name/hours text boxes below and counts how many have been
          ' filled.
          Dim cnt As Integer = 0
          '作業区分
          Dim arrWorkKindNm As DataDynamics.ActiveReports.TextBox() = New DataDynamics.ActiveReports.TextBox(8) {}
          arrWorkKindNm(0) = txtWorkKindNm1
          arrWorkKindNm(1) = txtWorkKindNm2
          arrWorkKindNm(2) = txtWorkKindNm3
          arrWorkKindNm(3) = txtWorkKindNm4
          arrWorkKindNm(4) = txtWorkKindNm5
          arrWorkKindNm(5) = txtWorkKindNm6
          arrWorkKindNm(6) = txtWorkKindNm7
          arrWorkKindNm(7) = txtWorkKindNm8
          arrWorkKindNm(8) = txtWorkKindNm9
          '作業区分時間
          Dim arrWorkKindCnt As DataDynamics.ActiveReports.TextBox() = New DataDynamics.ActiveReports.TextBox(8) {}
          arrWorkKindCnt(0) = txtWorkKindCnt1
          arrWorkKindCnt(1) = txtWorkKindCnt2
          arrWorkKindCnt(2) = txtWorkKindCnt3
          arrWorkKindCnt(3) = txtWorkKindCnt4
          arrWorkKindCnt(4) = txtWorkKindCnt5
          arrWorkKindCnt(5) = txtWorkKindCnt6
          arrWorkKindCnt(6) = txtWorkKindCnt7
          arrWorkKindCnt(7) = txtWorkKindCnt8
          arrWorkKindCnt(8) = txtWorkKindCnt9

          '作業区分合算
          Dim dbReaderWorkKind As DbDataReader
          dbReaderWorkKind = G_objDbClient.ExecuteReader(G_fncGetAtSheetWorkKindSql(dtmDateFrom, dtmDateTo, strUserCd))

          Try
            While dbReaderWorkKind.Read()

              ' Only the first nine work-kind rows are shown. Later rows are still read but
              ' ignored.
              If (arrWorkKindNm.Length > cnt) Then
                '作業区分名
                arrWorkKindNm(cnt).Text = dbReaderWorkKind.Item("WORK_KIND_NM") & ""

                '作業区分時数
                arrWorkKindCnt(cnt).Text = UtilNumber.ToInt(dbReaderWorkKind.Item("CNT") & "").ToString()
                cnt = cnt + 1

              End If

            End While

          Finally
            'DBリーダーオブジェクト開放
            If dbReaderWorkKind IsNot Nothing Then
              dbReaderWorkKind.Dispose()
            End If
          End Try


          ' Each row of this table then passes through Detail_Format as it is laid out.
          Me.DataSource = objDs.Tables("Detail")

          ' Resetting here makes Detail_Format count from 1 for the first bound row.
          P_intDetailCnt = 0

          objDs.Dispose()


        Else
          ' With no rows, nothing is bound and the header stays blank. The handler still returns
          ' normally.
          G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, My.Application.Info.Title)

        End If

      Finally
        'DBリーダーオブジェクト開放
        If dbReader IsNot Nothing Then
          dbReader.Dispose()
        End If
      End Try


    Catch ex As Exception
      ' Errors are shown in a message box and not rethrown, so Run carries on.
      G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

    End Try
  End Sub

  '機能：明細フォーマット時のイベント
  '引数：なし
  '戻値：なし
  '備考：
  Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
    Try
      ' With 31 day rows and a totals row: rows 1 to 30 get a zero-weight bottom line, and rows 31
      ' and 32 get weight 2. On row 32 the totals label shows and the separator line hides, then
      ' the counter returns to 0.
      P_intDetailCnt = P_intDetailCnt + 1

      If (P_intDetailCnt >= 31) Then
        Me.linDetailBottom.LineStyle = DataDynamics.ActiveReports.LineStyle.Solid
        Me.linDetailBottom.LineWeight = 2
      Else
        Me.linDetailBottom.LineStyle = DataDynamics.ActiveReports.LineStyle.Solid
        Me.linDetailBottom.LineWeight = 0
      End If

      If (P_intDetailCnt = P_DETAIL_MAX) Then
        Me.lblSumText.Visible = True
        Me.linDetail.Visible = False
      Else
        Me.lblSumText.Visible = False
        Me.linDetail.Visible = True
      End If

      If (P_intDetailCnt = P_DETAIL_MAX) Then
        P_intDetailCnt = 0
      End If

    Catch ex As Exception
      G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Try
  End Sub

#End Region

#Region " パブリック処理 "

  '機能：印刷指示処理
  '引数：stcNoStructure - 印刷パラメータ
  '　　：strPrinterName - プリンタ名
  '　　：strReportTitle - 帳票タイトル
  '戻値：True - 成功、False - 失敗
  '備考：
  Public Function G_fncRunDocument(ByRef stcNoStructure As NoStructure, _
                                   ByRef strPrinterName As String, _
                                   ByRef strReportTitle As String) As Boolean
    Try
      ' This instance is not run here. Its document holds only pages appended from the reports
      ' selected below.
      G_fncRunDocument = False

      '印刷パラメータを設定
      P_stcNoStructure = stcNoStructure

      '印刷設定
      Me.Document.Printer.PrinterName = strPrinterName

      Me.Document.Printer.DocumentName = strReportTitle

      ' Each selected report is built on a new instance with the same parameters. A report whose
      ' G_fncGetDocument returns False adds no pages, yet this function still returns True.
      If (P_stcNoStructure.bytMode1 = 1) Then  '実績明細
        ' The local variable shadows the class name. The instance is disposed at End Using, after
        ' its pages have been added.
        Using rptRPT501 As New rptRPT501
          If (rptRPT501.G_fncGetDocument(stcNoStructure, strPrinterName, strReportTitle) = True) Then
            Me.Document.Pages.AddRange(rptRPT501.Document.Pages)
          End If
        End Using
      End If
      If (P_stcNoStructure.bytMode2 = 1) Then  '作業区分時数
        Using rptRPT502 As New rptRPT502
          If (rptRPT502.G_fncGetDocument(stcNoStructure, strPrinterName, strReportTitle) = True) Then
            Me.Document.Pages.AddRange(rptRPT502.Document.Pages)
          End If
        End Using
      End If

      G_fncRunDocument = True

    Catch ex As Exception
      G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
      G_fncRunDocument = False
    End Try
  End Function

  '機能：印刷データ取得処理
  '引数：stcNoStructure - 印刷パラメータ
  '　　：strPrinterName - プリンタ名
  '　　：strReportTitle - 帳票タイトル
  '戻値：True - 成功、False - 失敗
  '備考：
  Public Function G_fncGetDocument(ByRef stcNoStructure As NoStructure, _
                                   ByRef strPrinterName As String, _
                                   ByRef strReportTitle As String) As Boolean
    Try
      G_fncGetDocument = False

      '印刷パラメータを設定
      P_stcNoStructure = stcNoStructure

      '印刷設定
      Me.Document.Printer.PrinterName = strPrinterName

      Me.Document.Printer.DocumentName = strReportTitle

      ' Run raises ReportStart, which relies on P_stcNoStructure being set above.
      Run()

      G_fncGetDocument = True

    Catch ex As Exception
      G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf &
                  "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
      G_fncGetDocument = False
    End Try
  End Function


#End Region

End Class
