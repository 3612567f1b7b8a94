' Shows a week-style calendar of tasks for one customer or one person, lets the user create, move,
' delete, copy and decorate entries, and saves them through a single database context owned by the
' form. A constructor picks the customer or person and builds BaseQuery. On load and on each
' navigation, LoadCalendarTasks combines that query's results for the chosen range with the
' unsaved Insertedtasks list and fills the calendar and the grid. Calendar events keep
' Insertedtasks and the unsaved-changes flag up to date until SaveChanges submits everything. The
' _bFinishedLoading flag is turned off while code moves the date range itself, so the change
' handlers do not reload or mark edits in the middle of a move.
Imports CalendarLib
Imports DatabaseLib

Public Class fCustomerCalendar
    Inherits Base.fBaseForm

    ''' <summary>
    ''' Re-reads the customer through the form's own context, so the edits and the SubmitChanges
    ''' call work on entities tracked by that context and not by the caller's.
    ''' </summary>
    Public Sub New(ByVal oCustomer As Customer)
        InitializeComponent()
        DataContext = DatabaseDataContext.GetDatacontext("")
        CurrentCustomer = Customer.GetRecordByCustomerNumber(DataContext, oCustomer.CustomerNumber)
        CreateBaseQuery()
    End Sub

    ''' <summary>
    ''' Person variant of the constructor; it also retitles the form. Customer titles are set in the
    ''' Load handler instead.
    ''' </summary>
    Public Sub New(ByVal oPerson As Person)
        InitializeComponent()
        DataContext = DatabaseDataContext.GetDatacontext("")
        CurrentPerson = Person.GetRecordByPersonNumber(DataContext, oPerson.PersonNumber)
        CreateBaseQuery()
        Me.Text = "Henkilön kalenterimerkinnät"

    End Sub

    ''' <summary>
    ''' The customer takes precedence over the person. If neither is set, BaseQuery keeps its
    ''' previous value (Nothing on first use), and the later loads depend on it.
    ''' </summary>
    Private Sub CreateBaseQuery()
        If Not CurrentCustomer Is Nothing Then
            Me.BaseQuery = Task.GetRecordsByCustomerNumber(Task.GetAllRecords(DataContext), CurrentCustomer.CustomerNumber)
        ElseIf Not CurrentPerson Is Nothing Then
            Me.BaseQuery = Task.GetRecordsByWorkerPersonNumber(Task.GetAllRecords(DataContext), CurrentPerson.PersonNumber)
        End If
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Guard flag: when False, the picker, month view and item-date handlers skip their work, so
    ''' programmatic range changes do not cascade into reloads or unsaved-edit marks.
    ''' </summary>
    Private _bFinishedLoading As Boolean = False
    ''' <summary>
    ''' Read by CheckUserSavedChanges; only UserHasUnsavedEdits writes it, so it stays in step with
    ''' the save button colour.
    ''' </summary>
    Private _bHasUnsavedChanges As Boolean = False
    Private m_oDataContext As DatabaseDataContext

    Property DataContext() As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Private m_oCustomer As Customer

    Property CurrentCustomer() As Customer
        Get
            Return m_oCustomer
        End Get
        Set(value As Customer)
            m_oCustomer = value
        End Set
    End Property

    Private m_oPerson As Person

    Property CurrentPerson() As Person
        Get
            Return m_oPerson
        End Get
        Set(value As Person)
            m_oPerson = value
        End Set
    End Property

    ''' <summary>
    ''' Set to the calendar item under the context menu when the menu opens; it is Nothing when the
    ''' menu opens over empty space.
    ''' </summary>
    Private _oContextItem As CalendarLib.CalendarItem = Nothing

    Private m_lsttasks As CalendarItemCollection = Nothing
    ''' <summary>
    ''' Points at oCalendar1.Items after Load, so the grid and the calendar share the same
    ''' collection of calendar items.
    ''' </summary>
    Property tasks() As CalendarItemCollection
        Get
            Return m_lsttasks
        End Get
        Set(value As CalendarItemCollection)
            m_lsttasks = value
        End Set
    End Property

    ''' <summary>
    ''' Tasks created in this form and not yet submitted. They are merged into every load and into
    ''' the bolded month days, removed on delete, and cleared after a successful save.
    ''' </summary>
    Private m_lstInsertedtasks As New List(Of Task)
    Property Insertedtasks() As List(Of Task)
        Get
            Return m_lstInsertedtasks
        End Get
        Set(value As List(Of Task))
            m_lstInsertedtasks = value
        End Set
    End Property

    Private m_oBaseQuery As IQueryable(Of Task)
    Property BaseQuery() As IQueryable(Of Task)
        Get
            Return m_oBaseQuery
        End Get
        Set(value As IQueryable(Of Task))
            m_oBaseQuery = value
        End Set
    End Property

