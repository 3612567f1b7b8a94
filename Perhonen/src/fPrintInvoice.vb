' Prints invoices picked by the number text, which the constructor fills in along with the
' caller's data context. The load handler registers two invoice reports. Each output override
' first requires non-empty number text and copies it into the selection formula and the
' invoice-number fields, then hands control to the base class handler. After email, file or
' printer output, a successful result makes the form parse the stored numbers and flag the
' matching invoices as sent through the shared context, while screen output flags nothing.
' PrintDirectToEmail chains show, email and close.
#Region "Imports"
Imports System.Linq
Imports System.Collections.Generic
Imports System.Data.Linq
Imports DatabaseLib
Imports CommonLib
Imports ConversionLib
Imports CollectionExceptionLib.ExceptionHandler
#End Region

Partial Public Class fPrintInvoice
    Inherits BaseCrystal.fBasePrintForm

#Region "Constructors"

    ''' <summary>
    ''' The form keeps the caller's context object, so the invoices flagged in MarkInvoicesAsSent
    ''' are saved through that same context.
    ''' </summary>
    Protected Friend Sub New( _
            ByVal txtInvoiceNumber As String, _
            ByRef oDataContext As Linq.DataContext)

        ' Tämä kutsu vaaditaan Windows Form -suunnittelijan käyttöön.
        InitializeComponent()

        ' Lisää Initialisoinnin jälkeen mahdolliset lisäykset tähän.
        txtNumbers.Text = txtInvoiceNumber

        DataContext = oDataContext
    End Sub

#End Region

#Region "FChild form"

    Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AddReport("Lasku", New Report.invoice)
        AddReport("Lasku englanniksi", New Report.invoice_eng)

    End Sub

#End Region

#Region "Print invoice"

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
        ' Empty text shows a message and nothing is printed or flagged.
        If txtNumbers.Text <> "" Then
            ' The same raw text is stored three ways, and m_strInvoiceNumbers is the one later
            ' parsed to choose which invoices to flag.
            m_strRecordSelectionFormula = txtNumbers.Text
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

            ' PrintedSuccesfully is read only after the base handler returns, so invoices are
            ' flagged only when that output succeeded.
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
                MarkInvoicesAsSent(lstInvoiceNumbers)
            End If
        Else
            MsgBox("Laskunumerorajaus on pakollinen.")
        End If

    End Sub

    ''' <summary>
    ''' Sets only the formula, with no empty-text check and no update to the invoice-number fields.
    ''' </summary>
    Public Sub PreparePrintToFile()
        m_strRecordSelectionFormula = txtNumbers.Text

    End Sub

    ''' <summary>
    ''' Any exception from the query, the loop or the save is shown in an error dialog and
    ''' swallowed, so callers get no signal that flagging failed.
    ''' </summary>
    Public Sub MarkInvoicesAsSent(ByVal lstInvoiceNumbers As List(Of Integer))

        Try
            'Create query
            Dim cquery As IQueryable(Of Invoice) = Invoice.GetRecordsByInvoiceNumbers(DataContext, lstInvoiceNumbers)

            ' The query results are loaded into a list first, so each invoice is a tracked entity
            ' in the context before its flag is changed.
            Dim lstInvoices As List(Of Invoice) = cquery.ToList

            For Each oInvoice As Invoice In lstInvoices

                oInvoice.InvoiceStateSent = True

            Next

            ' One save commits every changed flag together.
            DataContext.SubmitChanges()

        Catch ex As Exception
            ShowError(ex, "Virhe laskun lähetetyksi merkitsemisessä")

        End Try

    End Sub

    ''' <summary>
    ''' Show comes first so the form's Load runs and registers the reports before the email handler
    ''' uses them. Close follows right after.
    ''' </summary>
    Public Sub PrintDirectToEmail()
        Me.Show()
        Me.btnToEmail_Click(Me, Nothing)
        Me.Close()
    End Sub

#End Region

End Class
