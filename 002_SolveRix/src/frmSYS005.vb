' Shows the application's version information: on load it fills the caption, title image and
' labels from the assembly's metadata and the user's type. The logo picture box can be dragged
' with the left button, resized with the mouse wheel, and set bouncing on a double-click. The
' mouse handlers share the drag flag and grab offset. The bounce runs on a worker thread that
' moves a private copy of the box's bounds and hands each step to the UI thread through Invoke.
' Closing the form stops that thread.
Imports System.Threading
Imports System.IO
''' -----------------------------------------------------------------------------
''' <summary>
'''   フォーム          : frmSYS005(バージョン情報)
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public NotInheritable Class frmSYS005
    Inherits frmBase
    ''' <summary>
    ''' Set by a left press on the logo and cleared by a left release, by a double-click, and on
    ''' every animation frame.
    ''' </summary>
    Private P_blnIsDragging As Boolean                      ' ドラック中フラグ
    ''' <summary>
    ''' Offset from the box's top-left corner to the grab point, in the box's own coordinates.
    ''' </summary>
    Private P_objDiffPoint As Point                         ' マウス移動の相対（クリック時ピクチャーボックス左上からマウスクリック個所への差分）

#Region "フォーム・イベント"

    ' アニメーション
    Private workerThread As Thread
    ''' <summary>
    ''' Copy of the logo's bounds, taken at double-click. The worker moves this copy and disp
    ''' applies it to the control.
    ''' </summary>
    Private picLeft As Integer
    Private picTop As Integer
    Private picWidth As Integer
    Private picHeight As Integer
    ''' <summary>
    ''' Signature matching disp, so the worker can pass it to Invoke.
    ''' </summary>
    Private Delegate Sub callDelegate()

    '''----------------------------------------------------------------------------
    ''' <summary>
    '''   フォームロード処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------------
    Private Sub frmSYS005_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A Trial user type gets the trial title image and any other type gets the normal
            ' logo.
            If G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Trial Then
                Me.picTitle.Image = My.Resources.SolveRix_Trial
            Else
                Me.picTitle.Image = My.Resources.SolveRix_LOGO
            End If
            Dim ApplicationTitle As String
            ' With an empty Title, the caption falls back to the assembly name, with any text
            ' after its last dot removed.
            If My.Application.Info.Title <> "" Then
                ApplicationTitle = My.Application.Info.Title
            Else
                ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
            End If
            Me.Text = String.Format("{0} のバージョン情報", ApplicationTitle)
            Me.lblProductName.Text = My.Application.Info.ProductName
            Me.lblVersion.Text = String.Format("Version {0}.{1}.{2}.{3:00000}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
            Me.lblCopyright.Text = My.Application.Info.Copyright
            Me.lblCompanyName.Text = My.Application.Info.CompanyName
        Catch ex As System.Exception
            ' Load errors are shown as a critical message box captioned with the product name and
            ' are not rethrown.
            G_fncMsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
        End Try

    End Sub

    '''----------------------------------------------------------------------------
    ''' <summary>
    '''   クリックイベント(OKボタン)
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------------
    Private Sub btnOKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKButton.Click
        Try
            ' Closing raises FormClosing, which stops any running bounce thread.
            Me.Close()
        Catch ex As System.Exception
            G_fncMsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
        End Try

    End Sub


#Region " ピクチャーボックスコントロール「imgLogoPictureBox」 "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   イメージ領域上に、マウスのボタンが押された（クリックされた）ときに発生します。<para></para>
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントの引数</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub imgLogoPictureBox_MouseDown(ByVal sender As System.Object, _
      ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgLogoPictureBox.MouseDown
        ' The grab offset keeps the cursor on the same spot of the image while dragging. Grabbed
        ' at (20,15), a move to (25,18) shifts the box by (5,3).
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' ドラッグ中にする
            Me.P_blnIsDragging = True

            ' ボックス左上からのマウス位置ずれをセット
            ' マウスはクリックした位置のままドラックするため
            ' クリック時の差分を記録していないと、画像の左上にマウス位置がセットされてしまう
            Me.P_objDiffPoint = New Point(e.X, e.Y)
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  イメージ領域上に、マウスのボタンが離されたときに発生します。<para></para>
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントの引数</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub imgLogoPictureBox_MouseUp(ByVal sender As System.Object, _
     ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgLogoPictureBox.MouseUp
        ' Only a left release ends the drag, matching the left-only press above.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.P_blnIsDragging = False
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   イメージ領域上で、マウスが移動されたときに発生します。<para></para>
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントの引数</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub imgLogoPictureBox_MouseMove(ByVal sender As System.Object, _
       ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgLogoPictureBox.MouseMove
        ' マウスがドラッグ中なら
        If Me.P_blnIsDragging = True Then
            'イメージコントロールの表示位置を画像分ずらして表示
            sender.Location = New Point(sender.Location.X + e.X - Me.P_objDiffPoint.X, sender.Location.Y + e.Y - Me.P_objDiffPoint.Y)
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   フォームクローズ<para></para>
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントの引数</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub frmSYS005_FormClosing(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stops the bounce thread before the form goes away, because the thread keeps calling
        ' Invoke on this form.
        If workerThread IsNot Nothing AndAlso workerThread.IsAlive Then
            workerThread.Abort()
            ' Clearing the reference lets a later double-click start a fresh thread.
            workerThread = Nothing
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   イメージ領域上でダブルクリックされたときに発生します。<para></para>
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントの引数</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub imgLogoPictureBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgLogoPictureBox.DoubleClick

        ' A logo that is already bouncing keeps its one thread, the one FormClosing stops.
        If workerThread IsNot Nothing AndAlso workerThread.IsAlive Then Exit Sub

        ' 現在の位置とサイズを記録する
        Me.picLeft = imgLogoPictureBox.Left
        ' The worker never reads the control's position, only these copies.
        Me.picTop = imgLogoPictureBox.Top
        Me.picWidth = imgLogoPictureBox.Width
        Me.picHeight = imgLogoPictureBox.Height

        ' ドラックは終了
        Me.P_blnIsDragging = False

        ' UIスレッドから切り離して処理するためスレッド生成
        workerThread = New Thread(New ThreadStart(AddressOf doWork))
        ' The thread starts after the bounds are recorded, so its first step uses the current
        ' position.
        workerThread.Start()

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   ワークスレッド処理<para></para>
    ''' </summary>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub doWork()
        Try
            Dim r As Random = New Random()
            ' Next excludes its upper bound, so each starting step is a whole number from -10 to
            ' 9.
            Dim dx As Double = r.Next(-10, 10)
            Dim dy As Double = r.Next(-10, 10)
            ' Both steps zero would leave the logo still, so a one-pixel rightward step is forced.
            If (dx = 0 AndAlso dy = 0) Then
                dx = 1
            End If
            ' The loop has no exit of its own and ends only when the thread is aborted.
            While (True)
                ' Past the left edge, the horizontal step becomes rightward (1 to 9) and the
                ' vertical step is kept. Edges are checked before moving, so the box can overshoot
                ' by one step before it turns.
                If (picLeft < 0) Then
                    dx = r.Next(1, 10)
                End If

                If (picLeft + picWidth > Me.ClientSize.Width) Then
                    ' Past the right edge, this forces a leftward step of -10 to -2. The limits
                    ' are the client area, inside the title bar and borders.
                    dx = r.Next(-10, -1)
                End If

                ' Above the top edge, the vertical step becomes downward (1 to 9).
                If (picTop < 0) Then
                    dy = r.Next(1, 10)
                End If

                If (picTop + picHeight > Me.ClientSize.Height) Then
                    ' Past the bottom of the client area, the vertical step becomes upward (-10 to
                    ' -2).
                    dy = r.Next(-10, -1)
                End If

                ' The steps are whole numbers, so converting back to Integer loses nothing.
                picLeft = CType(picLeft + dx, Integer)
                picTop = CType(picTop + dy, Integer)

                ' Controls are updated only on the thread that created them. Invoke runs disp
                ' there and waits for it, so each loop pass produces one visible move.
                Me.Invoke(New callDelegate(AddressOf disp))

            End While
        Catch e As ThreadAbortException
            ' ResetAbort cancels the automatic rethrow of the abort exception, so the thread
            ' returns quietly.
            Thread.ResetAbort()
            Return
        End Try

    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   表示(フォーム)<para></para>
    ''' </summary>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub disp()
        ' Runs on the UI thread, applying the worker's latest position.
        imgLogoPictureBox.Left = picLeft
        imgLogoPictureBox.Top = picTop
        ' Clearing the flag each frame stops a press during the bounce from turning into a drag.
        Me.P_blnIsDragging = False
        Me.Refresh()
        ' Refresh repaints now, and DoEvents processes pending input so the form keeps responding
        ' while the worker calls back continuously.
        My.Application.DoEvents()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   マウスホイール動作処理<para></para>
    ''' </summary>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub imgLogoPictureBox_MouseWheel(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgLogoPictureBox.MouseWheel

        ' ホイールの量に応じて大きさの倍率を変える
        '     　倍率は１０％×回転数
        '     　零下の回転数ならば小さく、それ以外のときは大きくする   
        sender.Height = sender.Height * (1 + (e.Delta / 120) * 0.1)
        ' Each 120-unit wheel notch changes the size by 10%. One notch forward turns 100 into 110,
        ' and one notch back turns 100 into 90. Height and width are scaled separately from their
        ' own current values.
        sender.Width = sender.Width * (1 + (e.Delta / 120) * 0.1)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   マウス進入イベント処理<para></para>
    ''' </summary>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub imgLogoPictureBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgLogoPictureBox.MouseEnter
        ' Selects the logo as soon as the pointer enters it, before any wheel input over it.
        sender.Select()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   ダブルクリックイベント処理<para></para>
    ''' </summary>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub lblDeveloped_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDeveloped.DoubleClick
        Dim url As String = "http://www.isjcorp.example/index.html"
        ' Opens the address with the system's default handler for it when the developer label is
        ' double-clicked.
        System.Diagnostics.Process.Start(url)
    End Sub

#End Region


#End Region

End Class
