<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSYS901
    Inherits frmBase

#Region "Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    'フォームでコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSYS901))
        Me.pnlRunButton = New System.Windows.Forms.Panel()
        Me.btnDisplay = New System.Windows.Forms.Button()
        Me.btnReg = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpColor = New System.Windows.Forms.GroupBox()
        Me.btnNeedColor = New System.Windows.Forms.Button()
        Me.inuNeedColor = New TORVAVIK.Win.Controls.NumberEx()
        Me.btnReverceColor = New System.Windows.Forms.Button()
        Me.inuReverceColor = New TORVAVIK.Win.Controls.NumberEx()
        Me.btnGroupFColor = New System.Windows.Forms.Button()
        Me.inuGroupFColor = New TORVAVIK.Win.Controls.NumberEx()
        Me.btnGroupColor = New System.Windows.Forms.Button()
        Me.inuGroupColor = New TORVAVIK.Win.Controls.NumberEx()
        Me.btnFuncFColor = New System.Windows.Forms.Button()
        Me.inuFuncFColor = New TORVAVIK.Win.Controls.NumberEx()
        Me.btnFuncColor = New System.Windows.Forms.Button()
        Me.inuFuncColor = New TORVAVIK.Win.Controls.NumberEx()
        Me.grpSample = New System.Windows.Forms.GroupBox()
        Me.btnSample1 = New System.Windows.Forms.Button()
        Me.lblSample2 = New TORVAVIK.Win.Controls.LabelEx()
        Me.pnlSample1 = New System.Windows.Forms.Panel()
        Me.btnSample2 = New System.Windows.Forms.Button()
        Me.btnSample3 = New System.Windows.Forms.Button()
        Me.pnlSample2 = New System.Windows.Forms.Panel()
        Me.btnSample5 = New System.Windows.Forms.Button()
        Me.btnSample4 = New System.Windows.Forms.Button()
        Me.lblNeedColor = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblGroupFColor = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblFuncFColor = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblReverceColor = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblGroupColor = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblFuncColor = New TORVAVIK.Win.Controls.LabelEx()
        Me.pnlRunButton.SuspendLayout()
        Me.grpColor.SuspendLayout()
        CType(Me.inuNeedColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuReverceColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuGroupFColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuGroupColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuFuncFColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuFuncColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSample.SuspendLayout()
        Me.pnlSample1.SuspendLayout()
        Me.pnlSample2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnDisplay)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Controls.Add(Me.btnClose)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 352)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(504, 24)
        Me.pnlRunButton.TabIndex = 2
        Me.pnlRunButton.Tag = "3"
        '
        'btnDisplay
        '
        Me.btnDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDisplay.BackColor = System.Drawing.Color.Navy
        Me.btnDisplay.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisplay.ForeColor = System.Drawing.Color.White
        Me.btnDisplay.Location = New System.Drawing.Point(160, 0)
        Me.btnDisplay.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(80, 24)
        Me.btnDisplay.TabIndex = 0
        Me.btnDisplay.Tag = "3"
        Me.btnDisplay.Text = "再表示"
        Me.btnDisplay.UseVisualStyleBackColor = False
        '
        'btnReg
        '
        Me.btnReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReg.BackColor = System.Drawing.Color.Navy
        Me.btnReg.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnReg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReg.ForeColor = System.Drawing.Color.White
        Me.btnReg.Location = New System.Drawing.Point(336, 0)
        Me.btnReg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 1
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Navy
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(416, 0)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Tag = "3"
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'grpColor
        '
        Me.grpColor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpColor.Controls.Add(Me.btnNeedColor)
        Me.grpColor.Controls.Add(Me.inuNeedColor)
        Me.grpColor.Controls.Add(Me.btnReverceColor)
        Me.grpColor.Controls.Add(Me.inuReverceColor)
        Me.grpColor.Controls.Add(Me.btnGroupFColor)
        Me.grpColor.Controls.Add(Me.inuGroupFColor)
        Me.grpColor.Controls.Add(Me.btnGroupColor)
        Me.grpColor.Controls.Add(Me.inuGroupColor)
        Me.grpColor.Controls.Add(Me.btnFuncFColor)
        Me.grpColor.Controls.Add(Me.inuFuncFColor)
        Me.grpColor.Controls.Add(Me.btnFuncColor)
        Me.grpColor.Controls.Add(Me.inuFuncColor)
        Me.grpColor.Controls.Add(Me.grpSample)
        Me.grpColor.Controls.Add(Me.lblNeedColor)
        Me.grpColor.Controls.Add(Me.lblGroupFColor)
        Me.grpColor.Controls.Add(Me.lblFuncFColor)
        Me.grpColor.Controls.Add(Me.lblReverceColor)
        Me.grpColor.Controls.Add(Me.lblGroupColor)
        Me.grpColor.Controls.Add(Me.lblFuncColor)
        Me.grpColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpColor.Location = New System.Drawing.Point(8, 8)
        Me.grpColor.Name = "grpColor"
        Me.grpColor.Size = New System.Drawing.Size(480, 336)
        Me.grpColor.TabIndex = 0
        Me.grpColor.TabStop = False
        Me.grpColor.Text = "色設定"
        '
        'btnNeedColor
        '
        Me.btnNeedColor.BackColor = System.Drawing.Color.Green
        Me.btnNeedColor.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnNeedColor.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnNeedColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNeedColor.ForeColor = System.Drawing.Color.White
        Me.btnNeedColor.Location = New System.Drawing.Point(248, 32)
        Me.btnNeedColor.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNeedColor.Name = "btnNeedColor"
        Me.btnNeedColor.Size = New System.Drawing.Size(80, 24)
        Me.btnNeedColor.TabIndex = 3
        Me.btnNeedColor.Tag = "1"
        Me.btnNeedColor.Text = "必須入力色"
        Me.btnNeedColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNeedColor.UseVisualStyleBackColor = False
        '
        'inuNeedColor
        '
        Me.inuNeedColor.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuNeedColor.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuNeedColor.Format = New GrapeCity.Win.Input.NumberFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuNeedColor.HighlightText = True
        Me.inuNeedColor.Location = New System.Drawing.Point(336, 34)
        Me.inuNeedColor.MaxValue = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuNeedColor.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.inuNeedColor.Name = "inuNeedColor"
        Me.inuNeedColor.Size = New System.Drawing.Size(72, 20)
        Me.inuNeedColor.TabIndex = 4
        Me.inuNeedColor.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuNeedColor.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.inuNeedColor.Value = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuNeedColor.Visible = False
        '
        'btnReverceColor
        '
        Me.btnReverceColor.BackColor = System.Drawing.Color.Green
        Me.btnReverceColor.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnReverceColor.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnReverceColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReverceColor.ForeColor = System.Drawing.Color.White
        Me.btnReverceColor.Location = New System.Drawing.Point(16, 32)
        Me.btnReverceColor.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReverceColor.Name = "btnReverceColor"
        Me.btnReverceColor.Size = New System.Drawing.Size(80, 24)
        Me.btnReverceColor.TabIndex = 0
        Me.btnReverceColor.Tag = "1"
        Me.btnReverceColor.Text = "選択反転色"
        Me.btnReverceColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReverceColor.UseVisualStyleBackColor = False
        '
        'inuReverceColor
        '
        Me.inuReverceColor.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuReverceColor.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuReverceColor.Format = New GrapeCity.Win.Input.NumberFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuReverceColor.HighlightText = True
        Me.inuReverceColor.Location = New System.Drawing.Point(104, 34)
        Me.inuReverceColor.MaxValue = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuReverceColor.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.inuReverceColor.Name = "inuReverceColor"
        Me.inuReverceColor.Size = New System.Drawing.Size(72, 20)
        Me.inuReverceColor.TabIndex = 1
        Me.inuReverceColor.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuReverceColor.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.inuReverceColor.Value = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuReverceColor.Visible = False
        '
        'btnGroupFColor
        '
        Me.btnGroupFColor.BackColor = System.Drawing.Color.Green
        Me.btnGroupFColor.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnGroupFColor.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnGroupFColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGroupFColor.ForeColor = System.Drawing.Color.White
        Me.btnGroupFColor.Location = New System.Drawing.Point(248, 80)
        Me.btnGroupFColor.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGroupFColor.Name = "btnGroupFColor"
        Me.btnGroupFColor.Size = New System.Drawing.Size(80, 24)
        Me.btnGroupFColor.TabIndex = 9
        Me.btnGroupFColor.Tag = "1"
        Me.btnGroupFColor.Text = "分類文字色"
        Me.btnGroupFColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroupFColor.UseVisualStyleBackColor = False
        '
        'inuGroupFColor
        '
        Me.inuGroupFColor.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuGroupFColor.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuGroupFColor.Format = New GrapeCity.Win.Input.NumberFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuGroupFColor.HighlightText = True
        Me.inuGroupFColor.Location = New System.Drawing.Point(336, 82)
        Me.inuGroupFColor.MaxValue = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuGroupFColor.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.inuGroupFColor.Name = "inuGroupFColor"
        Me.inuGroupFColor.Size = New System.Drawing.Size(72, 20)
        Me.inuGroupFColor.TabIndex = 10
        Me.inuGroupFColor.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuGroupFColor.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.inuGroupFColor.Value = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuGroupFColor.Visible = False
        '
        'btnGroupColor
        '
        Me.btnGroupColor.BackColor = System.Drawing.Color.Green
        Me.btnGroupColor.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnGroupColor.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnGroupColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGroupColor.ForeColor = System.Drawing.Color.White
        Me.btnGroupColor.Location = New System.Drawing.Point(16, 80)
        Me.btnGroupColor.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGroupColor.Name = "btnGroupColor"
        Me.btnGroupColor.Size = New System.Drawing.Size(80, 24)
        Me.btnGroupColor.TabIndex = 6
        Me.btnGroupColor.Tag = "1"
        Me.btnGroupColor.Text = "分類背景色"
        Me.btnGroupColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroupColor.UseVisualStyleBackColor = False
        '
        'inuGroupColor
        '
        Me.inuGroupColor.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuGroupColor.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuGroupColor.Format = New GrapeCity.Win.Input.NumberFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuGroupColor.HighlightText = True
        Me.inuGroupColor.Location = New System.Drawing.Point(104, 82)
        Me.inuGroupColor.MaxValue = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuGroupColor.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.inuGroupColor.Name = "inuGroupColor"
        Me.inuGroupColor.Size = New System.Drawing.Size(72, 20)
        Me.inuGroupColor.TabIndex = 7
        Me.inuGroupColor.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuGroupColor.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.inuGroupColor.Value = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuGroupColor.Visible = False
        '
        'btnFuncFColor
        '
        Me.btnFuncFColor.BackColor = System.Drawing.Color.Green
        Me.btnFuncFColor.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnFuncFColor.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnFuncFColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFuncFColor.ForeColor = System.Drawing.Color.White
        Me.btnFuncFColor.Location = New System.Drawing.Point(248, 128)
        Me.btnFuncFColor.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFuncFColor.Name = "btnFuncFColor"
        Me.btnFuncFColor.Size = New System.Drawing.Size(80, 24)
        Me.btnFuncFColor.TabIndex = 15
        Me.btnFuncFColor.Tag = "1"
        Me.btnFuncFColor.Text = "機能文字色"
        Me.btnFuncFColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFuncFColor.UseVisualStyleBackColor = False
        '
        'inuFuncFColor
        '
        Me.inuFuncFColor.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuFuncFColor.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuFuncFColor.Format = New GrapeCity.Win.Input.NumberFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuFuncFColor.HighlightText = True
        Me.inuFuncFColor.Location = New System.Drawing.Point(336, 130)
        Me.inuFuncFColor.MaxValue = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuFuncFColor.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.inuFuncFColor.Name = "inuFuncFColor"
        Me.inuFuncFColor.Size = New System.Drawing.Size(72, 20)
        Me.inuFuncFColor.TabIndex = 16
        Me.inuFuncFColor.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuFuncFColor.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.inuFuncFColor.Value = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuFuncFColor.Visible = False
        '
        'btnFuncColor
        '
        Me.btnFuncColor.BackColor = System.Drawing.Color.Green
        Me.btnFuncColor.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnFuncColor.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnFuncColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFuncColor.ForeColor = System.Drawing.Color.White
        Me.btnFuncColor.Location = New System.Drawing.Point(16, 128)
        Me.btnFuncColor.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFuncColor.Name = "btnFuncColor"
        Me.btnFuncColor.Size = New System.Drawing.Size(80, 24)
        Me.btnFuncColor.TabIndex = 12
        Me.btnFuncColor.Tag = "1"
        Me.btnFuncColor.Text = "機能背景色"
        Me.btnFuncColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFuncColor.UseVisualStyleBackColor = False
        '
        'inuFuncColor
        '
        Me.inuFuncColor.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuFuncColor.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuFuncColor.Format = New GrapeCity.Win.Input.NumberFormat("##,###,##0", "", "", "-", "", "", "")
        Me.inuFuncColor.HighlightText = True
        Me.inuFuncColor.Location = New System.Drawing.Point(104, 130)
        Me.inuFuncColor.MaxValue = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuFuncColor.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.inuFuncColor.Name = "inuFuncColor"
        Me.inuFuncColor.Size = New System.Drawing.Size(72, 20)
        Me.inuFuncColor.TabIndex = 13
        Me.inuFuncColor.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuFuncColor.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.inuFuncColor.Value = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.inuFuncColor.Visible = False
        '
        'grpSample
        '
        Me.grpSample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSample.Controls.Add(Me.btnSample1)
        Me.grpSample.Controls.Add(Me.lblSample2)
        Me.grpSample.Controls.Add(Me.pnlSample1)
        Me.grpSample.Controls.Add(Me.pnlSample2)
        Me.grpSample.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSample.Location = New System.Drawing.Point(16, 176)
        Me.grpSample.Name = "grpSample"
        Me.grpSample.Size = New System.Drawing.Size(448, 144)
        Me.grpSample.TabIndex = 18
        Me.grpSample.TabStop = False
        Me.grpSample.Text = "サンプル"
        '
        'btnSample1
        '
        Me.btnSample1.BackColor = System.Drawing.Color.Green
        Me.btnSample1.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnSample1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnSample1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSample1.ForeColor = System.Drawing.Color.White
        Me.btnSample1.Location = New System.Drawing.Point(8, 16)
        Me.btnSample1.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSample1.Name = "btnSample1"
        Me.btnSample1.Size = New System.Drawing.Size(80, 24)
        Me.btnSample1.TabIndex = 0
        Me.btnSample1.TabStop = False
        Me.btnSample1.Tag = "1"
        Me.btnSample1.Text = "検索"
        Me.btnSample1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSample1.UseVisualStyleBackColor = False
        '
        'lblSample2
        '
        Me.lblSample2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSample2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSample2.Location = New System.Drawing.Point(96, 18)
        Me.lblSample2.Name = "lblSample2"
        Me.lblSample2.Size = New System.Drawing.Size(344, 20)
        Me.lblSample2.TabIndex = 1
        Me.lblSample2.Text = "必須入力"
        Me.lblSample2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSample1
        '
        Me.pnlSample1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSample1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnlSample1.Controls.Add(Me.btnSample2)
        Me.pnlSample1.Controls.Add(Me.btnSample3)
        Me.pnlSample1.Location = New System.Drawing.Point(8, 64)
        Me.pnlSample1.Name = "pnlSample1"
        Me.pnlSample1.Size = New System.Drawing.Size(432, 24)
        Me.pnlSample1.TabIndex = 2
        Me.pnlSample1.Tag = "2"
        '
        'btnSample2
        '
        Me.btnSample2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnSample2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnSample2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnSample2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSample2.ForeColor = System.Drawing.Color.Black
        Me.btnSample2.Location = New System.Drawing.Point(0, 0)
        Me.btnSample2.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSample2.Name = "btnSample2"
        Me.btnSample2.Size = New System.Drawing.Size(80, 24)
        Me.btnSample2.TabIndex = 0
        Me.btnSample2.TabStop = False
        Me.btnSample2.Tag = "2"
        Me.btnSample2.Text = "背景色変更"
        Me.btnSample2.UseVisualStyleBackColor = False
        '
        'btnSample3
        '
        Me.btnSample3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnSample3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnSample3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnSample3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSample3.ForeColor = System.Drawing.Color.Black
        Me.btnSample3.Location = New System.Drawing.Point(80, 0)
        Me.btnSample3.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSample3.Name = "btnSample3"
        Me.btnSample3.Size = New System.Drawing.Size(80, 24)
        Me.btnSample3.TabIndex = 1
        Me.btnSample3.TabStop = False
        Me.btnSample3.Tag = "2"
        Me.btnSample3.Text = "文字色変更"
        Me.btnSample3.UseVisualStyleBackColor = False
        '
        'pnlSample2
        '
        Me.pnlSample2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSample2.BackColor = System.Drawing.Color.Green
        Me.pnlSample2.Controls.Add(Me.btnSample5)
        Me.pnlSample2.Controls.Add(Me.btnSample4)
        Me.pnlSample2.Location = New System.Drawing.Point(8, 112)
        Me.pnlSample2.Name = "pnlSample2"
        Me.pnlSample2.Size = New System.Drawing.Size(432, 24)
        Me.pnlSample2.TabIndex = 3
        Me.pnlSample2.Tag = "3"
        '
        'btnSample5
        '
        Me.btnSample5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSample5.BackColor = System.Drawing.Color.Green
        Me.btnSample5.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnSample5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnSample5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSample5.ForeColor = System.Drawing.Color.White
        Me.btnSample5.Location = New System.Drawing.Point(352, 0)
        Me.btnSample5.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSample5.Name = "btnSample5"
        Me.btnSample5.Size = New System.Drawing.Size(80, 24)
        Me.btnSample5.TabIndex = 1
        Me.btnSample5.TabStop = False
        Me.btnSample5.Tag = "3"
        Me.btnSample5.Text = "文字色変更"
        Me.btnSample5.UseVisualStyleBackColor = False
        '
        'btnSample4
        '
        Me.btnSample4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSample4.BackColor = System.Drawing.Color.Green
        Me.btnSample4.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnSample4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnSample4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSample4.ForeColor = System.Drawing.Color.White
        Me.btnSample4.Location = New System.Drawing.Point(272, 0)
        Me.btnSample4.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSample4.Name = "btnSample4"
        Me.btnSample4.Size = New System.Drawing.Size(80, 24)
        Me.btnSample4.TabIndex = 0
        Me.btnSample4.TabStop = False
        Me.btnSample4.Tag = "3"
        Me.btnSample4.Text = "背景色変更"
        Me.btnSample4.UseVisualStyleBackColor = False
        '
        'lblNeedColor
        '
        Me.lblNeedColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNeedColor.Location = New System.Drawing.Point(336, 34)
        Me.lblNeedColor.Name = "lblNeedColor"
        Me.lblNeedColor.Size = New System.Drawing.Size(108, 20)
        Me.lblNeedColor.TabIndex = 5
        Me.lblNeedColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGroupFColor
        '
        Me.lblGroupFColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGroupFColor.Location = New System.Drawing.Point(336, 82)
        Me.lblGroupFColor.Name = "lblGroupFColor"
        Me.lblGroupFColor.Size = New System.Drawing.Size(108, 20)
        Me.lblGroupFColor.TabIndex = 11
        Me.lblGroupFColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFuncFColor
        '
        Me.lblFuncFColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFuncFColor.Location = New System.Drawing.Point(336, 130)
        Me.lblFuncFColor.Name = "lblFuncFColor"
        Me.lblFuncFColor.Size = New System.Drawing.Size(108, 20)
        Me.lblFuncFColor.TabIndex = 17
        Me.lblFuncFColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReverceColor
        '
        Me.lblReverceColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReverceColor.Location = New System.Drawing.Point(104, 34)
        Me.lblReverceColor.Name = "lblReverceColor"
        Me.lblReverceColor.Size = New System.Drawing.Size(108, 20)
        Me.lblReverceColor.TabIndex = 2
        Me.lblReverceColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGroupColor
        '
        Me.lblGroupColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGroupColor.Location = New System.Drawing.Point(104, 82)
        Me.lblGroupColor.Name = "lblGroupColor"
        Me.lblGroupColor.Size = New System.Drawing.Size(108, 20)
        Me.lblGroupColor.TabIndex = 8
        Me.lblGroupColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFuncColor
        '
        Me.lblFuncColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFuncColor.Location = New System.Drawing.Point(104, 130)
        Me.lblFuncColor.Name = "lblFuncColor"
        Me.lblFuncColor.Size = New System.Drawing.Size(108, 20)
        Me.lblFuncColor.TabIndex = 14
        Me.lblFuncColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSYS901
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(498, 376)
        Me.Controls.Add(Me.grpColor)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmSYS901"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "システムプロパティ"
        Me.pnlRunButton.ResumeLayout(False)
        Me.grpColor.ResumeLayout(False)
        CType(Me.inuNeedColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuReverceColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuGroupFColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuGroupColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuFuncFColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuFuncColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSample.ResumeLayout(False)
        Me.pnlSample1.ResumeLayout(False)
        Me.pnlSample2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents grpColor As System.Windows.Forms.GroupBox
    Friend WithEvents grpSample As System.Windows.Forms.GroupBox
    Friend WithEvents pnlSample2 As System.Windows.Forms.Panel
    Friend WithEvents btnSample5 As System.Windows.Forms.Button
    Friend WithEvents btnSample4 As System.Windows.Forms.Button
    Friend WithEvents pnlSample1 As System.Windows.Forms.Panel
    Friend WithEvents btnSample2 As System.Windows.Forms.Button
    Friend WithEvents btnSample3 As System.Windows.Forms.Button
    Friend WithEvents lblSample2 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents inuFuncColor As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents btnSample1 As System.Windows.Forms.Button
    Friend WithEvents btnFuncColor As System.Windows.Forms.Button
    Friend WithEvents btnNeedColor As System.Windows.Forms.Button
    Friend WithEvents inuNeedColor As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents btnReverceColor As System.Windows.Forms.Button
    Friend WithEvents inuReverceColor As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents btnGroupFColor As System.Windows.Forms.Button
    Friend WithEvents inuGroupFColor As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents btnGroupColor As System.Windows.Forms.Button
    Friend WithEvents inuGroupColor As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents btnFuncFColor As System.Windows.Forms.Button
    Friend WithEvents inuFuncFColor As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents lblFuncColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblNeedColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblReverceColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblGroupFColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblGroupColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblFuncFColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
#End Region
End Class
