' Shows the payments of one contract invoice in two grids, one filled with the invoice's ordinary
' payments and one with its penalty payments, and lets the user delete rows from either grid. The
' constructor builds a fresh data context from the caller's and reloads the invoice by its number
' through it, so all edits are tracked by this form's own context. Load binds the grids, and the
' delete buttons remove payments from the invoice's payment collection. Leaving or removing rows
' in the ordinary grid triggers the invoice's recalculation. Nothing is saved until the form
' closes, when changes are submitted and the parent is notified.
Imports System.ServiceModel
Imports CommonLib
Imports ControlLib
Imports DatabaseLib
Imports System.Data.Linq

Public Class fContractInvoicePayments

#Region "Properties"

    Public Property TargetContractInvoice() As ContractInvoice
        Get
            Return m_oTargetContractInvoice
        End Get
        Set(ByVal value As ContractInvoice)
            m_oTargetContractInvoice = value
        End Set
    End Property
    Private m_oTargetContractInvoice As ContractInvoice

    Public Property DataContext As DataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DataContext)
            m_oDataContext = value
        End Set
    End Property
    Private m_oDataContext As DataContext

#End Region

#Region "Constructors"

    Public Sub New(ByRef oContractInvoice As ContractInvoice, ByRef oDataContext As DataContext)
        ' The invoice passed in is not edited directly; it is re-fetched by InvoiceNumber through
        ' the recreated context. If no record matches, TargetContractInvoice is Nothing and the
        ' title keeps its designer value.
        DataContext = DirectCast(oDataContext, DatabaseDataContext).RecreateDatacontext(False)
        TargetContractInvoice = ContractInvoice.GetRecordByInvoiceNumber(DataContext, oContractInvoice.InvoiceNumber)
        InitializeComponent()
        If Not (TargetContractInvoice Is Nothing) Then
            Me.Text = "Laskun suoritukset (" & TargetContractInvoice.InvoiceNumber & ") " & TargetContractInvoice.InvoiceCustomerName1
        End If
    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' The two steps have separate Try blocks, so a failed save only shows a message and
    ''' OnChildFormUpdated still runs. The form closes either way, and unsaved changes are then lost
    ''' with it.
    ''' </summary>
    Private Sub fContractInvoicePayments_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            DataContext.SubmitChanges()
        Catch ex As Exception
            MsgBox("Virhe muutosten tallentamisessa: " & ex.Message)
        End Try

        Try
            OnChildFormUpdated()

        Catch ex As Exception
            MsgBox("Virhe tietojen päivittämisessä:" & ex.Message)

        End Try

    End Sub

    Private Sub fPayments_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        DatagridViewController.SetInvoicePaymentsDatagridView(grdPayments)
        DatagridViewController.AddDeleteButtonColumn(grdPayments, True, False)

        DatagridViewController.SetInvoicePaymentsDatagridView(grdPaymentsInvoicePenalties)
        DatagridViewController.AddDeleteButtonColumn(grdPaymentsInvoicePenalties, True, False)

        If Not (TargetContractInvoice Is Nothing) Then
            ' The grids bind to list copies of the query results. Removing a grid row therefore
            ' does not touch the invoice's collection, which is why the delete handlers remove
            ' from both.
            Dim oTargetPayments As New SortableBindingList(Of ContractInvoicePayment)(ContractInvoicePayment.GetInvoicePaymentsOfInvoice(TargetContractInvoice, False).ToList)
            Dim oTargetPaymentsPenalties As New SortableBindingList(Of ContractInvoicePayment)(ContractInvoicePayment.GetInvoicePaymentsOfInvoice(TargetContractInvoice, True).ToList)

            grdPayments.DataSource = oTargetPayments
            grdPaymentsInvoicePenalties.DataSource = oTargetPaymentsPenalties
        End If

    End Sub

    Private Sub grdPayments_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPayments.CellClick
        ' Skips header clicks (index -1) and the new-row placeholder. The exact type comparison
        ' means only cells of a DataGridViewDeleteButtonColumn itself act as delete buttons.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not (grdPayments.Rows(e.RowIndex).IsNewRow) AndAlso grdPayments.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim oClickedDeleteButtonCell As DataGridViewDeleteButtonCell = CType(grdPayments.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)
            If oClickedDeleteButtonCell.Enabled Then
                If (MessageBox.Show("Poistetaanko kohde?", "Vahvista poisto", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK) Then
                    ' The payment is taken from DataBoundItem before RemoveAt, while the row still
                    ' exists. RemoveAt then raises RowsRemoved, whose recalculation sees the
                    ' collection without the payment.
                    TargetContractInvoice.ContractInvoicePayments.Remove(CType(grdPayments.Rows(e.RowIndex).DataBoundItem, ContractInvoicePayment))
                    grdPayments.Rows.RemoveAt(e.RowIndex)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same steps as the ordinary grid. No RowsRemoved or RowValidated handler is bound to
    ''' this grid, so these deletions do not call Recalculate here.
    ''' </summary>
    Private Sub grdPaymentsContractInvoicePenalties_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPaymentsInvoicePenalties.CellClick
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not (grdPaymentsInvoicePenalties.Rows(e.RowIndex).IsNewRow) AndAlso grdPaymentsInvoicePenalties.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim oClickedDeleteButtonCell As DataGridViewDeleteButtonCell = CType(grdPaymentsInvoicePenalties.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)
            If oClickedDeleteButtonCell.Enabled Then
                If (MessageBox.Show("Poistetaanko kohde?", "Vahvista poisto", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK) Then
                    TargetContractInvoice.ContractInvoicePayments.Remove(CType(grdPaymentsInvoicePenalties.Rows(e.RowIndex).DataBoundItem, ContractInvoicePayment))
                    grdPaymentsInvoicePenalties.Rows.RemoveAt(e.RowIndex)
                End If
            End If
        End If
    End Sub

    Private Sub grdPayments_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grdPayments.RowsRemoved
        If Not TargetContractInvoice Is Nothing Then
            TargetContractInvoice.Recalculate(False)
        End If
    End Sub

    ''' <summary>
    ''' RowValidated fires when focus leaves a row, so the invoice's totals are refreshed once per
    ''' edited row rather than after every cell change.
    ''' </summary>
    Private Sub grdPayments_RowValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPayments.RowValidated
        If Not TargetContractInvoice Is Nothing Then
            TargetContractInvoice.Recalculate(False)
        End If

    End Sub

#End Region

End Class
