' Prints member invoices through the inherited report form and records which ones were sent. The
' constructor seeds the number box and adopts the caller's DataContext, and Load registers the
' member invoice report. Each output button copies the box text into the inherited selection and
' number fields, then runs the base output. After a successful email, file or printer run, but not
' a screen run, those invoices are flagged as sent.
Imports CommonLib.Conversions
Imports Report
Imports BaseLinqLib

Imports BaseCrystal
Imports CrystalDecisions
Imports System.Data.Linq
Imports DatabaseLib
Imports BaseLinqLib.DataHandling

Public Class fPrintMemberInvoice

    ''' <summary>
    ''' The DataContext passed in becomes the form's own, so MarkInvoicesAsSent submits its changes
    ''' through the caller's context.
    ''' </summary>
    Protected Friend Sub New(ByVal txtInvoiceNumber As String, ByRef oDataContext As DataContext)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        txtNumbers.Text = txtInvoiceNumber

        DataContext = oDataContext
    End Sub

    Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '----------------------------------------------------------
        ' Sisällytä alla tulostettavat raportit Add-metodilla
        '----------------------------------------------------------
        Me.AddReport("Jäsenlasku", New Report.invoice_member)

    End Sub

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        ' m_iInvoiceNumber takes the text as one integer, with 0 given to ConvInt as the default.
        ' m_strInvoiceNumbers keeps the full text, which is later split into numbers.
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToScreen_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lstInvoiceNumbers As List(Of Integer)

        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToEmail_Click(sender, e)
        ' If had been succesfully printed, mark invoices as sent
        If PrintedSuccesfully = True Then
            ' This runs only after the base call returns. If output did not succeed, no invoice
            ' state changes. The list is built from the stored string, not from the box.
            lstInvoiceNumbers = GetIntegersFromString(m_strInvoiceNumbers)
            MarkInvoicesAsSent(lstInvoiceNumbers)
        End If
    End Sub

    Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lstInvoiceNumbers As List(Of Integer)

        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToFile_Click(sender, e)
        ' If had been succesfully printed, mark invoices as sent
        If PrintedSuccesfully = True Then
            lstInvoiceNumbers = GetIntegersFromString(m_strInvoiceNumbers)
            MarkInvoicesAsSent(lstInvoiceNumbers)
        End If
    End Sub

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lstInvoiceNumbers As List(Of Integer)

        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToPrinter_Click(sender, e)
        ' If had been succesfully printed, mark invoices as sent
        If PrintedSuccesfully = True Then
            lstInvoiceNumbers = GetIntegersFromString(m_strInvoiceNumbers)
            MarkInvoicesAsSent(lstInvoiceNumbers)
        End If
    End Sub

    ''' <summary>
    ''' Merkitään lasku lähetetyksi
    ''' </summary>
    ''' <remarks>Merkitään myös yksittäisten laskujen lasku lähetetyksi. Olettaa, että yksittäinen lasku on ollut lähetettynä, jos massalaskut on lähetetty</remarks>
    Public Sub MarkInvoicesAsSent(lstInvoiceNumbers As List(Of Integer))
        Try
            ' ToList loads the records so each one can be changed and tracked before a single
            ' SubmitChanges writes them all.
            Dim lstInvoices = DatabaseLib.Invoice.GetRecordsByInvoiceNumbers(DataContext, lstInvoiceNumbers).ToList
            For Each oInvoice In lstInvoices
                oInvoice.InvoiceStateSent = True
            Next
            DataContext.SubmitChanges()
        Catch ex As Exception
            ' A failure in either the query or the submit is shown to the user and not rethrown,
            ' so the caller gets no sign that marking failed.
            CollectionExceptionLib.ExceptionHandler.ShowError(ex, "Virhe laskun lähetetyksi merkitsemisessä")
        End Try
    End Sub

    Public Sub PrintDirectToEmail()
        ' Showing the form first raises Load, which registers the report before the email handler
        ' runs. The form is closed once sending and marking have finished.
        Me.Show()
        btnToEmail_Click(Me, Nothing)
        Me.Close()
    End Sub

End Class
