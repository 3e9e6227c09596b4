<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLST000
    Inherits SolveRix.frmBase

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナに必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLST000))
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnMST = New System.Windows.Forms.Button
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx
        Me.grpSrc = New System.Windows.Forms.GroupBox
        Me.lblClassNm = New TORVAVIK.Win.Controls.LabelEx
        Me.icoClassNm = New TORVAVIK.Win.Controls.ComboEx
        Me.btnDisp = New System.Windows.Forms.Button
        Me.lblName = New TORVAVIK.Win.Controls.LabelEx
        Me.iedName = New TORVAVIK.Win.Controls.EditEx
        Me.lblCode = New TORVAVIK.Win.Controls.LabelEx
        Me.iedCode = New TORVAVIK.Win.Controls.EditEx
        Me.eshSubList = New TORVAVIK.Win.Controls.SheetEx
        Me.pnlRunButton.SuspendLayout()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSrc.SuspendLayout()
        CType(Me.icoClassNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eshSubList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.White
        Me.btnBack.Location = New System.Drawing.Point(440, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "戻　る"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.Navy
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(360, 0)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Tag = "3"
        Me.btnOk.Text = "Ｏ　Ｋ"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnMST)
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Controls.Add(Me.btnOk)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 513)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(518, 24)
        Me.pnlRunButton.TabIndex = 3
        Me.pnlRunButton.Tag = "3"
        '
        'btnMST
        '
        Me.btnMST.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMST.BackColor = System.Drawing.Color.Green
        Me.btnMST.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnMST.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnMST.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMST.ForeColor = System.Drawing.Color.White
        Me.btnMST.Location = New System.Drawing.Point(0, 0)
        Me.btnMST.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMST.Name = "btnMST"
        Me.btnMST.Size = New System.Drawing.Size(80, 24)
        Me.btnMST.TabIndex = 0
        Me.btnMST.Tag = "3"
        Me.btnMST.Text = "マスタ編集"
        Me.btnMST.UseVisualStyleBackColor = False
        '
        'eshList
        '
        Me.eshList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshList.AutoSort = True
        Me.eshList.Data = CType(resources.GetObject("eshList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshList.Location = New System.Drawing.Point(8, 120)
        Me.eshList.Name = "eshList"
        Me.eshList.Size = New System.Drawing.Size(496, 184)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.ArworString
        Me.eshList.TabIndex = 1
        '
        'grpSrc
        '
        Me.grpSrc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSrc.Controls.Add(Me.lblClassNm)
        Me.grpSrc.Controls.Add(Me.icoClassNm)
        Me.grpSrc.Controls.Add(Me.btnDisp)
        Me.grpSrc.Controls.Add(Me.lblName)
        Me.grpSrc.Controls.Add(Me.iedName)
        Me.grpSrc.Controls.Add(Me.lblCode)
        Me.grpSrc.Controls.Add(Me.iedCode)
        Me.grpSrc.Location = New System.Drawing.Point(8, 0)
        Me.grpSrc.Name = "grpSrc"
        Me.grpSrc.Size = New System.Drawing.Size(496, 112)
        Me.grpSrc.TabIndex = 0
        Me.grpSrc.TabStop = False
        '
        'lblClassNm
        '
        Me.lblClassNm.AutoSize = True
        Me.lblClassNm.Location = New System.Drawing.Point(192, 16)
        Me.lblClassNm.Name = "lblClassNm"
        Me.lblClassNm.Size = New System.Drawing.Size(47, 12)
        Me.lblClassNm.TabIndex = 2
        Me.lblClassNm.Text = "ClassNm"
        '
        'icoClassNm
        '
        Me.icoClassNm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoClassNm.IntegralHeight = False
        Me.icoClassNm.LengthAsByte = False
        Me.icoClassNm.Location = New System.Drawing.Point(192, 32)
        Me.icoClassNm.MaxLength = 0
        Me.icoClassNm.Name = "icoClassNm"
        Me.icoClassNm.Size = New System.Drawing.Size(200, 20)
        Me.icoClassNm.TabIndex = 3
        Me.icoClassNm.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoClassNm.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoClassNm.Value = ""
        '
        'btnDisp
        '
        Me.btnDisp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDisp.Location = New System.Drawing.Point(408, 78)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(80, 24)
        Me.btnDisp.TabIndex = 6
        Me.btnDisp.Text = "表　示"
        Me.btnDisp.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(16, 64)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(29, 12)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "Name"
        '
        'iedName
        '
        Me.iedName.HighlightText = True
        Me.iedName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedName.LengthAsByte = True
        Me.iedName.Location = New System.Drawing.Point(16, 80)
        Me.iedName.MaxLength = 60
        Me.iedName.Name = "iedName"
        Me.iedName.Size = New System.Drawing.Size(376, 20)
        Me.iedName.TabIndex = 5
        Me.iedName.Text = "ああああああああああああああああああああああああああああああ"
        Me.iedName.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedName.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Location = New System.Drawing.Point(16, 16)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(29, 12)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "Code"
        '
        'iedCode
        '
        Me.iedCode.HighlightText = True
        Me.iedCode.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedCode.LengthAsByte = True
        Me.iedCode.Location = New System.Drawing.Point(16, 32)
        Me.iedCode.MaxLength = 15
        Me.iedCode.Name = "iedCode"
        Me.iedCode.Size = New System.Drawing.Size(104, 20)
        Me.iedCode.TabIndex = 1
        Me.iedCode.Text = "XXXXXXXXXXXXXXX"
        Me.iedCode.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedCode.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'eshSubList
        '
        Me.eshSubList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshSubList.AutoSort = True
        Me.eshSubList.Data = CType(resources.GetObject("eshSubList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshSubList.Location = New System.Drawing.Point(8, 312)
        Me.eshSubList.Name = "eshSubList"
        Me.eshSubList.Size = New System.Drawing.Size(496, 184)
        Me.eshSubList.SortAscString = "▲"
        Me.eshSubList.SortDescString = "▼"
        Me.eshSubList.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.ArworString
        Me.eshSubList.TabIndex = 2
        '
        'frmLST000
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(512, 537)
        Me.Controls.Add(Me.eshList)
        Me.Controls.Add(Me.eshSubList)
        Me.Controls.Add(Me.grpSrc)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmLST000"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "マスタ一覧"
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSrc.ResumeLayout(False)
        Me.grpSrc.PerformLayout()
        CType(Me.icoClassNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eshSubList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents grpSrc As System.Windows.Forms.GroupBox
    Friend WithEvents lblCode As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedCode As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblName As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedName As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnDisp As System.Windows.Forms.Button
    Friend WithEvents lblClassNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnMST As System.Windows.Forms.Button
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents eshSubList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents icoClassNm As TORVAVIK.Win.Controls.ComboEx
End Class
