''' <summary>
''' The folder dialog of the first-time setup, rooted at My Documents.
''' </summary>
Public Class ClassBrowseFolder

    ''' <summary>
    ''' Shows the dialog with the description; returns the chosen folder, or "" when cancelled.
    ''' </summary>
    Public Function ShowDialog(ByVal description As String) As String
        Using dialog As New FolderBrowserDialog
            dialog.RootFolder = Environment.SpecialFolder.Personal
            dialog.Description = description
            If dialog.ShowDialog() = DialogResult.OK Then
                Return dialog.SelectedPath
            End If
            Return ""
        End Using
    End Function
End Class
