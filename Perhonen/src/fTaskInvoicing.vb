' Lists tasks that can be invoiced and builds an invoice from the rows the user ticks. Load fills
' the person filter with a leading -1 "no filter" entry, sets up the grid and defaults the date
' range. SearchTasks reads the filter controls and hands them to the shared GetWorkerSearchQuery,
' which composes the query; the materialised result replaces WorkerTasks and becomes the grid's
' source. btnInvoice takes its tasks from WorkerTasks, so a search must run before invoicing.
' SearchCustomer holds the customer filter: SetSearchedCustomer sets it, and it is cleared when
' the customer text box is emptied or a customer choice is cancelled.
Imports CommonLib.Conversions


Public Class fTaskInvoicing

	Inherits Base.fBaseForm

	''' <summary>
	''' SearchTasks reassigns this from GetDatacontext on every search, and invoicing then submits
	''' through that same context.
	''' </summary>
	Public Property DataContext As DatabaseLib.DatabaseDataContext
		Get
			Return m_oDataContext
		End Get
		Set(value As DatabaseLib.DatabaseDataContext)
			m_oDataContext = value
		End Set
	End Property

	Private m_oDataContext As DatabaseLib.DatabaseDataContext

	''' <summary>
	''' Each search replaces this list, which is also the grid's data source; btnInvoice reads the
	''' Accepted ticks from it.
	''' </summary>
	Public Property WorkerTasks As New CommonLib.SortableBindingList(Of DatabaseLib.Task)
	Public Property MyTasks As New CommonLib.SortableBindingList(Of DatabaseLib.Task)

	Public Property TaskStates As New List(Of DatabaseLib.TaskState)

	''' <summary>
	''' This is the customer filter for searches and new tasks; Nothing means no customer filter.
	''' </summary>
	Public Property SearchCustomer As DatabaseLib.Customer

	''' <summary>
	''' Load applies this after the current user's preselection, so a preset person overrides it.
	''' </summary>
	Public Property PersonNumberPreSet As Integer? = Nothing
	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

		DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")


	End Sub

	''' <summary>
	''' Sets only the customer text, label and filter; no search runs until one is requested.
	''' </summary>
	Public Sub New(ByVal oSearchCustomer As DatabaseLib.Customer)

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

		DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")
		If oSearchCustomer IsNot Nothing Then
			SetSearchedCustomer(oSearchCustomer)
		End If


	End Sub

	''' <summary>
	''' Only stored here, because the person combo is not populated until Load runs.
	''' </summary>
	Public Sub New(ByVal iPersonNumber As Integer)

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

		DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")
		Me.PersonNumberPreSet = iPersonNumber

	End Sub

	Private Sub fTaskList_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

		Me.Text &= " - " & CommonLib.Common.LoginSqlServer & " - " & CommonLib.Common.LoginDatabase

		Dim oPersons = New List(Of DatabaseLib.Person)
		' Sentinel entry: GetWorkerSearchQuery skips the person filter for number -1, and as the
		' first item it is the default selection.
		oPersons.Add(New DatabaseLib.Person() With {.PersonNumber = -1, .PersonName1 = "(ei suodatusta)"})
		oPersons.AddRange(DatabaseLib.Person.GetAllRecords(DataContext))

		cmbPersons.Items.Clear()
		cmbPersons.ValueMember = "PersonNumber"
		cmbPersons.DisplayMember = "PersonName"
		cmbPersons.DataSource = oPersons


		' Preselects the logged-in user's person; any failure is swallowed so the form still opens
		' with the no-filter entry.
		Try
			Dim oMyPerson = Main.UserPerson(True)
			If oMyPerson IsNot Nothing Then
				cmbPersons.SelectedValue = oMyPerson.PersonNumber

			End If
		Catch ex As Exception

		End Try

		If Me.PersonNumberPreSet IsNot Nothing Then
			Try
				cmbPersons.SelectedValue = PersonNumberPreSet
			Catch ex As Exception

			End Try
		End If

		Dim lstTaskStates As List(Of DatabaseLib.TaskState) = (From ts In DatabaseLib.TaskState.GetAllRecords(DataContext)).ToList()
		ControlLib.DatagridViewController.SetTasksInvoicingDatagridView(grdTasksSearch1, lstTaskStates)
		AddHandler grdTasksSearch1.CellDoubleClick, AddressOf TaskGrid_DoubleClick

		Dim bOnlyReminders As Boolean = False

		' If the reminders box is already ticked at load, the date pickers keep their designer
		' values instead of a window around today.
		If chkReminders.Checked Then
			bOnlyReminders = True

		End If

		If Not bOnlyReminders Then
			' For example, on the 15th of a month the range runs from 30 days before to 30 days
			' after, both at midnight.
			dtpTaskDateStart.Value = Now.AddDays(-30).Date
			dtpTaskDateEnd.Value = Now.AddDays(30).Date

		End If

		Try
			' Forces a valid index, so the invoice call receives 0 rather than -1 when the user
			' never touches these combos.
			If cmbProductInfoText.SelectedIndex = -1 Then
				cmbProductInfoText.SelectedIndex = 0
			End If

		Catch ex As Exception

		End Try

		Try
			If cmbProductNameText.SelectedIndex = -1 Then
				cmbProductNameText.SelectedIndex = 0
			End If
		Catch ex As Exception

		End Try


	End Sub

	Private Sub NäytäTehtävänTiedotToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NäytäTehtävänTiedotToolStripMenuItem.Click

		EditCurrentRowTask(Me.grdTasksSearch1)

	End Sub

	Private Sub NäytäAsiakkaanTiedotToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NäytäAsiakkaanTiedotToolStripMenuItem.Click

		Dim grd = Me.grdTasksSearch1
		If grd.SelectedCells.Count > 0 Then

			Dim oSelectedObject

			' The row comes from the first selected cell; CellMouseDown moves the current cell on
			' right-click so the menu acts on the clicked row.
			oSelectedObject = grd.Rows(grd.SelectedCells(0).RowIndex).DataBoundItem


			If oSelectedObject IsNot Nothing Then

				Dim oSelectedTask = DirectCast(oSelectedObject, DatabaseLib.Task)

				If oSelectedTask.Customer IsNot Nothing Then

					Dim oCustomerForm As New fCustomer()

					oCustomerForm.Show()

					Try
						' Scrolls the customer list to the task's customer; if the key list cannot
						' do it, the form stays open unscrolled.
						CType(oCustomerForm.Keylist, BaseLinqLib.cKeyList(Of Object)).ScrollToValue(oSelectedTask.Customer)

					Catch ex As Exception

					End Try


				End If


			End If

		End If

	End Sub

	Private Sub Button3_Click(sender As Object, e As EventArgs)
		Dim form As fSidemenutest
		form = New fSidemenutest
		form.Show()
	End Sub

	Private Sub Button2_Click(sender As Object, e As EventArgs)

		Dim form As fCustomerTask
		form = New fCustomerTask

		form.Show()


	End Sub

	Private Sub grdTasksSearch1_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdTasksSearch1.CellMouseDown
		If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
			grdTasksSearch1.CurrentCell = grdTasksSearch1(e.ColumnIndex, e.RowIndex)

		End If
	End Sub

	Private Sub NäytäAsiakkaanTehtävätToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NäytäAsiakkaanTehtävätToolStripMenuItem.Click

		Dim grd = Me.grdTasksSearch1

		If grd.SelectedCells.Count > 0 Then

			Dim oSelectedObject

			oSelectedObject = grd.Rows(grd.SelectedCells(0).RowIndex).DataBoundItem


			If oSelectedObject IsNot Nothing Then

				Dim oSelectedTask = DirectCast(oSelectedObject, DatabaseLib.Task)

				If oSelectedTask.Customer IsNot Nothing Then


					' Opens a task list already filtered to this customer and runs its search at
					' once.
					Dim oNewTaskListForm As New fTaskList(oSelectedTask.Customer)

					oNewTaskListForm.Show()

					oNewTaskListForm.SetSearchedCustomer(oSelectedTask.Customer)

					oNewTaskListForm.SearchTasks(oSelectedTask.Customer)

				End If


			End If

		End If

	End Sub

	Private Sub NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem.Click

		Dim grd = Me.grdTasksSearch1

		If grd.SelectedCells.Count > 0 Then

			Dim oSelectedObject

			oSelectedObject = grd.Rows(grd.SelectedCells(0).RowIndex).DataBoundItem


			If oSelectedObject IsNot Nothing Then

				Dim oSelectedTask = DirectCast(oSelectedObject, DatabaseLib.Task)

				If oSelectedTask.Customer IsNot Nothing Then


					Dim oNewTaskListForm As New fCustomerCalendar(oSelectedTask.Customer)

					oNewTaskListForm.Show()

				End If


			End If

		End If

	End Sub

	Private Sub KopioiUsealleAsiakkaalleToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles KopioiUsealleAsiakkaalleToolStripMenuItem1.Click

		Dim oCurrentObject As Object = Nothing
		Dim oDataContext As System.Data.Linq.DataContext = Nothing
		Dim oBaseForm As Base.fBaseForm = Me

		' The chooser gets no current object and no data context, only this form as owner.
		Dim oChooseForm As New fChooseCustomer(oCurrentObject, oDataContext, oBaseForm)

		oChooseForm.Choose("INVOICECUSTOMER", "")

	End Sub

	Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

		SearchTasks()

	End Sub

	Public Sub SearchTasks()

		' An emptied text box drops the stored customer, so clearing the name removes the customer
		' filter on the next search.
		If Me.txtSearchCustomer.Text = "" And Me.SearchCustomer IsNot Nothing Then
			Me.SearchCustomer = Nothing
		End If

		Me.SearchTasks(Me.SearchCustomer)

	End Sub

	''' <summary>
	''' Calling SearchTasks() with no argument binds to the parameterless overload above, not to
	''' this one.
	''' </summary>
	Public Sub SearchTasks(Optional ByVal oSearchCustomer As DatabaseLib.Customer = Nothing)

		' These bounds stand in for unchecked date pickers, so either end is effectively open.
		Dim dtDateStart As DateTime = CommonLib.Conversions.ConvDate("1990-01-01")

		Dim dtDateEnd As DateTime = CommonLib.Conversions.ConvDate("2999-01-01")

		DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")

		Me.grdTasksSearch1.DataSource = Nothing

		Dim oSelectedTaskPerson = DirectCast(cmbPersons.SelectedItem, DatabaseLib.Person)
		Dim oTaskPerson = DirectCast(cmbPersons.SelectedItem, DatabaseLib.Person)
		Dim iSearchPersonNumberFilter As Integer? = Nothing
		' Selecting the no-filter entry passes -1, which the query treats as no person filter.
		If oTaskPerson IsNot Nothing Then

			iSearchPersonNumberFilter = oTaskPerson.PersonNumber

		End If

		Dim iSearchCustomerNumberFilter As Integer? = Nothing
		If oSearchCustomer IsNot Nothing Then
			iSearchCustomerNumberFilter = oSearchCustomer.CustomerNumber

		End If

		If dtpTaskDateStart.Checked Then
			dtDateStart = dtpTaskDateStart.Value
		End If

		If dtpTaskDateEnd.Checked Then
			dtDateEnd = dtpTaskDateEnd.Value
		End If

		Dim iFilterState As Integer? = Nothing
		' The raw combo index is the state filter: 1 and 2 pick the two single-status queries, and
		' anything else, including -1 for no selection, asks for both.
		iFilterState = cmbTaskStates.SelectedIndex

		Dim oWorkerResults = GetWorkerSearchQuery(iFilterState, dtDateStart, dtDateEnd, iSearchPersonNumberFilter, iSearchCustomerNumberFilter, chkReminders.Checked, chkNotInvoiced.Checked, DataContext)

		' ToList runs the database query here; the grid gets a sortable in-memory copy.
		WorkerTasks = New CommonLib.SortableBindingList(Of DatabaseLib.Task)(oWorkerResults.ToList())
		grdTasksSearch1.DataSource = WorkerTasks

	End Sub

	''' <summary>
	''' Composes the filters onto an IQueryable that has not yet run; the caller decides when to
	''' execute it.
	''' </summary>
	Public Shared Function GetWorkerSearchQuery(ByVal iTaskStateFilterIndex As Integer?, ByVal dtTaskDateStart As DateTime, ByVal dtTaskDateEnd As DateTime, ByVal iSearchPersonNumberFilter As Integer?, ByVal iSearchCustomerNumberFilter As Integer?, ByVal bRemindersOnly As Boolean, ByVal bNotInvoicedOnly As Boolean, ByRef oDataContext As DatabaseLib.DatabaseDataContext) As IQueryable(Of DatabaseLib.Task)

		Dim oResults As IQueryable(Of DatabaseLib.Task)

		If iTaskStateFilterIndex = 1 Then
			oResults = DatabaseLib.Task.GetTasksByOpenStatus(oDataContext, True, False)

		ElseIf iTaskStateFilterIndex = 2 Then
			oResults = DatabaseLib.Task.GetTasksByOpenStatus(oDataContext, False, True)

		Else
			oResults = DatabaseLib.Task.GetTasksByOpenStatus(oDataContext, True, True)

		End If

		oResults = From t In oResults Select t

		If iSearchCustomerNumberFilter IsNot Nothing Then

			oResults = From t In oResults Select t Where t.CustomerNumber = iSearchCustomerNumberFilter

		End If

		If Not iSearchPersonNumberFilter Is Nothing AndAlso iSearchPersonNumberFilter.Value <> -1 Then

			' A task qualifies when at least one of its TaskPersons rows carries the chosen person
			' number.
			oResults = From t In oResults Select t Where (From tp In t.TaskPersons Where tp.PersonNumber = iSearchPersonNumberFilter.Value).Count() > 0
		End If

		' The reminders option applies only when a real person is chosen; with -1 or no person it
		' is ignored.
		If (Not iSearchPersonNumberFilter Is Nothing AndAlso iSearchPersonNumberFilter.Value <> -1) And bRemindersOnly Then

			' The person must have an active row whose reminder date is today or earlier; a
			' reminder dated yesterday passes and one dated tomorrow does not.
			oResults = From t In oResults Select t _
						 Where (From tp In t.TaskPersons _
								Where _
									tp.TaskPersonIsActive = True _
									And (tp.TaskPersonReminderDate IsNot Nothing AndAlso tp.TaskPersonReminderDate.Value.Date <= Now.Date) _
						   Select tp.PersonNumber).Contains(iSearchPersonNumberFilter.Value)

		End If

		If bNotInvoicedOnly Then
			' A null InvoiceNumber is what marks a task as not yet invoiced.
			oResults = From t In oResults Select t Where t.InvoiceNumber Is Nothing

		End If

		' Both date bounds are inclusive.
		oResults = From t In oResults Select t Where t.TaskDate >= dtTaskDateStart And t.TaskDate <= dtTaskDateEnd

		' A null prohibition bit counts as allowed, so only tasks explicitly flagged True are
		' excluded.
		oResults = From t In oResults Select t Where t.TaskInvoiceProhibitedBit.Value = False Or t.TaskInvoiceProhibitedBit Is Nothing

		Return oResults

	End Function

	''' <summary>
	''' Attached to CellDoubleClick in Load rather than by Handles.
	''' </summary>
	Public Sub TaskGrid_DoubleClick(sender As Object, e As System.EventArgs)

		Dim grdDatagridView As DataGridView = CType(sender, System.Windows.Forms.DataGridView)

		EditCurrentRowTask(grdDatagridView)

	End Sub

	''' <summary>
	''' Opens the task editor without waiting for it to close, so the grid is not refreshed after
	''' edits.
	''' </summary>
	Public Sub EditCurrentRowTask(ByVal grdDataGridView As DataGridView)

		With grdDataGridView

			If .SelectedCells.Count > 0 Then

				Dim oSelectedObject

				oSelectedObject = .Rows(.SelectedCells(0).RowIndex).DataBoundItem


				If oSelectedObject IsNot Nothing Then

					Dim oSelectedTask = DirectCast(oSelectedObject, DatabaseLib.Task)

					Dim oCustomerTaskForm As New fCustomerTask(oSelectedTask)
					oCustomerTaskForm.Show()


				End If


			End If

		End With

	End Sub

	Private Sub btnNewTask_Click(sender As Object, e As EventArgs) Handles btnNewTask.Click

		CreateNewTask()

	End Sub

	Public Sub CreateNewTask()

		' With a customer filter set, the new task is opened for that customer's number.
		If SearchCustomer Is Nothing Then

			Dim fNewTaskForm As New fCustomerTask()
			fNewTaskForm.Show()

		Else
			Dim fNewTaskForm As New fCustomerTask(SearchCustomer.CustomerNumber)
			fNewTaskForm.Show()

		End If

	End Sub

	Private Sub txtSearchCustomer_Key(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSearchCustomer.KeyDown

		If e.KeyCode = Keys.Enter Then
			e.Handled = True

			Dim frmChooseCustomer As fChooseCustomer

			' Customer number -1 marks "nothing chosen"; a non-negative number afterwards means
			' the chooser produced a real customer.
			Dim oEmptyCustomer As New DatabaseLib.Customer
			oEmptyCustomer.CustomerNumber = -1
			Dim oCurrentObject As Object = oEmptyCustomer
			Dim oDataContext As System.Data.Linq.DataContext = Me.DataContext
			Dim oBaseForm As Base.fBaseForm = Me

			frmChooseCustomer = New fChooseCustomer(oCurrentObject, oDataContext, oBaseForm)

			' The chooser first tries to resolve the typed text directly, and the dialog opens
			' only if that fails.
			If Not frmChooseCustomer.SelectObjectByText(CommonLib.Conversions.ConvStr(Me.txtSearchCustomer.Text, "")) Then
				frmChooseCustomer.ShowDialog()

			End If

			If frmChooseCustomer.TargetObject IsNot Nothing AndAlso (DirectCast(frmChooseCustomer.TargetObject, DatabaseLib.Customer)).CustomerNumber >= 0 Then
				oEmptyCustomer = DirectCast(frmChooseCustomer.TargetObject, DatabaseLib.Customer)

				Me.SetSearchedCustomer(oEmptyCustomer)
				Me.SearchTasks(SearchCustomer)

				Me.grdTasksSearch1.Focus()

			Else
				' The filter is cleared, but the typed text stays in the box.
				Me.SearchCustomer = Nothing

			End If

		End If

	End Sub

	Public Sub SetSearchedCustomer(ByVal oSelectedCustomer As DatabaseLib.Customer)

		' For example, customer 123 shows as "(123)".
		Me.lblCustomerNumber.Text = "(" & oSelectedCustomer.CustomerNumber & ")"
		Me.txtSearchCustomer.Text = oSelectedCustomer.CustomerName1
		Me.SearchCustomer = oSelectedCustomer

	End Sub

	Private Sub txtSearchCustomer_GotFocus(sender As Object, e As EventArgs) Handles txtSearchCustomer.GotFocus, txtSearchCustomer.MouseClick
		Me.txtSearchCustomer.SelectAll()

	End Sub


	Private Sub grdTasksSearch1_KeyDown(sender As Object, e As KeyEventArgs) Handles grdTasksSearch1.KeyDown
		If e.KeyCode = Keys.Enter Then
			e.Handled = True

			' Enter on the grid's new-row placeholder creates a task; on any other row it edits
			' that row's task.
			If Me.grdTasksSearch1.CurrentRow.IsNewRow Then

				CreateNewTask()

			Else
				EditCurrentRowTask(Me.grdTasksSearch1)

			End If
		ElseIf e.Control Then
			e.Handled = True

			txtSearchCustomer.Focus()

		End If

	End Sub

	''' <summary>
	''' Ctrl+Plus and Ctrl+Space, raised by the base form, both start a new task.
	''' </summary>
	Public Sub CreateNewShortcut() Handles Me.KeyDownCtrlPlus, Me.KeyDownCtrlSpace

		Me.CreateNewTask()

	End Sub


	Private Sub fTaskList_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

		Me.txtSearchCustomer.Focus()

	End Sub

	Private Sub btnInvoice_Click(sender As System.Object, e As System.EventArgs) Handles btnInvoice.Click

		Try

			' Only rows of the latest search can be invoiced, since the marked tasks are taken
			' from WorkerTasks; of the billable tasks, those ticked (Accepted) in "Valitse" are invoiced.
			Dim TasksToInvoice = (From t In Me.WorkerTasks Where (t.TaskInvoiceBit = True) And (t.Accepted = True)).ToList()

			' The product code, the two combo indexes and the date-text flag shape the invoice
			' lines built from the selected tasks.
			Dim oInvoice As DatabaseLib.Invoice = DatabaseLib.Invoice.CreateInvoiceFromTasks(Me.txtProductCode.Text, TasksToInvoice, Me.cmbProductNameText.SelectedIndex, Me.chkAddProductNameDateText.Checked, Me.cmbProductInfoText.SelectedIndex, Me.DataContext)
			oInvoice.DoSavingOperations(DataContext)

			' Invoice creation, saving operations and task changes are persisted in one submit;
			' any exception in the block goes to ShowError.
			Me.DataContext.SubmitChanges()
			MsgBox("Lasku muodostettu onnistuneesti. Laskunumero: " & oInvoice.InvoiceNumber)

			' Re-queries the database so the grid shows the state after the submit.
			Me.SearchTasks()

		Catch ex As Exception
			ShowError(ex, "Virhe tapahtumien laskun muodostamisessa")

		End Try

	End Sub
End Class
