Imports DatabaseLib
Imports ControlLib

''' <summary>
''' Edits one condition of a user report: the field it limits and how the print form asks for it.
''' The values are written into the condition only with OK; the caller's context saves them.
''' </summary>
Public Class fReportCondition
    Inherits Base.fBaseForm

    ''' <summary>
    ''' Used only to add the report's short description and file name to the window title.
    ''' </summary>
    Public Property CurrentReport As DatabaseLib.Report
    Public Property CurrentReportCondition As ReportCondition
    Public Property DataContext As System.Data.Linq.DataContext

    ''' <summary>
    ''' The context must be a DatabaseDataContext, because the Load handler casts it to that type to
    ''' fill both combo boxes.
    ''' </summary>
    Public Sub New(ByVal oReport As DatabaseLib.Report, ByVal oReportCondition As ReportCondition, ByVal oDataContext As System.Data.Linq.DataContext)

        ' This call is required by the designer.
        InitializeComponent()

        CurrentReport = oReport
        CurrentReportCondition = oReportCondition
        DataContext = oDataContext
    End Sub

    Private Sub fReportCondition_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " - " & CurrentReport.ReportShortDescriptionAndFilename
        ' Both combo boxes are filled before the condition is read, so that setting SelectedValue
        ' further down can match one of their items.
        ComboBoxController.SetReportConditionFieldTypeComboBox(cmbFieldType, CType(DataContext, DatabaseDataContext))
        ComboBoxController.SetReportConditionControlTypeComboBox(cmbControlType, CType(DataContext, DatabaseDataContext))

        With CurrentReportCondition
            txtLabelText.Text = .ReportConditionLabelText
            txtDescription.Text = .ReportConditionDescription
            txtTable.Text = .ReportConditionTable
            txtField.Text = .ReportConditionField
            txtView.Text = .ReportConditionView
            ' A missing field or control type is passed as an empty string instead of Nothing.
            cmbFieldType.SelectedValue = CommonLib.Conversions.ConvStr(.ReportConditionFieldType, "")
            cmbControlType.SelectedValue = CommonLib.Conversions.ConvStr(.ReportConditionControlType, "")
            txtDefaultValue.Text = .ReportConditionDefaultValue
            ' A condition with no order number shows an empty box, which the OK handler turns back
            ' into no value.
            txtOrderNumber.Text = CommonLib.Conversions.ConvStr(.ReportConditionOrderNumber, "")
            chkIsVisible.Checked = .ReportConditionIsVisible
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        With CurrentReportCondition
            .ReportConditionLabelText = txtLabelText.Text
            .ReportConditionDescription = txtDescription.Text
            .ReportConditionTable = txtTable.Text
            .ReportConditionField = txtField.Text
            .ReportConditionView = txtView.Text
            .ReportConditionFieldType = CommonLib.Conversions.ConvStr(cmbFieldType.SelectedValue, "")
            .ReportConditionControlType = CommonLib.Conversions.ConvStr(cmbControlType.SelectedValue, "")
            .ReportConditionDefaultValue = txtDefaultValue.Text
            ' Blank or whitespace-only text is stored as no order number rather than 0, while
            ' other text goes through ConvInt with 0 as its fallback: "  " gives Nothing and "3"
            ' gives 3.
            .ReportConditionOrderNumber = If(Trim(txtOrderNumber.Text) = "", CType(Nothing, Integer?), CommonLib.Conversions.ConvInt(txtOrderNumber.Text, 0))
            .ReportConditionIsVisible = chkIsVisible.Checked
        End With
        ' Setting DialogResult closes the modal dialog, and the caller checks it for OK before
        ' saving through its context.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
