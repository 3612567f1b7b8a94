' Builds one template invoice (payment term, dates, notes, tax mode and rows) and a list of chosen
' customers, then creates one invoice per customer from that template. The form shares the main
' program's data context, while the invoices themselves are created through a fresh context made
' from it. Control events copy each edited value into the template as soon as it changes, and the
' due date is recalculated whenever the invoice date or payment term changes. After a successful
' run, the template rows are cleared but the customer list is kept, and the new invoice numbers
' build up in one comma-separated string.
Imports DatabaseLib
Imports CommonLib
Imports ControlLib
Imports System.Linq
Imports Base


''' <summary>
''' Luodaan laskuja monelle asiakkaalle samalla kertaa
''' </summary>
''' <remarks></remarks>
Public Class fMassInvoicing
    Inherits Base.fBaseForm

    'Jotta tätäkään ei tarvitse tähdittää bindingSourceen
    Private m_oDataContext As DatabaseDataContext
    Public Property DataContext() As DatabaseDataContext
        Get
            If m_oDataContext Is Nothing Then Return Nothing
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    'Valitut asiakkaat
    Private m_lstCustomers As New List(Of Customer)
    ''' <summary>
    ''' Setting a new list first detaches the grid and then rebinds it, because a plain List(Of T)
    ''' raises no change notifications and the grid would otherwise keep showing the old rows.
    ''' </summary>
    Public Property Customers() As List(Of Customer)
        Get
            Return m_lstCustomers
        End Get
        Set(value As List(Of Customer))
            m_lstCustomers = value
            grdCustomers.DataSource = Nothing
            grdCustomers.DataSource = m_lstCustomers
        End Set
    End Property

    'Pohjalasku
    Private m_oTemporaryInvoice As New Invoice
    Public Property TemporaryInvoice() As Invoice
        Get
            Return m_oTemporaryInvoice
        End Get
        Set(value As Invoice)
            m_oTemporaryInvoice = value
        End Set
    End Property

    'Lista laskujen numeroista
    Private m_strCreatedInvoiceNumbers As String = ""
    Public Property CreatedInvoiceNumbers() As String
        Get
            ' The field always ends with a trailing comma after each batch, and the getter hides
            ' it: a stored value of "101,102," is returned as "101,102". An empty value is
            ' returned unchanged.
            If ConvStr(m_strCreatedInvoiceNumbers, "") <> "" AndAlso ConvStr(m_strCreatedInvoiceNumbers, "").Last = "," Then
                Return ConvStr(m_strCreatedInvoiceNumbers, "").Substring(0, m_strCreatedInvoiceNumbers.Length - 1)
            Else
                Return m_strCreatedInvoiceNumbers
            End If
        End Get
        Set(value As String)
            m_strCreatedInvoiceNumbers = value
        End Set
    End Property

    Public Sub New(oDataContext As DatabaseDataContext)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Pääohjelman data context
        Me.DataContext = oDataContext
    End Sub

    Private Sub tsbAddCustomer_Click(sender As Object, e As EventArgs) Handles btnInsertCustomer.Click
        ' The chooser receives the same Customers list, so the count label is read only after
        ' Choose returns.
        Dim oChooseCustomer As New fChooseCustomer(Me.Customers, Me.DataContext, Me)
        Call oChooseCustomer.Choose("INVOICECUSTOMER", "")

        Me.lblCustomerCount.Text = ConvStr(Me.Customers.Count, "")
    End Sub

    Private Sub fMassInvoicing_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Asetetaan DatagridViews-controllit AutoGenerateColumns=False:ksi, 
        'jotta aikaisemmin asetetut column-property:t eivät häviä
        grdCustomers.AutoGenerateColumns = False
        grdInvoiceRows.AutoGenerateColumns = False

        'Maksuehdot
        Call ComboBoxController.SetPaymentTermComboBox(Me.comPaymentTerm, DataContext)

        ' If a stored default cannot be applied, the exception is ignored and the controls keep
        ' their designer values.
        Try
            'Asetetaan sopivat muistista saatavat defaultit
            Me.comPaymentTerm.SelectedValue = SettingManager.PaymentTermNumber
            Me.chkRowsIncludeTaxes.Checked = SettingManager.PricesIncludeTax
        Catch ex As Exception

        End Try

        'Luo delete-painike-sarakkeet
        Call DatagridViewController.AddDeleteButtonColumn(Me.grdInvoiceRows, True, False)
        Call DatagridViewController.AddDeleteButtonColumn(Me.grdCustomers, True, False)

        'Asiakkaat
        Me.grdCustomers.DataSource = Customers

        'Laskun rivit
        Me.grdInvoiceRows.DataSource = TemporaryInvoice.InvoiceRows.GetNewBindingList

        'Eräpäivän laskeminen
        Call DueDateNeedsChanging()
    End Sub

    Private Sub btnInsertProduct_Click(sender As Object, e As EventArgs) Handles btnInsertProduct.Click
        Dim oChooseProduct As New fChooseProduct(Me.TemporaryInvoice, Me.DataContext, Me)
        Call oChooseProduct.Choose("PRODUCT", "")

        Me.lblInvoiceRowCount.Text = ConvStr(TemporaryInvoice.InvoiceRows.Count, "")
    End Sub

    Private Sub chkRowsIncludeTaxes_CheckedChanged(sender As Object, e As EventArgs) Handles chkRowsIncludeTaxes.CheckedChanged
        Me.TemporaryInvoice.PricesIncludeTax = Me.chkRowsIncludeTaxes.Checked
    End Sub

    Private Sub dtInvoiceDueDate_ValueChanged(sender As Object, e As EventArgs) Handles dtInvoiceDueDate.ValueChanged
        Me.TemporaryInvoice.InvoiceDueDate = Me.dtInvoiceDueDate.Value
    End Sub

    Private Sub dtInvoiceDate_ValueChanged(sender As Object, e As EventArgs) Handles dtInvoiceDate.ValueChanged

        Me.TemporaryInvoice.InvoiceDate = Me.dtInvoiceDate.Value

        'Eräpäivän laskeminen
        Call DueDateNeedsChanging()
    End Sub

    ''' <summary>
    ''' Called from Load, from invoice date changes and from payment term changes. It looks up the
    ''' selected term in the shared context. The due date becomes the invoice date plus the term's
    ''' days, so a 14-day term puts it 14 days after the invoice date. An unknown term, or no
    ''' selection (which reads as 0), leaves both the due date and the template's term unchanged.
    ''' </summary>
    Sub DueDateNeedsChanging()

        Dim iPaymentTermNumber As Integer = ConvInt(Me.comPaymentTerm.SelectedValue, 0)

        'Jos maksuehtoa ei löydy -> ei tehdä mitään 
        Dim oPaymentTerm = Me.DataContext.PaymentTerms.Select(Function(p) p).Where(Function(p) p.PaymentTermNumber = iPaymentTermNumber).FirstOrDefault
        If oPaymentTerm Is Nothing Then Exit Sub

        Me.TemporaryInvoice.PaymentTermNumber = iPaymentTermNumber

        'txtInvoiceNotes-control-fokus forcaa pakon muuttaa sitä ja tämä asettaa eräpäivän oikein
        Me.txtInvoiceNotes.Focus()

        Me.dtInvoiceDueDate.Focus()
        ' Setting Value raises dtInvoiceDueDate_ValueChanged, which copies the new due date into
        ' the template. Focus then ends on the invoice date control.
        Me.dtInvoiceDueDate.Value = Me.dtInvoiceDate.Value.AddDays(oPaymentTerm.PaymentTermDays)
        Me.txtInvoiceNotes.Focus()
        Me.dtInvoiceDate.Focus()

    End Sub

    Private Sub comPaymentTerm_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comPaymentTerm.SelectedIndexChanged

        ' The number is stored here even when it matches no term, because DueDateNeedsChanging
        ' only overwrites it when the lookup succeeds.
        Me.TemporaryInvoice.PaymentTermNumber = ConvInt(Me.comPaymentTerm.SelectedValue, 0)

        'Eräpäivän laskeminen
        Call DueDateNeedsChanging()
    End Sub

    Private Sub txtInvoiceNotes_TextChanged(sender As Object, e As EventArgs) Handles txtInvoiceNotes.TextChanged
        Me.TemporaryInvoice.InvoiceNotes = ConvStr(Me.txtInvoiceNotes.Text, "")
    End Sub

    Private Sub btnCreateInvoices_Click(sender As Object, e As EventArgs) Handles btnCreateInvoices.Click

        'Varmistetaan että viimeisin ToolStrip:n textbox tapahtuma on mennyt perille
        Call FixToolstripFocus()

        'Varmistetaan että asetettu arvot ovat laskussa
        Me.TemporaryInvoice.InvoiceDate = Me.dtInvoiceDate.Value
        Me.TemporaryInvoice.InvoiceDueDate = Me.dtInvoiceDueDate.Value
        Me.TemporaryInvoice.PaymentTermNumber = ConvInt(Me.comPaymentTerm.SelectedValue, 0)

        'Muodostetaan laskut
        Try

            'Nykyinen data context
            Call DataContext.Refresh(Data.Linq.RefreshMode.OverwriteCurrentValues, Me.Customers)

            'Luo uusi context asiakkaille tDuplicateForCustomers-funktiolle
            Dim oTempDataContext As DatabaseDataContext = DataContext.RecreateDatacontext(False)
            ' Each created invoice comes back in the returned list, whose InvoiceNumber values
            ' feed the message and the number list.
            Dim lstCreatedInvoices = Me.TemporaryInvoice.DuplicateForCustomers(oTempDataContext, Me.Customers, Invoice.enumOurReferences.None)

            'Laskujen numerot
            Dim strInvoiceNumberList As String = ""
            For Each oInv In lstCreatedInvoices
                strInvoiceNumberList &= oInv.InvoiceNumber & ","
            Next

            'Tiedotetaan käyttäjää
            MsgBox("Luotu " & lstCreatedInvoices.Count & " laskua")

            'Muistetaan lasku
            Me.CreatedInvoiceNumbers = m_strCreatedInvoiceNumbers & strInvoiceNumberList

            'Nollataan ja pyyhitään laskun rivit
            Me.TemporaryInvoice = New Invoice
            Me.TemporaryInvoice.InvoiceNotes = ConvStr(Me.txtInvoiceNotes.Text, "")
            Me.TemporaryInvoice.PricesIncludeTax = Me.chkRowsIncludeTaxes.Checked
            ' This must run after the template is replaced, because the grid is still bound to the
            ' old invoice's rows and ResetInvoiceRows rebinds it to the new one.
            Call ResetInvoiceRows()

            Me.lblInvoiceRowCount.Text = ConvStr(TemporaryInvoice.InvoiceRows.Count, "")

            Try
                ' If the parent form is not an fInvoice, the cast fails and the error is ignored,
                ' so creation still counts as finished.
                CType(Me.DialogParentForm, Perhonen.fInvoice).RefreshKeyList()
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' On failure, neither the template nor the customer list is reset, so the user can
            ' correct the problem and try again.
            MsgBox("Virhe laskujen luonnissa: " & ex.Message & vbNewLine & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Resetoidaan valitut asiakkaat
    ''' </summary>
    ''' <remarks></remarks>
    Sub ResetCustomers()
        ' The grid is detached and rebound after clearing so it does not keep showing rows from
        ' the emptied list.
        Me.Customers.Clear()
        Me.grdCustomers.DataSource = Nothing
        Me.grdCustomers.DataSource = Me.Customers
        Me.lblCustomerCount.Text = ConvStr(Me.Customers.Count, "")
    End Sub

    ''' <summary>
    ''' Resetoidaan laskun rivit
    ''' </summary>
    ''' <remarks></remarks>
    Sub ResetInvoiceRows()
        Me.TemporaryInvoice.InvoiceRows.Clear()
        Me.grdInvoiceRows.DataSource = Nothing
        Me.grdInvoiceRows.DataSource = Me.TemporaryInvoice.InvoiceRows.GetNewBindingList
    End Sub

    Private Sub grdCustomers_KeyDown(sender As Object, e As KeyEventArgs) Handles grdCustomers.KeyDown
        If e.KeyCode = Keys.Delete Then
            Call RemoveCustomer()
        End If
    End Sub
    ''' <summary>
    ''' Acts on the grid's current row and removes only an item that really is a Customer still
    ''' present in the list. The grid is detached before Remove and rebound afterwards so it never
    ''' shows an index that no longer exists.
    ''' </summary>
    Private Sub RemoveCustomer()
        'Poistetaan asiakas vain jos lista on harmaa ja karsittu, muuten saa varoa
        If Me.grdCustomers.CurrentRow IsNot Nothing AndAlso Me.grdCustomers.CurrentRow.DataBoundItem IsNot Nothing AndAlso TypeOf Me.grdCustomers.CurrentRow.DataBoundItem Is Customer Then
            Dim oCustomer As Customer = Me.grdCustomers.CurrentRow.DataBoundItem

            If Me.Customers.Contains(oCustomer) Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Me.grdCustomers.DataSource = Nothing
                    Call Me.Customers.Remove(oCustomer)
                    Me.grdCustomers.DataSource = Me.Customers
                    Me.lblCustomerCount.Text = ConvStr(Me.Customers.Count, "")
                End If
            End If

        End If
    End Sub

    Private Sub tsbutRemoveCustomer_Click(sender As Object, e As EventArgs)
        Call RemoveCustomer()
    End Sub

    Private Sub grdProducts_KeyDown(sender As Object, e As KeyEventArgs) Handles grdInvoiceRows.KeyDown
        If e.KeyCode = Keys.Delete Then
            Call RemoveInvoiceRow()
        End If
    End Sub
    Private Sub RemoveInvoiceRow()
        'Poistetaan invoice row vain jos lista on harmaa ja karsittu, muuten saa varoa
        If Me.grdInvoiceRows.CurrentRow IsNot Nothing AndAlso Me.grdInvoiceRows.CurrentRow.DataBoundItem IsNot Nothing AndAlso TypeOf Me.grdInvoiceRows.CurrentRow.DataBoundItem Is InvoiceRow Then
            ' Same checks as RemoveCustomer, applied to the template invoice's rows.
            Dim oIRow As InvoiceRow = Me.grdInvoiceRows.CurrentRow.DataBoundItem

            If Me.TemporaryInvoice.InvoiceRows.Contains(oIRow) Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Me.grdInvoiceRows.DataSource = Nothing
                    Call Me.TemporaryInvoice.InvoiceRows.Remove(oIRow)
                    Me.grdInvoiceRows.DataSource = Me.TemporaryInvoice.InvoiceRows.GetNewBindingList 'Sama sidonta kuin ResetInvoiceRows:ssa.
                End If
            End If

        End If
    End Sub

    Private Sub tsbutRemoveInvoiceRow_Click(sender As Object, e As EventArgs)
        Call RemoveInvoiceRow()
    End Sub

    ''' <summary>
    ''' Poistetaan kaikki asiakkaat
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbutClearCustomers_Click(sender As Object, e As EventArgs) Handles tsbutClearCustomers.Click
        If MsgBox("Poistetaanko kaikki valinnat?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call ResetCustomers()
        End If
    End Sub

    ''' <summary>
    '''  Poistetaan laskun kaikki rivit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbutClearInvoiceRows_Click(sender As Object, e As EventArgs) Handles tsbutClearInvoiceRows.Click
        If MsgBox("Poistetaanko kaikki valinnat?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call ResetInvoiceRows()
        End If
    End Sub

    Private Sub grdInvoiceRows_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdInvoiceRows.CellClick

        ' Header clicks (index -1) and the grid's new-row placeholder are excluded. The column
        ' must be exactly of type DataGridViewDeleteButtonColumn.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso grdInvoiceRows.Rows(e.RowIndex).IsNewRow = False AndAlso grdInvoiceRows.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim oDeleteButtonCell As DataGridViewDeleteButtonCell = CType(grdInvoiceRows.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)
            If oDeleteButtonCell.Enabled = True Then

                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The row is removed through the grid rather than the rows collection, and the
                    ' row count label is not updated here.
                    grdInvoiceRows.Rows.RemoveAt(e.RowIndex)
                End If
            End If
        End If
    End Sub

    Private Sub grdCustomers_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdCustomers.CellClick

        ' Unlike RemoveCustomer, this uses the clicked row rather than the current row, and asks
        ' for confirmation before checking that the customer is still in the list.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso grdCustomers.Rows(e.RowIndex).IsNewRow = False AndAlso grdCustomers.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim oDeleteButtonCell As DataGridViewDeleteButtonCell = CType(grdCustomers.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)
            If oDeleteButtonCell.Enabled = True Then

                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim oCustomer As Customer = grdCustomers.Rows(e.RowIndex).DataBoundItem

                    If Me.Customers.Contains(oCustomer) Then
                        grdCustomers.DataSource = Nothing
                        Call Me.Customers.Remove(oCustomer)
                        Me.grdCustomers.DataSource = Me.Customers
                        Me.lblCustomerCount.Text = ConvStr(Me.Customers.Count, "")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after every row edit is committed, so totals and the row count follow changes typed
    ''' directly into the grid.
    ''' </summary>
    Private Sub grdInvoiceRows_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles grdInvoiceRows.RowValidated

        'Laskun laskeminen uudelleen jos arvoa on muutettu jonkin savun sisällä
        Call TemporaryInvoice.Recalculate(False)

        'Asetetaan kappalemäärä
        Me.lblInvoiceRowCount.Text = ConvStr(TemporaryInvoice.InvoiceRows.Count, "")

    End Sub

End Class
