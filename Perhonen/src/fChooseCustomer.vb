' Shows a modal dialog for finding customers or members and passes the chosen one to the target
' object the caller supplied. The caller builds the form with a target and a LINQ data context, or
' with a fixed customer list. It then usually calls Choose, which sets the customer role from a
' keyword, may run a search, and shows the dialog. SelectObjectByText instead searches without
' showing the dialog and picks a single match directly. BindCustomers fills the grid, and a double
' click or Enter goes through SelectCustomerFromGrid into SelectCustomer, which branches on the
' target's runtime type.
Imports CommonLib.Conversions
Imports DatabaseLib

Public Class fChooseCustomer
    Inherits Base.fBaseForm
    Implements ControlLib.iSelectionForm

#Region "Property`s"
    ''' <summary>
    ''' Receives the selection, and its runtime type decides which branch SelectCustomer takes:
    ''' invoice, contract invoice, sales order, customer list, binding list or single customer.
    ''' </summary>
    Private m_oTargetObject As Object
    Private m_oDataContext As Data.Linq.DataContext
    ''' <summary>
    ''' Starts as the invoicing customer role. Choose can change it, and SelectCustomer passes it to
    ''' the Set...Customer helpers.
    ''' </summary>
    Private m_eCustomerRole As DatabaseLib.Customer.eCustomerRole = DatabaseLib.Customer.eCustomerRole.Customer
    ''' <summary>
    ''' Only UpdateParentForm reads this, and only the three-argument constructor sets it.
    ''' </summary>
    Private m_oMainForm As Base.fBaseForm
    ''' <summary>
    ''' When this is set, BindCustomers shows this list and ignores the search box and both check
    ''' boxes.
    ''' </summary>
    Private m_oCustomDataSource As CommonLib.SortableBindingList(Of DatabaseLib.Customer) = Nothing
    ''' <summary>
    ''' SelectObjectByText sets this so the Shown handler moves focus into the grid.
    ''' </summary>
    Private m_bForceFocusOnGrid As Boolean = False

    Public Property TargetObject() As Object Implements ControlLib.iSelectionForm.TargetObject
        Get
            Return m_oTargetObject
        End Get
        Set(ByVal value As Object)
            m_oTargetObject = value
        End Set
    End Property


    Public Property DataContext() As System.Data.Linq.DataContext
        Get
            ' Throws when no context was given, so a search or refresh fails here with a clear
            ' message instead of a null reference deeper down.
            If m_oDataContext Is Nothing Then
                Throw New Exception("No datacontext set")
            Else
                Return m_oDataContext
            End If
        End Get
        Set(ByVal value As System.Data.Linq.DataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Property CustomerRole() As DatabaseLib.Customer.eCustomerRole
        Get
            Return m_eCustomerRole
        End Get
        Set(ByVal value As DatabaseLib.Customer.eCustomerRole)
            m_eCustomerRole = value
        End Set
    End Property

    Public Property MainForm() As Base.fBaseForm
        Get
            Return m_oMainForm
        End Get
        Set(ByVal value As Base.fBaseForm)
            m_oMainForm = value
        End Set
    End Property

    Public Property CustomDataSource() As CommonLib.SortableBindingList(Of DatabaseLib.Customer)
        Get
            Return m_oCustomDataSource
        End Get
        Set(ByVal value As CommonLib.SortableBindingList(Of DatabaseLib.Customer))
            m_oCustomDataSource = value
        End Set
    End Property

    Public Property ForceFocusOnGrid() As Boolean
        Get
            Return m_bForceFocusOnGrid
        End Get
        Set(ByVal value As Boolean)
            m_bForceFocusOnGrid = value
        End Set
    End Property


#End Region 'Properties

#Region "Novergences"
    Public Sub New(ByRef oTargetObject As Object, ByRef oDataContext As Data.Linq.DataContext)

        TargetObject = oTargetObject
        DataContext = oDataContext
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Wraps the caller's list in a sortable binding list so the grid can sort it. The title is set
    ''' after InitializeComponent, which assigns the designer's caption.
    ''' </summary>
    Public Sub New(ByRef oCustomDataSource As List(Of DatabaseLib.Customer), strTitle As String, ByRef oDataContext As Data.Linq.DataContext)
        Me.CustomDataSource = New CommonLib.SortableBindingList(Of DatabaseLib.Customer)(oCustomDataSource)
        Me.DataContext = oDataContext

        InitializeComponent()
        Me.Text = strTitle
    End Sub


    ''' <summary>
    ''' This is the only overload that sets MainForm, and UpdateParentForm needs it to refresh the
    ''' parent when the target is a list.
    ''' </summary>
    Public Sub New(ByRef oTargetObject As Object, ByRef oDataContext As Data.Linq.DataContext, ByRef oMainForm As Base.fBaseForm)

        TargetObject = oTargetObject
        DataContext = oDataContext
        MainForm = oMainForm

        InitializeComponent()
    End Sub
#End Region

    Private Sub fChoose_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Closing with Escape makes no selection, so the target stays unchanged.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub fChoose_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Grid columns are set up before any binding. With a fixed list the rows appear at once;
        ' otherwise the grid stays empty until a search runs.
        ControlLib.DatagridViewController.SetCustomersDataGridView(dgvCustomers)

        If CustomDataSource IsNot Nothing Then
            Call BindCustomers()
        End If
    End Sub

    'Integraatiot varten tarvittava overload-kutsu
    Public Sub Choose(ByVal strTarget As String, Optional strSelectionSuggestion As String = "") Implements ControlLib.iSelectionForm.Choose
        ' UCase makes the keyword case-insensitive, so "deliverycustomer" selects the Delivery
        ' role. "MEMBER" and unknown keywords keep the current role.
        Select Case UCase(strTarget)
            Case "DELIVERYCUSTOMER"
                Me.CustomerRole = DatabaseLib.Customer.eCustomerRole.Delivery
            Case "INVOICECUSTOMER"
                Me.CustomerRole = DatabaseLib.Customer.eCustomerRole.Customer
            Case "ORDERCUSTOMER"
                Me.CustomerRole = DatabaseLib.Customer.eCustomerRole.SalesOrder
            Case "MEMBER"
                'Erillisiä tarpeita ei ole alustavasti näkyvissä.
        End Select
        Me.txtCustomerSearchTerm.Text = strSelectionSuggestion
        ' An empty suggestion only focuses the search box. Otherwise the search runs before the
        ' dialog opens, so matching rows are already visible.
        If strSelectionSuggestion = "" Then
            Me.txtCustomerSearchTerm.Focus()
        Else
            Call btnSearchCustomers_Click(Me, Nothing)
        End If
        ' ShowDialog blocks, so Choose returns only after the form has closed, either after a
        ' selection or after cancelling.
        Me.ShowDialog()
    End Sub

    Private Sub tabChoose_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
    End Sub

#Region "Customers"

    Public Sub BindCustomers()
        Me.Cursor = Cursors.WaitCursor
        If (CustomDataSource Is Nothing) Then
            ' ToList runs the query at once, so the grid is bound to an in-memory sortable list
            ' and not to a live query. The Customers and Member check boxes are passed along with
            ' the search text.
            dgvCustomers.DataSource = New CommonLib.SortableBindingList(Of DatabaseLib.Customer)(DatabaseLib.Customer.GetCustomersQueryBySearchTerm(DataContext, ConvStr(txtCustomerSearchTerm.Text), chkCustomers.Checked, chkMember.Checked).ToList())
        Else
            dgvCustomers.DataSource = CustomDataSource
        End If

        Try
            ' Making the first cell current right after binding lets the user press Enter or the
            ' arrow keys without clicking first.
            If dgvCustomers.Rows.Count > 0 Then
                dgvCustomers.Focus()
                dgvCustomers.CurrentCell = dgvCustomers.Rows(0).Cells(0)
                dgvCustomers.BeginEdit(False)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    Public Sub SelectCustomerFromGrid()
        ' The type check on DataBoundItem skips rows that carry no Customer, so only real customer
        ' rows reach SelectCustomer.
        If dgvCustomers.SelectedRows.Count > 0 AndAlso TypeOf (dgvCustomers.SelectedRows(0).DataBoundItem) Is DatabaseLib.Customer Then
            Dim oAllSelectedCustomers As Customer = dgvCustomers.Rows(dgvCustomers.SelectedRows(0).Index).DataBoundItem
            SelectCustomer(New List(Of Customer)({oAllSelectedCustomers}))
        End If
    End Sub
    Public Sub SelectCustomer(lstCustomers As List(Of DatabaseLib.Customer))
        ' Single-object targets use only the first customer. List targets add every customer not
        ' already contained, so picking the same customer twice adds it once.
        If lstCustomers.Count > 0 Then
            If Me.TargetObject IsNot Nothing Then
                'Tarkastetaan lähetettävä objekti 
                'Ja syötetään selected objekti siihen
                'Ja kutsutaan päakutsujalle callbackkiä.
                'Erilaiset vaihtoehdot: Lasku, usea laskua, käyttäjä, asiakas
                If TypeOf (TargetObject) Is DatabaseLib.Invoice Then
                    Dim oTargetCustomer As Customer = lstCustomers.First
                    ' Refresh with OverwriteCurrentValues reloads the customer from the database
                    ' before it is copied into the invoice, which discards any unsaved changes to
                    ' that customer in this context.
                    Me.DataContext.Refresh(Data.Linq.RefreshMode.OverwriteCurrentValues, oTargetCustomer)
                    SetInvoiceCustomer(DirectCast(Me.TargetObject, Invoice), oTargetCustomer, CustomerRole)
                    Me.Close()

                ElseIf TypeOf (TargetObject) Is DatabaseLib.ContractInvoice Then
                    Dim oTargetCustomer As Customer = lstCustomers.First
                    Me.DataContext.Refresh(Data.Linq.RefreshMode.OverwriteCurrentValues, oTargetCustomer)
                    SetContractInvoiceCustomer(DirectCast(Me.TargetObject, ContractInvoice), oTargetCustomer, CustomerRole)
                    Me.Close()
                ElseIf TypeOf (TargetObject) Is DatabaseLib.SalesOrder Then
                    Dim oTargetCustomer As Customer = lstCustomers.First
                    Me.DataContext.Refresh(Data.Linq.RefreshMode.OverwriteCurrentValues, oTargetCustomer)
                    SetSalesOrderCustomer(DirectCast(Me.TargetObject, SalesOrder), oTargetCustomer, CustomerRole)
                    Me.Close()
                ElseIf TypeOf (TargetObject) Is List(Of DatabaseLib.Customer) Then
                    For Each oCustomer As Customer In lstCustomers
                        If DirectCast(Me.TargetObject, List(Of DatabaseLib.Customer)).Contains(oCustomer) = False Then
                            DirectCast(Me.TargetObject, List(Of DatabaseLib.Customer)).Add(oCustomer)
                        End If
                    Next
                    UpdateParentForm()
                ElseIf TypeOf (TargetObject) Is CommonLib.SortableBindingList(Of DatabaseLib.Customer) Then
                    For Each oCustomer As Customer In lstCustomers
                        If DirectCast(Me.TargetObject, CommonLib.SortableBindingList(Of DatabaseLib.Customer)).Contains(oCustomer) = False Then
                            DirectCast(Me.TargetObject, CommonLib.SortableBindingList(Of DatabaseLib.Customer)).Add(oCustomer)
                        End If
                    Next
                    UpdateParentForm()
                ElseIf TypeOf (TargetObject) Is DatabaseLib.Customer Then
                    Dim oTargetCustomer As Customer = lstCustomers.First
                    TargetObject = oTargetCustomer
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The user is asked only in the Customer role and only when the customer has separate
    ''' invoicing details. For example, the Delivery role never asks and passes False.
    ''' </summary>
    Public Shared Sub SetInvoiceCustomer(ByRef oInvoice As DatabaseLib.Invoice, oCustomer As DatabaseLib.Customer, eCustomerRole As DatabaseLib.Customer.eCustomerRole)
        Dim bUseInvoiceInformation As Boolean = False
        If eCustomerRole = Customer.eCustomerRole.Customer And oCustomer.HasInvoiceInformations Then
            If MsgBox("Asiakkaalle on määritetty erikseen laskutustiedot, haluatko käyttää niitä?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                bUseInvoiceInformation = True
            End If
        End If
        oInvoice.SetCustomer(oCustomer, eCustomerRole, bUseInvoiceInformation)
    End Sub
    Public Shared Sub SetContractInvoiceCustomer(ByRef oInvoice As DatabaseLib.ContractInvoice, oCustomer As DatabaseLib.Customer, eCustomerRole As DatabaseLib.Customer.eCustomerRole)
        Dim bUseInvoiceInformation As Boolean = False
        If eCustomerRole = Customer.eCustomerRole.Customer And oCustomer.HasInvoiceInformations Then
            If MsgBox("Asiakkaalle on määritetty erikseen laskutustiedot, haluatko käyttää niitä?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                bUseInvoiceInformation = True
            End If
        End If
        oInvoice.SetCustomer(oCustomer, eCustomerRole, bUseInvoiceInformation)
    End Sub

    ''' <summary>
    ''' Unlike invoices, sales orders never ask. The flag becomes True automatically for the
    ''' Delivery role when invoicing details exist, and stays False for every other role.
    ''' </summary>
    Public Shared Sub SetSalesOrderCustomer(ByRef oSalesOrder As DatabaseLib.SalesOrder, oCustomer As DatabaseLib.Customer, eCustomerRole As DatabaseLib.Customer.eCustomerRole)
        Dim bUseInvoiceInformation As Boolean = False
        If eCustomerRole = Customer.eCustomerRole.Delivery And oCustomer.HasInvoiceInformations Then
            bUseInvoiceInformation = True
        End If
        oSalesOrder.SetCustomer(oCustomer, eCustomerRole, bUseInvoiceInformation)
    End Sub
    ''' <summary>
    ''' A double click on any cell selects the currently selected row, not necessarily the cell that
    ''' was clicked.
    ''' </summary>
    Private Sub dgvCustomers_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCustomers.CellDoubleClick
        Call SelectCustomerFromGrid()
    End Sub

    Private Sub dgvCustomers_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvCustomers.KeyDown
        If e.KeyCode = Keys.Enter Then
            If dgvCustomers.SelectedRows.Count > 0 AndAlso TypeOf (dgvCustomers.SelectedRows(0).DataBoundItem) Is DatabaseLib.Customer Then
                ' Before selecting, Enter moves the current cell back to the first column of the
                ' current row.
                Dim intSelectedRow As Integer = dgvCustomers.CurrentRow.Index
                dgvCustomers.CurrentCell = dgvCustomers.Rows(intSelectedRow).Cells(0)
            End If

            Call SelectCustomerFromGrid()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Several handlers call this directly with Nothing as the event arguments to rerun the search.
    ''' </summary>
    Private Sub btnSearchCustomers_Click(sender As System.Object, e As System.EventArgs) Handles btnSearchCustomers.Click
        Call BindCustomers()
    End Sub

    ''' <summary>
    ''' The parent's type decides the expected target type: fMassInvoicing expects a List and
    ''' fMemberInvoicing a SortableBindingList. Any other MainForm, including Nothing, leaves the
    ''' parent untouched.
    ''' </summary>
    Public Sub UpdateParentForm() Implements ControlLib.iSelectionForm.UpdateParentForm
        If TypeOf (Me.MainForm) Is fMassInvoicing Then
            DirectCast(MainForm, fMassInvoicing).Customers = DirectCast(Me.TargetObject, List(Of DatabaseLib.Customer))
            DirectCast(MainForm, fMassInvoicing).lblCustomerCount.Text = CommonLib.Conversions.ConvStr(DirectCast(Me.TargetObject, List(Of DatabaseLib.Customer)).Count)
        ElseIf TypeOf (MainForm) Is fMemberInvoicing Then
            DirectCast(MainForm, fMemberInvoicing).Customers = DirectCast(Me.TargetObject, CommonLib.SortableBindingList(Of DatabaseLib.Customer))
            DirectCast(MainForm, fMemberInvoicing).lblCustomerCount.Text = CommonLib.Conversions.ConvStr(DirectCast(Me.TargetObject, CommonLib.SortableBindingList(Of DatabaseLib.Customer)).Count)
        End If
    End Sub

    Private Sub txtCustomerSearchTerm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCustomerSearchTerm.KeyDown
        Select Case e.KeyCode
            ' The Down arrow moves from the search box into the grid, and Handled stops the text
            ' box from also acting on the key.
            Case Keys.Down
                dgvCustomers.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtCustomerSearchTerm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCustomerSearchTerm.KeyPress
        Select Case e.KeyChar
            ' Enter in the search box runs the search, and Handled suppresses the key character in
            ' the text box.
            Case Chr(Keys.Enter)
                btnSearchCustomers_Click(Me, Nothing)
                e.Handled = True
        End Select
    End Sub

#End Region


    ''' <summary>
    ''' Focuses the grid the same way BindCustomers does; the Shown handler and SelectObjectByText
    ''' use it.
    ''' </summary>
    Private Sub FocusToGrid()
        Try
            If dgvCustomers.Rows.Count > 0 Then
                dgvCustomers.Focus()
                dgvCustomers.CurrentCell = dgvCustomers.Rows(0).Cells(0)
                dgvCustomers.BeginEdit(False)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when exactly one row matches and it was passed to SelectCustomer. If
    ''' "Smith" matches three rows, focus moves to the grid and False lets the caller show the
    ''' dialog; no matches also gives False.
    ''' </summary>
    Public Function SelectObjectByText(strEnteredText As String) As Boolean Implements ControlLib.iSelectionForm.SelectObjectByText
        Me.txtCustomerSearchTerm.Text = strEnteredText
        ' Setting ForceFocusOnGrid here makes the grid take focus once the dialog is shown later.
        Me.ForceFocusOnGrid = True
        Call BindCustomers()
        If Me.dgvCustomers.RowCount > 1 Then
            Call FocusToGrid()
            Return False
        ElseIf Me.dgvCustomers.RowCount = 1 Then
            Dim oCustomers As New List(Of DatabaseLib.Customer)
            oCustomers.Add(Me.dgvCustomers.Rows(0).DataBoundItem)
            Call SelectCustomer(oCustomers)
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub SetObjectReference(ByRef oDataContext As Data.Linq.DataContext, ByRef oObject As Object) Implements ControlLib.iSelectionForm.SetObjectReference
        ' Lets an existing instance be pointed at a new target and context without being
        ' constructed again.
        Me.TargetObject = oObject
        Me.DataContext = oDataContext
    End Sub

    Private Sub fChooseCustomer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown fires once the form is visible, when focus changes actually take effect.
        If Me.ForceFocusOnGrid Then Call FocusToGrid()
    End Sub

    Private Sub btnAddNewCustomerOrMember_Click(sender As Object, e As EventArgs) Handles btnAddNewCustomerOrMember.Click
        Call AddCustomerOrMember()
    End Sub

    Private Sub AddCustomerOrMember()

        ' First asks whether to create a customer or a member, then opens the matching editor on a
        ' new record whose type number is already set.
        Dim oForm = New fCustomerOrMember
        If oForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim oCustomer As New DatabaseLib.Customer
            If oForm.CustomerType = DatabaseLib.Customer.eCustomerType.Customer Then
                Dim oCreationForm = New fCustomer
                oCustomer.CustomerTypeNumber = DatabaseLib.Customer.eCustomerType.Customer
                oCreationForm.SetFormModeToCreateNewRecordForSelection(oCustomer)
                If oCreationForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim oResult = CType(oCreationForm.DataboundObject, DatabaseLib.Customer)
                End If
                oCreationForm.Dispose()
            ElseIf oForm.CustomerType = DatabaseLib.Customer.eCustomerType.Member Then
                Dim oCreationForm = New fMember
                oCustomer.CustomerTypeNumber = DatabaseLib.Customer.eCustomerType.Member
                oCreationForm.SetFormModeToCreateNewRecordForSelection(oCustomer)
                If oCreationForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim oResult = CType(oCreationForm.DataboundObject, DatabaseLib.Customer)
                End If
                oCreationForm.Dispose()
            End If
            ' The search runs again after the type choice is confirmed, even if the editor was
            ' cancelled, so a newly saved record shows up if it matches the current terms. Nothing
            ' is selected automatically.
            Call btnSearchCustomers_Click(Me, Nothing)
        End If
        ' Each dialog is disposed once it has closed, whether or not the user confirmed.
        oForm.Dispose()

    End Sub


End Class