#End Region

    Private Sub fCustomerCalendar_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim dtMonday As DateTime
        Dim dtSunday As DateTime

        ' Must run before LoadCalendarTasks binds grdTasks to tasks, or the grid would be bound to
        ' Nothing.
        tasks = oCalendar1.Items

        ' Custom tasks data grid
        ControlLib.DatagridViewController.SetTasksCalendarDatagridView(grdTasks)
        grdAllTasks.ReadOnly = True
        ControlLib.DatagridViewController.SetTasksCalendarDatagridView(grdAllTasks)

        SetDefaultFilterTimerange()

        If Not SplashScreen Is Nothing Then
            SplashScreen.Hide()
        End If

        oCalendar1.TimeUnitsOffset = -12

        ' DayOfWeek counts Sunday as 0. On a Wednesday (3) this gives the date minus 2 days and
        ' plus 4 days. On a Sunday (0) it gives the following Monday to Sunday.
        dtMonday = Now.Date.AddDays(1 - Now.DayOfWeek)
        dtSunday = Now.Date.AddDays(7 - Now.DayOfWeek)

        ' These assignments replace the values from SetDefaultFilterTimerange. _bFinishedLoading
        ' is still False here, so the picker handler does not reload yet.
        dtpTimerangeStart.Value = dtMonday
        dtpTimerangeEnd.Value = dtSunday

        UpdateMonthviewSelection()
        oCalendar1.SetViewRange(MonthView1.SelectionStart, MonthView1.SelectionEnd)
        ' Handlers are enabled only after the initial range is in place. The save button is then
        ' reset to the saved state before the first load.
        _bFinishedLoading = True
        UserHasUnsavedEdits(False)

        oCalendar1.SetHighlightRanges()

        LoadCalendarTasks()

        ' Bolds task days in the month view; this needs BaseQuery from the constructor.
        LoadSelectedCustomersTaskDates()
        If Not CurrentCustomer Is Nothing Then
            Me.Text = String.Concat(Me.Text, " - ", CurrentCustomer.CustomerNameAndNumber)
        End If

    End Sub


    ''' <summary>
    ''' Both values are overwritten by the Load handler right after this call.
    ''' </summary>
    Private Sub SetDefaultFilterTimerange()
        dtpTimerangeStart.Value = Now.AddDays(7)
        dtpTimerangeEnd.Value = Now.AddDays(-30).AddHours(23).AddMinutes(59).AddSeconds(59)

    End Sub

    Private Sub btnNextTimeline_Click(sender As Object, e As EventArgs) Handles btnNextTimeline.Click
        Dim iDayDifference As Integer
        oCalendar1.ClearSelectedComponents()

        ' DateDiff counts whole day boundaries. A range from a Monday to the next Sunday gives 6,
        ' plus 1 is 7, so the range moves by exactly one week.
        iDayDifference = DateDiff(DateInterval.Day, dtpTimerangeStart.Value, dtpTimerangeEnd.Value) + 1

        ' The guard stops dtpTimerangeStart_ValueChanged from reloading after the first picker
        ' change, while the end picker still holds the old value. One load runs at the end
        ' instead.
        _bFinishedLoading = False
        dtpTimerangeStart.Value = DateAdd(DateInterval.Day, iDayDifference, dtpTimerangeStart.Value)
        dtpTimerangeEnd.Value = DateAdd(DateInterval.Day, iDayDifference, dtpTimerangeEnd.Value)
        _bFinishedLoading = True

        MonthView1.ViewStart = dtpTimerangeStart.Value
        UpdateMonthviewSelection()

        LoadCalendarTasks()
    End Sub

    Private Sub btnPreviousTimeline_Click(sender As Object, e As EventArgs) Handles btnPreviousTimeline.Click
        Dim iDayDifference As Integer
        oCalendar1.ClearSelectedComponents()

        ' Same span as the forward button with the sign flipped. A 7-day range moves back 7 days.
        iDayDifference = -(DateDiff(DateInterval.Day, dtpTimerangeStart.Value, dtpTimerangeEnd.Value) + 1)

        _bFinishedLoading = False
        dtpTimerangeStart.Value = DateAdd(DateInterval.Day, iDayDifference, dtpTimerangeStart.Value)
        dtpTimerangeEnd.Value = DateAdd(DateInterval.Day, iDayDifference, dtpTimerangeEnd.Value)
        _bFinishedLoading = True

        MonthView1.ViewStart = dtpTimerangeStart.Value
        UpdateMonthviewSelection()

        LoadCalendarTasks()
    End Sub

    ''' <summary>
    ''' The save button colour is the only visible unsaved-changes indicator: red means pending
    ''' edits, green means saved.
    ''' </summary>
    Private Sub UserHasUnsavedEdits(ByVal bHasUnsavedEdits As Boolean)
        _bHasUnsavedChanges = bHasUnsavedEdits
        If bHasUnsavedEdits Then
            btnSave.BackColor = Color.PaleVioletRed
        Else
            btnSave.BackColor = Color.LightGreen
        End If
    End Sub

#Region "Timeline monthview"
    ''' <summary>
    ''' Writes the month view's selection fields directly from the pickers, repaints it, then hands
    ''' its selection to the calendar as the visible range.
    ''' </summary>
    Private Sub UpdateMonthviewSelection()
        MonthView1._selectionStart = dtpTimerangeStart.Value
        MonthView1._selectionEnd = dtpTimerangeEnd.Value

        MonthView1.Invalidate()

        oCalendar1.SetViewRange(MonthView1.SelectionStart, MonthView1.SelectionEnd)

        oCalendar1.UpdateSelectionElements()
    End Sub

    Private Sub dtpTimerangeStart_ValueChanged(sender As Object, e As EventArgs) Handles dtpTimerangeStart.ValueChanged
        ' Runs only for user edits. Navigation buttons and month-view selection clear the guard
        ' while they set the pickers.
        If _bFinishedLoading = True Then
            oCalendar1.ClearSelectedComponents()
            MonthView1.ViewStart = dtpTimerangeStart.Value
            UpdateMonthviewSelection()

            Me.UpdateMonthviewSelection()
            Me.LoadCalendarTasks()

        End If
    End Sub

#End Region

    Public Sub LoadCalendarTasks()

        Try
            Cursor = Cursors.WaitCursor
            oCalendar1.Items.Clear()

            ' The end is widened to the last second of the end day. An end value of 14:30 on some
            ' day becomes 23:59:59 of that day, so tasks later on that day are included.
            Dim oNewTasks = Task.GetTasksByDateRange(BaseQuery, dtpTimerangeStart.Value.Date, dtpTimerangeEnd.Value.Date.AddDays(1).AddSeconds(-1), DataContext)
            Dim lstTasks As List(Of Task) = oNewTasks.ToList
            ' Lisää myös ne merkinnät Insertedtaskista, jotka kuuluvat valittuun asiakkaaseen/henkilöön
            If Not CurrentCustomer Is Nothing Then
                lstTasks.AddRange(Insertedtasks.Select(Function(w) w).Where(Function(w) w.CustomerNumber = CurrentCustomer.CustomerNumber).ToList)

            ElseIf Not CurrentPerson Is Nothing Then
                lstTasks.AddRange(Insertedtasks.Select(Function(w) w).Where(Function(w) w.PersonNumber = CurrentPerson.PersonNumber).ToList)

            End If


            If lstTasks.Count > 0 Then
                AddTasksToCalendar(lstTasks)
            End If

            ' Rebinding after every load lets the grid show the items just added to the calendar.
            grdTasks.DataSource = tasks
            grdTasks.AutoResizeRows()

            PlaceItems()

            oCalendar1.UpdateLayout()

        Catch ex As Exception
            ' Any load failure is shown as the full exception text. The cursor is still reset
            ' after the Try block.
            MessageBox.Show(ex.ToString)

        End Try

        Cursor = Cursors.Default

    End Sub

    Private Sub calendar1_LoadItems(ByVal sender As Object, ByVal e As CalendarLib.CalendarLoadEventArgs) Handles oCalendar1.LoadItems
        Me.PlaceItems()
    End Sub

    Private Sub PlaceItems()


    End Sub

    ''' <summary>
    ''' Opens the first selected item's task when something is selected. Otherwise it turns the
    ''' selected time range into new tasks stamped with the current user's person number and queues
    ''' each task for insert on the context.
    ''' </summary>
    Protected Sub OnCalendarDoubleClick(sender As Object, e As EventArgs) Handles oCalendar1.DoubleClick
        ' Double click creates new tasks on selected timerange or opens 
        ' selected tasks original view-window
        Dim lstSelectedItems As List(Of CalendarItem) = oCalendar1.GetSelectedItems().ToList()
        If lstSelectedItems.Count > 0 Then
            ' The first selected item must be a cCalendarTask; CType throws for any other item
            ' type.
            Dim oTask As Task = CType(lstSelectedItems(0), cCalendarTask).Task
            If Not oTask Is Nothing Then
                Dim oView As New fCustomerTask(oTask)
                oView.Show()
            End If
        Else
            Dim lstCalendarTasks As List(Of cCalendarTask) = oCalendar1.CreateItemOnSelection(String.Empty, False, True, UserPerson(True).PersonNumber)
            For Each oCalendartask As cCalendarTask In lstCalendarTasks
                DataContext.Tasks.InsertOnSubmit(oCalendartask.Task)
            Next

        End If
    End Sub

    Private Sub contextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Finds the item under the menu's screen position, then decides between showing the menu
        ' and creating entries.
        _oContextItem = oCalendar1.ItemAt(ContextMenuStrip1.Bounds.Location)

        ' Right-clicking empty space with more than one selected time element creates entries for
        ' that range. The new tasks are added to the customer's or person's task collection, and
        ' the menu is cancelled so it does not appear.
        If _oContextItem Is Nothing AndAlso oCalendar1._selectedElements.Count > 1 Then
            Dim lstCalendarTasks As List(Of cCalendarTask) = oCalendar1.CreateItemOnSelection(String.Empty, False, True, UserPerson(True).PersonNumber)
            For Each oCalendartask As cCalendarTask In lstCalendarTasks
                If Not CurrentCustomer Is Nothing Then
                    CurrentCustomer.Tasks.Add(oCalendartask.Task)
                End If
                If Not CurrentPerson Is Nothing Then
                    CurrentPerson.Tasks.Add(oCalendartask.Task)
                End If
            Next
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Every new cCalendarTask gets its subject from the description box (copies keep theirs) and
    ''' is linked to the current customer or person. For a person, a TaskPerson row with the
    ''' person's name and number is added too. The task then goes into Insertedtasks so reloads and
    ''' bolded days include it before saving.
    ''' </summary>
    Private Sub calendar1_ItemCreated(ByVal sender As Object, ByVal e As CalendarLib.CalendarItemCancelEventArgs) Handles oCalendar1.ItemCreated
        If TypeOf e.Item Is cCalendarTask Then
            UserHasUnsavedEdits(True)
            Dim oCalendarTask As cCalendarTask = CType(e.Item, cCalendarTask)
            If Not oCalendarTask.IsCopied Then
                oCalendarTask.TaskSubject = txtNewItemWorkhourDescription.Text
            End If

            If Not CurrentCustomer Is Nothing Then
                oCalendarTask.Task.Customer = CurrentCustomer
            End If

            If Not CurrentPerson Is Nothing Then
                oCalendarTask.Task.Person = CurrentPerson

                Dim oTaskPerson As New TaskPerson()
                oTaskPerson.m_strPersonName = CurrentPerson.PersonName
                oTaskPerson.PersonNumber = CurrentPerson.PersonNumber
                oCalendarTask.Task.TaskPersons.Add(oTaskPerson)

            End If

            Insertedtasks.Add(oCalendarTask.Task)

        End If
    End Sub

    ''' <summary>
    ''' Moves and resizes done by the user mark the form dirty. Date changes made while the guard is
    ''' off are ignored.
    ''' </summary>
    Private Sub CalendarItemDateChanged() Handles oCalendar1.ItemDatesChanged
        If _bFinishedLoading Then
            UserHasUnsavedEdits(True)
        End If
    End Sub

    ''' <summary>
    ''' Each task is wrapped as a calendar item and invalidated one by one; the layout pass runs
    ''' once after all items are added.
    ''' </summary>
    Private Sub AddTasksToCalendar(lstTasks As List(Of Task))
        Dim oCalendarTask As cCalendarTask
        For Each oTask In lstTasks
            oCalendarTask = cCalendarTask.ConvertFromTask(oCalendar1, oTask)
            oCalendar1.Items.Add(oCalendarTask)
            oCalendar1.Invalidate(oCalendarTask)
        Next

        oCalendar1.Renderer.PerformItemsLayout()

    End Sub

    Private Sub Task_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
    End Sub

    ''' <summary>
    ''' Redraws the grid after a drag or resize so it shows the item's new times.
    ''' </summary>
    Private Sub calendar1_ItemMouseUp(ByVal sender As Object, ByVal e As CalendarLib.CalendarItemEventArgs) Handles oCalendar1.ItemMouseUp
        Me.grdTasks.Refresh()
    End Sub

    Private Sub calendar1_ItemMouseHover(ByVal sender As Object, ByVal e As CalendarLib.CalendarItemEventArgs) Handles oCalendar1.ItemMouseHover

    End Sub

    ''' <summary>
    ''' Finds the grid row whose bound object is this exact calendar item (a reference match) and
    ''' makes it the only selected row. Nothing changes if the item is not in the grid.
    ''' </summary>
    Private Sub calendar1_ItemClick(ByVal sender As Object, ByVal e As CalendarLib.CalendarItemEventArgs) Handles oCalendar1.ItemClick
        If Not (e.Item Is Nothing) AndAlso TypeOf e.Item Is cCalendarTask Then
            Dim fr = CType(e.Item, cCalendarTask)
            'Nopea haku select-lausetta käyttämällä
            Dim row = (From d In grdTasks.Rows.Cast(Of Object)()
                       Where CType(d, DataGridViewRow).DataBoundItem Is fr
                       Select CType(d, DataGridViewRow)).FirstOrDefault

            If Not row Is Nothing Then
                grdTasks.ClearSelection()
                row.Selected = True
            End If

        End If

    End Sub

    Private Sub hourToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Hours1
    End Sub

    Private Sub minutesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes30
    End Sub

    Private Sub toolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes15
    End Sub

    Private Sub minutesToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes6
    End Sub

    Private Sub minutesToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes10
    End Sub

    Private Sub minutesToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes5
    End Sub

    ''' <summary>
    ''' This handler and the other colour, pattern and image-alignment handlers below apply to every
    ''' selected item and invalidate each one so it repaints.
    ''' </summary>
    Private Sub redTagToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.ApplyColor(Color.Red)
            oCalendar1.Invalidate(item)
        Next
    End Sub

    Private Sub yellowTagToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.ApplyColor(Color.Gold)
            oCalendar1.Invalidate(item)
        Next

    End Sub

    Private Sub greenTagToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.ApplyColor(Color.Green)
            oCalendar1.Invalidate(item)
        Next

    End Sub

    Private Sub blueTagToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.ApplyColor(Color.DarkBlue)
            oCalendar1.Invalidate(item)
        Next
    End Sub


    Private Sub editItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MuokkaaToolStripMenuItem.Click
        Dim lstCalendarItem As List(Of CalendarItem) = oCalendar1.GetSelectedItems.ToList
        If lstCalendarItem.Count > 0 Then
            Dim oTask As Task = CType(lstCalendarItem(0), cCalendarTask).Task
            If Not oTask Is Nothing Then
                Dim oView As New fCustomerTask(oTask)
                oView.Show()
            End If
        End If

    End Sub


    Private Sub PoistaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PoistaToolStripMenuItem.Click
        oCalendar1.DeleteSelectedItems()
        UserHasUnsavedEdits(True)

    End Sub


    ''' <summary>
    ''' Copies only the first selected task. The copy is queued and submitted at once, before its
    ''' editor opens. SaveChanges submits all other pending changes in the context too.
    ''' </summary>
    Private Sub KopioiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KopioiToolStripMenuItem.Click
        Dim lstCalendarItem As List(Of CalendarItem) = oCalendar1.GetSelectedItems.ToList
        If lstCalendarItem.Count > 0 Then
            Dim oTask As Task = CType(lstCalendarItem(0), cCalendarTask).Task
            If Not oTask Is Nothing Then

                Dim oDuplicate As Task = Task.Duplicate(oTask, DataContext)
                DataContext.Tasks.InsertOnSubmit(oDuplicate)

                SaveChanges()

                Dim oView As New fCustomerTask(oDuplicate)
                oView.Show()
            End If
        End If

    End Sub
    ''' <summary>
    ''' The colour dialog is disposed by Using after the chosen colour has been applied.
    ''' </summary>
    Private Sub otherColorTagToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Using d = New ColorDialog()
            If d.ShowDialog() = DialogResult.OK Then
                For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
                    item.ApplyColor(d.Color)
                    oCalendar1.Invalidate(item)
                Next

            End If
        End Using

    End Sub

    Private Sub calendar1_ItemDoubleClick(ByVal sender As Object, ByVal e As CalendarLib.CalendarItemEventArgs) Handles oCalendar1.ItemDoubleClick
    End Sub

    ''' <summary>
    ''' The cast assumes every deleted item is a cCalendarTask. After queuing the delete, the item
    ''' is also removed from the shared collection, so the grid drops the row.
    ''' </summary>
    Private Sub calendar1_ItemDeleted(ByVal sender As Object, ByVal e As CalendarLib.CalendarItemEventArgs) Handles oCalendar1.ItemDeleted
        Dim oTaskItem As cCalendarTask = CType(e.Item, cCalendarTask)
        ' An unsaved entry made from the context menu is not queued yet; queuing it lets the delete
        ' cancel its insert.
        If Insertedtasks.Remove(oTaskItem.Task) Then DataContext.Tasks.InsertOnSubmit(oTaskItem.Task)
        DataContext.Tasks.DeleteOnSubmit(oTaskItem.Task)

        Me.tasks.Remove(oTaskItem)

    End Sub

    ''' <summary>
    ''' Narrows only the calendar to the clicked day; the pickers and the month view keep their
    ''' range.
    ''' </summary>
    Private Sub calendar1_DayHeaderClick(ByVal sender As Object, ByVal e As CalendarLib.CalendarDayEventArgs) Handles oCalendar1.DayHeaderClick
        oCalendar1.SetViewRange(e.CalendarDay.Date, e.CalendarDay.Date)
    End Sub

    Private Sub diagonalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.Pattern = Drawing2D.HatchStyle.ForwardDiagonal
            item.PatternColor = Color.Red
            oCalendar1.Invalidate(item)
        Next
    End Sub

    Private Sub verticalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.Pattern = Drawing2D.HatchStyle.Vertical
            item.PatternColor = Color.Red
            oCalendar1.Invalidate(item)
        Next
    End Sub

    Private Sub horizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.Pattern = Drawing2D.HatchStyle.Horizontal
            item.PatternColor = Color.Red
            oCalendar1.Invalidate(item)
        Next
    End Sub

    Private Sub hatchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.Pattern = Drawing2D.HatchStyle.DiagonalCross
            item.PatternColor = Color.Red
            oCalendar1.Invalidate(item)
        Next
    End Sub

    ''' <summary>
    ''' Leaves the hatch style set and sets the pattern colour to Color.Empty.
    ''' </summary>
    Private Sub noneToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.Pattern = Drawing2D.HatchStyle.DiagonalCross
            item.PatternColor = Color.Empty
            oCalendar1.Invalidate(item)
        Next
    End Sub

    ''' <summary>
    ''' The month-view selection handler only syncs the range, so the tasks are reloaded here once
    ''' the mouse button is released.
    ''' </summary>
    Private Sub MonthView1_MouseUp(sender As Object, e As MouseEventArgs) Handles MonthView1.MouseUp
        LoadCalendarTasks()
    End Sub

    Private Sub monthView1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MonthView1.SelectionChanged
        If _bFinishedLoading = True Then
            ' Both ends must be past year 1900 before they are used, which filters out default or
            ' unset DateTime values in the selection.
            If MonthView1.SelectionStart.Year > 1900 And MonthView1.SelectionEnd.Year > 1900 Then
                oCalendar1.SetViewRange(MonthView1.SelectionStart, MonthView1.SelectionEnd)
                ' The guard keeps dtpTimerangeStart_ValueChanged from reloading while the pickers
                ' are set. Comparing first skips assignments that would not change anything.
                _bFinishedLoading = False
                If MonthView1.SelectionStart <> dtpTimerangeStart.Value Then
                    dtpTimerangeStart.Value = MonthView1.SelectionStart
                End If
                If MonthView1.SelectionEnd <> dtpTimerangeEnd.Value Then
                    dtpTimerangeEnd.Value = MonthView1.SelectionEnd
                End If
                _bFinishedLoading = True
            End If

        End If
    End Sub

    Private Sub northToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.ImageAlign = CalendarLib.CalendarItemImageAlign.Top
            oCalendar1.Invalidate(item)
        Next
    End Sub

    Private Sub eastToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.ImageAlign = CalendarLib.CalendarItemImageAlign.right
            oCalendar1.Invalidate(item)
        Next
    End Sub

    Private Sub southToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.ImageAlign = CalendarLib.CalendarItemImageAlign.Bottom
            oCalendar1.Invalidate(item)
        Next
    End Sub

    Private Sub westToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
            item.ImageAlign = CalendarLib.CalendarItemImageAlign.left
            oCalendar1.Invalidate(item)
        Next
    End Sub

    ''' <summary>
    ''' One Image object loaded from the chosen file is shared by all selected items.
    ''' </summary>
    Private Sub selectImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Using d = New OpenFileDialog()
            d.Filter = "*.gif|*.gif|*.png|*.png|*.jpg|*.jpg"
            If d.ShowDialog(Me) = DialogResult.OK Then
                Dim img As Image = Image.FromFile(d.FileName)
                For Each item As CalendarLib.CalendarItem In oCalendar1.GetSelectedItems()
                    item.Image = img
                    oCalendar1.Invalidate(item)
                Next
            End If
        End Using

    End Sub

