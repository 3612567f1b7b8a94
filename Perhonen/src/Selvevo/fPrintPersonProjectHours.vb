Imports Perhonen
Imports BaseCrystal
Imports CommonLib.Conversions

Namespace Global.Selvevo
''' <summary>
''' Prints project hours for the persons in txtNumbers between two dates. The box is editable only
''' for administrators.
''' </summary>
Public Class fPrintPersonProjectHours
  Inherits BaseCrystal.fBasePrintForm
  Dim m_dtStartDate As Date
  Dim m_dtEndDate As Date
  Dim m_bAdmin As Boolean = False

  ''' <summary>
  ''' strPersonNumber prefills the numbers box. The dates are kept in fields and copied to the
  ''' pickers on Load.
  ''' </summary>
  Public Sub New(ByVal strPersonNumber As String, ByVal dtStartDate As Date, ByVal dtEndDate As Date, ByRef oDataContext As System.Data.Linq.DataContext, ByVal bAdmin As Boolean)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization code after InitializeComponent() call.
    txtNumbers.Text = strPersonNumber
    m_dtStartDate = dtStartDate
    m_dtEndDate = dtEndDate
    m_bAdmin = bAdmin  '  Only for administrators
    DataContext = oDataContext
  End Sub

  Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    '
    ' Add all used reports to this form. If number of reports is more than one,
    ' then parent form shows selection from which user can select to show the report.
    '
    AddReport("Projektitunnit", (New Report.projecthoursdailysums))
    AddReport("Projektitunnit projekteittain", (New Report.projecthourssums))

    dtStartDate.Value = m_dtStartDate
    dtEndDate.Value = m_dtEndDate
    ' The designer leaves the box disabled, so non-administrators can print only the number passed
    ' to the constructor.
    txtNumbers.Enabled = m_bAdmin
  End Sub

  Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ' DATE() drops any time of day from worksumdate, so entries on the end date still match. The
    ' range includes both ends. The parentheses keep the person condition as one term after AND.
    m_strRecordSelectionFormula = "DATE({worksums.worksumdate}) >= " & ConvDate(dtStartDate.Value, enmDateConversionTypes.Crystal) &
                                  " AND DATE({worksums.worksumdate}) <= " & ConvDate(dtEndDate.Value, enmDateConversionTypes.Crystal) &
                                  " AND (" & ConvertToCrystalRecordSelectionFormula("{worksums.personnumber}", txtNumbers.Text, enmDatatypes.Numeric) & ")"
    m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
    m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
    MyBase.btnToScreen_Click(sender, e)
  End Sub

  ''' <summary>
  ''' The filter builds its person condition from the box text with
  ''' ConvertToCrystalRecordSelectionFormula, as the screen button does.
  ''' </summary>
  Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' The formula must be set before the base handler runs, because the base form reads it when
    ' producing the report.
    m_strRecordSelectionFormula = "DATE({worksums.worksumdate}) >= " & ConvDate(dtStartDate.Value, enmDateConversionTypes.Crystal) &
      " AND DATE({worksums.worksumdate}) <= " & ConvDate(dtEndDate.Value, enmDateConversionTypes.Crystal) &
      " AND (" & ConvertToCrystalRecordSelectionFormula("{worksums.personnumber}", txtNumbers.Text, enmDatatypes.Numeric) & ")"
    m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
    m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

    MyBase.btnToEmail_Click(sender, e)

  End Sub

  ''' <summary>
  ''' Same filter as the e-mail button.
  ''' </summary>
  Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    m_strRecordSelectionFormula = "DATE({worksums.worksumdate}) >= " & ConvDate(dtStartDate.Value, enmDateConversionTypes.Crystal) &
      " AND DATE({worksums.worksumdate}) <= " & ConvDate(dtEndDate.Value, enmDateConversionTypes.Crystal) &
      " AND (" & ConvertToCrystalRecordSelectionFormula("{worksums.personnumber}", txtNumbers.Text, enmDatatypes.Numeric) & ")"
    m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
    m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

    MyBase.btnToFile_Click(sender, e)

  End Sub

  ''' <summary>
  ''' Same filter as the e-mail button.
  ''' </summary>
  Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    m_strRecordSelectionFormula = "DATE({worksums.worksumdate}) >= " & ConvDate(dtStartDate.Value, enmDateConversionTypes.Crystal) &
      " AND DATE({worksums.worksumdate}) <= " & ConvDate(dtEndDate.Value, enmDateConversionTypes.Crystal) &
      " AND (" & ConvertToCrystalRecordSelectionFormula("{worksums.personnumber}", txtNumbers.Text, enmDatatypes.Numeric) & ")"
    m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
    m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

    MyBase.btnToPrinter_Click(sender, e)

  End Sub
  Public Sub PreparePrintToFile()
    m_strRecordSelectionFormula = txtNumbers.Text
  End Sub

  Private Sub CreateRecordSelectionFormula()

    m_strRecordSelectionFormula = "DATE({worksums.worksumdate}) >= " & ConvDate(dtStartDate.Value, enmDateConversionTypes.Crystal) &
                                  " AND DATE({worksums.worksumdate}) <= " & ConvDate(dtEndDate.Value, enmDateConversionTypes.Crystal)
    Dim strFormulaForOpenSums As String = "DATE({v_openinvoices_report.InvoiceDate}) <= " & ConvDate(dtEndDate.Value, enmDateConversionTypes.Crystal)

    If txtNumbers.Text <> "" Then
      strFormulaForOpenSums = strFormulaForOpenSums & " AND " & ConvertToCrystalRecordSelectionFormula("{worksums.personnumber}", txtNumbers.Text, enmDatatypes.Numeric)
    End If

    m_strRecordSelectionFormula = strFormulaForOpenSums

    '
    ' Clear this text because this text has been used only when parameters are shown.
    '
    m_strReportFilterDescription = ""

    Dim oDataDef As CrystalDecisions.CrystalReports.Engine.DataDefinition = SelectedReport.DataDefinition
    oDataDef = Nothing
  End Sub


End Class
End Namespace
