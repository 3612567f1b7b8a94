Imports DatabaseLib
Imports ControlLib

''' <summary>
''' Edits one user report row (a Crystal report read from a .rpt file). The values are written into
''' the report only with OK; the caller's context saves them.
''' </summary>
Public Class fReport
    Inherits Base.fBaseForm

    Public Property CurrentReport As DatabaseLib.Report
    Public Property DataContext As System.Data.Linq.DataContext

    Public Sub New(ByVal oReport As DatabaseLib.Report, ByVal oDataContext As System.Data.Linq.DataContext)

        ' This call is required by the designer.
        InitializeComponent()

        CurrentReport = oReport
        DataContext = oDataContext
    End Sub

    Private Sub fReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ComboBoxController.SetReportDestinationComboBox(cmbReportDestinations, DataContext)

        With CurrentReport
            txtReportName.Text = .ReportName
            txtReportDescriptionShort.Text = .ReportDescriptionShort
            txtReportTitle.Text = .ReportTitle
            txtReportSubject.Text = .ReportSubject
            txtReportAuthor.Text = .ReportAuthor
            txtReportKeyWords.Text = .ReportKeyWords
            txtReportComments.Text = .ReportComments
            txtReportInfo.Text = .ReportInfo
        End With

        ' A single destination shows as its list entry ("1. laskutus"), a list of them as it is.
        cmbReportDestinations.Text = CommonLib.Conversions.ConvStr(CurrentReport.ReportDestinations, "")
        For Each oItem As Object In cmbReportDestinations.Items
            If GetDestinationValue(CStr(oItem)) = cmbReportDestinations.Text Then
                cmbReportDestinations.SelectedItem = oItem
            End If
        Next
    End Sub

    ''' <summary>
    ''' The number of a list entry "1. laskutus"; typed text, e.g. a comma list "1,2", as it is.
    ''' </summary>
    Private Shared Function GetDestinationValue(ByVal strText As String) As String
        Dim oMatch = System.Text.RegularExpressions.Regex.Match(strText, "^\s*(\d+)\.")
        If oMatch.Success Then Return oMatch.Groups(1).Value
        Return strText.Trim
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        With CurrentReport
            .ReportName = txtReportName.Text
            .ReportDescriptionShort = txtReportDescriptionShort.Text
            .ReportTitle = txtReportTitle.Text
            .ReportSubject = txtReportSubject.Text
            .ReportAuthor = txtReportAuthor.Text
            .ReportKeyWords = txtReportKeyWords.Text
            .ReportComments = txtReportComments.Text
            .ReportInfo = txtReportInfo.Text
            .ReportDestinations = GetDestinationValue(cmbReportDestinations.Text)
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
