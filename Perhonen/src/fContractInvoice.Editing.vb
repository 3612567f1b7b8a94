' Shows and edits the invoices of one contract, one invoice at a time, through the base form's key
' list of invoice numbers. Load creates the data context, looks up the contract by ContractID and
' fills the combo boxes and grid columns. It then builds the key list from that contract's invoice
' numbers, and can scroll to an invoice given to the constructor. Each key-list move looks the
' invoice up by number and binds it, which also rebuilds the rows grid. The toolbar overrides wrap
' the base behaviour around record reservation, key-list upkeep, extra saving operations and
' SubmitChanges calls.
Imports DatabaseLib
Imports BaseLinqLib
Imports ControlLib
Imports CollectionExceptionLib
Imports CollectionIOLib
Imports CollectionWindowsLib
Imports CommonLib
Imports ConversionLib

Partial Public Class fContractInvoice
    Inherits Base.fBaseMainForm

    ''' <summary>
    ''' Child sales order forms of this form; the setter replaces the whole list instance rather
    ''' than its contents.
    ''' </summary>
    Private m_lstChildSalesOrderForms As New List(Of fSalesOrder)

    Public Property ChildSalesOrderForms As List(Of fSalesOrder)
        Get
            Return m_lstChildSalesOrderForms
        End Get
        Set(value As List(Of fSalesOrder))
            m_lstChildSalesOrderForms = value
        End Set
    End Property

    Public Property ContractID As Integer
        Get
            Return m_iContractID
        End Get
        Set(value As Integer)
            m_iContractID = value
        End Set
    End Property

    ''' <summary>
    ''' Optional invoice to show first; when it is Nothing, Load leaves the key list at whatever
    ''' index RefreshKeyList set.
    ''' </summary>
    Public Property InvoiceNumber As Integer?
        Get
            Return m_iInvoiceNumber
        End Get
        Set(value As Integer?)
            m_iInvoiceNumber = value
        End Set
    End Property


    Public Property Contract As Contract
        Get
            Return m_oContract
        End Get
        Set(value As Contract)
            m_oContract = value
        End Set
    End Property

    ''' <summary>
    ''' Only the contract id is stored here; the lookups wait for Load, because DataContext is
    ''' created there.
    ''' </summary>
    Public Sub New(ByVal iContractID As Integer)
        MyBase.New()
        InitializeComponent()
        Me.ContractID = iContractID
    End Sub

    'Laskun tulostuslomakkeen sulkeutuessa avataan asiakaslasku uudelleen tarkistusta varten
    Public Sub New(ByVal iContractID As Integer, ByVal iInvoiceNumber As Integer)
        MyBase.New()
        InitializeComponent()
        Me.ContractID = iContractID
        ' Read by Load after the key list is built, to scroll straight to this invoice.
        Me.InvoiceNumber = iInvoiceNumber
    End Sub

    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged
        Dim oRecord As ContractInvoice
        ' ConvInt gets 0 as its fallback, so a key value that cannot be converted looks up invoice
        ' number 0.
        oRecord = ContractInvoice.GetRecordByInvoiceNumber(CType(DataContext, DatabaseDataContext), ConvInt(Keylist.CurrentValue, 0))
        Me.BindData(oRecord)
    End Sub

    Private Sub mnuSuljeOhjelma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseProgram.Click
        Me.Close()
    End Sub

    Private Sub fContractInvoice_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Every later lookup in this form, including the key-list handler, goes through this
        ' context, so it has to be created before the contract lookup below.
        DataContext = DatabaseDataContext.GetDatacontext("")

        Dim oContract As Contract = Contract.GetRecordByContractID(CType(DataContext, DatabaseDataContext), Me.ContractID)
        If oContract IsNot Nothing Then
            Me.Text = "Laskut sopimukselle: " & oContract.ContractDescription
            Me.Contract = oContract
        Else
            MsgBox("Sopimusta ei löytynyt")
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If

        ' Only the kitl distributor appends the default company name to the title; ipa and any
        ' other value leave it unchanged. A failure while fetching the company is swallowed and
        ' the title keeps just the contract text.
        Select Case Common.Distributor
            Case Common.eDistributor.ipa
            Case Common.eDistributor.kitl
                Try
                    Me.Text &= Company.GetDefaultCompany(DataContext).CompanyName
                Catch ex As Exception
                End Try
        End Select
        ' Grid layout stays suspended while combo boxes, columns and the key list are set up, and
        ' is resumed below.
        grdRows.SuspendLayout()

        SetInvoiceMethodComboBox(comInvoiceMethod, DataContext)
        SetPaymentTermComboBox(comPaymentTerm, DataContext)
        SetDeliveryMethodComboBox(comDeliveryMethod, DataContext)
        SetDeliveryTermComboBox(comDeliveryTerm, DataContext)
        SetSellerComboBox(comSeller, DataContext)
        SetGridColumns()
        ' Runs after SetGridColumns, so an invoice bound when the key list moves already has its
        ' columns in place.
        Me.RefreshKeyList()
        If Me.InvoiceNumber IsNot Nothing Then

            Me.Keylist.ScrollToValue(Me.InvoiceNumber.Value)
        End If

        grdRows.ResumeLayout()
        If Main.SplashScreen IsNot Nothing Then
            Main.SplashScreen.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Repeats Load's contract lookup against the current DataContext, refreshing Contract and the
    ''' title, or cancelling and closing the form when the contract is gone.
    ''' </summary>
    Private Sub LoadContract()

        Dim oContract As Contract = Contract.GetRecordByContractID(CType(DataContext, DatabaseDataContext), Me.ContractID)
        If oContract IsNot Nothing Then
            Me.Text = "Laskut sopimukselle: " & oContract.ContractDescription
            Me.Contract = oContract
        Else
            MsgBox("Sopimusta ei löytynyt")
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If

    End Sub

    Private Sub SetGridColumns()
        ' The chooser is built with no record and handed to the shared column setup.
        Dim oSalesOrderChooser As fChooseProduct = New fChooseProduct(Nothing, DataContext)

        SetCommonInvoiceRowColumns(grdRows, DataContext, oSalesOrderChooser)
        Try
            ' The delete-button column is optional; if adding it throws, the grid keeps the common
            ' columns only.
            AddDeleteButtonColumn(grdRows, False, False)
        Catch ex As Exception
            'Ei lisätä lisäcolumnia gridin hakuyrityksen yhteydessä
        End Try
    End Sub

    Public Sub RefreshKeyList() Handles MyBase.KeyListNeedsRefreshing
        ' Fetches this contract's invoice numbers and wraps them in a cKeyList. Its primary keys,
        ' query and current index are then copied into the form's own key list. The base form
        ' calls this whenever it raises KeyListNeedsRefreshing.
        Dim lKeys As IEnumerable(Of Integer) = ContractInvoice.GetAllInvoiceNumbersByContractID(DataContext, Me.ContractID)
        Dim oKeylist As New BaseLinqLib.cKeyList(Of Integer)(lKeys)
        Me.Keylist.PrimaryKeys = oKeylist.PrimaryKeys
        ' Each Integer key is projected to Object, because the form's key list query is assigned
        ' an Object sequence.
        Me.Keylist.Query = From it As Integer In oKeylist.Query Let obj As Object = CType(it, Object) Select obj
        Me.Keylist.CurrentIndex = oKeylist.CurrentIndex
    End Sub

    Private Sub ShowOrCloseDeliveryInformation()
        pnlDelivery.Visible = Not pnlDelivery.Visible()
    End Sub

    Private Sub picDelivery_Click(sender As Object, e As EventArgs)
        ShowOrCloseDeliveryInformation()
    End Sub


    ''' <summary>
    ''' Before entering edit mode, it tries to reserve the invoice with StartEditing(False). If that
    ''' fails, a fresh copy supplies the name and time of whoever holds the record. OK in the
    ''' conflict dialog forces the reservation with StartEditing(True); Cancel leaves the form
    ''' read-only. Nothing happens if the bound object is not a ContractInvoice.
    ''' </summary>
    Protected Overrides Sub btnEdit_Click(sender As Object, e As EventArgs)
        If TypeOf (Me.DataboundObject) Is ContractInvoice Then
            If DirectCast(Me.DataboundObject, ContractInvoice).StartEditing(False) Then
                'Onnistuttiin varaamaan tietueen muokkausoikeus
                Me.RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)
            Else
                'Tietuetta ei varattu, joku muu vissiin muokkaa tätä, tulostetaan viesti käyttäjälle varaajan nimellä
                Dim oCustomerOrder As ContractInvoice = DirectCast(Me.DataboundObject, ContractInvoice).GetFreshObject
                If oCustomerOrder IsNot Nothing Then
                    ' A missing EditDateTime is shown as the default DateTime value.
                    Using oEditConflict As New fEditConflict(oCustomerOrder.EditUser, oCustomerOrder.EditDateTime.GetValueOrDefault())
                    If oEditConflict.ShowDialog() = DialogResult.OK Then
                        'Ylikirjoitetaan tieto
                        DirectCast(Me.DataboundObject, ContractInvoice).StartEditing(True)
                        Me.RefreshDataboundObject()
                        MyBase.btnEdit_Click(sender, e)
                    End If
                    End Using
                End If
            End If
        End If

    End Sub

    Protected Overrides Sub btnNew_Click(sender As Object, e As EventArgs)

        ' The invoice is created before the base click so that its InvoiceNumber exists to insert
        ' into the key list. It is bound only after the key list has scrolled to it.
        Dim newContractInvoice As ContractInvoice = ContractInvoice.CreateNewInvoice(DataContext, Contract, SettingManager.PricesIncludeTax)

        MyBase.btnNew_Click(sender, e) 'This will open displays as editable
        Me.Keylist.InsertValue(newContractInvoice.InvoiceNumber, -1)
        Me.Keylist.ScrollToValue(newContractInvoice.InvoiceNumber)

        Me.BindData(newContractInvoice)

    End Sub
    Protected Overrides Sub btnNext_Click(sender As Object, e As EventArgs)

        MyBase.btnNext_Click(sender, e)
    End Sub

    Protected Overrides Sub btnPrevious_Click(sender As Object, e As EventArgs)

        MyBase.btnPrevious_Click(sender, e)
    End Sub

    ' Set while a record is being shown: the date picker's ValueChanged then runs while
    ' DataboundObject still names the previous invoice.
    Private m_bBinding As Boolean

    ''' <summary>
    ''' Binding the controls may replace DataboundObject. When a record ends up bound, the rows grid
    ''' is rebuilt from its ContractInvoiceRows; otherwise the grid keeps its previous source.
    ''' </summary>
    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        m_bBinding = True
        Me.DatabindControls(Me.Controls, DataContext, oDatabaseObject)
        m_bBinding = False

        If Me.DataboundObject IsNot Nothing Then
            Dim oContractInvoice As ContractInvoice = CType(Me.DataboundObject, ContractInvoice)
            grdRows.DataSource = Nothing
            ' The grid shows a sortable binding list built from the invoice's rows collection;
            ' clearing the source first forces a full rebind even when the same invoice is bound
            ' again.
            grdRows.DataSource = New SortableBindingList(Of ContractInvoiceRow)(oContractInvoice.ContractInvoiceRows)

            grdRows.Refresh()
        End If

    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        FixToolstripFocus()

        If Me.DataboundObject IsNot Nothing Then
            Dim oRecord As ContractInvoice
            oRecord = DirectCast(Me.DataboundObject, ContractInvoice)
            ' The edit reservation is released before the base save.
            oRecord.EndEditing()
            MyBase.btnSave_Click(sender, e)
            'Put here code to handle the actions that must be done only after the dialog's ok/save
            If oRecord IsNot Nothing Then
                ' Saving operations run after the base save on the same context, and the second
                ' SubmitChanges writes whatever they changed.
                oRecord.DoSavingOperations(DataContext)

                DataContext.SubmitChanges()
            End If
        End If

    End Sub


    Public Overrides Sub btnDelete_Click(sender As Object, e As EventArgs)
        If Me.DataboundObject IsNot Nothing AndAlso TypeOf Me.DataboundObject Is ContractInvoice Then
            If DeleteConfirmation() Then
                Dim toDelete As ContractInvoice = CType(Me.DataboundObject, ContractInvoice)
                ' The number is captured before the delete and before DataboundObject is cleared,
                ' so the key list can still drop the right entry.
                Dim iInvoiceNumber As Integer = toDelete.InvoiceNumber
                'Delete from database
                cBaseLinq.Delete(Me.DataContext, toDelete)

                'Also clear the current record displayed
                Me.DataboundObject = Nothing
                Me.Keylist.RemoveValue(iInvoiceNumber)
                MyBase.btnDelete_Click(sender, e)

            End If
        End If
    End Sub

    Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)
        ' A pending ContractInvoice insert means the new invoice is unsaved; the last key-list
        ' entry is removed on the assumption that it belongs to that invoice.
        If BaseLinqLib.cBaseLinq.ChangeSetContainsInsert(Of ContractInvoice)(Me.DataContext) Then
            'Clear the last (no longer existing) element from keylist
            Me.Keylist.RemoveIndex(Me.Keylist.GetLastIndex)
        End If
        ' Commits the grid's current cell edit before the base undo runs.
        Me.grdRows.CommitEdit(DataGridViewDataErrorContexts.Commit)
        MyBase.btnUndo_Click(sender, e)
        Dim oRecord As ContractInvoice = CType(Me.DataboundObject, ContractInvoice)
        If oRecord IsNot Nothing Then
            ' The grid is detached before its rows collection is cleared and refilled with the
            ' rows stored in the context for the same invoice number; BindData below reattaches
            ' it.
            Me.grdRows.DataSource = Nothing
            oRecord.ContractInvoiceRows.Clear()
            oRecord.ContractInvoiceRows.AddRange((From x As ContractInvoiceRow In CType(Me.DataContext, DatabaseLib.DatabaseDataContext).ContractInvoiceRows Where x.InvoiceNumber = oRecord.InvoiceNumber))
        End If
        Me.BindData(oRecord)
        ' After the undo, the reservation is released and submitted so the invoice is no longer
        ' marked as being edited.
        If TypeOf Me.DataboundObject Is ContractInvoice Then
            DirectCast(Me.DataboundObject, ContractInvoice).EndEditing()
            Me.DataContext.SubmitChanges()
        End If
    End Sub

    ''' <summary>
    ''' The copy dialog either duplicates the bound invoice as a new invoice or a credit note, which
    ''' is then inserted into the key list and bound. Otherwise it generates several contract
    ''' invoices from it using a count and an invoicing period. Nothing is copied unless the bound
    ''' object is a ContractInvoice.
    ''' </summary>
    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)
        If NewCopyConfirmation() Then
            Using newOrderForm As New fCopyNewContractInvoice(Me.Contract)
            If newOrderForm.ShowDialog() = DialogResult.OK Then
                If TypeOf Me.DataboundObject Is ContractInvoice Then
                    If newOrderForm.CopyAsNew Or newOrderForm.CopyAsCreditNote Then
                        'Kopioidaan laskua

                        Dim oNewRecord As ContractInvoice
                        oNewRecord = ContractInvoice.Duplicate(CType(Me.DataboundObject, ContractInvoice), CType(Me.DataContext, DatabaseDataContext), Contract, newOrderForm.CopyAsCreditNote)

                        MyBase.btnNewCopy_Click(sender, e)

                        'Put here code to handle the actions that must be done only after the dialog's ok/save

                        Me.Keylist.InsertValue(oNewRecord.InvoiceNumber, -1)
                        Me.Keylist.ScrollToValue(oNewRecord.InvoiceNumber)

                        Me.BindData(oNewRecord)
                        ' Called after binding, so it acts on the new copy rather than the source
                        ' invoice.
                        DueDateNeedsChanging()
                    ElseIf newOrderForm.CopyContractInvoices Then
                        'Kopioidaan laskusta uusia

                        Try
                            If Me.DataboundObject IsNot Nothing Then
                                ' Both values must be given and positive. For example, a count of
                                ' 3 with a period of 1 proceeds, while a period of 0 skips the
                                ' generation without any message.
                                If (newOrderForm.CopyAmount IsNot Nothing AndAlso newOrderForm.CopyAmount.Value > 0) And
                                    (newOrderForm.InvoicingPeriod IsNot Nothing AndAlso newOrderForm.InvoicingPeriod.Value > 0) Then
                                    Dim iCopyAmount As Integer = newOrderForm.CopyAmount.Value
                                    Dim dInvoicingPeriod As Decimal = newOrderForm.InvoicingPeriod.Value
                                    If iCopyAmount > 0 Then
                                        Dim oRecord As ContractInvoice = CType(Me.DataboundObject, ContractInvoice)
                                        ' The copies are generated through the form's context; the
                                        ' context is then recreated so the form sees their current
                                        ' state.
                                        oRecord.DuplicateForContractInvoicing(iCopyAmount, dInvoicingPeriod, Contract, CType(Me.DataContext, DatabaseDataContext))
                                        'Jostain syystä Me.DataContext ei välttämättä ole samassa tilassa kuin Contractin käyttämä datacontext
                                        'Sen takia datacontextia täytyy päivittää tässä

                                        Me.RecreateDataContext()
                                    End If


                                End If


                            End If

                        Catch ex As Exception
                            ' Any failure during generation is shown to the user, and the form
                            ' stays on the current invoice.
                            ShowError(ex, "Virhe sopimuslaskujen luonnissa")
                        End Try

                    End If


                End If
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The list button does nothing on this form.
    ''' </summary>
    Public Overrides Sub btnList_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnInsertProduct_Click(sender As Object, e As EventArgs) Handles btnInsertProduct.Click
        FixToolstripFocus()
        ' The chooser works on the bound invoice through the same context; the bound object is
        ' refreshed afterwards to pick up the changes made through it.
        Dim oProductChooser As New fChooseProduct(Me.DataboundObject, DataContext)
        oProductChooser.Choose("PRODUCT", "")
        RefreshDataboundObject()

    End Sub
    ''' <summary>
    ''' Clears the context cache so that the following lookups read current data. It then updates
    ''' the child sales order forms and reruns the key-list handler to rebind the current invoice.
    ''' </summary>
    Public Sub CustomersFormUpdated()
        CType(Me.DataContext, DatabaseDataContext).ClearContextCache()
        Me.UpdateChildSalesOrderForms()
        Me.MyKeyListIndexChanged()
    End Sub

End Class
