Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRPT503
    Inherits frmBase

    'フォームは Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRPT503))
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnExcelOutput = New System.Windows.Forms.Button
        Me.grpOutCond = New System.Windows.Forms.GroupBox
        Me.lblWorkDt = New TORVAVIK.Win.Controls.LabelEx
        Me.lblWorkDtFrom = New TORVAVIK.Win.Controls.LabelEx
        Me.iedUserCd = New TORVAVIK.Win.Controls.EditEx
        Me.lblUserNm = New TORVAVIK.Win.Controls.LabelEx
        Me.idaWorkDtTo = New TORVAVIK.Win.Controls.DateEx
        Me.idaWorkDtFrom = New TORVAVIK.Win.Controls.DateEx
        Me.btnUserCd = New System.Windows.Forms.Button
        Me.pnlRunButton.SuspendLayout()
        Me.grpOutCond.SuspendLayout()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaWorkDtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaWorkDtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnClose.TabIndex = 1
        Me.btnClose.Tag = "3"
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnClose)
        Me.pnlRunButton.Controls.Add(Me.btnExcelOutput)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 248)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(544, 24)
        Me.pnlRunButton.TabIndex = 1
        Me.pnlRunButton.Tag = "3"
        '
        'btnExcelOutput
        '
        Me.btnExcelOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExcelOutput.BackColor = System.Drawing.Color.Navy
        Me.btnExcelOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnExcelOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnExcelOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcelOutput.ForeColor = System.Drawing.Color.White
        Me.btnExcelOutput.Location = New System.Drawing.Point(0, 0)
        Me.btnExcelOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExcelOutput.Name = "btnExcelOutput"
        Me.btnExcelOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnExcelOutput.TabIndex = 0
        Me.btnExcelOutput.Tag = "3"
        Me.btnExcelOutput.Text = "Excel出力"
        Me.btnExcelOutput.UseVisualStyleBackColor = False
        '
        'grpOutCond
        '
        Me.grpOutCond.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOutCond.Controls.Add(Me.lblWorkDt)
        Me.grpOutCond.Controls.Add(Me.lblWorkDtFrom)
        Me.grpOutCond.Controls.Add(Me.iedUserCd)
        Me.grpOutCond.Controls.Add(Me.lblUserNm)
        Me.grpOutCond.Controls.Add(Me.idaWorkDtTo)
        Me.grpOutCond.Controls.Add(Me.idaWorkDtFrom)
        Me.grpOutCond.Controls.Add(Me.btnUserCd)
        Me.grpOutCond.Location = New System.Drawing.Point(8, 8)
        Me.grpOutCond.Name = "grpOutCond"
        Me.grpOutCond.Size = New System.Drawing.Size(520, 232)
        Me.grpOutCond.TabIndex = 0
        Me.grpOutCond.TabStop = False
        Me.grpOutCond.Text = "出力条件"
        '
        'lblWorkDt
        '
        Me.lblWorkDt.AutoSize = True
        Me.lblWorkDt.Location = New System.Drawing.Point(32, 68)
        Me.lblWorkDt.Name = "lblWorkDt"
        Me.lblWorkDt.Size = New System.Drawing.Size(53, 12)
        Me.lblWorkDt.TabIndex = 0
        Me.lblWorkDt.Text = "対象期間"
        Me.lblWorkDt.UseMnemonic = False
        '
        'lblWorkDtFrom
        '
        Me.lblWorkDtFrom.AutoSize = True
        Me.lblWorkDtFrom.Location = New System.Drawing.Point(176, 68)
        Me.lblWorkDtFrom.Name = "lblWorkDtFrom"
        Me.lblWorkDtFrom.Size = New System.Drawing.Size(17, 12)
        Me.lblWorkDtFrom.TabIndex = 2
        Me.lblWorkDtFrom.Text = "～"
        Me.lblWorkDtFrom.UseMnemonic = False
        '
        'iedUserCd
        '
        Me.iedUserCd.AutoPad = True
        Me.iedUserCd.HighlightText = True
        Me.iedUserCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedUserCd.LengthAsByte = True
        Me.iedUserCd.Location = New System.Drawing.Point(96, 136)
        Me.iedUserCd.MaxLength = 3
        Me.iedUserCd.Name = "iedUserCd"
        Me.iedUserCd.PadString = CType("0", Char)
        Me.iedUserCd.Size = New System.Drawing.Size(72, 20)
        Me.iedUserCd.TabIndex = 6
        Me.iedUserCd.Tag = "USER_CD"
        Me.iedUserCd.Text = "XXXXXXXXXX"
        Me.iedUserCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedUserCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblUserNm
        '
        Me.lblUserNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserNm.Location = New System.Drawing.Point(176, 136)
        Me.lblUserNm.Name = "lblUserNm"
        Me.lblUserNm.Size = New System.Drawing.Size(144, 20)
        Me.lblUserNm.TabIndex = 7
        Me.lblUserNm.Tag = "USER_CD"
        Me.lblUserNm.Text = "12345678901234567890"
        Me.lblUserNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'idaWorkDtTo
        '
        Me.idaWorkDtTo.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM", "", "")
        Me.idaWorkDtTo.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM", "", "")
        Me.idaWorkDtTo.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaWorkDtTo.Location = New System.Drawing.Point(200, 64)
        Me.idaWorkDtTo.Name = "idaWorkDtTo"
        Me.idaWorkDtTo.Size = New System.Drawing.Size(68, 20)
        Me.idaWorkDtTo.TabIndex = 3
        Me.idaWorkDtTo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Center
        Me.idaWorkDtTo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaWorkDtTo.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'idaWorkDtFrom
        '
        Me.idaWorkDtFrom.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM", "", "")
        Me.idaWorkDtFrom.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM", "", "")
        Me.idaWorkDtFrom.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaWorkDtFrom.Location = New System.Drawing.Point(96, 64)
        Me.idaWorkDtFrom.Name = "idaWorkDtFrom"
        Me.idaWorkDtFrom.Size = New System.Drawing.Size(68, 20)
        Me.idaWorkDtFrom.TabIndex = 1
        Me.idaWorkDtFrom.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Center
        Me.idaWorkDtFrom.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaWorkDtFrom.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'btnUserCd
        '
        Me.btnUserCd.BackColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnUserCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUserCd.ForeColor = System.Drawing.Color.White
        Me.btnUserCd.Location = New System.Drawing.Point(27, 134)
        Me.btnUserCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnUserCd.Name = "btnUserCd"
        Me.btnUserCd.Size = New System.Drawing.Size(60, 24)
        Me.btnUserCd.TabIndex = 4
        Me.btnUserCd.Tag = "1"
        Me.btnUserCd.Text = "担当者"
        Me.btnUserCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUserCd.UseVisualStyleBackColor = False
        '
        'frmRPT503
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(538, 272)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.grpOutCond)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmRPT503"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "月別勤務時間・交通費集計表"
        Me.pnlRunButton.ResumeLayout(False)
        Me.grpOutCond.ResumeLayout(False)
        Me.grpOutCond.PerformLayout()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaWorkDtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaWorkDtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnExcelOutput As System.Windows.Forms.Button
    Friend WithEvents grpOutCond As System.Windows.Forms.GroupBox
    Friend WithEvents idaWorkDtTo As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents idaWorkDtFrom As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents iedUserCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnUserCd As System.Windows.Forms.Button
    Friend WithEvents lblUserNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblWorkDt As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblWorkDtFrom As TORVAVIK.Win.Controls.LabelEx
End Class
