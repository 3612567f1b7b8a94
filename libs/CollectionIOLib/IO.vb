''' <summary>
''' File and directory helpers shared by the Collection libraries.
''' </summary>
Public Class IOFile
    Public Shared Function FileExists(ByVal strPathAndFilename As String) As Boolean
        Return My.Computer.FileSystem.FileExists(strPathAndFilename)
    End Function
End Class

Public Class IODirectory
    ''' <summary>Returns the directory with a trailing backslash.</summary>
    Public Shared Function ChkDir(ByVal strDirectory As String) As String
        Return CommonLib.Common.ChkDir(strDirectory)
    End Function

    ''' <summary>Tells whether the directory exists; with bCreate a missing one is created first.</summary>
    Public Shared Function DirectoryExists(ByVal strPath As String, ByVal bCreate As Boolean) As Boolean
        If bCreate AndAlso Not My.Computer.FileSystem.DirectoryExists(strPath) Then
            My.Computer.FileSystem.CreateDirectory(strPath)
        End If
        Return My.Computer.FileSystem.DirectoryExists(strPath)
    End Function
End Class
