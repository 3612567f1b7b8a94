' A dialog that splits an invoice's open sum between a cash amount and a bank-card amount, each
' booked to an account picked from a combobox. On load it rounds the open sum with RoundTo5Cents,
' shows the difference as rounding and prefills cash with the rounded total. Each edit of an
' amount field reformats the text and recomputes what is left to pay. OK only closes the dialog,
' so the caller must then call PerformInvoicePayments to write the payments to the invoice.
Option Strict Off
Option Explicit On

Imports CommonLib
Imports DatabaseLib

Public Class fPaymentMethodSelection
    Inherits Base.fBaseForm

    Private m_oInvoice As Invoice
    Private m_oDataContext As DatabaseDataContext

    Property Invoice As Invoice
        Set(value As Invoice)
            m_oInvoice = value
        End Set
        Get
            Return m_oInvoice
        End Get
    End Property

    Property DataContext As DatabaseDataContext
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
        Get
            Return m_oDataContext
        End Get
    End Property

    Public Sub New(ByRef oInvoice As Invoice, ByRef oDataContext As DatabaseDataContext)

        InitializeComponent()

        Me.Invoice = oInvoice
        Me.DataContext = oDataContext

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' No payment is booked here; it happens only when the caller runs PerformInvoicePayments.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub fPaymentMethodSelection_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            If Not Invoice Is Nothing Then

                ' If RoundTo5Cents gives 10.00 for an open sum of 9.98, this field shows 0.02.
                txtRounding.Text = ConvStr(RoundTo5Cents(Invoice.InvoiceSumOpen) - Invoice.InvoiceSumOpen, "")

                txtInvoiceTotal.Text = ConvStr(Invoice.InvoiceSumOpen, "")
                ' Reads the rounding back from its textbox, so cash equals open sum plus the
                ' formatted rounding.
                txtCashAmount.Text = ConvStr(Invoice.InvoiceSumOpen + ConvDec(txtRounding.Text, 0D), "")
                CalculateRemaining()

            End If

            'Load possible accounts combobox
            Dim lstCollectionOfPaymentAccounts As New List(Of ACCOUNT)

            ' The blank first entry lets a combobox show no account; its empty AccountNumber is
            ' what gets passed on if it stays selected.
            lstCollectionOfPaymentAccounts.Add(New ACCOUNT With {
                                               .AccountNumber = "",
                                               .AccountDescription = ""
                                               })

            lstCollectionOfPaymentAccounts.AddRange(
                ACCOUNT._AccountsForPaymentsCache.Select(
                        Function(oAccount)
                            Return oAccount
                        End Function).ToList)

            SetAccountCombobox(cmbAccountCash, lstCollectionOfPaymentAccounts)
            SetAccountCombobox(cmbAccountBankCard, lstCollectionOfPaymentAccounts)

            ' A failed restore is swallowed so the dialog still opens with default selections.
            Try
                ' Restore latest used value 
                Me.RestoreComboboxSavedValues()
            Catch ex As Exception

            End Try

        Catch ex As Exception

            MsgBox("Virhe tilien lataamisessa: " & ex.Message)

        End Try

        btnOK.Focus()

    End Sub

    Private Sub txtCashAmount_Validated(sender As Object, e As EventArgs) Handles txtCashAmount.Validated

        CalculateRemaining()

    End Sub

    Private Sub txtBankCardAmount_Validated(sender As Object, e As EventArgs) Handles txtBankCardAmount.Validated

        CalculateRemaining()

    End Sub

    Private Sub txtRounding_Validated(sender As Object, e As EventArgs) Handles txtRounding.Validated

        CalculateRemaining()

    End Sub

    ''' <summary>
    ''' Unparsable text becomes 0 via ConvDec. Remaining is open sum plus rounding minus cash and
    ''' card, e.g. 9.98 + 0.02 − (5 + 5) = 0.
    ''' </summary>
    Private Sub CalculateRemaining()

        txtCashAmount.Text = ConvStr(ConvDec(txtCashAmount.Text, 0D), "")
        txtBankCardAmount.Text = ConvStr(ConvDec(txtBankCardAmount.Text, 0D), "")
        txtRounding.Text = ConvStr(ConvDec(txtRounding.Text, 0D), "")

        txtInvoiceAmountRemaining.Text =
            ConvStr(((Invoice.InvoiceSumOpen + ConvDec(txtRounding.Text, 0D)) - (ConvDec(txtCashAmount.Text, 0D) + ConvDec(txtBankCardAmount.Text, 0D))), "")

    End Sub

    Public Sub PerformInvoicePayments()

        Dim dAmountCash = ConvDec(txtCashAmount.Text, 0D)
        Dim dAmountBankCard = ConvDec(txtBankCardAmount.Text, 0D)
        Dim _Rounding = ConvDec(txtRounding.Text, 0D)

        ' If neither amount is positive, nothing is written, not even the rounding.
        If dAmountCash > 0 Or dAmountBankCard > 0 Then

            If dAmountCash > 0 Then Invoice.AddInvoicePayment(ConvStr(cmbAccountCash.SelectedValue, ""), dAmountCash, Now)
            If dAmountBankCard > 0 Then Invoice.AddInvoicePayment(ConvStr(cmbAccountBankCard.SelectedValue, ""), dAmountBankCard, Now)

            ' Zero rounding leaves the invoice's existing InvoiceRounding unchanged.
            If _Rounding <> 0 Then
                Invoice.InvoiceRounding = _Rounding
            End If

            Invoice.Recalculate(False)

        End If

    End Sub

    Private Sub SetAccountCombobox(ByRef cmbComboBox As ComboBox, lstAccounts As List(Of ACCOUNT))

        ' ToList gives each combobox its own list, so the two selections are not tied to one
        ' shared position.
        cmbComboBox.DataSource = lstAccounts.ToList
        cmbComboBox.ValueMember = "AccountNumber"
        cmbComboBox.DisplayMember = "AccountNumberAndDescription"

    End Sub

End Class
