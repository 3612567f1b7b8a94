Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>
''' The program's report window, as fBasePrintFormCrw's screen button uses it: it takes a prepared
''' report as ReportSource, and PrintReport exports that report to a PDF in the user's temp folder
''' and hands the file to the machine's print handler, as fBasePrintForm's printer button does.
''' </summary>
Public Class fReportViewer
    Inherits Form

    Public Property ReportSource As Object

    Public Sub PrintReport()
        Dim psi As New ProcessStartInfo(ExportToPdf(CType(ReportSource, ReportDocument), ""))
        psi.UseShellExecute = True
        psi.Verb = "print"
        psi.WindowStyle = ProcessWindowStyle.Hidden
        Process.Start(psi)
    End Sub

    ''' <summary>
    ''' Exports the report as a PDF to the file, or to a new file in the user's temp folder when the
    ''' name is empty, and returns the file's path.
    ''' </summary>
    Public Shared Function ExportToPdf(ByVal oReport As ReportDocument, ByVal strFileName As String) As String
        If strFileName = "" Then strFileName = CommonLib.Common.UserTempDirectory() & Guid.NewGuid().ToString() & ".pdf"
        Dim oDestination As New DiskFileDestinationOptions
        oDestination.DiskFileName = strFileName
        With oReport.ExportOptions
            .ExportDestinationType = ExportDestinationType.DiskFile
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .DestinationOptions = oDestination
            .FormatOptions = New PdfRtfWordFormatOptions
        End With
        oReport.Export()
        Return strFileName
    End Function

End Class
