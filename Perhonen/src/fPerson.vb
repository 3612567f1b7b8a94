' A Windows Forms editor for Person records, built on a base main form that supplies the key list,
' data context, form modes and toolbar button handlers. Moving through the key list loads a person
' by number, and BindData binds the controls, blanks the date pickers for null dates and adds a
' missing supervisor to the supervisor combo. The New, copy, edit, undo and delete overrides keep
' the key list in step with rows inserted into or deleted from the data context. If selection mode
' is set before Load, the form creates a new record prefilled from a template person instead of
' loading the key list, and undo then closes it with Cancel.
Imports BaseLinqLib
Imports CommonLib
Imports DatabaseLib
Public Class fPerson
    Inherits Base.fBaseMainForm

    ''' <summary>
    ''' Set to True when the person number text changes while the form is in AddNew mode, and reset
    ''' to False by undo.
    ''' </summary>
    Private _bChangedPersonNumberForNewRecord As Boolean = False
    ''' <summary>
    ''' Load reads this flag, so it has to be set before the form is shown.
    ''' </summary>
    Private m_bCreatingNewRecordForSelection As Boolean = False

    Private m_oTemplatePerson As Person
    Public _bMadeChanges As Boolean = False
    ''' <summary>
    ''' Data source for the supervisor combo. RefreshSupervisorListing replaces it, and BindData
    ''' appends to it.
    ''' </summary>
    Private m_lstSupervisors As New List(Of Person)

    Public Property CreatingNewRecordForSelection As Boolean
        Get
            Return m_bCreatingNewRecordForSelection
        End Get
        Set(value As Boolean)
            m_bCreatingNewRecordForSelection = value
        End Set
    End Property

    Public Property TemplatePerson As Person
        Get
            Return m_oTemplatePerson
        End Get
        Set(value As Person)
            m_oTemplatePerson = value
        End Set
    End Property
    Public Property Supervisors As List(Of Person)
        Get
            Return m_lstSupervisors
        End Get
        Set(value As List(Of Person))
            m_lstSupervisors = value
        End Set
    End Property

    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged

        Dim oPerson As Person

        ' A key that cannot be converted becomes 0. If no person has that number, BindData
        ' receives whatever the lookup returns.
        oPerson = Person.GetRecordByPersonNumber(CType(DataContext, DatabaseDataContext), ConvInt(Keylist.CurrentValue, 0))
        BindData(oPerson)

    End Sub

    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)

        'Bind all controls on the form to the databaseobject 
        DatabindControls(Me.Controls, DataContext, oDatabaseObject)
        ' After the generic binding, the date pickers and the supervisor combo still need to be
        ' adjusted by hand.
        If DataboundObject IsNot Nothing Then
            With DirectCast(DataboundObject, Person)
                If .PersonWorktimeCheckedUntilDate.HasValue Then
                    dtpPersonWorktimeCheckedUntilDate.Checked = True
                    dtpPersonWorktimeCheckedUntilDate.Value = .PersonWorktimeCheckedUntilDate.Value
                Else
                    dtpPersonWorktimeCheckedUntilDate.Checked = False
                    dtpPersonWorktimeCheckedUntilDate.Value = Now.Date
                    dtpPersonWorktimeCheckedUntilDate.Text = ""
                    dtpPersonWorktimeCheckedUntilDate.CustomFormat = " "
                    dtpPersonWorktimeCheckedUntilDate.Format = DateTimePickerFormat.Custom
                End If

                If .PersonStartDate.HasValue Then
                    dtpPersonStartDate.Checked = True
                    dtpPersonStartDate.Value = .PersonStartDate.Value
                Else
                    dtpPersonStartDate.Checked = False
                    dtpPersonStartDate.Value = Now.Date
                    dtpPersonStartDate.Text = ""
                    dtpPersonStartDate.CustomFormat = " "
                    dtpPersonStartDate.Format = DateTimePickerFormat.Custom
                End If


            End With
            ' A supervisor number that is not in the current list is fetched and appended, so the
            ' combo can still show it. DataSource is cleared first because the same list instance
            ' is bound again.
            If DirectCast(DataboundObject, Person).PersonSupervisorPersonNumber.HasValue Then
                If (From p As Person In Supervisors Where p.PersonNumber = DirectCast(DataboundObject, Person).PersonSupervisorPersonNumber).Count = 0 Then
                    Dim oSupervisor As Person = Person.GetRecordByPersonNumber(CType(DataContext, DatabaseDataContext), DirectCast(DataboundObject, Person).PersonSupervisorPersonNumber.Value)
                    If oSupervisor IsNot Nothing Then
                        Supervisors.Add(oSupervisor)
                        cmbPersonSupervisorPersonNumber.DataSource = Nothing
                        ControlLib.ComboBoxController.SetPersonComboBox(cmbPersonSupervisorPersonNumber, Supervisors)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reloads supervisors from a recreated context. A placeholder with number 0 and an empty name
    ''' goes at index 0 as the blank choice.
    ''' </summary>
    Public Sub RefreshSupervisorListing()
        Supervisors = Person.GetAllSupervisors(CType(DataContext, DatabaseDataContext).RecreateDatacontext(False)).ToList
        Supervisors.Insert(0, New Person With {.PersonNumber = 0, .PersonName2 = ""})
        ControlLib.ComboBoxController.SetPersonComboBox(cmbPersonSupervisorPersonNumber, Supervisors)
    End Sub

    Private Sub mnuClose_Click(sender As Object, e As EventArgs) Handles mnuClose.Click

        Me.Close()

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The data context must exist before the combos are filled and before the key list or template
    ''' record is built from it.
    ''' </summary>
    Private Sub fPerson_Load(sender As Object, e As EventArgs) Handles Me.Load

        DataContext = DatabaseDataContext.GetDatacontext("")

        ControlLib.ComboBoxController.SetPayrollGroupComboBox(comPayrollGroup, DataContext)
        RefreshSupervisorListing()

        If Not CreatingNewRecordForSelection Then RefreshKeyList() Else CreateFromTemplateValues()

        btnSearch.Visible = False

    End Sub
    ''' <summary>
    ''' Builds a temporary key list from all person numbers, then copies its keys, query and current
    ''' index into the form's own key list.
    ''' </summary>
    Private Sub RefreshKeyList()
        Dim oNewList As cKeyList(Of Integer)

        oNewList = New cKeyList(Of Integer)(Person.GetAllPersonNumbers(CType(DataContext, DatabaseDataContext), False))

        Keylist.PrimaryKeys = oNewList.PrimaryKeys
        Keylist.Query = From o As Object In oNewList.Query Select o
        Keylist.CurrentIndex = oNewList.CurrentIndex

    End Sub

    Public Overrides Sub btnDelete_Click(sender As Object, e As EventArgs)

        ' The number is saved before DataboundObject is cleared, so the key list entry can still
        ' be removed. The base delete handler runs only after a confirmed delete.
        If DeleteConfirmation() = True Then
            If DataboundObject IsNot Nothing AndAlso TypeOf (DataboundObject) Is Person Then

                With DirectCast(DataboundObject, Person)
                    Dim iNumber As Integer = .PersonNumber
                    ' Delete the selected Person
                    cBaseLinq.Delete(DataContext, DirectCast(DataboundObject, Person))
                    DataboundObject = Nothing
                    Keylist.RemoveValue(iNumber)
                End With
            End If
            MyBase.btnDelete_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' The base handler runs first. The new person is inserted into the data context, appended to
    ''' the key list at position -1 and scrolled to, and the number box is unlocked so a number can
    ''' be typed in.
    ''' </summary>
    Protected Overrides Sub btnNew_Click(sender As Object, e As EventArgs)
        MyBase.btnNew_Click(sender, e)

        Dim oNewPerson As Person = Person.CreateNewPerson(DataContext)
        cBaseLinq.Insert(DataContext, oNewPerson)

        Keylist.InsertValue(oNewPerson.PersonNumber, -1)
        Keylist.ScrollToValue(oNewPerson.PersonNumber)


        txtPersonNumber.ReadOnly = False

        BindData(oNewPerson)

        If txtPersonName1.CanFocus Then txtPersonName1.Focus()
    End Sub

    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)

        ' The copy is made from the currently bound person and is added to the key list the same
        ' way New does.
        If NewCopyConfirmation() = True Then

            MyBase.btnNewCopy_Click(sender, e)

            If TypeOf (DataboundObject) Is Person Then

                Dim oNewPerson As Person = DirectCast(DataboundObject, Person).Duplicate(DataContext)


                Keylist.InsertValue(oNewPerson.PersonNumber, -1)
                Keylist.ScrollToValue(oNewPerson.PersonNumber)
                txtPersonNumber.ReadOnly = False

                BindData(oNewPerson)
            End If

        End If
    End Sub

    ''' <summary>
    ''' If StartEditing returns True, the record is re-read through a fresh context before the base
    ''' edit runs. Either way the base edit handler is called.
    ''' </summary>
    Protected Overrides Sub btnEdit_Click(sender As Object, e As EventArgs)
        txtPersonNumber.ReadOnly = False

        If TypeOf (DataboundObject) Is Person Then
            If DirectCast(DataboundObject, Person).StartEditing(False) = True Then
                RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)
            Else
                MyBase.btnEdit_Click(sender, e)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Once the user picks a date, the blank custom format is replaced with the Short format so the
    ''' date becomes visible.
    ''' </summary>
    Private Sub dtpPersonWorktimeCheckedUntilDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpPersonWorktimeCheckedUntilDate.ValueChanged
        dtpPersonWorktimeCheckedUntilDate.Format = DateTimePickerFormat.Short
    End Sub

    Private Sub dtpPersonStartDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpPersonStartDate.ValueChanged
        dtpPersonStartDate.Format = DateTimePickerFormat.Short
    End Sub

    ''' <summary>
    ''' The program menu is enabled only while the other controls are disabled.
    ''' </summary>
    Protected Overrides Sub EnableControls(oControl As Control, bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)
        mnuProgram.Enabled = Not bEnabled
    End Sub

    Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)

        'If the changeset contained a newly created Person object, then remove the
        'current index from the keylist (From the actual index control in the toolstrip)
        If cBaseLinq.ChangeSetContainsInsert(Of Person)(DataContext) Then Keylist.RemoveIndex(Keylist.GetLastIndex())
        MyBase.btnUndo_Click(sender, e)

        If TypeOf (DataboundObject) Is Person Then
            ' Ending the edit is saved straight away with SubmitChanges.
            DirectCast(DataboundObject, Person).EndEditing()
            DataContext.SubmitChanges()
        End If

        _bChangedPersonNumberForNewRecord = False

        ' In selection mode, undo also ends the dialog with Cancel.
        If CreatingNewRecordForSelection Then
            Me.DialogResult = DialogResult.Cancel
        End If

    End Sub

    Public Sub RefreshDataboundObject()

        ' Recreates the context with True and re-reads the bound person by its number, so the form
        ' binds an object from the new context.
        DataContext = DirectCast(DataContext, DatabaseDataContext).RecreateDatacontext(True)

        If DataboundObject IsNot Nothing Then

            Dim oPerson As Person = Person.GetRecordByPersonNumber(CType(DataContext, DatabaseDataContext), DirectCast(DataboundObject, Person).PersonNumber)
            BindData(oPerson)

        End If

    End Sub

    Private Sub txtPersonNumber_TextChanged(sender As Object, e As EventArgs) Handles txtPersonNumber.TextChanged

        If FormMode = Base.fBaseMainForm.enmFormMode.AddNew Then
            _bChangedPersonNumberForNewRecord = True
        End If

    End Sub

    Public Overrides Sub btnList_Click(sender As Object, e As EventArgs)

        ' The list form is reused unless it is missing or has been disposed.
        If ListForm Is Nothing OrElse ListForm.IsDisposed = True Then
            ListForm = New fListPerson(Keylist, DataContext)
        End If

        MyBase.btnList_Click(sender, e)

    End Sub

    Protected Overrides Sub btnSearch_Click(sender As Object, e As EventArgs)
        MyBase.btnSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Must be called before the form loads, because Load chooses between the key list and the
    ''' template record based on these values.
    ''' </summary>
    Public Sub SetFormModeToCreateNewRecordForSelection(oTemplatePerson As Person)

        CreatingNewRecordForSelection = True
        TemplatePerson = oTemplatePerson

    End Sub

    ''' <summary>
    ''' Runs the New path, then copies names, addresses and the payroll group from the template into
    ''' the new bound person.
    ''' </summary>
    Public Sub CreateFromTemplateValues()

        Dim oPerson As Person
        btnNew_Click(Nothing, Nothing)

        If TemplatePerson IsNot Nothing Then
            With TemplatePerson
                oPerson = DirectCast(DataboundObject, Person)

                oPerson.PersonName1 = .PersonName1
                oPerson.PersonName2 = .PersonName2
                oPerson.PersonAddress1 = .PersonAddress1
                oPerson.PersonAddress2 = .PersonAddress2
                ' An exception while assigning the payroll group is swallowed, so the other copied
                ' fields are kept. If there is no template, the new record stays blank.
                Try
                    oPerson.PayrollGroupID = .PayrollGroupID
                Catch ex As Exception

                End Try
            End With
        End If

    End Sub

    Private Sub LisääTehtäväToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LisääTehtäväToolStripMenuItem.Click

        ' The task form is shown first, and then the current person is added to its TaskPersons.
        If DataboundObject IsNot Nothing Then
            Dim fList As New fCustomerTask
            fList.Show()
            With DirectCast(DataboundObject, Person)
                Dim tskp As New TaskPerson
                tskp.m_strPersonName = .PersonName
                tskp.PersonNumber = .PersonNumber
                fList.TaskPersons.Add(tskp)
            End With
        End If

    End Sub

    ''' <summary>
    ''' This handler and the two below open a form for the current person and do nothing when no
    ''' record is bound.
    ''' </summary>
    Private Sub NäytäAsiakkaanTehtävätToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NäytäAsiakkaanTehtävätToolStripMenuItem.Click
        If DataboundObject IsNot Nothing Then
            Dim frm As New fTaskList((DirectCast(DataboundObject, Person).PersonNumber))
            frm.Show()
        End If
    End Sub

    Private Sub NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem.Click
        If DataboundObject IsNot Nothing Then
            Dim frm As New fCustomerCalendar(DirectCast(DataboundObject, Person))
            frm.Show()
        End If
    End Sub

    Private Sub mnuPersonWorkPeriods_Click(sender As Object, e As EventArgs) Handles mnuPersonWorkPeriods.Click
        If DataboundObject IsNot Nothing Then
            Dim oForm As New fPersonWorkPeriods(DirectCast(DataboundObject, Person))
            oForm.Show()
        End If
    End Sub


End Class
