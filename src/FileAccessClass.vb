''' <summary>
''' Asks the user for a file to open, a file to save or a folder, and returns the chosen path, or
''' "Cancel" when the dialog is cancelled.
''' </summary>
Public Class FileAccessClass

    Public Enum FileJob
        Open
        SaveAs
        Directory
    End Enum

    Public Shared Function FileString(ByVal Job As FileJob, ByVal Title As String, ByVal Filter As String) As String
        If Job = FileJob.Directory Then
            Using dlg As New FolderBrowserDialog
                dlg.Description = Title
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.SelectedPath
            End Using
            Return "Cancel"
        End If
        Using dlg As FileDialog = If(Job = FileJob.Open, CType(New OpenFileDialog, FileDialog), New SaveFileDialog)
            dlg.Title = Title
            dlg.Filter = Filter
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
        End Using
        Return "Cancel"
    End Function

End Class
