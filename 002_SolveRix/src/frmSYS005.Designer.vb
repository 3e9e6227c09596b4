<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class frmSYS005
    Inherits SolveRix.frmBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSYS005))
        Me.imgLogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.lblProductName = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblVersion = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblCopyright = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblCompanyName = New TORVAVIK.Win.Controls.LabelEx()
        Me.iedDescription = New TORVAVIK.Win.Controls.EditEx()
        Me.btnOKButton = New System.Windows.Forms.Button()
        Me.lblDeveloped = New TORVAVIK.Win.Controls.LabelEx()
        Me.picTitle = New System.Windows.Forms.PictureBox()
        CType(Me.imgLogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgLogoPictureBox
        '
        Me.imgLogoPictureBox.BackColor = System.Drawing.Color.White
        Me.imgLogoPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgLogoPictureBox.Image = CType(resources.GetObject("imgLogoPictureBox.Image"), System.Drawing.Image)
        Me.imgLogoPictureBox.Location = New System.Drawing.Point(320, 8)
        Me.imgLogoPictureBox.Name = "imgLogoPictureBox"
        Me.imgLogoPictureBox.Size = New System.Drawing.Size(192, 272)
        Me.imgLogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgLogoPictureBox.TabIndex = 5
        Me.imgLogoPictureBox.TabStop = False
        '
        'lblProductName
        '
        Me.lblProductName.AutoSize = True
        Me.lblProductName.BackColor = System.Drawing.Color.Transparent
        Me.lblProductName.Location = New System.Drawing.Point(200, 296)
        Me.lblProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblProductName.MaximumSize = New System.Drawing.Size(0, 16)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(41, 12)
        Me.lblProductName.TabIndex = 0
        Me.lblProductName.Text = "製品名"
        Me.lblProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProductName.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Location = New System.Drawing.Point(16, 76)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblVersion.MaximumSize = New System.Drawing.Size(0, 16)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(50, 12)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "バージョン"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Location = New System.Drawing.Point(16, 96)
        Me.lblCopyright.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblCopyright.MaximumSize = New System.Drawing.Size(0, 16)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(344, 12)
        Me.lblCopyright.TabIndex = 2
        Me.lblCopyright.Text = "Copyright(C) 2006 Sample Works Co. All Rights Reserved."
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyName.Location = New System.Drawing.Point(248, 296)
        Me.lblCompanyName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblCompanyName.MaximumSize = New System.Drawing.Size(0, 16)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(41, 12)
        Me.lblCompanyName.TabIndex = 3
        Me.lblCompanyName.Text = "会社名"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCompanyName.Visible = False
        '
        'iedDescription
        '
        Me.iedDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.iedDescription.AutoPad = False
        Me.iedDescription.BackColor = System.Drawing.Color.White
        Me.iedDescription.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.iedDescription.Location = New System.Drawing.Point(16, 120)
        Me.iedDescription.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.iedDescription.Multiline = True
        Me.iedDescription.Name = "iedDescription"
        Me.iedDescription.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedDescription.ReadOnly = True
        Me.iedDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.iedDescription.Size = New System.Drawing.Size(304, 162)
        Me.iedDescription.TabIndex = 4
        Me.iedDescription.TabStop = False
        Me.iedDescription.Text = resources.GetString("iedDescription.Text")
        '
        'btnOKButton
        '
        Me.btnOKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOKButton.Location = New System.Drawing.Point(433, 290)
        Me.btnOKButton.Name = "btnOKButton"
        Me.btnOKButton.Size = New System.Drawing.Size(75, 21)
        Me.btnOKButton.TabIndex = 6
        Me.btnOKButton.Text = "OK(&O)"
        '
        'lblDeveloped
        '
        Me.lblDeveloped.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDeveloped.AutoSize = True
        Me.lblDeveloped.BackColor = System.Drawing.Color.Transparent
        Me.lblDeveloped.ForeColor = System.Drawing.Color.Blue
        Me.lblDeveloped.Location = New System.Drawing.Point(16, 288)
        Me.lblDeveloped.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblDeveloped.MaximumSize = New System.Drawing.Size(0, 16)
        Me.lblDeveloped.Name = "lblDeveloped"
        Me.lblDeveloped.Size = New System.Drawing.Size(153, 12)
        Me.lblDeveloped.TabIndex = 5
        Me.lblDeveloped.Text = "Developed by Torvavik Corporation"
        Me.lblDeveloped.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picTitle
        '
        Me.picTitle.Image = My.Resources.SolveRix_LOGO
        Me.picTitle.Location = New System.Drawing.Point(8, 8)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(280, 56)
        Me.picTitle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTitle.TabIndex = 43
        Me.picTitle.TabStop = False
        '
        'frmSYS005
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(514, 318)
        Me.Controls.Add(Me.picTitle)
        Me.Controls.Add(Me.lblDeveloped)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.iedDescription)
        Me.Controls.Add(Me.btnOKButton)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.imgLogoPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSYS005"
        Me.Padding = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "バージョン情報"
        CType(Me.imgLogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgLogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents lblProductName As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblVersion As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblCopyright As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblCompanyName As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedDescription As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnOKButton As System.Windows.Forms.Button
    Friend WithEvents lblDeveloped As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents picTitle As System.Windows.Forms.PictureBox

End Class
