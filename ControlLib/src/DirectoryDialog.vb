''' <summary>
''' Lets the user pick a folder, or a file when BrowseFor is File; Selected holds the chosen path
''' after ShowDialog returns OK.
''' </summary>
Public Class DirectoryDialog

    Public Enum BrowseForTypes
        Directories
        File
    End Enum

    Public Property BrowseFor As BrowseForTypes = BrowseForTypes.Directories
    Public Property Title As String = ""
    Public Property Selected As String = ""

    Public Function ShowDialog() As DialogResult
        Dim eResult As DialogResult
        If BrowseFor = BrowseForTypes.File Then
            Using oDialog As New OpenFileDialog With {.Title = Title}
                eResult = oDialog.ShowDialog()
                If eResult = DialogResult.OK Then Selected = oDialog.FileName
            End Using
        Else
            Using oDialog As New FolderBrowserDialog With {.Description = Title}
                eResult = oDialog.ShowDialog()
                If eResult = DialogResult.OK Then Selected = oDialog.SelectedPath
            End Using
        End If
        Return eResult
    End Function

End Class
