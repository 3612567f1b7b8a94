Imports System.IO
Imports System.IO.Compression

''' <summary>Zip archives of folders.</summary>
Public Class Zip

    ''' <summary>
    ''' Packs every file under strFolder, with its path inside the folder, into the archive
    ''' strZipFile. The archive may lie in the folder itself: it is not packed into itself.
    ''' </summary>
    Public Shared Sub ZipFolder(ByVal strFolder As String, ByVal strZipFile As String)
        Dim strRoot As String = Path.GetFullPath(strFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Dim strZipFullPath As String = Path.GetFullPath(strZipFile)
        Dim arrFiles As String() = Directory.GetFiles(strRoot, "*", SearchOption.AllDirectories)
        If File.Exists(strZipFullPath) Then File.Delete(strZipFullPath)
        Using oArchive As ZipArchive = ZipFile.Open(strZipFullPath, ZipArchiveMode.Create)
            For Each strFile As String In arrFiles
                If String.Equals(Path.GetFullPath(strFile), strZipFullPath, StringComparison.OrdinalIgnoreCase) Then Continue For
                oArchive.CreateEntryFromFile(strFile, strFile.Substring(strRoot.Length + 1).Replace("\", "/"))
            Next
        End Using
    End Sub

End Class
