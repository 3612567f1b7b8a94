Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>
''' The program's report window, as fBasePrintFormCrw's screen button uses it: it takes a prepared
''' report as ReportSource, and PrintReport shows that report on the screen as fBasePrintForm's
''' screen button does: it exports the report to a PDF in the user's temp folder and opens the file
''' in the program the system associates with it.
''' </summary>
Public Class fReportViewer
    Inherits Form

    Public Property ReportSource As Object

    Public Sub PrintReport()
        CommonLib.Common.OpenWithDefaultProgram(ExportToPdf(CType(ReportSource, ReportDocument), ""))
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
