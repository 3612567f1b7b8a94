' A receipt printing form on the base print form. The constructor shows the given number in the
' text box and stores the caller's data context. Load registers one receipt report. Each output
' button copies the text box into the selection formula and an integer invoice number before
' calling the base handler.
Partial Public Class fPrintReceipt
    Inherits BaseCrystal.fBasePrintForm

    Protected Friend Sub New(ByRef strInvoiceNumber As String, ByRef oDataContext As System.Data.Linq.DataContext)
        InitializeComponent()
        txtNumbers.Text = strInvoiceNumber
        Me.DataContext = oDataContext


    End Sub


    Private Sub fPrintInvoice_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.AddReport("Käteiskuitti", New Report.receipt)
    End Sub

    Protected Overrides Sub btnToScreen_Click(sender As Object, e As EventArgs)
        ' The two fields are refreshed from the text box on every click, so a number edited after
        ' opening is used by whichever output is chosen.
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = CommonLib.Conversions.ConvInt(txtNumbers.Text, 0)
        MyBase.btnToScreen_Click(sender, e)

    End Sub

    Protected Overrides Sub btnToEmail_Click(sender As Object, e As EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = CommonLib.Conversions.ConvInt(txtNumbers.Text, 0)
        MyBase.btnToEmail_Click(sender, e)

    End Sub

    Protected Overrides Sub btnToFile_Click(sender As Object, e As EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = CommonLib.Conversions.ConvInt(txtNumbers.Text, 0)
        MyBase.btnToFile_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToPrinter_Click(sender As Object, e As EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = CommonLib.Conversions.ConvInt(txtNumbers.Text, 0)
        MyBase.btnToPrinter_Click(sender, e)
    End Sub

End Class
