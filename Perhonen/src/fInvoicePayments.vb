' A form that shows the payments of one invoice in two grids, ordinary ones and those fetched with
' the penalty argument set to True, and lets the user edit or delete them. The constructor reloads
' the invoice by its number into a data context obtained from RecreateDatacontext, so all edits
' are tracked there and written only by SubmitChanges when the form closes. Deleting a row removes
' the payment from the invoice's InvoicePayments collection and from the grid. Each row removal or
' validation in either grid calls Recalculate on the invoice.
Imports DatabaseLib
Imports CommonLib
Imports ControlLib

Public Class fInvoicePayments

    '### Properties

    Private m_oTargetInvoice As Invoice
    Public Property TargetInvoice() As Invoice
        Get
            Return m_oTargetInvoice
        End Get
        Set(ByVal value As Invoice)
            m_oTargetInvoice = value
        End Set
    End Property

    Private m_oDataContext As System.Data.Linq.DataContext
    Public Property DataContext() As System.Data.Linq.DataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As System.Data.Linq.DataContext)
            m_oDataContext = value
        End Set
    End Property

    '### Constructor

    Public Sub New(ByRef oInvoice As Invoice, ByRef oDataContext As System.Data.Linq.DataContext)
        ' Only the passed invoice's number is used; the record itself is loaded from this form's
        ' own context, so the SubmitChanges at close covers the edits made here.
        Me.DataContext = DirectCast(oDataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(False)
        Me.TargetInvoice = Invoice.GetRecordByInvoiceNumber(Me.DataContext, oInvoice.InvoiceNumber)

        InitializeComponent()

        ' The lookup may return Nothing; the title then stays unchanged, the grids stay unbound
        ' and the recalculating handlers skip their work.
        If Not (TargetInvoice Is Nothing) Then
            Me.Text = "Laskun suoritukset (" & TargetInvoice.InvoiceNumber & ") " & TargetInvoice.InvoiceCustomerName1
        End If
    End Sub

    '### Event handlers

    Private Sub fInvoicePayments_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A failed save only shows a message; the form still closes and the update event below is
        ' still raised.
        Try
            ' Save changes to database
            Me.DataContext.SubmitChanges()
        Catch oException As Exception
            MsgBox("Virhe muutosten tallentamisessa: " & oException.Message)
        End Try

        Try
            ' Raise event
            OnChildFormUpdated()
        Catch oException As Exception
            MsgBox("Virhe tietojen päivittämisessä:" & oException.Message)
        End Try
    End Sub

    '### Form events

    Private Sub fPayments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initialize datagridview
        Call DatagridViewController.SetInvoicePaymentsDatagridView(grdPayments)
        Call DatagridViewController.AddDeleteButtonColumn(grdPayments, True, False)

        Call DatagridViewController.SetInvoicePaymentsDatagridView(grdPaymentsInvoicePenalties)
        Call DatagridViewController.AddDeleteButtonColumn(grdPaymentsInvoicePenalties, True, False)


        ' Each grid is bound to its own SortableBindingList built from a new list, so removing a
        ' grid row does not touch the invoice's collection; the CellClick handlers therefore
        ' remove the payment from the invoice themselves.
        If Not (TargetInvoice Is Nothing) Then
            ' Bind data

            Dim lstRelatedInvoicePayments As SortableBindingList(Of InvoicePayment) = _
                New SortableBindingList(Of InvoicePayment)((InvoicePayment.GetInvoicePaymentsOfInvoice(TargetInvoice, False)).ToList)
            Dim lstRelatedInvoicePaymentsInvoicePenalty As SortableBindingList(Of InvoicePayment) = _
                New SortableBindingList(Of InvoicePayment)((InvoicePayment.GetInvoicePaymentsOfInvoice(TargetInvoice, True)).ToList)

            grdPayments.DataSource = lstRelatedInvoicePayments
            grdPaymentsInvoicePenalties.DataSource = lstRelatedInvoicePaymentsInvoicePenalty
        End If
    End Sub

    Private Sub grdPayments_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPayments.CellClick
        ' Header clicks give index -1, the new-row placeholder has no bound payment, and only
        ' clicks in the delete button column are acted on.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not grdPayments.Rows(e.RowIndex).IsNewRow AndAlso _
            grdPayments.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim oCell As DataGridViewDeleteButtonCell = DirectCast(grdPayments.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)

            If oCell.Enabled AndAlso MessageBox.Show("Poistetaanko kohde?", "Vahvista poisto", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                ' The payment leaves the invoice before its row is removed, because RemoveAt
                ' raises RowsRemoved, whose Recalculate must see the collection without it.
                TargetInvoice.InvoicePayments.Remove(DirectCast(grdPayments.Rows(e.RowIndex).DataBoundItem, InvoicePayment))
                grdPayments.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as grdPayments_CellClick, applied to the penalty payments grid.
    ''' </summary>
    Private Sub grdPaymentsInvoicePenalties_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdPaymentsInvoicePenalties.CellClick
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not grdPaymentsInvoicePenalties.Rows(e.RowIndex).IsNewRow AndAlso _
             grdPaymentsInvoicePenalties.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim oCell As DataGridViewDeleteButtonCell = DirectCast(grdPaymentsInvoicePenalties.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)

            If oCell.Enabled AndAlso MessageBox.Show("Poistetaanko kohde?", "Vahvista poisto", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                TargetInvoice.InvoicePayments.Remove(DirectCast(grdPaymentsInvoicePenalties.Rows(e.RowIndex).DataBoundItem, InvoicePayment))
                grdPaymentsInvoicePenalties.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by both grids, so a deletion in either one recalculates the invoice.
    ''' </summary>
    Private Sub grdPayments_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grdPayments.RowsRemoved, grdPaymentsInvoicePenalties.RowsRemoved
        If Not (TargetInvoice Is Nothing) Then
            ' Update invoice
            TargetInvoice.Recalculate(False)
        End If
    End Sub

    ''' <summary>
    ''' RowValidated fires whenever focus leaves a row, edited or not, so the invoice is
    ''' recalculated after each committed change in either grid.
    ''' </summary>
    Private Sub grdPayments_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPayments.RowValidated, grdPaymentsInvoicePenalties.RowValidated
        If Not (TargetInvoice Is Nothing) Then
            ' Update invoice
            TargetInvoice.Recalculate(False)
        End If
    End Sub

End Class
