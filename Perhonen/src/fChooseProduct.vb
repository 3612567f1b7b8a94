' A modal product picker that lists products in a grid and hands the chosen ones to whatever
' TargetObject it was given. The list comes either from a search through a LINQ to SQL DataContext
' or from a list the caller supplies. BindProducts fills the grid, on load for a supplied list and
' on each search otherwise. A double-click or Enter collects the selected rows and passes them to
' SelectProduct, which branches on the runtime type of TargetObject. DataContext, and TargetObject
' for anything to happen on selection, must be set by a constructor or SetObjectReference before
' searching or choosing.
Imports System.Data.Linq
Imports DatabaseLib
Imports CommonLib
Imports System.ComponentModel
Imports Base
Imports ControlLib

Public Class fChooseProduct
    Implements ControlLib.iSelectionForm

    Private m_oTargetObject As Object
    Public Property TargetObject() As Object Implements ControlLib.iSelectionForm.TargetObject
        Get
            Return m_oTargetObject
        End Get
        Set(value As Object)
            m_oTargetObject = value
        End Set
    End Property
    ''' <summary>
    ''' The getter throws instead of returning Nothing, so a search or a row refresh fails at once
    ''' if no context was supplied by a constructor or SetObjectReference.
    ''' </summary>
    Private m_oDataContext As DataContext
    Public Property DataContext() As DataContext
        Get
            If m_oDataContext Is Nothing Then
                Throw New Exception("No datacontext set")
            Else
                Return m_oDataContext
            End If
        End Get
        Set(value As DataContext)
            m_oDataContext = value
        End Set
    End Property
    Private m_oMainForm As Base.fBaseForm
    Public Property MainForm() As Base.fBaseForm
        Get
            Return m_oMainForm
        End Get
        Set(value As Base.fBaseForm)
            m_oMainForm = value
        End Set
    End Property
    ''' <summary>
    ''' When set, the grid shows this fixed list instead of search results, and RowEnter skips the
    ''' database refresh for its rows.
    ''' </summary>
    Private m_oCustomDataSource As SortableBindingList(Of Product) = Nothing
    Public Property CustomDataSource As SortableBindingList(Of Product)
        Get
            Return m_oCustomDataSource
        End Get
        Set(value As SortableBindingList(Of Product))
            m_oCustomDataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Set by SelectObjectByText so that the Shown handler moves focus into the grid once the
    ''' dialog is visible, because focusing a control on a form that is not yet shown has no effect.
    ''' </summary>
    Private m_bForceFocusOnGrid As Boolean = False
    Public Property ForceFocusOnGrid As Boolean
        Get
            Return m_bForceFocusOnGrid
        End Get
        Set(value As Boolean)
            m_bForceFocusOnGrid = value
        End Set
    End Property

    Public Sub New(ByRef oTargetObject As Object, ByRef oDataContext As DataContext)

        Me.TargetObject = oTargetObject
        Me.DataContext = oDataContext

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Sub New(ByRef oTargetObject As Object, ByRef oDataContext As DataContext, ByRef oMainForm As fBaseForm)

        Me.TargetObject = oTargetObject
        Me.DataContext = oDataContext
        Me.MainForm = oMainForm

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' This constructor leaves TargetObject as Nothing, so SelectProduct does nothing until
    ''' SetObjectReference supplies a target. The title is assigned after InitializeComponent so the
    ''' designer's Text does not overwrite it.
    ''' </summary>
    Public Sub New(ByRef oCustomDataSource As List(Of Product), strTitle As String, ByRef oDataContext As DataContext)

        Me.CustomDataSource = New SortableBindingList(Of Product)(oCustomDataSource)
        Me.DataContext = oDataContext

        ' This call is required by the designer.
        InitializeComponent()

        Me.Text = strTitle

    End Sub

    Private Sub fChoose_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Columns are configured before any data is bound. Without a supplied list the grid stays
    ''' empty until the user runs a search.
    ''' </summary>
    Private Sub fChoose_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ControlLib.DatagridViewController.SetProductsDataGridView(Me.dgvProducts)

        If Not Me.CustomDataSource Is Nothing Then
            Me.BindProducts()
        End If
        Me.FocusToGrid()
    End Sub

    Public Sub Choose(strTarget As String, Optional strSelectionSuggestion As String = "") Implements ControlLib.iSelectionForm.Choose
        Select Case UCase(strTarget)
            Case "PRODUCT"
        End Select

        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' The search query is materialised with ToList and wrapped in a SortableBindingList. The wait
    ''' cursor is reset at the end, and FocusToGrid also resets it if focusing fails.
    ''' </summary>
    Public Sub BindProducts()
        Me.Cursor = Cursors.WaitCursor
        If Me.CustomDataSource Is Nothing Then
            Me.dgvProducts.DataSource = New SortableBindingList(Of Product)( _
            Product.GetProductsQueryBySearchTerm(Me.DataContext, Conversions.ConvStr(Me.txtProductSearchTerm.Text)).ToList)
        Else
            Me.dgvProducts.DataSource = Me.CustomDataSource
        End If
        Me.FocusToGrid()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Puts the first cell of the first row into edit mode so the grid takes keystrokes straight
    ''' away. BeginEdit(False) leaves the cell text unselected. An empty grid is skipped, and any
    ''' error is swallowed apart from resetting the cursor.
    ''' </summary>
    Private Sub FocusToGrid()
        Try
            If Me.dgvProducts.Rows.Count > 0 Then
                Me.dgvProducts.Focus()
                Me.dgvProducts.CurrentCell = Me.dgvProducts.Rows(0).Cells(0)
                Me.dgvProducts.BeginEdit(False)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected row's bound item is type-checked before every selected row is cast
    ''' to Product and collected.
    ''' </summary>
    Private Sub SelectProductFromGrid()
        If (Me.dgvProducts.SelectedRows.Count > 0) AndAlso (TypeOf Me.dgvProducts.SelectedRows(0).DataBoundItem Is Product) Then
            Dim lstProducts As New List(Of Product)
            Dim oProduct As Product
            For Each oActiveRow As DataGridViewRow In Me.dgvProducts.SelectedRows
                oProduct = DirectCast(oActiveRow.DataBoundItem, Product)
                lstProducts.Add(oProduct)
            Next
            Me.SelectProduct(lstProducts)
        End If
    End Sub

    ''' <summary>
    ''' Document targets (Invoice, ContractInvoice, SalesOrder) take several products in one call,
    ''' or a single product through the amount dialog. Row targets replace their product,
    ''' recalculate the parent document and close this form on success. A product list target only
    ''' gains products it lacks.
    ''' </summary>
    Public Sub SelectProduct(lstProducts As List(Of Product))

        If Not (Me.TargetObject Is Nothing) Then

            If (TypeOf Me.TargetObject Is Invoice) Then
                ' For example, three selected rows go to AddProducts with no prompt, while one
                ' selected row opens the amount dialog; an empty list adds nothing.
                If lstProducts.Count > 1 Then

                    DirectCast(Me.TargetObject, Invoice).AddProducts(lstProducts, Nothing)
                ElseIf lstProducts.Count > 0 Then
                    ' The dialog opens with amount 1 and the product's price, using 0 when the
                    ' price is Nothing. The product is added only if the dialog returns OK with an
                    ' amount above zero.
                    Dim oFAddProduct As New fAddProduct(1, lstProducts(0).ProductPrice.GetValueOrDefault(), lstProducts(0).ProductCode, lstProducts(0).ProductName)

                    oFAddProduct.ShowDialog()

                    If oFAddProduct.DialogResult = Windows.Forms.DialogResult.OK Then
                        If oFAddProduct.Amount > 0 Then
                            DirectCast(Me.TargetObject, Invoice).AddProduct(lstProducts(0), oFAddProduct.Amount, oFAddProduct.Price, oFAddProduct.DiscountPercentage, Nothing)
                        End If
                    End If
                    oFAddProduct.Dispose()
                End If
                ' Only the Invoice and ContractInvoice branches refresh the parent form; the
                ' SalesOrder branch does not.
                Me.UpdateParentForm()
            ElseIf (TypeOf Me.TargetObject Is ContractInvoice) Then
                If lstProducts.Count > 1 Then

                    DirectCast(Me.TargetObject, ContractInvoice).AddProducts(lstProducts, Nothing)
                ElseIf lstProducts.Count > 0 Then
                    Dim oFAddProduct As New fAddProduct(1, lstProducts(0).ProductPrice.GetValueOrDefault(), lstProducts(0).ProductCode, lstProducts(0).ProductName)

                    oFAddProduct.ShowDialog()

                    If oFAddProduct.DialogResult = Windows.Forms.DialogResult.OK Then
                        If oFAddProduct.Amount > 0 Then
                            DirectCast(Me.TargetObject, ContractInvoice).AddProduct(lstProducts(0), oFAddProduct.Amount, oFAddProduct.Price, oFAddProduct.DiscountPercentage, Nothing)
                        End If
                    End If
                    oFAddProduct.Dispose()
                End If
                Me.UpdateParentForm()
            ElseIf (TypeOf Me.TargetObject Is SalesOrder) Then
                If lstProducts.Count > 1 Then

                    DirectCast(Me.TargetObject, SalesOrder).AddProducts(lstProducts)
                ElseIf lstProducts.Count > 0 Then
                    Dim oFAddProduct As New fAddProduct(1, lstProducts(0).ProductPrice.GetValueOrDefault(), lstProducts(0).ProductCode, lstProducts(0).ProductName)

                    oFAddProduct.ShowDialog()

                    If oFAddProduct.DialogResult = Windows.Forms.DialogResult.OK Then
                        If oFAddProduct.Amount > 0 Then
                            DirectCast(Me.TargetObject, SalesOrder).AddProduct(lstProducts(0), oFAddProduct.Amount, oFAddProduct.Price, oFAddProduct.DiscountPercentage, Nothing)
                        End If
                    End If
                    oFAddProduct.Dispose()
                End If
            ElseIf (TypeOf Me.TargetObject Is InvoiceRow) Then

                ' Row targets use only the first selected product, however many rows are selected.
                Dim oFAddProduct As New fAddProduct(1, lstProducts(0).ProductPrice.GetValueOrDefault(), lstProducts(0).ProductCode, lstProducts(0).ProductName)

                oFAddProduct.ShowDialog()

                If oFAddProduct.DialogResult = Windows.Forms.DialogResult.OK Then
                    If oFAddProduct.Amount > 0 Then
                        Dim oInvoiceRow As InvoiceRow = DirectCast(Me.TargetObject, InvoiceRow)
                        oInvoiceRow.SetProduct(lstProducts(0), oFAddProduct.Amount, oFAddProduct.Price, oFAddProduct.DiscountPercentage, Nothing)
                        oInvoiceRow.Invoice.Recalculate(False)
                        ' Setting DialogResult on a modal form closes it and reports OK to the
                        ' caller. A cancelled dialog or a zero amount leaves this form open.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                End If
                oFAddProduct.Dispose()
            ElseIf (TypeOf Me.TargetObject Is ContractInvoiceRow) Then

                Dim oFAddProduct As New fAddProduct(1, lstProducts(0).ProductPrice.GetValueOrDefault(), lstProducts(0).ProductCode, lstProducts(0).ProductName)

                oFAddProduct.ShowDialog()

                If oFAddProduct.DialogResult = Windows.Forms.DialogResult.OK Then
                    If oFAddProduct.Amount > 0 Then
                        Dim oContractInvoiceRow As ContractInvoiceRow = DirectCast(Me.TargetObject, ContractInvoiceRow)
                        oContractInvoiceRow.SetProduct(lstProducts(0), oFAddProduct.Amount, oFAddProduct.Price, oFAddProduct.DiscountPercentage, Nothing)
                        oContractInvoiceRow.ContractInvoice.Recalculate(False)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                End If
                oFAddProduct.Dispose()
            ElseIf (TypeOf Me.TargetObject Is SalesOrderRow) Then

                Dim oFAddProduct As New fAddProduct(1, lstProducts(0).ProductPrice.GetValueOrDefault(), lstProducts(0).ProductCode, lstProducts(0).ProductName)

                oFAddProduct.ShowDialog()

                If oFAddProduct.DialogResult = Windows.Forms.DialogResult.OK Then
                    If oFAddProduct.Amount > 0 Then
                        Dim oSalesOrderRow As SalesOrderRow = DirectCast(Me.TargetObject, SalesOrderRow)
                        oSalesOrderRow.SetProduct(lstProducts(0), oFAddProduct.Amount, oFAddProduct.Price, oFAddProduct.DiscountPercentage, Nothing)
                        oSalesOrderRow.SalesOrder.Recalculate(False)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                End If
                oFAddProduct.Dispose()
            ElseIf (TypeOf Me.TargetObject Is SortableBindingList(Of Product)) Then


                ' For example, if the target holds A and B and the selection is B and C, only C is
                ' appended; Contains decides which products count as equal.
                Dim lstFilteredProducts As List(Of Product) = (From p In lstProducts Where Not CType(Me.TargetObject, SortableBindingList(Of Product)).Contains(p)).ToList

                If lstFilteredProducts.Count > 0 Then
                    CType(Me.TargetObject, SortableBindingList(Of Product)).AddRange(lstFilteredProducts)
                End If

            Else
                Dim orig As Object = Me.TargetObject
                Dim oType As Type = Me.TargetObject.GetType

            End If
        End If
    End Sub

    Private Sub dgvProducts_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProducts.CellDoubleClick
        Me.SelectProductFromGrid()
    End Sub

    ''' <summary>
    ''' Enter is marked handled so the grid does not apply its own Enter behaviour on top of the
    ''' selection.
    ''' </summary>
    Private Sub dgvProducts_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvProducts.KeyDown
        If e.KeyCode = Keys.Enter Then
            If (Me.dgvProducts.SelectedRows.Count > 0) AndAlso (TypeOf Me.dgvProducts.SelectedRows(0).DataBoundItem Is Product) Then
                Dim aktuaalinen_rivi As Integer
                aktuaalinen_rivi = Me.dgvProducts.CurrentRow.Index
                ' Moves the current cell back to the first column of the row the user is on before
                ' the selected rows are read.
                Me.dgvProducts.CurrentCell = Me.dgvProducts.Rows(aktuaalinen_rivi).Cells(0)
            End If
            Me.SelectProductFromGrid()
            e.Handled = True
        ElseIf (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If
    End Sub

    Private Sub btnSearchProducts_Click(sender As Object, e As EventArgs) Handles btnSearchProducts.Click
        Me.BindProducts()
    End Sub

    ''' <summary>
    ''' DataSource is cleared before a fresh binding list is assigned, so the parent grid rebinds
    ''' and shows rows added by SelectProduct. Both parent form types expect TargetObject to be an
    ''' Invoice.
    ''' </summary>
    Public Sub UpdateParentForm() Implements ControlLib.iSelectionForm.UpdateParentForm
        If Not (Me.MainForm Is Nothing) Then
            If (TypeOf Me.MainForm Is fMassInvoicing) Then
                With DirectCast(Me.MainForm, fMassInvoicing)
                    .grdInvoiceRows.DataSource = Nothing
                    .grdInvoiceRows.DataSource = DirectCast(Me.TargetObject, DatabaseLib.Invoice).InvoiceRows.GetNewBindingList
                    .lblInvoiceRowCount.Text = Conversions.ConvStr(DirectCast(Me.TargetObject, DatabaseLib.Invoice).InvoiceRows.Count)
                End With

            ElseIf (TypeOf Me.MainForm Is fMemberInvoicing) Then
                With DirectCast(Me.MainForm, fMemberInvoicing)
                    .grdInvoiceRows.DataSource = Nothing
                    .grdInvoiceRows.DataSource = DirectCast(Me.TargetObject, DatabaseLib.Invoice).InvoiceRows.GetNewBindingList
                    .lblInvoiceRowCount.Text = Conversions.ConvStr(DirectCast(Me.TargetObject, DatabaseLib.Invoice).InvoiceRows.Count)
                End With

            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only for search results: it reloads the entered product from the database with
    ''' OverwriteCurrentValues so the grid shows current values. A failed refresh is ignored and the
    ''' cached values stay.
    ''' </summary>
    Private Sub dgvProducts_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProducts.RowEnter
        Try
            If (Me.CustomDataSource Is Nothing) Then
                Dim oActiveRow As DataGridViewRow = Me.dgvProducts.Rows(e.RowIndex)

                If Not (oActiveRow Is Nothing) Then
                    If Not (oActiveRow.DataBoundItem Is Nothing) Then

                        Dim oProduct As Product = DirectCast(oActiveRow.DataBoundItem, Product)
                        Try
                            Me.DataContext.Refresh(RefreshMode.OverwriteCurrentValues, oProduct)
                        Catch exr As Exception

                        End Try

                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The Down arrow moves from the search box into the results grid.
    ''' </summary>
    Private Sub txtProductSearchTerm_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtProductSearchTerm.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.dgvProducts.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter runs the same search as the button, and Escape closes the picker from the search box.
    ''' </summary>
    Private Sub txtProductSearchTerm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProductSearchTerm.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                btnSearchProducts_Click(Me, Nothing)
                e.Handled = True

            Case ChrW(Keys.Escape)
                Me.Close()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Sets the target and context after construction, for example when the form was built with the
    ''' list constructor.
    ''' </summary>
    Public Sub SetObjectReference(ByRef oDataContext As System.Data.Linq.DataContext, ByRef oObject As Object) Implements ControlLib.iSelectionForm.SetObjectReference
        Me.TargetObject = oObject
        Me.DataContext = oDataContext
    End Sub

    ''' <summary>
    ''' Runs a search for the entered text. For example, three matching rows focus the grid and
    ''' return False so the user can pick. Exactly one match is passed straight to SelectProduct and
    ''' returns True. No match returns False.
    ''' </summary>
    Public Function SelectObjectByText(strEnteredText As String) As Boolean Implements ControlLib.iSelectionForm.SelectObjectByText
        Me.txtProductSearchTerm.Text = strEnteredText
        Me.ForceFocusOnGrid = True
        Me.BindProducts()

        If Me.dgvProducts.RowCount > 1 Then
            Me.FocusToGrid()
            Return False
        ElseIf Me.dgvProducts.RowCount = 1 Then
            Dim lstProducts As New List(Of Product)
            lstProducts.Add(DirectCast(Me.dgvProducts.Rows(0).DataBoundItem, Product))
            Me.SelectProduct(lstProducts)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Applies the focus request that SelectObjectByText made before the dialog was shown.
    ''' </summary>
    Private Sub fChooseProduct_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If Me.ForceFocusOnGrid Then
            Me.FocusToGrid()
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the net price column to match the checkbox.
    ''' </summary>
    Private Sub chkShowProductNetPrice_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowProductNetPrice.CheckedChanged
        Me.dgvProducts.Columns("ProductNetPrice").Visible = Me.chkShowProductNetPrice.Checked
    End Sub
End Class
