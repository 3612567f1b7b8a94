Imports System.Windows.Forms
Imports DatabaseLib
Imports Perhonen
Imports Xunit

' The jobs of sales orders, tasks and persons, through the program's forms as the Selvevo main
' window opens them, against the SQL Server stand-in (TEST_SQLSERVER); the forms need a display
' (xvfb-run). The program's modal dialogs are answered as a user would.
Public Class SalesJobTests

#Region "Helpers"
    ''' <summary>Clicks the grid's delete button on that row.</summary>
    Private Shared Sub ClickDeleteButton(ByVal grd As DataGridView, ByVal iRow As Integer)
        ' The delete button column is found by its type. Single fails the test unless the grid has
        ' exactly one such column.
        Raise(grd, "OnCellClick", New DataGridViewCellEventArgs(grd.Columns.OfType(Of ControlLib.DataGridViewDeleteButtonColumn).Single.Index, iRow))
    End Sub

    Private Shared Function NewCustomer(ByVal dc As DatabaseDataContext) As Customer
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        ' The customer number goes into the name and the email, so each new customer can be found
        ' uniquely by a search. The order confirmation test also checks this email.
        oCustomer.CustomerName1 = "Tilaaja " & oCustomer.CustomerNumber
        oCustomer.CustomerEmail = "tilaaja" & oCustomer.CustomerNumber & "@example.com"
        dc.SubmitChanges()
        Return oCustomer
    End Function

    Private Shared Function NewProduct(ByVal dc As DatabaseDataContext, ByVal dPrice As Decimal) As Product
        ' Now.Ticks makes the product code unique, so a search by code finds only this product.
        ' The tax is 24 %, so a price of 10 gives 12,4 with tax.
        Dim oProduct As New Product With {.ProductCode = "S" & Now.Ticks, .ProductName = "Myytävä", .ProductPrice = dPrice, .ProductTaxPercentage = 24D, .ProductUnit = "kpl"}
        dc.Products.InsertOnSubmit(oProduct)
        dc.SubmitChanges()
        Return oProduct
    End Function

    ''' <summary>A saved order of a new customer with rows of those amounts (10 € + 24 % each).</summary>
    Private Shared Function SavedOrder(ByVal ParamArray aAmounts() As Decimal) As SalesOrder
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oOrder As SalesOrder = SalesOrder.CreateNewSalesOrder(dc, False)
        oOrder.SetCustomer(NewCustomer(dc), Customer.eCustomerRole.InvoiceCustomer)
        For Each dAmount As Decimal In aAmounts
            ' Each row uses a new product priced 10, so every unit of the order costs 12,4 with
            ' tax.
            oOrder.AddProduct(NewProduct(dc, 10D), dAmount, 10D)
        Next
        ' The order's own saving operations run before the submit, so it is stored as a save from
        ' the form would store it.
        oOrder.DoSavingOperations(dc)
        dc.SubmitChanges()
        Return oOrder
    End Function

    Private Shared Function Reread(ByVal iNumber As Integer) As SalesOrder
        ' Reads through a context from GetDatacontext rather than through the shared one the
        ' helpers write with. The assertions then see the values the forms stored.
        Return SalesOrder.GetRecordBySalesOrderNumber(DatabaseDataContext.GetDatacontext(""), iNumber)
    End Function

    ''' <summary>The sales order form as the main window opens it, showing the newest order.</summary>
    Private Shared Function OpenLastOrder() As Selvevo.fSalesOrder
        ' The tests that use this helper rely on the order they have just saved being the newest
        ' one, which btnLast shows.
        Dim oForm As New Selvevo.fSalesOrder
        oForm.Show()
        Click(oForm, "btnLast")
        Return oForm
    End Function
#End Region

#Region "Sales orders"
    <Fact>
    Public Sub NewSalesOrderGetsACustomerAndAProductRowAndIsSaved()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer As Customer = NewCustomer(dc)
        Dim oProduct As Product = NewProduct(dc, 10D)

        Using oForm As New Selvevo.fSalesOrder
            oForm.Show()
            Click(oForm, "btnNew")
            ' Clicking the button opens the customer chooser. The handler searches by the
            ' customer's unique name and takes the found row as the order's invoice customer.
            WithDialogs(Sub() FindControl(Of Button)(oForm, "btnInvoiceCustomer").PerformClick(),
                        OnDialog(Of fChooseCustomer)(Sub(f)
                                                         FindControl(Of TextBox)(f, "txtCustomerSearchTerm").Text = oCustomer.CustomerName1
                                                         FindControl(Of Button)(f, "btnSearchCustomers").PerformClick()
                                                         f.SelectCustomerFromGrid()
                                                     End Sub))
            WithDialogs(Sub() Click(oForm, "btnInsertProduct"),
                        OnDialog(Of fChooseProduct)(Sub(f)
                                                        FindControl(Of TextBox)(f, "txtProductSearchTerm").Text = oProduct.ProductCode
                                                        FindControl(Of Button)(f, "btnSearchProducts").PerformClick()
                                                        ' The product code is unique, so the first grid row
                                                        ' is the product created above.
                                                        f.SelectProduct(New List(Of Product) From {DirectCast(FindControl(Of DataGridView)(f, "dgvProducts").Rows(0).DataBoundItem, Product)})
                                                        f.Close()
                                                    End Sub),
                        OnDialog(Of fAddProduct)(Sub(f)
                                                     FindControl(Of TextBox)(f, "txtAmount").Text = "3"
                                                     ' Focus moves off the amount box before OK, as a
                                                     ' user's tab would. The typed 3 is then in place
                                                     ' when OK is pressed.
                                                     FindControl(Of TextBox)(f, "txtPrice").Focus()
                                                     FindControl(Of Button)(f, "btnOK").PerformClick()
                                                 End Sub))
            ' The order is marked confirmed before the save, and the read-back checks that the
            ' flag was stored.
            FindControl(Of CheckBox)(oForm, "chkSalesOrderStateConfirmed").Checked = True
            Click(oForm, "btnSave")

            Dim oSaved As SalesOrder = Reread(CInt(FindControl(Of TextBox)(oForm, "txtNumber").Text))
            Assert.True(oSaved.SalesOrderStateConfirmed)
            Assert.Equal(oCustomer.CustomerNumber, oSaved.InvoiceCustomerNumber)
            Assert.Equal(oCustomer.CustomerName1, oSaved.InvoiceCustomerName1)
            Dim oRow As SalesOrderRow = oSaved.SalesOrderRows.Single
            Assert.Equal(oProduct.ProductCode, oRow.ProductCode)
            Assert.Equal(3D, oRow.SalesOrderRowAmount)
            ' 3 units at 10 plus 24 % tax: 3 × 12,4 = 37,2.
            Assert.Equal(37.2D, oSaved.SalesOrderSumWithTaxes)
        End Using
    End Sub

    <Fact>
    Public Sub CustomerCreatedFromTheTypedFieldsBecomesTheOrdersCustomer()
        Dim strName As String = "Uusi Tilaaja Oy"
        Using oForm As New Selvevo.fSalesOrder
            oForm.Show()
            Click(oForm, "btnNew")
            ' Only the name and address are typed. btnAddCustomer turns these fields into a new
            ' customer through the two dialogs below.
            FindControl(Of TextBox)(oForm, "txtInvoiceCustomerName1").Text = strName
            FindControl(Of TextBox)(oForm, "txtInvoiceCustomerAddress1").Text = "Tilaajankatu 3"
            WithDialogs(Sub() FindControl(Of Button)(oForm, "btnAddCustomer").PerformClick(),
                        OnDialog(Of fCustomerOrMember)(Sub(f) FindControl(Of Button)(f, "btnOK").PerformClick()),
                        OnDialog(Of fCustomer)(Sub(f) Click(f, "btnSave")))
            Click(oForm, "btnSave")
            Dim oSaved As SalesOrder = Reread(CType(oForm.DataboundObject, SalesOrder).SalesOrderNumber)
            ' InvoiceCustomerNumber is nullable. Value fails the test unless the save linked the
            ' new customer to the order.
            Dim oCustomer As Customer = Customer.GetRecordByCustomerNumber(DatabaseDataContext.GetDatacontext(""), oSaved.InvoiceCustomerNumber.Value)
            Assert.Equal(strName, oCustomer.CustomerName1)
            Assert.Equal("Tilaajankatu 3", oCustomer.CustomerAddress1)
            Assert.Equal(strName, oSaved.InvoiceCustomerName1)
        End Using
    End Sub

    <Fact>
    Public Sub OrderLockedByAnotherUserIsEditedOnlyWhenOverriddenAndTheSaveReleasesIt()
        Dim oOrder As SalesOrder = SavedOrder(1D)
        Dim dc As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        With SalesOrder.GetRecordBySalesOrderNumber(dc, oOrder.SalesOrderNumber)
            ' Another user's name and the current time make the order look freshly locked, so
            ' opening it for editing meets the conflict dialog.
            .EditUser = "TOINEN\kayttaja"
            .EditDateTime = Now
        End With
        dc.SubmitChanges()
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            ' Cancelling the conflict leaves the form in view mode. Only the override below
            ' switches it to edit mode.
            WithDialogs(Sub() Click(oForm, "btnEdit"), OnDialog(Of fEditConflict)(Sub(f) FindControl(Of Button)(f, "btnCancel").PerformClick()))
            Assert.Equal(Base.fBaseMainForm.enmFormMode.View, oForm.FormMode)
            WithDialogs(Sub() Click(oForm, "btnEdit"), OnDialog(Of fEditConflict)(Sub(f) FindControl(Of Button)(f, "btnOverride").PerformClick()))
            Assert.Equal(Base.fBaseMainForm.enmFormMode.Edit, oForm.FormMode)
            ' The override takes the order's edit lock from the other user.
            Assert.NotEqual("TOINEN\kayttaja", Reread(oOrder.SalesOrderNumber).EditUser)
            Click(oForm, "btnSave")
        End Using
        ' After the save, the edit time is empty again, which shows that the lock was released.
        Assert.Null(Reread(oOrder.SalesOrderNumber).EditDateTime)
    End Sub

    <Fact>
    Public Sub PaymentTermPickedSetsTheDeliveryDateFromTheOrderDateAndANewOrderLeavesThem()
        Dim oOrder As SalesOrder = SavedOrder(1D)
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            ' Showing the new order (today, term 2) changes no order.
            SetDateAndTermThenSaveANewRecord(oForm, Today.AddDays(-10), 3)
        End Using
        Dim oSaved As SalesOrder = Reread(oOrder.SalesOrderNumber)
        ' With term 3, the delivery date lies 30 days after the order date. An order dated 10 days
        ' ago is therefore delivered 20 days from today.
        Assert.Equal(3, oSaved.PaymentTermNumber)
        Assert.Equal(Today.AddDays(-10), oSaved.SalesOrderDate.Date)
        Assert.Equal(Today.AddDays(20), oSaved.SalesOrderDeliveryDate.Date)
    End Sub

    <Fact>
    Public Sub DeleteButtonOfARowRemovesItAndTheSaveStoresTheNewTotals()
        ' The rows have amounts 1 and 2. The first row, with amount 1, is deleted below.
        Dim oOrder As SalesOrder = SavedOrder(1D, 2D)
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            Click(oForm, "btnEdit")
            Dim grdRows As DataGridView = FindControl(Of DataGridView)(oForm, "grdRows")
            ' WithDialogs is given no handlers here, so any dialog opened by the delete is
            ' answered by its defaults.
            WithDialogs(Sub() ClickDeleteButton(grdRows, 0))
            ' The grid's empty new-row line is not counted.
            Assert.Equal(1, grdRows.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Click(oForm, "btnSave")
        End Using
        Dim oSaved As SalesOrder = Reread(oOrder.SalesOrderNumber)
        Assert.Equal(2D, oSaved.SalesOrderRows.Single.SalesOrderRowAmount)
        ' Only the row of amount 2 is left: 2 × 12,4 = 24,8.
        Assert.Equal(24.8D, oSaved.SalesOrderSumWithTaxes)
    End Sub

    <Fact>
    Public Sub CopyOfAnOrderIsSavedUnderANewNumberAndDeleteRemovesIt()
        Dim oOrder As SalesOrder = SavedOrder(2D)
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            WithDialogs(Sub() Click(oForm, "btnNewCopy"))
            Click(oForm, "btnSave")
            Dim iCopy As Integer = CInt(FindControl(Of TextBox)(oForm, "txtNumber").Text)
            ' The copy gets the next number after the original, as no other order is saved between
            ' them.
            Assert.Equal(oOrder.SalesOrderNumber + 1, iCopy)
            Dim oCopy As SalesOrder = Reread(iCopy)
            Assert.Equal(oOrder.InvoiceCustomerNumber, oCopy.InvoiceCustomerNumber)
            Assert.Equal(2D, oCopy.SalesOrderRows.Single.SalesOrderRowAmount)

            WithDialogs(Sub() Click(oForm, "btnDelete"))
            ' The delete removes only the copy shown on the form, and the original stays.
            Assert.Null(Reread(iCopy))
            Assert.NotNull(Reread(oOrder.SalesOrderNumber))
        End Using
    End Sub

    <Fact>
    Public Sub NotePickedFromTheSalesOrderNotesIsAddedToTheOrder()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The ticks make the note text unique, so exactly this note can be picked from a list that
        ' may hold earlier ones.
        Dim strNote As String = "Toimitus ovelle " & Now.Ticks
        dc.CustomNotes.InsertOnSubmit(New CustomNote With {.CustomNoteShowInSalesOrder = True, .CustomNoteText = strNote})
        dc.SubmitChanges()
        Dim oOrder As SalesOrder = SavedOrder(1D)
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            Click(oForm, "btnEdit")
            ' The custom note link is raised with no link object, as the form's handler needs none
            ' to open the notes dialog.
            WithDialogs(Sub() Raise(FindControl(Of LinkLabel)(oForm, "txtCustomNote"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)),
                        OnDialog(Of fCustomNotes)(Sub(f)
                                                      Dim dgv As DataGridView = FindControl(Of DataGridView)(f, "dgvCustomNotes")
                                                      ' First is used because other tests' notes may also
                                                      ' be listed. The row is matched by this note's
                                                      ' unique text.
                                                      dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) TypeOf r.DataBoundItem Is CustomNote AndAlso CType(r.DataBoundItem, CustomNote).CustomNoteText = strNote).Cells(0)
                                                      FindControl(Of Button)(f, "btnChoose").PerformClick()
                                                  End Sub))
            Click(oForm, "btnSave")
        End Using
        Assert.Equal(strNote, Reread(oOrder.SalesOrderNumber).SalesOrderNotes)
    End Sub

    <Fact>
    Public Sub SearchByCustomerNumberShowsItsOrdersAndTheListShowsThem()
        Dim oFirst As SalesOrder = SavedOrder(1D)
        Dim dc As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        ' The duplicate belongs to the same customer as the first order, so that customer has two
        ' orders.
        Dim oSecond As SalesOrder = SalesOrder.Duplicate(SalesOrder.GetRecordBySalesOrderNumber(dc, oFirst.SalesOrderNumber), dc)
        dc.SubmitChanges()
        ' A third order, for a different new customer, becomes the newest. The search must
        ' therefore move the form away from it.
        SavedOrder(1D)
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            WithDialogs(Sub() Click(oForm, "btnSearch"),
                        OnDialog(Of fSearchSalesOrder)(Sub(f)
                                                           FindControl(Of TextBox)(f, "txtCustomerNumber").Text = CStr(oFirst.InvoiceCustomerNumber)
                                                           FindControl(Of Button)(f, "btnOK").PerformClick()
                                                       End Sub))
            ' The search by the first customer's number shows the later of that customer's two
            ' orders.
            Assert.Equal(CStr(oSecond.SalesOrderNumber), FindControl(Of TextBox)(oForm, "txtNumber").Text)
            Click(oForm, "btnList")
            Using oList As fListSalesOrder = Application.OpenForms.OfType(Of fListSalesOrder).Single
                ' The list holds exactly that customer's two orders, oldest first.
                Assert.Equal({oFirst.SalesOrderNumber, oSecond.SalesOrderNumber}, oList.Objects.Select(Function(o) o.SalesOrderNumber).ToArray)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeliverAndInvoiceBillsTheDeliveredAmountAndClosesTheOrderOnceAllIsDelivered()
        Dim oOrder As SalesOrder = SavedOrder(3D)
        Dim dcSeller As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oSeller As Seller = Seller.CreateNewSeller(dcSeller)
        ' A seller is set on the stored order so the invoices made from it can be checked for the
        ' same seller.
        SalesOrder.GetRecordBySalesOrderNumber(dcSeller, oOrder.SalesOrderNumber).SellerNumber = oSeller.SellerNumber
        dcSeller.SubmitChanges()
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            ' The 3 ordered units are delivered as 1 and then 2. Each delivery is invoiced on its
            ' own.
            For Each dAmount As Decimal In {1D, 2D}
                WithDialogs(Sub() Click(oForm, "mnuDeliver"),
                            OnDialog(Of fSalesOrderDeliveries)(Sub(f)
                                                                   Dim grd As DataGridView = FindControl(Of DataGridView)(f, "grdSalesOrderRows")
                                                                   CType(grd.Rows(0).DataBoundItem, SalesOrderRow).AmountToBeDelivered = dAmount
                                                                   Click(f, "tsbutDeliverAndInvoice")
                                                               End Sub))
                Dim dc As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
                ' The last invoice row made from this order is the one from the delivery just
                ' done.
                Dim oInvoiceRow As InvoiceRow = dc.InvoiceRows.Where(Function(r) r.SalesOrderNumber = oOrder.SalesOrderNumber).ToList.Last
                Assert.Equal(dAmount, oInvoiceRow.InvoiceRowAmount)
                Assert.Equal(oOrder.InvoiceCustomerNumber, oInvoiceRow.Invoice.InvoiceCustomerNumber)
                Assert.Equal(oSeller.SellerNumber, oInvoiceRow.Invoice.SellerNumber.GetValueOrDefault)
                ' The invoice sum is the delivered amount times 12,4: first 12,4, then 24,8.
                Assert.Equal(dAmount * 12.4D, oInvoiceRow.Invoice.InvoiceSumWithTaxes)
                ' The order counts as invoiced only after the second round, when 1 + 2 covers all
                ' 3 units.
                Assert.Equal(dAmount = 2D, Reread(oOrder.SalesOrderNumber).SalesOrderStateInvoiced)
            Next
            Assert.True(Reread(oOrder.SalesOrderNumber).SalesOrderStateDelivered)
            Assert.Equal(3D, Reread(oOrder.SalesOrderNumber).SalesOrderRows.Single.DeliveredAmount)
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryIsStoredAndItsDeleteButtonRemovesIt()
        Dim oOrder As SalesOrder = SavedOrder(3D)
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            WithDialogs(Sub() Click(oForm, "mnuDeliver"),
                        OnDialog(Of fSalesOrderDeliveries)(Sub(f) Click(f, "tsbutDeliver")))
            Assert.Equal(3D, Reread(oOrder.SalesOrderNumber).SalesOrderRows.Single.DeliveredAmount)
            WithDialogs(Sub() Click(oForm, "mnuDeliver"),
                        OnDialog(Of fSalesOrderDeliveries)(Sub(f)
                                                               Dim grd As DataGridView = FindControl(Of DataGridView)(f, "grdPreviousSalesOrderDeliveries")
                                                               Assert.Equal(1, grd.Rows.Count)
                                                               ' The stored delivery is the only row in the
                                                               ' previous deliveries grid. Deleting it sets the
                                                               ' delivered amount back to 0.
                                                               ClickDeleteButton(grd, 0)
                                                               f.Close()
                                                           End Sub))
        End Using
        Assert.Equal(0D, Reread(oOrder.SalesOrderNumber).SalesOrderRows.Single.DeliveredAmount)
    End Sub

    <Fact>
    Public Sub OrderConfirmationGoesByEmailToTheCustomerAndPackingListAndOfferPrint()
        Dim oOrder As SalesOrder = SavedOrder(1D)
        ' The ticks make the folder unique, so the Single below finds only the mail this test
        ' sends.
        Dim strOutbox As String = IO.Path.Combine(IO.Path.GetTempPath, "outbox" & Now.Ticks)
        ' The test reads the sent mail as an .eml file from the folder this variable names.
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", strOutbox)
        Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
            WithDialogs(Sub() Click(oForm, "mnuPrintOrderConfirmation"),
                        OnDialog(Of Selvevo.fPrintOrderConfirmation)(Sub(f)
                                                                          Click(f, "btnToEmail")
                                                                          f.Close()
                                                                      End Sub))
            Dim strMail As String = IO.File.ReadAllText(IO.Directory.GetFiles(strOutbox, "*.eml").Single)
            Assert.Contains("To: " & oOrder.InvoiceCustomerEmail, strMail)
            ' The mail text must name the order number after this prefix.
            Assert.Contains("Tilausvahvistus_" & oOrder.SalesOrderNumber, strMail)

            For Each strMenu As String In {"mnuPrintPackingList", "mnuPrintOffer"}
                ' A PDF in the temp folder written at or after this moment counts as the print to
                ' the screen.
                Dim dtStart As Date = Now
                WithDialogs(Sub() Click(oForm, strMenu),
                            OnDialog(Of BaseCrystal.fBasePrintForm)(Sub(f)
                                                                        Click(f, "btnToScreen")
                                                                        f.Close()
                                                                    End Sub))
                Assert.Contains(New IO.DirectoryInfo(IO.Path.GetTempPath).GetFiles("*.pdf"), Function(fi) fi.LastWriteTime >= dtStart)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LemonsoftExportWritesTheOrderAsXmlInTheOfflineMode()
        Dim oOrder As SalesOrder = SavedOrder(2D)
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath, "order" & Now.Ticks & ".xml")
        ' The export menu is used in the offline program mode. Finally restores the default mode,
        ' so later tests do not run in it.
        Main.GlobalProgramMode = Main.eProgramMode.SelvevoOffline
        Try
            Using oForm As Selvevo.fSalesOrder = OpenLastOrder()
                WithDialogs(Sub() Click(oForm, "mnuLemonsoftXMLTest"),
                            OnDialog(Of Form)(Sub(f) ChooseFile(f, strFile)))
            End Using
        Finally
            Main.GlobalProgramMode = Main.eProgramMode.Perhonen
        End Try
        Dim oOrderElement As XElement = XDocument.Load(strFile).Root.Element("SalesOrder")
        Assert.Equal(CStr(oOrder.InvoiceCustomerNumber), oOrderElement.Element("Sales_order_customer_number").Value)
        ' Trailing zeros and then the decimal separator are trimmed, so that "2,00" or "2.000"
        ' both compare as "2". For example, "2,00" becomes "2," and then "2".
        Assert.Equal("2", oOrderElement.Element("SalesOrderRows").Element("SalesOrderRow").Element("RowAmount").Value.TrimEnd("0"c).TrimEnd(","c, "."c))
    End Sub
#End Region

#Region "Tasks, persons and CRM"
    ''' <summary>A new person, made the program's user.</summary>
    Private Shared Function UserPersonForTest() As Person
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The new person is made the program's user through Main.UserPerson. The task forms then
        ' default to this person, as the task list test asserts.
        Dim oPerson As Person = Person.CreateNewPerson(dc)
        oPerson.PersonName1 = "Käyttäjä " & oPerson.PersonNumber
        dc.Persons.InsertOnSubmit(oPerson)
        dc.SubmitChanges()
        Main.UserPerson = oPerson
        Return oPerson
    End Function

    Private Shared Function SavedTask(ByVal oPerson As Person, ByVal strSubject As String, Optional ByVal oCustomer As Customer = Nothing) As DatabaseLib.Task
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The task is created for the given person and linked to a customer only when one is
        ' passed.
        Dim oTask As DatabaseLib.Task = DatabaseLib.Task.CreateNew(oPerson.PersonNumber)
        oTask.TaskSubject = strSubject
        If oCustomer IsNot Nothing Then oTask.CustomerNumber = oCustomer.CustomerNumber
        dc.Tasks.InsertOnSubmit(oTask)
        dc.SubmitChanges()
        Return oTask
    End Function

    <Fact>
    Public Sub TaskListOfTheMainWindowFindsTheUsersTasksByText()
        Dim oPerson As Person = UserPersonForTest()
        Dim oTask As DatabaseLib.Task = SavedTask(oPerson, "Soita tukkurille")
        ' The second task belongs to the same person but does not contain the search text, so the
        ' search must leave it out.
        SavedTask(oPerson, "Muu asia")
        Using oMain As New Selvevo.fMain
            oMain.Show()
            FindControl(Of Button)(oMain, "btnTaskList").PerformClick()
            Using oList As fTaskList = Application.OpenForms.OfType(Of fTaskList).Last
                Assert.Equal(oPerson.PersonNumber, CInt(FindControl(Of ComboBox)(oList, "cmbPersons").SelectedValue))
                ' The search text is only part of the first task's subject, so the search matches
                ' a part of the text.
                FindControl(Of TextBox)(oList, "txtSearchText").Text = "tukku"
                FindControl(Of Button)(oList, "btnSearch").PerformClick()
                Assert.Equal({oTask.TaskID}, oList.WorkerTasks.Select(Function(t) t.TaskID).ToArray)
                Dim dtStart As Date = Now
                WithDialogs(Sub() Click(oList, "mnuPrintTasks"),
                            OnDialog(Of Selvevo.fPrintTasks)(Sub(f)
                                                                 Click(f, "btnToScreen")
                                                                 f.Close()
                                                             End Sub))
                Assert.Contains(New IO.DirectoryInfo(IO.Path.GetTempPath).GetFiles("*.pdf"), Function(fi) fi.LastWriteTime >= dtStart)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RemindersButtonCountsTheUsersDueRemindersAndListsThem()
        Dim oPerson As Person = UserPersonForTest()
        Dim oTask As DatabaseLib.Task = SavedTask(oPerson, "Muistutettava")
        SavedTask(oPerson, "Ei muistutusta")
        Dim dc As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        ' A reminder date of yesterday makes this task's reminder due. The other task has no
        ' reminder date.
        dc.TaskPersons.Single(Function(tp) tp.TaskID = oTask.TaskID).TaskPersonReminderDate = Now.Date.AddDays(-1)
        dc.SubmitChanges()
        Using oMain As New Selvevo.fMain
            oMain.Show()
            Dim btnReminders As Button = FindControl(Of Button)(oMain, "btnReminders")
            ' The button's text ends with the number of due reminders, which here is the single
            ' one set above.
            Assert.EndsWith("(1)", btnReminders.Text)
            btnReminders.PerformClick()
            Using oList As fTaskList = Application.OpenForms.OfType(Of fTaskList).Last
                Assert.Equal({oTask.TaskID}, oList.WorkerTasks.Select(Function(t) t.TaskID).ToArray)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TaskInvoicingMakesAnInvoiceOfTheTickedTasksWithTheirTimes()
        Dim oPerson As Person = UserPersonForTest()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer As Customer = NewCustomer(dc)
        Dim oProduct As Product = NewProduct(dc, 50D)
        Dim oTask As DatabaseLib.Task = SavedTask(oPerson, "Asennus", oCustomer)
        SavedTask(oPerson, "Laskuttamaton", oCustomer)
        dc = DatabaseDataContext.GetDatacontext("")
        ' The invoiced time 1,5 on this task becomes the amount of its invoice row.
        dc.Tasks.Single(Function(t) t.TaskID = oTask.TaskID).TaskInvoiceTime = 1.5D
        ' Both are billable; only the one ticked in "Valitse" is invoiced.
        dc.Tasks.Where(Function(t) t.CustomerNumber = oCustomer.CustomerNumber).ToList.ForEach(Sub(t) t.TaskInvoiceBit = True)
        dc.SubmitChanges()
        Using oMain As New Selvevo.fMain
            oMain.Show()
            FindControl(Of Button)(oMain, "btnTaskInvoicing").PerformClick()
            Using oForm As fTaskInvoicing = Application.OpenForms.OfType(Of fTaskInvoicing).Last
                FindControl(Of Button)(oForm, "btnSearch").PerformClick()
                Dim grd As DataGridView = FindControl(Of DataGridView)(oForm, "grdTasksSearch1")
                ' The Valitse cell is found in the row bound to the task object. The row and
                ' column are found by their bound task and header text, not by position.
                grd.CurrentCell = grd.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.DataBoundItem Is oForm.WorkerTasks.Single(Function(t) t.TaskID = oTask.TaskID)).Cells(grd.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.HeaderText = "Valitse").Index)
                ' Raising the content click ticks the check box. EndEdit then commits the tick to
                ' the bound task before invoicing.
                Raise(grd, "OnCellContentClick", New DataGridViewCellEventArgs(grd.CurrentCell.ColumnIndex, grd.CurrentCell.RowIndex))
                grd.EndEdit()
                FindControl(Of TextBox)(oForm, "txtProductCode").Text = oProduct.ProductCode
                WithDialogs(Sub() FindControl(Of Button)(oForm, "btnInvoice").PerformClick())
            End Using
        End Using
        Dim oInvoice As Invoice = DatabaseLib.Task.GetRecordByTaskID(DatabaseDataContext.GetDatacontext(""), oTask.TaskID).Invoice
        Assert.Equal(oCustomer.CustomerNumber, oInvoice.InvoiceCustomerNumber)
        Dim oRow As InvoiceRow = oInvoice.InvoiceRows.Single
        Assert.Equal("Asennus", oRow.ProductName)
        Assert.Equal(1.5D, oRow.InvoiceRowAmount)
        ' 1,5 hours at 50 plus 24 % tax: 1,5 × 62 = 93.
        Assert.Equal(93D, oInvoice.InvoiceSumWithTaxes)
    End Sub

    <Fact>
    Public Sub NewPersonIsSavedAndItsWorkPeriodIsAddedAndSaved()
        ' A user person must exist before the person form is used.
        UserPersonForTest()
        Using oForm As New fPerson
            oForm.Show()
            Click(oForm, "btnNew")
            FindControl(Of TextBox)(oForm, "txtPersonName1").Text = "Uusi Työntekijä"
            Click(oForm, "btnSave")
            ' The form's bound person gives the number of the person just saved, which is then
            ' read back.
            Dim oPerson As Person = CType(oForm.DataboundObject, Person)
            Assert.Equal("Uusi Työntekijä", Person.GetRecordByPersonNumber(DatabaseDataContext.GetDatacontext(""), oPerson.PersonNumber).PersonName1)

            Click(oForm, "mnuPersonWorkPeriods")
            Using oPeriods As fPersonWorkPeriods = Application.OpenForms.OfType(Of fPersonWorkPeriods).Last
                WithDialogs(Sub() FindControl(Of Button)(oPeriods, "btnAddPersonWorkPeriod").PerformClick(),
                            OnDialog(Of fChooseDateRange)(Sub(f)
                                                              ' The start and end dates are set on the two
                                                              ' calendars before OK adds the period.
                                                              FindControl(Of MonthCalendar)(f, "mcStart").SetDate(#10/23/2025#)
                                                              FindControl(Of MonthCalendar)(f, "mcEnd").SetDate(#12/15/2026#)
                                                              FindControl(Of Button)(f, "btnOK").PerformClick()
                                                          End Sub))
                ' 419 days are 1 year, 1 month and 29 days: whole months and years are carried.
                Assert.Equal({"1", "1", "29"}, {"txtTotalSumYears", "txtTotalSumMonths", "txtTotalSumDays"}.Select(Function(n) FindControl(Of TextBox)(oPeriods, n).Text))
                FindControl(Of Button)(oPeriods, "btnSave").PerformClick()
            End Using
            ' The new person has just this one work period, which the save stored with its dates
            ' and the computed years, months and days.
            Dim oPeriod As PersonWorkPeriod = Person.GetRecordByPersonNumber(DatabaseDataContext.GetDatacontext(""), oPerson.PersonNumber).PersonWorkPeriods.Single
            Assert.Equal(#10/23/2025#, oPeriod.PersonWorkPeriodDateStart.Value.Date)
            Assert.Equal(#12/15/2026#, oPeriod.PersonWorkPeriodDateEnd.Value.Date)
            Assert.Equal(New Integer?() {1, 1, 29}, {oPeriod.PersonWorkPeriodSumYears, oPeriod.PersonWorkPeriodSumMonths, oPeriod.PersonWorkPeriodSumDays})
        End Using
    End Sub

    <Fact>
    Public Sub WebPasswordIsKeptWhenThePersonIsEditedAndSavedAgain()
        Dim oPerson As Person = UserPersonForTest()
        Dim dc As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        ' The password is set in plain text through the helper property. The stored value is its
        ' MD5 hash, which the assertion compares against.
        Person.GetRecordByPersonNumber(dc, oPerson.PersonNumber).PersonWebPasswordHelper = "salasana"
        dc.SubmitChanges()
        Using oForm As New fPerson
            oForm.Show()
            Click(oForm, "btnLast")
            FindControl(Of TextBox)(oForm, "TextBox5").Focus()
            ' Another field is edited, so the save writes the person again.
            Type(oForm, "txtPersonName2", "Muokattu")
            Click(oForm, "btnSave")
        End Using
        ' The stored hash is unchanged after the second save: the password is neither hashed again
        ' nor cleared.
        Assert.Equal(CommonLib.Common.ConvToMD5("salasana"), Person.GetRecordByPersonNumber(DatabaseDataContext.GetDatacontext(""), oPerson.PersonNumber).PersonWebPassword)
    End Sub

    <Fact>
    Public Sub PersonsCalendarMakesATaskOfTheSelectedTimeAndSavesIt()
        Dim oPerson As Person = UserPersonForTest()
        ' The calendar selection runs from 10:00 to 10:30 today.
        Dim dtStart As Date = Now.Date.AddHours(10)
        Using oForm As New fPerson
            oForm.Show()
            Click(oForm, "btnLast")
            Click(oForm, "NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem")
            Using oCalendarForm As fCustomerCalendar = Application.OpenForms.OfType(Of fCustomerCalendar).Last
                FindControl(Of TextBox)(oCalendarForm, "txtNewItemWorkhourDescription").Text = "Palaveri"
                Dim oCalendar As CalendarLib.Calendar = FindControl(Of CalendarLib.Calendar)(oCalendarForm, "oCalendar1")
                ' The two times are put straight into the calendar's selected elements. The
                ' double-click then makes a calendar item of that time with the typed description.
                oCalendar._selectedElements.AddRange({dtStart, dtStart.AddMinutes(30)})
                Raise(oCalendar, "OnDoubleClick", EventArgs.Empty)
                FindControl(Of Button)(oCalendarForm, "btnSave").PerformClick()
            End Using
        End Using
        ' The new user person has no other tasks, so Single finds the one made from the calendar.
        Dim oTask As DatabaseLib.Task = DatabaseDataContext.GetDatacontext("").Tasks.Single(Function(t) t.PersonNumber = oPerson.PersonNumber)
        Assert.Equal("Palaveri", oTask.TaskSubject)
        Assert.Equal(dtStart, oTask.TaskDateStart.Value)
        Assert.Contains(oTask.TaskPersons, Function(tp) tp.PersonNumber = oPerson.PersonNumber)
    End Sub

    <Fact>
    Public Sub UnknownUserIsIdentifiedByChoosingAPersonAndKnownByNameAfter()
        Dim oPerson As Person = UserPersonForTest()
        Dim dc As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        ' Every person's Windows user name is cleared, so no person matches the current user.
        ' Clearing Main.UserPerson also drops the known user.
        For Each oKnown As Person In dc.Persons.Where(Function(p) p.PersonWindowsUserName <> "")
            oKnown.PersonWindowsUserName = Nothing
        Next
        dc.SubmitChanges()
        Main.UserPerson = Nothing

        Dim oIdentified As Person = Nothing
        ' Asked with True, the user lookup opens the notification. Choosing an existing person
        ' leads to the person chooser, which is answered with the test's person.
        WithDialogs(Sub() oIdentified = Main.UserPerson(True),
                    OnDialog(Of fCRMPersonNotification)(Sub(f) FindControl(Of Button)(f, "btnChooseExistingPerson").PerformClick()),
                    OnDialog(Of fChoosePerson)(Sub(f)
                                                   FindControl(Of TextBox)(f, "txtPersonSearchTerm").Text = oPerson.PersonName1
                                                   FindControl(Of Button)(f, "btnSearchPersons").PerformClick()
                                                   f.SelectPerson(New List(Of Person) From {CType(FindControl(Of DataGridView)(f, "dgvPersons").SelectedRows(0).DataBoundItem, Person)})
                                               End Sub))
        Assert.Equal(oPerson.PersonNumber, oIdentified.PersonNumber)
        ' The next start knows the user by the Windows user name.
        Main.UserPerson = Nothing
        ' Asked with False, no dialog is answered here, so the person must be found without the
        ' user choosing.
        Assert.Equal(oPerson.PersonNumber, Main.UserPerson(False).PersonNumber)
    End Sub
#End Region

End Class
