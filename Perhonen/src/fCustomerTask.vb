Imports DatabaseLib
Imports CommonLib
Imports ControlLib

''' <summary>
''' Creates and edits one task: its texts, dates, state, creator, customer, persons with their
''' reminders, properties and invoicing values. A saved task is read again into this form's own
''' DataContext and saved there. A task not saved yet (TaskID 0) belongs to the context of the form
''' that made it, the calendar: this form writes the values into it and that form saves it.
''' </summary>
Public Class fCustomerTask
    Inherits Base.fBaseForm

    Public Property DataContext As DatabaseDataContext

    ''' <summary>
    ''' The task that is edited.
    ''' </summary>
    Public Property CurrentTask As DatabaseLib.Task

    Private m_bSavedByOwner As Boolean = False
    Private m_iCustomerNumber As Integer? = Nothing

    Private m_lstTaskPersons As SortableBindingList(Of TaskPerson)
    ''' <summary>
    ''' The task's persons as the grid shows them. A person added here is added to the task when
    ''' it is saved; a row without a person number is left out.
    ''' </summary>
    Public Property TaskPersons As SortableBindingList(Of TaskPerson)
        Get
            Return m_lstTaskPersons
        End Get
        Set(ByVal value As SortableBindingList(Of TaskPerson))
            m_lstTaskPersons = value
        End Set
    End Property

    ''' <summary>Uusi tehtävä, jonka luoja on ohjelman käyttäjä.</summary>
    Public Sub New()

        ' Tämä kutsu vaaditaan Windows Form -suunnittelijaa varten.
        InitializeComponent()

        DataContext = DatabaseDataContext.GetDatacontext("")
        Dim oUserPerson As Person = UserPerson(True)
        CurrentTask = DatabaseLib.Task.CreateNew(If(oUserPerson Is Nothing, 0, oUserPerson.PersonNumber))
        DataContext.Tasks.InsertOnSubmit(CurrentTask)
        TaskPersons = New SortableBindingList(Of TaskPerson)(CurrentTask.TaskPersons.ToList)
    End Sub

    ''' <summary>Uusi tehtävä annetulle asiakkaalle.</summary>
    Public Sub New(ByVal iCustomerNumber As Integer)
        Me.New()
        CurrentTask.CustomerNumber = iCustomerNumber
    End Sub

    ''' <summary>Näyttää annetun tehtävän.</summary>
    Public Sub New(ByVal oTask As DatabaseLib.Task)

        ' Tämä kutsu vaaditaan Windows Form -suunnittelijaa varten.
        InitializeComponent()

        DataContext = DatabaseDataContext.GetDatacontext("")
        If oTask.TaskID <> 0 Then
            CurrentTask = DatabaseLib.Task.GetRecordByTaskID(DataContext, oTask.TaskID)
        End If
        If CurrentTask Is Nothing Then
            CurrentTask = oTask
            m_bSavedByOwner = True
        End If
        TaskPersons = New SortableBindingList(Of TaskPerson)(CurrentTask.TaskPersons.ToList)
    End Sub

    Private Sub fCustomerTask_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBoxController.SetTaskStateGroupComboBox(cmbTaskState, DataContext)
        ComboBoxController.SetPersonComboBox(cmbPerson, Person.GetAllRecords(DataContext, False).ToList)

        ' A person is looked up by the number typed in the grid; for a task the calendar saves, the
        ' lookup would bring a person of another context, so there the number is typed as it is.
        If m_bSavedByOwner Then
            DatagridViewController.SetTaskPersonsDatagridView(grdTaskPersons)
        Else
            DatagridViewController.SetTaskPersonsDatagridView(grdTaskPersons, DataContext, New fChoosePerson(New TaskPerson, DataContext, Me))
        End If
        ' The designer leaves the new row off: Mono cannot size the columns to all cells while they
        ' are added to a grid that already has its new row.
        grdTaskPersons.AllowUserToAddRows = True
        grdTaskPersons.DataSource = TaskPersons

        BindTask()
    End Sub

    ''' <summary>Näyttää tehtävän tiedot.</summary>
    Private Sub BindTask()
        With CurrentTask
            txtTaskSubject.Text = .TaskSubject
            txtTaskDescription.Text = .TaskDescription
            txtTaskNotes.Text = .TaskNotes
            dtpTaskDate.Value = .TaskDate
            SetPickerValue(dtpTaskDateStart, .TaskDateStart)
            SetPickerValue(dtpTaskDateEnd, .TaskDateEnd)
            SetPickerValue(dtpTaskDeadline, .TaskDeadline)
            cmbTaskState.SelectedValue = .TaskStateNumber
            cmbPerson.SelectedValue = .PersonNumber
            ShowCustomer(.CustomerNumber)
            dtpTaskUsedTime.Value = Date.Today.Add(.TaskUsedTime)
            chkTaskInvoiceBit.Checked = .TaskInvoiceBit.GetValueOrDefault
            txtTaskInvoiceTime.Text = CommonLib.Conversions.ConvStr(.TaskInvoiceTime, "")
            chkTaskInvoiceProhibitedBit.Checked = .TaskInvoiceProhibitedBit.GetValueOrDefault
            chkTaskInvoicedBit.Checked = .TaskInvoicedBit.GetValueOrDefault
            txtInvoiceNumber.Text = CommonLib.Conversions.ConvStr(.InvoiceNumber, "")
        End With

        'Ominaisuudet: kaikki tehtävillä näytettävät, valittuina ne, jotka tehtävälle on valittu
        chklstTaskProperties.Items.Clear()
        chklstTaskProperties.DisplayMember = "PropertyDescription"
        chklstTaskProperties.ValueMember = "PropertyNumber"
        For Each oProperty As DatabaseLib.Properties In DatabaseLib.Properties.GetAllRecords(DataContext).ToList.Where(Function(p) p.PropertyShowInTask)
            Dim iPropertyNumber As Integer = oProperty.PropertyNumber
            Dim oTaskProperty As TaskProperty = CurrentTask.TaskProperties.FirstOrDefault(Function(tp) tp.PropertyNumber = iPropertyNumber)
            chklstTaskProperties.Items.Add(oProperty, oTaskProperty IsNot Nothing AndAlso oTaskProperty.PropertyIsSelected)
        Next
        chklstTaskProperties.CheckOnClick = True
    End Sub

    Private Shared Sub SetPickerValue(ByVal dtpPicker As DateTimePicker, ByVal dtValue As Date?)
        dtpPicker.Checked = dtValue.HasValue
        If dtValue.HasValue Then dtpPicker.Value = dtValue.Value
    End Sub

    Private Shared Function GetPickerValue(ByVal dtpPicker As DateTimePicker) As Date?
        If dtpPicker.Checked Then Return dtpPicker.Value
        Return Nothing
    End Function

    Private Sub ShowCustomer(ByVal iCustomerNumber As Integer?)
        Dim oCustomer As Customer = Nothing
        m_iCustomerNumber = iCustomerNumber
        If iCustomerNumber.HasValue Then
            oCustomer = Customer.GetRecordByCustomerNumber(DataContext, iCustomerNumber.Value)
        End If
        txtCustomerNumber.Text = CommonLib.Conversions.ConvStr(iCustomerNumber, "")
        txtCustomerName.Text = If(oCustomer Is Nothing, "", oCustomer.CustomerName1)
    End Sub

    ''' <summary>Asiakkaan valinta; tyhjä asiakasnumero poistaa asiakkaan tallennettaessa.</summary>
    Private Sub ChooseCustomer()
        Dim oDefault As New Customer
        oDefault.CustomerNumber = -1
        Dim oSearchForm As New fChooseCustomer(CType(oDefault, Object), CType(DataContext, System.Data.Linq.DataContext), Me)
        If oSearchForm.SelectObjectByText(CommonLib.Conversions.ConvStr(txtCustomerNumber.Text, "")) = False Then
            oSearchForm.ShowDialog()
        End If
        If oSearchForm.TargetObject IsNot Nothing AndAlso CType(oSearchForm.TargetObject, Customer).CustomerNumber >= 0 Then
            ShowCustomer(CType(oSearchForm.TargetObject, Customer).CustomerNumber)
        End If
    End Sub

    Private Sub btnChooseCustomer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChooseCustomer.Click
        ChooseCustomer()
    End Sub

    Private Sub txtCustomerNumber_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCustomerNumber.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ChooseCustomer()
        End If
    End Sub

    ''' <summary>
    ''' Writes the form's values into the task and saves it, unless the form that made the task
    ''' saves it.
    ''' </summary>
    Public Sub SaveTask()
        With CurrentTask
            .TaskSubject = txtTaskSubject.Text
            .TaskDescription = txtTaskDescription.Text
            .TaskNotes = txtTaskNotes.Text
            .TaskDate = dtpTaskDate.Value.Date
            .TaskDateStart = GetPickerValue(dtpTaskDateStart)
            .TaskDateEnd = GetPickerValue(dtpTaskDateEnd)
            .TaskDeadline = GetPickerValue(dtpTaskDeadline)
            If cmbTaskState.SelectedValue IsNot Nothing Then .TaskStateNumber = CInt(cmbTaskState.SelectedValue)
            If cmbPerson.SelectedValue IsNot Nothing Then .PersonNumber = CInt(cmbPerson.SelectedValue)
            .CustomerNumber = If(Trim(txtCustomerNumber.Text) = "", Nothing, m_iCustomerNumber)
            .TaskUsedTime = dtpTaskUsedTime.Value.TimeOfDay
            .TaskInvoiceBit = chkTaskInvoiceBit.Checked
            .TaskInvoiceTime = If(Trim(txtTaskInvoiceTime.Text) = "", CType(Nothing, Decimal?), CommonLib.Conversions.ConvDec(txtTaskInvoiceTime.Text, 0D))
            .TaskInvoiceProhibitedBit = chkTaskInvoiceProhibitedBit.Checked
        End With

        For Each oTaskPerson As TaskPerson In TaskPersons.Where(Function(tp) tp.PersonNumber <> 0).ToList
            If Not CurrentTask.TaskPersons.Contains(oTaskPerson) Then
                CurrentTask.TaskPersons.Add(oTaskPerson)
            End If
        Next

        ' Items stand in the order BindTask added them, so i lines each property up with its box.
        For i As Integer = 0 To chklstTaskProperties.Items.Count - 1
            Dim iPropertyNumber As Integer = CType(chklstTaskProperties.Items(i), DatabaseLib.Properties).PropertyNumber
            Dim bChecked As Boolean = chklstTaskProperties.GetItemChecked(i)
            Dim oTaskProperty As TaskProperty = CurrentTask.TaskProperties.FirstOrDefault(Function(tp) tp.PropertyNumber = iPropertyNumber)
            If oTaskProperty IsNot Nothing Then
                oTaskProperty.PropertyIsSelected = bChecked
            ElseIf bChecked Then
                CurrentTask.TaskProperties.Add(New TaskProperty With {.PropertyNumber = iPropertyNumber, .PropertyIsSelected = True})
            End If
        Next

        If Not m_bSavedByOwner Then
            DataContext.SubmitChanges()
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            grdTaskPersons.EndEdit()
            SaveTask()
        Catch ex As Exception
            MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
