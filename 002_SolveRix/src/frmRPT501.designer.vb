<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRPT501
    Inherits SolveRix.frmBase

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRPT501))
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnExcelOutput = New System.Windows.Forms.Button
        Me.btnForwardMonth = New System.Windows.Forms.Button
        Me.btnRevMonth = New System.Windows.Forms.Button
        Me.idaDispDay = New TORVAVIK.Win.Controls.DateEx
        Me.grpOutCond = New System.Windows.Forms.GroupBox
        Me.iedUserCd = New TORVAVIK.Win.Controls.EditEx
        Me.btnUserCd = New System.Windows.Forms.Button
        Me.lblUserNm = New TORVAVIK.Win.Controls.LabelEx
        Me.lblUserCd = New TORVAVIK.Win.Controls.LabelEx
        Me.grpOutList = New System.Windows.Forms.GroupBox
        Me.chkWorkSheet = New TORVAVIK.Win.Controls.CheckBoxEx
        Me.chkAttendanceSheet = New TORVAVIK.Win.Controls.CheckBoxEx
        Me.pnlRunButton.SuspendLayout()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOutCond.SuspendLayout()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOutList.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Navy
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(456, 0)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Tag = "3"
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnPrint)
        Me.pnlRunButton.Controls.Add(Me.btnClose)
        Me.pnlRunButton.Controls.Add(Me.btnExcelOutput)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 248)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(544, 24)
        Me.pnlRunButton.TabIndex = 2
        Me.pnlRunButton.Tag = "3"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.BackColor = System.Drawing.Color.Navy
        Me.btnPrint.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.Location = New System.Drawing.Point(0, 0)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 24)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Tag = "3"
        Me.btnPrint.Text = "印　刷"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnExcelOutput
        '
        Me.btnExcelOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExcelOutput.BackColor = System.Drawing.Color.Navy
        Me.btnExcelOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnExcelOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnExcelOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcelOutput.ForeColor = System.Drawing.Color.White
        Me.btnExcelOutput.Location = New System.Drawing.Point(80, 0)
        Me.btnExcelOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExcelOutput.Name = "btnExcelOutput"
        Me.btnExcelOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnExcelOutput.TabIndex = 1
        Me.btnExcelOutput.Tag = "3"
        Me.btnExcelOutput.Text = "Excel出力"
        Me.btnExcelOutput.UseVisualStyleBackColor = False
        '
        'btnForwardMonth
        '
        Me.btnForwardMonth.Location = New System.Drawing.Point(140, 38)
        Me.btnForwardMonth.Name = "btnForwardMonth"
        Me.btnForwardMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnForwardMonth.TabIndex = 2
        Me.btnForwardMonth.Text = ">>"
        Me.btnForwardMonth.UseVisualStyleBackColor = True
        '
        'btnRevMonth
        '
        Me.btnRevMonth.Location = New System.Drawing.Point(32, 38)
        Me.btnRevMonth.Name = "btnRevMonth"
        Me.btnRevMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnRevMonth.TabIndex = 0
        Me.btnRevMonth.Text = "<<"
        Me.btnRevMonth.UseVisualStyleBackColor = True
        '
        'idaDispDay
        '
        Me.idaDispDay.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM", "", "")
        Me.idaDispDay.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM", "", "")
        Me.idaDispDay.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaDispDay.Location = New System.Drawing.Point(68, 40)
        Me.idaDispDay.Name = "idaDispDay"
        Me.idaDispDay.Size = New System.Drawing.Size(68, 20)
        Me.idaDispDay.TabIndex = 1
        Me.idaDispDay.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Center
        Me.idaDispDay.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaDispDay.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'grpOutCond
        '
        Me.grpOutCond.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOutCond.Controls.Add(Me.iedUserCd)
        Me.grpOutCond.Controls.Add(Me.btnUserCd)
        Me.grpOutCond.Controls.Add(Me.lblUserNm)
        Me.grpOutCond.Controls.Add(Me.idaDispDay)
        Me.grpOutCond.Controls.Add(Me.btnRevMonth)
        Me.grpOutCond.Controls.Add(Me.btnForwardMonth)
        Me.grpOutCond.Controls.Add(Me.lblUserCd)
        Me.grpOutCond.Location = New System.Drawing.Point(8, 72)
        Me.grpOutCond.Name = "grpOutCond"
        Me.grpOutCond.Size = New System.Drawing.Size(520, 168)
        Me.grpOutCond.TabIndex = 1
        Me.grpOutCond.TabStop = False
        Me.grpOutCond.Text = "出力条件"
        '
        'iedUserCd
        '
        Me.iedUserCd.AutoPad = True
        Me.iedUserCd.HighlightText = True
        Me.iedUserCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedUserCd.LengthAsByte = True
        Me.iedUserCd.Location = New System.Drawing.Point(88, 96)
        Me.iedUserCd.MaxLength = 3
        Me.iedUserCd.Name = "iedUserCd"
        Me.iedUserCd.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedUserCd.Size = New System.Drawing.Size(72, 20)
        Me.iedUserCd.TabIndex = 5
        Me.iedUserCd.Tag = "USER_CD"
        Me.iedUserCd.Text = "XXXXXXXXXX"
        Me.iedUserCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedUserCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'btnUserCd
        '
        Me.btnUserCd.BackColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnUserCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUserCd.ForeColor = System.Drawing.Color.White
        Me.btnUserCd.Location = New System.Drawing.Point(27, 94)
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
        Me.lblUserNm.Location = New System.Drawing.Point(168, 96)
        Me.lblUserNm.Name = "lblUserNm"
        Me.lblUserNm.Size = New System.Drawing.Size(144, 20)
        Me.lblUserNm.TabIndex = 6
        Me.lblUserNm.Tag = "USER_CD"
        Me.lblUserNm.Text = "12345678901234567890"
        Me.lblUserNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserCd
        '
        Me.lblUserCd.AutoSize = True
        Me.lblUserCd.Location = New System.Drawing.Point(32, 100)
        Me.lblUserCd.Name = "lblUserCd"
        Me.lblUserCd.Size = New System.Drawing.Size(41, 12)
        Me.lblUserCd.TabIndex = 4
        Me.lblUserCd.Text = "担当者"
        Me.lblUserCd.UseMnemonic = False
        '
        'grpOutList
        '
        Me.grpOutList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOutList.Controls.Add(Me.chkWorkSheet)
        Me.grpOutList.Controls.Add(Me.chkAttendanceSheet)
        Me.grpOutList.Location = New System.Drawing.Point(8, 8)
        Me.grpOutList.Name = "grpOutList"
        Me.grpOutList.Size = New System.Drawing.Size(520, 56)
        Me.grpOutList.TabIndex = 0
        Me.grpOutList.TabStop = False
        Me.grpOutList.Text = "出力帳票"
        '
        'chkWorkSheet
        '
        Me.chkWorkSheet.AutoSize = True
        Me.chkWorkSheet.Location = New System.Drawing.Point(120, 24)
        Me.chkWorkSheet.Modified = False
        Me.chkWorkSheet.Name = "chkWorkSheet"
        Me.chkWorkSheet.Size = New System.Drawing.Size(96, 16)
        Me.chkWorkSheet.TabIndex = 1
        Me.chkWorkSheet.Text = "交通費精算書"
        Me.chkWorkSheet.UseVisualStyleBackColor = True
        '
        'chkAttendanceSheet
        '
        Me.chkAttendanceSheet.AutoSize = True
        Me.chkAttendanceSheet.Location = New System.Drawing.Point(32, 24)
        Me.chkAttendanceSheet.Modified = False
        Me.chkAttendanceSheet.Name = "chkAttendanceSheet"
        Me.chkAttendanceSheet.Size = New System.Drawing.Size(60, 16)
        Me.chkAttendanceSheet.TabIndex = 0
        Me.chkAttendanceSheet.Text = "勤怠表"
        Me.chkAttendanceSheet.UseVisualStyleBackColor = True
        '
        'frmRPT501
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(538, 272)
        Me.Controls.Add(Me.grpOutList)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.grpOutCond)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmRPT501"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "勤怠表・交通費精算書出力"
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOutCond.ResumeLayout(False)
        Me.grpOutCond.PerformLayout()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOutList.ResumeLayout(False)
        Me.grpOutList.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnExcelOutput As System.Windows.Forms.Button
    Friend WithEvents btnForwardMonth As System.Windows.Forms.Button
    Friend WithEvents btnRevMonth As System.Windows.Forms.Button
    Friend WithEvents idaDispDay As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents grpOutCond As System.Windows.Forms.GroupBox
    Friend WithEvents grpOutList As System.Windows.Forms.GroupBox
    Friend WithEvents chkWorkSheet As TORVAVIK.Win.Controls.CheckBoxEx
    Friend WithEvents chkAttendanceSheet As TORVAVIK.Win.Controls.CheckBoxEx
    Friend WithEvents iedUserCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnUserCd As System.Windows.Forms.Button
    Friend WithEvents lblUserNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents lblUserCd As TORVAVIK.Win.Controls.LabelEx
End Class
