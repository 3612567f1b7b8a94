Imports System.Windows.Forms
Imports DatabaseLib
Imports Perhonen
Imports Xunit

' The invoice jobs of fInvoice, opened as the main window's "Laskut" opens it, against the
' SQL Server stand-in; the program's modal dialogs are answered as a user would.
Public Class InvoiceJobTests

    ''' <summary>
    ''' Names the customer after its generated number so its name differs from other test
    ''' customers', gives it payment term 2, and submits at once so the form's own context can look
    ''' it up.
    ''' </summary>
    Private Shared Function NewCustomer(dc As DatabaseDataContext) As Customer
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        oCustomer.CustomerName1 = "Asiakas " & oCustomer.CustomerNumber
        oCustomer.CustomerAddress1 = "Katu 1"
        oCustomer.PaymentTermNumber = 2
        dc.SubmitChanges()
        Return oCustomer
    End Function

    Private Shared Function NewProduct(dc As DatabaseDataContext, dPrice As Decimal) As Product
        ' The tick count keeps the product code unique across runs; 24 % tax means a price of 100
        ' gives 124 with tax, the figure later tests check.
        Dim oProduct As New Product With {.ProductCode = "L" & Now.Ticks, .ProductName = "Laskutettava", .ProductPrice = dPrice, .ProductTaxPercentage = 24D, .ProductUnit = "kpl"}
        dc.Products.InsertOnSubmit(oProduct)
        dc.SubmitChanges()
        Return oProduct
    End Function

    ''' <summary>
    ''' Reads through a new context, so the result is what the database holds rather than the entity
    ''' the form or the shared context still tracks; it is Nothing once the invoice is deleted or
    ''' renumbered.
    ''' </summary>
    Private Shared Function Reread(oInvoice As Invoice) As Invoice
        Return Invoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), oInvoice.InvoiceNumber)
    End Function

    ''' <summary>
    ''' A new invoice made on the form: the customer is chosen by number (Enter in the field), a
    ''' product is added through the chooser with an amount, and Save stores it.
    ''' </summary>
    Private Shared Function CreateInvoiceOnForm(oForm As fInvoice, oCustomer As Customer, oProduct As Product, dAmount As Decimal) As Invoice
        ' btnNew starts an empty invoice; the customer number typed next is looked up when Enter
        ' is pressed in the field, which opens the customer chooser.
        Click(oForm, "btnNew")
        Dim txtCustomer As TextBox = FindControl(Of TextBox)(oForm, "txtInvoiceCustomerNumber")
        txtCustomer.Text = CStr(oCustomer.CustomerNumber)
        WithDialogs(Sub() RaiseKeyPress(txtCustomer, ChrW(Keys.Enter)),
                    OnDialog(Of fChooseCustomer)(Sub(f)
                                                     ' The number search also finds names holding those digits: the customer's own row is chosen.
                                                     Dim grd As DataGridView = FindControl(Of DataGridView)(f, "dgvCustomers")
                                                     ' A row may be selected when the grid opens, so the
                                                     ' selection is cleared before the customer's own row
                                                     ' is picked and SelectCustomerFromGrid is called.
                                                     grd.ClearSelection()
                                                     grd.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, Customer).CustomerNumber = oCustomer.CustomerNumber).Selected = True
                                                     f.SelectCustomerFromGrid()
                                                 End Sub))
        ' Inserting a product opens two dialogs in turn: the product chooser, handed the product
        ' through SelectProduct, and then the amount dialog.
        WithDialogs(Sub() Click(oForm, "btnInsertProduct"),
                    OnDialog(Of fChooseProduct)(Sub(f)
                                                    f.SelectProduct(New List(Of Product) From {oProduct})
                                                    f.Close()
                                                End Sub),
                    OnDialog(Of fAddProduct)(Sub(f)
                                                 Dim txtAmount As TextBox = FindControl(Of TextBox)(f, "txtAmount")
                                                 txtAmount.Focus()
                                                 ' The field is focused before its text is set, as a
                                                 ' user would type into it, and the Enter key press
                                                 ' then accepts the amount.
                                                 txtAmount.Text = dAmount.ToString
                                                 RaiseKeyPress(txtAmount, ChrW(Keys.Enter))
                                             End Sub))
        ' Saving runs on the form; DataboundObject is the invoice it is bound to, whose number
        ' Reread then uses.
        Click(oForm, "btnSave")
        Return CType(oForm.DataboundObject, Invoice)
    End Function

    ''' <summary>
    ''' Calls the control's protected OnKeyPress through Raise, so the form's key handlers run
    ''' without a keyboard.
    ''' </summary>
    Private Shared Sub RaiseKeyPress(oControl As Control, chKey As Char)
        Raise(oControl, "OnKeyPress", New KeyPressEventArgs(chKey))
    End Sub

    ''' <summary>An invoice saved through the entity classes, as the form saves it.</summary>
    Private Shared Function SavedInvoice(dc As DatabaseDataContext, dAmount As Decimal, dPrice As Decimal) As Invoice
        ' Builds an invoice as the form would: the customer in the invoice-customer role, one
        ' product row, then DoSavingOperations for reference and totals before SubmitChanges.
        ' Amount 1 at price 100 gives a stored total of 124.
        Dim oCustomer As Customer = NewCustomer(dc)
        Dim oProduct As Product = NewProduct(dc, dPrice)
        Dim oInvoice As Invoice = Invoice.CreateNewInvoice(dc, False)
        oInvoice.SetCustomer(oCustomer, Customer.eCustomerRole.InvoiceCustomer)
        oInvoice.AddProduct(oProduct, dAmount, dPrice)
        oInvoice.DoSavingOperations(dc)
        dc.SubmitChanges()
        Return oInvoice
    End Function

    ''' <summary>
    ''' An invoice whose customer has e-invoice details, and which carries the company's own, as the
    ''' invoice's e-invoice settings store them (the company's stored settings are the settings tests').
    ''' </summary>
    Private Shared Function EInvoiceReadyInvoice() As Invoice
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oInvoice As Invoice = SavedInvoice(dc, 2D, 10D)
        ' The customer's e-invoice fields change on the shared context and are stored by the same
        ' SubmitChanges as the invoice's company fields below.
        With Customer.GetRecordByCustomerNumber(dc, oInvoice.InvoiceCustomerNumber.Value)
            .CustomerEInvoiceName = .CustomerName1
            .CustomerEInvoiceStreetAddress = "Asiakaskatu 2"
            .CustomerEInvoicePostalCode = "33100"
            .CustomerEInvoiceCity = "Hämeenlinna"
            .CustomerEInvoiceOVT = "003787654321"
            .CustomerEInvoiceOperator = "003721291126"
        End With
        Invoice.SetCompanyEInvoiceInformations(oInvoice, New CompanyEInvoice With {.CompanyEInvoiceName = "Testiyritys Oy", .CompanyEInvoiceStreetAddress = "Tehdaskatu 1", .CompanyEInvoicePostalCode = "00100", .CompanyEInvoiceCity = "Helsinki",
                                               .CompanyEInvoiceVatRegistrationNumber = "FI12345678", .CompanyEInvoiceOVT = "003712345678", .CompanyEInvoiceOperator = "003721291126",
                                               .CompanyEInvoiceBankAccountIBAN = "FI2112345600000785", .CompanyEInvoiceBankAccountBic = "NDEAFIHH", .CompanyEInvoiceBankAccountBankName = "Nordea"}, Company.GetDefaultCompany(dc))
        dc.SubmitChanges()
        Return oInvoice
    End Function

    ''' <summary>The invoice form as the main window opens it, showing the newest invoice.</summary>
    Private Shared Function OpenLastInvoice() As fInvoice
        ' The form gets its own context; btnLast shows the last invoice, which the tests expect to
        ' be the one they have just saved.
        Dim oForm As New fInvoice(DatabaseDataContext.GetDatacontext(""))
        ' Showing the form creates its controls and runs its load handling before any button is
        ' clicked.
        oForm.Show()
        Click(oForm, "btnLast")
        Return oForm
    End Function

    ''' <summary>Whether the action wrote a PDF into the temporary folder (the screen output's file).</summary>
    Private Shared Function WritesPdf(oAction As Action) As Boolean
        ' Counts any PDF in the temporary folder whose write time is not before the start, so a
        ' PDF written by something else in the same span also counts.
        Dim dtStart As Date = Now
        oAction()
        Return New IO.DirectoryInfo(IO.Path.GetTempPath).GetFiles("*.pdf").Any(Function(fi) fi.LastWriteTime >= dtStart)
    End Function

    ''' <summary>The screen output of a print form (an error message it shows is answered).</summary>
    Private Shared Function PrintsToScreen(oPrintForm As Form) As Boolean
        ' Message boxes shown while btnToScreen runs are answered, so an error message cannot hold
        ' the test; the result tells only whether a PDF appeared.
        Return WritesPdf(Sub() TestDatabase.AnswerMessageBoxes(Function()
                                                                   Click(oPrintForm, "btnToScreen")
                                                                   Return True
                                                               End Function))
    End Function

    <Fact>
    Public Sub NewInvoiceWithCustomerAndProductRowIsSaved()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer As Customer = NewCustomer(dc)
        Dim oProduct As Product = NewProduct(dc, 10D)

        Using oForm As New fInvoice(DatabaseDataContext.GetDatacontext(""))
            oForm.Show()
            ' 3 units at 10 give 30 without tax; the reread invoice must carry the customer's
            ' number and name and the single row's product code and amount.
            Dim oInvoice As Invoice = CreateInvoiceOnForm(oForm, oCustomer, oProduct, 3D)

            Dim oSaved As Invoice = Reread(oInvoice)
            Assert.Equal(oCustomer.CustomerNumber, oSaved.InvoiceCustomerNumber.Value)
            Assert.Equal(oCustomer.CustomerName1, oSaved.InvoiceCustomerName1)
            Dim oRow As InvoiceRow = oSaved.InvoiceRows.Single
            Assert.Equal(oProduct.ProductCode, oRow.ProductCode)
            Assert.Equal(3D, oRow.InvoiceRowAmount)
            Assert.Equal(30D, oSaved.InvoiceSumWithoutTaxes)
        End Using
    End Sub

    <Fact>
    Public Sub EditingLocksTheInvoiceAndSavingStoresTheChangeAndUnlocks()
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 5D)
        Using oForm As fInvoice = OpenLastInvoice()
            ' The shown number proves btnLast landed on the invoice saved above.
            Assert.Equal(CStr(oInvoice.InvoiceNumber), FindControl(Of TextBox)(oForm, "txtNumber").Text)
            Click(oForm, "btnEdit")
            ' btnEdit locks the invoice by setting EditDateTime in the database, where Reread sees
            ' it; the save below clears it again.
            Assert.NotNull(Reread(oInvoice).EditDateTime)
            Dim txtReference As TextBox = FindControl(Of TextBox)(oForm, "txtInvoiceYourReference")
            txtReference.Focus()
            txtReference.Text = "Viite 42"
            Click(oForm, "btnSave")
        End Using
        Dim oSaved As Invoice = Reread(oInvoice)
        Assert.Equal("Viite 42", oSaved.InvoiceYourReference)
        Assert.Null(oSaved.EditDateTime)
    End Sub

    <Fact>
    Public Sub UndoPutsBackTheStoredValuesAndUnlocks()
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 5D)
        Using oForm As fInvoice = OpenLastInvoice()
            Click(oForm, "btnEdit")
            Dim txtReference As TextBox = FindControl(Of TextBox)(oForm, "txtInvoiceYourReference")
            txtReference.Focus()
            txtReference.Text = "Peruttava"
            ' Focus moves to another field before Undo so the typed value leaves the text box as
            ' when a user moves on; Undo must still put back the stored empty reference and clear
            ' the lock.
            FindControl(Of TextBox)(oForm, "txtInvoiceOurReference").Focus()
            Click(oForm, "btnUndo")
            ' The stored reference is null, which the text box shows as empty.
            Assert.Equal("", txtReference.Text)
        End Using
        Dim oSaved As Invoice = Reread(oInvoice)
        Assert.Null(oSaved.InvoiceYourReference)
        Assert.Null(oSaved.EditDateTime)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheInvoiceWithItsRows()
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 5D)
        Using oForm As fInvoice = OpenLastInvoice()
            ' The delete confirmation is answered with OK; afterwards neither the invoice nor any
            ' row with its number remains.
            TestDatabase.AnswerMessageBoxes(Function()
                                                Click(oForm, "btnDelete")
                                                Return True
                                            End Function, DialogResult.OK)
        End Using
        Assert.Null(Reread(oInvoice))
        Assert.Empty(DatabaseDataContext.GetDatacontext("").InvoiceRows.Where(Function(r) r.InvoiceNumber = oInvoice.InvoiceNumber))
    End Sub

    <Fact>
    Public Sub RowDeletedFromTheGridIsGoneAfterSave()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oInvoice As Invoice = SavedInvoice(dc, 2D, 5D)
        ' A second row of 1 at 7 is added, so the grid's first row is the 2 × 5 row that is
        ' deleted and 7 alone makes the total.
        oInvoice.AddProduct(NewProduct(dc, 7D), 1D, 7D)
        dc.SubmitChanges()
        Using oForm As fInvoice = OpenLastInvoice()
            Click(oForm, "btnEdit")
            Dim grdRows As DataGridView = FindControl(Of DataGridView)(oForm, "grdRows")
            ' The delete column is found by its type, so the test does not depend on column order.
            Dim iDelete As Integer = grdRows.Columns.Cast(Of DataGridViewColumn).Single(Function(c) TypeOf c Is ControlLib.DataGridViewDeleteButtonColumn).Index
            TestDatabase.AnswerMessageBoxes(Function()
                                                ' Clicking the delete cell of row 0 asks for
                                                ' confirmation, answered here; btnSave then stores
                                                ' the invoice without that row.
                                                Raise(grdRows, "OnCellClick", New DataGridViewCellEventArgs(iDelete, 0))
                                                Return True
                                            End Function)
            Click(oForm, "btnSave")
        End Using
        Dim oSaved As Invoice = Reread(oInvoice)
        Assert.Equal(7D, oSaved.InvoiceRows.Single.InvoiceRowPrice)
        Assert.Equal(7D, oSaved.InvoiceSumWithoutTaxes)
    End Sub

    <Fact>
    Public Sub ChoosingADateAndAPaymentTermSetsTheDueDateAndANewInvoiceLeavesThem()
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 5D)
        Using oForm As fInvoice = OpenLastInvoice()
            ' Showing the new invoice (today, term 2) changes no invoice.
            SetDateAndTermThenSaveANewRecord(oForm, Today.AddDays(-10), 3)
        End Using
        Dim oSaved As Invoice = Reread(oInvoice)
        ' Payment term 3 counts 30 days from the invoice date: a date ten days back gives a due
        ' date 20 days ahead.
        Assert.Equal(3, oSaved.PaymentTermNumber)
        Assert.Equal(Today.AddDays(-10), oSaved.InvoiceDate)
        Assert.Equal(Today.AddDays(20), oSaved.InvoiceDueDate)
    End Sub

    <Fact>
    Public Sub SearchByCustomerNameFindsTheInvoiceAndTheListShowsIt()
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 5D)
        ' A second invoice with another customer becomes the last one, so the form opens on it and
        ' the search alone can bring the first back.
        SavedInvoice(TestDatabase.SharedContext(), 1D, 5D)
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "btnSearch"),
                        OnDialog(Of fSearchInvoice)(Sub(f)
                                                        FindControl(Of TextBox)(f, "txtCustomerName").Text = oInvoice.InvoiceCustomerName1
                                                        FindControl(Of Button)(f, "btnOK").PerformClick()
                                                    End Sub))
            Assert.Equal(CStr(oInvoice.InvoiceNumber), FindControl(Of TextBox)(oForm, "txtNumber").Text)
            Click(oForm, "btnList")
            ' The list opened from btnList holds just the invoice the search found.
            Using oList As fListInvoice = Application.OpenForms.OfType(Of fListInvoice).Single
                Assert.Equal({oInvoice.InvoiceNumber}, oList.Objects.Select(Function(i) i.InvoiceNumber).ToArray)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CopyAsCreditNoteSettlesTheOldInvoiceAndMakesANegativeOne()
        ' 2 at 50 with 24 % tax totals 124: the credit-note copy pays the old invoice with 124 and
        ' gets −124 as both total and payment, so both end settled.
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 2D, 50D)
        Using oForm As fInvoice = OpenLastInvoice()
            TestDatabase.AnswerMessageBoxes(Function()
                                                WithDialogs(Sub() Click(oForm, "btnNewCopy"),
                                                            OnDialog(Of fCopyNewInvoice)(Sub(f)
                                                                                             ' The credit-note option is chosen in the copy
                                                                                             ' dialog, and the message boxes the copy shows are
                                                                                             ' answered with OK.
                                                                                             FindControl(Of RadioButton)(f, "radCopyAsCreditNote").Checked = True
                                                                                             f.txtAccount.Text = "FI1234"
                                                                                             FindControl(Of Button)(f, "btnOK").PerformClick()
                                                                                         End Sub))
                                                Return True
                                            End Function, DialogResult.OK)
            ' Save stores the credit note that the copy left on the form.
            Click(oForm, "btnSave")
        End Using
        Dim oOld As Invoice = Reread(oInvoice)
        ' The credit note is expected under the number one above the copied invoice.
        Dim oCredit As Invoice = Invoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), oInvoice.InvoiceNumber + 1)
        Assert.Equal(124D, oOld.InvoicePaymentSum)
        Assert.Equal(-124D, oCredit.InvoiceSumWithTaxes)
        Assert.Equal(-124D, oCredit.InvoicePaymentSum)
        Assert.Equal(oOld.InvoiceCustomerNumber, oCredit.InvoiceCustomerNumber)
    End Sub

    <Fact>
    Public Sub PaymentRegisteredForAnOpenInvoicePaysIt()
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 100D)
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuPaymentRegistration"),
                        OnDialog(Of fOpenInvoicePayments)(Sub(f)
                                                              Dim txtSearch As TextBox = FindControl(Of TextBox)(f, "txtSearch")
                                                              ' The search uses the invoice's reference; the
                                                              ' suggested payment is the whole open 124, written
                                                              ' with a decimal comma.
                                                              txtSearch.Text = oInvoice.InvoiceReference
                                                              FindControl(Of Button)(f, "btnHae").PerformClick()
                                                              Assert.Equal("124,00", FindControl(Of TextBox)(f, "txtPaymentSum").Text)
                                                              FindControl(Of Button)(f, "btnAcceptPayment").PerformClick()
                                                              f.Close()
                                                          End Sub))
            ' After the dialog closes, the invoice form shows nothing left open.
            Assert.Equal("0,00", FindControl(Of TextBox)(oForm, "txtInvoiceSumOpen").Text)
        End Using
        Dim oSaved As Invoice = Reread(oInvoice)
        Assert.Equal(124D, oSaved.InvoicePayments.Single.InvoicePaymentSum)
        Assert.Equal(124D, oSaved.InvoicePaymentSum)
    End Sub

    <Fact>
    Public Sub InvoicePrintedToTheScreenIsWrittenAsAPdf()
        SavedInvoice(TestDatabase.SharedContext(), 1D, 5D)
        Dim dtStart As Date = Now
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuPrintInvoice"),
                        OnDialog(Of fPrintInvoice)(Sub(f)
                                                       Click(f, "btnToScreen")
                                                       f.Close()
                                                   End Sub))
        End Using
        ' Exactly one PDF must have been written since the start, and it must begin with the PDF
        ' header.
        Dim oPdf As IO.FileInfo = New IO.DirectoryInfo(IO.Path.GetTempPath).GetFiles("*.pdf").Single(Function(fi) fi.LastWriteTime >= dtStart)
        Assert.Equal("%PDF", IO.File.ReadAllText(oPdf.FullName).Substring(0, 4))
    End Sub

    <Fact>
    Public Sub PageFooterLineWithQuotesIsPrintedOnTheInvoiceAsTyped()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        SavedInvoice(dc, 1D, 5D)
        ' The footer line is stored with its quotes; the PDF text must show them once each,
        ' exactly as typed, after the field label.
        PageFooter.GetDefaultPageFooter(dc).PageFooter12 = "Kahvila ""Kuppi"" Oy"
        dc.SubmitChanges()
        Dim strPdf As String = Nothing
        Using oForm As fInvoice = OpenLastInvoice()
            strPdf = OpenedBy(Sub() WithDialogs(Sub() Click(oForm, "mnuPrintInvoice"),
                                                OnDialog(Of fPrintInvoice)(Sub(f)
                                                                               Click(f, "btnToScreen")
                                                                               f.Close()
                                                                           End Sub)))
        End Using
        Assert.Contains("PageFooter12 = Kahvila ""Kuppi"" Oy", PdfText(strPdf))
    End Sub

    <Fact>
    Public Sub EInvoiceDetailsComeFromTheCustomerAndCompanyAndAreSavedWithTheInvoice()
        Dim oInvoice As Invoice = EInvoiceReadyInvoice()
        Using oForm As fInvoice = OpenLastInvoice()
            Click(oForm, "btnEdit")
            WithDialogs(Sub() FindControl(Of Button)(oForm, "btnEInvoiceInformation").PerformClick(),
                        OnDialog(Of fInvoiceEInvoiceSettings)(Sub(f)
                                                                  ' The settings dialog must show the OVT taken from
                                                                  ' the customer record; its Save copies the details
                                                                  ' onto the invoice, which the form's Save stores.
                                                                  Assert.Equal("003787654321", FindControl(Of TextBox)(f, "txtCustomerEInvoiceOVT").Text)
                                                                  FindControl(Of Button)(f, "btnSave").PerformClick()
                                                              End Sub))
            Click(oForm, "btnSave")
        End Using
        Dim oSaved As Invoice = Reread(oInvoice)
        Assert.Equal("003787654321", oSaved.CustomerEInvoiceOVT)
        Assert.Equal("Hämeenlinna", oSaved.CustomerEInvoiceCity)
    End Sub

    <Fact>
    Public Sub FinvoiceFileIsWrittenAndTheInvoiceMarkedSent()
        Dim oInvoice As Invoice = EInvoiceReadyInvoice()
        ' A new folder per run leaves the written file as its only content.
        Dim strFolder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "finvoice" & Now.Ticks)).FullName
        ' Messages recorded before the job are skipped, so only messages from this job would fail
        ' the test.
        Dim iMessages As Integer = TestDatabase.Messages.Count
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuElectronicInvoice"),
                        OnDialog(Of fMakeEInvoice)(Sub(f)
                                                       FindControl(Of TextBox)(f, "txtDirectory").Text = strFolder
                                                       FindControl(Of Button)(f, "btnSave").PerformClick()
                                                   End Sub))
        End Using
        Assert.Empty(TestDatabase.Messages.Skip(iMessages))
        Dim strFile As String = IO.Directory.GetFiles(strFolder).Single
        Assert.StartsWith("inv_" & oInvoice.InvoiceNumber & "_" & oInvoice.InvoiceCustomerNumber & "_", IO.Path.GetFileName(strFile))
        ' The file is read as ISO-8859-15, and the Finvoice root is parsed from its first tag on
        ' because a SOAP envelope comes before it.
        Dim strXml As String = IO.File.ReadAllText(strFile, Text.Encoding.GetEncoding("ISO-8859-15"))
        Dim oFinvoice As XElement = XDocument.Parse(strXml.Substring(strXml.IndexOf("<Finvoice"))).Root
        Assert.Equal(CStr(oInvoice.InvoiceNumber), oFinvoice.Descendants("InvoiceNumber").Single.Value)
        ' The receiver's e-invoice address goes into the SOAP envelope before the document.
        Assert.Contains("<eb:PartyId>003787654321</eb:PartyId>", strXml.Substring(0, strXml.IndexOf("<Finvoice")))
        ' 2 at 10 is 20 without VAT, 24 % adds 4.80 and the total is 24.80; amounts are written
        ' with a decimal comma.
        Assert.Equal("24,80", oFinvoice.Element("InvoiceDetails").Element("InvoiceTotalVatIncludedAmount").Value)
        ' The VAT base of a rate is the VAT-excluded sum of its rows.
        Assert.Equal({"20,00", "4,80"}, {"VatBaseAmount", "VatRateAmount"}.Select(Function(n) oFinvoice.Element("InvoiceDetails").Element("VatSpecificationDetails").Element(n).Value))
        Assert.Contains("Hämeenlinna", oFinvoice.Element("BuyerPartyDetails").Value)
        ' Writing the file also marks the invoice sent in the database.
        Assert.True(Reread(oInvoice).InvoiceStateSent)
    End Sub

    <Fact>
    Public Sub FinvoiceKeepsAnAmpersandOfTheCompanyNameAsOneCharacter()
        Dim oInvoice As Invoice = EInvoiceReadyInvoice()
        ' The company name changes on the invoice before the document is built; XElement.Value
        ' returns decoded text, so it reads a single & only when the name was escaped exactly
        ' once.
        oInvoice.CompanyEInvoiceName = "Testi & Co Oy"
        oInvoice.SetCustomerEInvoiceInformations(oInvoice, Customer.GetRecordByCustomerNumber(TestDatabase.SharedContext(), oInvoice.InvoiceCustomerNumber))
        ' The conversion is called directly, without the form, and FillDocument builds the XML
        ' whose root is checked.
        Dim oFinvoice As XElement = FinvoiceLib.cFinvoiceDocument.FillDocument(cConverter.ConvertToFinvoice(oInvoice, TestDatabase.SharedContext())).Root
        Assert.Equal("Testi & Co Oy", oFinvoice.Element("SellerPartyDetails").Element("SellerOrganisationName").Value)
    End Sub

    <Fact>
    Public Sub PaymentDeletedInThePaymentsViewIsGoneAndTheInvoiceOpenAgain()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oInvoice As Invoice = SavedInvoice(dc, 1D, 100D)
        ' A payment of the full 124 closes the invoice before the form opens.
        Invoice.DoInvoicePayment(oInvoice, "FI1234", Today, 124D, 0, 0, dc)
        dc.SubmitChanges()
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuPayments"),
                        OnDialog(Of fInvoicePayments)(Sub(f)
                                                          Dim grdPayments As DataGridView = FindControl(Of DataGridView)(f, "grdPayments")
                                                          Dim iDelete As Integer = grdPayments.Columns.Cast(Of DataGridViewColumn).Single(Function(c) TypeOf c Is ControlLib.DataGridViewDeleteButtonColumn).Index
                                                          ' Clicking the delete cell of the only payment
                                                          ' removes it; the form then shows 124 open again,
                                                          ' and the database keeps no payment and a payment
                                                          ' sum of 0.
                                                          Raise(grdPayments, "OnCellClick", New DataGridViewCellEventArgs(iDelete, 0))
                                                          f.Close()
                                                      End Sub))
            Assert.Equal("124,00", FindControl(Of TextBox)(oForm, "txtInvoiceSumOpen").Text)
        End Using
        Dim oSaved As Invoice = Reread(oInvoice)
        Assert.Empty(oSaved.InvoicePayments)
        Assert.Equal(0D, oSaved.InvoicePaymentSum)
    End Sub

    <Fact>
    Public Sub CashReceiptRoundsToFiveCentsPaysInCashAndPrints()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The cash account gets a time-stamped number and is marked for payments; it is stored by
        ' the SubmitChanges inside SavedInvoice, and CacheAccountSuggestions then reloads the
        ' accounts the dialog's combo box offers.
        Dim strAccount As String = "1910" & Now.ToString("HHmmssfff")
        dc.Accounts.InsertOnSubmit(New ACCOUNT With {.AccountNumber = strAccount, .AccountDescription = "Kassa", .AccountUseForPayments = True})
        Dim oInvoice As Invoice = SavedInvoice(dc, 1D, 9.93D)
        ACCOUNT.CacheAccountSuggestions()
        Dim dtStart As Date = Now
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() FindControl(Of Button)(oForm, "btnPrintReceipt").PerformClick(),
                        OnDialog(Of fPaymentMethodSelection)(Sub(f)
                                                                 ' 9.93 with 24 % tax is 12.3132, or 12.31 in cents;
                                                                 ' rounding to five cents gives 12.30 and an invoice
                                                                 ' rounding of −0.01, the amount suggested and paid
                                                                 ' in cash.
                                                                 Assert.Equal("12,30", FindControl(Of TextBox)(f, "txtCashAmount").Text)
                                                                 Dim cmbAccount As ComboBox = FindControl(Of ComboBox)(f, "cmbAccountCash")
                                                                 cmbAccount.SelectedValue = strAccount
                                                                 ' Choosing the account by value shows its number and
                                                                 ' description joined by " - ".
                                                                 Assert.Equal(strAccount & " - Kassa", cmbAccount.Text)
                                                                 FindControl(Of Button)(f, "btnOK").PerformClick()
                                                             End Sub),
                        OnDialog(Of fPrintReceipt)(Sub(f)
                                                       Click(f, "btnToScreen")
                                                       f.Close()
                                                   End Sub))
        End Using
        Dim oSaved As Invoice = Reread(oInvoice)
        ' The receipt stores the payment method, the −0.01 rounding and one payment of 12.30
        ' against the chosen cash account.
        Assert.Equal(4, oSaved.InvoiceMethodNumber)
        Assert.Equal(-0.01D, oSaved.InvoiceRounding.Value)
        Assert.Equal(12.3D, oSaved.InvoicePayments.Single.InvoicePaymentSum)
        Assert.Equal(strAccount, oSaved.InvoicePayments.Single.BankAccountNumber)
        ' One PDF written since the start shows the receipt was printed to the screen.
        Assert.Single(New IO.DirectoryInfo(IO.Path.GetTempPath).GetFiles("*.pdf"), Function(fi) fi.LastWriteTime >= dtStart)
    End Sub

    <Fact>
    Public Sub NoteChosenFromTheSuggestionsGoesIntoTheInvoiceNotes()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim strNote As String = "Kiitos kaupasta " & Now.Ticks
        ' The note text is made unique with ticks and marked to show on invoices; the
        ' SubmitChanges inside SavedInvoice stores it as well.
        dc.CustomNotes.InsertOnSubmit(New CustomNote With {.CustomNoteText = strNote, .CustomNoteShowInInvoice = True})
        Dim oInvoice As Invoice = SavedInvoice(dc, 1D, 5D)
        Using oForm As fInvoice = OpenLastInvoice()
            Click(oForm, "btnEdit")
            WithDialogs(Sub() Raise(FindControl(Of LinkLabel)(oForm, "lnkInvoiceNote"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)),
                        OnDialog(Of fCustomNotes)(Sub(f)
                                                      Dim dgvNotes As DataGridView = FindControl(Of DataGridView)(f, "dgvCustomNotes")
                                                      dgvNotes.ClearSelection()
                                                      ' Rows without a bound item, such as the grid's
                                                      ' new-row line, are skipped, and the note's first
                                                      ' cell is selected before btnChoose.
                                                      dgvNotes.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.DataBoundItem IsNot Nothing AndAlso CType(r.DataBoundItem, CustomNote).CustomNoteText = strNote).Cells(0).Selected = True
                                                      FindControl(Of Button)(f, "btnChoose").PerformClick()
                                                  End Sub))
            Click(oForm, "btnSave")
        End Using
        Assert.Equal(strNote, Reread(oInvoice).InvoiceNotes)
    End Sub

    <Fact>
    Public Sub CustomerCreatedFromTheTypedFieldsBecomesTheInvoiceCustomer()
        Dim strName As String = "Uusi Asiakas " & Now.Ticks
        Using oForm As New fInvoice(DatabaseDataContext.GetDatacontext(""))
            oForm.Show()
            Click(oForm, "btnNew")
            FindControl(Of TextBox)(oForm, "txtInvoiceCustomerName1").Text = strName
            FindControl(Of TextBox)(oForm, "txtInvoiceCustomerAddress1").Text = "Uusikatu 5"
            ' btnAddCustomer makes a customer from the typed name and address: the
            ' customer-or-member question is accepted with OK, then the customer form saves it.
            WithDialogs(Sub() FindControl(Of Button)(oForm, "btnAddCustomer").PerformClick(),
                        OnDialog(Of fCustomerOrMember)(Sub(f) FindControl(Of Button)(f, "btnOK").PerformClick()),
                        OnDialog(Of fCustomer)(Sub(f) Click(f, "btnSave")))
            Click(oForm, "btnSave")
            Dim oSaved As Invoice = Reread(CType(oForm.DataboundObject, Invoice))
            Dim oCustomer As Customer = Customer.GetRecordByCustomerNumber(DatabaseDataContext.GetDatacontext(""), oSaved.InvoiceCustomerNumber.Value)
            Assert.Equal(strName, oCustomer.CustomerName1)
            Assert.Equal("Uusikatu 5", oCustomer.CustomerAddress1)
            ' The saved invoice points to the new customer, which holds the typed name and
            ' address.
            Assert.Equal(strName, oSaved.InvoiceCustomerName1)
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceNumberChangeRenumbersTheInvoiceAndItsRows()
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 2D, 5D)
        ' The new number lies 1000 above the old one, and the form must follow the invoice to it.
        Dim iNew As Integer = oInvoice.InvoiceNumber + 1000
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuChangeInvoiceNumber"),
                        OnDialog(Of Form)(Sub(f)
                                              f.Controls.OfType(Of TextBox).Single.Text = CStr(iNew)
                                              f.AcceptButton.PerformClick()
                                          End Sub))
            Assert.Equal(CStr(iNew), FindControl(Of TextBox)(oForm, "txtNumber").Text)
        End Using
        Assert.Null(Reread(oInvoice))
        Dim oRenumbered As Invoice = Invoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), iNew)
        ' The rows move with the invoice and keep their amount, and the customer stays.
        Assert.Equal(2D, oRenumbered.InvoiceRows.Single.InvoiceRowAmount)
        Assert.Equal(oInvoice.InvoiceCustomerNumber, oRenumbered.InvoiceCustomerNumber)
    End Sub

    <Fact>
    Public Sub PaymentReminderAddsDelayInterestAndCollectionCostAndPrints()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oInvoice As Invoice = SavedInvoice(dc, 1D, 100D)
        ' The due date is moved 73 days back and stored before the form opens.
        oInvoice.InvoiceDueDate = Today.AddDays(-73)
        dc.SubmitChanges()
        Dim bPrinted As Boolean
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuPrintPaymentReminder"),
                        OnDialog(Of fPrintInvoiceReminder)(Sub(f)
                                                               ' With 0 bank delay days, all 73 days count toward
                                                               ' the interest.
                                                               FindControl(Of TextBox)(f, "txtBankDelayDays").Text = "0"
                                                               Dim txtInterest As TextBox = FindControl(Of TextBox)(f, "txtDelayPenaltyInterest")
                                                               txtInterest.Focus()
                                                               txtInterest.Text = "10 %"
                                                               FindControl(Of TextBox)(f, "txtCollectionCost").Focus()
                                                               FindControl(Of TextBox)(f, "txtCollectionCost").Text = "5"
                                                               FindControl(Of CheckBox)(f, "chkAddDelayPenalty").Checked = True
                                                               FindControl(Of CheckBox)(f, "chkAddCollectionPenalty").Checked = True
                                                               bPrinted = PrintsToScreen(f)
                                                               f.Close()
                                                           End Sub))
        End Using
        Assert.True(bPrinted)
        ' The interest works out as 124 × 0.10 × 73 / 365 = 2.48; with the collection cost of 5
        ' typed in the dialog, the stored penalty sum is 7.48.
        Dim oSaved As Invoice = Reread(oInvoice)
        ' 124 at 10 % a year for 73 days.
        Assert.Equal({2.48D, 5D}, oSaved.InvoicePenalties.OrderBy(Function(p) p.InvoicePenaltyTypeNumber).Select(Function(p) p.InvoicePenaltyAmount))
        Assert.Equal(7.48D, oSaved.InvoicePenaltySum.Value)
    End Sub

    <Fact>
    Public Sub MemberInvoiceAndCollectionPrintTheShownInvoiceAndCollectionMarksIt()
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 5D)
        Dim bMember, bCollection As Boolean
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuPrintMemberInvoice"),
                        OnDialog(Of fPrintMemberInvoice)(Sub(f)
                                                             bMember = PrintsToScreen(f)
                                                             f.Close()
                                                         End Sub))
            WithDialogs(Sub() Click(oForm, "mnuPrintCollection"),
                        OnDialog(Of fCollection)(Sub(f)
                                                     ' The collection dialog is given its terms
                                                     ' confirmation before printing; the print also marks
                                                     ' the invoice in collection, on the form and in the
                                                     ' database.
                                                     FindControl(Of CheckBox)(f, "chkTermsConfirmed").Checked = True
                                                     bCollection = PrintsToScreen(f)
                                                     f.Close()
                                                 End Sub))
            Assert.True(FindControl(Of CheckBox)(oForm, "chkInvoiceStateInCollection").Checked)
        End Using
        Assert.True(bMember)
        Assert.True(bCollection)
        Assert.True(Reread(oInvoice).InvoiceStateInCollection)
    End Sub

    <Fact>
    Public Sub InvoiceDiaryPaymentDiaryAndOpenInvoicesPrint()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oInvoice As Invoice = SavedInvoice(dc, 1D, 100D)
        Invoice.DoInvoicePayment(oInvoice, "FI1234", Today, 24D, 0, 0, dc)
        dc.SubmitChanges()
        Using oForm As fInvoice = OpenLastInvoice()
            ' These menus open print forms that do not block, so each is taken as the last open
            ' form and disposed after its screen output is checked; the menu name labels a failed
            ' assertion.
            For Each strMenu As String In {"mnuPrintInvoiceDiary", "mnuPrintPayments", "mnuPrintOpenInvoices"}
                Click(oForm, strMenu)
                Using oPrintForm As Form = Application.OpenForms.Cast(Of Form).Last
                    Assert.True(PrintsToScreen(oPrintForm), strMenu)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SeveralInvoicesToEmailMakeOneDraftEachWithThePdfAndMarkThemSent()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oInvoice As Invoice = SavedInvoice(dc, 1D, 5D)
        oInvoice.InvoiceCustomerEmail = "asiakas@example.com"
        oInvoice.InvoiceStateNotReady = True
        dc.SubmitChanges()
        Dim strOutbox As String = IO.Path.Combine(IO.Path.GetTempPath, "outbox" & Now.Ticks)
        ' The e-mail job writes its drafts into the folder this environment variable names, new
        ' for this run.
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", strOutbox)
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuPrintInvoicesToEmail"),
                        OnDialog(Of Selvevo.fInvoicesToEmail)(Sub(f)
                                                          ' The invoice's row is ticked in the Valittu column;
                                                          ' one .eml draft addressed to the customer with a
                                                          ' PDF part and the invoice marked sent are the
                                                          ' results checked.
                                                          FindControl(Of DataGridView)(f, "grdContents").Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("invoicenumber").Value) = oInvoice.InvoiceNumber).Cells("Valittu").Value = True
                                                          FindControl(Of Button)(f, "btnPrintToEmail").PerformClick()
                                                          f.Close()
                                                      End Sub))
        End Using
        Dim strMail As String = IO.File.ReadAllText(IO.Directory.GetFiles(strOutbox, "*.eml").Single)
        Assert.Contains("To: asiakas@example.com", strMail)
        Assert.Contains("application/pdf", strMail)
        Assert.True(Reread(oInvoice).InvoiceStateSent)
    End Sub

    <Fact>
    Public Sub OwnReportPrintedToEmailAttachesThePdfOfTheInvoiceItsConditionPicks()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oOther As Invoice = SavedInvoice(dc, 1D, 5D)
        Dim oInvoice As Invoice = SavedInvoice(dc, 1D, 5D)
        ' A user report with one visible condition on Invoices.InvoiceNumber and destination 1 is
        ' saved in the database.
        Dim oReport As DatabaseLib.Report = DatabaseLib.Report.CreateNew
        oReport.ReportName = "laskut" & Now.Ticks & ".rpt"
        oReport.ReportDescriptionShort = "Laskut"
        oReport.ReportDestinations = "1"
        oReport.ReportBinary = New Data.Linq.Binary({1, 2, 3})
        oReport.ReportConditions.Add(New ReportCondition With {.ReportConditionLabelText = "Laskun numero", .ReportConditionTable = "Invoices", .ReportConditionField = "InvoiceNumber", .ReportConditionFieldType = "integer", .ReportConditionIsVisible = True})
        dc.Reports.InsertOnSubmit(oReport)
        dc.SubmitChanges()
        ' The report file is also written under the company's user report folder, under the
        ' report's name.
        IO.File.WriteAllBytes(DatabaseLib.Report.GetCompanySpecificUserReportsFolderPath(dc) & oReport.ReportName, {1, 2, 3})
        Dim strOutbox As String = IO.Path.Combine(IO.Path.GetTempPath, "outbox" & Now.Ticks)
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", strOutbox)
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuPrintReport"),
                        OnDialog(Of fPrintReport)(Sub(f)
                                                      Dim comReport As ComboBox = FindControl(Of ComboBox)(f, "comReport")
                                                      comReport.SelectedItem = comReport.Items.Cast(Of DatabaseLib.Report).Single(Function(r) r.ReportName = oReport.ReportName)
                                                      ' The condition's text box is the one whose Tag
                                                      ' holds a ReportCondition; the number typed into it
                                                      ' selects the second invoice.
                                                      Dim txtCondition As TextBox = AllControls(f).OfType(Of TextBox).Single(Function(t) TypeOf t.Tag Is ReportCondition)
                                                      txtCondition.Text = CStr(oInvoice.InvoiceNumber)
                                                      ' btnToEmail writes one e-mail draft with the PDF
                                                      ' into the outbox folder set above.
                                                      Click(f, "btnToEmail")
                                                      f.Close()
                                                  End Sub))
        End Using
        Dim strMail As String = IO.File.ReadAllText(IO.Directory.GetFiles(strOutbox, "*.eml").Single)
        Assert.Contains("application/pdf", strMail)
        ' The PDF is read from the user temp folder under a name built from today's date as
        ' dd-MM-yyyy; it must name the chosen invoice's customer and not the other's, which differ
        ' by customer number.
        Dim strPdf As String = PdfText(CommonLib.Common.UserTempDirectory() & "Lasku__" & Now.ToString("dd-MM-yyyy") & ".pdf")
        Assert.Contains(oInvoice.InvoiceCustomerName1, strPdf)
        Assert.DoesNotContain(oOther.InvoiceCustomerName1, strPdf)
    End Sub

    ''' <summary>The bank file read in the payment import of the given format, and its payments recorded.</summary>
    Private Shared Sub ImportPaymentFile(iFormat As Integer, strContents As String)
        ' Writes the contents to a temporary file and runs the import: the format is chosen by its
        ' combo box index, the file dialog gets the path, and the same dialog then must list
        ' exactly one payment before importing it.
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath, "maksut" & Now.Ticks & ".txt")
        IO.File.WriteAllText(strFile, strContents)
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "mnuImportInvoicePayments"),
                        OnDialog(Of fImportInvoicePayments)(Sub(f)
                                                                FindControl(Of ComboBox)(f, "cmbImportFormat").SelectedIndex = iFormat
                                                                FindControl(Of Button)(f, "btnSelectFiles").PerformClick()
                                                            End Sub),
                        OnFileDialog(strFile),
                        OnDialog(Of fImportInvoicePayments)(Sub(f)
                                                                Assert.Equal(1, FindControl(Of DataGridView)(f, "grdImportedInvoicePayments").Rows.Count)
                                                                FindControl(Of Button)(f, "btnImportPayments").PerformClick()
                                                                f.Close()
                                                            End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub BankReferencePaymentAndStatementFilesAreImportedAsPaymentsOfTheReferencedInvoices()
        ' The reference record is 90 characters: 3, a 14-digit account, the date as YYMMDD, 22
        ' zeros, the reference without spaces padded to 20 digits, 12 characters of payer, 2
        ' spaces, 10 digits of cents (0000012400 is 124.00) and 3 spaces; the header is a 0 and 89
        ' spaces.
        Dim oInvoice As Invoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 100D)
        ' A domestic reference payment record (type 3): payer account, date, reference, payer, amount in cents.
        ImportPaymentFile(0, "0" & New String(" "c, 89) & vbCrLf & "3" & "12345600000785" & "240305" & New String("0"c, 22) &
                             oInvoice.InvoiceReference.Replace(" ", "").PadLeft(20, "0"c) & "MAKSAJA OY  " & "  " & "0000012400" & "   " & vbCrLf)
        Dim oPayment As InvoicePayment = Reread(oInvoice).InvoicePayments.Single
        Assert.Equal(124D, oPayment.InvoicePaymentSum)
        Assert.Equal(#3/5/2024#, oPayment.InvoicePaymentDate)

        ' An account statement (TITO) event record: date, signed amount in cents, payer and reference.
        oInvoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 50D)
        ' The event record is a 188-character line of spaces, with each field copied in at its
        ' fixed offset.
        Dim chRecord() As Char = New String(" "c, 188).ToCharArray
        For Each oField In {New With {.At = 0, .Text = "T10188"}, New With {.At = 30, .Text = "240306"}, New With {.At = 87, .Text = "+000000000000006200"},
                            New With {.At = 108, .Text = "MAKSAJA OY"}, New With {.At = 159, .Text = oInvoice.InvoiceReference.Replace(" ", "").PadLeft(20, "0"c)}}
            oField.Text.CopyTo(0, chRecord, oField.At, oField.Text.Length)
        Next
        ' The statement header is padded to 322 characters and followed by the event record.
        ImportPaymentFile(2, "T00322" & New String(" "c, 316) & vbCrLf & New String(chRecord) & vbCrLf)
        oPayment = Reread(oInvoice).InvoicePayments.Single
        ' 62 is 50 with 24 % tax, the amount the record carries in cents.
        Assert.Equal(62D, oPayment.InvoicePaymentSum)
        Assert.Equal(#3/6/2024#, oPayment.InvoicePaymentDate)

        ' A reference payment file with LF line endings.
        oInvoice = SavedInvoice(TestDatabase.SharedContext(), 1D, 100D)
        ' The same layout with LF line breaks must still give one payment, dated from its record.
        ImportPaymentFile(0, "0" & New String(" "c, 89) & vbLf & "3" & "12345600000785" & "240307" & New String("0"c, 22) &
                             oInvoice.InvoiceReference.Replace(" ", "").PadLeft(20, "0"c) & "MAKSAJA OY  " & "  " & "0000012400" & "   " & vbLf)
        Assert.Equal(#3/7/2024#, Reread(oInvoice).InvoicePayments.Single.InvoicePaymentDate)
    End Sub

    <Fact>
    Public Sub TimeTrackingRowsAreCombinedPerDayIntoANewInvoice()
        ' Two rows share a day (1:30 + 0:30 is 2 hours) and one falls on the next (0:45 is 0.75),
        ' so combining by day makes two rows, the first joining its descriptions with a space.
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath, "tunnit" & Now.Ticks & ".csv")
        IO.File.WriteAllText(strFile, "Client,User,Email,Project,Description,Start date,Duration" & vbCrLf &
                                      "Oy Asiakas Ab,Maija,m@example.com,Web,Suunnittelu,2026-03-04,1:30:00" & vbCrLf &
                                      "Oy Asiakas Ab,Pekka,p@example.com,Web,Katselmointi,2026-03-04,0:30:00" & vbCrLf &
                                      "Oy Asiakas Ab,Pekka,p@example.com,Web,Korjaus,2026-03-05,0:45:00" & vbCrLf)
        ' The new invoice is expected under the number after the current highest.
        Dim iLast As Integer = Invoice.GetMaxInvoiceNumber(TestDatabase.SharedContext())
        Using oForm As New fInvoice(DatabaseDataContext.GetDatacontext(""))
            oForm.Show()
            WithDialogs(Sub() Click(oForm, "mnuRowImport"),
                        OnDialog(Of fRowImport)(Sub(f)
                                                    FindControl(Of TextBox)(f, "txtFileLocation").Text = strFile
                                                    FindControl(Of Button)(f, "btnReadFile").PerformClick()
                                                    ' Every imported row is chosen before combining.
                                                    For Each oRow As ConversionLib.cWorktimeRow In f.ImportedRows
                                                        oRow.Chosen = True
                                                    Next
                                                    ' Combining puts the rows merged per day into
                                                    ' CombinedRows, each of which is then chosen for the
                                                    ' invoice.
                                                    Click(f, "tsbutCombineRows")
                                                    For Each oRow As ConversionLib.cWorktimeRow In f.CombinedRows
                                                        oRow.ChosenForInvoice = True
                                                    Next
                                                    ' The invoice is created from the rows chosen for
                                                    ' it.
                                                    Click(f, "tsbutCreateInvoice")
                                                    f.Close()
                                                End Sub))
        End Using
        Dim oInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), iLast + 1)
        Assert.Equal({2D, 0.75D}, oInvoice.InvoiceRows.OrderBy(Function(r) r.InvoiceRowNumber).Select(Function(r) r.InvoiceRowAmount))
        Assert.Equal({"Suunnittelu Katselmointi", "Korjaus"}, oInvoice.InvoiceRows.OrderBy(Function(r) r.InvoiceRowNumber).Select(Function(r) r.InvoiceRowInfo))
    End Sub

    <Fact>
    Public Sub InvoicesImportedFromXmlGetNewNumbersAndTheirMissingCustomers()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' If(…, 0) covers an empty customer table; a number 100 above the highest is a customer
        ' that does not exist yet, which the import must create.
        Dim iCustomer As Integer = If(Customer.GetMaximumCustomerNumber(dc), 0) + 100
        ' The path ends with a slash because the file name is appended to it directly.
        Dim strFolder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "xmltuonti" & Now.Ticks)).FullName & "/"
        IO.File.WriteAllText(strFolder & "LASKU_1.xml",
            <Laskut>
                <Invoice>
                    <InvoiceNumber>999999</InvoiceNumber>
                    <InvoiceDate>2024-03-05</InvoiceDate>
                    <InvoiceDueDate>2024-03-19</InvoiceDueDate>
                    <PaymentTermNumber>2</PaymentTermNumber>
                    <InvoiceMethodNumber>1</InvoiceMethodNumber>
                    <InvoiceCustomerNumber><%= iCustomer %></InvoiceCustomerNumber>
                    <InvoiceCustomerName1>Tuotu Asiakas Oy</InvoiceCustomerName1>
                    <InvoiceRows>
                        <InvoiceRow><ProductName>Tuotu rivi</ProductName><InvoiceRowAmount>2</InvoiceRowAmount><InvoiceRowPrice>10</InvoiceRowPrice><InvoiceRowTaxPercentage>24</InvoiceRowTaxPercentage></InvoiceRow>
                    </InvoiceRows>
                </Invoice>
            </Laskut>.ToString)
        ' The number 999999 in the file is not kept: the imported invoice takes the next number,
        ' and 2 at 10 with 24 % gives 24.8.
        Dim iLast As Integer = Invoice.GetMaxInvoiceNumber(dc)
        Using oForm As New fInvoice(DatabaseDataContext.GetDatacontext(""))
            oForm.Show()
            ' The program keeps this item out of its menus (a test import); its handler is what a click runs.
            Dim mnuImport As ToolStripMenuItem = CType(oForm.GetType.GetProperty("LaskujenTuontitestiToolStripMenuItem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oForm), ToolStripMenuItem)
            WithDialogs(Sub() mnuImport.PerformClick(),
                        OnDialog(Of fImportInvoicesXML)(Sub(f)
                                                            FindControl(Of TextBox)(f, "txtFileLocation").Text = strFolder
                                                            FindControl(Of CheckBox)(f, "chkPreviewEnabled").Checked = False
                                                            FindControl(Of CheckBox)(f, "chkCreateCustomers").Checked = True
                                                            FindControl(Of Button)(f, "btnImport").PerformClick()
                                                        End Sub))
            ' The form then shows the imported invoice under its new number.
            Assert.Equal(CStr(iLast + 1), FindControl(Of TextBox)(oForm, "txtNumber").Text)
        End Using
        Dim dcRead As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(dcRead, iLast + 1)
        ' The invoice keeps the customer number from the file, and that customer now exists with
        ' the file's name.
        Assert.Equal(iCustomer, oInvoice.InvoiceCustomerNumber.Value)
        Assert.Equal(24.8D, oInvoice.InvoiceSumWithTaxes)
        Assert.Equal("Tuotu rivi", oInvoice.InvoiceRows.Single.ProductName)
        Assert.Equal("Tuotu Asiakas Oy", Customer.GetRecordByCustomerNumber(dcRead, iCustomer).CustomerName1)
    End Sub

    <Fact>
    Public Sub ApixActivationThenSendingDeliversTheFinvoiceZipAndChargesStamps()
        Dim oReady As Invoice = EInvoiceReadyInvoice()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCompany As Company = Company.GetDefaultCompany(dc)
        If oCompany.CompanyVatRegistrationNumber = "" Then oCompany.CompanyVatRegistrationNumber = "1234567-8"
        ' The customer's e-invoice details on the invoice, as the invoice's e-invoice settings fill them.
        Dim oInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(dc, oReady.InvoiceNumber)
        ' The invoice is read again in the shared context, given the customer's e-invoice details
        ' and stored.
        Invoice.SetCustomerEInvoiceInformations(oInvoice, Customer.GetRecordByCustomerNumber(dc, oInvoice.InvoiceCustomerNumber.Value))
        dc.SubmitChanges()
        Dim strApix As String = IO.Path.Combine(IO.Path.GetTempPath, "apix" & Now.Ticks)
        ' The operator client keeps its accounts and outbox under the folder this environment
        ' variable names, new for this run.
        Environment.SetEnvironmentVariable("APIX_STANDIN_DIR", strApix)
        Using oForm As fInvoice = OpenLastInvoice()
            WithDialogs(Sub() Click(oForm, "LaskujenLähetysToolStripMenuItem"),
                        OnDialog(Of fApixRegistration)(Sub(f)
                                                           FindControl(Of TextBox)(f, "txtApixUserName").Text = "laskuttaja@example.com"
                                                           FindControl(Of TextBox)(f, "txtApixPassword").Text = "salasana"
                                                           ' Activation with a user name and password is stored
                                                           ' on the company and checked through IsApixActivated
                                                           ' after the form closes.
                                                           FindControl(Of Button)(f, "btnApixActivate").PerformClick()
                                                           f.Close()
                                                       End Sub),
                        OnDialog(Of fApixSendInvoices)(Sub(f)
                                                           ' The operator's account is given stamps (the stand-in sells none).
                                                           Dim strAccount As String = IO.Directory.GetFiles(IO.Path.Combine(strApix, "accounts")).Single
                                                           ' The account file's Bought=0 is rewritten to
                                                           ' Bought=10, so updating the stamps must then show
                                                           ' 10.
                                                           IO.File.WriteAllText(strAccount, IO.File.ReadAllText(strAccount).Replace("Bought=0", "Bought=10"))
                                                           FindControl(Of Button)(f, "btnUpdateStamps").PerformClick()
                                                           Assert.EndsWith(": 10", FindControl(Of Label)(f, "lblStampAmount").Text)
                                                           FindControl(Of Button)(f, "btnSearch").PerformClick()
                                                           ' Among the invoices the search lists, only the
                                                           ' prepared one is flagged for sending, and its price
                                                           ' check must show 1,5.
                                                           f.Invoices.Single(Function(i) i.InvoiceNumber = oInvoice.InvoiceNumber).SendInvoice = True
                                                           FindControl(Of Button)(f, "btnCheckPrice").PerformClick()
                                                           Assert.Contains(": 1,5 ", FindControl(Of Label)(f, "lblSendPrice").Text)
                                                           FindControl(Of Button)(f, "btnSend").PerformClick()
                                                           f.Close()
                                                       End Sub))
        End Using
        ' The activation is read back through a new context; after sending, the balance must be at
        ' most 10 − 1.5 = 8.5.
        Dim oActivated As Company = Company.GetDefaultCompany(DatabaseDataContext.GetDatacontext(""))
        Assert.True(oActivated.IsApixActivated)
        ' The sent invoice lands as one zip in the outbox folder of the company's transfer ID,
        ' holding a PDF and an XML named after the invoice number.
        Dim strZip As String = IO.Directory.GetFiles(IO.Path.Combine(strApix, "outbox", oActivated.CompanyApixTransferId)).Single
        Using oZip As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(strZip)
            Assert.Equal({"finvoice_" & oInvoice.InvoiceNumber & ".pdf", "finvoice_" & oInvoice.InvoiceNumber & ".xml"}, oZip.Entries.Select(Function(z) z.Name).OrderBy(Function(n) n))
        End Using
        ' Charged at least the price checked before: one message and a page.
        Assert.InRange(ApixLib.ApixClient.GetSaldo(oActivated.CompanyApixUniqueCompanyID).Value, 0D, 8.5D)
    End Sub

End Class
