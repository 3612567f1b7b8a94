' Lists invoices from a LINQ data context in a grid, filtered by invoice-state radio buttons. The
' user ticks rows in a "Valittu" column, then either emails each ticked invoice or opens an
' e-invoice dialog for it. Form load, the search button and every radio click go through Search,
' SearchInvoices and GetBaseQuery, which replace the grid's data source with a fresh list. The
' type string given to the constructor picks the print form used when emailing. The data context
' is shared with every print and e-invoice form this form opens.
Imports Perhonen
Imports CommonLib
Imports DatabaseLib

Namespace Global.Selvevo
Public Class fInvoicesToEmail

#Region " Attributes "

    Private m_lstObjects As SortableBindingList(Of Invoice)
    Private m_oDataContext As Data.Linq.DataContext
    Private m_oObjects As SortableBindingList(Of Invoice)
    Private m_strType As String = ""

#End Region

#Region "New"

    ''' <summary>
    ''' strType is only compared with "MEMBER" when emailing; any other value selects the general
    ''' invoice print form. The data context is kept for every later query and handed to each form
    ''' opened from here.
    ''' </summary>
    Public Sub New(ByVal oDataContext As System.Data.Linq.DataContext, ByVal strType As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_strType = strType
        Me.DataContext = oDataContext

    End Sub

#End Region

#Region " Properties "

    Private Property DataContext() As Data.Linq.DataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal Value As Data.Linq.DataContext)
            m_oDataContext = Value
        End Set
    End Property

    Private Property Objects() As SortableBindingList(Of Invoice)
        Get
            Return m_oObjects
        End Get
        Set(ByVal Value As SortableBindingList(Of Invoice))
            m_oObjects = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Fills the grid as soon as the form opens, using whichever state radio is checked at that
    ''' moment.
    ''' </summary>
    Private Sub fInvoicesToEmail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Search()

    End Sub

#Region " Properties"

    Private m_oInvoices As SortableBindingList(Of Invoice)
    Public Property Invoices() As SortableBindingList(Of Invoice)
        Get
            Return m_oInvoices
        End Get
        Set(ByVal Value As SortableBindingList(Of Invoice))
            m_oInvoices = Value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Single refresh entry point, shared by load, the search button and the radio clicks.
    ''' </summary>
    Private Sub Search()

        SearchInvoices()

    End Sub

    ''' <summary>
    ''' The grid is detached first and column generation turned off, so only designer-defined
    ''' columns show. The handlers read those columns by name, for example "Valittu" and
    ''' "invoicenumber".
    ''' </summary>
    Private Sub SearchInvoices()

        Me.Cursor = Cursors.WaitCursor

        grdContents.DataSource = Nothing
        grdContents.AutoGenerateColumns = False

        ' ToList runs the query once, so the grid holds a snapshot until the next search.
        Invoices = New CommonLib.SortableBindingList(Of Invoice)(GetBaseQuery().ToList())

        grdContents.DataSource = Invoices

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Each checked radio adds its own Where, so several checked states combine with AND. With none
    ''' checked, every record from GetAllRecords is returned. The query stays deferred until the
    ''' caller materializes it.
    ''' </summary>
    Private Function GetBaseQuery() As IQueryable(Of Invoice)

        Dim oQuery = Invoice.GetAllRecords(DataContext)

        If radInvoiceStateNotReady.Checked Then
            oQuery = oQuery.Where(Function(c) c.InvoiceStateNotReady = True)
        End If

        If radInvoiceStateSent.Checked Then
            oQuery = oQuery.Where(Function(c) c.InvoiceStateSent = True)
        End If

        If radInvoiceStateInCollection.Checked Then
            oQuery = oQuery.Where(Function(c) c.InvoiceStateInCollection = True)
        End If

        If radInvoiceStatePaymentReminder.Checked Then
            oQuery = oQuery.Where(Function(c) c.InvoiceStatePaymentReminder = True)
        End If

        Return oQuery

    End Function

#End Region

#Region " Event Handlers "

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Search()

    End Sub

    Private Sub btnValitseKaikki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValitseKaikki.Click

        ' Only rows that are not already ticked are visited; ticked rows are left as they are.
        For Each oGridRow As DataGridViewRow In (From oRow As DataGridViewRow In grdContents.Rows.Cast(Of DataGridViewRow)() Where Not oRow.Cells("Valittu").Value = True)
            oGridRow.Cells("Valittu").Value = True
        Next


    End Sub

    Private Sub btnPrintToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintToEmail.Click

        ' A new print form is built for each ticked row from its invoice number text, and that
        ' form sends the invoice by email.
        For Each oGridRow As DataGridViewRow In (From oRow As DataGridViewRow In grdContents.Rows.Cast(Of DataGridViewRow)() Where oRow.Cells("Valittu").Value = True)
            Dim strInvoiceNumber As String = oGridRow.Cells("invoicenumber").Value.ToString
            If m_strType = "MEMBER" Then
                Dim oPrintMemberInvoice As New fPrintMemberInvoice(strInvoiceNumber, DataContext)
                oPrintMemberInvoice.PrintDirectToEmail()
            Else
                Dim oPrintInvoice As New fPrintInvoice(strInvoiceNumber, DataContext)
                oPrintInvoice.PrintDirectToEmail()
            End If
        Next

    End Sub

    Private Sub btnPrintEinvoices_Click(sender As Object, e As EventArgs) Handles btnPrintEinvoices.Click

        ' Each ticked row opens a modal dialog built from its bound Invoice object. The loop waits
        ' for each dialog to close before opening the next, and Using disposes it.
        For Each oGridRow As DataGridViewRow In (From oRow As DataGridViewRow In grdContents.Rows.Cast(Of DataGridViewRow)() Where oRow.Cells("Valittu").Value = True)
            Dim strInvoiceNumber As String = oGridRow.Cells("invoicenumber").Value.ToString
            Dim oInvoice As Invoice = CType(oGridRow.DataBoundItem, Invoice)
            Using fEInvoice As New fMakeEInvoice(oInvoice, DataContext)
            fEInvoice.ShowDialog()
            End Using
        Next

        Dim iRowsData = DataboundObject

    End Sub

    Private Sub btnPoistaValinnat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoistaValinnat.Click

        ' Visits only the ticked rows and clears their tick.
        For Each oGridRow As DataGridViewRow In (From oRow As DataGridViewRow In grdContents.Rows.Cast(Of DataGridViewRow)() Where oRow.Cells("Valittu").Value = True)
            oGridRow.Cells("Valittu").Value = False
        Next

    End Sub

    ''' <summary>
    ''' One handler serves all four state radios, so choosing a state reruns the query immediately.
    ''' </summary>
    Private Sub radInvoiceStateSent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radInvoiceStatePaymentReminder.Click, radInvoiceStateInCollection.Click, radInvoiceStateNotReady.Click, radInvoiceStateSent.Click

        Search()

    End Sub
#End Region

End Class
End Namespace
