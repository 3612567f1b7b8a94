' A form for recording payments against open invoices. It searches the open-invoice view, loads
' the selected row's invoice into TargetInvoice and shows that invoice's payments and penalties.
' It also splits a payment total across the open sum, the delay penalty and the collection
' penalty, and can book the payment alone or together with a credit note. TargetInvoice and
' DataContext are shared by every handler. After each booking the context is replaced and the
' target is reloaded from it by invoice number, so later edits go through the new context.
Imports DatabaseLib
Imports ControlLib
Imports CrystalDecisions.CrystalReports.Engine
Imports CommonLib
Imports ConversionLib
Imports Base
Imports CollectionExceptionLib

Public Class fOpenInvoicePayments
    Inherits Base.fBaseForm

    Private m_oTargetInvoice As Invoice
    Public Property TargetInvoice() As Invoice
        Get
            Return m_oTargetInvoice
        End Get
        Set(value as Invoice)
            m_oTargetInvoice = value
        End Set
    End Property

    Private m_oDataContext As Data.Linq.DataContext
    Public Property DataContext() As Data.Linq.DataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As Data.Linq.DataContext)
            m_oDataContext = value
        End Set
    End Property

    ''' <summary>
    ''' Both values are stored before InitializeComponent. The Load handler replaces the context at
    ''' once, so the passed context serves only as the source for RecreateDatacontext.
    ''' </summary>
    Public Sub New(ByRef oInvoice as Invoice, ByRef oDataContext As Data.Linq.DataContext)

        ' Kutsu suunnittelijan vaatima
        Me.TargetInvoice = oInvoice
        Me.DataContext = oDataContext
        InitializeComponent()

        ' Lisää mahdolliset InitializeComponent()-kutsun jälkeiset alustukset.

    End Sub

    Private Sub fPayments_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Every later query and booking on this form uses this recreated context.
        Me.DataContext = DirectCast(Me.DataContext, DatabaseDataContext).RecreateDatacontext(True)

        DatagridViewController.SetInvoicePaymentsDatagridView(grdPayments)
        DatagridViewController.SetPaymentsDatagridView(grdPayedPayments)
        DatagridViewController.SetOpenInvoicesDataGridView(grdOpenInvoices)
        DatagridViewController.SetInvoicePenaltiesDatagridView(grdInvoicePenalties)

        ' A user-entered account is kept. Only an empty box is filled from the default company,
        ' which is read through a context from GetDatacontext rather than the form's own.
        If Me.txtBankAccountNumber.Text = "" Then
            Me.txtBankAccountNumber.Text = DatabaseLib.Company.GetDefaultCompany(DatabaseDataContext.GetDatacontext("")).BankAccountNumber
        End If

        ' Payments and penalties are not bound here. Selecting a row in BindOpenInvoices raises
        ' SelectionChanged, which loads the target and binds them.
        BindOpenInvoices()

    End Sub

    ''' <summary>
    ''' Keeps the target invoice's totals in step with edits to its payment rows. It does nothing
    ''' while no invoice is selected.
    ''' </summary>
    Private Sub Recalculate()
        If Me.TargetInvoice IsNot Nothing Then
            Me.TargetInvoice.Recalculate(False)
        End If
    End Sub

    Private Sub grdPayments_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles grdPayments.RowsRemoved
        Recalculate()
    End Sub

    Private Sub grdPayments_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles grdPayments.RowValidated
        Recalculate()
    End Sub

    Public Sub Bind()
        BindOpenInvoices()
        BindPayments()
        BindInvoicePenalties()
    End Sub

    ''' <summary>
    ''' Rebinds the search results but keeps the selection by position. For example, if row 7 was
    ''' selected and the new filter returns 3 rows, row 2 is selected. With no earlier selection,
    ''' row 0 is chosen.
    ''' </summary>
    Public Sub BindOpenInvoices()
        Dim nOldSelectedRowIndex As Integer = 0

        ' Jos yksi rivi on jo valittuna, otetaan sen indeksi talteen.
        If Me.grdOpenInvoices.SelectedRows.Count > 0 Then
            nOldSelectedRowIndex = Me.grdOpenInvoices.SelectedRows(0).Index
        End If

        ' Matches the search text as a substring of the customer name or of either reference
        ' field.
        Me.grdOpenInvoices.DataSource = From v As v_openinvoice In DirectCast(Me.DataContext, DatabaseDataContext).v_openinvoices _
                                        Where v.InvoiceCustomerName1.Contains(Me.txtSearch.Text) _
                                        Or v.InvoiceReference.Contains(Me.txtSearch.Text) _
                                        Or v.InvoiceReferenceV5.Contains(Me.txtSearch.Text) _
                                        Select v

        ' Jos taulukossa on rivejä, valitaan yksi
        If Me.grdOpenInvoices.Rows.Count > 0 Then
            If Me.grdOpenInvoices.Rows.Count <= nOldSelectedRowIndex Then
                nOldSelectedRowIndex = Me.grdOpenInvoices.Rows.Count - 1
            End If

            ' Clearing first leaves exactly one selected row. Setting Selected then raises
            ' SelectionChanged, which reloads TargetInvoice.
            Me.grdOpenInvoices.ClearSelection()
            Me.grdOpenInvoices.Rows(nOldSelectedRowIndex).Selected = True
        End If

        grdOpenInvoices.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

    End Sub

    ''' <summary>
    ''' A null target empties the grid instead of leaving the previous invoice's rows.
    ''' </summary>
    Public Sub BindPayments()
        If Me.TargetInvoice Is Nothing Then
            Me.grdPayments.DataSource = Nothing
        Else
            Me.grdPayments.DataSource = Me.TargetInvoice.InvoicePayments
        End If
    End Sub

    Public Sub BindInvoicePenalties()
        If Me.TargetInvoice Is Nothing Then
            Me.grdInvoicePenalties.DataSource = Nothing
        Else
            Me.grdInvoicePenalties.DataSource = Me.TargetInvoice.InvoicePenalties
        End If
    End Sub

    ''' <summary>
    ''' The invoice is fetched again by number from the form's context rather than taken from the
    ''' view row, so payments and penalties come from the entity that bookings will change. Example:
    ''' open 100.00, delay 5.00 and collection 10.00 give a payment sum of 115.00.
    ''' </summary>
    Private Sub grdOpenInvoices_SelectionChanged(sender As Object, e As EventArgs) Handles grdOpenInvoices.SelectionChanged
        Try
            If Me.grdOpenInvoices.SelectedRows.Count > 0 AndAlso TypeOf Me.grdOpenInvoices.SelectedRows(0).DataBoundItem Is DatabaseLib.v_openinvoice Then
                Dim v As DatabaseLib.v_openinvoice = DirectCast(Me.grdOpenInvoices.SelectedRows(0).DataBoundItem, DatabaseLib.v_openinvoice)

                If v IsNot Nothing Then
                    Me.TargetInvoice = DatabaseLib.Invoice.GetRecordByInvoiceNumber(DirectCast(Me.DataContext, DatabaseDataContext), v.InvoiceNumber)
                    Me.BindPayments()
                    Me.BindInvoicePenalties()

                    ' The view's open sum excludes penalties. Penalties are filled in separately
                    ' so that CalculatePaymentSum can add all three without counting them twice.
                    Me.txtInvoiceOpenSum.Text = CommonLib.Conversions.ConvDec(v.InvoiceSumOpenWithOutInvoicePenalties, 0).ToString("N2")
                    Me.txtDelayPenalty.Text = InvoicePenalty.GetRemainingPenaltyTotalsForInvoice(Me.TargetInvoice, InvoicePenalty.eInvoicePenaltyType.DelayPenalty).ToString("N2")
                    Me.txtCollectionPenalty.Text = InvoicePenalty.GetRemainingPenaltyTotalsForInvoice(Me.TargetInvoice, InvoicePenalty.eInvoicePenaltyType.CollectionPenalty).ToString("N2")
                    CalculatePaymentSum()
                End If

            Else
                ' Only the target and the total are cleared here. The catch below also clears the
                ' three part fields.
                Me.TargetInvoice = Nothing
                Me.txtPaymentSum.Text = ""
            End If
        Catch ex As Exception
            Me.TargetInvoice = Nothing
            Me.txtInvoiceOpenSum.Text = ""
            Me.txtDelayPenalty.Text = ""
            Me.txtCollectionPenalty.Text = ""
            Me.txtPaymentSum.Text = ""
            ExceptionHandler.ShowError(ex, "Virhe avoimen laskun valinnassa")
        End Try
    End Sub

    ''' <summary>
    ''' Errors from the booking are not caught here. The context is recreated even when no invoice
    ''' is selected.
    ''' </summary>
    Private Sub btnAcceptPayment_Click(sender As Object, e As EventArgs) Handles btnAcceptPayment.Click
        Dim sBankAccountNumber As String
        Dim decPaymentSum, decDelayPenalty, decCollectionPenalty As Decimal

        If Me.TargetInvoice IsNot Nothing Then

            sBankAccountNumber = ""
            sBankAccountNumber = Me.txtBankAccountNumber.Text
            decPaymentSum = Conversions.ConvDec(Me.txtPaymentSum.Text, 0)
            decDelayPenalty = Conversions.ConvDec(Me.txtDelayPenalty.Text, 0)
            decCollectionPenalty = Conversions.ConvDec(Me.txtCollectionPenalty.Text, 0)

            Invoice.DoInvoicePayment(Me.TargetInvoice, sBankAccountNumber, Me.dtpInvoiceDate.Value.Date, Conversions.ConvDec(Me.txtPaymentSum.Text, 0), decDelayPenalty, decCollectionPenalty, DirectCast(Me.DataContext, DatabaseDataContext))

        End If

        Me.DataContext = DirectCast(Me.DataContext, DatabaseDataContext).RecreateDatacontext(True)

        If Me.TargetInvoice IsNot Nothing Then
            ' Reloading the target from the new context keeps it from pointing to an entity of the
            ' replaced context.
            Me.TargetInvoice = Invoice.GetRecordByInvoiceNumber(DirectCast(Me.DataContext, DatabaseDataContext), Me.TargetInvoice.InvoiceNumber)
        End If

        BindOpenInvoices()
        BindPayments()

    End Sub

    ''' <summary>
    ''' Books the payment to the credit-note account, then creates a credit note for the same sum
    ''' and pays it with the negated sum. Example: a payment of 115.00 gives a credit note of 115.00
    ''' with a payment of -115.00.
    ''' </summary>
    Private Sub btnCreateCreditNote_Click(sender As Object, e As EventArgs) Handles btnCreateCreditNote.Click
        Dim sBankAccountNumber As String
        Dim decPaymentSum, decDelayPenalty, decCollectionPenalty As Decimal

        Try
            If Me.TargetInvoice IsNot Nothing Then

                sBankAccountNumber = ""
                sBankAccountNumber = Me.txtCreditNoteBankAccountNumber.Text
                decPaymentSum = Conversions.ConvDec(Me.txtPaymentSum.Text, 0)
                decDelayPenalty = Conversions.ConvDec(Me.txtDelayPenalty.Text, 0)
                decCollectionPenalty = Conversions.ConvDec(Me.txtCollectionPenalty.Text, 0)

                Invoice.DoInvoicePayment(Me.TargetInvoice, sBankAccountNumber, Me.dtpInvoiceDate.Value.Date, decPaymentSum, decDelayPenalty, decCollectionPenalty, DirectCast(Me.DataContext, DatabaseDataContext))

                Dim dCreditSum As Decimal
                dCreditSum = Conversions.ConvDec(decPaymentSum, 0)

                Dim oCreditNote As Invoice = Invoice.CreateCreditNote(Me.TargetInvoice, dCreditSum, DirectCast(Me.DataContext, DatabaseDataContext))

                ' The credit note's payment is dated today, not the date chosen in dtpInvoiceDate.
                Invoice.DoInvoicePayment(oCreditNote, sBankAccountNumber, Now.Date, -dCreditSum, 0, 0, DirectCast(Me.DataContext, DatabaseDataContext))

            End If

            Me.DataContext = DirectCast(Me.DataContext, DatabaseDataContext).RecreateDatacontext(True)

            If Me.TargetInvoice IsNot Nothing Then
                Me.TargetInvoice = Invoice.GetRecordByInvoiceNumber(DirectCast(Me.DataContext, DatabaseDataContext), Me.TargetInvoice.InvoiceNumber)
            End If

        Catch ex As Exception
            ' On failure the context is recreated with False and the error is shown. The grids are
            ' rebound after the Try in both outcomes.
            Me.DataContext = DirectCast(Me.DataContext, DatabaseDataContext).RecreateDatacontext(False)
            ExceptionHandler.ShowError(ex, "Virhe laskusuoritusten kirjauksen hyvityslaskun muodostamisessa")
        End Try

        BindOpenInvoices()
        BindPayments()

    End Sub

    ''' <summary>
    ''' Moving focus away from the control being edited lets a pending edit validate before the
    ''' changes are submitted. An exception from SubmitChanges is not caught here.
    ''' OnChildFormUpdated runs only after a successful submit.
    ''' </summary>
    Private Sub fOpenInvoicePayments_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.txtPaymentSum.Focus()

        Me.DataContext.SubmitChanges()
        Me.OnChildFormUpdated()

    End Sub

    ''' <summary>
    ''' Adds the three part fields, passing 0 as ConvDec's fallback for each.
    ''' </summary>
    Private Sub CalculatePaymentSum()
        Me.txtPaymentSum.Text = (Conversions.ConvDec(Me.txtInvoiceOpenSum.Text, 0) + Conversions.ConvDec(Me.txtDelayPenalty.Text, 0) + Conversions.ConvDec(Me.txtCollectionPenalty.Text, 0)).ToString("N2")
    End Sub

    ''' <summary>
    ''' Spreads the entered total over the open sum first, then the delay penalty, then the
    ''' collection penalty. Example: open 100, delay 5, collection 10 and a payment of 103 give
    ''' 100.00, 3.00 and 0.00. A payment of 200 gives 100.00, 5.00 and 10.00, and the remaining 85
    ''' is not shown anywhere. The open part uses InvoiceSumOpen from the invoice, not the view's
    ''' sum without penalties.
    ''' </summary>
    Private Sub CalculatePaymentSumParts()
        If Me.TargetInvoice Is Nothing Then
            Exit Sub
        End If

        Dim decPaymentSum As Decimal = Conversions.ConvDec(Me.txtPaymentSum.Text, 0)
        Dim decDelayPenaltySum As Decimal
        Dim decCollectionPenaltySum As Decimal
        Dim decInvoiceOpenSum, decRest As Decimal

        decInvoiceOpenSum = Me.TargetInvoice.InvoiceSumOpen
        decDelayPenaltySum = Conversions.ConvDec(InvoicePenalty.GetRemainingPenaltyTotalsForInvoice(Me.TargetInvoice, InvoicePenalty.eInvoicePenaltyType.DelayPenalty), 0)
        decCollectionPenaltySum = Conversions.ConvDec(InvoicePenalty.GetRemainingPenaltyTotalsForInvoice(Me.TargetInvoice, InvoicePenalty.eInvoicePenaltyType.CollectionPenalty), 0)

        decRest = decPaymentSum

        If decRest >= decInvoiceOpenSum Then
            Me.txtInvoiceOpenSum.Text = decInvoiceOpenSum.ToString("N2")
            decRest = decRest - decInvoiceOpenSum
        Else
            Me.txtInvoiceOpenSum.Text = decRest.ToString("N2")
            decRest = 0
        End If

        If decRest >= decDelayPenaltySum Then
            Me.txtDelayPenalty.Text = decDelayPenaltySum.ToString("N2")
            decRest = decRest - decDelayPenaltySum
        Else
            Me.txtDelayPenalty.Text = decRest.ToString("N2")
            decRest = 0
        End If

        If decRest >= decCollectionPenaltySum Then
            Me.txtCollectionPenalty.Text = decCollectionPenaltySum.ToString("N2")
            decRest = decRest - decCollectionPenaltySum
        Else
            Me.txtCollectionPenalty.Text = decRest.ToString("N2")
            decRest = 0
        End If
    End Sub

    ''' <summary>
    ''' Editing a part recomputes the total, and editing the total recomputes the parts. Setting
    ''' Text does not raise Validated, so the two handlers do not call each other in a loop.
    ''' </summary>
    Private Sub txtInvoiceOpenSum_Validated(sender As Object, e As EventArgs) Handles txtInvoiceOpenSum.Validated
        CalculatePaymentSum()
    End Sub

    Private Sub txtDelayPenalty_Validated(sender As Object, e As EventArgs) Handles txtDelayPenalty.Validated
        CalculatePaymentSum()
    End Sub

    Private Sub txtCollectionPenalty_Validated(sender As Object, e As EventArgs) Handles txtCollectionPenalty.Validated
        CalculatePaymentSum()
    End Sub

    Private Sub txtPaymentSum_Validated(sender As Object, e As EventArgs) Handles txtPaymentSum.Validated
        CalculatePaymentSumParts()
    End Sub

    Private Sub btnHae_Click(sender As Object, e As EventArgs) Handles btnHae.Click
        BindOpenInvoices()
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        ' Enter runs the same search as the search button.
        If e.KeyCode = Keys.Enter Then
            BindOpenInvoices()
        End If
    End Sub

    ''' <summary>
    ''' Lists the payments of all invoices dated on the chosen day. The grid is refreshed only when
    ''' the date changes.
    ''' </summary>
    Private Sub dtpInvoiceDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpInvoiceDate.ValueChanged
        Me.grdPayedPayments.DataSource = From v As InvoicePayment In DirectCast(Me.DataContext, DatabaseDataContext).InvoicePayments _
                                         Where v.InvoicePaymentDate = Me.dtpInvoiceDate.Value.Date
    End Sub
End Class
