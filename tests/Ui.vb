Imports System.Reflection
Imports WindowsApplication

''' <summary>
''' Drives the program's windows from the test thread as a user would: its default form
''' instances, its events, and the modal windows it opens.
''' </summary>
Friend Module Ui

    Friend ReadOnly Property Forms As Global.WindowsApplication.My.MyProject.MyForms
        Get
            Return Global.WindowsApplication.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Opens the main window as the program's start does.</summary>
    Friend Function StartMain() As frmMain
        Forms.frmMain.Show()
        Application.DoEvents()
        Return Forms.frmMain
    End Function

    ''' <summary>Raises a control's event through its On... method, as Windows Forms does.</summary>
    Friend Sub Raise(target As Control, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Runs action and answers, in turn, each modal window it opens. Returns what each said: a
    ''' message box its message, any other window its title.
    ''' </summary>
    Friend Function Answer(action As Action, ParamArray replies() As Action(Of Form)) As List(Of String)
        Dim said As New List(Of String)
        Dim answered As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso Not answered.Contains(f))
                If dialog Is Nothing Then Return
                answered.Add(dialog)
                Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                said.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog))))
                ' A window that no reply was given for is closed, so that the test fails instead of waiting.
                ' The reply runs after this tick, so that a window it opens is answered by the next ones.
                If said.Count > replies.Length Then dialog.Close() Else dialog.BeginInvoke(replies(said.Count - 1), dialog)
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return said
    End Function

    ''' <summary>A reply that types into the focused box, where a text is given, and clicks a button.</summary>
    Friend Function Press(button As String, Optional typed As String = Nothing) As Action(Of Form)
        Return Sub(dialog)
                   If typed IsNot Nothing Then Controls(dialog).OfType(Of ComboBox).First(Function(c) c.Focused).Text = typed
                   Controls(dialog).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
               End Sub
    End Function

    Private Function Controls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

End Module

''' <summary>
''' Each test starts the program's main window, with the Control window and the viewer in it, and
''' closes it afterwards as File > End does.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected ReadOnly Main As frmMain = StartMain()
    Protected ReadOnly ControlWindow As frmControl = Forms.frmControl
    Protected ReadOnly Viewer As frmSeqView = Forms.frmSeqView
    Protected ReadOnly Grid As DataGridView = ControlWindow.DataGridView2

    ''' <summary>Types text into a grid cell and leaves it, as a user does; Nothing leaves the opened editor unchanged.</summary>
    Protected Sub Type(row As Integer, column As Integer, text As String)
        Grid.CurrentCell = Grid(column, row)
        Grid.BeginEdit(True)
        If text IsNot Nothing Then Grid.EditingControl.Text = text
        Grid.EndEdit()
    End Sub

    ''' <summary>Types rows of DAC value and time from the first row on.</summary>
    Protected Sub TypeRows(ParamArray rows() As (Dac As String, Time As String))
        For i As Integer = 0 To rows.Length - 1
            Type(i, 0, rows(i).Dac)
            Type(i, 1, rows(i).Time)
        Next
    End Sub

    Protected Sub Click(button As String)
        DirectCast(ControlWindow.Controls.Find(button, True)(0), Button).PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Forms.frmMain.Close()
    End Sub
End Class
