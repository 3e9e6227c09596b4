<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREG500
    Inherits System.Windows.Forms.Form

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuREG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuREG501 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuREG502 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMST = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMST001 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMST002 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRPT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRPT501 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRPT503 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSYS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSYS004 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSYS901 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSYS902 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSYS005 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtSearch = New System.Windows.Forms.ToolStripComboBox()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnuMain.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuREG, Me.mnuMST, Me.mnuRPT, Me.mnuSYS, Me.mnuEnd, Me.txtSearch})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1008, 27)
        Me.mnuMain.TabIndex = 0
        '
        'mnuREG
        '
        Me.mnuREG.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuREG501, Me.mnuREG502})
        Me.mnuREG.Name = "mnuREG"
        Me.mnuREG.Text = "登録(&R)"
        '
        'mnuREG501
        '
        Me.mnuREG501.Name = "mnuREG501"
        Me.mnuREG501.Text = "勤怠表登録"
        '
        'mnuREG502
        '
        Me.mnuREG502.Name = "mnuREG502"
        Me.mnuREG502.Text = "交通費精算書登録"
        '
        'mnuMST
        '
        Me.mnuMST.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMST001, Me.mnuMST002})
        Me.mnuMST.Name = "mnuMST"
        Me.mnuMST.Text = "マスタ(&M)"
        '
        'mnuMST001
        '
        Me.mnuMST001.Name = "mnuMST001"
        Me.mnuMST001.Text = "氏名マスタメンテナンス"
        '
        'mnuMST002
        '
        Me.mnuMST002.Name = "mnuMST002"
        Me.mnuMST002.Text = "部門マスタメンテナンス"
        '
        'mnuRPT
        '
        Me.mnuRPT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRPT501, Me.mnuRPT503})
        Me.mnuRPT.Name = "mnuRPT"
        Me.mnuRPT.Text = "帳票(&P)"
        '
        'mnuRPT501
        '
        Me.mnuRPT501.Name = "mnuRPT501"
        Me.mnuRPT501.Text = "勤怠表・交通費精算書出力"
        '
        'mnuRPT503
        '
        Me.mnuRPT503.Name = "mnuRPT503"
        Me.mnuRPT503.Text = "月別勤務時間・交通費集計表"
        '
        'mnuSYS
        '
        Me.mnuSYS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSYS004, Me.mnuSYS901, Me.mnuSYS902, Me.mnuSYS005})
        Me.mnuSYS.Name = "mnuSYS"
        Me.mnuSYS.Text = "システム(&S)"
        '
        'mnuSYS004
        '
        Me.mnuSYS004.Name = "mnuSYS004"
        Me.mnuSYS004.Text = "パスワード変更"
        '
        'mnuSYS901
        '
        Me.mnuSYS901.Name = "mnuSYS901"
        Me.mnuSYS901.Text = "システムプロパティ"
        '
        'mnuSYS902
        '
        Me.mnuSYS902.Name = "mnuSYS902"
        Me.mnuSYS902.Text = "ISJexインターフェース"
        '
        'mnuSYS005
        '
        Me.mnuSYS005.Name = "mnuSYS005"
        Me.mnuSYS005.Text = "バージョン情報"
        '
        'mnuEnd
        '
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Text = "終了(&X)"
        '
        'txtSearch
        '
        Me.txtSearch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(200, 23)
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.stsMain.Location = New System.Drawing.Point(0, 578)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Size = New System.Drawing.Size(1008, 22)
        Me.stsMain.TabIndex = 1
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'frmREG500
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 600)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmREG500"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SolveRix"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuREG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuREG501 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuREG502 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST001 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST002 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRPT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRPT501 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRPT503 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSYS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSYS004 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSYS901 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSYS902 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSYS005 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSearch As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
End Class
