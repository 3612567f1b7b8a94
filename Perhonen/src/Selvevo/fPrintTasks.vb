Imports Perhonen
Imports BaseCrystal
Imports CommonLib.Conversions

Namespace Global.Selvevo
''' <summary>
''' Prints the task list.
''' </summary>
Public Class fPrintTasks
  Inherits BaseCrystal.fBasePrintForm

  Protected Friend Sub New(ByRef oDataContext As System.Data.Linq.DataContext)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization code after InitializeComponent() call.
    DataContext = oDataContext

  End Sub

  Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    '
    ' Add all used reports to this form. If number of reports is more than one,
    ' then parent form shows selection from which user can select to show the report.
    '
    AddReport("Tapahtumat", (New Report.tasklist))

  End Sub


  ''' <summary>
  ''' txtNumbers is disabled by the designer, and nothing in this class enables or fills it. Its
  ''' text is passed unchanged as the record selection formula, and its ConvInt value is used as the
  ''' number.
  ''' </summary>
  Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    m_strRecordSelectionFormula = txtNumbers.Text
    m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
    MyBase.btnToScreen_Click(sender, e)
  End Sub

  Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    m_strRecordSelectionFormula = txtNumbers.Text
    m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
    MyBase.btnToEmail_Click(sender, e)

  End Sub

  Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    m_strRecordSelectionFormula = txtNumbers.Text
    m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
    MyBase.btnToFile_Click(sender, e)

  End Sub

  Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    m_strRecordSelectionFormula = txtNumbers.Text
    m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
    MyBase.btnToPrinter_Click(sender, e)

  End Sub

End Class
End Namespace