#Region "Handle save of changes"

    ''' <summary>
    ''' Replaces the context, so inserts and deletes still pending in the old context are not
    ''' carried over. The customer or person is re-read through the new context before the query is
    ''' rebuilt and the tasks are reloaded.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        DataContext = DatabaseDataContext.GetDatacontext("")
        If Not CurrentCustomer Is Nothing Then
            CurrentCustomer = Customer.GetRecordByCustomerNumber(DataContext, CurrentCustomer.CustomerNumber)
        End If
        If Not CurrentPerson Is Nothing Then
            CurrentPerson = Person.GetRecordByPersonNumber(DataContext, CurrentPerson.PersonNumber)
        End If
        CreateBaseQuery()
        LoadCalendarTasks()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            SaveChanges()

        Catch ex As Exception
            MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Yes saves and returns True, No returns True without saving, and Cancel returns False. When
    ''' nothing is pending it returns True without asking.
    ''' </summary>
    Private Function CheckUserSavedChanges() As Boolean
        Dim oResult As MsgBoxResult
        If _bHasUnsavedChanges Then

            oResult = MsgBox("Tallennetaanko tallentamattomat muutokset?", MsgBoxStyle.YesNoCancel)

            If oResult = MsgBoxResult.Yes Then
                SaveChanges()
                Return True

            ElseIf oResult = MsgBoxResult.No Then
                Return True

            Else
                Return False

            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' SubmitChanges writes every pending insert, update and delete in the context at once. Only
    ''' after it succeeds are Insertedtasks cleared, the button turned green and the bolded days
    ''' rebuilt. On failure all of these stay as they were and the error is shown here.
    ''' </summary>
    Private Sub SaveChanges()
        Try
            DataContext.SubmitChanges()
            Me.Insertedtasks.Clear()

            Me.UserHasUnsavedEdits(False)

            LoadSelectedCustomersTaskDates()

        Catch ex As Exception
            MsgBox("Virhe tietojen tallennuksessa: " & ex.Message & vbCrLf)

        End Try
    End Sub

    ''' <summary>
    ''' Starts from the dates of all tasks in BaseQuery. It then adds the start dates (time
    ''' stripped) of pending tasks for the current customer or person; pending tasks with no start
    ''' date are skipped.
    ''' </summary>
    Private Sub LoadSelectedCustomersTaskDates()
        Cursor = Cursors.WaitCursor
        MonthView1.BoldedDays = Task.GetAllTaskDates(BaseQuery).ToList

        If Not CurrentCustomer Is Nothing AndAlso CurrentCustomer.CustomerNumber > 0 Then

            ' Lisää myös ne merkinnät Insertedtaskista, jotka kuuluvat valittuun asiakkaaseen/henkilöön
            If Insertedtasks.Count > 0 Then
                MonthView1.BoldedDays.AddRange(Insertedtasks.Where(Function(w) w.CustomerNumber = CurrentCustomer.CustomerNumber AndAlso Not w.TaskDateStart Is Nothing).Select(Function(w) CDate(w.TaskDateStart).Date))
            End If

            ' Lisää myös ne merkinnät Insertedtaskista, jotka kuuluvat valittuun asiakkaaseen/henkilöön
        ElseIf Not CurrentPerson Is Nothing AndAlso CurrentPerson.PersonNumber > 0 Then
            If Insertedtasks.Count > 0 Then
                MonthView1.BoldedDays.AddRange(Insertedtasks.Where(Function(w) w.PersonNumber = CurrentPerson.PersonNumber AndAlso Not w.TaskDateStart Is Nothing).Select(Function(w) CDate(w.TaskDateStart).Date))

            End If
        Else
            ' With no customer or person having a positive number, no days are bolded at all.
            MonthView1.BoldedDays = New List(Of Date)
        End If
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' When auto-save is ticked, leaving the form for another window submits the pending changes.
    ''' </summary>
    Private Sub fMain_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        If _bFinishedLoading AndAlso chkAutoSave.Checked Then
            SaveChanges()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' e.RowIndex is -1 for the header row, so the check keeps header double-clicks from reaching
    ''' the row lookup.
    ''' </summary>
    Private Sub grdTasks_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdTasks.CellMouseDoubleClick
        ' Avaa valitun merkinnän omaan pop-up ikkunaansa
        If grdTasks.SelectedCells.Count > 0 AndAlso e.RowIndex >= 0 Then
            Dim oTask As cCalendarTask = CType(grdTasks.Rows(e.RowIndex).DataBoundItem, cCalendarTask)
            Dim oTaskView As New fCustomerTask(oTask.Task)
            oTaskView.Show()
        End If
    End Sub

    ''' <summary>
    ''' Maps the combo box index to a time scale. Any other index, such as -1 when nothing is
    ''' selected, leaves the scale unchanged.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case ComboBox1.SelectedIndex
            Case 0
                oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes10
            Case 1
                oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes15
            Case 2
                oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes30
            Case 3
                oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Hours1
        End Select
    End Sub


End Class
