' Builds one template invoice and a list of customers, then creates a copy of that invoice for
' each customer and saves the copies. The form's controls write straight into TemporaryInvoice
' through their change handlers. The customer, member and product dialogs receive the Customers
' list or the template itself, and the count labels are re-read after those dialogs return.
' btnCreateInvoices_Click refreshes the customers, duplicates the template in a fresh data
' context, saves each copy and records its number, then opens the print dialog with those numbers
' condensed into ranges by CondenseListOfNumbers. Whenever a bound list changes, its grid is
' rebound by clearing DataSource first.
Imports Base.fBaseSearch
Imports ControlLib
Imports ControlLib.ComboBoxController
Imports ControlLib.DatagridViewController
Imports System.Data.Linq
Imports CommonLib
Imports DatabaseLib

Public Class fMemberInvoicing
    Inherits Base.fBaseForm
    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    ''' <summary>
    ''' The form's own context, used for the payment term lookups, the dialogs, the customer refresh
    ''' and printing; invoice creation saves through a separate context made from it.
    ''' </summary>
    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            If m_oDataContext Is Nothing Then
                Return Nothing
            End If
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property
    ''' <summary>
    ''' The same list instance is passed to the choose dialogs, so their changes to it are visible
    ''' here.
    ''' </summary>
    Private m_lstCustomers As New SortableBindingList(Of Customer)
    Public Property Customers() As SortableBindingList(Of Customer)
        Get
            Return m_lstCustomers
        End Get
        Set(ByVal value As SortableBindingList(Of Customer))
            ' Setting DataSource to Nothing first makes the grid drop its old binding and re-read
            ' the new list.
            m_lstCustomers = value
            grdCustomers.DataSource = Nothing
            grdCustomers.DataSource = m_lstCustomers
        End Set
    End Property
    ''' <summary>
    ''' The template that is copied for every customer on creation; it is replaced by a new Invoice
    ''' after each successful run.
    ''' </summary>
    Private m_oTemporaryInvoice As New Invoice
    Public Property TemporaryInvoice() As Invoice
        Get
            Return m_oTemporaryInvoice
        End Get
        Set(ByVal value As Invoice)
            m_oTemporaryInvoice = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class clears this list, so it keeps every number created while the form is
    ''' open, and the print dialog receives all of them.
    ''' </summary>
    Private m_lstCreatedInvoiceNumbers As New List(Of Integer)
    Public Property CreatedInvoiceNumbers() As List(Of Integer)
        Get
            Return m_lstCreatedInvoiceNumbers
        End Get
        Set(ByVal value As List(Of Integer))
            m_lstCreatedInvoiceNumbers = value
        End Set
    End Property

    Public Sub New(ByVal oDataContext As DatabaseDataContext)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Load reads DataContext to fill the payment term list, so it must be set here, before the
        ' form is shown.
        DataContext = oDataContext
    End Sub
    Private Sub tsbAddCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertCustomer.Click
        ' Commits any pending cell edit and leaves the current cell before the dialog is allowed
        ' to change the list the grid is bound to.
        grdCustomers.EndEdit()
        grdCustomers.CurrentCell = Nothing

        Dim frmChooseCustomer As New fChooseCustomer(Customers, DataContext, Me)
        grdCustomers.EndEdit()
        frmChooseCustomer.Choose("INVOICECUSTOMER")
        ' The count is read after Choose returns, so it reflects whatever the dialog did to the
        ' shared list.
        lblCustomerCount.Text = Conversions.ConvStr(Customers.Count)
    End Sub

    Private Sub fMassInvoicing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With generation off, only the columns set up in the designer are shown.
        grdCustomers.AutoGenerateColumns = False
        grdInvoiceRows.AutoGenerateColumns = False
        'Muodostetaan maksuehtolista
        SetPaymentTermComboBox(comPaymentTerm, DataContext)
        ' If reading a setting fails, the combo box and check box simply keep their defaults.
        Try
            comPaymentTerm.SelectedValue = SettingManager.PaymentTermNumber()
            chkRowsIncludeTaxes.Checked = SettingManager.PricesIncludeTax()
        Catch ex As Exception

        End Try

        AddDeleteButtonColumn(grdInvoiceRows)
        AddDeleteButtonColumn(grdCustomers)
        grdCustomers.DataSource = Customers
        ' The grid is bound to a binding list over the template's rows, not to the row set itself.
        grdInvoiceRows.DataSource = TemporaryInvoice.InvoiceRows.GetNewBindingList
        ' Sets the first due date from the default payment term and the current invoice date.
        DueDateNeedsChanging()
    End Sub

    Private Sub btnInsertProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertProduct.Click
        Dim frmChooseProduct As New fChooseProduct(TemporaryInvoice, DataContext, Me)
        frmChooseProduct.Choose("PRODUCT")
        lblInvoiceRowCount.Text = Conversions.ConvStr(TemporaryInvoice.InvoiceRows.Count)
    End Sub
    Private Sub chkRowsIncludeTaxes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRowsIncludeTaxes.CheckedChanged
        TemporaryInvoice.PricesIncludeTax = chkRowsIncludeTaxes.Checked
    End Sub


    Private Sub dtInvoiceDueDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtInvoiceDueDate.ValueChanged
        TemporaryInvoice.InvoiceDueDate = dtInvoiceDueDate.Value
    End Sub

    Private Sub dtInvoiceDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtInvoiceDate.ValueChanged
        TemporaryInvoice.InvoiceDate = dtInvoiceDate.Value
        DueDateNeedsChanging()
    End Sub
    ''' <summary>
    ''' Looks up the selected term and sets the due date to the invoice date plus its days; a 14-day
    ''' term gives a due date two weeks after the invoice date. If no term matches, neither the
    ''' template nor the due date changes.
    ''' </summary>
    Public Sub DueDateNeedsChanging()
        Dim nPaymentTerm = Conversions.ConvInt(comPaymentTerm.SelectedValue)
        Dim paymentTerm = (From p As PaymentTerm In DataContext.PaymentTerms
                            Where p.PaymentTermNumber = nPaymentTerm).FirstOrDefault
        If paymentTerm IsNot Nothing Then
            TemporaryInvoice.PaymentTermNumber = nPaymentTerm
            txtInvoiceNotes.Focus()
            dtInvoiceDueDate.Focus()
            ' Assigning Value raises dtInvoiceDueDate_ValueChanged, which copies the new date into
            ' the template.
            dtInvoiceDueDate.Value = dtInvoiceDate.Value.AddDays(paymentTerm.PaymentTermDays)
            txtInvoiceNotes.Focus()
            dtInvoiceDate.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Changing the term, like changing the invoice date, recomputes the due date through
    ''' DueDateNeedsChanging.
    ''' </summary>
    Private Sub comPaymentTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPaymentTerm.SelectedIndexChanged
        TemporaryInvoice.PaymentTermNumber = Conversions.ConvInt(comPaymentTerm.SelectedValue)
        DueDateNeedsChanging()
    End Sub

    Private Sub txtInvoiceNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInvoiceNotes.TextChanged
        TemporaryInvoice.InvoiceNotes = Conversions.ConvStr(txtInvoiceNotes.Text)
    End Sub

    Private Sub btnCreateInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateInvoices.Click
        FixToolstripFocus()
        Me.Cursor = Cursors.WaitCursor

        ' Copies the controls into the template again just before duplicating it, so the copies
        ' get exactly what is on screen.
        TemporaryInvoice.InvoiceDate = dtInvoiceDate.Value
        TemporaryInvoice.InvoiceDueDate = dtInvoiceDueDate.Value
        TemporaryInvoice.PaymentTermNumber = Conversions.ConvInt(comPaymentTerm.SelectedValue)
        Try
            If Customers.Count > 0 Then

                ' Reloads the chosen customers from the database and overwrites any values changed
                ' in memory, so the invoices use stored customer data.
                DataContext.Refresh(RefreshMode.OverwriteCurrentValues, Customers)
                Dim nOurReference As Invoice.enumOurReferences
                ' An index outside 0 to 4, such as -1 when nothing is selected, leaves
                ' nOurReference at the enum's default zero value.
                Select Case comOurReference.SelectedIndex
                    Case 0
                        nOurReference = Invoice.enumOurReferences.None
                    Case 1
                        nOurReference = Invoice.enumOurReferences.CustomerType
                    Case 2
                        nOurReference = Invoice.enumOurReferences.CustomerAge
                    Case 3
                        nOurReference = Invoice.enumOurReferences.CustomerTypeAge
                    Case 4
                        nOurReference = Invoice.enumOurReferences.CustomerBirthday
                End Select
                ' The copies are created and saved in a new context, so the form's own DataContext
                ' does not track them.
                Dim dc = DataContext.RecreateDatacontext
                Dim lstInvoices = TemporaryInvoice.DuplicateForCustomers(dc, Customers.ToList, nOurReference)

                ' SubmitChanges runs once per invoice, so each invoice is committed on its own.
                For Each oInvoice In lstInvoices
                    ' The number is recorded before saving, so an invoice whose save fails still
                    ' has its number in the list.
                    CreatedInvoiceNumbers.Add(oInvoice.InvoiceNumber)
                    'Ei uskalla laittaa suoraan ennen kuin tietokanta on tallennettu
                    oInvoice.InvoiceDueDate = dtInvoiceDueDate.Text
                    oInvoice.EndEditing()
                    oInvoice.DoSavingOperations(dc)
                    dc.SubmitChanges()
                Next
                MsgBox("Luotu " & lstInvoices.Count & " laskua")
                ' Only the notes and the tax flag carry over to the new template; its dates and
                ' payment term are copied from the controls again at the next creation.
                TemporaryInvoice = New Invoice
                TemporaryInvoice.InvoiceNotes = Conversions.ConvStr(txtInvoiceNotes.Text)
                TemporaryInvoice.PricesIncludeTax = chkRowsIncludeTaxes.Checked
                ' The grid is still bound to the old template's rows; this rebinds it to the new
                ' template's empty rows.
                ResetInvoiceRows()
                lblInvoiceRowCount.Text = Conversions.ConvStr(TemporaryInvoice.InvoiceRows.Count)
                ' A parent form that is missing or of another type only skips the key list
                ' refresh.
                Try
                    If DialogParentForm IsNot Nothing Then
                        CType(DialogParentForm, fInvoice).RefreshKeyList()
                    End If
                Catch ex As Exception

                End Try
                ' Opens the print dialog right after creation with all numbers created so far.
                btnPrintInvoices_Click(Me, Nothing)
            Else
                MsgBox("Valitse laskutettavat asiakkaat/jäsenet")
            End If
        Catch ex As Exception
            ' If a later invoice fails, the ones already submitted stay saved; the message shows
            ' the full exception text.
            Me.Cursor = Cursors.Default
            MsgBox("Virhe laskujen luonnissa: " & ex.Message & Chr(13) & Chr(10) & ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The customer list is cleared in place, so any dialog holding the same instance also sees it
    ''' empty.
    ''' </summary>
    Public Sub ResetCustomers()
        Customers.Clear()
        grdCustomers.DataSource = Nothing
        grdCustomers.DataSource = Customers
        lblCustomerCount.Text = Conversions.ConvStr(Customers.Count)
    End Sub

    ''' <summary>
    ''' Rebinding is needed because the old binding list does not follow a Clear on the row set.
    ''' </summary>
    Public Sub ResetInvoiceRows()
        TemporaryInvoice.InvoiceRows.Clear()
        grdInvoiceRows.DataSource = Nothing
        grdInvoiceRows.DataSource = TemporaryInvoice.InvoiceRows.GetNewBindingList
        lblInvoiceRowCount.Text = Conversions.ConvStr(TemporaryInvoice.InvoiceRows.Count)
    End Sub

    Private Sub grdCustomers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCustomers.KeyDown
        If e.KeyCode = Keys.Delete Then
            RemoveCustomer()
        End If
    End Sub
    Private Sub RemoveCustomer()
        ' Acts only when the current row is bound to a Customer that is in the list, so the grid's
        ' new-row placeholder and stale rows are ignored.
        If grdCustomers.CurrentRow IsNot Nothing AndAlso grdCustomers.CurrentRow.DataBoundItem IsNot Nothing AndAlso TypeOf grdCustomers.CurrentRow.DataBoundItem Is Customer Then
            Dim oCustomer As Customer = grdCustomers.CurrentRow.DataBoundItem
            If Customers.Contains(oCustomer) Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The grid is unbound while the item is removed and then bound to the same
                    ' list again, so it rebuilds its rows.
                    grdCustomers.DataSource = Nothing
                    Customers.Remove(oCustomer)
                    grdCustomers.DataSource = Customers


                    lblCustomerCount.Text = Conversions.ConvStr(Customers.Count)
                End If
            End If
        End If
    End Sub

    Private Sub tsbutRemoveCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RemoveCustomer()
    End Sub

    Private Sub grdProducts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdInvoiceRows.KeyDown
        If e.KeyCode = Keys.Delete Then
            RemoveInvoiceRow()
        End If
    End Sub
    Private Sub RemoveInvoiceRow()
        If grdInvoiceRows.CurrentRow IsNot Nothing AndAlso grdInvoiceRows.CurrentRow.DataBoundItem IsNot Nothing AndAlso TypeOf grdInvoiceRows.CurrentRow.DataBoundItem Is InvoiceRow Then
            Dim oInvoiceRow As InvoiceRow = grdInvoiceRows.CurrentRow.DataBoundItem
            If TemporaryInvoice.InvoiceRows.Contains(oInvoiceRow) Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    grdInvoiceRows.DataSource = Nothing
                    TemporaryInvoice.InvoiceRows.Remove(oInvoiceRow)
                    grdInvoiceRows.DataSource = TemporaryInvoice.InvoiceRows.GetNewBindingList
                    lblInvoiceRowCount.Text = Conversions.ConvStr(TemporaryInvoice.InvoiceRows.Count)
                End If
            End If
        End If
    End Sub


    Private Sub tsbutRemoveInvoiceRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RemoveInvoiceRow()
    End Sub

    Private Sub tsbutClearCustomers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbutClearCustomers.Click

        If MsgBox("Tyhjennetäänkö laskutettavien lista?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ResetCustomers()
        End If
    End Sub

    Private Sub tsbutClearInvoiceRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbutClearInvoiceRows.Click
        If MsgBox("Tyhjennetäänkö laskurivit?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ResetInvoiceRows()
        End If
    End Sub

    Private Sub grdInvoiceRows_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInvoiceRows.CellClick
        ' The column's exact type must be DataGridViewDeleteButtonColumn; a subclass of it would
        ' not match.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso grdInvoiceRows.Rows(e.RowIndex).IsNewRow = False _
            AndAlso grdInvoiceRows.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim cellClicked As DataGridViewDeleteButtonCell = grdInvoiceRows.Rows(e.RowIndex).Cells(e.ColumnIndex)
            If cellClicked.Enabled = True Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The row is removed through the grid's binding list, and the count is then
                    ' read back from the template's rows.
                    grdInvoiceRows.Rows.RemoveAt(e.RowIndex)
                    lblInvoiceRowCount.Text = Conversions.ConvStr(TemporaryInvoice.InvoiceRows.Count)
                End If
            End If
        End If
    End Sub

    Private Sub grdCustomers_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCustomers.CellClick
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso grdCustomers.Rows(e.RowIndex).IsNewRow = False AndAlso
            grdCustomers.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim cellClicked As DataGridViewDeleteButtonCell = grdCustomers.Rows(e.RowIndex).Cells(e.ColumnIndex)
            If cellClicked.Enabled Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Removal goes through the Customers list rather than the grid, and the label
                    ' is updated even when the customer was not in it.
                    Dim oCustomer As Customer = grdCustomers.Rows(e.RowIndex).DataBoundItem
                    If Customers.Contains(oCustomer) Then
                        grdCustomers.DataSource = Nothing
                        Customers.Remove(oCustomer)
                        grdCustomers.DataSource = Customers
                    End If
                    lblCustomerCount.Text = Conversions.ConvStr(Customers.Count)
                End If
            End If
        End If
    End Sub

    Private Sub btnPrintInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintInvoices.Click
        ' Example: created numbers 12, 10, 11 and 15 give "10-12,15".
        Dim sInvoiceNumbers = CondenseListOfNumbers(CreatedInvoiceNumbers)
        Dim dlgPrint As New fPrintMemberInvoice(sInvoiceNumbers, DataContext)
        dlgPrint.ShowDialog()
        dlgPrint.Dispose()
    End Sub

    Private Sub btnInsertMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertMembers.Click
        grdCustomers.EndEdit()
        grdCustomers.CurrentCell = Nothing

        ' The dialog receives the Customers list itself, and the count label is re-read after the
        ' modal dialog closes.
        Dim dlgChooseMembers As New fChooseMembers(DataContext)
        dlgChooseMembers.ParentFormCustomers = Customers
        dlgChooseMembers.ShowDialog()
        lblCustomerCount.Text = Conversions.ConvStr(Customers.Count)
        dlgChooseMembers.Dispose()
    End Sub

    ''' <summary>
    ''' After each edited row is validated, the template recalculates, and the row count label is
    ''' refreshed.
    ''' </summary>
    Private Sub grdInvoiceRows_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInvoiceRows.RowValidated
        TemporaryInvoice.Recalculate()
        lblInvoiceRowCount.Text = Conversions.ConvStr(TemporaryInvoice.InvoiceRows.Count)
    End Sub

    Private Sub btnPrintInvoicesToEmail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrintInvoicesToEmail.Click
        ' The e-mail dialog is opened modelessly and is not disposed here.
        Dim dlg As New fInvoicesToEmail(DataContext, "MEMBER")
        dlg.Show()
    End Sub

    ''' <summary>
    ''' The numbers as the number box of a print form takes them: consecutive numbers become a
    ''' range, so 1, 2, 3 and 5 give "1-3,5".
    ''' </summary>
    Public Shared Function CondenseListOfNumbers(ByVal lstNumbers As List(Of Integer)) As String
        Dim lstParts As New List(Of String)
        ' Duplicates are dropped and the numbers are sorted ascending; an empty input leaves the
        ' loop unrun and returns an empty string.
        Dim arrNumbers As Integer() = lstNumbers.Distinct.OrderBy(Function(i) i).ToArray
        Dim iStart As Integer = 0
        For i As Integer = 0 To arrNumbers.Length - 1
            ' A run ends at the last element or where the next number is not one higher. Because
            ' of OrElse, the +1 is never evaluated for the last element, so Integer.MaxValue,
            ' which after sorting can only be last, cannot overflow. Example: 7, 3, 4, 4, 9, 10
            ' become 3, 4, 7, 9, 10, giving "3-4", then "7", then "9-10".
            If i = arrNumbers.Length - 1 OrElse arrNumbers(i + 1) <> arrNumbers(i) + 1 Then
                lstParts.Add(If(i = iStart, CStr(arrNumbers(i)), arrNumbers(iStart) & "-" & arrNumbers(i)))
                iStart = i + 1
            End If
        Next
        ' The parts are joined with commas and no spaces, for example "3-4,7,9-10".
        Return String.Join(",", lstParts)
    End Function
End Class
