<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREG502
#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' デザイナ サポートに必要なコンストラクタ
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREG502))
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnMst000 = New System.Windows.Forms.Button
        Me.btnDisplay = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnReg = New System.Windows.Forms.Button
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx
        Me.idaDispDay = New TORVAVIK.Win.Controls.DateEx
        Me.btnRevMonth = New System.Windows.Forms.Button
        Me.btnForwardMonth = New System.Windows.Forms.Button
        Me.btnRevDay = New System.Windows.Forms.Button
        Me.btnForwardDay = New System.Windows.Forms.Button
        Me.lblPeriodTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblPeriod = New TORVAVIK.Win.Controls.LabelEx
        Me.iedUserCd = New TORVAVIK.Win.Controls.EditEx
        Me.btnUserCd = New System.Windows.Forms.Button
        Me.lblUserNm = New TORVAVIK.Win.Controls.LabelEx
        Me.lblUserCd = New TORVAVIK.Win.Controls.LabelEx
        Me.eshClip = New TORVAVIK.Win.Controls.SheetEx
        Me.pnlRunButton.SuspendLayout()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eshClip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnMst000)
        Me.pnlRunButton.Controls.Add(Me.btnDisplay)
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Location = New System.Drawing.Point(-4, 436)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(792, 24)
        Me.pnlRunButton.TabIndex = 7
        Me.pnlRunButton.Tag = "3"
        '
        'btnMst000
        '
        Me.btnMst000.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMst000.BackColor = System.Drawing.Color.Navy
        Me.btnMst000.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnMst000.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnMst000.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMst000.ForeColor = System.Drawing.Color.White
        Me.btnMst000.Location = New System.Drawing.Point(4, 0)
        Me.btnMst000.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMst000.Name = "btnMst000"
        Me.btnMst000.Size = New System.Drawing.Size(80, 24)
        Me.btnMst000.TabIndex = 0
        Me.btnMst000.Tag = "3"
        Me.btnMst000.Text = "リスト編集"
        Me.btnMst000.UseVisualStyleBackColor = False
        '
        'btnDisplay
        '
        Me.btnDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDisplay.BackColor = System.Drawing.Color.Navy
        Me.btnDisplay.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisplay.ForeColor = System.Drawing.Color.White
        Me.btnDisplay.Location = New System.Drawing.Point(324, 0)
        Me.btnDisplay.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(80, 24)
        Me.btnDisplay.TabIndex = 1
        Me.btnDisplay.Tag = "3"
        Me.btnDisplay.Text = "再表示"
        Me.btnDisplay.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.White
        Me.btnBack.Location = New System.Drawing.Point(704, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 3
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "閉じる"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnReg
        '
        Me.btnReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReg.BackColor = System.Drawing.Color.Navy
        Me.btnReg.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnReg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReg.ForeColor = System.Drawing.Color.White
        Me.btnReg.Location = New System.Drawing.Point(544, 0)
        Me.btnReg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 2
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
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
        Me.eshList.Size = New System.Drawing.Size(752, 376)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.CodeName
        Me.eshList.TabIndex = 6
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
        Me.idaDispDay.TextVAlign = GrapeCity.Win.Input.AlignVertical.Bottom
        Me.idaDispDay.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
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
        'btnRevDay
        '
        Me.btnRevDay.Location = New System.Drawing.Point(16, 6)
        Me.btnRevDay.Name = "btnRevDay"
        Me.btnRevDay.Size = New System.Drawing.Size(32, 24)
        Me.btnRevDay.TabIndex = 0
        Me.btnRevDay.Text = "<"
        Me.btnRevDay.UseVisualStyleBackColor = True
        '
        'btnForwardDay
        '
        Me.btnForwardDay.Location = New System.Drawing.Point(140, 6)
        Me.btnForwardDay.Name = "btnForwardDay"
        Me.btnForwardDay.Size = New System.Drawing.Size(32, 24)
        Me.btnForwardDay.TabIndex = 2
        Me.btnForwardDay.Text = ">"
        Me.btnForwardDay.UseVisualStyleBackColor = True
        '
        'lblPeriodTitle
        '
        Me.lblPeriodTitle.AutoSize = True
        Me.lblPeriodTitle.Location = New System.Drawing.Point(188, 12)
        Me.lblPeriodTitle.Name = "lblPeriodTitle"
        Me.lblPeriodTitle.Size = New System.Drawing.Size(29, 12)
        Me.lblPeriodTitle.TabIndex = 129
        Me.lblPeriodTitle.Tag = ""
        Me.lblPeriodTitle.Text = "期間"
        Me.lblPeriodTitle.UseMnemonic = False
        '
        'lblPeriod
        '
        Me.lblPeriod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPeriod.Location = New System.Drawing.Point(224, 8)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(180, 20)
        Me.lblPeriod.TabIndex = 130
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
        Me.iedUserCd.Location = New System.Drawing.Point(484, 8)
        Me.iedUserCd.MaxLength = 3
        Me.iedUserCd.Name = "iedUserCd"
        Me.iedUserCd.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedUserCd.Size = New System.Drawing.Size(72, 20)
        Me.iedUserCd.TabIndex = 4
        Me.iedUserCd.Tag = "USER_CD"
        Me.iedUserCd.Text = "XXXXXXXXXX"
        Me.iedUserCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedUserCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Bottom
        '
        'btnUserCd
        '
        Me.btnUserCd.BackColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnUserCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUserCd.ForeColor = System.Drawing.Color.White
        Me.btnUserCd.Location = New System.Drawing.Point(423, 6)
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
        Me.lblUserNm.Location = New System.Drawing.Point(564, 8)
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
        Me.lblUserCd.Location = New System.Drawing.Point(428, 12)
        Me.lblUserCd.Name = "lblUserCd"
        Me.lblUserCd.Size = New System.Drawing.Size(41, 12)
        Me.lblUserCd.TabIndex = 134
        Me.lblUserCd.Text = "担当者"
        Me.lblUserCd.UseMnemonic = False
        '
        'eshClip
        '
        Me.eshClip.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshClip.AutoSort = False
        Me.eshClip.Data = CType(resources.GetObject("eshClip.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshClip.Location = New System.Drawing.Point(16, 36)
        Me.eshClip.Name = "eshClip"
        Me.eshClip.Size = New System.Drawing.Size(752, 384)
        Me.eshClip.SortAscString = "▲"
        Me.eshClip.SortDescString = "▼"
        Me.eshClip.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.CodeName
        Me.eshClip.TabIndex = 137
        '
        'frmREG502
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(778, 460)
        Me.Controls.Add(Me.iedUserCd)
        Me.Controls.Add(Me.btnUserCd)
        Me.Controls.Add(Me.lblUserNm)
        Me.Controls.Add(Me.lblUserCd)
        Me.Controls.Add(Me.lblPeriodTitle)
        Me.Controls.Add(Me.lblPeriod)
        Me.Controls.Add(Me.btnForwardDay)
        Me.Controls.Add(Me.eshList)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.idaDispDay)
        Me.Controls.Add(Me.btnForwardMonth)
        Me.Controls.Add(Me.eshClip)
        Me.Controls.Add(Me.btnRevDay)
        Me.Controls.Add(Me.btnRevMonth)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmREG502"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "交通費精算書登録"
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eshClip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
    Friend WithEvents idaDispDay As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents btnRevMonth As System.Windows.Forms.Button
    Friend WithEvents btnForwardMonth As System.Windows.Forms.Button
    Friend WithEvents btnRevDay As System.Windows.Forms.Button
    Friend WithEvents btnForwardDay As System.Windows.Forms.Button
    Friend WithEvents btnMst000 As System.Windows.Forms.Button
    Friend WithEvents lblPeriodTitle As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblPeriod As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedUserCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnUserCd As System.Windows.Forms.Button
    Friend WithEvents lblUserNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblUserCd As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents eshClip As TORVAVIK.Win.Controls.SheetEx
#End Region

End Class
