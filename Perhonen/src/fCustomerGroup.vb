' Shows and edits customer group records one at a time, using a key list of group IDs to pick
' which record is bound to the form's controls. Moving in the key list fetches that record and
' binds it. The New, Delete, Edit, Save and Undo buttons act on the bound record, call the base
' form's handler and then update the key list or submit changes. All fetches, inserts, deletes and
' submits go through the form's own DataContext, which is set in the constructor and replaced when
' a record is refreshed.
Imports Base
Imports BaseLinqLib
Imports ControlLib
Imports DatabaseLib


Public Class fCustomerGroup
    Inherits fBaseMainForm

    Private Sub MyKeyListIndexChanged() Handles Me.KeyListIndexChanged

        ' The key list's current value is used as a customer group ID, and the record is fetched
        ' again from the form's DataContext on each move.
        Dim oCustomerGroup = CUSTOMERGROUP.GetRecordByCustomerGroupID(DataContext, Keylist.CurrentValue)

        BindData(oCustomerGroup)

    End Sub

    Public Overrides Sub BindData(Optional oDatabaseObject As Object = Nothing)

        ' kannassa tallennettu data kontrolleille
        DatabindControls(Controls, DataContext, oDatabaseObject)

        If DataboundObject IsNot Nothing Then
            Dim oCustomerGroup = DirectCast(DataboundObject, CUSTOMERGROUP)
        End If

    End Sub

    Private Sub mnuClose_Click(sender As Object, e As EventArgs)

        Me.Close()

    End Sub

    Public Sub New(oDataContext As DatabaseDataContext)
        InitializeComponent()

        ' The form works on a context recreated from the one passed in, not on the caller's
        ' context itself.
        Me.DataContext = oDataContext.RecreateDatacontext(False)

    End Sub

    Private Sub fCustomerGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        RefreshKeyList()

        Me.btnSearch.Visible = False
        Me.btnList.Visible = False
        Me.btnNewCopy.Visible = False

    End Sub

    Private Sub RefreshKeyList()

        ' The IDs are wrapped in cKeyList to get the primary keys, query and starting index, and
        ' the query is projected to Object to fit Keylist.Query.
        Dim oKeyList = New cKeyList(Of Int32)(CUSTOMERGROUP.GetAllCustomerGroupIDs(DataContext, False))
        Keylist.PrimaryKeys = oKeyList.PrimaryKeys
        Keylist.Query = From o In oKeyList.Query Select DirectCast(o, Object)
        Keylist.CurrentIndex = oKeyList.CurrentIndex

    End Sub

    Public Overrides Sub btnDelete_Click(sender As Object, e As EventArgs)

        ' If the user declines, nothing is deleted and the base handler is not called.
        If Not DeleteConfirmation() Then
            Exit Sub
        End If

        If Not DataboundObject Is Nothing AndAlso TypeOf DataboundObject Is CUSTOMERGROUP Then

            Dim oCustomerGroup = DirectCast(DataboundObject, CUSTOMERGROUP)

            ' The ID is read before DataboundObject is cleared, so the matching key list entry can
            ' still be removed.
            Dim ID = oCustomerGroup.CustomerGroupID

            cBaseLinq.Delete(DataContext, oCustomerGroup)
            DataboundObject = Nothing

            'Poistetaan tullaan
            Keylist.RemoveValue(ID)

        End If

        ' The base delete handler runs even when no customer group is bound.
        MyBase.btnDelete_Click(sender, e)

    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)

        ' The base save handler runs first, and changes are submitted only when a customer group
        ' is bound.
        MyBase.btnSave_Click(sender, e)

        If TypeOf DataboundObject Is CUSTOMERGROUP Then

            Dim oCustomerGroup = DirectCast(DataboundObject, CUSTOMERGROUP)

            DataContext.SubmitChanges()

        End If

    End Sub

    Protected Overrides Sub btnNew_Click(sender As Object, e As EventArgs)

        ' The new record is inserted into the context before the base handler runs, and only then
        ' is its ID added to the key list, scrolled to and bound.
        Dim oCustomerGroup = CUSTOMERGROUP.CreateNewCustomerGroup(DataContext)
        cBaseLinq.Insert(DataContext, oCustomerGroup)
        MyBase.btnNew_Click(sender, e)

        Keylist.InsertValue(oCustomerGroup.CustomerGroupID, -1)

        ' Move to the new customer group on the key list.
        Keylist.ScrollToValue(oCustomerGroup.CustomerGroupID)
        BindData(oCustomerGroup)

        ' Set focus to customer group name.
        If txtCustomerGroupName.CanFocus Then txtCustomerGroupName.Focus()

    End Sub

    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)

    End Sub

    Protected Overrides Sub btnEdit_Click(sender As Object, e As EventArgs)

        If TypeOf DataboundObject Is CUSTOMERGROUP Then

            Dim oCustomerGroup = DirectCast(DataboundObject, CUSTOMERGROUP)

            ' Both branches call the base handler. When StartEditing succeeds, the record is first
            ' reloaded through a new context.
            If oCustomerGroup.StartEditing() Then
                RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)
            Else
                MyBase.btnEdit_Click(sender, e)
            End If

        End If

    End Sub

    Protected Overrides Sub EnableControls(oControl As Control, bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)
    End Sub

    Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)

        ' The check runs before the base undo, while the change set still holds the customer group
        ' insert, and the last key list entry is removed.
        If cBaseLinq.ChangeSetContainsInsert(Of CUSTOMERGROUP)(DataContext) Then
            ' Peruutetaan lisäys
            Keylist.RemoveIndex(Keylist.GetLastIndex)
        End If
        MyBase.btnUndo_Click(sender, e)

        If TypeOf DataboundObject Is CUSTOMERGROUP Then
            DataContext.SubmitChanges()
        End If

    End Sub

    Public Sub RefreshDataboundObject()

        ' Refresh DataboundObject.
        DataContext = DirectCast(DataContext, DatabaseDataContext).RecreateDatacontext(True)
        ' Replacing the context means the bound object must be fetched again by its ID from the
        ' new context before it is rebound.
        If Me.DataboundObject IsNot Nothing Then
            Dim oCustomerGroup = CUSTOMERGROUP.GetRecordByCustomerGroupID(DataContext, DirectCast(DataboundObject, CUSTOMERGROUP).CustomerGroupID)
            BindData(oCustomerGroup)
        End If

    End Sub

    Public Overrides Sub btnList_Click(sender As Object, e As EventArgs)

        If ListForm IsNot Nothing Then
            If Not ListForm.IsDisposed Then
            End If
        End If

        MyBase.btnList_Click(sender, e)

    End Sub

    Protected Overrides Sub btnSearch_Click(sender As Object, e As EventArgs)

        MyBase.btnSearch_Click(sender, e)

    End Sub

End Class
