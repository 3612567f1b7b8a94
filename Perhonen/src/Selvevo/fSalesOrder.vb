' Shows and edits one sales order at a time. Navigation goes through a key list of sales order
' numbers loaded from the database: moving in that list loads the order by number, and BindData
' binds its fields to the controls and its row collection to the grid. The New, New copy, Edit,
' Undo, Save and Delete handlers wrap the base form's button logic with order-specific steps that
' keep the key list, the databound object and the data context in step. Customer and product
' choosers are handed the databound order, and RefreshDataboundObject then reloads it while
' keeping local changes, and rebinds it. The m_bBinding flag links BindData and
' DueDateNeedsChanging so that the due date is not recalculated while a record is being shown.
Imports Perhonen
Imports System.Data.Linq
Imports BaseLinqLib
Imports CommonLib
Imports CommonLib.Common
Imports CommonLib.Conversions
Imports ControlLib
Imports DatabaseLib

Namespace Global.Selvevo
Public Class fSalesOrder
    'Naming convention for forms implemented as custom controls + code logic behind the visual control
    'fInvoice -> "Form" + "class name of the databound object" (e.g. fInvoice, fCustomers, fProduct)
    'cInvoice -> "Custom Control" + "class name of the databound object" (e.g. cInvoice, cCustomers, cProduct)

    Public Event SalesOrderFormCustomersUpdated()
    ''' <summary>
    ''' Both events are raised only through the public relay methods in the child-form region below.
    ''' </summary>
    Public Event SalesOrderFormProductsUpdated()


    ''' <summary>
    ''' Runs whenever the base key list moves. The current value is taken as a sales order number,
    ''' with 0 as the fallback for an empty or non-numeric value. Whatever the lookup returns,
    ''' Nothing included, goes straight to BindData.
    ''' </summary>
    Public Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged
        Dim oSalesOrder As SalesOrder = SalesOrder.GetRecordBySalesOrderNumber(CType(Me.DataContext, DatabaseDataContext), ConvInt(Me.Keylist.CurrentValue, 0))
        Me.BindData(oSalesOrder)
    End Sub

    Private Sub mnuSuljeOhjelma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub TietojaOhjelmastaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oAboutProgram As New Base.fAboutProgram()
        oAboutProgram.OpenDialog(Main.ApplicationVersion())
    End Sub

    Private Sub fSalesOrder_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Every later query, binding and save on this form uses this context, so it must exist
        ' before the combo boxes, grid and key list are set up below.
        Me.DataContext = DatabaseDataContext.GetDatacontext("")

        Select Case Distributor
            Case eDistributor.Quarirex
            Case eDistributor.Selvevo
        End Select

        Select Case Main.GlobalProgramMode
            Case Main.eProgramMode.SelvevoOffline
                ' The Lemonsoft XML export menu item is made visible only in the offline program
                ' mode; in every other mode its visibility is left unchanged.
                mnuLemonsoftXMLTest.Visible = True

        End Select

        ' Layout stays suspended while the grid columns and the key list are prepared, and resumes
        ' only after both are done.
        Me.grdRows.SuspendLayout()

        ' Fills the four lookup combo boxes from the form's data context before the grid and key
        ' list are set up.
        ComboBoxController.SetPaymentTermComboBox(Me.comPaymentTerm, Me.DataContext)
        ComboBoxController.SetDeliveryMethodComboBox(Me.comDeliveryMethod, Me.DataContext)
        ComboBoxController.SetDeliveryTermComboBox(Me.comDeliveryTerm, Me.DataContext)
        ComboBoxController.SetSellerComboBox(Me.comSeller, Me.DataContext)

        Me.SetGridColumns()
        Me.RefreshKeyList()

        'Do not add anything to grid before this line!
        Me.grdRows.ResumeLayout()

        'Close splashscreen
        If Not Main.SplashScreen Is Nothing Then
            Main.SplashScreen.Hide()
        End If

    End Sub


    Private Sub SetGridColumns()

        'SalesOrderRow rowsource
        Dim oSelectionTarget As Object = Nothing
        ' The product chooser is created with no selection target (Nothing) and handed to the grid
        ' setup, which configures the sales order row columns against the same data context.
        Dim choosedlg As New fChooseProduct(oSelectionTarget, Me.DataContext)
        DatagridViewController.SetSalesOrderRowsDatagridView(Me.grdRows, Me.DataContext, choosedlg)

        'Delete button
        Try
            ' Any exception here is swallowed so the form still loads; without this column,
            ' grdRows_CellClick finds no delete button column to act on.
            DatagridViewController.AddDeleteButtonColumn(Me.grdRows, False, False)
        Catch Ex As Exception
        End Try

    End Sub

    Public Overrides Sub btnList_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The list form is created lazily and recreated after it has been disposed, sharing this
        ' form's key list and data context, before the base handler runs.
        If Me.ListForm Is Nothing OrElse Me.ListForm.IsDisposed Then
            Me.ListForm = New fListSalesOrder(Keylist, Me.DataContext)
        End If
        MyBase.btnList_Click(sender, e)
    End Sub

    Public Sub RefreshKeyList() Handles MyBase.KeyListNeedsRefreshing
        ' Rebuilds navigation from every sales order number in the database. The primary keys, the
        ' query and the current index are then copied into the form's own key list.
        Dim oSalesOrderRecords As New cKeyList(Of Integer)(SalesOrder.GetAllSalesOrderNumbers(Me.DataContext))
        Me.Keylist.PrimaryKeys = oSalesOrderRecords.PrimaryKeys
        ' The form's key list query is typed as Object, so each integer order number is boxed
        ' through CType.
        Me.Keylist.Query = From o As Integer In oSalesOrderRecords.Query _
        Select CType(o, Object)

        Me.Keylist.CurrentIndex = oSalesOrderRecords.CurrentIndex
    End Sub

    Private Sub mnuPrintSalesOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintOrderConfirmation.Click
        ' Prints by the number shown in the number text box, not by reading the databound object's
        ' number.
        Dim myfrm As New fPrintOrderConfirmation(Me.txtNumber.Text, Me.DataContext)
        myfrm.ShowDialog()
    End Sub

    Private Sub ShowOrCloseDeliveryInformation()
        ' Each call flips the panel's visibility, so repeated calls alternate between shown and
        ' hidden.
        Me.pnlDelivery.Visible = Not Me.pnlDelivery.Visible
    End Sub

    Private Sub picDelivery_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowOrCloseDeliveryInformation()
    End Sub

    Protected Overrides Sub btnEdit_Click(sender As Object, e As EventArgs)
        If TypeOf Me.DataboundObject Is SalesOrder Then
            ' StartEditing(False) decides whether editing may start directly. If it returns False,
            ' a dialog shows the order's EditUser and EditDateTime, and only OK forces editing
            ' with StartEditing(True).
            If DirectCast(Me.DataboundObject, SalesOrder).StartEditing(False) Then
                ' The order is refreshed from the data context before the base edit handler runs,
                ' so editing starts from current values.
                Me.RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)
            Else
                Dim oSalesorder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
                If oSalesorder IsNot Nothing Then
                    Dim oDialog As New fEditConflict(oSalesorder.EditUser, oSalesorder.EditDateTime)
                    If oDialog.ShowDialog() = DialogResult.OK Then
                        DirectCast(Me.DataboundObject, SalesOrder).StartEditing(True)
                        Me.RefreshDataboundObject()
                        MyBase.btnEdit_Click(sender, e)
                    End If
                    ' The dialog is disposed whichever button closed it.
                    oDialog.Dispose()
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub btnNew_Click(sender As Object, e As EventArgs)
        ' The new order is created first so that its number is known. Only after the base handler
        ' runs is it inserted into the key list, scrolled to and bound.
        Dim oSalesorder As SalesOrder = SalesOrder.CreateNewSalesOrder(Me.DataContext, SettingManager.PricesIncludeTax, True)
        MyBase.btnNew_Click(sender, e)
        Me.Keylist.InsertValue(oSalesorder.SalesOrderNumber, -1)
        Me.Keylist.ScrollToValue(oSalesorder.SalesOrderNumber)
        Me.BindData(oSalesorder)
    End Sub

    Protected Overrides Sub btnNext_Click(sender As Object, e As EventArgs)
        MyBase.btnNext_Click(sender, e)
    End Sub

    Protected Overrides Sub btnPrevious_Click(sender As Object, e As EventArgs)
        MyBase.btnPrevious_Click(sender, e)

    End Sub

    ' Set while a record is being shown: the date picker's ValueChanged then runs while
    ' DataboundObject still names the previous order.
    Private m_bBinding As Boolean

    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        ' The flag covers only DatabindControls, where bound controls such as the invoice date
        ' picker raise change events. DueDateNeedsChanging checks it so it does nothing during
        ' that call.
        m_bBinding = True
        Me.DatabindControls(Me.Controls, Me.DataContext, oDatabaseObject)
        m_bBinding = False

        ' When the bind leaves no object, for example because the lookup returned Nothing, the
        ' grid keeps its previous data source.
        If Me.DataboundObject IsNot Nothing Then
            Dim osalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
            'Bind rows to datagridview if a sales order is initialized
            Me.grdRows.DataSource = Nothing

            ' The grid gets a fresh sortable list built from the order's SalesOrderRows, so it
            ' always reflects whichever order is now bound.
            Me.grdRows.DataSource = New SortableBindingList(Of SalesOrderRow)(osalesOrder.SalesOrderRows)
        End If
    End Sub

    Protected Overrides Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The base save runs first. The order is then re-read by the key list's current number,
        ' its saving operations are applied, and a second SubmitChanges stores whatever those
        ' operations changed.
        MyBase.btnSave_Click(sender, e)

        Dim oSalesOrder As SalesOrder = SalesOrder.GetRecordBySalesOrderNumber(CType(Me.DataContext, DatabaseDataContext), ConvInt(Me.Keylist.CurrentValue, 0))

        ' If no order matches the current key (e.g. number 0 from an empty key list), only the
        ' base save has happened.
        If oSalesOrder IsNot Nothing Then
            oSalesOrder.DoSavingOperations(Me.DataContext)
            Me.DataContext.SubmitChanges()
        End If

    End Sub


    Public Overrides Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.DeleteConfirmation Then

            If Not Me.DataboundObject Is Nothing Then
                If TypeOf Me.DataboundObject Is SalesOrder Then
                    Dim oSalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
                    'This is silly we have to find a better way!
                    Dim iSalesordernumber As Integer = oSalesOrder.SalesOrderNumber
                    ' The number was captured above so that it can still be removed from the key
                    ' list after the entity is deleted and unbound.
                    BaseLinqLib.cBaseLinq.Delete(Me.DataContext, oSalesOrder)

                    Me.DataboundObject = Nothing
                    Me.Keylist.RemoveValue(iSalesordernumber)
                End If
            End If

            ' The base handler runs after a confirmed delete even when no sales order was bound.
            MyBase.btnDelete_Click(sender, e)
        End If
    End Sub


    Protected Overrides Sub btnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' When the change set still holds an unsaved SalesOrder insert, the key list entry at the
        ' last index is dropped before the base undo runs.
        If cBaseLinq.ChangeSetContainsInsert(Of SalesOrder)(Me.DataContext) Then
            Me.Keylist.RemoveIndex(Me.Keylist.GetLastIndex)
        End If

        ' Any grid cell still being edited is committed before the base undo runs.
        Me.grdRows.CommitEdit(DataGridViewDataErrorContexts.Commit)

        MyBase.btnUndo_Click(sender, e)

        Dim osalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)

        If osalesOrder IsNot Nothing Then

            ' The grid is detached and the order's row collection is rebuilt from the
            ' SalesOrderRows table, filtered by this order's number. Rows added or removed in
            ' memory are thus replaced by those that query returns.
            Me.grdRows.DataSource = Nothing

            osalesOrder.SalesOrderRows.Clear()
            osalesOrder.SalesOrderRows.AddRange(From x As SalesOrderRow In CType(Me.DataContext, DatabaseDataContext).SalesOrderRows Where x.SalesOrderNumber = osalesOrder.SalesOrderNumber)


        End If

        ' Rebinds even when no order is bound; then the grid keeps the detached state set above
        ' only if an order existed.
        Me.BindData(osalesOrder)

        If TypeOf Me.DataboundObject Is SalesOrder Then
            ' Whatever EndEditing changes on the order is submitted at once, so the edit state is
            ' stored without a separate save.
            DirectCast(Me.DataboundObject, SalesOrder).EndEditing()
            Me.DataContext.SubmitChanges()
        End If
    End Sub

    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)
        If Me.NewCopyConfirmation Then
            If TypeOf Me.DataboundObject Is SalesOrder Then
                Dim oInvoice As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
                ' Duplicate returns the new order. The following steps mirror btnNew_Click: base
                ' handler, key list insert, scroll, bind.
                Dim oNewInvoice As SalesOrder = SalesOrder.Duplicate(oInvoice, CType(Me.DataContext, DatabaseDataContext))
                MyBase.btnNewCopy_Click(sender, e)
                Me.Keylist.InsertValue(oNewInvoice.SalesOrderNumber, -1)
                Me.Keylist.ScrollToValue(oNewInvoice.SalesOrderNumber)
                Me.BindData(oNewInvoice)
            End If
        End If
    End Sub

    Private Sub btnInsertProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertProduct.Click

        ' Focus is fixed first. The chooser then receives the databound order, the PRODUCT target
        ' and an empty search text, and the refresh afterwards rebinds the order so changes made
        ' by the dialog reach the grid.
        Me.FixToolstripFocus()

        Dim choosedlg As New fChooseProduct(Me.DataboundObject, Me.DataContext)
        choosedlg.Choose("PRODUCT", "")

        Me.RefreshDataboundObject()
    End Sub


