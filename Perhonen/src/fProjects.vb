' Shows project records one at a time and lets the user edit them, keyed by project number. A key
' list of every project number drives navigation: each index change looks up the matching Project
' and binds it to the form's controls. The new, copy, delete, save, edit and undo handlers
' override the base form's button handlers and keep the key list in step with the data context.
' The form works on a context recreated from the one passed in, and recreates it again before
' editing. A flag set while the number box changes in new-record mode tells save to replace the
' key list entry.
Imports Base.Forms
Imports Base.Controls
Imports Base
Imports DatabaseLib
Imports BaseLinqLib
Imports ControlLib
Imports CollectionWindowsLib

Public Class fProjects
    Inherits Base.fBaseMainForm


    ''' <summary>
    ''' The current key is converted to a string, empty if it cannot be converted, and the project
    ''' with that number is bound, which may be Nothing.
    ''' </summary>
    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged


        BindData(DatabaseLib.Project.GetRecordByProjectNumber(DataContext, CommonLib.Conversions.ConvStr(Keylist.CurrentValue, "")))
    End Sub

    ''' <summary>
    ''' Hands every control on the form, the context and the object, Nothing by default, to the base
    ''' binding helper.
    ''' </summary>
    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)

        DatabindControls(Controls, DataContext, oDatabaseObject)

        If DataboundObject Is Nothing Then

        Else

        End If
    End Sub

    Private Sub mnuClose_Click(sender As Object, e As EventArgs)

        Me.Close()
    End Sub

    Public Sub New(ByVal oDataContext As DatabaseDataContext)
        MyBase.New()
        Me.InitializeComponent()

        ' The form keeps the context returned by RecreateDatacontext(False), not the caller's
        ' instance.
        Me.DataContext = oDataContext.RecreateDatacontext(False)
    End Sub

    Private Sub fProjects_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The key list must be filled before the user can navigate, and search and list stay
        ' hidden on this form.
        Call RefreshKeyList()
        btnSearch.Visible = False
        btnList.Visible = False

    End Sub

    ''' <summary>
    ''' Builds a fresh key list from all project numbers, then copies its keys, query and current
    ''' index into the form's Keylist.
    ''' </summary>
    Private Sub RefreshKeyList()
        Dim oNewKeyList As New cKeyList(Of String)(Project.GetAllProjectNumbers(DataContext))

        Keylist.PrimaryKeys = oNewKeyList.PrimaryKeys
        Keylist.Query = From oPropertyNumber As Object In oNewKeyList.Query Select oTenant = oPropertyNumber
        Keylist.CurrentIndex = oNewKeyList.CurrentIndex

    End Sub

    Public Overrides Sub btnDelete_Click(sender As Object, e As EventArgs)

        If Me.DeleteConfirmation() = False Then
            Exit Sub
        End If

        If Not DataboundObject Is Nothing Then
            If TypeOf DataboundObject Is Project Then
                Dim oTenant As Project = DirectCast(DataboundObject, Project)
                ' The number is read before the delete so it can still be removed from the key
                ' list afterwards.
                Dim sTenantNumber As String = oTenant.ProjectNumber
                cBaseLinq.Delete(DataContext, oTenant)
                DataboundObject = Nothing
                Me.Keylist.RemoveValue(sTenantNumber)

            End If

        End If
        MyBase.btnDelete_Click(sender, e)
    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)

        ' The base save runs first, and then pending changes are submitted.
        MyBase.btnSave_Click(sender, e)

        If TypeOf Me.DataboundObject Is Project Then
            Dim oProject As Project = DirectCast(DataboundObject, Project)
            DataContext.SubmitChanges()

            ' When the number was typed in new-record mode, the entry at the current index still
            ' holds the number first entered, so it is replaced by the saved one.
            If _bChangedProjectNumberForNewRecord = True Then
                Me.Keylist.RemoveIndex(Me.Keylist.CurrentIndex)
                Me.Keylist.InsertValue(oProject.ProjectNumber, -1)
                Me.Keylist.ScrollToValue(oProject.ProjectNumber)
            End If
            _bChangedProjectNumberForNewRecord = False
        End If
    End Sub

    Protected Overrides Sub btnNew_Click(sender As Object, e As EventArgs)

        Dim sProjectNumber As String = InputBox("Syötä uusi projektinumero", "Syötä uusi projektinumero")

        ' An empty answer, which is also what InputBox returns on cancel, stops without creating
        ' anything.
        If sProjectNumber = "" Then
            Exit Sub
        End If

        Dim oExistingProject As Project = Project.GetRecordByProjectNumber(Me.DataContext, sProjectNumber)
        ' Duplicate numbers are rejected with a message, and nothing is created.
        If oExistingProject Is Nothing = True Then
            Dim oNewProject As Project = Project.CreateNewProject(Me.DataContext, sProjectNumber)
            MyBase.btnNew_Click(sender, e)
            Me.Keylist.InsertValue(oNewProject.ProjectNumber, -1)
            Me.Keylist.ScrollToValue(oNewProject.ProjectNumber)

            Me.BindData(oNewProject)
        Else
            MsgBox("Projektinumero: " & sProjectNumber & " on jo olemassa")
        End If

    End Sub

    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)

        If NewCopyConfirmation() = False Then
            Exit Sub
        End If

        If TypeOf DataboundObject Is Project Then
            Dim sProjectNumber As String = InputBox("Syötä uusi projektinumero", "Syötä uusi projektinumero")

            If sProjectNumber = "" Then
                Exit Sub
            End If

            Dim oExistingProject As Project = Project.GetRecordByProjectNumber(Me.DataContext, sProjectNumber)
            If oExistingProject Is Nothing = True Then
                Dim oProject As Project = DirectCast(DataboundObject, Project)
                ' The bound project is duplicated under the entered number.
                Dim oNewProject As Project = oProject.Duplicate(Me.DataContext, sProjectNumber)
                MyBase.btnNewCopy_Click(sender, e)
                Me.Keylist.InsertValue(oNewProject.ProjectNumber, -1)
                Me.Keylist.ScrollToValue(oNewProject.ProjectNumber)

                Me.BindData(oNewProject)
            Else
                MsgBox("Projektinumero: " & sProjectNumber & " on jo olemassa")
            End If

        End If
    End Sub

    Protected Overrides Sub btnEdit_Click(sender As Object, e As EventArgs)
        If TypeOf DataboundObject Is Project Then

            ' If StartEditing(False) returns False the edit is abandoned, and otherwise the record
            ' is reread before the base handler enters edit mode.
            If DirectCast(DataboundObject, Project).StartEditing(False) = False Then
                Exit Sub
            Else
                Me.RefreshDataboundObject()
            End If
            MyBase.btnEdit_Click(sender, e)

        End If
    End Sub

    Protected Overrides Sub EnableControls(oControl As Control, bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)

        ' The functions menu is usable only while the other controls are disabled.
        mnuFunctions.Enabled = Not bEnabled

    End Sub

    Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)
        ' This is checked before the base undo, while the change set still shows the pending
        ' insert, so the last key list entry is dropped.
        Dim bInserted As Boolean = cBaseLinq.ChangeSetContainsInsert(Of Project)(Me.DataContext)

        If bInserted Then
            Keylist.RemoveIndex(Keylist.GetLastIndex)
        End If
        MyBase.btnUndo_Click(sender, e)

        If TypeOf Me.DataboundObject Is Project Then
            DataContext.SubmitChanges()
        End If
        _bChangedProjectNumberForNewRecord = False
    End Sub

    Public Sub RefreshDataboundObject()

        ' The context is recreated with True, and the project with the same number is reread from
        ' it and rebound.
        Me.DataContext = DirectCast(Me.DataContext, DatabaseDataContext).RecreateDatacontext(True)
        If Not DataboundObject Is Nothing Then
            Me.BindData(Project.GetRecordByProjectNumber(Me.DataContext, DirectCast(DataboundObject, Project).ProjectNumber))


        End If
    End Sub

    ''' <summary>
    ''' Set only by number edits in NewRecord mode, and cleared after each save or undo.
    ''' </summary>
    Private _bChangedProjectNumberForNewRecord As Boolean = False

    Private Sub txtProjectNumber_TextChanged(sender As Object, e As EventArgs) Handles txtProjectNumber.TextChanged

        If Me.FormMode = enmFormMode.NewRecord Then
            _bChangedProjectNumberForNewRecord = True
        End If
    End Sub
End Class
