''' <summary>
''' Lets the user review a list of sales orders and save the ones still marked for import. The
''' constructor marks every passed order as ImportAccepted and wraps the list in a sortable binding
''' list. Load then sets up both grids and binds that list to the upper grid. Each selection change
''' rebinds the lower grid to the selected order's rows. OK numbers the accepted orders
''' consecutively above the current maximum and submits them through the stored data context.
''' </summary>
Public Class fChooseSalesOrders
    'Only for choosing sales orders
    Private m_lstSalesOrders As CommonLib.SortableBindingList(Of DatabaseLib.SalesOrder)
    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    Public Property SalesOrders() As CommonLib.SortableBindingList(Of DatabaseLib.SalesOrder)
        Get
            Return m_lstSalesOrders
        End Get
        Set(ByVal value As CommonLib.SortableBindingList(Of DatabaseLib.SalesOrder))
            m_lstSalesOrders = value
        End Set
    End Property
    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)

            m_oDataContext = value
        End Set
    End Property
    Public Sub ConfigureGrid()

        ControlLib.DatagridViewController.SetChooseSalesOrdersDataGridview(grdSalesOrders)
        ControlLib.DatagridViewController.SetSalesOrderRowColumnsSimple(grdSalesOrderRows)
    End Sub
    Private Sub fChooseSalesOrders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ConfigureGrid()
        grdSalesOrders.DataSource = Me.SalesOrders
    End Sub

    Public Sub New(ByVal lstSalesOrders As List(Of DatabaseLib.SalesOrder), ByRef oDatacontext As DatabaseLib.DatabaseDataContext)

        InitializeComponent()
        For Each oSalesOrder As DatabaseLib.SalesOrder In lstSalesOrders
            ' Every order starts accepted, so OK saves all of them unless the user clears the flag
            ' in the grid.
            oSalesOrder.ImportAccepted = True
        Next


        ' The binding list holds the same order objects, so flag changes made in the grid are what
        ' btnOK_Click later checks.
        Me.SalesOrders = New CommonLib.SortableBindingList(Of DatabaseLib.SalesOrder)(lstSalesOrders)
        Me.DataContext = oDatacontext


    End Sub

    Public Sub BindSalesOrderRows()
        Try
            If Me.grdSalesOrders.SelectedRows.Count > 0 Then
                ' Only the first selected row is used, and its rows are copied with ToList into a
                ' new sortable list for the lower grid.
                grdSalesOrderRows.DataSource = New CommonLib.SortableBindingList(Of DatabaseLib.SalesOrderRow)(DirectCast(Me.grdSalesOrders.SelectedRows(0).DataBoundItem, DatabaseLib.SalesOrder).SalesOrderRows.ToList)
                grdSalesOrderRows.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            End If

        Catch ex As Exception
            ' On any failure the rows grid is cleared, so it does not keep showing the rows of a
            ' previously selected order.
            grdSalesOrderRows.DataSource = Nothing
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub grdSalesOrders_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSalesOrders.SelectionChanged
        BindSalesOrderRows()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

        ' The maximum is read through a recreated context (argument False), not the stored one
        ' that receives the inserts.
        Dim iCurrentMaxOrderNumber As Integer = DatabaseLib.SalesOrder.GetMaxSalesOrderNumber(DataContext.RecreateDatacontext(False))
        For Each oSalesOrder As DatabaseLib.SalesOrder In SalesOrders
            If oSalesOrder.ImportAccepted = True Then
                ' Numbers continue from the maximum. For example, with a maximum of 120 and three
                ' accepted orders, they get 121, 122 and 123. Orders that are not accepted are
                ' skipped and use up no number.
                iCurrentMaxOrderNumber = iCurrentMaxOrderNumber + 1
                oSalesOrder.SalesOrderNumber = iCurrentMaxOrderNumber
                DataContext.SalesOrders.InsertOnSubmit(oSalesOrder)
            End If


        Next
        ' All inserts go to the database in this one call after the loop. If anything in the try
        ' block throws, only a message box with the error text is shown.
        DataContext.SubmitChanges()

        Catch ex As Exception
            MsgBox("Virhe myyntitilauksiksi tallentamisessa: " & ex.Message)
        End Try
    End Sub
End Class
