Imports System.Windows.Forms
Imports CommonLib
Imports DatabaseLib
Imports Perhonen
Imports Xunit

' The settings, master-data, database-maintenance, licence and help jobs of the main window's
' menus, through the forms as the main window opens them. Database tests use the SQL Server
' stand-in (TEST_SQLSERVER); the forms need a display (the run is wrapped in xvfb-run).
Public Class SettingsJobTests
    Implements IDisposable

    ''' <summary>The forms a test showed, disposed after it.</summary>
    Private Shared ReadOnly m_lstShown As New List(Of Form)

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test and calls Dispose after it, so the
    ''' shared list holds just the forms the finished test opened through Shown; disposing them here
    ''' keeps one test's windows from staying open into the next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each oForm As Form In m_lstShown
            oForm.Dispose()
        Next
        ' The list is cleared after the loop rather than inside it, because a list cannot change
        ' while For Each enumerates it; without the Clear, disposed forms would pile up and be
        ' disposed again after every later test.
        m_lstShown.Clear()
    End Sub

    ''' <summary>
    ''' Opens the dialog of type T from the main window's menu item, as the user does, and hands it
    ''' to oAnswer; what oAnswer leaves open is closed.
    ''' </summary>
    Private Shared Sub FromMenu(Of T As Form)(ByVal strMenuItem As String, ByVal oAnswer As Action(Of T), Optional ByVal oMain As Form = Nothing)
        ' With no window passed, a new fSolvezaMain is opened. Passing oMain lets a test click the
        ' menu of another main window, as the customer group test does with Selvevo.fMain, or
        ' reuse a window it already holds, as the restore test does. Either way the window goes
        ' through Shown.
        Dim oWindow As Form = Shown(If(oMain, New fSolvezaMain))
        ' The handler comes first and the click that opens the dialog comes second, so the handler
        ' is set up before the menu item is clicked and can receive the dialog of type T that the
        ' click brings up.
        OnDialog(Of T)(Sub(f)
                           Try
                               ' The answer may close the dialog itself with a Save, OK or Cancel
                               ' button, or leave it open after reading controls from it.
                               oAnswer(f)
                           Finally
                               ' Only a dialog that is still undisposed and visible is closed, so
                               ' one the answer already closed is not closed twice. Because this
                               ' sits in Finally, an assertion failing inside the answer still
                               ' closes the dialog before the failure propagates.
                               If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                           End Try
                       End Sub, Sub() Click(oWindow, strMenuItem))
    End Sub

    ''' <summary>Shows the form as its opener does, and lets it finish loading.</summary>
    Private Shared Function Shown(Of T As Form)(ByVal oForm As T) As T
        ' Registering the form before Show means Dispose still cleans it up if showing or loading
        ' it throws.
        m_lstShown.Add(oForm)
        oForm.Show()
        ' DoEvents processes the messages queued while the form was shown, so anything it does
        ' once visible has run before the test reads or sets its controls.
        Application.DoEvents()
        Return oForm
    End Function

    ''' <summary>Runs the action, pressing that button on every message box it shows.</summary>
    Private Shared Sub Answering(ByVal eAnswer As DialogResult, ByVal oAction As Action)
        ' AnswerMessageBoxes is handed a function, so the action is wrapped in one; the constant
        ' True carries no result, and the tests check the action's effects instead.
        TestDatabase.AnswerMessageBoxes(Function()
                                            oAction()
                                            Return True
                                        End Function, eAnswer)
    End Sub

    <Fact>
    Public Sub GeneralSettingsAreSavedToTheDatabaseAndLoadedBack()
        ' The returned context is not kept here; the test reads its results back afterwards
        ' through DatabaseDataContext.GetDatacontext("").
        TestDatabase.SharedContext()
        FromMenu(Of fSettings)("mnuGeneralSettings", Sub(f)
                                                         ' "8,5" uses a comma as the decimal separator, and
                                                         ' it is compared back as the same text, not as a
                                                         ' number.
                                                         FindControl(Of TextBox)(f, "txtPenaltyInterest").Text = "8,5"
                                                         FindControl(Of TextBox)(f, "txtCollectionMessage").Text = "Perintään"
                                                         ' Selecting index 1 is expected to store the value
                                                         ' 3, as asserted below, so the combo maps list
                                                         ' positions to decimal counts rather than saving the
                                                         ' index itself.
                                                         FindControl(Of ComboBox)(f, "comDecimalAmount").SelectedIndex = 1
                                                         Click(f, "btnSave")
                                                     End Sub)
        ' Single in the assertions below requires each setting name to occur exactly once among
        ' the stored rows.
        Dim lstRows = Setting.GetAllRecords(DatabaseDataContext.GetDatacontext("")).ToList
        Assert.Equal("8,5", lstRows.Single(Function(s) s.SettingName = "PenaltyInterest").GetSettingValue)
        ' GetSettingValue is compared with a string above and with integers here, so it yields a
        ' value typed by setting. The language combo is never touched, so the 1 checked next is
        ' the value saved for its untouched state.
        Assert.Equal(3, lstRows.Single(Function(s) s.SettingName = "DecimalAmount").GetSettingValue)
        Assert.Equal(1, lstRows.Single(Function(s) s.SettingName = "Language").GetSettingValue)

        ' The next start reads them from the database into the form.
        SettingManager.m_oSettings.Clear()
        Dim aShown() As Object = Nothing
        ' This answer only reads three controls into an array and presses nothing, so FromMenu's
        ' Finally closes the dialog unsaved.
        FromMenu(Of fSettings)("mnuGeneralSettings", Sub(f) aShown = {FindControl(Of TextBox)(f, "txtCollectionMessage").Text, FindControl(Of ComboBox)(f, "comDecimalAmount").Text, FindControl(Of ComboBox)(f, "cmbLanguages").SelectedIndex})
        ' The language stored as 1 shows as combo index 0. CObj makes the expected literal an
        ' Object array like aShown, so Assert.Equal compares the two element by element.
        Assert.Equal({"Perintään", "3", CObj(0)}, aShown)
    End Sub

    <Fact>
    Public Sub NumberSavedOverASettingStoredAsTextIsReadBack()
        ' The upgrade from the settings file stores every setting as text.
        SettingManager.m_oSettings.Clear()
        ' SetSetting with the string "2" followed by SaveSettingsToDatabase leaves a BankDelayDays
        ' row that holds text, which the form then saves a number over.
        SettingManager.SetSetting("BankDelayDays", "2")
        Setting.SaveSettingsToDatabase(TestDatabase.SharedContext())
        FromMenu(Of fSettings)("mnuGeneralSettings", Sub(f)
                                                         FindControl(Of TextBox)(f, "txtBankDelayDays").Text = "5"
                                                         Click(f, "btnSave")
                                                     End Sub)
        ' The expected value is the integer 5, not "5": after the form's save, the row that began
        ' as text must read back as a number.
        Assert.Equal(5, Setting.GetAllRecords(DatabaseDataContext.GetDatacontext("")).Single(Function(s) s.SettingName = "BankDelayDays").GetSettingValue)
    End Sub

    <Fact>
    Public Sub CompanyDetailsAreSavedAndARenamedCompanyReplacesTheOldRow()
        TestDatabase.SharedContext()
        FromMenu(Of fCompanySettings)("mnuCompanySettings", Sub(f)
                                                                Type(f, "txtCompanyAddress1", "Testikatu 1")
                                                                Click(f, "btnSave")
                                                            End Sub)
        ' Only the address is typed, and the name is left as loaded, so this first save changes
        ' the existing default company.
        Assert.Equal("Testikatu 1", Company.GetDefaultCompany(DatabaseDataContext.GetDatacontext("")).CompanyAddress1)

        FromMenu(Of fCompanySettings)("mnuCompanySettings", Sub(f)
                                                                Type(f, "txtCompanyName", "Uusi Yritys Oy")
                                                                ' "TextBox5" is the control whose text ends up in
                                                                ' CompanyVatRegistrationNumber, as the last
                                                                ' assertion shows.
                                                                Type(f, "TextBox5", "1234567-8")
                                                                Click(f, "btnSave")
                                                            End Sub)
        Dim lstCompanies = DatabaseDataContext.GetDatacontext("").Companies.ToList
        ' The assertion covers the whole Companies table, so after the rename exactly one company
        ' must exist and carry the new name; a second row beside the old one would fail it.
        Assert.Equal({"Uusi Yritys Oy"}, lstCompanies.Select(Function(c) c.CompanyName))
        ' What the form shows carries over to the new row.
        Assert.Equal({"Testikatu 1", "1234567-8"}, {lstCompanies.Single.CompanyAddress1, lstCompanies.Single.CompanyVatRegistrationNumber})
    End Sub

    <Fact>
    Public Sub EInvoiceSettingsStartFromTheCompanyAndAreSavedWithTheVatObligation()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCompany As Company = Company.GetDefaultCompany(dc)
        Dim strShownName As String = Nothing
        FromMenu(Of fCompanyEInvoiceSettings)("mnuEinvoiceSettings", Sub(f)
                                                                         ' The name is read before anything is typed, so it
                                                                         ' shows what the form loads on opening, expected to
                                                                         ' be the default company's name.
                                                                         strShownName = FindControl(Of TextBox)(f, "txtCompanyName").Text
                                                                         ' As the assertions show, "TextBox2" holds the OVT
                                                                         ' code and "TextBox8" the phone number of the
                                                                         ' e-invoice row.
                                                                         Type(f, "TextBox2", "003712345678")
                                                                         Type(f, "TextBox8", "040 1234567")
                                                                         ' The VAT obligation is a field of Company, not
                                                                         ' CompanyEInvoice, so it is checked on the default
                                                                         ' company row below.
                                                                         FindControl(Of CheckBox)(f, "chkCompanyVatObligated").Checked = True
                                                                         Click(f, "btnSave")
                                                                     End Sub)
        Assert.Equal(oCompany.CompanyName, strShownName)
        ' A separate context obtained after the dialog has closed is used to read the saved rows
        ' back.
        Dim dcFresh As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oSaved As CompanyEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(dcFresh)
        Assert.Equal(oCompany.CompanyName, oSaved.CompanyEInvoiceName)
        Assert.Equal({"003712345678", "040 1234567"}, {oSaved.CompanyEInvoiceOVT, oSaved.CompanyEInvoicePhoneNumber})
        Assert.True(Company.GetDefaultCompany(dcFresh).CompanyVatObligated)
    End Sub

    <Fact>
    Public Sub AccountIsAddedOnceAndSavedWithOK()
        TestDatabase.SharedContext()
        TestDatabase.Messages.Clear()
        Dim eResult As DialogResult
        FromMenu(Of fAccount)("mnuAccounts", Sub(f)
                                                 ' The first add of 3001 creates the account. The
                                                 ' second add of the same number is refused with a
                                                 ' message box, which Answering closes with OK, so
                                                 ' only this second click is wrapped.
                                                 AnswerInputBox("3001", Sub() Click(f, "btnAddNewAccount"))
                                                 AnswerInputBox("3001", Sub() Answering(DialogResult.OK, Sub() Click(f, "btnAddNewAccount")))
                                                 Click(f, "btnOK")
                                                 ' DialogResult is read inside the answer, while the
                                                 ' dialog still exists, and is asserted after
                                                 ' FromMenu returns.
                                                 eResult = f.DialogResult
                                             End Sub)
        ' Messages was cleared beforehand, so this equality makes the duplicate warning the only
        ' recorded message.
        Assert.Equal({"Tili numerolla: 3001 on jo olemassa!"}, TestDatabase.Messages)
        Assert.Equal(DialogResult.OK, eResult)
        ' A count of 1 shows that OK saved the account once, although the add button was pressed
        ' twice.
        Assert.Equal(1, DatabaseDataContext.GetDatacontext("").Accounts.Count(Function(a) a.AccountNumber = "3001"))
    End Sub

    <Fact>
    Public Sub AccountAddedThenCancelledIsNotSaved()
        TestDatabase.SharedContext()
        FromMenu(Of fAccount)("mnuAccounts", Sub(f)
                                                 AnswerInputBox("3002", Sub() Click(f, "btnAddNewAccount"))
                                                 ' The account is added to the form but Cancel is
                                                 ' pressed instead of OK, and a count of 0 afterwards
                                                 ' shows the cancelled addition never reached the
                                                 ' database.
                                                 Click(f, "btnCancel")
                                             End Sub)
        Assert.Equal(0, DatabaseDataContext.GetDatacontext("").Accounts.Count(Function(a) a.AccountNumber = "3002"))
    End Sub

    <Fact>
    Public Sub SellerIsCreatedAndFoundByName()
        TestDatabase.SharedContext()
        ' Appending the ticks makes the name unique in the shared database, so the search by name
        ' can only find this seller.
        Dim strName As String = "Myyjä " & Now.Ticks
        Dim iNumber, iFound As Integer
        FromMenu(Of fSeller)("mnuSellers", Sub(f)
                                               Click(f, "btnNew")
                                               ' The number is read right after New, before Save,
                                               ' so it is the number the new record received on
                                               ' creation.
                                               iNumber = CType(f.DataboundObject, Seller).SellerNumber
                                               Type(f, "txtSellerName1", strName)
                                               Click(f, "btnSave")
                                               ' Moving the key list to its first entry means the
                                               ' record shown after the search comes from the
                                               ' search result rather than from staying on the
                                               ' saved record.
                                               f.Keylist.FirstIndex()
                                               ' The search dialog opens from btnSearch; its answer
                                               ' fills the seller name and presses OK with
                                               ' PerformClick.
                                               OnDialog(Of fSearchSeller)(Sub(s)
                                                                              FindControl(Of TextBox)(s, "txtSellerName").Text = strName
                                                                              FindControl(Of Button)(s, "btnOK").PerformClick()
                                                                          End Sub, Sub() Click(f, "btnSearch"))
                                               ' Read after the search dialog has closed, so this
                                               ' is the record the search loaded into the form.
                                               iFound = CType(f.DataboundObject, Seller).SellerNumber
                                           End Sub)
        Assert.Equal(strName, Seller.GetRecordBySellerNumber(DatabaseDataContext.GetDatacontext(""), iNumber).SellerName1)
        Assert.Equal(iNumber, iFound)
    End Sub

    <Fact>
    Public Sub CustomerGroupAndPropertyAreCreatedInTheirForms()
        TestDatabase.SharedContext()
        Dim iGroup, iProperty As Integer
        FromMenu(Of fCustomerGroup)("mnuCustomerGroups", Sub(f)
                                                             Click(f, "btnNew")
                                                             Type(f, "txtCustomerGroupName", "Tukkuasiakkaat")
                                                             Click(f, "btnSave")
                                                             ' The ID is read after Save and used below to look
                                                             ' the group up in a separate context.
                                                             iGroup = CType(f.DataboundObject, CUSTOMERGROUP).CustomerGroupID
                                                         End Sub, New Selvevo.fMain)
        FromMenu(Of fProperties)("mnuProperties", Sub(f)
                                                      Click(f, "btnNew")
                                                      Type(f, "txtPropertyDescription", "Vuosisopimus")
                                                      Click(f, "btnSave")
                                                      iProperty = CType(f.DataboundObject, DatabaseLib.Properties).PropertyNumber
                                                  End Sub, New Selvevo.fMain)
        Dim dcFresh As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Assert.Equal("Tukkuasiakkaat", CUSTOMERGROUP.GetRecordByCustomerGroupID(dcFresh, iGroup).CustomerGroupName)
        Assert.Equal("Vuosisopimus", DatabaseLib.Properties.GetRecordByPropertyNumber(dcFresh, iProperty).PropertyDescription)
    End Sub

    ''' <summary>
    ''' Adds a row to the grid's list through the grid's own binding, with the property set. (Typing
    ''' into the grid's new row is what a user does, but Mono's DataGridView adds two items for it
    ''' and then throws.)
    ''' </summary>
    Private Shared Sub AddGridRow(ByVal grd As DataGridView, ByVal strProperty As String, ByVal oValue As Object)
        ' Asking the grid's BindingContext with its DataSource and DataMember returns the same
        ' CurrencyManager the grid is bound through, so AddNew adds an item to the bound list just
        ' as the grid's new row would.
        Dim oManager As CurrencyManager = CType(grd.BindingContext(grd.DataSource, grd.DataMember), CurrencyManager)
        oManager.AddNew()
        ' CallByName with CallType.Let sets the property late-bound by name, so one helper serves
        ' any item type; the name must match a public property of the list's items.
        CallByName(oManager.Current, strProperty, CallType.Let, oValue)
        ' EndCurrentEdit commits the added item; until then the addition is pending and could be
        ' cancelled when the grid or form moves on.
        oManager.EndCurrentEdit()
        ' DoEvents lets the grid handle the list change before the test presses Save.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub MemberTypesAndAgeGroupsAreAddedInTheirGrids()
        TestDatabase.SharedContext()
        FromMenu(Of fMemberTypes)("mnuMemberTypes", Sub(f)
                                                        ' The member type is added through the grid's
                                                        ' binding and saved with the form's own Save button.
                                                        AddGridRow(FindControl(Of DataGridView)(f, "grdMemberTypes"), "MemberTypeDescription", "Kannatusjäsen")
                                                        Click(f, "btnSave")
                                                    End Sub)
        FromMenu(Of fMemberAgeGroups)("mnuMemberAgeGroups", Sub(f)
                                                                AddGridRow(FindControl(Of DataGridView)(f, "grdMemberAgeGroups"), "MemberAgeGroupDescription", "Juniorit")
                                                                Click(f, "btnSave")
                                                            End Sub)
        Dim dcFresh As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        ' Counting instead of Any checks that the added grid row produced one record, not two.
        Assert.Equal(1, dcFresh.MemberTypes.Count(Function(m) m.MemberTypeDescription = "Kannatusjäsen"))
        Assert.Equal(1, dcFresh.MemberAgeGroups.Count(Function(m) m.MemberAgeGroupDescription = "Juniorit"))
    End Sub

    <Fact>
    Public Sub AgeGroupRemovedWithItsDeleteButtonIsDeletedOnSave()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The ticks make the description unique, and the group is inserted directly so the test
        ' starts from a known row to remove.
        Dim oGroup As New MemberAgeGroup With {.MemberAgeGroupDescription = "Seniorit" & Now.Ticks}
        dc.MemberAgeGroups.InsertOnSubmit(oGroup)
        dc.SubmitChanges()
        FromMenu(Of fMemberAgeGroups)("mnuMemberAgeGroups", Sub(f)
                                                                Dim grd As DataGridView = FindControl(Of DataGridView)(f, "grdMemberAgeGroups")
                                                                ' The row is found by the group's number. Rows with
                                                                ' no bound item, such as the grid's new-row
                                                                ' placeholder, are skipped before the cast.
                                                                Dim iRow As Integer = grd.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.DataBoundItem IsNot Nothing AndAlso CType(r.DataBoundItem, MemberAgeGroup).MemberAgeGroupNumber = oGroup.MemberAgeGroupNumber).Index
                                                                ' Raising OnCellClick with the delete-button
                                                                ' column's index and the found row reproduces a
                                                                ' click on that row's delete button; Single requires
                                                                ' the grid to have exactly one such column, and the
                                                                ' confirmation box is answered Yes.
                                                                Answering(DialogResult.Yes, Sub() Raise(grd, "OnCellClick", New DataGridViewCellEventArgs(grd.Columns.OfType(Of ControlLib.DataGridViewDeleteButtonColumn).Single.Index, iRow)))
                                                                ' The deletion is only checked in the database after
                                                                ' Save and the form's closing, showing the removal
                                                                ' is written by Save.
                                                                Click(f, "btnSave")
                                                            End Sub)
        Assert.False(DatabaseDataContext.GetDatacontext("").MemberAgeGroups.Any(Function(m) m.MemberAgeGroupNumber = oGroup.MemberAgeGroupNumber))
    End Sub

    <Fact>
    Public Sub CustomNoteIsEditedAndChosenForTheInvoice()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The note is marked to show in invoices and the form opens with the Invoice target, so
        ' the note is expected among the grid's rows.
        Dim oNote As New CustomNote With {.CustomNoteText = "Kiitos", .CustomNoteShowInInvoice = True}
        dc.CustomNotes.InsertOnSubmit(oNote)
        dc.SubmitChanges()
        ' Appending the note's ID, known only after SubmitChanges, makes the new text unique.
        Dim strText As String = "Kiitos tilauksesta " & oNote.CustomNoteID
        ' The form is opened directly with the shared context rather than from a menu, and kept
        ' open because the same form is used for choosing afterwards.
        Dim oForm = Shown(New fCustomNotes(CustomNote.eCustomNoteTarget.Invoice, dc))
        Dim grd As DataGridView = FindControl(Of DataGridView)(oForm, "dgvCustomNotes")
        Dim oRow As DataGridViewRow = grd.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.DataBoundItem IsNot Nothing AndAlso CType(r.DataBoundItem, CustomNote).CustomNoteID = oNote.CustomNoteID)
        ' Editing cell 0 writes through the binding into CustomNoteText, as the assertion after
        ' saving shows.
        oRow.Cells(0).Value = strText
        ' Answering presses OK on any message box the save shows.
        Answering(DialogResult.OK, Sub() Click(oForm, "btnSave"))
        Assert.Equal(strText, DatabaseDataContext.GetDatacontext("").CustomNotes.Single(Function(n) n.CustomNoteID = oNote.CustomNoteID).CustomNoteText)

        ' Clearing the selection first leaves only the edited cell selected, so the choose button
        ' picks this note.
        grd.ClearSelection()
        oRow.Cells(0).Selected = True
        Click(oForm, "btnChoose")
        ' After choosing, the form's DialogResult is OK and SelectedText carries the edited text.
        Assert.Equal(DialogResult.OK, oForm.DialogResult)
        Assert.Equal(strText, oForm.SelectedText)
    End Sub

    <Fact>
    Public Sub OwnReportWithAConditionIsStoredAndTakenIntoUseOnThisMachine()
        TestDatabase.SharedContext()
        ' The ticks give a unique file name, and it is also the ReportName the saved report is
        ' looked up by.
        Dim strName As String = "omaraportti" & Now.Ticks & ".rpt"
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath, strName)
        ' The file's four bytes are compared with ReportBinary after saving, showing the file's
        ' content is stored in the database.
        IO.File.WriteAllBytes(strFile, {1, 2, 3, 4})
        Dim iConditionRows As Integer
        FromMenu(Of fReports)("mnuOwnReportsSettings", Sub(f)
                                                           OnDialog(Of fReport)(Sub(r)
                                                                                    FindControl(Of TextBox)(r, "txtReportDescriptionShort").Text = "Myynti asiakkaittain"
                                                                                    FindControl(Of ComboBox)(r, "cmbReportDestinations").SelectedIndex = 0
                                                                                    FindControl(Of Button)(r, "btnOK").PerformClick()
                                                                                End Sub, Sub() AnswerFileDialog(strFile, Sub() Click(f, "btnNewReport")))
                                                           ' Selecting the new report in the list makes it the
                                                           ' report the condition is then added to.
                                                           FindControl(Of ListBox)(f, "lstReports").SelectedItem = f.Reports.Single(Function(r) r.ReportName = strName)
                                                           OnDialog(Of fReportCondition)(Sub(c)
                                                                                             FindControl(Of TextBox)(c, "txtLabelText").Text = "Asiakasnumero"
                                                                                             FindControl(Of TextBox)(c, "txtField").Text = "CustomerNumber"
                                                                                             Dim cmbFieldType As ComboBox = FindControl(Of ComboBox)(c, "cmbFieldType")
                                                                                             ' The field type combo must offer exactly these four
                                                                                             ' types; sorting them first makes the order the form
                                                                                             ' lists them in irrelevant.
                                                                                             Assert.Equal({"date", "datetime", "integer", "varchar"}, cmbFieldType.Items.Cast(Of ReportConditionFieldType).Select(Function(t) t.ReportConditionFieldType).OrderBy(Function(t) t))
                                                                                             ' Setting SelectedValue picks the item whose value
                                                                                             ' is "integer", which is stored as
                                                                                             ' ReportConditionFieldType.
                                                                                             cmbFieldType.SelectedValue = "integer"
                                                                                             FindControl(Of Button)(c, "btnOK").PerformClick()
                                                                                         End Sub, Sub() Click(f, "btnNewReportCondition"))
                                                           ' Rows for which IsNewRow is true are excluded, so
                                                           ' the count covers only real conditions; a count of
                                                           ' 1 means just the new condition is listed.
                                                           iConditionRows = FindControl(Of DataGridView)(f, "grdReportConditions").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                                           Click(f, "btnSave")
                                                       End Sub)
        ' The count was taken before Save, inside the answer, and is asserted after the form has
        ' closed.
        Assert.Equal(1, iConditionRows)
        Dim dcFresh As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oSaved As DatabaseLib.Report = dcFresh.Reports.Single(Function(r) r.ReportName = strName)
        Assert.Equal("Myynti asiakkaittain", oSaved.ReportDescriptionShort)
        Assert.Equal({1, 2, 3, 4}, oSaved.ReportBinary.ToArray)
        Assert.Equal("CustomerNumber", oSaved.ReportConditions.Single.ReportConditionField)
        Assert.Equal("integer", oSaved.ReportConditions.Single.ReportConditionFieldType)
        ' Saving takes the report into use here: the print form of its destination lists it.
        Assert.Equal({strName}, DatabaseLib.Report.GetUserInstalledReportFilesByDestination(1, dcFresh).Select(Function(r) r.ReportName).Where(Function(n) n = strName))
    End Sub

    <Fact>
    Public Sub PageFooterTextsAndLogoAreSaved()
        TestDatabase.SharedContext()
        Dim strLogo As String = IO.Path.Combine(IO.Path.GetTempPath, "logo" & Now.Ticks & ".bmp")
        ' A 4 by 4 bitmap saved as BMP gives a real image file, so the form can load it into its
        ' picture box.
        Using oBitmap As New Drawing.Bitmap(4, 4)
            oBitmap.Save(strLogo, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        Dim bLogoShown As Boolean
        FromMenu(Of fPrintingSettings)("mnuPrintSettings", Sub(f)
                                                               Type(f, "txtPageFooter11", "Testi Oy")
                                                               ' btnLogo asks for the file through a file dialog,
                                                               ' which is answered with the bitmap's path.
                                                               AnswerFileDialog(strLogo, Sub() Click(f, "btnLogo"))
                                                               ' The picture box is checked before saving, showing
                                                               ' the form loads the chosen image at once.
                                                               bLogoShown = FindControl(Of PictureBox)(f, "picLogo").Image IsNot Nothing
                                                               Click(f, "btnSaveAndClose")
                                                           End Sub)
        Assert.True(bLogoShown)
        Dim oSaved As PageFooter = PageFooter.GetDefaultPageFooter(DatabaseDataContext.GetDatacontext(""))
        Assert.Equal("Testi Oy", oSaved.PageFooter11)
        ' Only the file name is stored, not the temporary folder the logo was chosen from.
        Assert.Equal(IO.Path.GetFileName(strLogo), oSaved.LogoFilename)
        ' The logo is copied into the program's data folder, where the reports read it.
        Assert.True(IO.File.Exists(PageFooter.GetLogoFileLocation(oSaved)))
    End Sub

    <Fact>
    Public Sub SearchScreenConditionWithItsFieldIsAddedAndSaved()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' Taking the ticks modulo 1000000000 keeps the number within Integer range while varying
        ' it per run; ticks ending in 1234567890123 give 567890123.
        Dim iNumber As Integer = CInt(Now.Ticks Mod 1000000000)
        ' The search form is inserted directly, with "Customers" as its table, and the condition
        ' added later names the field CustomerName1.
        dc.SearchForms.InsertOnSubmit(New SearchForm With {.SearchFormNumber = iNumber, .SearchFormName = "Asiakashaku", .SearchFormDescriptionShort = "Asiakashaku " & iNumber, .SearchFormTable = "Customers"})
        dc.SubmitChanges()
        FromMenu(Of fSearchForms)("mnuSearchSettings", Sub(f)
                                                           Dim lstForms As ListBox = FindControl(Of ListBox)(f, "lstSearchForms")
                                                           ' Selecting this search form in the list makes it
                                                           ' the one the new condition belongs to.
                                                           lstForms.SelectedItem = lstForms.Items.Cast(Of SearchForm).Single(Function(s) s.SearchFormNumber = iNumber)
                                                           OnDialog(Of fSearchFormCondition)(Sub(c)
                                                                                                 Type(c, "txtSearchFormConditionLabelText", "Nimi")
                                                                                                 ' btnNewConditionField asks for the field name
                                                                                                 ' through an input box, answered with
                                                                                                 ' "CustomerName1".
                                                                                                 AnswerInputBox("CustomerName1", Sub() Click(c, "btnNewConditionField"))
                                                                                                 ' The condition dialog closes with its own Save, and
                                                                                                 ' the list form's Save afterwards stores the result.
                                                                                                 Click(c, "btnSave")
                                                                                             End Sub, Sub() Click(f, "btnNewCondition"))
                                                           Click(f, "btnSave")
                                                       End Sub)
        Dim oCondition As SearchFormCondition = DatabaseDataContext.GetDatacontext("").SearchFormConditions.Single(Function(c) c.SearchFormNumber = iNumber)
        Assert.Equal("Nimi", oCondition.SearchFormConditionLabelText)
        ' The test never sets visibility, so the form creates new conditions as visible.
        Assert.True(oCondition.SearchFormConditionIsVisible)
        Assert.Equal({"CustomerName1"}, oCondition.SearchFormConditionFields.Select(Function(f) f.SearchFormConditionFieldName))
    End Sub

    <Fact>
    Public Sub DueBackupIsMadeAutomaticallyAndRestoringItBringsTheDataBack()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' Setting the last backup eight days back is what makes the backup due when the menu item
        ' is clicked.
        SettingManager.DatabaseLastBackup = Now.AddDays(-8)
        Dim strDirectory As String = DatabaseController.GetServerBackupDirectory
        ' Listing the folder first lets the new backup be found as the single file that was not
        ' there before.
        Dim lstBefore As String() = IO.Directory.GetFiles(strDirectory)
        ' With a backup due, the menu item makes it at once and tells the user.
        TestDatabase.Messages.Clear()
        Dim oMain As fSolvezaMain = Shown(New fSolvezaMain)
        Answering(DialogResult.OK, Sub() Click(oMain, "mnuBackupDatabase"))
        Assert.StartsWith("Varmuuskopio luotu onnistuneesti: ", TestDatabase.Messages.Single)
        Dim strBackup As String = IO.Directory.GetFiles(strDirectory).Except(lstBefore).Single
        ' After the backup, none is needed any more, and today's date in yyyy-MM-dd form is stored
        ' as the DatabaseLastBackup setting.
        Assert.False(DatabaseController.DatabaseBackupIsNeeded(dc.Connection.Database))
        Assert.Equal(Now.ToString("yyyy-MM-dd"), Setting.GetAllRecords(DatabaseDataContext.GetDatacontext("")).Single(Function(s) s.SettingName = "DatabaseLastBackup").GetSettingValue)

        ' The customer is created after the backup was made, so restoring that backup must remove
        ' it.
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        dc.SubmitChanges()
        ' The restore form of the same window opens by asking for the backup file in the server's
        ' backup folder. Its restore button, after the user's Yes, restores as below and then ends
        ' the program.
        Dim strChosen As String = Nothing
        ' The file dialog answer wraps the whole FromMenu because the restore form asks for the
        ' file while opening; oMain is the window already shown above.
        AnswerFileDialog(strBackup, Sub() FromMenu(Of fRestoreDatabase)("mnuRestoreDatabase", Sub(f)
                                                                                                   strChosen = FindControl(Of TextBox)(f, "txtFileName").Text
                                                                                                   ' Joining txtDirectory and txtFileName gives the
                                                                                                   ' backup's full path, so the directory text must end
                                                                                                   ' with a separator for the restore to find the file.
                                                                                                   DatabaseController.RestoreBackup(f.DataContext, FindControl(Of TextBox)(f, "txtDirectory").Text & strChosen)
                                                                                               End Sub, oMain))
        Assert.Equal(IO.Path.GetFileName(strBackup), strChosen)
        ' Null means the customer created after the backup is gone from the restored database.
        Assert.Null(Customer.GetRecordByCustomerNumber(DatabaseDataContext.GetDatacontext(""), oCustomer.CustomerNumber))
    End Sub

    <Fact>
    Public Sub BackupChosenFromAnotherFolderIsTheFileToRestore()
        TestDatabase.SharedContext()
        ' The file lies in the temporary folder, outside the server's backup folder.
        Dim strBackup As String = IO.Path.Combine(IO.Path.GetTempPath, "siirretty" & Now.Ticks & ".bak")
        ' A single byte is written, because nothing is restored here; the file only has to exist
        ' to be chosen in the dialog.
        IO.File.WriteAllBytes(strBackup, {0})
        ' The restore button restores the folder's text joined with the file name.
        Dim strFile As String = Nothing
        ' The folder text and file name are joined exactly as the restore button does, without
        ' restoring anything.
        AnswerFileDialog(strBackup, Sub() FromMenu(Of fRestoreDatabase)("mnuRestoreDatabase", Sub(f) strFile = FindControl(Of TextBox)(f, "txtDirectory").Text & FindControl(Of TextBox)(f, "txtFileName").Text))
        ' Equality with the full path shows the form splits a file from another folder into its
        ' folder and name, with the separator kept on the folder.
        Assert.Equal(strBackup, strFile)
    End Sub

    <Fact>
    Public Sub RegistrationIsRefusedWhenTheLicenceServiceCannotBeReached()
        TestDatabase.Messages.Clear()
        Dim oForm = Shown(New fNewUserRegistration)
        ' The acceptance box is ticked first, so the registration button goes on to contact the
        ' service.
        FindControl(Of CheckBox)(oForm, "chkAccept").Checked = True
        ' The service cannot be reached, and Answering closes the resulting error box with OK.
        Answering(DialogResult.OK, Sub() Click(oForm, "btnNewUserRegister"))
        Assert.Equal(2, oForm.Result)
        ' The form stays open after the refusal, so the user can try again.
        Assert.True(oForm.Visible)
        Assert.StartsWith("Rekisteröintipalveluun ei saada yhteyttä", TestDatabase.Messages.Single)
        ' Nothing is recorded after the refusal: the registration flag stays False and the product
        ' key stays empty.
        Assert.False(SettingManager.RegistrationSuccesful)
        Assert.Equal("", ActivationManager.ProductKey)
    End Sub

    <Fact>
    Public Sub LicenceCheckFromTheMenuRefusesAKeyTheServiceDoesNotConfirm()
        TestDatabase.SharedContext()
        TestDatabase.Messages.Clear()
        Dim oMain As fSolvezaMain = Shown(New fSolvezaMain)
        ' With the default distributor and no product key, the check ends in a single error
        ' message.
        Answering(DialogResult.OK, Sub() Click(oMain, "mnuCheckLicense"))
        Assert.Equal({"Virhe: Ohjelmasta puuttuu tuoteavain"}, TestDatabase.Messages)

        ' A web copy asks for the key and has it confirmed by the service, which refuses.
        TestDatabase.Messages.Clear()
        ' Changing Distributor makes the menu item ask for a key; the Finally restores Solveza, so
        ' later tests see the default even if the click throws.
        Common.Distributor = Common.eDistributor.SolvezaWeb
        Try
            ' The input box is answered with the key, and every message box shown during the check
            ' is closed with OK.
            AnswerInputBox("ABCD-1234", Sub() Answering(DialogResult.OK, Sub() Click(oMain, "mnuCheckLicense")))
        Finally
            Common.Distributor = Common.eDistributor.Solveza
        End Try
        ' The first message is the confirmation error and the last one names the refused key.
        Assert.StartsWith("Virhe avaimen vahvistamisessa", TestDatabase.Messages.First)
        Assert.Equal("Virhe tuoteavaimen tarkastamisessa: Tuoteavainta ABCD-1234 ei ole rekisteröity järjestelmään", TestDatabase.Messages.Last)
        Assert.Equal("", ActivationManager.ProductKey)
        ' With no confirmed key the program mode stays Free.
        Assert.Equal(Common.eProgramMode.Free, Main.LicensedProgramMode())
    End Sub

    <Fact>
    Public Sub PaidVersionOrderFromTheExpiryNoticeIsRefusedAndNothingIsRecorded()
        TestDatabase.Messages.Clear()
        Dim oNotice = Shown(New fProductKeyExpirationNotice)
        ' The notice's order button opens fLicenseUpgrade. Its answer fills the invoice address
        ' and orders, which fails with a message box answered OK, and then cancels.
        Answering(DialogResult.OK, Sub() OnDialog(Of fLicenseUpgrade)(Sub(f)
                                                                          FindControl(Of TextBox)(f, "txtInvoiceEmail").Text = "tilaaja@example.com"
                                                                          Click(f, "btnOrderLicense")
                                                                          Click(f, "btnCancel")
                                                                      End Sub, Sub() Click(oNotice, "btnOrderLicense")))
        ' Cancelling the upgrade dialog leaves the notice with a DialogResult of Cancel.
        Assert.Equal(DialogResult.Cancel, oNotice.DialogResult)
        Assert.StartsWith("Virhe tilauksen vastaanottamisessa", TestDatabase.Messages.Last)
        ' No payment request date is recorded after the failed order.
        Assert.Equal("", ActivationManager.LastPaymentRequestDate)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramVersion()
        TestDatabase.SharedContext()
        Dim strShown As String = Nothing
        ' The label is named "lblDebloyedVersion" in the form, and its text is read while the
        ' dialog is open.
        FromMenu(Of Base.fAboutProgram)("mnuAboutProgram", Sub(f) strShown = FindControl(Of Label)(f, "lblDebloyedVersion").Text)
        ' The shown text must equal Main.ApplicationVersion() exactly.
        Assert.Equal(Main.ApplicationVersion(), strShown)
    End Sub

End Class
