' Prints invoices in a Finnish or an English layout. The text box contents serve both as the
' selection formula and as the source of invoice numbers. Each output override stops with a
' message on empty text, copies the text into three base fields and calls the base handler. After
' successful email, file or printer output, the listed invoices are flagged as sent in one
' database submit; screen output marks nothing.
Imports System.Linq
Imports BaseCrystal
Imports CommonLib.Conversions
Imports CollectionExceptionLib.ExceptionHandler

Public Class fPrintEInvoice
    Inherits fBasePrintForm

    Protected Friend Sub New(ByVal txtInvoiceNumber As String, ByRef oDataContext As System.Data.Linq.DataContext)
        ' This call is required by the designer.
        InitializeComponent()

        ' The caller's invoice number is prefilled, so output can run without typing.
        txtNumbers.Text = txtInvoiceNumber

        DataContext = oDataContext
    End Sub

    Private Sub fPrintInvoice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddReport("Lasku", New Report.invoice())
        AddReport("Lasku englanniksi", New Report.invoice_eng())
    End Sub

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only an exactly empty string is rejected; text made of spaces still reaches the base
        ' handler as the formula.
        If txtNumbers.Text <> "" Then
            m_strRecordSelectionFormula = txtNumbers.Text
            ' The same text is kept as one integer with 0 as the default, and as a string that
            ' later supplies the numbers to mark.
            m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
            m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

            MyBase.btnToScreen_Click(sender, e)
        Else
            MsgBox("Laskunumerorajaus on pakollinen.")
        End If
    End Sub

    Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtNumbers.Text <> "" Then
            m_strRecordSelectionFormula = txtNumbers.Text
            m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
            m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

            MyBase.btnToEmail_Click(sender, e)

            ' Read after the base handler returns, so invoices are marked only when it reports
            ' success; the numbers come from the stored string, not the text box.
            If PrintedSuccesfully Then
                Dim lstInvoiceNumbers As List(Of Integer) = GetIntegersFromString(m_strInvoiceNumbers)
                MarkInvoicesAsSent(lstInvoiceNumbers)
            End If
        Else
            MsgBox("Laskunumerorajaus on pakollinen.")
        End If
    End Sub

    Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtNumbers.Text <> "" Then
            m_strRecordSelectionFormula = txtNumbers.Text
            m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
            m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

            MyBase.btnToFile_Click(sender, e)

            If PrintedSuccesfully Then
                Dim lstInvoiceNumbers As List(Of Integer) = GetIntegersFromString(m_strInvoiceNumbers)
                MarkInvoicesAsSent(lstInvoiceNumbers)
            End If
        Else
            MsgBox("Laskunumerorajaus on pakollinen.")
        End If
    End Sub

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtNumbers.Text <> "" Then
            m_strRecordSelectionFormula = txtNumbers.Text
            m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
            m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

            MyBase.btnToPrinter_Click(sender, e)

            If PrintedSuccesfully Then
                Dim lstInvoiceNumbers As List(Of Integer) = GetIntegersFromString(m_strInvoiceNumbers)

                'Merkitaan laskut lähetetyiksi
                MarkInvoicesAsSent(lstInvoiceNumbers)
            End If
        Else
            MsgBox("Laskunumerorajaus on pakollinen.")
        End If
    End Sub

    Public Sub PreparePrintToFile()
        ' Sets only the formula, not the invoice number fields that the click overrides also fill.
        m_strRecordSelectionFormula = txtNumbers.Text
    End Sub

    Public Sub MarkInvoicesAsSent(ByVal lstInvoiceNumbers As System.Collections.Generic.List(Of Integer))
        Try
            ' Numbers with no matching invoice add nothing to the loop.
            Dim lstInvoices As List(Of DatabaseLib.Invoice) = DatabaseLib.Invoice.GetRecordsByInvoiceNumbers(DataContext, lstInvoiceNumbers).ToList
            For Each oInvoice As DatabaseLib.Invoice In lstInvoices
                oInvoice.InvoiceStateSent = True
            Next

            ' One submit writes all flags; errors from loading or submitting are shown to the user
            ' instead of reaching the click handler.
            DataContext.SubmitChanges()
        Catch ex As Exception
            ShowError(ex, "Virhe laskun lähetetyksi merkitsemisessä")
        End Try
    End Sub
End Class
