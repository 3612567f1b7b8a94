''' <summary>
''' The program's error log: ErrorLog.txt in the program's data folder.
''' </summary>
Public Class LogError
    Public Shared Function ErrorLogFile() As String
        Return CommonLib.Common.GetSolvezaFolder() & "ErrorLog.txt"
    End Function

    Public Shared Sub WriteToErrorLog(ByVal strMessage As String)
        My.Computer.FileSystem.WriteAllText(ErrorLogFile(), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & strMessage & vbCrLf, True)
    End Sub
End Class
