Namespace PoD
''' <summary>
''' Asks the user for a file. FileString returns the chosen path, "Cancel" when the dialog is
''' cancelled, or "" when no name came back.
''' </summary>
Public Class FileAccessClass

    Enum FileJob
        Open
        SaveAs
    End Enum

    Public Shared Function FileString(ByVal Job As FileJob, ByVal Title As String, ByVal Filter As String) As String
        Dim fd As FileDialog
        If Job = FileJob.Open Then
            fd = New OpenFileDialog
        Else
            fd = New SaveFileDialog
        End If
        Using fd
            fd.Title = Title
            fd.Filter = Filter
            If fd.ShowDialog() = DialogResult.Cancel Then Return "Cancel"
            Return fd.FileName
        End Using
    End Function

End Class
End Namespace