#Region "Methods to update values after children form actions"
    Public Sub CustomersFormUpdated()
        ' Public relay only; it re-raises the matching event to this form's listeners and does
        ' nothing else.
        RaiseEvent SalesOrderFormCustomersUpdated()
    End Sub

    Public Sub ProductsFormUpdated()
        RaiseEvent SalesOrderFormProductsUpdated()
    End Sub
#End Region

#Region "Add customer by searching"
    Private Sub btnSalesOrderCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvoiceCustomer.Click
        ' Each button opens the customer chooser on the bound order with its own target string and
        ' no search text, then refreshes the order. The Enter-key handlers further down pass the
        ' typed text as the search instead.
        Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)

        choosedlg.Choose("SalesOrderCUSTOMER", "")
        Me.RefreshDataboundObject()
    End Sub

    Private Sub btnDeliveryCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeliveryCustomer.Click

        Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)

        choosedlg.Choose("DELIVERYCUSTOMER", "")
        Me.RefreshDataboundObject()
    End Sub

    Private Sub btnOrderCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderCustomer.Click
        Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)

        choosedlg.Choose("ORDERCUSTOMER", "")
        Me.RefreshDataboundObject()
    End Sub
#End Region

    Public Sub RefreshDataboundObject()
        If Me.DataboundObject IsNot Nothing Then
            Dim osalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
            ' KeepChanges reloads database values into the order but keeps values changed in
            ' memory. Rebinding then pushes the result to the controls, and the base
            ' UpdateDataBindings runs last. Nothing happens when no object is bound.
            Me.DataContext.Refresh(RefreshMode.KeepChanges, osalesOrder)
            Me.BindData(osalesOrder)
            Me.UpdateDataBindings()
        End If
    End Sub

    Public Sub DueDateNeedsChanging()

        ' Acts only in editing or creating mode and never during BindData. The selected payment
        ' term number (0 when nothing is selected) is stored on the order, and the due date is set
        ' to the invoice date plus the term's days.
        If Me.FormMode = Base.fBaseMainForm.enmFormMode.EditingOrCreating AndAlso Not m_bBinding Then
            'Get paymentterm id
            Dim iPaymentTermNumber As Integer = ConvInt(comPaymentTerm.SelectedValue, 0)

            'Only do anything if paymentterm object is found
            Dim oPaymentTerm As PaymentTerm = (From p As PaymentTerm In CType(Me.DataContext, DatabaseDataContext).PaymentTerms Select p Where p.PaymentTermNumber = iPaymentTermNumber).FirstOrDefault()
            ' If no term has the selected number, neither the order nor the due date changes.
            If oPaymentTerm Is Nothing Then Return
            'get the salesOrder
            If Me.DataboundObject IsNot Nothing AndAlso TypeOf Me.DataboundObject Is SalesOrder Then
                Dim oSalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
                oSalesOrder.PaymentTermNumber = iPaymentTermNumber
            End If

            ' Example: an invoice date of the 10th with a 14-day term gives a due date of the
            ' 24th; AddDays also carries the date over month ends.
            dtInvoiceDueDate.Value = dtInvoiceDate.Value.AddDays(oPaymentTerm.PaymentTermDays)
            ' Setting Value only changes the control, and WriteValue pushes the new due date into
            ' the bound order right away.
            For Each oBinding As Binding In dtInvoiceDueDate.DataBindings
                oBinding.WriteValue()
            Next
        End If
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user picks a term, not when binding sets the
    ''' value; the date's ValueChanged does, but DueDateNeedsChanging ignores it while binding.
    ''' </summary>
    Private Sub comPaymentTerm_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comPaymentTerm.SelectionChangeCommitted
        DueDateNeedsChanging()
    End Sub

    Private Sub dtSalesOrderDate_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtInvoiceDate.ValueChanged
        ' The invoice date is written to the order on every value change, including changes raised
        ' while BindData sets the picker, and only then is the due date recalculated from it.
        For Each oBinding As Binding In dtInvoiceDate.DataBindings
            oBinding.WriteValue()
        Next

        DueDateNeedsChanging()
    End Sub

    Protected Overrides Sub EnableControls(ByVal oControl As System.Windows.Forms.Control, ByVal bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)
        ' The function, print and show menus get the opposite state, so they are usable only while
        ' the data controls are disabled. The three chooser buttons below get the same state as
        ' the data controls.
        Me.mnuFunctions.Enabled = Not bEnabled
        Me.mnuPrint.Enabled = Not bEnabled
        Me.mnuShow.Enabled = Not bEnabled

        'Enable or disable the selection buttons
        Me.btnInvoiceCustomer.Enabled = bEnabled
        Me.btnDeliveryCustomer.Enabled = bEnabled
        Me.btnInsertProduct.Enabled = bEnabled
    End Sub

    Private Sub txtSalesOrderCustomerNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInvoiceCustomerNumber.KeyPress
        ' Enter in a customer number or name box opens the chooser with the typed text as the
        ' search, but only outside browsing mode. The six handlers differ only in the target
        ' string and the source box.
        If e.KeyChar = Chr(Keys.Enter) And Me.FormMode <> Base.fBaseMainForm.enmFormMode.Browsing Then
            Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)
            choosedlg.Choose("INVOICECUSTOMER", Me.txtInvoiceCustomerNumber.Text)
        End If
    End Sub

    Private Sub txtInvoiceCustomerName1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInvoiceCustomerName1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And Me.FormMode <> Base.fBaseMainForm.enmFormMode.Browsing Then
            Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)
            choosedlg.Choose("INVOICECUSTOMER", Me.txtInvoiceCustomerName1.Text)
        End If
    End Sub

    Private Sub txtDeliveryCustomerNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeliveryCustomerNumber.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And Me.FormMode <> Base.fBaseMainForm.enmFormMode.Browsing Then
            Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)
            choosedlg.Choose("DELIVERYCUSTOMER", Me.txtDeliveryCustomerNumber.Text)
        End If
    End Sub

    Private Sub txtDeliveryCustomerName1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeliveryCustomerName1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And Me.FormMode <> Base.fBaseMainForm.enmFormMode.Browsing Then
            Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)
            choosedlg.Choose("DELIVERYCUSTOMER", Me.txtDeliveryCustomerName1.Text)
        End If
    End Sub

    Private Sub txtOrderCustomerNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderCustomerNumber.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And Me.FormMode <> Base.fBaseMainForm.enmFormMode.Browsing Then
            Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)
            choosedlg.Choose("ORDERCUSTOMER", Me.txtOrderCustomerNumber.Text)
        End If
    End Sub

    Private Sub txtOrderCustomerName1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderCustomerName1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And Me.FormMode <> Base.fBaseMainForm.enmFormMode.Browsing Then
            Dim choosedlg As New fChooseCustomer(Me.DataboundObject, Me.DataContext)
            choosedlg.Choose("ORDERCUSTOMER", Me.txtOrderCustomerName1.Text)
        End If
    End Sub

    'Delete rows on button click
    Private Sub grdRows_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdRows.CellClick
        'There is a delete button also formatting cells require rowindex and columnindex to be checked
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not Me.grdRows.Rows(e.RowIndex).IsNewRow Then

            'Only delete buttons work here
            If Not Me.grdRows.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
                Return
            Else

                'Some buttons are disabled when a product is not chosen they should not generate click events
                Dim oDeleteButtonCell As DataGridViewDeleteButtonCell = DirectCast(Me.grdRows.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)
                ' A disabled delete cell ignores the click. An enabled one asks a Yes/No question
                ' and calls DeleteRow only on Yes.
                If oDeleteButtonCell.Enabled Then
                    If MsgBox("Poistetaanko rivi?", vbYesNo) = MsgBoxResult.Yes Then
                        DeleteRow(e.RowIndex)
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub DeleteRow(ByVal iRowIndex As Integer)
        Try
            ' The bound row is marked for deletion in the data context and removed from the
            ' order's collection, but nothing is submitted here; the deletion reaches the database
            ' on the next SubmitChanges, such as a save.
            If Me.grdRows.Rows(iRowIndex).DataBoundItem IsNot Nothing Then
                Dim osalesordeRow As SalesOrderRow = CType(Me.grdRows.Rows(iRowIndex).DataBoundItem, SalesOrderRow)
                CType(DataContext, DatabaseDataContext).SalesOrderRows.DeleteOnSubmit(osalesordeRow)
                CType(Me.DataboundObject, SalesOrder).SalesOrderRows.Remove(osalesordeRow)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Runs whether or not the removal above succeeded, so the order is recalculated and the
        ' grid rebuilt from the remaining rows.
        Dim oSalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
        oSalesOrder.Recalculate(False)
        Me.BindData(oSalesOrder)
    End Sub

    'Delete row when delete key is pressed
    Private Sub grdRows_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdRows.UserDeletingRow
        ' The grid's own removal is cancelled whatever the answer, so rows leave only through
        ' DeleteRow, which updates both the data context and the order.
        If MsgBox("Poistetaanko rivi?", vbYesNo) = MsgBoxResult.Yes Then
            DeleteRow(e.Row.Index)
            e.Cancel = True
        Else
            e.Cancel = True
        End If

    End Sub
    Private Sub mnuDeliver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeliver.Click
        If Not Me.DataboundObject Is Nothing Then
            ' The deliveries dialog works on a recreated data context holding a separately loaded
            ' copy of the order, so this form's context does not track its changes.
            Dim db As DatabaseDataContext = CType(Me.DataContext, DatabaseDataContext).RecreateDatacontext(False)
            Dim odel As New fSalesOrderDeliveries(SalesOrder.GetRecordBySalesOrderNumber(db, CType(Me.DataboundObject, SalesOrder).SalesOrderNumber), db)

            ' The dialog's ChildFormUpdated is forwarded through OnSalesOrderDeliveriesUpdated to
            ' the base OnChildFormUpdated.
            AddHandler odel.ChildFormUpdated, AddressOf Me.OnSalesOrderDeliveriesUpdated
            odel.ShowDialog()

            Dim osalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)

            ' After the dialog closes, each row's delivery collection is refilled by querying this
            ' form's context by row number, and the order is then refreshed and rebound.
            For Each orow In osalesOrder.SalesOrderRows
                orow.SalesOrderDeliveries.Clear()
                orow.SalesOrderDeliveries.AddRange(From x As SalesOrderDelivery In CType(Me.DataContext, DatabaseDataContext).SalesOrderDeliveries Where x.SalesOrderRowNumber = orow.SalesOrderRowNumber)
            Next

            Me.RefreshDataboundObject()

        Else
            MsgBox("Valitse ensin myyntitilaus")
        End If
    End Sub

    Public Sub OnSalesOrderDeliveriesUpdated()
        Call Me.OnChildFormUpdated()
    End Sub

    Protected Overrides Sub btnSearch_Click(sender As Object, e As EventArgs)
        Dim db As DatabaseDataContext = Me.DataContext
        Dim osearch As New fSearchSalesOrder(db, Keylist)
        ' The dialog receives the key list itself, and the base search handler runs only after the
        ' dialog closes.
        osearch.ShowDialog()
        MyBase.btnSearch_Click(sender, e)
    End Sub


