Imports System.Windows.Forms
Imports DatabaseLib
Imports Perhonen
Imports Xunit

' The master-data jobs: customers, members, products and product groups, through the forms the
' main window opens. They run against the SQL Server stand-in and need a display (xvfb-run).
Public Class MasterDataJobTests

    ''' <summary>Prints to the screen from the print dialog that the action opens; returns the PDF written.</summary>
    Private Shared Function PrintToScreen(oOpen As Action, Optional oChoose As Action(Of Form) = Nothing) As String
        ' The PDF files already in the user's temp folder are listed first, so that the one file
        ' the screen output adds can be picked out afterwards by difference.
        Dim astrBefore As String() = IO.Directory.GetFiles(CommonLib.Common.UserTempDirectory(), "*.pdf")
        Dim strOpened As String = Nothing
        OnDialog(Of BaseCrystal.fBasePrintForm)(Sub(f)
                                                    ' The optional chooser sets the dialog's own fields,
                                                    ' such as a sort order or a number range, before the
                                                    ' output is asked for.
                                                    If oChoose IsNot Nothing Then oChoose(f)
                                                    ' The screen output hands the PDF it wrote to the viewer; an error message is answered.
                                                    strOpened = OpenedBy(Sub() TestDatabase.AnswerMessageBoxes(Function()
                                                                                                                   ' Any message box raised while the screen output
                                                                                                                   ' runs is answered through TestDatabase, so an error
                                                                                                                   ' cannot leave a modal box waiting and stall the
                                                                                                                   ' test.
                                                                                                                   Click(f, "btnToScreen")
                                                                                                                   Return True
                                                                                                               End Function))
                                                    ' The dialog is closed by hand once the output is
                                                    ' made, so that the action that opened it can
                                                    ' finish.
                                                    f.Close()
                                                End Sub, oOpen)
        ' Single demands exactly one new PDF. None means nothing was printed, and two means the
        ' run cannot tell which file belongs to it; either case fails here.
        Dim strPdf As String = IO.Directory.GetFiles(CommonLib.Common.UserTempDirectory(), "*.pdf").Except(astrBefore).Single
        ' The path handed to the viewer is compared as a full path, so the file written and the
        ' file opened must be the same one.
        Assert.Equal(IO.Path.GetFullPath(strPdf), strOpened)
        Return strPdf
    End Function

    ''' <summary>Clicks the form's button of that name, as the user does (the button takes the focus).</summary>
    Private Shared Sub Press(oForm As Control, strName As String)
        ' The button is looked up by its control name, however deep it sits in the form's nesting.
        Dim btn As Button = FindControl(Of Button)(oForm, strName)
        ' Moving the focus to the button first lets the control being typed in lose the focus and
        ' validate, as a mouse click would, so its value is in place before the click's handler
        ' reads it.
        btn.Focus()
        btn.PerformClick()
        ' Pending window messages from the click are processed before the caller goes on to check
        ' the result.
        Application.DoEvents()
    End Sub

    Private Shared Function Fresh() As DatabaseDataContext
        ' Read-backs in the tests go through this context instead of TestDatabase.SharedContext,
        ' so each assertion reads what was saved rather than entities the shared context already
        ' holds.
        Return DatabaseDataContext.GetDatacontext("")
    End Function

    Private Shared Function NewCustomer(strName As String) As Customer
        ' Customers made for a test go into the shared context and are submitted at once, so a
        ' form opened afterwards finds them in its key list.
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        oCustomer.CustomerName1 = strName
        dc.SubmitChanges()
        Return oCustomer
    End Function

    ''' <summary>The program's user is person 9101 (made when missing), as the start identifies the user.</summary>
    Private Shared Function UserIsPerson9101() As DatabaseDataContext
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' Person 9101 is made only when it is missing, so repeated runs against the same database
        ' reuse one row instead of failing on a duplicate number.
        If Person.GetRecordByPersonNumber(dc, 9101) Is Nothing Then
            dc.Persons.InsertOnSubmit(New Person With {.PersonNumber = 9101, .PersonName1 = "Testikäyttäjä", .PayrollGroupID = 1, .PersonInUse = True})
            dc.SubmitChanges()
        End If
        ' The user is set on every call, even when the person already existed, because later steps
        ' such as new tasks read Main.UserPerson.
        Main.UserPerson = Person.GetRecordByPersonNumber(dc, 9101)
        Return dc
    End Function

    ''' <summary>An fCustomer shown on the given customer.</summary>
    Private Shared Function ShowCustomer(iNumber As Integer) As fCustomer
        Dim oForm As New fCustomer
        oForm.Show()
        ' Scrolling the key list to the number moves the form onto that customer, and DoEvents
        ' lets the form bind it before the check.
        oForm.Keylist.ScrollToValue(iNumber)
        Application.DoEvents()
        ' This fails early if the number is not in the form's key list, rather than letting a test
        ' act on some other customer.
        Assert.Equal(iNumber, CType(oForm.DataboundObject, Customer).CustomerNumber)
        Return oForm
    End Function

    <Fact>
    Public Sub CustomerIsCreatedEditedUnderALockAndDeleted()
        ' The shared context is asked for only for what it sets up. Its result is not used, and
        ' the form works through its own data access.
        TestDatabase.SharedContext()
        Dim iNumber As Integer
        Using oForm As New fCustomer
            oForm.Show()
            Click(oForm, "btnNew")
            ' The number comes from the new record that btnNew put on the form, so the test needs
            ' no number of its own.
            iNumber = CType(oForm.DataboundObject, Customer).CustomerNumber
            FindControl(Of TextBox)(oForm, "txtCustomerName1").Text = "Uusi Asiakas Oy"
            Click(oForm, "btnSave")
            Assert.Equal("Uusi Asiakas Oy", Customer.GetRecordByCustomerNumber(Fresh(), iNumber).CustomerName1)

            ' Editing locks the customer: a second window is told who holds it and stays in view.
            Click(oForm, "btnEdit")
            ' The lock is a stored EditUser value, so a read through a separate context can
            ' already see it while the first window is still editing.
            Assert.NotNull(Customer.GetRecordByCustomerNumber(Fresh(), iNumber).EditUser)
            Using oOther As fCustomer = ShowCustomer(iNumber)
                ' The second window's edit click brings up the conflict dialog, and cancelling
                ' there must leave that window in view mode.
                OnDialog(Of fEditConflict)(Sub(f) Press(f, "btnCancel"), Sub() Click(oOther, "btnEdit"))
                Assert.Equal(Base.fBaseMainForm.enmFormMode.View, oOther.FormMode)
            End Using
            Type(oForm, "txtCustomerName1", "Muutettu Oy")
            Click(oForm, "btnSave")
            Dim oSaved As Customer = Customer.GetRecordByCustomerNumber(Fresh(), iNumber)
            Assert.Equal("Muutettu Oy", oSaved.CustomerName1)
            ' Saving releases the lock, so a fresh read finds EditUser empty.
            Assert.Null(oSaved.EditUser)

            ' Message boxes raised by the delete are answered with OK, which accepts the
            ' confirmation; the customer must then be gone from a fresh read.
            TestDatabase.AnswerMessageBoxes(Function()
                                                Click(oForm, "btnDelete")
                                                Return True
                                            End Function, DialogResult.OK)
            Assert.Null(Customer.GetRecordByCustomerNumber(Fresh(), iNumber))
        End Using
    End Sub

    <Fact>
    Public Sub TickedCustomerPropertiesAreSavedWithTheCustomer()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' Property 9101 is inserted only when missing. PropertyShowInCustomer is set so that the
        ' property is listed on the customer form.
        If DatabaseLib.Properties.GetRecordByPropertyNumber(dc, 9101) Is Nothing Then
            dc.GetTable(Of DatabaseLib.Properties).InsertOnSubmit(New DatabaseLib.Properties With {.PropertyNumber = 9101, .PropertyDescription = "Kanta-asiakas", .PropertyShowInCustomer = True})
            dc.SubmitChanges()
        End If
        Dim oCustomer As Customer = NewCustomer("Ominaisuus Oy")
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Click(oForm, "btnEdit")
            Dim chklst As CheckedListBox = FindControl(Of CheckedListBox)(oForm, "chklstCustomerProperties")
            ' The item is found by property number among the list's v_CustomerProperty items, and
            ' its index is then used to tick it, as a user's click would.
            chklst.SetItemChecked(chklst.Items.IndexOf(chklst.Items.Cast(Of v_CustomerProperty).Single(Function(p) p.PropertyNumber = 9101)), True)
            Click(oForm, "btnSave")
        End Using
        ' The tick is read back through the view for this customer, and the one row for property
        ' 9101 must be marked selected.
        Assert.True(v_CustomerProperty.GetAllRecordsByCUSTOMERID(Fresh(), oCustomer.CustomerNumber).Single(Function(p) p.PropertyNumber = 9101).PropertyIsSelected)
    End Sub

    <Fact>
    Public Sub CustomerSearchAndListShowTheCustomersFound()
        ' The clock's ticks make the name unique, so the search and the list can only find this
        ' one customer.
        Dim strName As String = "Hakutesti " & Now.Ticks
        Dim oCustomer As Customer = NewCustomer(strName)
        Using oForm As New fCustomer
            oForm.Show()
            OnDialog(Of fSearchCustomer)(Sub(f)
                                             ' The search field is chosen by the condition in its
                                             ' Tag, the one labelled "Nimi", and not by control
                                             ' name.
                                             AllControls(f).OfType(Of TextBox).Single(Function(t) TypeOf t.Tag Is SearchFormCondition AndAlso CType(t.Tag, SearchFormCondition).SearchFormConditionLabelText = "Nimi").Text = strName
                                             Press(f, "btnOK")
                                         End Sub, Sub() Click(oForm, "btnSearch"))
            ' A search that finds one match moves the form onto that customer.
            Assert.Equal(oCustomer.CustomerNumber, CType(oForm.DataboundObject, Customer).CustomerNumber)

            Click(oForm, "btnList")
            ' Single requires exactly one list window to be open after the click.
            Using oList As fListCustomer = Application.OpenForms.OfType(Of fListCustomer).Single
                Assert.Equal({oCustomer.CustomerNumber}, oList.Objects.Select(Function(c) c.CustomerNumber).ToArray)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CustomerNumberIsChangedToAFreeNumberOnly()
        Dim oCustomer As Customer = NewCustomer("Numero Oy")
        Dim oTaken As Customer = NewCustomer("Varattu Oy")
        ' The number lies 1000 past the newest customer's, and the test counts on it being unused.
        Dim iNew As Integer = oTaken.CustomerNumber + 1000
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            TestDatabase.AnswerMessageBoxes(Function()
                                                ' The first change asks for a number that another
                                                ' customer holds; the message box it raises is
                                                ' answered so the test can go on.
                                                AnswerInputBox(CStr(oTaken.CustomerNumber), Sub() Click(oForm, "mnuChangeCustomerNumber"))
                                                Return True
                                            End Function)
            ' The refused change must leave the customer under its old number with its name
            ' unchanged.
            Assert.Equal("Numero Oy", Customer.GetRecordByCustomerNumber(Fresh(), oCustomer.CustomerNumber).CustomerName1)

            AnswerInputBox(CStr(iNew), Sub() Click(oForm, "mnuChangeCustomerNumber"))
            ' The accepted change moves the open form onto the new number straight away.
            Assert.Equal(iNew, CType(oForm.DataboundObject, Customer).CustomerNumber)
        End Using
        Assert.Equal("Numero Oy", Customer.GetRecordByCustomerNumber(Fresh(), iNew).CustomerName1)
        ' The record moves to the new number rather than being copied, so nothing is left under
        ' the old one.
        Assert.Null(Customer.GetRecordByCustomerNumber(Fresh(), oCustomer.CustomerNumber))
    End Sub

    <Fact>
    Public Sub CustomerEInvoiceDataIsPrefilledAndSavedWithTheCustomer()
        Dim oCustomer As Customer = NewCustomer("Verkkolasku Oy")
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Click(oForm, "btnEdit")
            OnDialog(Of fCustomerEInvoiceSettings)(Sub(f)
                                                       ' The e-invoice dialog opens with the name field
                                                       ' already holding the customer's name.
                                                       Assert.Equal("Verkkolasku Oy", FindControl(Of TextBox)(f, "txtCustomerName").Text)
                                                       ' The value typed into TextBox2 is what the check
                                                       ' further down finds in CustomerEInvoiceOVT.
                                                       Type(f, "TextBox2", "003712345678")
                                                       Press(f, "btnSave")
                                                   End Sub, Sub() Press(oForm, "btnEInvoiceInformation"))
            ' The dialog's own save is not enough: the customer form's save is what writes the
            ' values, as the fresh read after it shows.
            Click(oForm, "btnSave")
        End Using
        Dim oSaved As Customer = Customer.GetRecordByCustomerNumber(Fresh(), oCustomer.CustomerNumber)
        Assert.Equal("Verkkolasku Oy", oSaved.CustomerEInvoiceName)
        Assert.Equal("003712345678", oSaved.CustomerEInvoiceOVT)
    End Sub

    <Fact>
    Public Sub CustomerListPrintsThePdfOfTheCustomers()
        Dim oCustomer As Customer = NewCustomer("Listattava Oy")
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Dim strPdf As String = PrintToScreen(Sub() Click(oForm, "mnuPrintListOfCustomers"))
            Dim strText As String = PdfText(strPdf)
            ' The extracted text must begin with the PDF header, so the file written is a PDF and
            ' not some other output.
            Assert.StartsWith("%PDF", strText)
            Assert.Contains("Listattava Oy", strText)
        End Using
    End Sub

    <Fact>
    Public Sub CustomerLinkToAFileIsSavedAndOpens()
        Dim oCustomer As Customer = NewCustomer("Linkki Oy")
        ' GetTempFileName creates an empty file, so the linked path exists when the link is
        ' opened.
        Dim strFile As String = IO.Path.GetTempFileName()
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Click(oForm, "mnuDisplayCustomerLinks")
            Using oLinks As fCustomerLink = Application.OpenForms.OfType(Of fCustomerLink).Single
                ' The file dialog is answered with that path when the add-link button opens it.
                AnswerFileDialog(strFile, Sub() Press(oLinks, "btnAddNewLink"))
                TestDatabase.AnswerMessageBoxes(Function()
                                                    Press(oLinks, "btnSave")
                                                    Return True
                                                End Function)
                Dim grdLinks As DataGridView = FindControl(Of DataGridView)(oLinks, "grdCustomerLinks")
                ' Its "Avaa" cell hands the file to the viewer; an error message is answered.
                Assert.Equal(strFile, OpenedBy(Sub() TestDatabase.AnswerMessageBoxes(Function()
                                                                                         ' The grid's protected cell-click handler is raised
                                                                                         ' on the OpenLink column of row 0, the only link of
                                                                                         ' this new customer.
                                                                                         Raise(grdLinks, "OnCellClick", New DataGridViewCellEventArgs(grdLinks.Columns("OpenLink").Index, 0))
                                                                                         Return True
                                                                                     End Function)))
            End Using
        End Using
        ' Exactly one link, holding the chosen path, must be stored for the customer.
        Assert.Equal({strFile}, CUSTOMERLINK.GetRecordsByCustomerNumber(Fresh(), oCustomer.CustomerNumber).Select(Function(l) l.CustomerLinkPath).ToArray)
    End Sub

    <Fact>
    Public Sub CustomerLinkToAFileThatIsGoneIsReportedAndNotOpened()
        Dim oCustomer As Customer = NewCustomer("Poistettu linkki Oy")
        Dim strFile As String = IO.Path.GetTempFileName()
        ' The file is deleted at once, so the stored link points at a path that does not exist.
        IO.File.Delete(strFile)
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The link is written straight into the database, so the link window finds it when it
        ' loads.
        dc.CustomerLinks.InsertOnSubmit(New CUSTOMERLINK With {.CustomerNumber = oCustomer.CustomerNumber, .CustomerLinkPath = strFile})
        dc.SubmitChanges()
        ' Earlier messages are cleared, so the Single check at the end sees only the one this test
        ' causes.
        TestDatabase.Messages.Clear()
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Click(oForm, "mnuDisplayCustomerLinks")
            Using oLinks As fCustomerLink = Application.OpenForms.OfType(Of fCustomerLink).Single
                Dim grdLinks As DataGridView = FindControl(Of DataGridView)(oLinks, "grdCustomerLinks")
                ' Nothing may be handed to the viewer for a missing file, so OpenedBy must return
                ' Nothing.
                Assert.Null(OpenedBy(Sub() TestDatabase.AnswerMessageBoxes(Function()
                                                                               Raise(grdLinks, "OnCellClick", New DataGridViewCellEventArgs(grdLinks.Columns("OpenLink").Index, 0))
                                                                               Return True
                                                                           End Function)))
            End Using
        End Using
        Assert.StartsWith("Virhe linkin avaamisessa: ", TestDatabase.Messages.Single)
    End Sub

    <Fact>
    Public Sub CustomerPictureIsReadFromAFileAndSaved()
        Dim oCustomer As Customer = NewCustomer("Kuva Oy")
        ' The clock's ticks give the picture file a name of its own for each run.
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "kuva" & Now.Ticks & ".png")
        ' A 4 by 3 bitmap is enough to make a real PNG file to read back.
        Using oBitmap As New Drawing.Bitmap(4, 3)
            oBitmap.Save(strFile, Drawing.Imaging.ImageFormat.Png)
        End Using
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            OnDialog(Of fCustomerPicture)(Sub(f)
                                              ' The picture window's new button opens a file
                                              ' dialog, which is answered with the PNG's path.
                                              AnswerFileDialog(strFile, Sub() Click(f, "btnNew"))
                                              Click(f, "btnSave")
                                              f.Close()
                                          End Sub, Sub() Click(oForm, "mnuDisplayCustomerPictures"))
        End Using
        Dim dc As DatabaseDataContext = Fresh()
        ' Single requires that the customer ends up with exactly one picture.
        Dim iID As Integer = CUSTOMERPICTURE.GetAllCustomerPictureIDs(dc, oCustomer.CustomerNumber).Single
        ' The stored bytes must equal the file's bytes exactly, so the picture is saved as read
        ' from the file.
        Assert.Equal(IO.File.ReadAllBytes(strFile), CUSTOMERPICTURE.GetRecordByCustomerPictureID(dc, iID).CustomerPicture.ToArray)
    End Sub

    <Fact>
    Public Sub CustomerCalendarShowsTheWeeksTasksAndSavesOneMadeOnTheSelection()
        ' The task below is made for person 9101, so that person must exist and be the program's
        ' user first.
        Dim dc As DatabaseDataContext = UserIsPerson9101()
        Dim oCustomer As Customer = NewCustomer("Kalenteri Oy")
        ' DayOfWeek counts from Sunday as 0, so 1 minus it moves back to Monday; for a Wednesday,
        ' 3 gives AddDays(-2).
        Dim dtMonday As Date = Today.AddDays(1 - Today.DayOfWeek)
        Dim oTask As DatabaseLib.Task = DatabaseLib.Task.CreateNew(9101)
        oTask.TaskSubject = "Viikon tehtävä"
        ' The task runs from 12:00 to 13:00 on that Monday, within the week the calendar shows.
        oTask.TaskDateStart = dtMonday.AddHours(12)
        oTask.TaskDateEnd = dtMonday.AddHours(13)
        oTask.CustomerNumber = oCustomer.CustomerNumber
        dc.Tasks.InsertOnSubmit(oTask)
        dc.SubmitChanges()

        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Click(oForm, "mnuDisplayCustomerCalendar")
            Using oCalendarForm As fCustomerCalendar = Application.OpenForms.OfType(Of fCustomerCalendar).Single
                Dim oCalendar As CalendarLib.Calendar = FindControl(Of CalendarLib.Calendar)(oCalendarForm, "oCalendar1")
                ' The calendar must hold only this week's one task, and its subject is read from
                ' each cCalendarTask.
                Assert.Equal({"Viikon tehtävä"}, oCalendar.Items.Cast(Of cCalendarTask).Select(Function(t) t.Task.TaskSubject).ToArray)

                ' A right click on a selected time makes a task of it.
                Type(oCalendarForm, "txtNewItemWorkhourDescription", "Valittu aika")
                ' Two selected times are put straight into the calendar's selection: 9.25 hours is
                ' 9:15, so the selection is 9:00 and 9:15.
                oCalendar._selectedElements.AddRange({dtMonday.AddHours(9), dtMonday.AddHours(9.25)})
                ' Showing the context menu at a point inside the calendar stands for the right
                ' click that starts the new task.
                oCalendar.ContextMenuStrip.Show(oCalendar, New Drawing.Point(1, 1))
                Press(oCalendarForm, "btnSave")
            End Using
        End Using
        ' The new task is the one for this customer other than the task made above, and Single
        ' requires exactly one.
        Dim oNew As DatabaseLib.Task = DatabaseLib.Task.GetAllRecords(Fresh()).Single(Function(t) t.CustomerNumber = oCustomer.CustomerNumber AndAlso t.TaskID <> oTask.TaskID)
        Assert.Equal("Valittu aika", oNew.TaskSubject)
        ' The new task starts at the earlier selected time, 9:00.
        Assert.Equal(dtMonday.AddHours(9), oNew.TaskDateStart.Value)
    End Sub

    <Fact>
    Public Sub CustomerFormOpensANewTaskAndTheTaskListOfTheCustomer()
        ' The new task form opened from the customer works for the program's user, so person 9101
        ' is set up first.
        UserIsPerson9101()
        Dim oCustomer As Customer = NewCustomer("Tehtävä Oy")
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Click(oForm, "LisääTehtäväToolStripMenuItem")
            ' Last takes the task form opened most recently, should more than one be open.
            Using oTaskForm As fCustomerTask = Application.OpenForms.OfType(Of fCustomerTask).Last
                Assert.Equal(CStr(oCustomer.CustomerNumber), FindControl(Of TextBox)(oTaskForm, "txtCustomerNumber").Text)
            End Using
            Click(oForm, "mnuDisplayCustomerTasks")
            Using oList As fTaskList = Application.OpenForms.OfType(Of fTaskList).Last
                ' The task list opens already limited to this customer.
                Assert.Equal(oCustomer.CustomerNumber, oList.SearchCustomer.CustomerNumber)
            End Using
        End Using
    End Sub

    ' The user's steps in fImportGeneric: choose the file, make a new import format that maps the
    ' file's columns (header, field) and import with inserts and updates allowed.
    Private Shared Sub ImportCsv(oOpen As Action, strCsv As String, ParamArray astrMapping As String())
        ' The import works in the background and reports back to the window's thread, as in the program.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        ' The clock's ticks give each run a CSV file of its own.
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "tuonti" & Now.Ticks & ".csv")
        IO.File.WriteAllText(strFile, strCsv)
        OnDialog(Of fImportGeneric)(
            Sub(f)
                AnswerFileDialog(strFile, Sub() Press(f, "btnChooseFile"))
                ' The first entry of the import-format list is chosen before the edit button is
                ' pressed, which here leads to a new format.
                FindControl(Of ComboBox)(f, "cmbImportFormats").SelectedIndex = 0
                ' The input box asking for the new format's name is answered with a unique name.
                AnswerInputBox("Testimuoto " & Now.Ticks,
                    Sub() OnDialog(Of Base.fEditImportFormat)(
                        Sub(e)
                            ' Each grid row is an ImportFormatField bound to one column of the
                            ' chosen file.
                            For Each oRow As DataGridViewRow In FindControl(Of DataGridView)(e, "grdImportFormatFields").Rows
                                Dim oField As ImportFormatField = CType(oRow.DataBoundItem, ImportFormatField)
                                ' The mapping is a flat list of header and field pairs, so the
                                ' field follows its header: for "Numero", "CustomerNumber",
                                ' "Nimi", "CustomerName1", header "Nimi" sits at index 2 and gives
                                ' index 3, "CustomerName1".
                                oField.ImportFormatFieldName = astrMapping(Array.IndexOf(astrMapping, oField.ImportFormatFieldDataSourceHeaderName) + 1)
                                oField.ImportFormatFieldIsEnabled = True
                            Next
                            Press(e, "btnSave")
                        End Sub, Sub() Press(f, "btnEditImportFormat")))
                ' Inserts and updates are both allowed, so new keys are added and existing keys
                ' are changed.
                FindControl(Of CheckBox)(f, "chkAllowInsert").Checked = True
                FindControl(Of CheckBox)(f, "chkAllowUpdate").Checked = True
                ' The preview is turned off so the import runs without a further window.
                FindControl(Of CheckBox)(f, "chkPreviewEnabled").Checked = False
                TestDatabase.AnswerMessageBoxes(Function()
                                                    Press(f, "btnImport")
                                                    ' The wait is capped at 30 seconds, so an import
                                                    ' that never finishes cannot hang the test.
                                                    Dim dtEnd As Date = Now.AddSeconds(30)
                                                    ' The progress bar stays visible while the
                                                    ' background import runs, and DoEvents lets its
                                                    ' reports back to the window's thread be handled.
                                                    While FindControl(Of ProgressBar)(f, "oImportProgressBar").Visible AndAlso Now < dtEnd
                                                        Application.DoEvents()
                                                    End While
                                                    Return True
                                                End Function)
                f.Close()
            End Sub, oOpen)
    End Sub

    <Fact>
    Public Sub CustomersAreImportedFromCsvWithANewImportFormat()
        Dim oOld As Customer = NewCustomer("Vanha nimi")
        ' The number lies 500 past this customer's and is counted on to be free, so that its row
        ' is inserted.
        Dim iNew As Integer = oOld.CustomerNumber + 500
        Using oForm As fCustomer = ShowCustomer(oOld.CustomerNumber)
            ' The first data row updates the existing customer and the second makes a new one,
            ' covering both update and insert.
            ImportCsv(Sub() Click(oForm, "mnuImportFromCSV"),
                      "Numero;Nimi" & vbCrLf & oOld.CustomerNumber & ";Tuotu nimi" & vbCrLf & iNew & ";Uusi tuotu" & vbCrLf,
                      "Numero", "CustomerNumber", "Nimi", "CustomerName1")
        End Using
        Assert.Equal("Tuotu nimi", Customer.GetRecordByCustomerNumber(Fresh(), oOld.CustomerNumber).CustomerName1)
        Assert.Equal("Uusi tuotu", Customer.GetRecordByCustomerNumber(Fresh(), iNew).CustomerName1)
    End Sub

    <Fact>
    Public Sub CsvImportReadsTheColumnsAfterAnEmptyHeaderCell()
        Dim oOld As Customer = NewCustomer("Apu")
        ' The new customer's number lies 600 past the helper customer's, so that the row is
        ' inserted.
        Dim iNew As Integer = oOld.CustomerNumber + 600
        Using oForm As fCustomer = ShowCustomer(oOld.CustomerNumber)
            ' The middle column has an empty header, and its value "muistiinpano" must not end up
            ' in any mapped field.
            ImportCsv(Sub() Click(oForm, "mnuImportFromCSV"),
                      "Numero;;Nimi" & vbCrLf & iNew & ";muistiinpano;Oikea nimi" & vbCrLf,
                      "Numero", "CustomerNumber", "Nimi", "CustomerName1")
        End Using
        Assert.Equal("Oikea nimi", Customer.GetRecordByCustomerNumber(Fresh(), iNew).CustomerName1)
    End Sub

    <Fact>
    Public Sub CsvImportTakesAnEmptyDateCell()
        Dim oOld As Customer = NewCustomer("Apu")
        ' The new customer's number lies 700 past the helper customer's, so that the row is
        ' inserted.
        Dim iNew As Integer = oOld.CustomerNumber + 700
        Using oForm As fCustomer = ShowCustomer(oOld.CustomerNumber)
            ' The line ends with ";", so the cell under "Alkaen", mapped to CustomerSince, is
            ' empty.
            ImportCsv(Sub() Click(oForm, "mnuImportFromCSV"),
                      "Numero;Nimi;Alkaen" & vbCrLf & iNew & ";Ilman paivaa;" & vbCrLf,
                      "Numero", "CustomerNumber", "Nimi", "CustomerName1", "Alkaen", "CustomerSince")
        End Using
        Dim oNew As Customer = Customer.GetRecordByCustomerNumber(Fresh(), iNew)
        Assert.Equal("Ilman paivaa", oNew.CustomerName1)
        ' The empty cell must leave the date unset rather than failing or storing some default.
        Assert.Null(oNew.CustomerSince)
    End Sub

    <Fact>
    Public Sub CsvImportThatFailsOnARowTellsSoAndSavesNothing()
        Dim oOld As Customer = NewCustomer("Ennallaan")
        ' Earlier messages are cleared, so the check below sees only those of this import.
        TestDatabase.Messages.Clear()
        Using oForm As fCustomer = ShowCustomer(oOld.CustomerNumber)
            ' The header is row 1, the valid update is row 2 and "abc", which is not a number, is
            ' row 3, the row the error must name.
            ImportCsv(Sub() Click(oForm, "mnuImportFromCSV"),
                      "Numero;Nimi" & vbCrLf & oOld.CustomerNumber & ";Muutettu" & vbCrLf & "abc;Virheellinen" & vbCrLf,
                      "Numero", "CustomerNumber", "Nimi", "CustomerName1")
        End Using
        Assert.Contains(TestDatabase.Messages, Function(m) m.StartsWith("Virhe tuonnissa: Virhe rivillä3"))
        ' The valid row 2 must not have been saved either, so the failure undoes the whole import.
        Assert.Equal("Ennallaan", Customer.GetRecordByCustomerNumber(Fresh(), oOld.CustomerNumber).CustomerName1)
    End Sub

    <Fact>
    Public Sub MemberIsCreatedWithItsMemberTypeAndFoundBySearchAndList()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' Mod binds tighter than &, so the description is "Kannatus" followed by the ticks modulo
        ' 100000: at most five digits that still vary from run to run.
        Dim oType As New MemberType With {.MemberTypeDescription = "Kannatus" & Now.Ticks Mod 100000}
        dc.GetTable(Of MemberType).InsertOnSubmit(oType)
        dc.SubmitChanges()
        Dim strName As String = "Jäsen " & Now.Ticks
        Dim iNumber As Integer
        Using oForm As New Selvevo.fMember
            oForm.Show()
            Click(oForm, "btnNew")
            iNumber = CType(oForm.DataboundObject, Customer).CustomerNumber
            Dim cmbType As ComboBox = FindControl(Of ComboBox)(oForm, "comMemberTypeNumber")
            ' The combo box takes the focus before its value is set, as it would when the user
            ' picks from it.
            cmbType.Focus()
            cmbType.SelectedValue = oType.MemberTypeNumber
            Type(oForm, "txtCustomerName1", strName)
            Click(oForm, "btnSave")
            Dim oSaved As Customer = Customer.GetRecordByCustomerNumber(Fresh(), iNumber)
            Assert.Equal(strName, oSaved.CustomerName1)
            Assert.Equal(oType.MemberTypeNumber, oSaved.MemberTypeNumber)
            ' A record saved from the member form is stored as a Customer with the member type
            ' number.
            Assert.Equal(CInt(Customer.eCustomerType.Member), oSaved.CustomerTypeNumber)

            ' Moving to the first record takes the form off the new member, so the search has to
            ' bring it back.
            Click(oForm, "btnFirst")
            OnDialog(Of fSearchCustomer)(Sub(f)
                                             AllControls(f).OfType(Of TextBox).Single(Function(t) TypeOf t.Tag Is SearchFormCondition AndAlso CType(t.Tag, SearchFormCondition).SearchFormConditionLabelText = "Nimi").Text = strName
                                             Press(f, "btnOK")
                                         End Sub, Sub() Click(oForm, "btnSearch"))
            Assert.Equal(iNumber, CType(oForm.DataboundObject, Customer).CustomerNumber)
            Click(oForm, "btnList")
            ' The member list holds only the member found, checked by number.
            Using oList As fListMember = Application.OpenForms.OfType(Of fListMember).Single
                Assert.Equal({iNumber}, oList.Objects.Select(Function(c) c.CustomerNumber).ToArray)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MemberListAndAddressLabelsPrintTheMembers()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oMember As Customer = Customer.CreateNewMember(dc)
        oMember.CustomerName1 = "Tarrajäsen"
        oMember.CustomerName2 = "Listattava"
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        ' The customer's number is raised by one, so it lies above the member's and the label
        ' range "member-customer" further down takes in both records.
        oCustomer.CustomerNumber += 1
        oCustomer.CustomerName1 = "Eijasen Oy"
        dc.SubmitChanges()
        Using oForm As New Selvevo.fMember
            oForm.Show()
            Dim strList As String = PdfText(PrintToScreen(Sub() Click(oForm, "mnuPrintListOfMembers")))
            Assert.Contains("Listattava", strList)
            ' The customer is not a member, so it must stay out of the member list.
            Assert.DoesNotContain("Eijasen Oy", strList)

            Dim strLabels As String = PdfText(PrintToScreen(Sub() Click(oForm, "mnuPrintLabels"),
                                                             Sub(f) Type(f, "txtNumbers", oMember.CustomerNumber & "-" & oCustomer.CustomerNumber)))
            Assert.Contains("Listattava", strLabels)
            ' Although the range covers the customer, only the member gets a label.
            Assert.DoesNotContain("Eijasen Oy", strLabels)
        End Using
    End Sub

    Private Shared Function NewProduct(strName As String) As Product
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The code is "T" and the clock's ticks, so each product made here has a code of its own.
        Dim oProduct As Product = Product.CreateNewProduct(dc, "T" & Now.Ticks)
        oProduct.ProductName = strName
        dc.SubmitChanges()
        Return oProduct
    End Function

    ''' <summary>An fProduct shown on the given product.</summary>
    Private Shared Function ShowProduct(strCode As String) As fProduct
        Dim oForm As New fProduct
        oForm.Show()
        ' Products are keyed by code, so the key list is scrolled to the code string.
        oForm.Keylist.ScrollToValue(strCode)
        Application.DoEvents()
        ' This fails early if the code is not in the form's key list, rather than letting a test
        ' act on another product.
        Assert.Equal(strCode, CType(oForm.DataboundObject, Product).ProductCode)
        Return oForm
    End Function

    <Fact>
    Public Sub ProductIsCreatedEditedUnderALockAndDeleted()
        ' The shared context is asked for only for what it sets up; its result is not used.
        TestDatabase.SharedContext()
        Using oForm As New fProduct
            oForm.Show()
            Click(oForm, "btnNew")
            Dim strCode As String = CType(oForm.DataboundObject, Product).ProductCode
            Type(oForm, "txtProductName", "Uusi tuote")
            ' The price is typed with a decimal comma, and the check after the save reads it back
            ' as 12.5.
            Type(oForm, "txtProductPrice", "12,50")
            Click(oForm, "btnSave")
            Assert.Equal(12.5D, Product.GetRecordByProductCode(Fresh(), strCode).ProductPrice.Value)

            Click(oForm, "btnEdit")
            ' Entering edit mode stores the lock on the product, visible through a separate
            ' context.
            Assert.NotNull(Product.GetRecordByProductCode(Fresh(), strCode).EditUser)
            Type(oForm, "txtProductName", "Muutettu tuote")
            Click(oForm, "btnSave")
            Dim oSaved As Product = Product.GetRecordByProductCode(Fresh(), strCode)
            Assert.Equal("Muutettu tuote", oSaved.ProductName)
            ' Saving releases the lock, so EditUser is empty again.
            Assert.Null(oSaved.EditUser)

            ' Message boxes raised by the delete are answered with OK, which accepts the
            ' confirmation.
            TestDatabase.AnswerMessageBoxes(Function()
                                                Click(oForm, "btnDelete")
                                                Return True
                                            End Function, DialogResult.OK)
            Assert.Null(Product.GetRecordByProductCode(Fresh(), strCode))
        End Using
    End Sub

    <Fact>
    Public Sub MemberCustomerAndProductLockedByAnotherUserAreTakenOverByTheOverride()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oMember As Customer = Customer.CreateNewMember(dc)
        dc.SubmitChanges()
        Dim oCustomer As Customer = NewCustomer("Lukittu Oy")
        Dim oProduct As Product = NewProduct("Lukittu tuote")
        ' A separate context plays the other user, so the locks are written outside the shared
        ' context the forms use.
        Dim dcOther As DatabaseDataContext = Fresh()
        ' The loop variable is declared Object, so the same late-bound EditUser and EditDateTime
        ' assignments reach both Customer and Product records.
        For Each oLocked As Object In {Customer.GetRecordByCustomerNumber(dcOther, oMember.CustomerNumber), Customer.GetRecordByCustomerNumber(dcOther, oCustomer.CustomerNumber), Product.GetRecordByProductCode(dcOther, oProduct.ProductCode)}
            ' A user name other than the test's own marks each record as being edited elsewhere.
            oLocked.EditUser = "TOINEN\kayttaja"
            oLocked.EditDateTime = Now
        Next
        dcOther.SubmitChanges()
        ' The edit user is passed as a function, so it is read fresh from the database after the
        ' override and not before it.
        Dim oOverride As Action(Of Base.fBaseMainForm, Func(Of String)) =
            Sub(oForm, oEditUser)
                Using oForm
                    ' The edit click meets the other user's lock, and the conflict dialog's
                    ' override button is pressed.
                    OnDialog(Of fEditConflict)(Sub(f) Press(f, "btnOverride"), Sub() Click(oForm, "btnEdit"))
                    ' After the override the form must be in edit mode, unlike the cancel case in
                    ' the customer lock test.
                    Assert.Equal(Base.fBaseMainForm.enmFormMode.Edit, oForm.FormMode)
                    ' The override takes the record's edit mark from the other user.
                    Assert.NotEqual("TOINEN\kayttaja", oEditUser())
                    ' Saving ends the edit; the Using block then disposes the form passed in.
                    Click(oForm, "btnSave")
                End Using
            End Sub
        Dim oMemberForm As New Selvevo.fMember
        oMemberForm.Show()
        ' The member form is moved onto the member by number, the same way ShowCustomer does for
        ' customers.
        oMemberForm.Keylist.ScrollToValue(oMember.CustomerNumber)
        Application.DoEvents()
        ' The same override steps run for the member, the customer and the product in turn, each
        ' with its own read of the edit user.
        oOverride(oMemberForm, Function() Customer.GetRecordByCustomerNumber(Fresh(), oMember.CustomerNumber).EditUser)
        oOverride(ShowCustomer(oCustomer.CustomerNumber), Function() Customer.GetRecordByCustomerNumber(Fresh(), oCustomer.CustomerNumber).EditUser)
        oOverride(ShowProduct(oProduct.ProductCode), Function() Product.GetRecordByProductCode(Fresh(), oProduct.ProductCode).EditUser)
    End Sub

    <Fact>
    Public Sub ProductSearchAndListShowTheProductsFound()
        Dim oProduct As Product = NewProduct("Haettava tuote")
        Using oForm As New fProduct
            oForm.Show()
            OnDialog(Of fSearchProduct)(Sub(f)
                                            ' The search is by the product's unique code, so
                                            ' exactly one product can match.
                                            Type(f, "txtProductCode", oProduct.ProductCode)
                                            Press(f, "btnOK")
                                        End Sub, Sub() Click(oForm, "btnSearch"))
            Assert.Equal(oProduct.ProductCode, CType(oForm.DataboundObject, Product).ProductCode)
            Click(oForm, "btnList")
            Using oList As fListProduct = Application.OpenForms.OfType(Of fListProduct).Single
                ' The product list holds only the product found.
                Assert.Equal({oProduct.ProductCode}, oList.Objects.Select(Function(p) p.ProductCode).ToArray)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub StockAmountChangeIsSavedAndLogged()
        Dim oProduct As Product = NewProduct("Varastotuote")
        Using oForm As fProduct = ShowProduct(oProduct.ProductCode)
            ' The input box opened from the menu is answered with 15 as the new stock amount.
            AnswerInputBox("15", Sub() Click(oForm, "mnuChangeStockAmount"))
        End Using
        Dim dc As DatabaseDataContext = Fresh()
        Assert.Equal(15D, Product.GetRecordByProductCode(dc, oProduct.ProductCode).ProductStockAmount.Value)
        ' Single requires exactly one stock event for the product, the one the change logged.
        Dim oEvent As ProductStockEvent = dc.ProductStockEvents.Single(Function(e) e.ProductCode = oProduct.ProductCode)
        Assert.Equal(15D, oEvent.ProductStockAmountNew.Value)
        ' The logged old amount is 0, the amount the new product had before the change.
        Assert.Equal(0D, oEvent.ProductStockAmountOld.Value)
    End Sub

    <Fact>
    Public Sub ProductCodeIsChangedToAFreeCodeOnly()
        Dim oProduct As Product = NewProduct("Koodituote")
        Dim oTaken As Product = NewProduct("Varattu")
        ' The new code is "U" and the clock's ticks, and the test counts on it being unused.
        Dim strNew As String = "U" & Now.Ticks
        Using oForm As fProduct = ShowProduct(oProduct.ProductCode)
            TestDatabase.AnswerMessageBoxes(Function()
                                                ' The first change asks for a code that another
                                                ' product holds; the message box it raises is
                                                ' answered.
                                                AnswerInputBox(oTaken.ProductCode, Sub() Click(oForm, "mnuChangeProductCode"))
                                                Return True
                                            End Function)
            ' The refused change must leave the product under its old code.
            Assert.Equal("Koodituote", Product.GetRecordByProductCode(Fresh(), oProduct.ProductCode).ProductName)

            AnswerInputBox(strNew, Sub() Click(oForm, "mnuChangeProductCode"))
            ' The accepted change moves the open form onto the new code at once.
            Assert.Equal(strNew, CType(oForm.DataboundObject, Product).ProductCode)
        End Using
        Assert.Equal("Koodituote", Product.GetRecordByProductCode(Fresh(), strNew).ProductName)
        ' The record moves to the new code, so nothing is left under the old one.
        Assert.Null(Product.GetRecordByProductCode(Fresh(), oProduct.ProductCode))
    End Sub

    <Fact>
    Public Sub ProductListPrintsTheProductsInTheChosenOrder()
        Dim strTag As String = Now.Ticks.ToString
        ' B is made before A, so an order by creation or by number would print B first; the tag
        ' ties both names to this run.
        Dim oSecond As Product = NewProduct("Listatuote B " & strTag)
        Dim oFirst As Product = NewProduct("Listatuote A " & strTag)
        Using oForm As fProduct = ShowProduct(oFirst.ProductCode)
            Dim strText As String = PdfText(PrintToScreen(Sub() Click(oForm, "mnuPrintProductList"),
                                                          Sub(f) FindControl(Of ComboBox)(f, "comOrderBy").SelectedIndex = 1))
            ' The text of the PDF names the report file used.
            Assert.Contains("productlist.rpt", strText)
            Dim intFirst As Integer = strText.IndexOf("ProductName: " & oFirst.ProductName)
            ' The range passes only if A is found at 0 or later and before B: with A at 120 and B
            ' at 300 the range is 0 to 299, and a missing A gives -1 and fails.
            Assert.InRange(intFirst, 0, strText.IndexOf("ProductName: " & oSecond.ProductName) - 1)
        End Using
    End Sub

    <Fact>
    Public Sub ProductsAreImportedFromCsvAndFromLemonsoftXml()
        Dim oOld As Product = NewProduct("Vanha tuote")
        ' The CSV and XML new codes are made from separate reads of the clock, with different
        ' letters in front, so they cannot clash.
        Dim strNew As String = "N" & Now.Ticks
        Dim strXmlNew As String = "X" & Now.Ticks
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "tuotteet" & Now.Ticks & ".xml")
        ' The XML file updates the existing product with a name and a price written with a decimal
        ' comma, and adds a new product that has no price.
        IO.File.WriteAllText(strFile, "<ArrayOfProduct><Product><Product_code>" & oOld.ProductCode & "</Product_code><Product_description>XML-nimi</Product_description><Product_price>7,5</Product_price></Product>" &
                             "<Product><Product_code>" & strXmlNew & "</Product_code><Product_description>XML-tuote</Product_description></Product></ArrayOfProduct>")
        ' The import runs in the offline program mode; the Finally block puts the normal mode back
        ' even when an assertion fails, so later tests start in it.
        Main.GlobalProgramMode = Main.eProgramMode.PerhonenOffline
        Try
            Using oForm As fProduct = ShowProduct(oOld.ProductCode)
                ImportCsv(Sub() Click(oForm, "mnuImportFromCSV"),
                          "Koodi;Nimi" & vbCrLf & oOld.ProductCode & ";CSV-nimi" & vbCrLf & strNew & ";CSV-tuote" & vbCrLf,
                          "Koodi", "ProductCode", "Nimi", "ProductName")
                Assert.Equal("CSV-nimi", Product.GetRecordByProductCode(Fresh(), oOld.ProductCode).ProductName)
                Assert.Equal("CSV-tuote", Product.GetRecordByProductCode(Fresh(), strNew).ProductName)
                ' The form's key list must already hold the new code after the import, without a
                ' reload by hand; CObj is needed because the keys are Objects.
                Assert.Contains(CObj(strNew), oForm.Keylist.PrimaryKeys)

                OnDialog(Of fImportProducts)(
                    Sub(f)
                        AnswerFileDialog(strFile, Sub() Press(f, "btnChooseFile"))
                        ' Existing products are updated, but empty values in the file do not
                        ' overwrite stored ones.
                        FindControl(Of CheckBox)(f, "chkUpdateExisting").Checked = True
                        FindControl(Of CheckBox)(f, "chkOverwriteWithEmptyValues").Checked = False
                        ' The default tax of 24 is what the check at the end finds on the new
                        ' product from the XML file.
                        Type(f, "txtDefaultTaxPercentage", "24")
                        TestDatabase.AnswerMessageBoxes(Function()
                                                            Press(f, "btnImport")
                                                            Return True
                                                        End Function)
                        Press(f, "btnOK")
                    End Sub, Sub() Click(oForm, "mnuImportFromXML"))
                ' The product added from the XML file must also appear in the form's key list.
                Assert.Contains(CObj(strXmlNew), oForm.Keylist.PrimaryKeys)
            End Using
        Finally
            Main.GlobalProgramMode = Main.eProgramMode.Perhonen
        End Try
        Dim oUpdated As Product = Product.GetRecordByProductCode(Fresh(), oOld.ProductCode)
        ' The later XML import wins over the CSV name, and the price read as "7,5" becomes 7.5.
        Assert.Equal("XML-nimi", oUpdated.ProductName)
        Assert.Equal(7.5D, oUpdated.ProductPrice.Value)
        Assert.Equal(24D, Product.GetRecordByProductCode(Fresh(), strXmlNew).ProductTaxPercentage)
    End Sub

    ''' <summary>Double-clicks the grid's cell, as the user does.</summary>
    Private Shared Sub DoubleClickCell(grd As DataGridView, iRow As Integer, iColumn As Integer)
        ' The current cell is set first, so handlers that read the grid's current cell see the row
        ' being double-clicked.
        grd.CurrentCell = grd.Rows(iRow).Cells(iColumn)
        ' The protected OnCellDoubleClick is invoked by reflection, as no public member raises the
        ' grid's double-click event.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grd, {New DataGridViewCellEventArgs(iColumn, iRow)})
    End Sub

    <Fact>
    Public Sub ProductGroupGetsASubgroupAndProductsChosenForIt()
        Dim oProduct As Product = NewProduct("Ryhmätuote")
        Using oForm As New fProductGroup
            oForm.Show()
            Click(oForm, "btnNew")
            Dim iParent As Integer = CType(oForm.DataboundObject, ProductGroup).ProductGroupNumber
            Type(oForm, "txtProductGroupName", "Pääryhmä")
            Click(oForm, "btnSave")
            Dim dc As DatabaseDataContext = Fresh()
            ' Group iParent+1 is made as the parent's existing subgroup, and iParent+2 as a group
            ' with no parent; both numbers are counted on to be free.
            Dim oOld As ProductGroup = ProductGroup.CreateNewProductGroup(dc, iParent + 1)
            oOld.ParentProductGroupNumber = iParent
            Dim oNew As ProductGroup = ProductGroup.CreateNewProductGroup(dc, iParent + 2)
            oNew.ProductGroupName = "Uusi alaryhmä"
            ' Both groups are saved through a separate context, so the form does not know of them
            ' yet.
            dc.SubmitChanges()
            Click(oForm, "btnFirst")
            ' Leaving the group and scrolling back to it reloads the parent, now with its subgroup
            ' in the grid.
            oForm.Keylist.ScrollToValue(iParent)

            Click(oForm, "btnEdit")
            ' The subgroup row's number is changed to another group's, as the grid writes a typed
            ' number (Mono's grid throws when its cells are edited by hand).
            Dim grd As DataGridView = FindControl(Of DataGridView)(oForm, "grdProductGroupChildGroups")
            ' Row 0 holds the only subgroup, iParent+1; giving it the number of iParent+2 swaps
            ' which group is the subgroup.
            CType(grd.Rows(0).DataBoundItem, fProductGroup.ChildProductGroup).ProductGroupNumber = oNew.ProductGroupNumber
            ' The row's name follows the new number at once, showing the row now stands for the
            ' other group.
            Assert.Equal("Uusi alaryhmä", CType(grd.Rows(0).DataBoundItem, fProductGroup.ChildProductGroup).ProductGroupName)
            OnDialog(Of fChooseProduct)(Sub(f)
                                            Type(f, "txtProductSearchTerm", oProduct.ProductCode)
                                            Press(f, "btnSearchProducts")
                                            ' The product is found by its unique code, so the
                                            ' first row of the result is the product, and a double
                                            ' click adds it to the group.
                                            DoubleClickCell(FindControl(Of DataGridView)(f, "dgvProducts"), 0, 0)
                                            f.Close()
                                        End Sub, Sub() Press(oForm, "btnAddProducts"))
            Click(oForm, "btnSave")

            dc = Fresh()
            ' The group left out of the grid loses its parent on save, and the group put in gains
            ' it.
            Assert.Null(ProductGroup.GetRecordByProductGroupNumber(dc, oOld.ProductGroupNumber).ParentProductGroupNumber)
            Assert.Equal(iParent, ProductGroup.GetRecordByProductGroupNumber(dc, oNew.ProductGroupNumber).ParentProductGroupNumber)
            ' The parent group must hold exactly the one product chosen.
            Assert.Equal({oProduct.ProductCode}, ProductProductGroup.GetAllRecordsByProductGroupNumber(dc, iParent).Select(Function(p) p.ProductCode).ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' A Lemonsoft customer file with an unnamed column and without the optional columns: each field
    ''' is read from the column its header names, and a missing column gives no value.
    ''' </summary>
    <Fact>
    Public Sub LemonsoftCustomerFileIsReadByItsHeadersPastAnUnnamedColumn()
        Dim oOld As Customer = NewCustomer("Ennen tuontia")
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "lemonsoft" & Now.Ticks & ".csv")
        ' The header's middle cell is empty, so customer_name1 is the third column, and the row's
        ' name "Tuotu nimi" sits after the "x" under the unnamed column.
        IO.File.WriteAllText(strFile, "customer_number;;customer_name1" & vbCrLf & oOld.CustomerNumber & ";x;Tuotu nimi" & vbCrLf)
        Using f As New fImportCustomers
            f.Show()
            ' The path is typed into the form's field here instead of being chosen from a file
            ' dialog.
            Type(f, "txtFileLocation", strFile)
            ' Renumbering is off, so the row keeps the existing customer's number and updates that
            ' customer.
            FindControl(Of CheckBox)(f, "chkRenumber").Checked = False
            FindControl(Of CheckBox)(f, "chkOverwriteWithEmptyValues").Checked = False
            FindControl(Of CheckBox)(f, "chkUpdateExisting").Checked = True
            TestDatabase.AnswerMessageBoxes(Function()
                                                Press(f, "btnImport")
                                                Return True
                                            End Function)
            Press(f, "btnOK")
        End Using
        Dim oUpdated As Customer = Customer.GetRecordByCustomerNumber(Fresh(), oOld.CustomerNumber)
        Assert.Equal("Tuotu nimi", oUpdated.CustomerName1)
        ' A missing value may be stored as Nothing or as an empty string, so Nothing is turned
        ' into "" before the check.
        Assert.Equal("", If(oUpdated.CustomerPhone, ""))
    End Sub

    <Fact>
    Public Sub LemonsoftCustomerFileIsImportedInTheOfflineMode()
        Dim oOld As Customer = NewCustomer("Vanha Lemon")
        ' The new customer's number lies 700 past the existing one's and is counted on to be free,
        ' so that its row is inserted.
        Dim iNew As Integer = oOld.CustomerNumber + 700
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "lemonsoft" & Now.Ticks & ".csv")
        ' The file has nine columns; the new customer's line leaves the second name, the second
        ' address row, the VAT number and the phone empty.
        IO.File.WriteAllText(strFile, "customer_number;customer_name1;customer_name2;customer_addressrow1;customer_addressrow2;customer_postalcode;customer_city;customer_vat;customer_phone" & vbCrLf &
                             oOld.CustomerNumber & ";Lemon Oy;;Katu 1;;00100;Helsinki;1234567-8;040123" & vbCrLf &
                             iNew & ";Uusi Lemon;;Tie 2;;33100;Tampere;;" & vbCrLf)
        ' The customer import is opened from the XML menu entry in the offline program mode;
        ' Finally puts the normal mode back even on failure.
        Main.GlobalProgramMode = Main.eProgramMode.PerhonenOffline
        Try
            Using oForm As fCustomer = ShowCustomer(oOld.CustomerNumber)
                OnDialog(Of fImportCustomers)(
                    Sub(f)
                        AnswerFileDialog(strFile, Sub() Press(f, "btnChooseFile"))
                        FindControl(Of CheckBox)(f, "chkRenumber").Checked = False
                        FindControl(Of CheckBox)(f, "chkOverwriteWithEmptyValues").Checked = False
                        FindControl(Of CheckBox)(f, "chkUpdateExisting").Checked = True
                        TestDatabase.AnswerMessageBoxes(Function()
                                                            Press(f, "btnImport")
                                                            Return True
                                                        End Function)
                        Press(f, "btnOK")
                    End Sub, Sub() Click(oForm, "mnuImportFromXML"))
                ' The inserted customer's number must already be in the form's key list after the
                ' import.
                Assert.Contains(CObj(iNew), oForm.Keylist.PrimaryKeys)
            End Using
        Finally
            Main.GlobalProgramMode = Main.eProgramMode.Perhonen
        End Try
        Dim oUpdated As Customer = Customer.GetRecordByCustomerNumber(Fresh(), oOld.CustomerNumber)
        Assert.Equal("Lemon Oy", oUpdated.CustomerName1)
        ' The second address line is built from the postal code and the city with a space between:
        ' "00100" and "Helsinki" give "00100 Helsinki".
        Assert.Equal("00100 Helsinki", oUpdated.CustomerAddress2)
        Assert.Equal("1234567-8", oUpdated.CustomerVatRegistrationNumber)
        Assert.Equal("Uusi Lemon", Customer.GetRecordByCustomerNumber(Fresh(), iNew).CustomerName1)
    End Sub

End Class
