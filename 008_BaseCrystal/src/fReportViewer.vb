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
        Dim oReport As ReportDocument = CType(ReportSource, ReportDocument)
        Dim oDestination As New DiskFileDestinationOptions
        oDestination.DiskFileName = CommonLib.Common.UserTempDirectory() & Guid.NewGuid().ToString() & ".pdf"
        With oReport.ExportOptions
            .ExportDestinationType = ExportDestinationType.DiskFile
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .DestinationOptions = oDestination
            .FormatOptions = New PdfRtfWordFormatOptions
        End With
        oReport.Export()

        Dim psi As New ProcessStartInfo(oDestination.DiskFileName)
        psi.UseShellExecute = True
        psi.Verb = "print"
        psi.WindowStyle = ProcessWindowStyle.Hidden
        Process.Start(psi)
    End Sub

End Class