#Region "Add customer from form values"
    Public Sub AddCustomerFromFormValues(ByVal eCustomerRole As Customer.eCustomerRole)
        Dim oNewMemberOrCustomer As New fCustomerOrMember
        ' Asks whether to create a customer or a member. Cancel there, or in the later record
        ' form, leaves the order unchanged.
        If oNewMemberOrCustomer.ShowDialog = DialogResult.OK Then
            'Copy values to child form
            Dim oCustomer As New Customer
            ' The new record is seeded from the name and address boxes of the role that was passed
            ' in; any other role leaves it unseeded.
            Select Case eCustomerRole
                Case Customer.eCustomerRole.InvoiceCustomer
                    oCustomer.CustomerAddress1 = Me.txtInvoiceCustomerAddress1.Text
                    oCustomer.CustomerAddress2 = Me.txtInvoiceCustomerAddress2.Text
                    oCustomer.CustomerName1 = Me.txtInvoiceCustomerName1.Text
                    oCustomer.CustomerName2 = Me.txtInvoiceCustomerName2.Text

                Case Customer.eCustomerRole.DeliveryCustomer
                    oCustomer.CustomerAddress1 = Me.txtDeliveryCustomerAddress1.Text
                    oCustomer.CustomerAddress2 = Me.txtDeliveryCustomerAddress2.Text
                    oCustomer.CustomerName1 = Me.txtDeliveryCustomerName1.Text
                    oCustomer.CustomerName2 = Me.txtDeliveryCustomerName2.Text

                Case Customer.eCustomerRole.OrderCustomer
                    oCustomer.CustomerAddress1 = Me.txtOrderCustomerAddress1.Text
                    oCustomer.CustomerAddress2 = Me.txtOrderCustomerAddress2.Text
                    oCustomer.CustomerName1 = Me.txtOrderCustomerName1.Text
                    oCustomer.CustomerName2 = Me.txtOrderCustomerName2.Text

            End Select

            'Select form and convert CustomerOrMember object to a customer or a member object.
            If oNewMemberOrCustomer.CustomerType = Customer.eCustomerType.Customer Then
                Dim ocustomerForm As New fCustomer
                oCustomer.CustomerTypeNumber = Customer.eCustomerType.Customer

                ocustomerForm.SetFormModeToCreateNewRecordForSelection(oCustomer) 'will initiate the form and populate its databound object based on the given customer object
                If ocustomerForm.ShowDialog() = DialogResult.OK Then
                    If Not ocustomerForm.DataboundObject Is Nothing Then
                        Dim osalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
                        fChooseCustomer.SetSalesOrderCustomer(osalesOrder, DirectCast(ocustomerForm.DataboundObject, Customer), eCustomerRole)
                        Me.DueDateNeedsChanging()
                    End If
                End If
            ElseIf oNewMemberOrCustomer.CustomerType = Customer.eCustomerType.Member Then
                Dim omemberForm As New fMember
                oCustomer.CustomerTypeNumber = Customer.eCustomerType.Member

                omemberForm.SetFormModeToCreateNewRecordForSelection(oCustomer) 'will initiate the form and populate its databound object based on the given member object
                If omemberForm.ShowDialog = DialogResult.OK Then
                    If Not omemberForm.DataboundObject Is Nothing Then
                        Dim osalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
                        fChooseCustomer.SetSalesOrderCustomer(osalesOrder, DirectCast(omemberForm.DataboundObject, Customer), eCustomerRole)
                        Me.DueDateNeedsChanging()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnAddCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCustomer.Click
        ' This button always creates the invoice customer role.
        Me.AddCustomerFromFormValues(Customer.eCustomerRole.InvoiceCustomer)
    End Sub

