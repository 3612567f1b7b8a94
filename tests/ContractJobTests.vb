Imports System.Windows.Forms
Imports DatabaseLib
Imports Perhonen
Imports Xunit

' Mass and member invoicing and the contracts, through the forms as the program opens them.
Public Class ContractJobTests

    ''' <summary>Runs the action once on the form of that type when it is shown (a dialog opened later).</summary>
    Private Shared Sub WhenShown(Of T As Form)(ByVal oAction As Action(Of T))
        ' The Windows Forms timer ticks on the UI thread only while messages are pumped, for
        ' example by the modal loop of the dialog that the next call opens. The action therefore
        ' runs inside that dialog's loop, every 50 ms until the dialog appears. WhenShown must be
        ' registered before the call that opens the form.
        Dim oTimer As New Timer With {.Interval = 50}
        AddHandler oTimer.Tick,
            Sub()
                ' T = Form: the plain form of an InputBox.
                Dim oForm As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (GetType(T) IsNot GetType(Form) OrElse f.GetType Is GetType(Form)))
                If oForm IsNot Nothing Then
                    ' The timer is disposed before the action runs. The action may itself pump
                    ' messages, for instance by opening another dialog, and a running timer would
                    ' then call it again.
                    oTimer.Dispose()
                    oAction(oForm)
                End If
            End Sub
        oTimer.Start()
    End Sub

    ''' <summary>Runs the action, pressing the given button on every message box it opens.</summary>
    Private Shared Sub Answer(ByVal oAction As Action, Optional ByVal eAnswer As DialogResult = DialogResult.Yes)
        ' The function always returns True; the tests check what the action did, not this value.
        TestDatabase.AnswerMessageBoxes(Function()
                                            oAction()
                                            Return True
                                        End Function, eAnswer)
    End Sub

    ''' <summary>In the customer chooser: searches by the text and picks the first customer found.</summary>
    Private Shared Sub PickCustomer(ByVal strSearch As String)
        WhenShown(Of fChooseCustomer)(
            Sub(f)
                ' Customer names made by NewCustomer end in Ticks, so searching by the full name
                ' is expected to leave the new customer as row 0.
                FindControl(Of TextBox)(f, "txtCustomerSearchTerm").Text = strSearch
                FindControl(Of Button)(f, "btnSearchCustomers").PerformClick()
                Dim grd As DataGridView = FindControl(Of DataGridView)(f, "dgvCustomers")
                grd.Rows(0).Selected = True
                ' SelectCustomerFromGrid reads the selected row, so the row is selected first.
                f.SelectCustomerFromGrid()
                f.Close()
            End Sub)
    End Sub

    ''' <summary>In the product chooser: searches by the code and adds that amount of the first product found.</summary>
    Private Shared Sub PickProduct(ByVal strCode As String, ByVal strAmount As String)
        WhenShown(Of fChooseProduct)(
            Sub(f)
                FindControl(Of TextBox)(f, "txtProductSearchTerm").Text = strCode
                FindControl(Of Button)(f, "btnSearchProducts").PerformClick()
                FindControl(Of DataGridView)(f, "dgvProducts").Rows(0).Selected = True
                ' The amount dialog's handler is registered before SelectProduct, the call that
                ' the test expects to open that dialog.
                WhenShown(Of fAddProduct)(
                    Sub(a)
                        FindControl(Of TextBox)(a, "txtAmount").Text = strAmount
                        ' ValidateChildren runs the dialog's validation on the typed amount before
                        ' OK is pressed.
                        a.ValidateChildren()
                        FindControl(Of Button)(a, "btnOK").PerformClick()
                    End Sub)
                ' The product is passed as a one-item list taken from the bound item of the grid's
                ' first row.
                f.SelectProduct(New List(Of Product) From {DirectCast(FindControl(Of DataGridView)(f, "dgvProducts").Rows(0).DataBoundItem, Product)})
                f.Close()
            End Sub)
    End Sub

    Private Shared Function NewCustomer(ByVal dc As DatabaseDataContext, Optional ByVal bMember As Boolean = False) As Customer
        ' The name gets Ticks appended, which keeps it unique in the shared database so the
        ' chooser's search finds it. SubmitChanges gives the customer its stored number.
        Dim oCustomer As Customer = If(bMember, Customer.CreateNewMember(dc), Customer.CreateNewCustomer(dc))
        oCustomer.CustomerName1 = "Sopimusasiakas" & Now.Ticks
        dc.SubmitChanges()
        Return oCustomer
    End Function

    Private Shared Function NewProduct(ByVal dc As DatabaseDataContext) As Product
        ' A price of 10 with 24 % tax gives the sums the tests expect. For example, 3 units is 30
        ' without taxes, and 2 units is 20 × 1.24 = 24.8 with taxes.
        Dim oProduct As New Product With {.ProductCode = "S" & Now.Ticks, .ProductName = "Huolto", .ProductPrice = 10D, .ProductTaxPercentage = 24D, .ProductUnit = "kpl"}
        dc.Products.InsertOnSubmit(oProduct)
        dc.SubmitChanges()
        Return oProduct
    End Function

    Private Shared Function InvoicesOf(ByVal oCustomer As Customer) As List(Of Invoice)
        ' Invoices are read through DatabaseDataContext.GetDatacontext("") rather than the shared
        ' context the forms used, as every read-back below is. The filter keeps the customer's
        ' invoices only.
        Return Invoice.GetAllRecords(DatabaseDataContext.GetDatacontext("")).Where(Function(i) i.InvoiceCustomerNumber = oCustomer.CustomerNumber).ToList
    End Function

    <Fact>
    Public Sub MassInvoicingFromTheInvoiceFormMakesOneInvoicePerChosenCustomer()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer1 As Customer = NewCustomer(dc)
        Dim oCustomer2 As Customer = NewCustomer(dc)
        Dim oProduct As Product = NewProduct(dc)

        Using oInvoiceForm As New fInvoice(dc)
            oInvoiceForm.Show()
            ' PerformClick returns before the next line runs, so the mass invoicing form opens
            ' modeless and is found among the open forms.
            ToolItem(oInvoiceForm, "mnuMassInvoicing").PerformClick()
            Using oForm As fMassInvoicing = Application.OpenForms.OfType(Of fMassInvoicing).Single
                For Each oCustomer In {oCustomer1, oCustomer2}
                    ' PickCustomer is registered before btnInsertCustomer, which opens the
                    ' chooser.
                    PickCustomer(oCustomer.CustomerName1)
                    ToolItem(oForm, "btnInsertCustomer").PerformClick()
                Next
                ' Three units at price 10 give the 30 without taxes checked on each invoice.
                PickProduct(oProduct.ProductCode, "3")
                ToolItem(oForm, "btnInsertProduct").PerformClick()
                FindControl(Of TextBox)(oForm, "txtInvoiceNotes").Text = "Kevään huolto"
                ' Answering Yes accepts the confirmation that btnCreateInvoices shows.
                Answer(Sub() ToolItem(oForm, "btnCreateInvoices").PerformClick())
            End Using
        End Using

        For Each oCustomer In {oCustomer1, oCustomer2}
            Dim oInvoice As Invoice = InvoicesOf(oCustomer).Single
            Assert.Equal(oCustomer.CustomerName1, oInvoice.InvoiceCustomerName1)
            Assert.Equal("Kevään huolto", oInvoice.InvoiceNotes)
            Dim oRow As InvoiceRow = oInvoice.InvoiceRows.Single
            Assert.Equal(oProduct.ProductCode, oRow.ProductCode)
            Assert.Equal(3D, oRow.InvoiceRowAmount)
            Assert.Equal(30D, oInvoice.InvoiceSumWithoutTaxes)
        Next
        ' Messages collects the message box texts. One of them is expected to carry the count 2,
        ' one invoice for each chosen customer.
        Assert.Contains("Luotu 2 laskua", TestDatabase.Messages)
    End Sub

    <Fact>
    Public Sub MassInvoicingKeepsTheShownNotesForTheNextBatch()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer As Customer = NewCustomer(dc)
        Dim oProduct As Product = NewProduct(dc)

        Using oForm As New fMassInvoicing(dc)
            oForm.Show()
            PickCustomer(oCustomer.CustomerName1)
            ToolItem(oForm, "btnInsertCustomer").PerformClick()
            ' The notes are typed once, before the loop. Both batches must still carry them, even
            ' though the second batch starts after the first one has been created.
            FindControl(Of TextBox)(oForm, "txtInvoiceNotes").Text = "Syyshuolto"
            ' A second batch to the same customer, the notes still shown in their box.
            For i As Integer = 1 To 2
                PickProduct(oProduct.ProductCode, "1")
                ToolItem(oForm, "btnInsertProduct").PerformClick()
                Answer(Sub() ToolItem(oForm, "btnCreateInvoices").PerformClick())
            Next
        End Using

        ' Exactly two invoices for the customer are expected, both with the notes typed once.
        Assert.Equal({"Syyshuolto", "Syyshuolto"}, InvoicesOf(oCustomer).Select(Function(i) i.InvoiceNotes))
    End Sub

    ''' <summary>Two members of a new member type, and one member of another type.</summary>
    Private Shared Function NewMembersOfANewType(ByVal dc As DatabaseDataContext) As List(Of Customer)
        ' Ticks make the type's description unique. The description also becomes the invoices'
        ' "our reference" in the member invoicing test.
        Dim oType As New MemberType With {.MemberTypeDescription = "Kannatus" & Now.Ticks}
        dc.MemberTypes.InsertOnSubmit(oType)
        dc.SubmitChanges()
        Dim lstMembers As New List(Of Customer)
        For i As Integer = 1 To 3
            Dim oMember As Customer = NewCustomer(dc, True)
            ' In a single-line If, both statements after Then run only when the condition holds.
            ' The third member therefore is neither given oType nor returned, and must stay out of
            ' invoicing by that type.
            If i < 3 Then oMember.MemberType = oType : lstMembers.Add(oMember)
        Next
        dc.SubmitChanges()
        Return lstMembers
    End Function

    <Fact>
    Public Sub MemberInvoicingInvoicesTheMembersOfATypeAndOpensTheirPrintWithTheNumbers()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim lstMembers As List(Of Customer) = NewMembersOfANewType(dc)
        Dim oProduct As Product = NewProduct(dc)
        Dim strPrintNumbers As String = Nothing

        Using oForm As New fMemberInvoicing(dc)
            oForm.Show()
            WhenShown(Of fChooseMembers)(
                Sub(f)
                    ' The chooser is set to the new member type by its number, and the members of
                    ' that type are searched for. The handler is registered before
                    ' btnInsertMembers opens the chooser.
                    FindControl(Of ComboBox)(f, "comMemberTypeNumber").SelectedValue = lstMembers(0).MemberTypeNumber
                    FindControl(Of Button)(f, "btnSearchCustomers").PerformClick()
                    f.Close()
                End Sub)
            ToolItem(oForm, "btnInsertMembers").PerformClick()
            PickProduct(oProduct.ProductCode, "2")
            ToolItem(oForm, "btnInsertProduct").PerformClick()
            ' The assertions expect each invoice's our-reference to be the member type
            ' description, so index 1 is expected to hold that description.
            FindControl(Of ComboBox)(oForm, "comOurReference").SelectedIndex = 1
            ' The print dialog is registered before btnCreateInvoices, which is expected to open
            ' it once the invoices exist.
            WhenShown(Of fPrintMemberInvoice)(
                Sub(f)
                    strPrintNumbers = FindControl(Of TextBox)(f, "txtNumbers").Text
                    f.Close()
                End Sub)
            Answer(Sub() ToolItem(oForm, "btnCreateInvoices").PerformClick(), DialogResult.OK)
        End Using

        Dim lstInvoices As List(Of Invoice) = lstMembers.Select(Function(m) InvoicesOf(m).Single).ToList
        Assert.All(lstInvoices, Sub(i)
                                    ' Two units at price 10 give 20 without taxes on each member's
                                    ' invoice.
                                    Assert.Equal(20D, i.InvoiceSumWithoutTaxes)
                                    Assert.Equal(lstMembers(0).MemberType.MemberTypeDescription, i.InvoiceOurReference)
                                End Sub)
        Dim arrNumbers As Integer() = lstInvoices.Select(Function(i) i.InvoiceNumber).OrderBy(Function(i) i).ToArray
        ' The numbers field is expected to read lowest-highest. For example, invoices 1041 and
        ' 1042 give "1041-1042".
        Assert.Equal(arrNumbers(0) & "-" & arrNumbers(1), strPrintNumbers)
    End Sub

    <Fact>
    Public Sub MemberInvoicesTickedInTheEmailListGoToOutlookAsPdfsAndAreMarkedSent()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oProduct As Product = NewProduct(dc)
        Dim lstInvoices As New List(Of Invoice)
        For Each oMember As Customer In NewMembersOfANewType(dc)
            ' Each address is unique through the customer number. It is set before SetCustomer,
            ' and the mail check later uses the invoice's own email field.
            oMember.CustomerEmail = "jasen" & oMember.CustomerNumber & "@example.com"
            Dim oInvoice As Invoice = Invoice.CreateNewInvoice(dc, False)
            oInvoice.SetCustomer(oMember, Customer.eCustomerRole.InvoiceCustomer)
            oInvoice.AddProduct(oProduct, 1, 10D)
            ' DoSavingOperations runs before SubmitChanges, in the same order NewContract uses.
            oInvoice.DoSavingOperations(dc)
            dc.SubmitChanges()
            lstInvoices.Add(oInvoice)
        Next
        Dim strOutbox As String = IO.Path.Combine(IO.Path.GetTempPath, "outbox" & Now.Ticks)
        ' The environment variable points mail output at a new temp folder. The sent messages are
        ' read back from there as .eml files.
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", strOutbox)

        Using oForm As New fMemberInvoicing(dc)
            oForm.Show()
            ToolItem(oForm, "btnPrintInvoicesToEmail").PerformClick()
            Using oList As Selvevo.fInvoicesToEmail = Application.OpenForms.OfType(Of Selvevo.fInvoicesToEmail).Single
                For Each oRow As DataGridViewRow In FindControl(Of DataGridView)(oList, "grdContents").Rows
                    ' Only the two test invoices are ticked. The shared database holds other
                    ' invoices, which must not be sent.
                    oRow.Cells("Valittu").Value = lstInvoices.Any(Function(i) i.InvoiceNumber = CInt(oRow.Cells("invoicenumber").Value))
                Next
                FindControl(Of Button)(oList, "btnPrintToEmail").PerformClick()
            End Using
        End Using

        Dim arrMessages As String() = IO.Directory.GetFiles(strOutbox, "*.eml").Select(Function(f) IO.File.ReadAllText(f)).ToArray
        Assert.Equal(2, arrMessages.Length)
        For Each oInvoice In lstInvoices
            ' Single requires exactly one message per invoice, addressed to its email and carrying
            ' a PDF.
            Assert.Single(arrMessages, Function(m) m.Contains("To: " & oInvoice.InvoiceCustomerEmail) AndAlso m.Contains(".pdf"))
            Assert.True(Invoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), oInvoice.InvoiceNumber).InvoiceStateSent)
        Next
    End Sub

    ''' <summary>An active contract of a new customer with one contract invoice, not yet invoiced, dated in some days.</summary>
    Private Shared Function NewContract(ByVal dc As DatabaseDataContext, ByVal iDaysToInvoice As Integer) As ContractInvoice
        Dim oContract As Contract = Contract.CreateNewContract(dc)
        oContract.ContractDescription = "Huoltosopimus" & Now.Ticks
        ' The contract is made active and gets its own new customer. Each call also makes its own
        ' product.
        oContract.ContractIsActive = True
        oContract.Customer = NewCustomer(dc)
        Dim oInvoice As ContractInvoice = ContractInvoice.CreateNewInvoice(dc, oContract, False)
        oInvoice.SetCustomer(oContract.Customer, Customer.eCustomerRole.InvoiceCustomer)
        oInvoice.InvoiceDate = Today.AddDays(iDaysToInvoice)
        ' Two units at price 10 with 24 % tax give 20 without taxes and 24.8 with taxes, the sums
        ' the contract tests check.
        oInvoice.AddProduct(NewProduct(dc), 2, 10D)
        oInvoice.DoSavingOperations(dc)
        dc.SubmitChanges()
        Return oInvoice
    End Function

    <Fact>
    Public Sub ContractsFormListsTheContractAndItsDueInvoiceAndOpensThem()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' Due in 5 days is expected to appear in the due list and due in 40 days is not, so the
        ' due cutoff lies between the two.
        Dim oDue As ContractInvoice = NewContract(dc, 5)
        Dim oLater As ContractInvoice = NewContract(dc, 40)

        Using oForm As New fContracts(dc)
            oForm.Show()
            Dim grdContracts As DataGridView = FindControl(Of DataGridView)(oForm, "grdContracts")
            ' The shared database holds other contracts, so the row is found by ContractID rather
            ' than by position.
            Dim oRow As DataGridViewRow = grdContracts.Rows.Cast(Of DataGridViewRow).Single(Function(r) DirectCast(r.DataBoundItem, v_ContractInformation).ContractID = oDue.ContractID)
            Assert.Equal(oDue.Contract.Customer.CustomerName1, DirectCast(oRow.DataBoundItem, v_ContractInformation).CustomerName)
            Dim grdDue As DataGridView = FindControl(Of DataGridView)(oForm, "grdContractsInvoicingDue")
            Dim lstDue As List(Of Integer) = grdDue.Rows.Cast(Of DataGridViewRow).Select(Function(r) DirectCast(r.DataBoundItem, ContractInvoice).InvoiceNumber).ToList
            Assert.Contains(oDue.InvoiceNumber, lstDue)
            Assert.DoesNotContain(oLater.InvoiceNumber, lstDue)

            ' The current cell decides which contract btnContract opens. The contract form is
            ' modeless and is found among the open forms.
            grdContracts.CurrentCell = oRow.Cells(0)
            FindControl(Of Button)(oForm, "btnContract").PerformClick()
            Using oContractForm As fContract = Application.OpenForms.OfType(Of fContract).Single
                Assert.Equal(oDue.Contract.ContractDescription, FindControl(Of TextBox)(oContractForm, "txtContractDescription").Text)
                Assert.Equal(oDue.Contract.Customer.CustomerName1, FindControl(Of TextBox)(oContractForm, "txtCustomerName1").Text)
            End Using

            FindControl(Of TabControl)(oForm, "TabControl1").SelectedIndex = 1
            ' lstDue was built in grid row order, so its index is the row that holds the due
            ' invoice.
            grdDue.CurrentCell = grdDue.Rows(lstDue.IndexOf(oDue.InvoiceNumber)).Cells(0)
            FindControl(Of Button)(oForm, "btnInvoiceContracts").PerformClick()
            Using oInvoiceForm As fContractInvoice = Application.OpenForms.OfType(Of fContractInvoice).Single
                Assert.Equal(oDue.ContractID, oInvoiceForm.ContractID)
                Assert.Equal(oDue.InvoiceNumber, DirectCast(oInvoiceForm.DataboundObject, ContractInvoice).InvoiceNumber)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub NewContractGetsItsCustomerFromTheChooserAndIsSaved()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer As Customer = NewCustomer(dc)

        Dim iContractID As Integer
        Using oForm As New fContract
            oForm.Show()
            ' The form is opened without a contract, and btnNew starts a new record before any
            ' typing.
            ToolItem(oForm, "btnNew").PerformClick()
            Type(oForm, "txtContractDescription", "Siivoussopimus")
            ' PickCustomer is registered before btnCustomer, which opens the chooser.
            PickCustomer(oCustomer.CustomerName1)
            Click(oForm, "btnCustomer")
            Assert.Equal(oCustomer.CustomerName1, FindControl(Of TextBox)(oForm, "txtCustomerName1").Text)
            ToolItem(oForm, "btnSave").PerformClick()
            iContractID = DirectCast(oForm.DataboundObject, Contract).ContractID
        End Using

        Dim oSaved As Contract = Contract.GetRecordByContractID(DatabaseDataContext.GetDatacontext(""), iContractID)
        Assert.Equal("Siivoussopimus", oSaved.ContractDescription)
        ' The contract was never set to active and no period was typed, yet the saved record is
        ' expected to be active with a 1-month period.
        Assert.Equal(oCustomer.CustomerNumber, oSaved.CustomerNumber.Value)
        Assert.True(oSaved.ContractIsActive)
        Assert.Equal(1D, oSaved.ContractInvoicingPeriodMonths.Value)
    End Sub

    <Fact>
    Public Sub NewContractInvoiceGetsItsCustomerAndAProductRowAndIsSaved()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The contract already has one contract invoice from NewContract. The new invoice is added
        ' next to it, on a separate customer.
        Dim oContract As Contract = NewContract(dc, 10).Contract
        Dim oCustomer As Customer = NewCustomer(dc)
        Dim oProduct As Product = NewProduct(dc)

        Dim iInvoiceNumber As Integer
        ' Opening the form with only a ContractID and then pressing btnNew makes a new invoice on
        ' that contract.
        Using oForm As New fContractInvoice(oContract.ContractID)
            oForm.Show()
            ToolItem(oForm, "btnNew").PerformClick()
            PickCustomer(oCustomer.CustomerName1)
            Click(oForm, "btnInvoiceCustomer")
            Assert.Equal(oCustomer.CustomerName1, FindControl(Of TextBox)(oForm, "txtInvoiceCustomerName1").Text)
            PickProduct(oProduct.ProductCode, "3")
            ToolItem(oForm, "btnInsertProduct").PerformClick()
            Type(oForm, "txtInvoiceNotes", "Tammikuun huolto")
            ToolItem(oForm, "btnSave").PerformClick()
            iInvoiceNumber = DirectCast(oForm.DataboundObject, ContractInvoice).InvoiceNumber
        End Using

        Dim oSaved As ContractInvoice = ContractInvoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), iInvoiceNumber)
        Assert.Equal(oContract.ContractID, oSaved.ContractID)
        Assert.Equal(oCustomer.CustomerNumber, oSaved.InvoiceCustomerNumber.Value)
        Assert.Equal("Tammikuun huolto", oSaved.InvoiceNotes)
        Assert.Equal(oProduct.ProductCode, oSaved.ContractInvoiceRows.Single.ProductCode)
        ' Three units at 10 give 30, and 30 × 1.24 = 37.2 with 24 % tax.
        Assert.Equal(30D, oSaved.InvoiceSumWithoutTaxes)
        Assert.Equal(37.2D, oSaved.InvoiceSumWithTaxes)
        Assert.Null(oSaved.EditUser)
    End Sub

    <Fact>
    Public Sub ChoosingADateAndAPaymentTermSetsTheDueDateAndANewContractInvoiceLeavesThem()
        ' A delay of 0 days dates the contract invoice today.
        Dim oContractInvoice As ContractInvoice = NewContract(TestDatabase.SharedContext(), 0)
        Using oForm As New fContractInvoice(oContractInvoice.ContractID, oContractInvoice.InvoiceNumber)
            oForm.Show()
            ' Showing the new contract invoice (today, term 2) changes no invoice.
            SetDateAndTermThenSaveANewRecord(oForm, Today.AddDays(-10), 3)
        End Using
        Dim oSaved As ContractInvoice = ContractInvoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), oContractInvoice.InvoiceNumber)
        Assert.Equal(3, oSaved.PaymentTermNumber)
        Assert.Equal(Today.AddDays(-10), oSaved.InvoiceDate)
        ' With the date 10 days back and the due date 20 days ahead, payment term 3 is expected to
        ' be 30 days: −10 + 30 = +20.
        Assert.Equal(Today.AddDays(20), oSaved.InvoiceDueDate)
    End Sub

    <Fact>
    Public Sub InvoicingAContractInvoiceMakesAnInvoiceOfItOnce()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oContractInvoice As ContractInvoice = NewContract(dc, 3)

        Using oForm As New fContractInvoice(oContractInvoice.ContractID, oContractInvoice.InvoiceNumber)
            oForm.Show()
            Answer(Sub() Click(oForm, "btnInvoice"), DialogResult.OK)
            ' The second click must not invoice again. It is expected to show the already-invoiced
            ' message instead of the success message.
            Answer(Sub() Click(oForm, "btnInvoice"), DialogResult.OK)
        End Using

        Dim dcRead As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oSaved As ContractInvoice = ContractInvoice.GetRecordByInvoiceNumber(dcRead, oContractInvoice.InvoiceNumber)
        Assert.True(oSaved.InvoiceStateSent)
        ' ContractInvoiceInvoiceNumber links the contract invoice to the ordinary invoice made
        ' from it.
        Dim oInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(dcRead, oSaved.ContractInvoiceInvoiceNumber.Value)
        Assert.Equal(oContractInvoice.InvoiceCustomerName1, oInvoice.InvoiceCustomerName1)
        Assert.Equal(oContractInvoice.InvoiceDate, oInvoice.InvoiceDate)
        Assert.Equal(2D, oInvoice.InvoiceRows.Single.InvoiceRowAmount)
        ' Two units at 10 with 24 % tax give 24.8.
        Assert.Equal(24.8D, oInvoice.InvoiceSumWithTaxes)
        ' Skip(Count − 2) keeps the last two messages: first the success message naming the new
        ' number, then the refusal naming the same number.
        Assert.Equal({"Lasku muodostettu onnistuneesti (Laskunumero: " & oInvoice.InvoiceNumber & ")",
                      "Tämä sopimuslasku on jo laskutettu numerolla: " & oInvoice.InvoiceNumber}, TestDatabase.Messages.Skip(TestDatabase.Messages.Count - 2))
    End Sub

    <Fact>
    Public Sub CopyingAContractInvoiceForwardMakesOneInvoicePerPeriod()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oSource As ContractInvoice = NewContract(dc, 0)
        ' The payment term is read before the form opens; each copy's due date is checked against
        ' it.
        Dim iTermDays As Integer = oSource.PaymentTerm.PaymentTermDays

        Using oForm As New fContractInvoice(oSource.ContractID, oSource.InvoiceNumber)
            oForm.Show()
            WhenShown(Of fCopyNewContractInvoice)(
                Sub(f)
                    Type(f, "txtCopyAmount", "3")
                    ' Three copies with a 2-month period are expected to be dated 2, 4 and 6
                    ' months after the source.
                    Type(f, "txtInvoicingPeriodMonths", "2")
                    Click(f, "btnOK")
                End Sub)
            ' The copy dialog is registered before btnNewCopy, and OK answers the message boxes
            ' the copy shows.
            Answer(Sub() ToolItem(oForm, "btnNewCopy").PerformClick(), DialogResult.OK)
        End Using

        ' The copies are the contract's invoices other than the source, ordered by date so they
        ' line up with the months 2, 4, 6.
        Dim lstCopies As List(Of ContractInvoice) = ContractInvoice.GetAllRecords(DatabaseDataContext.GetDatacontext("")).Where(Function(i) i.ContractID = oSource.ContractID AndAlso i.InvoiceNumber <> oSource.InvoiceNumber).OrderBy(Function(i) i.InvoiceDate).ToList
        Assert.Equal({2, 4, 6}.Select(Function(m) oSource.InvoiceDate.AddMonths(m)), lstCopies.Select(Function(i) i.InvoiceDate))
        Assert.All(lstCopies, Sub(i)
                                  Assert.Equal(i.InvoiceDate.AddDays(iTermDays), i.InvoiceDueDate)
                                  Assert.Equal(oSource.InvoiceCustomerName1, i.InvoiceCustomerName1)
                                  Assert.Equal(24.8D, i.InvoiceSumWithTaxes)
                                  ' The copies are new contract invoices, not yet invoiced, so
                                  ' none of them links to an ordinary invoice.
                                  Assert.Null(i.ContractInvoiceInvoiceNumber)
                              End Sub)
    End Sub

    <Fact>
    Public Sub PaymentEditedInThePaymentsDialogIsSavedAndCountedOnTheContractInvoice()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oContractInvoice As ContractInvoice = NewContract(dc, 3)
        oContractInvoice.AddInvoicePayment("FI4950009420028730", 10D, Today)
        ' Recalculate runs before SubmitChanges, so the stored sums already include the payment of
        ' 10.
        oContractInvoice.Recalculate()
        dc.SubmitChanges()

        Using oForm As New fContractInvoice(oContractInvoice.ContractID, oContractInvoice.InvoiceNumber)
            oForm.Show()
            ' Saving the invoice first has read its payments into the form's context.
            ToolItem(oForm, "btnEdit").PerformClick()
            ToolItem(oForm, "btnSave").PerformClick()
            WhenShown(Of fContractInvoicePayments)(
                Sub(f)
                    ' Column 2 is expected to hold the payment sum, which changes from 10 to 15
                    ' here.
                    FindControl(Of DataGridView)(f, "grdPayments").Rows(0).Cells(2).Value = 15D
                    f.Close()
                End Sub)
            ' mnuPayments opens the dialog modally. When it closes, the form's invoice is expected
            ' to count the edited sum.
            ToolItem(oForm, "mnuPayments").PerformClick()
            Assert.Equal(15D, DirectCast(oForm.DataboundObject, ContractInvoice).InvoicePaymentSum)
        End Using

        ' The changed sum is read back through another context, showing that it was stored and not
        ' only held in the form.
        Assert.Equal(15D, ContractInvoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), oContractInvoice.InvoiceNumber).ContractInvoicePayments.Single.InvoicePaymentSum)
    End Sub

    <Fact>
    Public Sub ChangingTheContractInvoiceNumberMovesTheInvoiceWithItsRowsToTheFreeNumber()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oContractInvoice As ContractInvoice = NewContract(dc, 3)
        ' iTaken already belongs to another contract invoice. Maximum + 100 gives a number that no
        ' invoice uses.
        Dim iTaken As Integer = NewContract(dc, 3).InvoiceNumber
        Dim iNew As Integer = ContractInvoice.GetMaxInvoiceNumber(dc) + 100

        Using oForm As New fContractInvoice(oContractInvoice.ContractID, oContractInvoice.InvoiceNumber)
            oForm.Show()
            ' The taken number is tried first and must be refused; the free number is tried second
            ' and must be accepted.
            For Each iNumber As Integer In {iTaken, iNew}
                WhenShown(Of Form)(
                    Sub(f)
                        ' The input box has a single TextBox. Its AcceptButton confirms the typed
                        ' number.
                        f.Controls.OfType(Of TextBox).Single.Text = CStr(iNumber)
                        DirectCast(f.AcceptButton, Button).PerformClick()
                    End Sub)
                ' The input box handler is registered before the menu click that opens it, on each
                ' pass of the loop.
                Answer(Sub() ToolItem(oForm, "mnuChangeInvoiceNumber").PerformClick(), DialogResult.OK)
            Next
            Assert.Equal(iNew, DirectCast(oForm.DataboundObject, ContractInvoice).InvoiceNumber)
        End Using

        Assert.Equal("Laskunumero " & iTaken & " on jo käytössä", TestDatabase.Messages.Last)
        Dim dcRead As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        ' No record is left under the old number. The invoice, its row and a reference number
        ' generated from the new number are all found under iNew.
        Assert.Null(ContractInvoice.GetRecordByInvoiceNumber(dcRead, oContractInvoice.InvoiceNumber))
        Dim oMoved As ContractInvoice = ContractInvoice.GetRecordByInvoiceNumber(dcRead, iNew)
        Assert.Equal(oContractInvoice.ContractID, oMoved.ContractID)
        Assert.Equal(2D, oMoved.ContractInvoiceRows.Single.InvoiceRowAmount)
        Assert.Equal(ContractInvoice.GenerateNewInvoiceReferenceNumber(CStr(iNew)), oMoved.InvoiceReference)
    End Sub

    <Fact>
    Public Sub EInvoiceDataOfAContractInvoiceComesFromItsCustomerAndIsSavedWithTheInvoice()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oContractInvoice As ContractInvoice = NewContract(dc, 3)
        Dim oCustomer As Customer = oContractInvoice.Contract.Customer
        oCustomer.CustomerEInvoiceName = oCustomer.CustomerName1
        oCustomer.CustomerEInvoiceOVT = "003712345678"
        ' The customer's e-invoice fields are stored before the form opens, and the settings
        ' dialog is expected to show them.
        dc.SubmitChanges()
        Dim strShownOVT As String = Nothing

        Using oForm As New fContractInvoice(oContractInvoice.ContractID, oContractInvoice.InvoiceNumber)
            oForm.Show()
            ' The form is put into edit mode before the e-invoice dialog is used, so the main save
            ' afterwards stores the operator that was typed.
            ToolItem(oForm, "btnEdit").PerformClick()
            WhenShown(Of fContractInvoiceEInvoiceSettings)(
                Sub(f)
                    strShownOVT = FindControl(Of TextBox)(f, "txtCustomerEInvoiceOVT").Text
                    Type(f, "txtCustomerEInvoiceOperator", "OKOYFIHH")
                    ' The dialog's own save comes first; the form's btnSave then writes the
                    ' invoice with all three e-invoice fields.
                    Click(f, "btnSave")
                End Sub)
            Click(oForm, "btnEInvoiceInformation")
            ToolItem(oForm, "btnSave").PerformClick()
        End Using

        Dim oSaved As ContractInvoice = ContractInvoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), oContractInvoice.InvoiceNumber)
        Assert.Equal("003712345678", strShownOVT)
        Assert.Equal(oCustomer.CustomerName1, oSaved.CustomerEInvoiceName)
        Assert.Equal("003712345678", oSaved.CustomerEInvoiceOVT)
        Assert.Equal("OKOYFIHH", oSaved.CustomerEInvoiceOperator)
    End Sub

    <Fact>
    Public Sub ContractCopiedInTheContractFormIsSavedAndDeletingItLeavesTheOriginal()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oOriginal As Contract = NewContract(dc, 3).Contract

        Dim iCopyID As Integer
        Using oForm As New fContract(oOriginal.ContractID)
            oForm.Show()
            ' OK answers the copy's message boxes. The copy is saved, so it gets its own
            ' ContractID.
            Answer(Sub() ToolItem(oForm, "btnNewCopy").PerformClick(), DialogResult.OK)
            ToolItem(oForm, "btnSave").PerformClick()
            iCopyID = DirectCast(oForm.DataboundObject, Contract).ContractID
            Dim oCopy As Contract = Contract.GetRecordByContractID(DatabaseDataContext.GetDatacontext(""), iCopyID)
            Assert.NotEqual(oOriginal.ContractID, iCopyID)
            Assert.Equal(oOriginal.ContractDescription, oCopy.ContractDescription)
            Assert.Equal(oOriginal.CustomerNumber, oCopy.CustomerNumber)
            ' The contract fields are copied, but its contract invoices are not.
            Assert.Empty(oCopy.ContractInvoices)

            ' Deleting the copy must leave the original and its single contract invoice in place.
            Answer(Sub() ToolItem(oForm, "btnDelete").PerformClick(), DialogResult.OK)
        End Using

        Dim dcRead As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Assert.Null(Contract.GetRecordByContractID(dcRead, iCopyID))
        Assert.Single(Contract.GetRecordByContractID(dcRead, oOriginal.ContractID).ContractInvoices)
    End Sub

    <Fact>
    Public Sub ContractsFormFiltersByCustomerActiveAndEndDateAndListsDueInvoicesOfActiveContractsOnly()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' All three contracts are dated 1 to 3 days in the past, so each has an invoice due.
        ' Contracts 1 and 2 are then moved to the first contract's customer.
        Dim lstInvoices As List(Of ContractInvoice) = {1, 2, 3}.Select(Function(i) NewContract(dc, -i)).ToList
        Dim oCustomer As Customer = lstInvoices(0).Contract.Customer
        lstInvoices(1).Contract.Customer = oCustomer
        ' Contract 1 gets an end date and contract 2 is made inactive, so each filter drops
        ' exactly one of them.
        lstInvoices(1).Contract.ContractDateEnd = Today.AddYears(1)
        lstInvoices(2).Contract.Customer = oCustomer
        lstInvoices(2).Contract.ContractIsActive = False
        dc.SubmitChanges()

        Using oForm As New fContracts(dc)
            oForm.Show()
            Dim lstDue As List(Of Integer) = FindControl(Of DataGridView)(oForm, "grdContractsInvoicingDue").Rows.Cast(Of DataGridViewRow).Select(Function(r) DirectCast(r.DataBoundItem, ContractInvoice).InvoiceNumber).ToList
            ' The due list keeps the active contract's invoice even though its contract has an end
            ' date, and leaves out the inactive contract's invoice.
            Assert.Contains(lstInvoices(1).InvoiceNumber, lstDue)
            Assert.DoesNotContain(lstInvoices(2).InvoiceNumber, lstDue)

            Type(oForm, "txtCustomerNumber", CStr(oCustomer.CustomerNumber))
            Dim lstShown As New List(Of Integer())
            ' The checkboxes stay checked from pass to pass. The passes are the customer filter
            ' alone (all three), then also only active (0 and 1), then also no end date (0).
            For Each strCheck As String In {"", "chkOnlyActive", "chkOnlyWithoutEndDate"}
                If strCheck <> "" Then FindControl(Of CheckBox)(oForm, strCheck).Checked = True
                Click(oForm, "btnSearch")
                lstShown.Add(FindControl(Of DataGridView)(oForm, "grdContracts").Rows.Cast(Of DataGridViewRow).Select(Function(r) DirectCast(r.DataBoundItem, v_ContractInformation).ContractID).OrderBy(Function(i) i).ToArray)
            Next
            Dim arrIDs As Integer() = lstInvoices.Select(Function(i) i.ContractID).ToArray
            Assert.Equal({arrIDs, New Integer() {arrIDs(0), arrIDs(1)}, New Integer() {arrIDs(0)}}, lstShown)
        End Using
    End Sub

    <Fact>
    Public Sub CopyingAContractInvoiceAsACreditNoteNegatesItsRowsAndNamesTheSource()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oSource As ContractInvoice = NewContract(dc, 3)

        Dim oCopy As ContractInvoice
        Using oForm As New fContractInvoice(oSource.ContractID, oSource.InvoiceNumber)
            oForm.Show()
            WhenShown(Of fCopyNewContractInvoice)(
                Sub(f)
                    ' Copying as a credit note is expected to negate the rows and put the source's
                    ' number in the notes.
                    FindControl(Of RadioButton)(f, "radCopyAsCreditNote").Checked = True
                    Click(f, "btnOK")
                End Sub)
            Answer(Sub() ToolItem(oForm, "btnNewCopy").PerformClick(), DialogResult.OK)
            ' The copy is saved before its number is read, so it can be fetched from the database.
            ToolItem(oForm, "btnSave").PerformClick()
            oCopy = DirectCast(oForm.DataboundObject, ContractInvoice)
        End Using

        Dim oSaved As ContractInvoice = ContractInvoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), oCopy.InvoiceNumber)
        Assert.NotEqual(oSource.InvoiceNumber, oSaved.InvoiceNumber)
        Assert.Equal(oSource.ContractID, oSaved.ContractID)
        Assert.StartsWith("Hyvityslasku laskulle numero " & oSource.InvoiceNumber, oSaved.InvoiceNotes)
        Assert.Equal(-10D, oSaved.ContractInvoiceRows.Single.InvoiceRowPrice)
        ' The row price −10 for 2 units with 24 % tax gives −20 × 1.24 = −24.8.
        Assert.Equal(-24.8D, oSaved.InvoiceSumWithTaxes)
    End Sub

    <Fact>
    Public Sub OwnReportOfInvoicingIsListedInTheContractInvoicesPrintAndPrintedToScreen()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oContractInvoice As ContractInvoice = NewContract(dc, 3)
        Dim oReport As DatabaseLib.Report = DatabaseLib.Report.CreateNew
        ' Ticks make the report name unique, and the same name is used for the file written into
        ' the company's user report folder.
        oReport.ReportName = "sopimukset" & Now.Ticks & ".rpt"
        oReport.ReportDescriptionShort = "Sopimukset"
        oReport.ReportDestinations = "1"
        oReport.ReportBinary = New Data.Linq.Binary({1, 2, 3})
        dc.Reports.InsertOnSubmit(oReport)
        dc.SubmitChanges()
        IO.File.WriteAllBytes(DatabaseLib.Report.GetCompanySpecificUserReportsFolderPath(dc) & oReport.ReportName, {1, 2, 3})
        ' The PDFs already present are listed first, so the PDF made by the print can be found as
        ' the one new file.
        Dim astrBefore As String() = IO.Directory.GetFiles(CommonLib.Common.UserTempDirectory(), "*.pdf")
        Dim strListed As String = Nothing
        Dim strOpened As String = Nothing

        Using oForm As New fContractInvoice(oContractInvoice.ContractID, oContractInvoice.InvoiceNumber)
            oForm.Show()
            WhenShown(Of fPrintReport)(
                Sub(f)
                    strListed = String.Join("|", FindControl(Of ComboBox)(f, "comReport").Items.Cast(Of DatabaseLib.Report).Select(Function(r) r.ReportName))
                    ' OpenedBy runs the screen print, and its result is compared below with the
                    ' full path of the new PDF.
                    strOpened = OpenedBy(Sub() ToolItem(f, "btnToScreen").PerformClick())
                    f.Close()
                End Sub)
            ' mnuPrintReport opens the print dialog modally, where the handler registered above
            ' reads the list and prints.
            ToolItem(oForm, "mnuPrintReport").PerformClick()
        End Using

        Assert.Contains(oReport.ReportName, strListed.Split("|"c))
        ' Except with Single requires exactly one new PDF in the temp folder after the print.
        Dim strPdf As String = IO.Directory.GetFiles(CommonLib.Common.UserTempDirectory(), "*.pdf").Except(astrBefore).Single
        Assert.Equal(IO.Path.GetFullPath(strPdf), strOpened)
    End Sub

End Class
