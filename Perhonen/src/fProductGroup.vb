' Shows one product group at a time, chosen through a key list of group numbers, and edits its
' child groups and product links. When the key list moves, MyKeyListIndexChanged loads the group
' and binds the form controls. It also wraps each child group in a ChildProductGroup row and loads
' the group's product links into their own list. Products picked in the chooser dialog reach
' ProductAddedHandler through AddedProducts and become new links. Save, undo, new and delete all
' work through one shared DataContext and the bound object, and they keep the key list in step
' with the records.
Option Explicit On

Imports DatabaseLib
Imports Base
Imports CommonLib
Imports BaseLinqLib


Public Class fProductGroup
    Inherits fBaseMainForm

    ''' <summary>
    ''' Set by txtProductGroupNumber_TextChanged while the form is in new mode. btnSave_Click then
    ''' re-keys the current key-list entry to the saved number; both save and undo clear it.
    ''' </summary>
    Private _bChangedProductGroupNumberForNewRecord As Boolean = False

    ''' <summary>
    ''' Grid row for one child group. It either points at an existing ProductGroup entity or holds a
    ''' typed number and name for a row not yet linked. Setting a number links the group with that
    ''' number under ParentProductGroupReference.
    ''' </summary>
    Public Class ChildProductGroup
        Private m_oDataContext As DatabaseDataContext
        Private m_oParentProductGroupReference As ProductGroup
        Private m_iProductGroupNumber As Integer?
        Private m_strProductGroupName As String
        Private m_oChildProductGroupReference As ProductGroup

        Public Property DataContext As DatabaseDataContext
            Get
                Return m_oDataContext
            End Get
            Set(ByVal value As DatabaseDataContext)
                m_oDataContext = value
            End Set
        End Property

        Public Property ParentProductGroupReference As ProductGroup
            Get
                Return m_oParentProductGroupReference
            End Get
            Set(ByVal value As ProductGroup)
                m_oParentProductGroupReference = value
            End Set
        End Property

        ''' <summary>
        ''' The getter prefers the linked entity's number. The setter ignores Nothing, stores the
        ''' value and re-links: typing 12 stores 12 and looks up group 12. If group 12 exists it
        ''' becomes the child. If it doesn't and nothing was linked before, the getter still returns
        ''' the stored 12.
        ''' </summary>
        Public Property ProductGroupNumber As Integer?
            Get
                If ChildProductGroupReference Is Nothing Then
                    Return m_iProductGroupNumber
                Else
                    Return ChildProductGroupReference.ProductGroupNumber
                End If
            End Get
            Set(ByVal value As Integer?)
                If value.HasValue Then
                    m_iProductGroupNumber = value
                    SetChildProductGroup(value.Value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only the local field is written. Once an entity is linked, the getter returns the
        ''' entity's name, so a typed name is no longer shown.
        ''' </summary>
        Public Property ProductGroupName As String
            Get
                If ChildProductGroupReference Is Nothing Then
                    Return m_strProductGroupName
                Else
                    Return ChildProductGroupReference.ProductGroupName
                End If
            End Get
            Set(ByVal value As String)
                m_strProductGroupName = value
            End Set
        End Property

        Public Property ChildProductGroupReference As ProductGroup
            Get
                Return m_oChildProductGroupReference
            End Get
            Set(ByVal value As ProductGroup)
                m_oChildProductGroupReference = value
            End Set
        End Property

        ''' <summary>
        ''' Needs DataContext and ParentProductGroupReference to be set first; CellValidating does
        ''' this for rows created in the grid. The old child is detached from the parent before the
        ''' lookup. If no group has the new number, the reference is left pointing at that detached
        ''' group.
        ''' </summary>
        Public Sub SetChildProductGroup(ByVal iNewProductGroupNumber As Integer)
            If Not ChildProductGroupReference Is Nothing Then
                ChildProductGroupReference.ProductGroup = Nothing
            End If
            Dim oProductGroup As ProductGroup = ProductGroup.GetRecordByProductGroupNumber(DataContext, iNewProductGroupNumber)
            If oProductGroup Is Nothing = False Then
                ChildProductGroupReference = oProductGroup
                oProductGroup.ProductGroup = ParentProductGroupReference
            End If
        End Sub

        ''' <summary>
        ''' Clears only the parent association and keeps the reference, so the row's getters still
        ''' read the entity's number and name.
        ''' </summary>
        Public Sub RemoveChildProductGroup()
            If Not ChildProductGroupReference Is Nothing Then
                ChildProductGroupReference.ProductGroup = Nothing
            End If
        End Sub

        ''' <summary>
        ''' The ByRef arguments are only read, never reassigned.
        ''' </summary>
        Public Shared Function ConvertFromProductGroup(ByRef oDataContext As DatabaseDataContext, ByRef oChildProductGroup As ProductGroup, ByRef oParentProductGroup As ProductGroup) As ChildProductGroup
            Dim oChildProductGroupGrid As New ChildProductGroup
            oChildProductGroupGrid.DataContext = oDataContext
            oChildProductGroupGrid.ParentProductGroupReference = oParentProductGroup
            oChildProductGroupGrid.ChildProductGroupReference = oChildProductGroup
            Return oChildProductGroupGrid
        End Function

    End Class

    ''' <summary>
    ''' Rebuilt on each key-list move from the loaded group's children.
    ''' </summary>
    Private m_lstChildProductGroups As New SortableBindingList(Of ChildProductGroup)
    ''' <summary>
    ''' Set to Nothing when navigation starts and filled only when a group is found.
    ''' </summary>
    Private m_lstProductProductGroups As SortableBindingList(Of ProductProductGroup)
    ''' <summary>
    ''' Replaced on every navigation, so handlers on the previous list are no longer reached; the
    ''' AddedRange handler is attached only when a group was found.
    ''' </summary>
    Private m_lstAddedProducts As New SortableBindingList(Of Product)

    Public Property ChildProductGroups As SortableBindingList(Of ChildProductGroup)
        Get
            Return m_lstChildProductGroups
        End Get
        Set(ByVal value As SortableBindingList(Of ChildProductGroup))
            m_lstChildProductGroups = value
        End Set
    End Property


    Public Property ProductProductGroups As SortableBindingList(Of ProductProductGroup)
        Get
            Return m_lstProductProductGroups
        End Get
        Set(ByVal value As SortableBindingList(Of ProductProductGroup))
            m_lstProductProductGroups = value
        End Set
    End Property

    Public Property AddedProducts As SortableBindingList(Of Product)
        Get
            Return m_lstAddedProducts
        End Get
        Set(ByVal value As SortableBindingList(Of Product))
            m_lstAddedProducts = value
        End Set
    End Property

    ''' <summary>
    ''' The key value goes through ConvInt with 0 as its fallback. When no group matches, the parent
    ''' button stays hidden and the link list stays Nothing, but the grids' DataSource assignments
    ''' below are skipped.
    ''' </summary>
    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged
        Dim oProductGroup As ProductGroup = ProductGroup.GetRecordByProductGroupNumber(DataContext, ConvInt(Keylist.CurrentValue, 0))
        BindData(oProductGroup)
        btnParentGroup.Visible = False
        ProductProductGroups = Nothing
        AddedProducts = New SortableBindingList(Of Product)
        If Not oProductGroup Is Nothing Then
            Dim oChildProductGroups As List(Of ProductGroup) = ProductGroup.GetChildProductGroups(DataContext, oProductGroup.ProductGroupNumber, True).ToList
            Dim lstChildProductGroups As New SortableBindingList(Of ChildProductGroup)
            For Each oChildProductGroup As ProductGroup In oChildProductGroups
                lstChildProductGroups.Add(ChildProductGroup.ConvertFromProductGroup(DataContext, oChildProductGroup, oProductGroup))
            Next
            ChildProductGroups = lstChildProductGroups
            grdProductGroupChildGroups.DataSource = ChildProductGroups

            If oProductGroup.ParentProductGroupNumber.HasValue Then
                btnParentGroup.Visible = True
            Else
                btnParentGroup.Visible = False

            End If
            ' The links live in a list separate from the entity's ProductProductGroups collection.
            ' New entries reach the entity in ProductAddedHandler or in btnSave_Click.
            Me.ProductProductGroups = New SortableBindingList(Of ProductProductGroup)( _
                                        ProductProductGroup.GetAllRecordsByProductGroupNumber( _
                                                               DataContext, oProductGroup.ProductGroupNumber _
                                                        ).ToList)
            grdProductGroupProducts.DataSource = ProductProductGroups

            AddHandler AddedProducts.AddedRange, AddressOf Me.ProductAddedHandler

        End If
    End Sub

    Public Overrides Sub BindData(Optional ByVal oDataBaseObject As Object = Nothing)
        DatabindControls(Controls, DataContext, oDataBaseObject)

    End Sub


    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' LINQ to SQL accepts LoadOptions only before the context runs its first query, so they are
    ''' set here before the key list is loaded. Each ProductProductGroup then brings its Product
    ''' with it.
    ''' </summary>
    Private Sub fProductGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DataContext = DatabaseDataContext.GetDatacontext("")
        Dim oLoadOptions As New System.Data.Linq.DataLoadOptions
        oLoadOptions.LoadWith(Of ProductProductGroup)(Function(p As ProductProductGroup) p.Product)
        DataContext.LoadOptions = oLoadOptions

        ControlLib.DatagridViewController.SetChildProductGroupColumns(grdProductGroupChildGroups)
        ControlLib.DatagridViewController.SetProductGroupProductsDatagridView(grdProductGroupProducts)

        RefreshKeyList()


        btnList.Visible = False
        btnSearch.Visible = False
        btnNewCopy.Visible = False

    End Sub

    ''' <summary>
    ''' Builds a cKeyList over every group number and copies its keys, query and current index into
    ''' the form's key list.
    ''' </summary>
    Private Sub RefreshKeyList()
        Dim oProductGroupNumbersList As New cKeyList(Of Integer)(ProductGroup.GetAllProductGroupNumbers(DataContext))
        Keylist.PrimaryKeys = oProductGroupNumbersList.PrimaryKeys
        Keylist.Query = From ProductGroupNumber As Object In oProductGroupNumbersList.Query

        Keylist.CurrentIndex = oProductGroupNumbersList.CurrentIndex

    End Sub

    ''' <summary>
    ''' Editing starts only when StartEditing(False) succeeds on the bound group; the number box
    ''' becomes writable and the record is re-read before the base class switches mode.
    ''' </summary>
    Protected Overrides Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TypeOf DataBoundObject Is ProductGroup Then
            If DirectCast(DataBoundObject, ProductGroup).StartEditing(False) Then
                txtProductGroupNumber.ReadOnly = False
                RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Menus and the parent-group button work the opposite way to the input controls: they are
    ''' disabled while editing is enabled.
    ''' </summary>
    Protected Overrides Sub EnableControls(ByVal oControl As Control, ByVal bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)
        mnuProgram.Enabled = Not bEnabled
        mnuFunctions.Enabled = Not bEnabled
        btnParentGroup.Enabled = Not bEnabled
    End Sub

    Public Sub RefreshDataboundObject()
        If Not (DataBoundObject Is Nothing) Then
            Dim oProductGroup As ProductGroup = DirectCast(DataBoundObject, ProductGroup)
            ' RefreshMode.KeepChanges reloads the database values but keeps any property already
            ' changed in this context.
            DataContext.Refresh(System.Data.Linq.RefreshMode.KeepChanges, oProductGroup)
            BindData(oProductGroup)
        End If
    End Sub

    ''' <summary>
    ''' The number is read before the delete, because the key-list entry is removed by that value
    ''' afterwards.
    ''' </summary>
    Public Overrides Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DeleteConfirmation() Then
            If Not (DataBoundObject Is Nothing) Then
                If TypeOf DataBoundObject Is ProductGroup Then
                    Dim oProductGroup As ProductGroup = DirectCast(DataBoundObject, ProductGroup)
                    Dim iProductGroupNumber As Integer = oProductGroup.ProductGroupNumber
                    cBaseLinq.Delete(DataContext, oProductGroup)
                    DataBoundObject = Nothing
                    Keylist.RemoveValue(iProductGroupNumber)
                    MyBase.btnDelete_Click(sender, e)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' The new record is created before the base handler changes mode. Its number is then put into
    ''' the key list and scrolled to, so the key list points at the unsaved group.
    ''' </summary>
    Protected Overrides Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oProductGroup As ProductGroup = ProductGroup.CreateNewProductGroup(DataContext, Nothing)
        MyBase.btnNew_Click(sender, e)
        Keylist.InsertValue(oProductGroup.ProductGroupNumber, -1)
        Keylist.ScrollToValue(oProductGroup.ProductGroupNumber)
        txtProductGroupNumber.ReadOnly = False
        BindData(oProductGroup)
    End Sub

    Protected Overrides Sub btnNewCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The base save runs first. Links still in the new state are then attached to the bound
    ''' group's collection so that SubmitChanges inserts them along with the group.
    ''' </summary>
    Protected Overrides Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.btnSave_Click(sender, e)

        If TypeOf DataBoundObject Is ProductGroup Then
            For Each oProductProductGroup As ProductProductGroup In ProductProductGroups
                If oProductProductGroup.Entitystate = cBaseLinq.eEntityState.eStateNew Then
                    DirectCast(DataBoundObject, ProductGroup).ProductProductGroups.Add(oProductProductGroup)
                End If
            Next

            Dim oProductGroup As ProductGroup = DirectCast(DataBoundObject, ProductGroup)
            DataContext.SubmitChanges()
            ' A new record whose number was typed over still sits in the key list under its first
            ' number. The current entry is replaced with the saved number and the list scrolls
            ' back to it.
            If _bChangedProductGroupNumberForNewRecord Then
                Keylist.RemoveIndex(Keylist.CurrentIndex)
                Keylist.InsertValue(oProductGroup.ProductGroupNumber, -1)
                Keylist.ScrollToValue(oProductGroup.ProductGroupNumber)

            End If
            _bChangedProductGroupNumberForNewRecord = False
        End If
    End Sub

    ''' <summary>
    ''' A pending ProductGroup insert means btnNew_Click added a key-list entry; the last entry is
    ''' removed before the base undo runs.
    ''' </summary>
    Protected Overrides Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cBaseLinq.ChangeSetContainsInsert(Of ProductGroup)(DataContext) Then
            Keylist.RemoveIndex(Keylist.GetLastIndex)
        End If
        MyBase.btnUndo_Click(sender, e)
        If TypeOf DataBoundObject Is ProductGroup Then
            ' SubmitChanges runs again after the base undo whenever a group is bound.
            DataContext.SubmitChanges()

        End If
        _bChangedProductGroupNumberForNewRecord = False
    End Sub

    ''' <summary>
    ''' The input is compared as text with the current number; empty or unchanged input does
    ''' nothing. Text that ConvInt cannot read becomes 0 and is looked up like any other number. A
    ''' number already in use only shows a message. A free number rebuilds the key list and scrolls
    ''' it to that number.
    ''' </summary>
    Private Sub mnuChangeProductGroupNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim bChange As Boolean = False
        Dim iNewProductGroupNumber As Integer = -1
        If Not (DataBoundObject Is Nothing) Then
            If TypeOf DataBoundObject Is ProductGroup Then
                Dim oProductGroup As ProductGroup = DirectCast(DataBoundObject, ProductGroup)
                Dim strNewProductGroupNumber As String = InputBox("Syötä uusi tuoteryhmän numero tuoteryhmälle " & oProductGroup.ProductGroupNumber & " (" & oProductGroup.ProductGroupNumber & ")", "Tuoteryhmän numeron vaihtaminen", ConvStr(oProductGroup.ProductGroupNumber, ""))
                If strNewProductGroupNumber <> "" And strNewProductGroupNumber <> ConvStr(oProductGroup.ProductGroupNumber, "") Then
                    iNewProductGroupNumber = ConvInt(strNewProductGroupNumber, 0)


                    Dim oTempProductGroup As ProductGroup = ProductGroup.GetRecordByProductGroupNumber(DataContext, iNewProductGroupNumber)


                    If oTempProductGroup Is Nothing Then

                        bChange = True

                    Else
                        MsgBox("Tuoteryhmän numero " & ConvStr(iNewProductGroupNumber, "") & " on jo käytössä")
                    End If
                End If

            End If
        End If

        If bChange Then
            RefreshKeyList()
            Keylist.ScrollToValue(iNewProductGroupNumber)
        End If
    End Sub
    ''' <summary>
    ''' Any text change counts, including one made by data binding, as long as the form is in new
    ''' mode.
    ''' </summary>
    Private Sub txtProductGroupNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProductGroupNumber.TextChanged
        If Me.FormMode = enmFormMode.iFormModeNew Then
            _bChangedProductGroupNumberForNewRecord = True

        End If
    End Sub

    Protected Overrides Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Overrides Sub btnList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Jumping to a child works only in select mode, so an edit in progress is not left behind.
    ''' </summary>
    Private Sub grdProductGroupChildGroups_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdProductGroupChildGroups.CellDoubleClick
        If FormMode = enmFormMode.iFormModeSelect Then
            If Not (grdProductGroupChildGroups.Rows(e.RowIndex).DataBoundItem Is Nothing) Then
                Dim oProductGroup As ChildProductGroup = DirectCast(grdProductGroupChildGroups.Rows(e.RowIndex).DataBoundItem, ChildProductGroup)
                Keylist.ScrollToValue(oProductGroup.ProductGroupNumber)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the grid read the row getters again, so linking a number also shows the linked group's
    ''' name.
    ''' </summary>
    Private Sub grdProductGroupChildGroups_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdProductGroupChildGroups.CellEndEdit
        ChildProductGroups.ResetBindings()
    End Sub

    ''' <summary>
    ''' Validation runs before the edited value is committed. This lets the row's context and parent
    ''' be set before the ProductGroupNumber setter calls SetChildProductGroup.
    ''' </summary>
    Private Sub grdProductGroupChildGroups_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles grdProductGroupChildGroups.CellValidating
        If Not (grdProductGroupChildGroups.Rows(e.RowIndex).DataBoundItem Is Nothing) Then
            Dim oChildProductGroup As ChildProductGroup = DirectCast(grdProductGroupChildGroups.Rows(e.RowIndex).DataBoundItem, ChildProductGroup)
            oChildProductGroup.DataContext = DataContext
            oChildProductGroup.ParentProductGroupReference = DirectCast(DataBoundObject, ProductGroup)
        End If
    End Sub

    ''' <summary>
    ''' Only detaches the child from this group. The grid still removes the row, and the database
    ''' changes at the next SubmitChanges.
    ''' </summary>
    Private Sub grdProductGroupChildGroups_UserDeletingRow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdProductGroupChildGroups.UserDeletingRow
        If Not (e.Row.DataBoundItem Is Nothing) Then
            Dim oChildProductGroupToDelete As ChildProductGroup = DirectCast(e.Row.DataBoundItem, ChildProductGroup)
            oChildProductGroupToDelete.RemoveChildProductGroup()
        End If

    End Sub

    ''' <summary>
    ''' Follows the parent link only in select mode and only when the bound group has a parent
    ''' number.
    ''' </summary>
    Private Sub btnParentGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParentGroup.Click
        If Me.FormMode = enmFormMode.iFormModeSelect Then
            If Not (Me.DataBoundObject Is Nothing) Then
                Dim oProductGroup As ProductGroup = DirectCast(DataBoundObject, ProductGroup)
                If oProductGroup.ParentProductGroupNumber.HasValue Then
                    Keylist.ScrollToValue(oProductGroup.ParentProductGroupNumber)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dialog fills AddedProducts; each batch it adds raises AddedRange, which
    ''' ProductAddedHandler turns into links.
    ''' </summary>
    Private Sub btnAddProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddProducts.Click
        Dim fp As New fChooseProduct(AddedProducts, DataContext)
        fp.ShowDialog()


    End Sub

    ''' <summary>
    ''' Takes either a whole list of products from a range add or one new link. Products whose code
    ''' already has a link are skipped. If links exist for codes A and B and the chooser adds B and
    ''' C, only C gets a link. The check sees links added earlier in the same loop, so a code
    ''' repeated within one batch is linked once.
    ''' </summary>
    Private Sub ProductAddedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs)
        If TypeOf e.NewObject Is List(Of Product) Then
            If Not (DataBoundObject Is Nothing) Then
                ' Mono's grid moves onto its new row when its list grows while it takes new rows,
                ' and throws; it takes none while the links are added.
                Dim bAllowUserToAddRows As Boolean = grdProductGroupProducts.AllowUserToAddRows
                grdProductGroupProducts.AllowUserToAddRows = False

                For Each oProduct As Product In DirectCast(e.NewObject, List(Of Product))
                    Dim oProductProductGroup As New ProductProductGroup
                    oProductProductGroup.ProductCode = oProduct.ProductCode
                    oProductProductGroup.CachedProductName = oProduct.ProductName
                    If (From p In ProductProductGroups).Where(Function(p) p.ProductCode = oProductProductGroup.ProductCode).Count = 0 Then

                        ' The link stays in the new state until btnSave_Click adds it to the
                        ' group's collection and submits it.
                        oProductProductGroup.ProductGroup = DirectCast(DataBoundObject, ProductGroup)
                        ProductProductGroups.Add(oProductProductGroup)
                    End If

                Next
                grdProductGroupProducts.AllowUserToAddRows = bAllowUserToAddRows
            End If
        ElseIf TypeOf e.NewObject Is ProductProductGroup Then
            If Not (DataBoundObject Is Nothing) Then


                ' A single link is attached straight to the bound group's collection, so no
                ' save-time step is needed for it.
                DirectCast(DataBoundObject, ProductGroup).ProductProductGroups.Add(DirectCast(e.NewObject, ProductProductGroup))
            End If

        End If

    End Sub

    ''' <summary>
    ''' The grid's own deletion is always cancelled. On Yes, the link is removed from both the
    ''' entity's collection and the bound list, and removing it from the bound list takes the row
    ''' out of the grid.
    ''' </summary>
    Private Sub grdProductGroupProducts_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdProductGroupProducts.UserDeletingRow
        If MsgBox("Poistetaanko tuote tuoteryhmästä?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If Not (e.Row.DataBoundItem Is Nothing) Then
                Dim oProductProductGroup As ProductProductGroup = DirectCast(e.Row.DataBoundItem, ProductProductGroup)
                DirectCast(DataBoundObject, ProductGroup).ProductProductGroups.Remove(oProductProductGroup)
                ProductProductGroups.Remove(oProductProductGroup)

            End If
            e.Cancel = True


        Else
            e.Cancel = True
        End If


    End Sub
End Class
