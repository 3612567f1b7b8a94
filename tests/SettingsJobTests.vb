Imports System.Windows.Forms
Imports CommonLib
Imports DatabaseLib
Imports Perhonen
Imports Xunit

' The settings, master-data, database-maintenance, licence and help jobs of the main window's
' menus, through the forms as the main window opens them. Database tests use the SQL Server
' stand-in (TEST_SQLSERVER); the forms need a display (the run is wrapped in xvfb-run).
Public Class SettingsJobTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fi-FI")
    End Sub

    ''' <summary>Shows the form as its opener does, and lets it finish loading.</summary>
    Private Shared Function Shown(Of T As Form)(ByVal oForm As T) As T
        oForm.Show()
        Application.DoEvents()
        Return oForm
    End Function

    ''' <summary>Types into a field as a user does: the bound value is written when the field is left.</summary>
    Private Shared Sub Type(ByVal oForm As Form, ByVal strField As String, ByVal strText As String)
        Dim oControl As Control = FindControl(Of Control)(oForm, strField)
        oControl.Focus()
        oControl.Text = strText
    End Sub

    ''' <summary>Clicks a button, toolbar button or menu item as a user does, the focus moving to it first.</summary>
    Private Shared Sub Click(ByVal oForm As Form, ByVal strName As String)
        Dim oButton As Button = oForm.Controls.Find(strName, True).OfType(Of Button).FirstOrDefault
        If oButton IsNot Nothing Then
            oButton.Focus()
            oButton.PerformClick()
        Else
            Dim lstItems As New List(Of ToolStripItem)
            Dim oAdd As Action(Of ToolStripItemCollection) = Nothing
            oAdd = Sub(items)
                       For Each oItem As ToolStripItem In items
                           lstItems.Add(oItem)
                           If TypeOf oItem Is ToolStripDropDownItem Then oAdd(CType(oItem, ToolStripDropDownItem).DropDownItems)
                       Next
                   End Sub
            For Each oStrip As ToolStrip In AllControls(oForm).OfType(Of ToolStrip)()
                oAdd(oStrip.Items)
            Next
            lstItems.First(Function(i) i.Name = strName).PerformClick()
        End If
        Application.DoEvents()
    End Sub

    Private Shared Function AllControls(ByVal oParent As Control) As IEnumerable(Of Control)
        Return oParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Runs the action, pressing that button on every message box it shows.</summary>
    Private Shared Sub Answering(ByVal eAnswer As DialogResult, ByVal oAction As Action)
        TestDatabase.AnswerMessageBoxes(Function()
                                            oAction()
                                            Return True
                                        End Function, eAnswer)
    End Sub

    ''' <summary>Runs the action; the first modal form that it shows and that fits is handed to oAnswer.</summary>
    Private Shared Sub OnForm(ByVal oFits As Func(Of Form, Boolean), ByVal oAnswer As Action(Of Form), ByVal oAction As Action)
        Dim bAnswered As Boolean = False
        Using oTimer As New Timer With {.Interval = 50}
            AddHandler oTimer.Tick,
                Sub()
                    Dim oDialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso oFits(f))
                    If Not bAnswered AndAlso oDialog IsNot Nothing Then
                        bAnswered = True
                        oAnswer(oDialog)
                    End If
                End Sub
            oTimer.Start()
            oAction()
        End Using
        Assert.True(bAnswered, "The dialog was not shown")
    End Sub

    ''' <summary>Runs the action; the first dialog of type T that it shows is handed to oAnswer (T = Form: an InputBox).</summary>
    Private Shared Sub OnDialog(Of T As Form)(ByVal oAnswer As Action(Of T), ByVal oAction As Action)
        OnForm(Function(f) TypeOf f Is T AndAlso (GetType(T) IsNot GetType(Form) OrElse f.GetType Is GetType(Form)), Sub(f) oAnswer(CType(f, T)), oAction)
    End Sub

    ''' <summary>Answers the file dialog that the action opens with the file.</summary>
    Private Shared Sub AnswerFileDialog(ByVal strFile As String, ByVal oAction As Action)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        OnForm(Function(f) f.GetType.Name = "DialogForm" AndAlso TypeOf f.GetType.GetField("owner", flags).GetValue(f) Is FileDialog,
               Sub(f)
                   Dim oDialog As Object = f.GetType.GetField("owner", flags).GetValue(f)
                   CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(oDialog), ComboBox).Text = strFile
                   CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(oDialog), Button).PerformClick()
               End Sub, oAction)
    End Sub

    ''' <summary>Answers the InputBox that the action opens with the text.</summary>
    Private Shared Sub AnswerInputBox(ByVal strAnswer As String, ByVal oAction As Action)
        OnDialog(Of Form)(Sub(f)
                              f.Controls.OfType(Of TextBox).Single.Text = strAnswer
                              CType(f.AcceptButton, Button).PerformClick()
                          End Sub, oAction)
    End Sub

    <Fact>
    Public Sub GeneralSettingsAreSavedToTheDatabaseAndLoadedBack()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Using oForm = Shown(New fSettings(dc))
            FindControl(Of TextBox)(oForm, "txtPenaltyInterest").Text = "8,5"
            FindControl(Of TextBox)(oForm, "txtCollectionMessage").Text = "Perintään"
            FindControl(Of ComboBox)(oForm, "comDecimalAmount").SelectedIndex = 1
            Click(oForm, "btnSave")
        End Using
        Dim lstRows = Setting.GetAllRecords(DatabaseDataContext.GetDatacontext("")).ToList
        Assert.Equal("8,5", lstRows.Single(Function(s) s.SettingName = "PenaltyInterest").GetSettingValue)
        Assert.Equal(3, lstRows.Single(Function(s) s.SettingName = "DecimalAmount").GetSettingValue)
        Assert.Equal(1, lstRows.Single(Function(s) s.SettingName = "Language").GetSettingValue)

        ' The next start reads them from the database into the form.
        SettingManager.m_oSettings.Clear()
        Using oForm = Shown(New fSettings(dc))
            Assert.Equal("Perintään", FindControl(Of TextBox)(oForm, "txtCollectionMessage").Text)
            Assert.Equal("3", FindControl(Of ComboBox)(oForm, "comDecimalAmount").Text)
            Assert.Equal(0, FindControl(Of ComboBox)(oForm, "cmbLanguages").SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub CompanyDetailsAreSavedAndARenamedCompanyReplacesTheOldRow()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Using oForm = Shown(New fCompanySettings(dc))
            Type(oForm, "txtCompanyAddress1", "Testikatu 1")
            Click(oForm, "btnSave")
        End Using
        Assert.Equal("Testikatu 1", Company.GetDefaultCompany(DatabaseDataContext.GetDatacontext("")).CompanyAddress1)

        Using oForm = Shown(New fCompanySettings(dc))
            Type(oForm, "txtCompanyName", "Uusi Yritys Oy")
            Click(oForm, "btnSave")
        End Using
        Dim lstCompanies = DatabaseDataContext.GetDatacontext("").Companies.ToList
        Assert.Equal({"Uusi Yritys Oy"}, lstCompanies.Select(Function(c) c.CompanyName))
        Assert.Equal("Testikatu 1", lstCompanies.Single.CompanyAddress1)
    End Sub

    <Fact>
    Public Sub EInvoiceSettingsStartFromTheCompanyAndAreSavedWithTheVatObligation()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCompany As Company = Company.GetDefaultCompany(dc)
        Using oForm = Shown(New fCompanyEInvoiceSettings(dc))
            Assert.Equal(oCompany.CompanyName, FindControl(Of TextBox)(oForm, "txtCompanyName").Text)
            Type(oForm, "TextBox2", "003712345678")
            FindControl(Of CheckBox)(oForm, "chkCompanyVatObligated").Checked = True
            Click(oForm, "btnSave")
        End Using
        Dim dcFresh As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oSaved As CompanyEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(dcFresh)
        Assert.Equal(oCompany.CompanyName, oSaved.CompanyEInvoiceName)
        Assert.Equal("003712345678", oSaved.CompanyEInvoiceOVT)
        Assert.True(Company.GetDefaultCompany(dcFresh).CompanyVatObligated)
    End Sub

    <Fact>
    Public Sub AccountIsAddedOnceAndSavedWithOK()
        TestDatabase.SharedContext()
        Using oForm = Shown(New fAccount)
            AnswerInputBox("3001", Sub() Click(oForm, "btnAddNewAccount"))
            TestDatabase.Messages.Clear()
            AnswerInputBox("3001", Sub() Answering(DialogResult.OK, Sub() Click(oForm, "btnAddNewAccount")))
            Assert.Equal({"Tili numerolla: 3001 on jo olemassa!"}, TestDatabase.Messages)
            Click(oForm, "btnOK")
            Assert.Equal(DialogResult.OK, oForm.DialogResult)
        End Using
        Assert.Equal(1, DatabaseDataContext.GetDatacontext("").Accounts.Count(Function(a) a.AccountNumber = "3001"))
    End Sub

    <Fact>
    Public Sub SellerIsCreatedAndFoundByName()
        TestDatabase.SharedContext()
        Dim strName As String = "Myyjä " & Now.Ticks
        Using oForm = Shown(New fSeller)
            Click(oForm, "btnNew")
            Dim iNumber As Integer = CType(oForm.DataboundObject, Seller).SellerNumber
            Type(oForm, "txtSellerName1", strName)
            Click(oForm, "btnSave")
            Assert.Equal(strName, Seller.GetRecordBySellerNumber(DatabaseDataContext.GetDatacontext(""), iNumber).SellerName1)

            oForm.Keylist.FirstIndex()
            OnDialog(Of fSearchSeller)(Sub(f)
                                           FindControl(Of TextBox)(f, "txtSellerName").Text = strName
                                           FindControl(Of Button)(f, "btnOK").PerformClick()
                                       End Sub, Sub() Click(oForm, "btnSearch"))
            Assert.Equal(iNumber, CType(oForm.DataboundObject, Seller).SellerNumber)
        End Using
    End Sub

    <Fact>
    Public Sub CustomerGroupAndPropertyAreCreatedInTheirForms()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Using oForm = Shown(New fCustomerGroup(dc))
            Click(oForm, "btnNew")
            Type(oForm, "txtCustomerGroupName", "Tukkuasiakkaat")
            Click(oForm, "btnSave")
            Dim iID As Integer = CType(oForm.DataboundObject, CUSTOMERGROUP).CustomerGroupID
            Assert.Equal("Tukkuasiakkaat", CUSTOMERGROUP.GetRecordByCustomerGroupID(DatabaseDataContext.GetDatacontext(""), iID).CustomerGroupName)
        End Using
        Using oForm = Shown(New fProperties(dc))
            Click(oForm, "btnNew")
            Type(oForm, "txtPropertyDescription", "Vuosisopimus")
            Click(oForm, "btnSave")
            Dim iNumber As Integer = CType(oForm.DataboundObject, DatabaseLib.Properties).PropertyNumber
            Assert.Equal("Vuosisopimus", DatabaseLib.Properties.GetRecordByPropertyNumber(DatabaseDataContext.GetDatacontext(""), iNumber).PropertyDescription)
        End Using
    End Sub

    ''' <summary>
    ''' Adds a row to the grid's list through the grid's own binding, with the property set. (Typing
    ''' into the grid's new row is what a user does, but Mono's DataGridView adds two items for it
    ''' and then throws.)
    ''' </summary>
    Private Shared Sub AddGridRow(ByVal grd As DataGridView, ByVal strProperty As String, ByVal oValue As Object)
        Dim oManager As CurrencyManager = CType(grd.BindingContext(grd.DataSource, grd.DataMember), CurrencyManager)
        oManager.AddNew()
        CallByName(oManager.Current, strProperty, CallType.Let, oValue)
        oManager.EndCurrentEdit()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub MemberTypesAndAgeGroupsAreAddedInTheirGrids()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Using oForm = Shown(New fMemberTypes(dc))
            AddGridRow(FindControl(Of DataGridView)(oForm, "grdMemberTypes"), "MemberTypeDescription", "Kannatusjäsen")
            Click(oForm, "btnSave")
        End Using
        Using oForm = Shown(New fMemberAgeGroups(dc))
            AddGridRow(FindControl(Of DataGridView)(oForm, "grdMemberAgeGroups"), "MemberAgeGroupDescription", "Juniorit")
            Click(oForm, "btnSave")
        End Using
        Dim dcFresh As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Assert.Equal(1, dcFresh.MemberTypes.Count(Function(m) m.MemberTypeDescription = "Kannatusjäsen"))
        Assert.Equal(1, dcFresh.MemberAgeGroups.Count(Function(m) m.MemberAgeGroupDescription = "Juniorit"))
    End Sub

    <Fact>
    Public Sub CustomNoteIsEditedAndChosenForTheInvoice()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oNote As New CustomNote With {.CustomNoteText = "Kiitos", .CustomNoteShowInInvoice = True}
        dc.CustomNotes.InsertOnSubmit(oNote)
        dc.SubmitChanges()
        Dim strText As String = "Kiitos tilauksesta " & oNote.CustomNoteID
        Using oForm = Shown(New fCustomNotes(CustomNote.eCustomNoteTarget.Invoice, dc))
            Dim grd As DataGridView = FindControl(Of DataGridView)(oForm, "dgvCustomNotes")
            Dim oRow As DataGridViewRow = grd.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.DataBoundItem IsNot Nothing AndAlso CType(r.DataBoundItem, CustomNote).CustomNoteID = oNote.CustomNoteID)
            oRow.Cells(0).Value = strText
            Answering(DialogResult.OK, Sub() Click(oForm, "btnSave"))
            Assert.Equal(strText, DatabaseDataContext.GetDatacontext("").CustomNotes.Single(Function(n) n.CustomNoteID = oNote.CustomNoteID).CustomNoteText)

            grd.ClearSelection()
            oRow.Cells(0).Selected = True
            Click(oForm, "btnChoose")
            Assert.Equal(DialogResult.OK, oForm.DialogResult)
            Assert.Equal(strText, oForm.SelectedText)
        End Using
    End Sub

    <Fact>
    Public Sub OwnReportWithAConditionIsStoredAndTakenIntoUseOnThisMachine()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim strName As String = "omaraportti" & Now.Ticks & ".rpt"
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath, strName)
        IO.File.WriteAllBytes(strFile, {1, 2, 3, 4})
        Using oForm = Shown(New fReports(dc))
            OnDialog(Of fReport)(Sub(f)
                                     FindControl(Of TextBox)(f, "txtReportDescriptionShort").Text = "Myynti asiakkaittain"
                                     FindControl(Of ComboBox)(f, "cmbReportDestinations").SelectedIndex = 0
                                     FindControl(Of Button)(f, "btnOK").PerformClick()
                                 End Sub, Sub() AnswerFileDialog(strFile, Sub() Click(oForm, "btnNewReport")))
            Dim lstReports As ListBox = FindControl(Of ListBox)(oForm, "lstReports")
            lstReports.SelectedItem = oForm.Reports.Single(Function(r) r.ReportName = strName)
            OnDialog(Of fReportCondition)(Sub(f)
                                              FindControl(Of TextBox)(f, "txtLabelText").Text = "Asiakasnumero"
                                              FindControl(Of TextBox)(f, "txtField").Text = "CustomerNumber"
                                              FindControl(Of Button)(f, "btnOK").PerformClick()
                                          End Sub, Sub() Click(oForm, "btnNewReportCondition"))
            Assert.Equal(1, FindControl(Of DataGridView)(oForm, "grdReportConditions").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Click(oForm, "btnSave")
        End Using

        Dim dcFresh As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oSaved As DatabaseLib.Report = dcFresh.Reports.Single(Function(r) r.ReportName = strName)
        Assert.Equal("Myynti asiakkaittain", oSaved.ReportDescriptionShort)
        Assert.Equal({1, 2, 3, 4}, oSaved.ReportBinary.ToArray)
        Assert.Equal("CustomerNumber", oSaved.ReportConditions.Single.ReportConditionField)
        ' Saving takes the report into use here: the print form of its destination lists it.
        Assert.Equal({strName}, DatabaseLib.Report.GetUserInstalledReportFilesByDestination(1, dcFresh).Select(Function(r) r.ReportName).Where(Function(n) n = strName))
    End Sub

    <Fact>
    Public Sub PageFooterTextsAndLogoAreSaved()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim strLogo As String = IO.Path.Combine(IO.Path.GetTempPath, "logo" & Now.Ticks & ".bmp")
        Using oBitmap As New Drawing.Bitmap(4, 4)
            oBitmap.Save(strLogo, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        Using oForm = Shown(New fPrintingSettings(dc))
            Type(oForm, "txtPageFooter11", "Testi Oy")
            AnswerFileDialog(strLogo, Sub() Click(oForm, "btnLogo"))
            Assert.NotNull(FindControl(Of PictureBox)(oForm, "picLogo").Image)
            Click(oForm, "btnSaveAndClose")
        End Using
        Dim oSaved As PageFooter = PageFooter.GetDefaultPageFooter(DatabaseDataContext.GetDatacontext(""))
        Assert.Equal("Testi Oy", oSaved.PageFooter11)
        Assert.Equal(IO.Path.GetFileName(strLogo), oSaved.LogoFilename)
        ' The logo is copied into the program's data folder, where the reports read it.
        Assert.True(IO.File.Exists(PageFooter.GetLogoFileLocation(oSaved)))
    End Sub

    <Fact>
    Public Sub SearchScreenConditionWithItsFieldIsAddedAndSaved()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim iNumber As Integer = CInt(Now.Ticks Mod 1000000000)
        dc.SearchForms.InsertOnSubmit(New SearchForm With {.SearchFormNumber = iNumber, .SearchFormName = "Asiakashaku", .SearchFormDescriptionShort = "Asiakashaku " & iNumber, .SearchFormTable = "Customers"})
        dc.SubmitChanges()
        Using oForm = Shown(New fSearchForms(dc))
            Dim lstForms As ListBox = FindControl(Of ListBox)(oForm, "lstSearchForms")
            lstForms.SelectedItem = lstForms.Items.Cast(Of SearchForm).Single(Function(s) s.SearchFormNumber = iNumber)
            OnDialog(Of fSearchFormCondition)(Sub(f)
                                                  Type(f, "txtSearchFormConditionLabelText", "Nimi")
                                                  AnswerInputBox("CustomerName1", Sub() Click(f, "btnNewConditionField"))
                                                  Click(f, "btnSave")
                                              End Sub, Sub() Click(oForm, "btnNewCondition"))
            Click(oForm, "btnSave")
        End Using
        Dim oCondition As SearchFormCondition = DatabaseDataContext.GetDatacontext("").SearchFormConditions.Single(Function(c) c.SearchFormNumber = iNumber)
        Assert.Equal("Nimi", oCondition.SearchFormConditionLabelText)
        Assert.True(oCondition.SearchFormConditionIsVisible)
        Assert.Equal({"CustomerName1"}, oCondition.SearchFormConditionFields.Select(Function(f) f.SearchFormConditionFieldName))
    End Sub

    <Fact>
    Public Sub DueBackupIsMadeAutomaticallyAndRestoringItBringsTheDataBack()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        SettingManager.DatabaseLastBackup = Now.AddDays(-8)
        Assert.True(DatabaseController.DatabaseBackupIsNeeded(dc.Connection.Database))
        Dim strBackup As String
        ' As the main window's backup item does when a backup is due.
        Using oForm As New fBackupDatabase(dc)
            oForm.Show()
            strBackup = FindControl(Of TextBox)(oForm, "txtFileName").Text
            TestDatabase.Messages.Clear()
            Answering(DialogResult.OK, Sub() oForm.CreateBackupAutomatically())
            Assert.StartsWith("Varmuuskopio luotu onnistuneesti: ", TestDatabase.Messages.Single)
            Assert.True(oForm.IsDisposed)
        End Using
        Assert.False(DatabaseController.DatabaseBackupIsNeeded(dc.Connection.Database))
        Assert.Equal(Now.ToString("yyyy-MM-dd"), Setting.GetAllRecords(DatabaseDataContext.GetDatacontext("")).Single(Function(s) s.SettingName = "DatabaseLastBackup").GetSettingValue)

        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        dc.SubmitChanges()
        Using oForm As New fRestoreDatabase(DatabaseDataContext.GetDatacontext(""))
            ' The form opens by asking for the backup file in the server's backup folder.
            Dim strDirectory As String = DatabaseController.GetServerBackupDirectory
            AnswerFileDialog(IO.Path.Combine(strDirectory, strBackup), Sub() oForm.Show())
            Assert.Equal(strBackup, FindControl(Of TextBox)(oForm, "txtFileName").Text)
            ' Its restore button, after the user's Yes, does this and then ends the program.
            Assert.True(DatabaseController.RestoreBackup(oForm.DataContext, FindControl(Of TextBox)(oForm, "txtDirectory").Text & FindControl(Of TextBox)(oForm, "txtFileName").Text))
        End Using
        Assert.Null(Customer.GetRecordByCustomerNumber(DatabaseDataContext.GetDatacontext(""), oCustomer.CustomerNumber))
    End Sub

End Class
