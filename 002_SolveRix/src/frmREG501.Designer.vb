<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREG501
    Inherits SolveRix.frmBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使用して変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREG501))
        Me.pnlNote = New System.Windows.Forms.Panel
        Me.Label4 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblRaColor = New TORVAVIK.Win.Controls.LabelEx
        Me.Label2 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblRhColor = New TORVAVIK.Win.Controls.LabelEx
        Me.Label1 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblSColor = New TORVAVIK.Win.Controls.LabelEx
        Me.btnREG502 = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnDisplay = New System.Windows.Forms.Button
        Me.btnCsvOutput = New System.Windows.Forms.Button
        Me.btnExcelOutput = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnMenu = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnExecution = New System.Windows.Forms.Button
        Me.btnReg = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnMst000 = New System.Windows.Forms.Button
        Me.btnRevMonth = New System.Windows.Forms.Button
        Me.btnForwardMonth = New System.Windows.Forms.Button
        Me.pnlSum = New System.Windows.Forms.Panel
        Me.LabelEx9 = New TORVAVIK.Win.Controls.LabelEx
        Me.idaDispDay = New TORVAVIK.Win.Controls.DateEx
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx
        Me.lblPeriodTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblPeriod = New TORVAVIK.Win.Controls.LabelEx
        Me.iedUserCd = New TORVAVIK.Win.Controls.EditEx
        Me.btnUserCd = New System.Windows.Forms.Button
        Me.lblUserNm = New TORVAVIK.Win.Controls.LabelEx
        Me.lblUserCd = New TORVAVIK.Win.Controls.LabelEx
        Me.pnlNote.SuspendLayout()
        Me.pnlRunButton.SuspendLayout()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlNote
        '
        Me.pnlNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNote.AutoScroll = True
        Me.pnlNote.BackColor = System.Drawing.Color.SeaShell
        Me.pnlNote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlNote.Controls.Add(Me.Label4)
        Me.pnlNote.Controls.Add(Me.lblRaColor)
        Me.pnlNote.Controls.Add(Me.Label2)
        Me.pnlNote.Controls.Add(Me.lblRhColor)
        Me.pnlNote.Controls.Add(Me.Label1)
        Me.pnlNote.Controls.Add(Me.lblSColor)
        Me.pnlNote.Location = New System.Drawing.Point(16, 516)
        Me.pnlNote.Name = "pnlNote"
        Me.pnlNote.Size = New System.Drawing.Size(932, 36)
        Me.pnlNote.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(187, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "指定出勤日"
        Me.Label4.Visible = False
        '
        'lblRaColor
        '
        Me.lblRaColor.BackColor = System.Drawing.Color.Yellow
        Me.lblRaColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRaColor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRaColor.Location = New System.Drawing.Point(144, 38)
        Me.lblRaColor.Name = "lblRaColor"
        Me.lblRaColor.Size = New System.Drawing.Size(37, 20)
        Me.lblRaColor.TabIndex = 4
        Me.lblRaColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRaColor.UseMnemonic = False
        Me.lblRaColor.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(296, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "指定休日"
        Me.Label2.Visible = False
        '
        'lblRhColor
        '
        Me.lblRhColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblRhColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRhColor.ForeColor = System.Drawing.Color.Blue
        Me.lblRhColor.Location = New System.Drawing.Point(255, 8)
        Me.lblRhColor.Name = "lblRhColor"
        Me.lblRhColor.Size = New System.Drawing.Size(37, 20)
        Me.lblRhColor.TabIndex = 2
        Me.lblRhColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRhColor.UseMnemonic = False
        Me.lblRhColor.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(187, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "日・祝祭日"
        Me.Label1.Visible = False
        '
        'lblSColor
        '
        Me.lblSColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSColor.ForeColor = System.Drawing.Color.Red
        Me.lblSColor.Location = New System.Drawing.Point(144, 8)
        Me.lblSColor.Name = "lblSColor"
        Me.lblSColor.Size = New System.Drawing.Size(37, 20)
        Me.lblSColor.TabIndex = 0
        Me.lblSColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSColor.UseMnemonic = False
        Me.lblSColor.Visible = False
        '
        'btnREG502
        '
        Me.btnREG502.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnREG502.BackColor = System.Drawing.Color.Navy
        Me.btnREG502.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnREG502.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnREG502.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREG502.ForeColor = System.Drawing.Color.White
        Me.btnREG502.Location = New System.Drawing.Point(80, 0)
        Me.btnREG502.Margin = New System.Windows.Forms.Padding(0)
        Me.btnREG502.Name = "btnREG502"
        Me.btnREG502.Size = New System.Drawing.Size(88, 24)
        Me.btnREG502.TabIndex = 1
        Me.btnREG502.Tag = "3"
        Me.btnREG502.Text = "交通費精算書"
        Me.btnREG502.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.BackColor = System.Drawing.Color.Navy
        Me.btnPrint.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPrint.Location = New System.Drawing.Point(0, 0)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 24)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Tag = "3"
        Me.btnPrint.Text = "印　刷"
        Me.btnPrint.UseVisualStyleBackColor = False
        Me.btnPrint.Visible = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.Navy
        Me.btnClear.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnClear.Location = New System.Drawing.Point(320, 0)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(80, 24)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Tag = "3"
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = False
        Me.btnClear.Visible = False
        '
        'btnDisplay
        '
        Me.btnDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDisplay.BackColor = System.Drawing.Color.Navy
        Me.btnDisplay.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisplay.ForeColor = System.Drawing.Color.White
        Me.btnDisplay.Location = New System.Drawing.Point(400, 0)
        Me.btnDisplay.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(80, 24)
        Me.btnDisplay.TabIndex = 5
        Me.btnDisplay.Tag = "3"
        Me.btnDisplay.Text = "再表示"
        Me.btnDisplay.UseVisualStyleBackColor = False
        '
        'btnCsvOutput
        '
        Me.btnCsvOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCsvOutput.BackColor = System.Drawing.Color.Navy
        Me.btnCsvOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnCsvOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnCsvOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCsvOutput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCsvOutput.Location = New System.Drawing.Point(240, 0)
        Me.btnCsvOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCsvOutput.Name = "btnCsvOutput"
        Me.btnCsvOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnCsvOutput.TabIndex = 3
        Me.btnCsvOutput.Tag = "3"
        Me.btnCsvOutput.Text = "Csv出力"
        Me.btnCsvOutput.UseVisualStyleBackColor = False
        Me.btnCsvOutput.Visible = False
        '
        'btnExcelOutput
        '
        Me.btnExcelOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExcelOutput.BackColor = System.Drawing.Color.Navy
        Me.btnExcelOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnExcelOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnExcelOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcelOutput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExcelOutput.Location = New System.Drawing.Point(160, 0)
        Me.btnExcelOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExcelOutput.Name = "btnExcelOutput"
        Me.btnExcelOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnExcelOutput.TabIndex = 2
        Me.btnExcelOutput.Tag = "3"
        Me.btnExcelOutput.Text = "Excel出力"
        Me.btnExcelOutput.UseVisualStyleBackColor = False
        Me.btnExcelOutput.Visible = False
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.BackColor = System.Drawing.Color.Navy
        Me.btnImport.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnImport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.Location = New System.Drawing.Point(480, 0)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(0)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(80, 24)
        Me.btnImport.TabIndex = 6
        Me.btnImport.Tag = "3"
        Me.btnImport.Text = "取　込"
        Me.btnImport.UseVisualStyleBackColor = False
        Me.btnImport.Visible = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBack.Location = New System.Drawing.Point(800, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 10
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "戻　る"
        Me.btnBack.UseVisualStyleBackColor = False
        Me.btnBack.Visible = False
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.Navy
        Me.btnMenu.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnMenu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu.ForeColor = System.Drawing.Color.White
        Me.btnMenu.Location = New System.Drawing.Point(876, 0)
        Me.btnMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Size = New System.Drawing.Size(80, 24)
        Me.btnMenu.TabIndex = 11
        Me.btnMenu.Tag = "3"
        Me.btnMenu.Text = "閉じる"
        Me.btnMenu.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Controls.Add(Me.btnREG502)
        Me.pnlRunButton.Controls.Add(Me.btnMenu)
        Me.pnlRunButton.Controls.Add(Me.btnClear)
        Me.pnlRunButton.Controls.Add(Me.btnImport)
        Me.pnlRunButton.Controls.Add(Me.btnDisplay)
        Me.pnlRunButton.Controls.Add(Me.btnExecution)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Controls.Add(Me.btnCsvOutput)
        Me.pnlRunButton.Controls.Add(Me.btnOk)
        Me.pnlRunButton.Controls.Add(Me.btnExcelOutput)
        Me.pnlRunButton.Controls.Add(Me.btnMst000)
        Me.pnlRunButton.Controls.Add(Me.btnPrint)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 564)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(960, 24)
        Me.pnlRunButton.TabIndex = 90
        Me.pnlRunButton.Tag = "3"
        '
        'btnExecution
        '
        Me.btnExecution.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecution.BackColor = System.Drawing.Color.Navy
        Me.btnExecution.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnExecution.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnExecution.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExecution.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExecution.Location = New System.Drawing.Point(560, 0)
        Me.btnExecution.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExecution.Name = "btnExecution"
        Me.btnExecution.Size = New System.Drawing.Size(80, 24)
        Me.btnExecution.TabIndex = 7
        Me.btnExecution.Tag = "3"
        Me.btnExecution.Text = "実　行"
        Me.btnExecution.UseVisualStyleBackColor = False
        Me.btnExecution.Visible = False
        '
        'btnReg
        '
        Me.btnReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReg.BackColor = System.Drawing.Color.Navy
        Me.btnReg.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnReg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReg.ForeColor = System.Drawing.Color.White
        Me.btnReg.Location = New System.Drawing.Point(720, 0)
        Me.btnReg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 9
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.Navy
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOk.Location = New System.Drawing.Point(640, 0)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 8
        Me.btnOk.Tag = "3"
        Me.btnOk.Text = "Ｏ　Ｋ"
        Me.btnOk.UseVisualStyleBackColor = False
        Me.btnOk.Visible = False
        '
        'btnMst000
        '
        Me.btnMst000.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMst000.BackColor = System.Drawing.Color.Navy
        Me.btnMst000.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnMst000.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnMst000.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMst000.ForeColor = System.Drawing.Color.White
        Me.btnMst000.Location = New System.Drawing.Point(0, 0)
        Me.btnMst000.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMst000.Name = "btnMst000"
        Me.btnMst000.Size = New System.Drawing.Size(80, 24)
        Me.btnMst000.TabIndex = 0
        Me.btnMst000.Tag = "3"
        Me.btnMst000.Text = "リスト編集"
        Me.btnMst000.UseVisualStyleBackColor = False
        '
        'btnRevMonth
        '
        Me.btnRevMonth.Location = New System.Drawing.Point(16, 6)
        Me.btnRevMonth.Name = "btnRevMonth"
        Me.btnRevMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnRevMonth.TabIndex = 0
        Me.btnRevMonth.Text = "<<"
        Me.btnRevMonth.UseVisualStyleBackColor = True
        '
        'btnForwardMonth
        '
        Me.btnForwardMonth.Location = New System.Drawing.Point(124, 6)
        Me.btnForwardMonth.Name = "btnForwardMonth"
        Me.btnForwardMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnForwardMonth.TabIndex = 2
        Me.btnForwardMonth.Text = ">>"
        Me.btnForwardMonth.UseVisualStyleBackColor = True
        '
        'pnlSum
        '
        Me.pnlSum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSum.AutoScroll = True
        Me.pnlSum.BackColor = System.Drawing.SystemColors.Control
        Me.pnlSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSum.Location = New System.Drawing.Point(788, 36)
        Me.pnlSum.Name = "pnlSum"
        Me.pnlSum.Size = New System.Drawing.Size(152, 472)
        Me.pnlSum.TabIndex = 10
        '
        'LabelEx9
        '
        Me.LabelEx9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx9.AutoSize = True
        Me.LabelEx9.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx9.Location = New System.Drawing.Point(792, 20)
        Me.LabelEx9.Name = "LabelEx9"
        Me.LabelEx9.Size = New System.Drawing.Size(41, 12)
        Me.LabelEx9.TabIndex = 54
        Me.LabelEx9.Text = "月合計"
        '
        'idaDispDay
        '
        Me.idaDispDay.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM", "", "")
        Me.idaDispDay.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM", "", "")
        Me.idaDispDay.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaDispDay.Location = New System.Drawing.Point(52, 8)
        Me.idaDispDay.Name = "idaDispDay"
        Me.idaDispDay.Size = New System.Drawing.Size(68, 20)
        Me.idaDispDay.TabIndex = 1
        Me.idaDispDay.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Center
        Me.idaDispDay.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.idaDispDay.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'eshList
        '
        Me.eshList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshList.AutoSort = False
        Me.eshList.Data = CType(resources.GetObject("eshList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshList.Location = New System.Drawing.Point(16, 36)
        Me.eshList.Name = "eshList"
        Me.eshList.Size = New System.Drawing.Size(764, 472)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.Upper_and_Lower_Triangle
        Me.eshList.TabIndex = 6
        '
        'lblPeriodTitle
        '
        Me.lblPeriodTitle.AutoSize = True
        Me.lblPeriodTitle.Location = New System.Drawing.Point(180, 12)
        Me.lblPeriodTitle.Name = "lblPeriodTitle"
        Me.lblPeriodTitle.Size = New System.Drawing.Size(29, 12)
        Me.lblPeriodTitle.TabIndex = 127
        Me.lblPeriodTitle.Tag = ""
        Me.lblPeriodTitle.Text = "期間"
        Me.lblPeriodTitle.UseMnemonic = False
        '
        'lblPeriod
        '
        Me.lblPeriod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPeriod.Location = New System.Drawing.Point(216, 8)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(180, 20)
        Me.lblPeriod.TabIndex = 128
        Me.lblPeriod.Tag = "CD_"
        Me.lblPeriod.Text = "2009/99/99　～　9999/99/99"
        Me.lblPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPeriod.UseMnemonic = False
        '
        'iedUserCd
        '
        Me.iedUserCd.AutoPad = True
        Me.iedUserCd.HighlightText = True
        Me.iedUserCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedUserCd.LengthAsByte = True
        Me.iedUserCd.Location = New System.Drawing.Point(472, 8)
        Me.iedUserCd.MaxLength = 3
        Me.iedUserCd.Name = "iedUserCd"
        Me.iedUserCd.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedUserCd.Size = New System.Drawing.Size(72, 20)
        Me.iedUserCd.TabIndex = 4
        Me.iedUserCd.Tag = "USER_CD"
        Me.iedUserCd.Text = "XXXXXXXXXX"
        Me.iedUserCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedUserCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'btnUserCd
        '
        Me.btnUserCd.BackColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnUserCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUserCd.ForeColor = System.Drawing.Color.White
        Me.btnUserCd.Location = New System.Drawing.Point(411, 6)
        Me.btnUserCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnUserCd.Name = "btnUserCd"
        Me.btnUserCd.Size = New System.Drawing.Size(60, 24)
        Me.btnUserCd.TabIndex = 3
        Me.btnUserCd.Tag = "1"
        Me.btnUserCd.Text = "担当者"
        Me.btnUserCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUserCd.UseVisualStyleBackColor = False
        '
        'lblUserNm
        '
        Me.lblUserNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserNm.Location = New System.Drawing.Point(552, 8)
        Me.lblUserNm.Name = "lblUserNm"
        Me.lblUserNm.Size = New System.Drawing.Size(144, 20)
        Me.lblUserNm.TabIndex = 5
        Me.lblUserNm.Tag = "USER_CD"
        Me.lblUserNm.Text = "12345678901234567890"
        Me.lblUserNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserCd
        '
        Me.lblUserCd.AutoSize = True
        Me.lblUserCd.Location = New System.Drawing.Point(416, 12)
        Me.lblUserCd.Name = "lblUserCd"
        Me.lblUserCd.Size = New System.Drawing.Size(41, 12)
        Me.lblUserCd.TabIndex = 130
        Me.lblUserCd.Text = "担当者"
        Me.lblUserCd.UseMnemonic = False
        '
        'frmREG501
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(954, 588)
        Me.Controls.Add(Me.iedUserCd)
        Me.Controls.Add(Me.btnUserCd)
        Me.Controls.Add(Me.lblUserNm)
        Me.Controls.Add(Me.lblUserCd)
        Me.Controls.Add(Me.lblPeriodTitle)
        Me.Controls.Add(Me.lblPeriod)
        Me.Controls.Add(Me.LabelEx9)
        Me.Controls.Add(Me.pnlSum)
        Me.Controls.Add(Me.idaDispDay)
        Me.Controls.Add(Me.btnRevMonth)
        Me.Controls.Add(Me.btnForwardMonth)
        Me.Controls.Add(Me.eshList)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.pnlNote)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmREG501"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "勤怠表登録"
        Me.pnlNote.ResumeLayout(False)
        Me.pnlNote.PerformLayout()
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlNote As System.Windows.Forms.Panel
    Friend WithEvents Label4 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblRaColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents Label2 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblRhColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents Label1 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblSColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnREG502 As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
    Friend WithEvents btnCsvOutput As System.Windows.Forms.Button
    Friend WithEvents btnExcelOutput As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnMenu As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnExecution As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents idaDispDay As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents btnRevMonth As System.Windows.Forms.Button
    Friend WithEvents btnForwardMonth As System.Windows.Forms.Button
    Friend WithEvents pnlSum As System.Windows.Forms.Panel
    Friend WithEvents LabelEx9 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnMst000 As System.Windows.Forms.Button
    Friend WithEvents lblPeriodTitle As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblPeriod As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedUserCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnUserCd As System.Windows.Forms.Button
    Friend WithEvents lblUserNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblUserCd As TORVAVIK.Win.Controls.LabelEx
End Class
