Imports System.Reflection
Imports PoD

''' <summary>
''' Answers, in order, the modal dialogs that the code under test opens: a timer on the UI thread
''' hands each new modal form to the next answer and keeps its title and message.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Private WithEvents t As New Timer With {.Interval = 50}
    Private ReadOnly answers As Queue(Of Action(Of Form))
    Friend ReadOnly Titles As New List(Of String)
    Friend ReadOnly Messages As New List(Of String)

    Sub New(ParamArray answer() As Action(Of Form))
        answers = New Queue(Of Action(Of Form))(answer)
        t.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles t.Tick
        If answers.Count = 0 Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse.ToArray
            If f.Modal AndAlso f.Visible Then
                Titles.Add(f.Text)
                Dim m = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(m Is Nothing, "", CStr(m.GetValue(f))))
                ' Run after this tick, so an answer that opens another dialog does not stop the timer.
                Dim a = answers.Dequeue()
                f.BeginInvoke(New MethodInvoker(Sub() a(f)))
                Return
            End If
        Next
    End Sub

    ''' <summary>Types a path into a file dialog and presses Open or Save.</summary>
    Shared Function Pick(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   f.Controls.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Friend Shared ReadOnly Close As Action(Of Form) = Sub(f) f.Close()

    ''' <summary>Chooses the Physical Position scale in FileDetails, keeping which scales were offered.</summary>
    Shared Function Physical(ByVal offered As List(Of String)) As Action(Of Form)
        Return Sub(f)
                   Dim fd = DirectCast(f, FileDetails)
                   For Each r In {fd.rboPhy, fd.rboMarsh, fd.rboDecode, fd.rboSlm1}
                       If r.Enabled Then offered.Add(r.Text)
                   Next
                   fd.rboPhy.PerformClick()
                   fd.btnOK.PerformClick()
               End Sub
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        t.Dispose()
    End Sub

    ''' <summary>Raises a mouse event on a control as a user's mouse would.</summary>
    Shared Sub Mouse(ByVal c As Control, ByVal name As String, ByVal x As Integer)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, x, 10, 0)})
    End Sub
End Class
