' Maintains Crystal Reports definitions stored in the database, along with each report's condition
' rows. All work goes through a private data context created from the one the caller passes in.
' Inserts and deletes queued here with InsertOnSubmit/DeleteOnSubmit stay pending until Save calls
' SubmitChanges. Picking a report in the list rebinds the conditions grid to that report's
' conditions. After a successful save, every stored report binary is written out as a file in a
' folder path obtained from Report.
Imports DatabaseLib
Imports System.IO
Imports ControlLib.DatagridViewController
Imports CommonLib
Imports Base
Imports CrystalDecisions.CrystalReports.Engine

Public Class fReports
    Inherits fBaseForm
    ''' <summary>
    ''' The context that every query, insert and delete on this form goes through; the constructor
    ''' sets it.
    ''' </summary>
    Private m_oDataContext As System.Data.Linq.DataContext
    ''' <summary>
    ''' Data source of lstReports; adds and removes here mirror the queued inserts and deletes, so
    ''' the list shows pending state before Save.
    ''' </summary>
    Private m_lstReports As CommonLib.SortableBindingList(Of DatabaseLib.Report) = New CommonLib.SortableBindingList(Of DatabaseLib.Report)
    ''' <summary>
    ''' Rebuilt by BindReportConditions for the selected report; removing an item here only changes
    ''' what the grid shows, and the database deletion is queued on the context separately.
    ''' </summary>
    Private m_lstReportConditions As System.ComponentModel.IBindingList
    Public Property DataContext As Data.Linq.DataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As Data.Linq.DataContext)
            m_oDataContext = value
        End Set
    End Property
    Public Property Reports As CommonLib.SortableBindingList(Of DatabaseLib.Report)
        Get
            Return m_lstReports
        End Get
        Set(value As CommonLib.SortableBindingList(Of DatabaseLib.Report))
            m_lstReports = value
        End Set
    End Property
    Public Property ReportConditions() As System.ComponentModel.IBindingList
        Get
            Return m_lstReportConditions
        End Get
        Set(value As System.ComponentModel.IBindingList)
            m_lstReportConditions = value
        End Set
    End Property
    ''' <summary>
    ''' The argument must be a DatabaseDataContext or the CType throws; the form keeps the context
    ''' returned by RecreateDatacontext(False), not the argument itself.
    ''' </summary>
    Sub New(ByRef oDataContext As Data.Linq.DataContext)
        DataContext = CType(oDataContext, DatabaseDataContext).RecreateDatacontext(False)

        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Private Sub fReports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetReportConditionsDataGridview(grdReportConditions)

        ' ValueMember and DisplayMember are set before DataSource, so the list shows
        ' ReportShortDescriptionAndFilename from the first bind.
        Reports = New CommonLib.SortableBindingList(Of DatabaseLib.Report)(DatabaseLib.Report.GetAllRecords(CType(DataContext, DatabaseDataContext)).ToList)
        lstReports.ValueMember = "ReportID"
        lstReports.DisplayMember = "ReportShortDescriptionAndFilename"
        lstReports.DataSource = Reports
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also wired to double-clicking the list; with no selection it does nothing, and changes made
    ''' in the dialog share this form's context.
    ''' </summary>
    Private Sub btnEditReport_Click(sender As Object, e As EventArgs) Handles btnEditReport.Click, lstReports.DoubleClick
        If lstReports.SelectedItem IsNot Nothing Then
            Dim oReport As DatabaseLib.Report = CType(lstReports.SelectedItem, DatabaseLib.Report)
            Dim oForm = New fReport(oReport, DataContext)
            oForm.ShowDialog()
        End If
    End Sub

    Private Sub btnNewReport_Click(sender As Object, e As EventArgs) Handles btnNewReport.Click
        ' Declared outside Try so Finally can close and dispose the document even when loading it
        ' or the dialog throws.
        Dim oReportDocument As ReportDocument = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim ofd As New OpenFileDialog()
            ofd.Title = "Valitse Crystal Reports-raportti"
            ofd.Filter = "*.rpt|*.rpt"
            ofd.DefaultExt = ".rpt"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The raw file bytes become ReportBinary, and the bare file name is used as both
                ' name and short description, e.g. C:\r\sales.rpt gives "sales.rpt", which the
                ' refresh later uses as the output file name.
                Dim bytes() As Byte = File.ReadAllBytes(ofd.FileName)
                Dim strReportFilename As String = Path.GetFileName(ofd.FileName)
                Dim report_ As DatabaseLib.Report = DatabaseLib.Report.CreateNew()
                report_.ReportName = strReportFilename
                report_.ReportDescriptionShort = strReportFilename
                report_.ReportBinary = bytes
                oReportDocument = New ReportDocument
                ' The document is loaded only to copy its summary metadata into the new record.
                oReportDocument.Load(ofd.FileName)
                Dim oSummaryInfo = oReportDocument.SummaryInfo
                ' to avoid NRE's
                If oSummaryInfo IsNot Nothing Then
                    report_.ReportAuthor = oSummaryInfo.ReportAuthor
                    report_.ReportKeyWords = oSummaryInfo.KeywordsInReport
                    report_.ReportComments = oSummaryInfo.ReportComments
                    report_.ReportTitle = oSummaryInfo.ReportTitle
                    report_.ReportSubject = oSummaryInfo.ReportSubject
                    report_.ReportTemplate = Nothing
                End If

                Dim oForm = New fReport(report_, DataContext)
                Dim out = oForm.ShowDialog()
                ' The insert is queued and the list updated only on OK; on cancel the new Report
                ' object is dropped and nothing reaches the database.
                If out = DialogResult.OK Then
                    CType(DataContext, DatabaseDataContext).Reports.InsertOnSubmit(report_)

                    Reports.Add(report_)
                End If
            End If

        Catch ex As Exception
            ' Any failure reading the file, loading the report or running the dialog ends here,
            ' with nothing queued.
            MsgBox("Virhe raportin avaamisessa: " & ex.Message)
        Finally
            If oReportDocument IsNot Nothing Then
                oReportDocument.Close()
                oReportDocument.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnDeleteReport_Click(sender As Object, e As EventArgs) Handles btnDeleteReport.Click
        Try
            If lstReports.SelectedItem IsNot Nothing Then
                Dim oReport As DatabaseLib.Report = CType(lstReports.SelectedItem, DatabaseLib.Report)
                If MsgBox("Haluatko poistaa valitun raportin (" & oReport.ReportName & ")?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The deletion is only queued; it reaches the database when Save submits
                    ' changes.
                    CType(DataContext, DatabaseDataContext).Reports.DeleteOnSubmit(oReport)
                    Reports.Remove(oReport)
                End If
            End If
        Catch ex As Exception
            MsgBox("Virhe raportin poistamisessa: " & ex.Message)
        End Try

    End Sub

    Private Sub btnEditReportCondition_Click(sender As Object, e As EventArgs) Handles btnEditReportCondition.Click, grdReportConditions.DoubleClick
        If grdReportConditions.SelectedCells.Count > 0 Then
            ' The condition comes from the row owning the first selected cell, and editing also
            ' requires a report selected in the list.
            Dim oReportCondition As ReportCondition = CType(grdReportConditions.SelectedCells(0).OwningRow.DataBoundItem, ReportCondition)

            If lstReports.SelectedItem IsNot Nothing Then
                Dim oReport = CType(lstReports.SelectedItem, DatabaseLib.Report)
                Dim oForm = New fReportCondition(oReport, oReportCondition, DataContext)
                oForm.ShowDialog()
            End If
        End If
    End Sub

    Private Sub btnNewReportCondition_Click(sender As Object, e As EventArgs) Handles btnNewReportCondition.Click
        If lstReports.SelectedItem IsNot Nothing Then
            Dim oReport As DatabaseLib.Report = CType(lstReports.SelectedItem, DatabaseLib.Report)
            Dim oReportcondition As ReportCondition = ReportCondition.CreateNew()

            ' New conditions start visible, and the condition is linked to the report only after
            ' the dialog returns OK.
            oReportcondition.ReportConditionIsVisible = True
            Dim oForm = New fReportCondition(oReport, oReportcondition, DataContext)
            Dim out = oForm.ShowDialog()
            If out = DialogResult.OK Then
                oReportcondition.Report = oReport

                ' Rebuilds the grid from the report's conditions so the new row can appear.
                BindReportConditions()
            End If
        End If
    End Sub

    Private Sub btnDeleteReportCondition_Click(sender As Object, e As EventArgs) Handles btnDeleteReportCondition.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If grdReportConditions.SelectedCells.Count > 0 Then
                Dim oReportCondition As ReportCondition = CType(grdReportConditions.SelectedCells(0).OwningRow.DataBoundItem, ReportCondition)
                If MsgBox("Haluatko poistaa valitun rajausehdon?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Queued on the context, then removed from the grid's list so it disappears
                    ' right away.
                    CType(DataContext, DatabaseDataContext).ReportConditions.DeleteOnSubmit(oReportCondition)
                    ReportConditions.Remove(oReportCondition)
                End If
            End If
        Catch ex As Exception
            MsgBox("Virhe raportin rajausehdon poistamisessa: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnRefreshReports_Click(sender As Object, e As EventArgs) Handles btnRefreshReports.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Each file path is the folder string followed directly by ReportName, so the folder
            ' path must already end with a separator; File.WriteAllBytes overwrites any existing
            ' file.
            Dim reportfolder As String = DatabaseLib.Report.GetCompanySpecificUserReportsFolderPath(DataContext)
            Dim reports = DatabaseLib.Report.GetAllRecords(DataContext).ToList
            For Each oReport In reports
                Dim filename As String = reportfolder & oReport.ReportName
                ' Reports without stored bytes are skipped, not written as empty files.
                If oReport.ReportBinary IsNot Nothing Then
                    File.WriteAllBytes(filename, oReport.ReportBinary.ToArray)
                End If
            Next
        Catch ex As Exception
            MsgBox("Virhe raporttien päivittämisessä: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lstReports_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstReports.SelectedIndexChanged
        BindReportConditions()
    End Sub
    Private Sub BindReportConditions()
        ' Does nothing before Load binds the list or while nothing is selected, so the grid keeps
        ' its previous rows.
        If lstReports.DataSource IsNot Nothing AndAlso lstReports.SelectedItem IsNot Nothing Then
            Dim oReport As DatabaseLib.Report = CType(lstReports.SelectedItem, DatabaseLib.Report)
            ' A fresh binding list each time, so the grid reflects the report's current condition
            ' set.
            Me.ReportConditions = oReport.ReportConditions.GetNewBindingList()
            grdReportConditions.DataSource = ReportConditions
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Writes all queued inserts, deletes and edits first; if this throws, the file export
            ' is skipped.
            DataContext.SubmitChanges()
            ' Exports report files from the records just saved, so the folder matches the
            ' database.
            btnRefreshReports_Click(Me, Nothing)
        Catch ex As Exception
            MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
