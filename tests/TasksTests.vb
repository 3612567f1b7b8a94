Imports System.Windows.Forms
Imports DatabaseLib
Imports Perhonen
Imports Xunit

' The task forms and classes of the program, and the product import. The tests that use the
' database run against the SQL Server stand-in that CI starts (127.0.0.1,1433);
' the forms need a display (the run is wrapped in xvfb-run).
Public Class TasksTests

    ''' <summary>
    ''' Shared across all tests in the run, so the seeding below runs once; later calls only fetch a
    ''' context and set the user again.
    ''' </summary>
    Private Shared m_bDatabaseReady As Boolean

    ''' <summary>
    ''' Logs in as the program does to the test database, made with the program's schema the first
    ''' time, with two persons (the first is the program's user) and a task property.
    ''' </summary>
    Private Shared Function OpenDatabase() As DatabaseDataContext
        ' Each seed row is inserted only when its number is missing, so a database that already
        ' holds persons 9001 and 9002 and property 9001 gets no duplicates; one SubmitChanges
        ' writes whatever was added.
        If Not m_bDatabaseReady Then
            Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
            For Each iPerson As Integer In {9001, 9002}
                If Person.GetRecordByPersonNumber(dc, iPerson) Is Nothing Then
                    dc.Persons.InsertOnSubmit(New Person With {.PersonNumber = iPerson, .PersonName1 = "Testi" & iPerson, .PayrollGroupID = 1, .PersonInUse = True})
                End If
            Next
            If DatabaseLib.Properties.GetRecordByPropertyNumber(dc, 9001) Is Nothing Then
                dc.GetTable(Of DatabaseLib.Properties).InsertOnSubmit(New DatabaseLib.Properties With {.PropertyNumber = 9001, .PropertyDescription = "Kiireellinen", .PropertyShowInTask = True})
            End If
            dc.SubmitChanges()
            m_bDatabaseReady = True
        End If
        ' A fresh context is returned instead of the seeding one. Main.UserPerson is set to person
        ' 9001 on every call, and the first test expects a new task to carry 9001 as its person
        ' and first task person.
        Dim dcUser As DatabaseDataContext = TestDatabase.SharedContext()
        Main.UserPerson = Person.GetRecordByPersonNumber(dcUser, 9001)
        Return dcUser
    End Function

    ''' <summary>
    ''' The name is built from the number CreateNewCustomer gave, so each test's customer has its
    ''' own name. Submitting here stores the customer before any form looks it up.
    ''' </summary>
    Private Shared Function NewCustomer(dc As DatabaseDataContext) As Customer
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        oCustomer.CustomerName1 = "Asiakas " & oCustomer.CustomerNumber
        dc.SubmitChanges()
        Return oCustomer
    End Function

    ''' <summary>
    ''' The controller methods show the form without returning it, so the newest open fCustomerTask
    ''' is taken; with no such form open, Last throws and the test fails.
    ''' </summary>
    Private Shared Function OpenTaskForm() As fCustomerTask
        Return Application.OpenForms.OfType(Of fCustomerTask).Last
    End Function

    ''' <summary>
    ''' Sorted so that the comparisons with expected arrays do not depend on the order of
    ''' TaskPersons.
    ''' </summary>
    Private Shared Function PersonNumbers(oTask As DatabaseLib.Task) As Integer()
        Return oTask.TaskPersons.Select(Function(tp) tp.PersonNumber).OrderBy(Function(i) i).ToArray
    End Function

    <Fact>
    Public Sub NewTaskForACustomerIsSavedWithItsPersonsPropertiesAndInvoicingTime()
        ' Flow: the controller opens a new task for the customer, the test fills the form as a
        ' user would and saves, then reads the task back from a separate context.
        Dim dc As DatabaseDataContext = OpenDatabase()
        Dim oCustomer As Customer = NewCustomer(dc)

        TaskController.AddNewTaskToCustomer(oCustomer)
        Using oForm As fCustomerTask = OpenTaskForm()
            ' The person form adds its person after the task form is shown.
            oForm.TaskPersons.Add(New TaskPerson With {.PersonNumber = 9002, .m_strPersonName = "Testi9002"})
            Assert.Equal(oCustomer.CustomerName1, FindControl(Of TextBox)(oForm, "txtCustomerName").Text)
            FindControl(Of TextBox)(oForm, "txtTaskSubject").Text = "Soita asiakkaalle"
            ' Written with a decimal comma; the assertion below expects it stored as 1.5.
            FindControl(Of TextBox)(oForm, "txtTaskInvoiceTime").Text = "1,5"
            Dim chklst As CheckedListBox = FindControl(Of CheckedListBox)(oForm, "chklstTaskProperties")
            ' The list items are Properties objects, so the item is found by PropertyNumber and
            ' its index taken from that item. Its position depends on which other properties the
            ' database holds.
            chklst.SetItemChecked(chklst.Items.IndexOf(chklst.Items.Cast(Of DatabaseLib.Properties).First(Function(p) p.PropertyNumber = 9001)), True)
            FindControl(Of Button)(oForm, "btnSave").PerformClick()

            ' A new context from GetDatacontext("") reads from the database, so the assertions see
            ' what was stored, not the form's objects in memory.
            Dim oSaved As DatabaseLib.Task = DatabaseLib.Task.GetRecordByTaskID(DatabaseDataContext.GetDatacontext(""), oForm.CurrentTask.TaskID)
            Assert.Equal("Soita asiakkaalle", oSaved.TaskSubject)
            Assert.Equal(oCustomer.CustomerNumber, oSaved.CustomerNumber.Value)
            Assert.Equal(9001, oSaved.PersonNumber)
            ' 9001 is the user set by OpenDatabase; 9002 is the person added to the form above.
            Assert.Equal({9001, 9002}, PersonNumbers(oSaved))
            Assert.Equal(1.5D, oSaved.TaskInvoiceTime.Value)
            Assert.True(oSaved.TaskProperties.Single(Function(tp) tp.PropertyNumber = 9001).PropertyIsSelected)
        End Using
    End Sub

    <Fact>
    Public Sub EditingASavedTaskChangesStateAndReminderAndAnEmptyCustomerNumberDropsTheCustomer()
        ' The task is stored first, so the form edits a saved task; since the form has its own
        ' copy, the changes reach the database only through Save.
        Dim dc As DatabaseDataContext = OpenDatabase()
        Dim oTask As DatabaseLib.Task = DatabaseLib.Task.CreateNew(9001)
        oTask.TaskSubject = "Muokattava"
        oTask.Customer = NewCustomer(dc)
        dc.Tasks.InsertOnSubmit(oTask)
        dc.SubmitChanges()

        TaskController.ShowTaskForm(oTask)
        Using oForm As fCustomerTask = OpenTaskForm()
            ' The form works on its own copy of the task.
            Assert.NotSame(oTask, oForm.CurrentTask)
            ' The combo's values are state numbers, so the enum is cast to Integer before being
            ' set as SelectedValue.
            FindControl(Of ComboBox)(oForm, "cmbTaskState").SelectedValue = CInt(DatabaseLib.Task.eTaskState.Valmis)
            ' Single: the task made by CreateNew(9001) is expected to carry exactly one task
            ' person on the form.
            oForm.TaskPersons.Single.TaskPersonReminderDate = #5/1/2024#
            ' An empty customer number is expected to be saved as a null CustomerNumber.
            FindControl(Of TextBox)(oForm, "txtCustomerNumber").Text = ""
            FindControl(Of Button)(oForm, "btnSave").PerformClick()
        End Using

        ' oTask.TaskID was filled by the SubmitChanges above, before the form opened.
        Dim oSaved As DatabaseLib.Task = DatabaseLib.Task.GetRecordByTaskID(DatabaseDataContext.GetDatacontext(""), oTask.TaskID)
        Assert.Equal(DatabaseLib.Task.eTaskState.Valmis, CType(oSaved.TaskStateNumber, DatabaseLib.Task.eTaskState))
        Assert.Equal(#5/1/2024#, oSaved.TaskPersons.Single.TaskPersonReminderDate.Value)
        Assert.Null(oSaved.CustomerNumber)
    End Sub

    <Fact>
    Public Sub CopyTaskToNewTaskSavesACopyWithTheSamePersonsAndOpensIt()
        Dim dc As DatabaseDataContext = OpenDatabase()
        Dim oTask As DatabaseLib.Task = DatabaseLib.Task.CreateNew(9001)
        oTask.TaskSubject = "Kopioitava"
        ' The source is in state Meneillään, but the copy is expected to start as Kirjattu.
        oTask.TaskStateNumber = DatabaseLib.Task.eTaskState.Meneillään
        oTask.TaskPersons.Add(New TaskPerson With {.PersonNumber = 9002})
        dc.Tasks.InsertOnSubmit(oTask)
        dc.SubmitChanges()

        ' The copy is made through the test's context dc; the returned task must be the one the
        ' opened form shows.
        Dim oCopy As DatabaseLib.Task = TaskController.CopyTaskToNewTask(oTask, dc)
        Using oForm As fCustomerTask = OpenTaskForm()
            Assert.Equal(oCopy.TaskID, oForm.CurrentTask.TaskID)
        End Using

        Dim oSaved As DatabaseLib.Task = DatabaseLib.Task.GetRecordByTaskID(DatabaseDataContext.GetDatacontext(""), oCopy.TaskID)
        ' A new TaskID shows the copy is a separate row, not the source saved again.
        Assert.NotEqual(oTask.TaskID, oSaved.TaskID)
        Assert.Equal("Kopioitava", oSaved.TaskSubject)
        Assert.Equal(DatabaseLib.Task.eTaskState.Kirjattu, CType(oSaved.TaskStateNumber, DatabaseLib.Task.eTaskState))
        Assert.Equal({9001, 9002}, PersonNumbers(oSaved))
        ' The source keeps its own persons.
        Assert.Equal({9001, 9002}, PersonNumbers(DatabaseLib.Task.GetRecordByTaskID(DatabaseDataContext.GetDatacontext(""), oTask.TaskID)))
    End Sub

    <Fact>
    Public Sub TaskListOfACustomerShowsItsTasksWhoeverWorksOnThem()
        ' The task is made for person 9002 while the user is 9001; the customer's list is expected
        ' to show it anyway.
        Dim dc As DatabaseDataContext = OpenDatabase()
        Dim oCustomer As Customer = NewCustomer(dc)
        Dim oTask As DatabaseLib.Task = DatabaseLib.Task.CreateNew(9002)
        oTask.TaskSubject = "Toisen tehtävä"
        oTask.CustomerNumber = oCustomer.CustomerNumber
        dc.Tasks.InsertOnSubmit(oTask)
        dc.SubmitChanges()

        TaskController.ShowTaskListsForm(oCustomer)
        Using oForm As fTaskList = Application.OpenForms.OfType(Of fTaskList).Last
            ' Same, not Equal: the form keeps the very customer object it was given.
            Assert.Same(oCustomer, oForm.SearchCustomer)
            ' The customer is new in this test, so its one task is the only one the list can show.
            Assert.Equal({oTask.TaskID}, oForm.WorkerTasks.Select(Function(t) t.TaskID).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub ShowTaskOnTheSecondTabOpensTheTaskRightClickedThere()
        ' Two tasks for a new customer, so the second tab's grid has a row other than the one
        ' current on the first tab.
        Dim dc As DatabaseDataContext = OpenDatabase()
        Dim oCustomer As Customer = NewCustomer(dc)
        For Each strSubject As String In {"Ensimmäinen", "Toinen"}
            Dim oTask As DatabaseLib.Task = DatabaseLib.Task.CreateNew(9001)
            oTask.TaskSubject = strSubject
            oTask.CustomerNumber = oCustomer.CustomerNumber
            dc.Tasks.InsertOnSubmit(oTask)
        Next
        dc.SubmitChanges()

        TaskController.ShowTaskListsForm(oCustomer)
        Using oForm As fTaskList = Application.OpenForms.OfType(Of fTaskList).Last
            FindControl(Of TabControl)(oForm, "TabControl1").SelectedIndex = 1
            ' DoEvents lets the tab switch finish so the second grid is shown before its rows are
            ' read.
            Application.DoEvents()
            Dim grd1 As DataGridView = FindControl(Of DataGridView)(oForm, "grdTasksSearch1")
            Dim grd As DataGridView = FindControl(Of DataGridView)(oForm, "grdTasksSearch2")
            ' The task right-clicked on the second tab is not the one selected on the first tab.
            Dim oRow As DataGridViewRow = grd.Rows.Cast(Of DataGridViewRow).First(Function(r) r.DataBoundItem IsNot Nothing AndAlso CType(r.DataBoundItem, DatabaseLib.Task).TaskID <> CType(grd1.CurrentRow.DataBoundItem, DatabaseLib.Task).TaskID)
            ' Raised through the protected method, a right mouse button down at column 1 of that
            ' row stands for the user's right click before the context menu is used.
            Raise(grd, "OnCellMouseDown", New DataGridViewCellMouseEventArgs(1, oRow.Index, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)))
            grd.ContextMenuStrip.Items("popShowTask").PerformClick()
            Using oTaskForm As fCustomerTask = OpenTaskForm()
                Assert.Equal(CType(oRow.DataBoundItem, DatabaseLib.Task).TaskID, oTaskForm.CurrentTask.TaskID)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CalendarSelectionBecomesOneTaskPerDayOverTheSelectedTimes()
        ' With a 30 minute scale each selected element is the start of a half-hour slot.
        Dim oCalendar As New CalendarLib.Calendar With {.TimeScale = CalendarLib.CalendarTimeScale.Minutes30}
        oCalendar.SetViewRange(#3/4/2024#, #3/10/2024#)
        Dim lstCreated As New List(Of CalendarLib.CalendarItem)
        AddHandler oCalendar.ItemCreated, Sub(sender, e) lstCreated.Add(e.Item)
        ' The slots are added out of order, the later day first, to show the result is sorted by
        ' time.
        oCalendar._selectedElements.AddRange({#3/5/2024 9:00:00 AM#, #3/5/2024 9:30:00 AM#, #3/4/2024 9:00:00 AM#, #3/4/2024 9:30:00 AM#})

        ' The third argument True asks for one task per day. Worked example: per day the slots
        ' start at 9:00 and 9:30, so each task runs from 9:00 to 9:30 plus one slot, 10:00, and
        ' the earlier day comes first.
        Dim lstTasks As List(Of cCalendarTask) = oCalendar.CreateItemOnSelection("Palaveri", False, True, 9002)

        ' ItemCreated is raised once for each returned task, in the same order.
        Assert.Equal(lstTasks.Cast(Of CalendarLib.CalendarItem), lstCreated)
        Assert.Equal({#3/4/2024 9:00:00 AM#, #3/5/2024 9:00:00 AM#}, lstTasks.Select(Function(t) t.Task.TaskDateStart.Value))
        Assert.Equal({#3/4/2024 10:00:00 AM#, #3/5/2024 10:00:00 AM#}, lstTasks.Select(Function(t) t.Task.TaskDateEnd.Value))
        Assert.All(lstTasks, Sub(t)
                                 Assert.Equal("Palaveri", t.Task.TaskSubject)
                                 Assert.Equal(9002, t.Task.PersonNumber)
                                 Assert.Equal({9002}, PersonNumbers(t.Task))
                                 Assert.True(t.Selected)
                             End Sub)
        ' The selection became the tasks.
        Assert.Empty(oCalendar._selectedElements)

        ' Without one task per day, one task spans the selection.
        oCalendar._selectedElements.AddRange({#3/6/2024 9:00:00 AM#, #3/7/2024 11:30:00 AM#})
        ' With False the two slots on different days give a single task, from 9:00 on the first
        ' day to 11:30 plus one slot, 12:00, on the second day.
        Dim oSpan As cCalendarTask = oCalendar.CreateItemOnSelection("", False, False, 9002).Single
        Assert.Equal(#3/6/2024 9:00:00 AM#, oSpan.StartDate)
        Assert.Equal(#3/7/2024 12:00:00 PM#, oSpan.EndDate)
    End Sub

    <Fact>
    Public Sub MovingACalendarEntryMovesItsTaskUnlessTheTaskIsDone()
        Dim oCalendar As New CalendarLib.Calendar
        Dim oTask As DatabaseLib.Task = DatabaseLib.Task.CreateNew(9001)
        oTask.TaskDateStart = #3/4/2024 9:00:00 AM#
        ' ConvertFromTask links the entry to the task, so the entry's setters write through to it,
        ' as the assertions below check.
        Dim oEntry As cCalendarTask = cCalendarTask.ConvertFromTask(oCalendar, oTask)

        oEntry.StartDate = #3/5/2024 10:00:00 AM#
        oEntry.EndDate = #3/5/2024 11:00:00 AM#
        oEntry.TaskSubject = "Siirretty"
        Assert.Equal(#3/5/2024 10:00:00 AM#, oTask.TaskDateStart.Value)
        Assert.Equal(#3/5/2024 11:00:00 AM#, oTask.TaskDateEnd.Value)
        Assert.Equal("Siirretty", oEntry.Text)

        ' Once the task is in state Valmis, the StartDate assignment below is expected to leave
        ' the entry's start unchanged.
        oTask.TaskStateNumber = DatabaseLib.Task.eTaskState.Valmis
        oEntry.StartDate = #3/6/2024 10:00:00 AM#
        Assert.Equal(#3/5/2024 10:00:00 AM#, oEntry.StartDate)
    End Sub

    ''' <summary>
    ''' On a customer's calendar the user selects two half hours, opens the context menu (which makes
    ''' the entry), deletes the entry with the Delete key and saves: nothing is stored.
    ''' </summary>
    <Fact>
    Public Sub CalendarEntryDeletedBeforeTheSaveIsNotStored()
        ' OpenDatabase logs in and sets the user before the customer is made; the customer's
        ' number is the filter of the final check.
        Dim oCustomer As Customer = NewCustomer(OpenDatabase())
        Using oForm As New fCustomerCalendar(oCustomer)
            oForm.Show()
            Dim oCalendar As CalendarLib.Calendar = FindControl(Of CalendarLib.Calendar)(oForm, "oCalendar1")
            oCalendar._selectedElements.AddRange({Today.AddHours(9), Today.AddHours(9.5)})
            Raise(oCalendar.ContextMenuStrip, "OnOpening", New System.ComponentModel.CancelEventArgs)
            ' The Delete key acts on the selected entry, so the one entry made by the menu is
            ' selected first.
            oCalendar.Items.Single.Selected = True
            Raise(oCalendar, "OnKeyDown", New KeyEventArgs(Keys.Delete))
            ' Click moves the focus to the save button before clicking, as a user's click would.
            Click(oForm, "btnSave")
        End Using
        Assert.Empty(DatabaseDataContext.GetDatacontext("").Tasks.Where(Function(t) t.CustomerNumber = oCustomer.CustomerNumber))
    End Sub

    <Fact>
    Public Sub TaskTheCalendarMadeIsEditedInPlaceAndSavedWithTheCalendar()
        Dim dc As DatabaseDataContext = OpenDatabase()
        Dim oCalendar As New CalendarLib.Calendar
        oCalendar._selectedElements.Add(#3/4/2024 9:00:00 AM#)
        Dim oEntry As cCalendarTask = oCalendar.CreateItemOnSelection("", False, True, 9001).Single
        ' The calendar's task is only queued in dc, not submitted, so it has no TaskID yet.
        dc.Tasks.InsertOnSubmit(oEntry.Task)

        Using oForm As New fCustomerTask(oEntry.Task)
            oForm.Show()
            FindControl(Of TextBox)(oForm, "txtTaskSubject").Text = "Kalenterista"
            oForm.TaskPersons.Add(New TaskPerson With {.PersonNumber = 9002})
            FindControl(Of Button)(oForm, "btnSave").PerformClick()
        End Using
        ' The form's save does not submit this task: TaskID stays 0, while the entry's text
        ' already follows the new subject.
        Assert.Equal(0, oEntry.Task.TaskID)
        Assert.Equal("Kalenterista", oEntry.Text)

        ' Only this submit stores the task, with both its persons, as the reads that follow check.
        dc.SubmitChanges()
        Dim oSaved As DatabaseLib.Task = DatabaseLib.Task.GetRecordByTaskID(DatabaseDataContext.GetDatacontext(""), oEntry.Task.TaskID)
        Assert.Equal("Kalenterista", oSaved.TaskSubject)
        Assert.Equal({9001, 9002}, PersonNumbers(oSaved))
    End Sub

    <Fact>
    Public Sub ReportFormWritesItsValuesOnlyWithOK()
        Dim oReport As New DatabaseLib.Report With {.ReportName = "lasku.rpt", .ReportDescriptionShort = "Lasku", .ReportDestinations = "2"}
        Using oForm As New fReport(oReport, Nothing)
            oForm.Show()
            Dim cmbDestinations As ComboBox = FindControl(Of ComboBox)(oForm, "cmbReportDestinations")
            ' The stored destination "2" is shown as the item text "2. leimaus".
            Assert.Equal("2. leimaus", cmbDestinations.Text)
            FindControl(Of TextBox)(oForm, "txtReportDescriptionShort").Text = "Muutettu"
            FindControl(Of Button)(oForm, "btnCancel").PerformClick()
            ' Cancel leaves the report as it was, even though the text box was changed.
            Assert.Equal("Lasku", oReport.ReportDescriptionShort)

            cmbDestinations.SelectedIndex = 0
            FindControl(Of Button)(oForm, "btnOK").PerformClick()
            Assert.Equal(DialogResult.OK, oForm.DialogResult)
            Assert.Equal("Muutettu", oReport.ReportDescriptionShort)
            ' With OK the form writes both values; selecting index 0 is stored as "1".
            Assert.Equal("1", oReport.ReportDestinations)
        End Using
    End Sub

    <Fact>
    Public Sub MemberListShowsTheMembersOfTheKeyList()
        Dim dc As DatabaseDataContext = OpenDatabase()
        Dim oMember As Customer = Customer.CreateNewMember(dc)
        dc.SubmitChanges()
        ' The key list holds only the new member's number, and the query is that same list, so the
        ' form should list exactly that member.
        Dim oKeys As New BaseLinqLib.cKeyList(Of Object)(Nothing)
        oKeys.PrimaryKeys = New List(Of Object) From {oMember.CustomerNumber}
        oKeys.Query = oKeys.PrimaryKeys

        Using oForm As New fListMember(oKeys, dc)
            oForm.Show()
            Assert.Equal({oMember.CustomerNumber}, oForm.Objects.Select(Function(c) c.CustomerNumber).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub ProductImportUpdatesAnExistingProductAndAddsANewOne()
        Dim dc As DatabaseDataContext = OpenDatabase()
        ' The ticks make the code unique, so each run imports against a product of its own.
        Dim strCode As String = "T" & Now.Ticks
        dc.Products.InsertOnSubmit(New Product With {.ProductCode = strCode, .ProductName = "Vanha", .ProductPrice = 10D, .ProductTaxPercentage = 24D, .ProductUnit = "kpl"})
        dc.SubmitChanges()

        Dim dcImport As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim lstImported As New List(Of Product) From {
            New Product With {.ProductCode = strCode.ToLower, .ProductName = "Uusi nimi", .ProductPrice = 12.5D, .ProductUnit = ""},
            New Product With {.ProductCode = strCode & "B", .ProductName = "Uusi tuote", .ProductPrice = 3D}}
        ' The import runs in its own context and is saved with that context's submit. Two products
        ' are expected back: the updated one and the added one.
        Dim lstAffected As List(Of Product) = Product.ImportProductInformations(lstImported, False, True, 14D, dcImport)
        dcImport.SubmitChanges()

        Assert.Equal(2, lstAffected.Count)
        Dim dcRead As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oUpdated As Product = Product.GetRecordByProductCode(dcRead, strCode)
        Assert.Equal("Uusi nimi", oUpdated.ProductName)
        Assert.Equal(12.5D, oUpdated.ProductPrice.Value)
        ' An empty imported value leaves the stored one, and the tax stays the product's own.
        Assert.Equal("kpl", oUpdated.ProductUnit)
        ' The 14 given to the import goes only to the new product below; the existing one keeps
        ' 24.
        Assert.Equal(24D, oUpdated.ProductTaxPercentage)
        Dim oAdded As Product = Product.GetRecordByProductCode(dcRead, strCode & "B")
        Assert.Equal("Uusi tuote", oAdded.ProductName)
        Assert.Equal(14D, oAdded.ProductTaxPercentage)
    End Sub

End Class
