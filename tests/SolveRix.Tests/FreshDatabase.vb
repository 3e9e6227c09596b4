Imports System.Reflection
Imports TORVAVIK.OleDb

' Forms and the program's globals (G_objDbClient, G_stcUserInfo) are shared: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A new SolveRix.dat made from SolveRix.sql with sqlite3, connected as the program connects.</summary>
Public NotInheritable Class FreshDatabase
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "SolveRix.Tests." & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        Dim dat = Path.Combine(folder, "SolveRix.dat")
        Dim sql = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SolveRix.sql")
        Using p = Process.Start(New ProcessStartInfo("sqlite3", $"""{dat}"" "".read '{sql}'""") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        G_objDbClient = New OleDbClient(dat, "<DB_PASSWORD>")
        G_stcUserInfo.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        G_objDbClient.Dispose()
        Directory.Delete(folder, True)
    End Sub
End Class

''' <summary>
''' Answers every modal window the code opens while it lives (message boxes: Yes or OK; forms: closed)
''' and keeps the message texts and the forms.
''' </summary>
Public NotInheritable Class DialogWatcher
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Forms As New List(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        For Each frm In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Not Forms.Contains(f)).ToList()
            Forms.Add(frm)
            Dim text = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text Is Nothing Then
                frm.Close()
            Else
                Messages.Add(CStr(text.GetValue(frm)))
                frm.DialogResult = If({MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel}.Contains(CType(frm.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), MessageBoxButtons)), DialogResult.Yes, DialogResult.OK)
            End If
        Next
    End Sub

    ''' <summary>Runs a form's own event handler, as a click would.</summary>
    Public Shared Sub Raise(frm As Form, handler As String)
        frm.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {frm, EventArgs.Empty})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
