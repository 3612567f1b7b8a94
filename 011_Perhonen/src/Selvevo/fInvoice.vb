Imports Perhonen
Imports CommonLib
Imports Base
Imports BaseLinqLib
Imports DatabaseLib
Imports ControlLib

Namespace Global.Selvevo
Partial Public Class fInvoice
    Inherits Base.fBaseMainForm

    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnOrderCustomer As System.Windows.Forms.Button
    Friend WithEvents mnuPayments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkRowsIncludeTaxes As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMassInvoicing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaymentRegistration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuElectronicInvoice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnEInvoiceInformation As System.Windows.Forms.Button
    Friend WithEvents mnuChangeInvoiceNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintReceipt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintMemberInvoice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportInvoicePayments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddCustomer As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdRows As ControlLib.DataGridViewKP
    Friend WithEvents Tuotekoodi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nimike As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Veroton As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Verollinen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tili As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ApixElaskutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuApixRegistration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaskujenLähetysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintPaymentReminder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPrintReceipt As System.Windows.Forms.Button
    Friend WithEvents LähetäVerkkolaskujaApixToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuContractInvoicing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkInvoiceStateNotReady As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvoiceStateInCollection As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvoiceStatePaymentReminder As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvoiceStateSent As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintCollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnkInvoiceNote As System.Windows.Forms.LinkLabel
    Friend WithEvents LaskujenTuontitestiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMultipleElectronicInvoices As ToolStripMenuItem
    Friend WithEvents OhjelmaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuClose As ToolStripMenuItem
    Friend WithEvents mnuPrintInvoicesToEmail As ToolStripMenuItem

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
        ' The key list holds invoice numbers rather than row keys, so the current value is looked
        ' up by invoice number and the result is bound, whether or not a record was found.
        Dim bInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(CType(Me.DataContext, DatabaseDataContext), ConvInt(Keylist.CurrentValue, 0))
        Me.BindData(bInvoice)
    End Sub

    Private Sub fInvoice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case Common.Distributor
            Case Common.eDistributor.Generic

            Case Common.eDistributor.Selvevo
                Try
                    ' If the default company can't be read, the caption stays as it was and
                    ' loading carries on.
                    Me.Text &= DatabaseLib.Company.GetDefaultCompany(Me.DataContext).CompanyName
                Catch ex As Exception

                End Try

        End Select

        ' Layout stays suspended through the combo, column and key list setup and is resumed only
        ' after all of them, so the grid lays itself out once.
        Me.grdRows.SuspendLayout()

        ' Combo lists are filled before the key list is refreshed, since refreshing chooses the
        ' invoice that gets shown.
        ControlLib.ComboBoxController.SetInvoiceMethodComboBox(Me.comInvoiceMethod, Me.DataContext)
        ControlLib.ComboBoxController.SetPaymentTermComboBox(Me.comPaymentTerm, Me.DataContext)
        ControlLib.ComboBoxController.SetDeliveryMethodComboBox(Me.comDeliveryMethod, Me.DataContext)
        ControlLib.ComboBoxController.SetDeliveryTermComboBox(Me.comDeliveryTerm, Me.DataContext)
        ControlLib.ComboBoxController.SetSellerComboBox(Me.comSeller, Me.DataContext)

        ' Columns must exist before the key list is refreshed and rows can be bound.
        SetGridColumns()

        RefreshKeyList()

        Me.grdRows.ResumeLayout()

        ' The splash screen is hidden only at the end, so it covers the whole load; when there is
        ' none, nothing happens.
        If Not Main.SplashScreen Is Nothing Then
            Main.SplashScreen.Hide()
        End If
    End Sub

    Private Sub SetGridColumns()
        ' The product chooser is handed to the row column setup, which keeps it for product
        ' selection in the grid.
        Dim fChooseProduct = New fChooseProduct(Nothing, Me.DataContext)
        DatagridViewController.SetCommonInvoiceRowColumns(Me.grdRows, Me.DataContext, fChooseProduct)

        Try
            ' If the delete button column can't be added, the grid is used without it.
            DatagridViewController.AddDeleteButtonColumn(Me.grdRows, False, False)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub RefreshKeyList() Handles Me.KeyListNeedsRefreshing
        ' Builds a fresh key list from every invoice number and copies its keys, query and
        ' position into the form's key list.
        Dim invoiceKeyList As New cKeyList(Of Integer)(Invoice.GetAllInvoiceNumbers(Me.DataContext))
        Me.Keylist.PrimaryKeys = invoiceKeyList.PrimaryKeys
        ' The form's key list works on Object values, so each integer key is cast.
        Me.Keylist.Query = (From k In invoiceKeyList.Query Select CType(k, Object))
        ' The index is set last so it points into the keys and query just assigned.
        Me.Keylist.CurrentIndex = invoiceKeyList.CurrentIndex
    End Sub

#Region "Menu"

    Private Sub mnuPrintInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintInvoice.Click
        ' Prints by the number currently shown in the number box, as text.
        Dim fpi As New fPrintInvoice(Me.txtNumber.Text, Me.DataContext)
        fpi.ShowDialog()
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
End Namespace
