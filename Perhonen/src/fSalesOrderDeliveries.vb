''' <summary>
''' Lets the user record deliveries for the rows of one sales order and, optionally, invoice them in
''' the same step. The constructor stores the order and the caller's DataContext, and every refresh
''' and SubmitChanges in the form goes through that context. Load sets up the grid columns, then
''' Bind reloads the order and its rows and binds them. Selecting an order row fills the second grid
''' with that row's earlier deliveries. Both deliver buttons walk the bound row list, create a
''' delivery for each row with a positive AmountToBeDelivered, and submit. The invoicing button then
''' builds one invoice from those deliveries.
''' </summary>
Public Class fSalesOrderDeliveries
    Inherits Base.fBaseForm

    ''' <summary>
    ''' Set only by the constructor and read by Bind and both deliver handlers; BindSalesOrderRows
    ''' dereferences it, so an empty order ends in the error message there.
    ''' </summary>
    Private m_oTargetSalesOrder As DatabaseLib.SalesOrder
    Public Property TargetSalesOrder() As DatabaseLib.SalesOrder
        Get
            Return m_oTargetSalesOrder
        End Get
        Set(ByVal value As DatabaseLib.SalesOrder)
            m_oTargetSalesOrder = value
        End Set
    End Property


    ''' <summary>
    ''' Comes from the caller, so the deliveries and invoices created here are saved through the
    ''' caller's context and stay visible to it.
    ''' </summary>
    Private m_oDataContext As System.Data.Linq.DataContext
    Public Property DataContext() As System.Data.Linq.DataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As System.Data.Linq.DataContext)
            m_oDataContext = value
        End Set
    End Property

    ''' <summary>
    ''' ByRef only lets the caller's variables be reassigned, which this constructor never does; it
    ''' just copies both references into the properties.
    ''' </summary>
    Public Sub New(ByRef oSalesOrder As DatabaseLib.SalesOrder, ByRef oDataContext As System.Data.Linq.DataContext)
        Me.TargetSalesOrder = oSalesOrder
        Me.DataContext = oDataContext

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub fSalesOrderDeliveries_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Columns are configured before Bind assigns the data sources; the delete button
            ' column goes only on the previous-deliveries grid, which the CellClick handler checks
            ' for.
            ControlLib.DatagridViewController.SetSalesOrderRowColumnsForSalesOrderDeliveries(Me.grdSalesOrderRows)
            ControlLib.DatagridViewController.SetSalesOrderDeliveriesColumns(Me.grdPreviousSalesOrderDeliveries)
            ControlLib.DatagridViewController.AddDeleteButtonColumn(Me.grdPreviousSalesOrderDeliveries, False, False)

            If Not Me.TargetSalesOrder Is Nothing Then
                ' The order number is appended to the title only when an order was given.
                Me.Text += " (Myyntitilausnumero: " & Me.TargetSalesOrder.SalesOrderNumber & ")"
            End If

            Bind()
        Catch ex As Exception
            MsgBox("Virhe: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Only the order rows are rebound; the deliveries grid follows through SelectionChanged when
    ''' the rebinding selects a row.
    ''' </summary>
    Public Sub Bind()
        Me.BindSalesOrderRows()
    End Sub

    Public Sub BindSalesOrderRows()
        ' Keeps the selected row across a rebind. For example, if row 3 was selected and the
        ' reload yields 2 rows, the index is clamped to 1, the last row. With no selection it
        ' defaults to 0.
        Dim nCurrentIndex As Integer = 0
        Try
            If Me.grdSalesOrderRows.SelectedCells.Count > 0 Then
                nCurrentIndex = Me.grdSalesOrderRows.SelectedCells(0).RowIndex
            End If

            ' OverwriteCurrentValues reloads the order and its rows from the database over any
            ' unsaved in-memory values, so DeliveredAmount reflects deliveries already submitted.
            Me.DataContext.Refresh(System.Data.Linq.RefreshMode.OverwriteCurrentValues, Me.TargetSalesOrder)
            Me.DataContext.Refresh(System.Data.Linq.RefreshMode.OverwriteCurrentValues, Me.TargetSalesOrder.SalesOrderRows)

            Me.grdSalesOrderRows.DataSource = New CommonLib.SortableBindingList(Of DatabaseLib.SalesOrderRow)(Me.TargetSalesOrder.SalesOrderRows.ToList())

            If Me.grdSalesOrderRows.Rows.Count > 0 Then
                If Me.grdSalesOrderRows.Rows.Count <= nCurrentIndex Then
                    nCurrentIndex = Me.grdSalesOrderRows.Rows.Count - 1
                End If

                ' Clearing the selection and then selecting one row raises SelectionChanged, which
                ' reloads the deliveries grid for that row.
                Me.grdSalesOrderRows.ClearSelection()
                Me.grdSalesOrderRows.Rows(nCurrentIndex).Selected = True
            End If

            Me.grdSalesOrderRows.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Catch ex As Exception
            MsgBox("Virhe: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub grdSalesOrderRows_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSalesOrderRows.SelectionChanged
        Try
            ' Only a selected row bound to a SalesOrderRow fills the deliveries grid; any other
            ' selection, including none, clears it.
            If Me.grdSalesOrderRows.SelectedCells.Count > 0 AndAlso TypeOf Me.grdSalesOrderRows.SelectedCells(0).OwningRow.DataBoundItem Is DatabaseLib.SalesOrderRow Then
                Dim oSalesOrderRow As DatabaseLib.SalesOrderRow = DirectCast(Me.grdSalesOrderRows.SelectedCells(0).OwningRow.DataBoundItem, DatabaseLib.SalesOrderRow)

                If Not oSalesOrderRow Is Nothing Then
                    ' Reloads this row's deliveries so the grid shows what the deliver buttons or
                    ' earlier deletions have saved.
                    Me.DataContext.Refresh(System.Data.Linq.RefreshMode.OverwriteCurrentValues, oSalesOrderRow.SalesOrderDeliveries)

                    Dim oNewSortableBindingList As New CommonLib.SortableBindingList(Of DatabaseLib.SalesOrderDelivery)(oSalesOrderRow.SalesOrderDeliveries)
                    Me.grdPreviousSalesOrderDeliveries.DataSource = oNewSortableBindingList
                End If
            Else
                Me.grdPreviousSalesOrderDeliveries.DataSource = Nothing
            End If
        Catch ex As Exception
            ' The grid is cleared on failure so it never shows deliveries of a previously selected
            ' row.
            Me.grdPreviousSalesOrderDeliveries.DataSource = Nothing
            MsgBox("Virhe: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try


    End Sub

    Private Sub tsbutDeliver_Click(sender As System.Object, e As System.EventArgs) Handles tsbutDeliver.Click
        Try
            Me.FixToolstripFocus()

            Dim nCounter As Integer = 0

            If Not Me.grdSalesOrderRows.DataSource Is Nothing And TypeOf Me.grdSalesOrderRows.DataSource Is CommonLib.SortableBindingList(Of DatabaseLib.SalesOrderRow) Then
                ' Iterates the bound list, so the amounts typed into the grid are used. Rows at
                ' zero or below are skipped: amounts 5, 0 and 2 create two deliveries.
                For Each oSalesOrderRow As DatabaseLib.SalesOrderRow In DirectCast(Me.grdSalesOrderRows.DataSource, CommonLib.SortableBindingList(Of DatabaseLib.SalesOrderRow))
                    If oSalesOrderRow.AmountToBeDelivered > 0 Then
                        DatabaseLib.SalesOrderDelivery.DeliverSalesOrderRow(oSalesOrderRow, oSalesOrderRow.AmountToBeDelivered, Me.DataContext)
                        nCounter += 1
                    End If
                Next

                ' A single submit saves all of this click's deliveries; if a DeliverSalesOrderRow
                ' call throws, this submit is not reached.
                Me.DataContext.SubmitChanges()
            End If

            MsgBox("Tilaus toimitettu")
        Catch ex As Exception
            MsgBox("Virhe: " & ex.Message & vbNewLine & ex.ToString)
        End Try

        ' The dialog closes with OK after either the success or the error message.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub tsbutDeliverAndInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbutDeliverAndInvoice.Click
        Try
            Me.FixToolstripFocus()

            Dim oSalesOrderDeliveries As New List(Of DatabaseLib.SalesOrderDelivery)
            ' Starts True and turns False if any row, including one with nothing to deliver now,
            ' would still be short. Amount 10, delivered 4 and to deliver 5 gives 10 > 9, so it is
            ' not full; to deliver 6 gives 10 > 10, which is false.
            Dim bSalesOrderRowsFullyDelivered As Boolean = True

            If Not Me.grdSalesOrderRows.DataSource Is Nothing And TypeOf Me.grdSalesOrderRows.DataSource Is CommonLib.SortableBindingList(Of DatabaseLib.SalesOrderRow) Then
                For Each oSalesOrderRow As DatabaseLib.SalesOrderRow In DirectCast(Me.grdSalesOrderRows.DataSource, CommonLib.SortableBindingList(Of DatabaseLib.SalesOrderRow))
                    If oSalesOrderRow.SalesOrderRowAmount > (oSalesOrderRow.DeliveredAmount + oSalesOrderRow.AmountToBeDelivered) Then
                        bSalesOrderRowsFullyDelivered = False
                    End If

                    If oSalesOrderRow.AmountToBeDelivered > 0 Then
                        Dim oSalesOrderDelivery As DatabaseLib.SalesOrderDelivery = DatabaseLib.SalesOrderDelivery.DeliverSalesOrderRow(oSalesOrderRow, oSalesOrderRow.AmountToBeDelivered, Me.DataContext)
                        oSalesOrderDeliveries.Add(oSalesOrderDelivery)
                    End If
                Next

                ' Deliveries are submitted before the invoice is built, so they are stored even if
                ' invoice creation later throws.
                Me.DataContext.SubmitChanges()
            End If

            If oSalesOrderDeliveries.Count > 0 Then
                ' One invoice covers every delivery made by this click, and its tax mode is taken
                ' from the order.
                Dim oInvoice As DatabaseLib.Invoice = DatabaseLib.Invoice.CreateNewInvoice(Me.DataContext, Me.TargetSalesOrder.PricesIncludeTax, False)

                DatabaseLib.Invoice.CopyFromSalesOrder(oInvoice, Me.TargetSalesOrder)

                ' Each invoice row is copied from its order row, but its amount is replaced by the
                ' delivered amount, so delivering 5 of 10 bills 5.
                For Each oSalesOrderDelivery In oSalesOrderDeliveries
                    oSalesOrderDelivery.Invoice = oInvoice
                    Dim oInvoiceRow = DatabaseLib.InvoiceRow.CopyFromSalesOrderRow(oSalesOrderDelivery.SalesOrderRow)

                    oInvoiceRow.Invoice = oInvoice
                    oInvoiceRow.SalesOrder = Me.TargetSalesOrder
                    oInvoiceRow.InvoiceRowAmount = oSalesOrderDelivery.SalesOrderDeliveryAmount
                Next

                ' Recalculated only after every row is attached, so the totals include all of
                ' them.
                oInvoice.Recalculate(False)
                oInvoice.DoSavingOperations(Me.DataContext)

                ' The order's state flags change only when no row is left short; otherwise the
                ' order keeps its current states.
                If bSalesOrderRowsFullyDelivered = True Then
                    Me.TargetSalesOrder.SalesOrderStateDelivered = True
                    Me.TargetSalesOrder.SalesOrderStateInvoiced = True
                    Me.TargetSalesOrder.SalesOrderStateNotReady = False
                    Me.TargetSalesOrder.SalesOrderStateOpen = False
                End If

                ' Saves the invoice, the delivery links and any state change in one submit. The
                ' success message appears only after this submit has run.
                Me.DataContext.SubmitChanges()

                MsgBox("Tilaus toimitettu ja laskutettu")
            Else
                ' Reached when no row had a positive amount to deliver; no invoice is created.
                MsgBox("Laskua ei luotu, koska tilausriveille ei tehty toimituksia")
            End If
        Catch ex As Exception
            MsgBox("Virhe: " & ex.Message & vbNewLine & ex.ToString)
        End Try

        ' Runs on every path, including after an error, before the dialog closes with OK.
        Me.OnChildFormUpdated()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub grdPreviousSalesOrderDeliveries_CellClick(ByVal sender As System.Object, ByVal e As System.windows.forms.DataGridViewCellEventArgs) Handles grdPreviousSalesOrderDeliveries.CellClick
        ' Header clicks have index -1 and are ignored.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
            ' Only the delete button column triggers deletion, and never the new-row placeholder;
            ' GetType().Equals matches the exact column type only.
            If Not Me.grdPreviousSalesOrderDeliveries.Rows(e.RowIndex).IsNewRow AndAlso Me.grdPreviousSalesOrderDeliveries.Columns(e.ColumnIndex).GetType().Equals(GetType(ControlLib.DataGridViewDeleteButtonColumn)) Then
                Dim oDeleteCell As ControlLib.DataGridViewDeleteButtonCell = Me.grdPreviousSalesOrderDeliveries.Rows(e.RowIndex).Cells(e.ColumnIndex)
                ' A disabled delete cell or any answer other than Yes leaves the row alone.
                If oDeleteCell.Enabled AndAlso MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Removed from the bound list, as .NET's Rows.RemoveAt does (Mono's removes the grid row only).
                    CType(Me.grdPreviousSalesOrderDeliveries.DataSource, IList).RemoveAt(e.RowIndex)
                    Me.DataContext.SubmitChanges()
                End If
            End If
        End If
    End Sub

    Private Sub grdPreviousSalesOrderDeliveries_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdPreviousSalesOrderDeliveries.UserDeletingRow
        ' Keyboard deletion asks for the same confirmation, and any answer other than Yes cancels
        ' it; this handler submits nothing itself.
        If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            e.Cancel = True
        End If
    End Sub
End Class
