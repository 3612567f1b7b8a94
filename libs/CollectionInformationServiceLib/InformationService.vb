''' <summary>
''' Sends an error report. The report service can't be had here, so each report is written as a
''' file into ErrorReports in the program's data folder, where it can be seen that it was sent.
''' </summary>
Public Class InformationService
    Public Shared Function ReportFolder() As String
        Return CommonLib.Common.ChkDir(CommonLib.Common.GetSolvezaFolder() & "ErrorReports")
    End Function

    Public Shared Sub SendExceptionInformation(ByVal oException As Exception, ByVal strErrorExplanation As String, ByVal strUserInfo As String, ByVal strProgramVersion As String, ByVal iApplicationId As Integer)
        My.Computer.FileSystem.CreateDirectory(ReportFolder)
        Dim strFile As String = ReportFolder() & "ErrorReport_" & Now.ToString("yyyyMMdd_HHmmss_fff") & ".txt"
        My.Computer.FileSystem.WriteAllText(strFile,
            "Application: " & iApplicationId & vbCrLf &
            "Version: " & strProgramVersion & vbCrLf &
            "Explanation: " & strErrorExplanation & vbCrLf &
            "User: " & strUserInfo & vbCrLf &
            "Exception: " & If(oException Is Nothing, "", oException.ToString) & vbCrLf, False)
    End Sub
End Class
