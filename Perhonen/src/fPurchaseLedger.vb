' Lists purchase invoices in a grid. Pressing search swaps in a fresh data context and asks the
' shared GetWorkerSearchQuery for invoices dated from seven days ago through the start of
' tomorrow. It loads the results into a sortable binding list and binds that list to the grid. The
' scanned-documents menu item opens another form that shares this form's current context.
Imports CommonLib
Imports ControlLib
Imports DatabaseLib

Public Class fPurchaseLedger
    Inherits Base.fBaseForm

    Public Property DataContext As DatabaseLib.DatabaseDataContext
    Public Property PurchaseInvoices As SortableBindingList(Of PurchaseInvoice)

    ''' <summary>
    ''' Keeps the context returned by RecreateDatacontext, not the caller's instance.
    ''' </summary>
    Public Sub New(ByRef oDataContext As DatabaseLib.DatabaseDataContext)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = oDataContext.RecreateDatacontext(False)

    End Sub

    Private Sub fPurchaseLedger_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DatagridViewController.SetPurchaseInvoicesDatagridView(grdPurchaseInvoices)

    End Sub

    Private Sub SkannatutTiedostotToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkannatutTiedostotToolStripMenuItem.Click

        Dim oScannedDocuments As New fScannedDocuments(Me.DataContext)

        oScannedDocuments.Show()

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        SearchPurchaseInvoices()

    End Sub

    Private Sub SearchPurchaseInvoices()

        Me.DataContext = DatabaseDataContext.GetDatacontext("")
        grdPurchaseInvoices.DataSource = Nothing

        ' If today is day D, at any hour, the window runs from midnight of D-7 to midnight of D+1,
        ' so all of today is covered.
        Dim dtDateStart As Date = Now.AddDays(-7).Date
        Dim dtDateEnd As Date = Now.AddDays(1).Date

        Dim oQuery As IQueryable(Of PurchaseInvoice) = GetWorkerSearchQuery(dtDateStart, dtDateEnd, Nothing, Me.DataContext)

        Me.PurchaseInvoices = New SortableBindingList(Of PurchaseInvoice)(oQuery.ToList)
        grdPurchaseInvoices.DataSource = Me.PurchaseInvoices
        grdPurchaseInvoices.Focus()

    End Sub

    ''' <summary>
    ''' Builds a deferred query, and nothing runs until the caller enumerates it. A null or -1
    ''' customer number skips that filter, and both date bounds are inclusive.
    ''' </summary>
    Public Shared Function GetWorkerSearchQuery(dtTaskDateStart As Date, dtTaskDateEnd As Date, iPurchaseInvoiceCustomerNumberFilter As Integer?, ByRef oDataContext As DatabaseLib.DatabaseDataContext) As IQueryable(Of PurchaseInvoice)

        Dim oQuery As IQueryable(Of PurchaseInvoice) = From p In PurchaseInvoice.GetAllRecords(oDataContext)
                                                       Select p

        If iPurchaseInvoiceCustomerNumberFilter.HasValue AndAlso iPurchaseInvoiceCustomerNumberFilter.Value <> -1 Then
            oQuery = From p In oQuery
                     Select p
                     Where p.PurchaseInvoiceCustomerNumber = iPurchaseInvoiceCustomerNumberFilter.Value
        End If

        oQuery = From p In oQuery
                 Select p
                 Where p.PurchaseInvoiceDate >= dtTaskDateStart And
                     p.PurchaseInvoiceDate <= dtTaskDateEnd

        Return oQuery

    End Function

End Class
