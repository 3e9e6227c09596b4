<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSYS902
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSYS902))
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.grpMaster = New System.Windows.Forms.GroupBox
        Me.btnMstAllCancel = New System.Windows.Forms.Button
        Me.btnMstAllSelect = New System.Windows.Forms.Button
        Me.chkBmt015 = New System.Windows.Forms.CheckBox
        Me.chkBmt011 = New System.Windows.Forms.CheckBox
        Me.chkBmt012 = New System.Windows.Forms.CheckBox
        Me.chkBmt002 = New System.Windows.Forms.CheckBox
        Me.chkBmt001 = New System.Windows.Forms.CheckBox
        Me.btnMstExecution = New System.Windows.Forms.Button
        Me.grpData = New System.Windows.Forms.GroupBox
        Me.iedUserCd = New TORVAVIK.Win.Controls.EditEx
        Me.btnUserCd = New System.Windows.Forms.Button
        Me.lblUserNm = New TORVAVIK.Win.Controls.LabelEx
        Me.btnEstAllCancel = New System.Windows.Forms.Button
        Me.btnEstAllSelect = New System.Windows.Forms.Button
        Me.btnDisp = New System.Windows.Forms.Button
        Me.btnEstExecution = New System.Windows.Forms.Button
        Me.eshEstList = New TORVAVIK.Win.Controls.SheetEx
        Me.idaDtTo = New TORVAVIK.Win.Controls.DateEx
        Me.lblDtFrom = New TORVAVIK.Win.Controls.LabelEx
        Me.lblDt = New TORVAVIK.Win.Controls.LabelEx
        Me.idaDtFrom = New TORVAVIK.Win.Controls.DateEx
        Me.radDownload = New System.Windows.Forms.RadioButton
        Me.radUpload = New System.Windows.Forms.RadioButton
        Me.grpMasterConfig = New System.Windows.Forms.GroupBox
        Me.btnReg = New System.Windows.Forms.Button
        Me.chkMstAuto = New System.Windows.Forms.CheckBox
        Me.pnlRunButton.SuspendLayout()
        Me.grpMaster.SuspendLayout()
        Me.grpData.SuspendLayout()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eshEstList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaDtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaDtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMasterConfig.SuspendLayout()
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
        Me.btnClose.Location = New System.Drawing.Point(874, 0)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 0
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
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 564)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(960, 24)
        Me.pnlRunButton.TabIndex = 3
        Me.pnlRunButton.Tag = "3"
        '
        'grpMaster
        '
        Me.grpMaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMaster.Controls.Add(Me.btnMstAllCancel)
        Me.grpMaster.Controls.Add(Me.btnMstAllSelect)
        Me.grpMaster.Controls.Add(Me.chkBmt015)
        Me.grpMaster.Controls.Add(Me.chkBmt011)
        Me.grpMaster.Controls.Add(Me.chkBmt012)
        Me.grpMaster.Controls.Add(Me.chkBmt002)
        Me.grpMaster.Controls.Add(Me.chkBmt001)
        Me.grpMaster.Controls.Add(Me.btnMstExecution)
        Me.grpMaster.Location = New System.Drawing.Point(552, 72)
        Me.grpMaster.Name = "grpMaster"
        Me.grpMaster.Size = New System.Drawing.Size(392, 480)
        Me.grpMaster.TabIndex = 2
        Me.grpMaster.TabStop = False
        Me.grpMaster.Text = "マスタデータダウンロード"
        '
        'btnMstAllCancel
        '
        Me.btnMstAllCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMstAllCancel.Location = New System.Drawing.Point(96, 448)
        Me.btnMstAllCancel.Name = "btnMstAllCancel"
        Me.btnMstAllCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnMstAllCancel.TabIndex = 10
        Me.btnMstAllCancel.Text = "全解除"
        Me.btnMstAllCancel.UseVisualStyleBackColor = True
        '
        'btnMstAllSelect
        '
        Me.btnMstAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMstAllSelect.Location = New System.Drawing.Point(8, 448)
        Me.btnMstAllSelect.Name = "btnMstAllSelect"
        Me.btnMstAllSelect.Size = New System.Drawing.Size(80, 24)
        Me.btnMstAllSelect.TabIndex = 9
        Me.btnMstAllSelect.Text = "全選択"
        Me.btnMstAllSelect.UseVisualStyleBackColor = True
        '
        'chkBmt015
        '
        Me.chkBmt015.AutoSize = True
        Me.chkBmt015.Location = New System.Drawing.Point(32, 200)
        Me.chkBmt015.Name = "chkBmt015"
        Me.chkBmt015.Size = New System.Drawing.Size(96, 16)
        Me.chkBmt015.TabIndex = 4
        Me.chkBmt015.Text = "コンボマスタ"
        Me.chkBmt015.UseVisualStyleBackColor = True
        '
        'chkBmt011
        '
        Me.chkBmt011.AutoSize = True
        Me.chkBmt011.Location = New System.Drawing.Point(32, 40)
        Me.chkBmt011.Name = "chkBmt011"
        Me.chkBmt011.Size = New System.Drawing.Size(72, 16)
        Me.chkBmt011.TabIndex = 0
        Me.chkBmt011.Text = "基本情報"
        Me.chkBmt011.UseVisualStyleBackColor = True
        '
        'chkBmt012
        '
        Me.chkBmt012.AutoSize = True
        Me.chkBmt012.Location = New System.Drawing.Point(32, 160)
        Me.chkBmt012.Name = "chkBmt012"
        Me.chkBmt012.Size = New System.Drawing.Size(108, 16)
        Me.chkBmt012.TabIndex = 3
        Me.chkBmt012.Text = "会社休日マスタ"
        Me.chkBmt012.UseVisualStyleBackColor = True
        '
        'chkBmt002
        '
        Me.chkBmt002.AutoSize = True
        Me.chkBmt002.Location = New System.Drawing.Point(32, 120)
        Me.chkBmt002.Name = "chkBmt002"
        Me.chkBmt002.Size = New System.Drawing.Size(84, 16)
        Me.chkBmt002.TabIndex = 2
        Me.chkBmt002.Text = "部門マスタ"
        Me.chkBmt002.UseVisualStyleBackColor = True
        '
        'chkBmt001
        '
        Me.chkBmt001.AutoSize = True
        Me.chkBmt001.Location = New System.Drawing.Point(32, 80)
        Me.chkBmt001.Name = "chkBmt001"
        Me.chkBmt001.Size = New System.Drawing.Size(84, 16)
        Me.chkBmt001.TabIndex = 1
        Me.chkBmt001.Text = "氏名マスタ"
        Me.chkBmt001.UseVisualStyleBackColor = True
        '
        'btnMstExecution
        '
        Me.btnMstExecution.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMstExecution.Location = New System.Drawing.Point(304, 448)
        Me.btnMstExecution.Name = "btnMstExecution"
        Me.btnMstExecution.Size = New System.Drawing.Size(80, 24)
        Me.btnMstExecution.TabIndex = 11
        Me.btnMstExecution.Text = "実　行"
        Me.btnMstExecution.UseVisualStyleBackColor = True
        '
        'grpData
        '
        Me.grpData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpData.Controls.Add(Me.iedUserCd)
        Me.grpData.Controls.Add(Me.btnUserCd)
        Me.grpData.Controls.Add(Me.lblUserNm)
        Me.grpData.Controls.Add(Me.btnEstAllCancel)
        Me.grpData.Controls.Add(Me.btnEstAllSelect)
        Me.grpData.Controls.Add(Me.btnDisp)
        Me.grpData.Controls.Add(Me.btnEstExecution)
        Me.grpData.Controls.Add(Me.eshEstList)
        Me.grpData.Controls.Add(Me.idaDtTo)
        Me.grpData.Controls.Add(Me.lblDtFrom)
        Me.grpData.Controls.Add(Me.lblDt)
        Me.grpData.Controls.Add(Me.idaDtFrom)
        Me.grpData.Controls.Add(Me.radDownload)
        Me.grpData.Controls.Add(Me.radUpload)
        Me.grpData.Location = New System.Drawing.Point(8, 8)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(536, 544)
        Me.grpData.TabIndex = 0
        Me.grpData.TabStop = False
        Me.grpData.Text = "勤務時間・交通費データアップロード／ダウンロード"
        '
        'iedUserCd
        '
        Me.iedUserCd.AutoPad = True
        Me.iedUserCd.HighlightText = True
        Me.iedUserCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedUserCd.LengthAsByte = True
        Me.iedUserCd.Location = New System.Drawing.Point(104, 64)
        Me.iedUserCd.MaxLength = 3
        Me.iedUserCd.Name = "iedUserCd"
        Me.iedUserCd.PadString = "0"c
        Me.iedUserCd.Size = New System.Drawing.Size(72, 20)
        Me.iedUserCd.TabIndex = 3
        Me.iedUserCd.Tag = "SECTION_CD"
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
        Me.btnUserCd.Location = New System.Drawing.Point(19, 62)
        Me.btnUserCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnUserCd.Name = "btnUserCd"
        Me.btnUserCd.Size = New System.Drawing.Size(60, 24)
        Me.btnUserCd.TabIndex = 2
        Me.btnUserCd.Tag = "1"
        Me.btnUserCd.Text = "氏名"
        Me.btnUserCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUserCd.UseVisualStyleBackColor = False
        '
        'lblUserNm
        '
        Me.lblUserNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserNm.Location = New System.Drawing.Point(184, 64)
        Me.lblUserNm.Name = "lblUserNm"
        Me.lblUserNm.Size = New System.Drawing.Size(256, 20)
        Me.lblUserNm.TabIndex = 4
        Me.lblUserNm.Tag = "SECTION_CD"
        Me.lblUserNm.Text = "12345678901234567890"
        Me.lblUserNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEstAllCancel
        '
        Me.btnEstAllCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEstAllCancel.Location = New System.Drawing.Point(96, 512)
        Me.btnEstAllCancel.Name = "btnEstAllCancel"
        Me.btnEstAllCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnEstAllCancel.TabIndex = 12
        Me.btnEstAllCancel.Text = "全解除"
        Me.btnEstAllCancel.UseVisualStyleBackColor = True
        '
        'btnEstAllSelect
        '
        Me.btnEstAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEstAllSelect.Location = New System.Drawing.Point(8, 512)
        Me.btnEstAllSelect.Name = "btnEstAllSelect"
        Me.btnEstAllSelect.Size = New System.Drawing.Size(80, 24)
        Me.btnEstAllSelect.TabIndex = 11
        Me.btnEstAllSelect.Text = "全選択"
        Me.btnEstAllSelect.UseVisualStyleBackColor = True
        '
        'btnDisp
        '
        Me.btnDisp.Location = New System.Drawing.Point(448, 96)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(80, 24)
        Me.btnDisp.TabIndex = 9
        Me.btnDisp.Text = "表　示"
        Me.btnDisp.UseVisualStyleBackColor = True
        '
        'btnEstExecution
        '
        Me.btnEstExecution.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEstExecution.Location = New System.Drawing.Point(448, 512)
        Me.btnEstExecution.Name = "btnEstExecution"
        Me.btnEstExecution.Size = New System.Drawing.Size(80, 24)
        Me.btnEstExecution.TabIndex = 13
        Me.btnEstExecution.Text = "実　行"
        Me.btnEstExecution.UseVisualStyleBackColor = True
        '
        'eshEstList
        '
        Me.eshEstList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshEstList.AutoSort = True
        Me.eshEstList.Data = CType(resources.GetObject("eshEstList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshEstList.Location = New System.Drawing.Point(8, 128)
        Me.eshEstList.Name = "eshEstList"
        Me.eshEstList.Size = New System.Drawing.Size(520, 376)
        Me.eshEstList.SortAscString = "▲"
        Me.eshEstList.SortDescString = "▼"
        Me.eshEstList.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.DownString
        Me.eshEstList.TabIndex = 10
        '
        'idaDtTo
        '
        Me.idaDtTo.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM", "", "")
        Me.idaDtTo.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM", "", "")
        Me.idaDtTo.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaDtTo.Location = New System.Drawing.Point(204, 96)
        Me.idaDtTo.Name = "idaDtTo"
        Me.idaDtTo.Size = New System.Drawing.Size(68, 20)
        Me.idaDtTo.TabIndex = 8
        Me.idaDtTo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaDtTo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.idaDtTo.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'lblDtFrom
        '
        Me.lblDtFrom.AutoSize = True
        Me.lblDtFrom.Location = New System.Drawing.Point(180, 100)
        Me.lblDtFrom.Name = "lblDtFrom"
        Me.lblDtFrom.Size = New System.Drawing.Size(17, 12)
        Me.lblDtFrom.TabIndex = 7
        Me.lblDtFrom.Text = "～"
        Me.lblDtFrom.UseMnemonic = False
        '
        'lblDt
        '
        Me.lblDt.AutoSize = True
        Me.lblDt.Location = New System.Drawing.Point(24, 100)
        Me.lblDt.Name = "lblDt"
        Me.lblDt.Size = New System.Drawing.Size(53, 12)
        Me.lblDt.TabIndex = 5
        Me.lblDt.Text = "対象期間"
        Me.lblDt.UseMnemonic = False
        '
        'idaDtFrom
        '
        Me.idaDtFrom.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM", "", "")
        Me.idaDtFrom.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM", "", "")
        Me.idaDtFrom.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaDtFrom.Location = New System.Drawing.Point(104, 96)
        Me.idaDtFrom.Name = "idaDtFrom"
        Me.idaDtFrom.Size = New System.Drawing.Size(68, 20)
        Me.idaDtFrom.TabIndex = 6
        Me.idaDtFrom.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaDtFrom.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.idaDtFrom.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'radDownload
        '
        Me.radDownload.AutoSize = True
        Me.radDownload.Location = New System.Drawing.Point(144, 32)
        Me.radDownload.Name = "radDownload"
        Me.radDownload.Size = New System.Drawing.Size(95, 16)
        Me.radDownload.TabIndex = 1
        Me.radDownload.TabStop = True
        Me.radDownload.Text = "ダウンロード"
        Me.radDownload.UseVisualStyleBackColor = True
        '
        'radUpload
        '
        Me.radUpload.AutoSize = True
        Me.radUpload.Location = New System.Drawing.Point(24, 32)
        Me.radUpload.Name = "radUpload"
        Me.radUpload.Size = New System.Drawing.Size(95, 16)
        Me.radUpload.TabIndex = 0
        Me.radUpload.TabStop = True
        Me.radUpload.Text = "アップロード"
        Me.radUpload.UseVisualStyleBackColor = True
        '
        'grpMasterConfig
        '
        Me.grpMasterConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMasterConfig.Controls.Add(Me.btnReg)
        Me.grpMasterConfig.Controls.Add(Me.chkMstAuto)
        Me.grpMasterConfig.Location = New System.Drawing.Point(552, 8)
        Me.grpMasterConfig.Name = "grpMasterConfig"
        Me.grpMasterConfig.Size = New System.Drawing.Size(392, 56)
        Me.grpMasterConfig.TabIndex = 1
        Me.grpMasterConfig.TabStop = False
        Me.grpMasterConfig.Text = "マスタデータ設定"
        '
        'btnReg
        '
        Me.btnReg.Location = New System.Drawing.Point(304, 18)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 1
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = True
        '
        'chkMstAuto
        '
        Me.chkMstAuto.AutoSize = True
        Me.chkMstAuto.Location = New System.Drawing.Point(32, 24)
        Me.chkMstAuto.Name = "chkMstAuto"
        Me.chkMstAuto.Size = New System.Drawing.Size(240, 16)
        Me.chkMstAuto.TabIndex = 0
        Me.chkMstAuto.Text = "起動時に最新マスタをダウンロードする"
        Me.chkMstAuto.UseVisualStyleBackColor = True
        '
        'frmSYS902
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(954, 588)
        Me.Controls.Add(Me.grpMasterConfig)
        Me.Controls.Add(Me.grpData)
        Me.Controls.Add(Me.grpMaster)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmSYS902"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ISJexインターフェース"
        Me.pnlRunButton.ResumeLayout(False)
        Me.grpMaster.ResumeLayout(False)
        Me.grpMaster.PerformLayout()
        Me.grpData.ResumeLayout(False)
        Me.grpData.PerformLayout()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eshEstList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaDtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaDtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMasterConfig.ResumeLayout(False)
        Me.grpMasterConfig.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents grpMaster As System.Windows.Forms.GroupBox
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents radDownload As System.Windows.Forms.RadioButton
    Friend WithEvents radUpload As System.Windows.Forms.RadioButton
    Friend WithEvents idaDtTo As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents lblDtFrom As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblDt As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents idaDtFrom As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents eshEstList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents btnEstExecution As System.Windows.Forms.Button
    Friend WithEvents btnMstExecution As System.Windows.Forms.Button
    Friend WithEvents btnDisp As System.Windows.Forms.Button
    Friend WithEvents chkBmt001 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt012 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt002 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt015 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt011 As System.Windows.Forms.CheckBox
    Friend WithEvents grpMasterConfig As System.Windows.Forms.GroupBox
    Friend WithEvents chkMstAuto As System.Windows.Forms.CheckBox
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents btnEstAllCancel As System.Windows.Forms.Button
    Friend WithEvents btnEstAllSelect As System.Windows.Forms.Button
    Friend WithEvents btnMstAllCancel As System.Windows.Forms.Button
    Friend WithEvents btnMstAllSelect As System.Windows.Forms.Button
    Friend WithEvents iedUserCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnUserCd As System.Windows.Forms.Button
    Friend WithEvents lblUserNm As TORVAVIK.Win.Controls.LabelEx
End Class