#End Region


    Private Sub mnuLemonsoftXMLTest_Click(sender As Object, e As EventArgs) Handles mnuLemonsoftXMLTest.Click
        If Not Me.DataboundObject Is Nothing Then
            Dim oSalesOrder As SalesOrder = DirectCast(Me.DataboundObject, SalesOrder)
            ' Converts the bound order into a Lemonsoft document, which is saved only if the user
            ' confirms a path.
            Dim oDoc As LemonLib.cSalesOrderDocument = oSalesOrder.ConvertToLemonsoftXMLObject(CType(Me.DataContext, DatabaseDataContext))
            Dim ofd As New SaveFileDialog
            ofd.DefaultExt = ".xml"
            ofd.Filter = "*.xml|*.xml"
            ' The suggested name joins the order number and today's date as ddMMyyyy; order 15
            ' gives Myyntitilaus_15_ followed by the two-digit day, two-digit month and four-digit
            ' year, then .xml.
            ofd.FileName = "Myyntitilaus_" & oSalesOrder.SalesOrderNumber & "_" & Now.ToString("ddMMyyyy") & ".xml"
            ofd.Title = "Valitse tallennussijainti"

            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim filepathandname As String = ofd.FileName
                Dim b As Boolean = My.Computer.FileSystem.FileExists(filepathandname)

                Dim odoclist As New List(Of LemonLib.cSalesOrderDocument)
                odoclist.Add(oDoc)
                ' The file always holds a single-document list built from the bound order;
                ' XDocument.Save overwrites any existing file at the chosen path.
                Dim odocument As System.Xml.Linq.XDocument = LemonLib.cSalesOrderDocument.CreateDocument(odoclist)
                odocument.Save(filepathandname)
            End If
        End If
    End Sub

    Private Sub chkSalesOrderStateConfirmed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSalesOrderStateConfirmed.CheckedChanged
        ' The confirmed flag is written to the order on every check change instead of waiting for
        ' the binding's normal update.
        For Each obinding As Binding In chkSalesOrderStateConfirmed.DataBindings
            obinding.WriteValue()
        Next
    End Sub

    Private Sub mnuPrintPackingList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintPackingList.Click
        ' Like the confirmation print, keyed by the number text box.
        Dim myfrm As New fPrintPacklist(Me.txtNumber.Text, Me.DataContext)
        myfrm.ShowDialog()
    End Sub

    Private Sub ChooseCustomNote()

        ' Only in editing or creating mode. The chosen note replaces the current selection, or is
        ' inserted at the caret.
        If Me.FormMode = Base.fBaseMainForm.enmFormMode.EditingOrCreating Then
            Dim ocustomNotes As New fCustomNotes(DatabaseLib.CustomNote.eCustomNoteTarget.SalesOrder, CType(Me.DataContext, DatabaseDataContext))
            If ocustomNotes.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' If the box already holds text, a newline goes before the note, e.g. "A" plus
                ' note "B" pastes a newline and "B".
                If Me.txtInvoiceNotes.Text <> "" Then
                    Me.txtInvoiceNotes.Paste(vbNewLine & ocustomNotes.SelectedText)
                Else
                    Me.txtInvoiceNotes.Paste(ocustomNotes.SelectedText)
                End If
                ' The first binding is written so the order gets the new notes at once.
                Me.txtInvoiceNotes.DataBindings(0).WriteValue()
            End If

        End If
    End Sub

    Private Sub txtCustomNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles txtCustomNote.LinkClicked
        ChooseCustomNote()
    End Sub

    Private Sub mnuPrintOffer_Click(sender As Object, e As EventArgs) Handles mnuPrintOffer.Click
        ' Same pattern as the other print menus, keyed by the number text box.
        Dim myFrm = New fPrintOffer(Me.txtNumber.Text, Me.DataContext)
        CType(myFrm, Form).ShowDialog()
    End Sub
End Class
End Namespace
