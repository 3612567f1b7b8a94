' Lists contracts and the contract invoices due for invoicing in two grids on separate tabs, and
' opens contract or invoice forms for the selected row. A search builds a fresh data context,
' reloads both grids from it, and stores the results in two sortable lists. The contract query is
' filtered by customer number and two checkboxes. The customer number is taken from a text box,
' converted to a nullable integer, and applied at the next search. Double-clicks and buttons read
' the bound item of the first selected cell's row and open the matching form.
Imports DatabaseLib
Imports ControlLib
Imports CollectionExceptionLib
Imports CommonLib
Imports System.Data.Linq
Public Class fContracts

#Region "Members"
    ''' <summary>
    ''' Replaced on every search by RefreshDataContext, so the instance passed to the constructor is
    ''' used only as the source for RecreateDatacontext.
    ''' </summary>
    Private m_oDataContext As DatabaseDataContext
    ''' <summary>
    ''' Nothing means no customer filter. Otherwise GetBaseQuery keeps only contracts with this
    ''' customer number.
    ''' </summary>
    Private m_iSearchCustomerNumber As Nullable(Of Integer)
    ''' <summary>
    ''' Rebuilt on each search and bound directly to grdContracts. The row colour and button
    ''' handlers read these items back through DataBoundItem.
    ''' </summary>
    Private m_oContracts As SortableBindingList(Of v_ContractInformation)
    ''' <summary>
    ''' Bound to grdContractsInvoicingDue and rebuilt on each search from GetRecordsForInvoicing.
    ''' </summary>
    Private m_lstContractInvoicesInvoicingDue As SortableBindingList(Of ContractInvoice)
#End Region

#Region "Properties"
    Public Property DataContext() As DatabaseDataContext
        Set(Value As DatabaseDataContext)
            m_oDataContext = Value
        End Set
        Get
            Return m_oDataContext
        End Get

    End Property

    Public Property SearchCustomerNumber() As Nullable(Of Integer)
        Set(Value As Nullable(Of Integer))
            m_iSearchCustomerNumber = Value
        End Set
        Get
            Return m_iSearchCustomerNumber
        End Get

    End Property

    Public Property Contracts() As SortableBindingList(Of v_ContractInformation)
        Set(Value As SortableBindingList(Of v_ContractInformation))
            m_oContracts = Value
        End Set
        Get
            Return m_oContracts
        End Get
    End Property

    Public Property ContractInvoicesInvoicingDue() As SortableBindingList(Of ContractInvoice)
        Set(value As SortableBindingList(Of ContractInvoice))
            m_lstContractInvoicesInvoicingDue = value
        End Set
        Get
            Return m_lstContractInvoicesInvoicingDue
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New(ByRef oDatabaseDataContext As DatabaseDataContext)
        InitializeComponent()

        ' The context must be set before RefreshDataContext, because that method calls
        ' RecreateDatacontext on it.
        DataContext = oDatabaseDataContext

        RefreshDataContext()

        ' Setting the text box raises txtCustomerNumber_TextChanged, which writes the converted
        ' value back into SearchCustomerNumber.
        If (SearchCustomerNumber.HasValue) Then
            txtCustomerNumber.Text = ConvStr(SearchCustomerNumber.Value, "")
        End If
    End Sub

#End Region

#Region "Form handling"

    Private Sub fContracts_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddHandler grdContracts.CellDoubleClick, AddressOf ContractGrid_DoubleClick
        AddHandler grdContractsInvoicingDue.CellDoubleClick, AddressOf ContractInvoicesGrid_DoubleClick

        ' The grid goes through a local variable to the controller, and the field is then assigned
        ' from that variable, so the field ends up holding whatever the variable holds after the
        ' call.
        Dim grid As DataGridView = grdContracts
        DatagridViewController.SetContractsDatagridView(grid)
        grdContracts = grid
        grdContracts.ReadOnly = True

        grid = grdContractsInvoicingDue
        DatagridViewController.SetContractInvoicesDatagridView(grid)
        grdContractsInvoicingDue = grid
        grdContractsInvoicingDue.ReadOnly = True

        ' These handlers are added here rather than in the designer, and only after the column
        ' setup above has run.
        AddHandler grdContractsInvoicingDue.RowPostPaint, AddressOf ContractInvoiceRowColourHandler
        AddHandler grdContracts.RowPostPaint, AddressOf ContractRowColourHandler

        ' Runs the first search through the click handler so that load-time errors are reported
        ' the same way as manual searches.
        btnSearch_Click(Me, Nothing)

    End Sub

    Private Sub fContracts_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Tehdään tästä automaatti kun on saatu ikkuna täältä liikkeelle...
        grdContracts.AutoResizeColumns()
        grdContracts.Refresh()
        ' The mode is switched to None first, so that the following assignment of AllCells is a
        ' real change to the property.
        grdContracts.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        grdContracts.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        grdContracts.Dock = DockStyle.Fill
    End Sub

    Public Sub ContractInvoiceRowColourHandler(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
        Dim grid As DataGridView = sender
        ' RowPostPaint can arrive with an index outside the current rows, for example while the
        ' data source is being swapped. The check skips such rows.
        If (grid.RowCount > 0) AndAlso (e.RowIndex <= (grid.RowCount - 1)) Then
            Dim dgrRow = grid.Rows(e.RowIndex)
            If Not dgrRow.DataBoundItem Is Nothing AndAlso TypeOf (dgrRow.DataBoundItem) Is ContractInvoice Then
                Dim oContractInvoice As ContractInvoice = dgrRow.DataBoundItem
                ' Red takes precedence over green: an invoice with both flags set is painted red.
                ' Rows with neither flag are set back to white, so a colour left over from an
                ' earlier state is cleared.
                If oContractInvoice.HighlightForRed Then
                    dgrRow.DefaultCellStyle.BackColor = Color.Red
                ElseIf oContractInvoice.HighlightForGreen Then
                    dgrRow.DefaultCellStyle.BackColor = Color.LightGreen
                Else
                    dgrRow.DefaultCellStyle.BackColor = Color.White
                End If
            End If
        End If
    End Sub

    Public Sub ContractRowColourHandler(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
        Dim grid As DataGridView = sender
        If (grid.RowCount > 0) AndAlso (e.RowIndex <= (grid.RowCount - 1)) Then
            Dim dgrRow = grid.Rows(e.RowIndex)
            If Not dgrRow.DataBoundItem Is Nothing AndAlso TypeOf (dgrRow.DataBoundItem) Is v_ContractInformation Then
                Dim oContract As v_ContractInformation = dgrRow.DataBoundItem
                If oContract.HighlightForRed Then
                    dgrRow.DefaultCellStyle.BackColor = Color.Red
                Else
                    dgrRow.DefaultCellStyle.BackColor = Color.White
                End If
            End If
        End If
    End Sub

    Private Sub btnContract_Click(sender As Object, e As EventArgs) Handles btnContract.Click

        ' Starts from grdContracts, so if neither known tab is selected the contracts grid is
        ' used.
        Dim grd As DataGridView = grdContracts
        If TabControl1.SelectedTab Is TabPage1 Then
            grd = grdContracts
        ElseIf TabControl1.SelectedTab Is TabPage2 Then
            grd = grdContractsInvoicingDue
        End If

        ' With no selected cell, or a row with no bound item, an empty fContract is opened through
        ' its parameterless constructor. A bound item of any other type opens nothing.
        If (grd.SelectedCells.Count > 0) Then
            Dim oContractItem = grd.Rows(grd.SelectedCells(0).RowIndex).DataBoundItem
            If (Not oContractItem Is Nothing) Then
                If (TypeOf (oContractItem) Is v_ContractInformation) Then
                    Dim oContract As DatabaseLib.v_ContractInformation
                    oContract = oContractItem
                    Dim frmContract As New Perhonen.fContract(oContract.ContractID)
                    frmContract.Show()
                ElseIf (TypeOf (oContractItem) Is ContractInvoice) Then
                    Dim oContractInvoice As DatabaseLib.ContractInvoice
                    oContractInvoice = oContractItem
                    Dim frmContract As New Perhonen.fContract(oContractInvoice.ContractID)
                    frmContract.Show()
                End If
            Else
                Dim frmContract As New Perhonen.fContract
                frmContract.Show()
            End If
        Else
            Dim frmContract As New Perhonen.fContract
            frmContract.Show()
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            Search()
        Catch ex As Exception
            ' Any exception from the search is shown to the user rather than propagated out of the
            ' event.
            ExceptionHandler.ShowError(ex, "Virhe sopimusten hakemisessa")
        End Try
    End Sub

#End Region

    Private Sub RefreshDataContext()
        ' A new context is needed because LINQ to SQL does not allow LoadOptions to be changed
        ' once a context has run a query.
        DataContext = DataContext.RecreateDatacontext(False)
        Dim options As DataLoadOptions = New DataLoadOptions()
        ' Loads each Contract's Customer together with the contract instead of fetching it lazily
        ' later.
        options.LoadWith(Of Contract)(Function(c) c.Customer)
        DataContext.LoadOptions = options
    End Sub

    Private Sub Search()
        ' The refresh must come first so that both queries run against the new context with its
        ' load options.
        RefreshDataContext()
        SearchContracts()
        SearchContractInvoices()
    End Sub

    Private Sub SearchContracts()

        ' Detach the datagrid from the data source
        grdContracts.DataSource = Nothing

        ' Set the search result to the Contracts member.
        Contracts = New SortableBindingList(Of v_ContractInformation)(GetBaseQuery().ToList())

        ' And attach the list to the binding source.
        grdContracts.DataSource = Contracts

    End Sub

    ''' <summary>
    ''' Filters are chained on the IQueryable, so they combine with AND and are translated into a
    ''' single query. For example, customer number 1005 with only "active" checked keeps rows where
    ''' CustomerNumber = 1005 and ContractIsActive is true.
    ''' </summary>
    Private Function GetBaseQuery() As IQueryable(Of v_ContractInformation)
        Dim oQuery As IQueryable(Of v_ContractInformation) = v_ContractInformation.GetAllRecords(DataContext)
        If SearchCustomerNumber.HasValue Then
            oQuery = (From c In oQuery Where c.CustomerNumber = SearchCustomerNumber.Value)
        End If
        If chkOnlyActive.Checked Then
            oQuery = (From c In oQuery Where c.ContractIsActive = True)
        End If
        If chkOnlyWithoutEndDate.Checked Then
            ' Keeps only contracts whose end date is null.
            oQuery = (From c In oQuery Where c.ContractDateEnd Is Nothing)
        End If
        Return oQuery
    End Function

    Private Sub SearchContractInvoices()
        ' Detach the datagrid from the data source
        grdContractsInvoicingDue.DataSource = Nothing

        ' The fixed value 30 is passed as the day count to GetRecordsForInvoicing.
        Dim iDays As Integer = 30

        Dim oQuery As IQueryable(Of ContractInvoice) = ContractInvoice.GetRecordsForInvoicing(DataContext, iDays)

        ' ToList runs the query once. Sorting then works on the in-memory list without going back
        ' to the database.
        ContractInvoicesInvoicingDue = New SortableBindingList(Of ContractInvoice)(oQuery.ToList())

        grdContractsInvoicingDue.DataSource = ContractInvoicesInvoicingDue

    End Sub

    Public Sub ContractGrid_DoubleClick(sender As Object, e As EventArgs)
        Dim grid As DataGridView = sender
        EditCurrentRowContract(grid)
    End Sub

    Public Sub EditCurrentRowContract(ByVal grdDataGridView As DataGridView)
        Dim grd As DataGridView = grdDataGridView
        If (grd.SelectedCells.Count > 0) Then
            ' Assigns the bound item to a v_ContractInformation without a type check. This relies
            ' on the grid being bound to Contracts, as grdContracts is when the double-click
            ' handler passes it in.
            Dim oContractItem = grd.Rows(grd.SelectedCells(0).RowIndex).DataBoundItem
            If (Not oContractItem Is Nothing) Then
                Dim oContract As DatabaseLib.v_ContractInformation

                oContract = oContractItem
                Dim frmContract As New fContract(oContract.ContractID)
                frmContract.Show()

            End If
        End If
    End Sub

    Public Sub ContractInvoicesGrid_DoubleClick(sender As Object, e As EventArgs)
        Dim grid As DataGridView = sender
        EditCurrentRowContractInvoice(grid)
    End Sub

    Public Sub EditCurrentRowContractInvoice(ByVal grdDataGridView As DataGridView)
        Dim grd As DataGridView = grdDataGridView
        If (grd.SelectedCells.Count > 0) Then
            Dim oContractInvoiceItem = grd.Rows(grd.SelectedCells(0).RowIndex).DataBoundItem
            If (Not oContractInvoiceItem Is Nothing) Then
                Dim oContractInvoice As DatabaseLib.ContractInvoice

                oContractInvoice = oContractInvoiceItem
                ' Opens the invoice form for this specific invoice: both the contract ID and the
                ' invoice number are passed. btnInvoiceContracts_Click passes only the contract
                ' ID.
                Dim frmContract As New fContractInvoice(oContractInvoice.ContractID, oContractInvoice.InvoiceNumber)
                frmContract.Show()

            End If
        End If
    End Sub

    Private Sub btnInvoiceContracts_Click(sender As Object, e As EventArgs) Handles btnInvoiceContracts.Click

        Dim grd As DataGridView = grdContracts
        If TabControl1.SelectedTab Is TabPage1 Then
            grd = grdContracts
        ElseIf TabControl1.SelectedTab Is TabPage2 Then
            grd = grdContractsInvoicingDue
        End If


        ' Unlike btnContract_Click, nothing is opened here when there is no selection or the row
        ' has no bound item.
        If (grd.SelectedCells.Count > 0) Then
            Dim oContractItem = grd.Rows(grd.SelectedCells(0).RowIndex).DataBoundItem
            If (Not oContractItem Is Nothing) Then
                If (TypeOf (oContractItem) Is v_ContractInformation) Then
                    Dim oContract As DatabaseLib.v_ContractInformation
                    oContract = oContractItem
                    Dim frmContractInvoices As New Perhonen.fContractInvoice(oContract.ContractID)
                    frmContractInvoices.Show()
                ElseIf (TypeOf (oContractItem) Is ContractInvoice) Then
                    Dim oContractInvoice As DatabaseLib.ContractInvoice
                    oContractInvoice = oContractItem
                    Dim frmContractInvoices As New Perhonen.fContractInvoice(oContractInvoice.ContractID)
                    frmContractInvoices.Show()
                End If
            End If
        End If

    End Sub

    Private Sub txtCustomerNumber_TextChanged(sender As Object, e As EventArgs) Handles txtCustomerNumber.TextChanged
        If (txtCustomerNumber.Text <> "") Then
            ' ConvInt is given 0 as its fallback argument. The new value is only used when the
            ' next search runs, not on each keystroke.
            SearchCustomerNumber = ConvInt(txtCustomerNumber.Text, 0)
        Else
            ' Clearing the text box removes the customer filter.
            SearchCustomerNumber = Nothing
        End If
    End Sub

End Class
