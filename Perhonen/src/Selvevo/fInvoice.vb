' The form shows one invoice at a time, chosen through a key list of invoice numbers that it
' inherits from the base main form. On load it fills the lookup combo boxes and the grid columns,
' then builds the key list. Each change of the key list's current index looks up the matching
' invoice in the data context and binds it. Printing passes the number shown in the text box to a
' separate print dialog.
Imports Perhonen
Imports CommonLib
Imports Base
Imports BaseLinqLib
Imports DatabaseLib
Imports ControlLib

Partial Public Class fInvoice
    Inherits Base.fBaseMainForm

    ''' <summary>The base form's context, typed as the invoice pieces use it.</summary>
    Public Shadows Property DataContext As DatabaseDataContext
        Get
            ' The cast only succeeds if the base form holds a DatabaseDataContext; any other
            ' context type throws an InvalidCastException here.
            Return CType(MyBase.DataContext, DatabaseDataContext)
        End Get
        Set(ByVal value As DatabaseDataContext)
            MyBase.DataContext = value
        End Set
    End Property

#Region " Child forms"

    Public Property ChildSalesOrderForms() As List(Of fSalesOrder)
        Get
            Return m_lstChildSalesOrderForms
        End Get
        Set(ByVal value As List(Of fSalesOrder))
            m_lstChildSalesOrderForms = value
        End Set
    End Property

#End Region

    Private Sub fInvoice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

    Private Sub MyKeyListIndexChanged() Handles Me.KeyListIndexChanged
        ' ConvInt returns 0 when the current key value can't be converted, so in that case the
        ' lookup is for invoice number 0.
        Dim oInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(CType(Me.DataContext, DatabaseDataContext), ConvInt(Keylist.CurrentValue, 0))
        Me.BindData(oInvoice)
    End Sub

    Private Sub fInvoice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case Common.Distributor
            Case Common.eDistributor.Generic

            Case Common.eDistributor.Selvevo
                Try
                    ' Only for the Selvevo distributor is the default company's name appended to
                    ' the caption; if getting it fails, the caption stays unchanged.
                    Me.Text &= DatabaseLib.Company.GetDefaultCompany(Me.DataContext).CompanyName
                Catch ex As Exception

                End Try

        End Select

        ' Layout stays suspended while the combo boxes, the columns and the key list are set up,
        ' and resumes once all of them are done.
        Me.grdRows.SuspendLayout()

        ControlLib.ComboBoxController.SetInvoiceMethodComboBox(Me.comInvoiceMethod, Me.DataContext)
        ControlLib.ComboBoxController.SetPaymentTermComboBox(Me.comPaymentTerm, Me.DataContext)
        ControlLib.ComboBoxController.SetDeliveryMethodComboBox(Me.comDeliveryMethod, Me.DataContext)
        ControlLib.ComboBoxController.SetDeliveryTermComboBox(Me.comDeliveryTerm, Me.DataContext)
        ControlLib.ComboBoxController.SetSellerComboBox(Me.comSeller, Me.DataContext)

        SetGridColumns()

        RefreshKeyList()

        Me.grdRows.ResumeLayout()

        If Not Main.SplashScreen Is Nothing Then
            Main.SplashScreen.Hide()
        End If
    End Sub

    Private Sub SetGridColumns()
        ' The product chooser is created with Nothing as its first argument and is handed to the
        ' row-column setup along with the context.
        Dim fChooseProduct = New fChooseProduct(Nothing, Me.DataContext)
        DatagridViewController.SetCommonInvoiceRowColumns(Me.grdRows, Me.DataContext, fChooseProduct)

        Try
            ' An exception while adding the delete-button column is swallowed, so the grid keeps
            ' its other columns.
            DatagridViewController.AddDeleteButtonColumn(Me.grdRows, False, False)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub RefreshKeyList() Handles Me.KeyListNeedsRefreshing
        ' Invoice numbers go into a temporary Integer key list. Its keys, its query cast to Object
        ' and its current index are then copied into the form's Object-typed key list.
        Dim invoiceKeyList As New cKeyList(Of Integer)(Invoice.GetAllInvoiceNumbers(Me.DataContext))
        Me.Keylist.PrimaryKeys = invoiceKeyList.PrimaryKeys
        Me.Keylist.Query = (From k In invoiceKeyList.Query Select CType(k, Object))
        Me.Keylist.CurrentIndex = invoiceKeyList.CurrentIndex
    End Sub

#Region "Menu"

    Private Sub mnuPrintInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintInvoice.Click
        ' The dialog receives the number as text from the text box, runs modally, and is disposed
        ' once it closes.
        Dim fpi As New fPrintInvoice(Me.txtNumber.Text, Me.DataContext)
        fpi.ShowDialog()
        fpi.Dispose()
    End Sub

#End Region

#Region "Customer Information"

    Private Sub ShowOrCloseDeliveryInformation()
        Me.pnlDelivery.Visible = Not Me.pnlDelivery.Visible
    End Sub

    Private Sub picDelivery_Click(sender As Object, e As EventArgs)
        ShowOrCloseDeliveryInformation()
    End Sub

#End Region

End Class
