' Shows and edits customer records one at a time. A key list of customer numbers chooses the
' record: KeyListIndexChanged loads it, and BindData binds the fields and rebuilds the properties
' checklist. The New, Edit, Save, Undo and Delete overrides wrap the base form's handlers and keep
' the key list and the shared DataContext in step with each change. Editing starts through
' StartEditing, which shows a conflict dialog when another user holds the record, and Undo ends it
' with EndEditing. In selection mode the form builds one record from a template at load and
' reports OK on save or Cancel on undo through DialogResult.
Imports CommonLib
Imports ControlLib
Imports DatabaseLib
Imports BaseLinqLib
Imports Base


Public Class fCustomer
    Inherits fBaseMainForm
    ''' <summary>
    ''' Set by txtCustomerNumber_TextChanged only in AddNew mode. btnSave_Click reads it to replace
    ''' the key-list entry made at New time with the number the user typed. Both save and undo reset
    ''' it.
    ''' </summary>
    Private _bChangedCustomerNumberForNewRecord As Boolean = False

    ''' <summary>
    ''' When True, Load skips filling the key list and creates a record from TemplateCustomer
    ''' instead, and save or undo close the form as a dialog.
    ''' SetFormModeToCreateNewRecordForSelection sets it, and it must run before the form loads.
    ''' </summary>
    Public Property CreatingNewRecordForSelection As Boolean = False

    Public Property TemplateCustomer As Customer

    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged
        Dim oCustomer As Customer

        ' Key-list values are customer numbers. The lookup result may be Nothing, and BindData
        ' handles that as an empty form.
        oCustomer = Customer.GetRecordByCustomerNumber(CType(DataContext, DatabaseDataContext), ConvInt(Keylist.CurrentValue))
        BindData(oCustomer)
    End Sub

    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        Dim oCustomer As Customer

        ' DatabindControls sets DataboundObject, and the branches below read that property rather
        ' than the parameter.
        Me.DatabindControls(Me.Controls, DataContext, oDatabaseObject)
        If DataboundObject IsNot Nothing Then
            oCustomer = DirectCast(DataboundObject, Customer)
            'PVM(dtCustomerSince): Älä näytä oletuspäivämäärää
            'jos päivämäärää ei ole vielä valittu
            If oCustomer.CustomerSince.HasValue Then
                dtCustomerSince.Format = DateTimePickerFormat.Short
            ElseIf FormMode = enmFormMode.Browse Then
                ' A custom format of a single space draws the picker blank, so a null date shows
                ' as empty while browsing. In the edit modes the Short format shows a date the
                ' user can pick.
                dtCustomerSince.CustomFormat = " "
                dtCustomerSince.Format = DateTimePickerFormat.Custom
            Else
                dtCustomerSince.Format = DateTimePickerFormat.Short
            End If
            ' Both branches rebuild the checklist, so an unbound form also ends up with an empty
            ' list instead of the previous customer's properties.
            BindPropertiesCheckList()

            If oCustomer.CustomerInformationChecked.HasValue Then
                dtCustomerInformationChecked.Format = DateTimePickerFormat.Short
            ElseIf FormMode = enmFormMode.Browse Then
                dtCustomerInformationChecked.CustomFormat = " "
                dtCustomerInformationChecked.Format = DateTimePickerFormat.Custom
            Else
                dtCustomerInformationChecked.Format = DateTimePickerFormat.Short
            End If
            ' The picker's check state follows whether the date is stored.
            dtCustomerInformationChecked.Checked = oCustomer.CustomerInformationChecked.HasValue
        Else
            BindPropertiesCheckList()
        End If
    End Sub

    Private Sub mnuClose_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub fCustomer_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The context must exist before the combo boxes are filled and before RefreshKeyList
        ' queries customer numbers.
        Me.DataContext = DatabaseDataContext.GetDatacontext
        ComboBoxController.SetPaymentTermComboBox(Me.comPaymentTerm, Me.DataContext)
        ComboBoxController.SetCustomerGroupComboBox(Me.comCustomerGroup, Me.DataContext, True)

        ' The XML import menu item is made visible only in the offline program mode.
        Select Case Main.GlobalProgramMode
            Case Main.eProgramMode.PerhonenOffline
                Me.mnuImportFromXML.Visible = True
        End Select

        ' Selection mode fills no key list; CreateFromTemplateValues goes through btnNew_Click,
        ' which inserts the new number itself.
        If Not Me.CreatingNewRecordForSelection Then
            RefreshKeyList()
        Else
            Me.CreateFromTemplateValues()
        End If
    End Sub

    Private Sub RefreshKeyList()
        ' Reads every customer number from the current context. Its keys, query and index replace
        ' the form's key list, so the list follows database order, for example after a number
        ' change or an import.
        Dim cList As cKeyList(Of Integer) = New cKeyList(Of Integer)(Customer.GetAllCustomerNumbers(Me.DataContext))

        Me.Keylist.PrimaryKeys = cList.PrimaryKeys
        Me.Keylist.Query = From t As Object In cList.Query Select t
        Me.Keylist.CurrentIndex = cList.CurrentIndex

    End Sub

    Public Overrides Sub btnDelete_Click(sender As Object, e As EventArgs)
        Dim lPrimaryKey As Integer
        Dim oCustomer As Customer

        If Me.DeleteConfirmation Then
            If (Me.DataboundObject IsNot Nothing) AndAlso (TypeOf Me.DataboundObject Is Customer) Then
                oCustomer = CType(DataboundObject, Customer)
                ' The key is read before the delete so the matching key-list entry can still be
                ' removed after the object is gone.
                lPrimaryKey = oCustomer.CustomerNumber
                cBaseLinq.Delete(DataContext, oCustomer)
                DataboundObject = Nothing
                Me.Keylist.RemoveValue(lPrimaryKey)
            End If
            ' The base handler runs only after the user confirms, and it runs even when no
            ' customer was bound.
            MyBase.btnDelete_Click(sender, e)
        End If
    End Sub

    Protected Overrides Sub btnSave_Click(sender As System.Object, e As System.EventArgs)
        Dim oCustomer As Customer

        ' The base save runs first. The customer's own saving operations and the checklist's
        ' property rows then follow, and a single SubmitChanges writes them all together.
        MyBase.btnSave_Click(sender, e)
        If TypeOf DataboundObject Is Customer Then
            oCustomer = CType(DataboundObject, Customer)
            oCustomer.DoSavingOperations(DataContext)
            Me.SaveProperties()
            DataContext.SubmitChanges()
            ' New records enter the key list under the number CreateNewCustomer generated. If the
            ' user typed another number, that entry is stale: for example, 1051 at the current
            ' index is removed, and 2000 is inserted and scrolled to.
            If _bChangedCustomerNumberForNewRecord Then

                Keylist.RemoveIndex(Keylist.CurrentIndex)

                Keylist.InsertValue(oCustomer.CustomerNumber)
                Keylist.ScrollToValue(oCustomer.CustomerNumber)
            End If
            _bChangedCustomerNumberForNewRecord = False
        End If
        If Me.CreatingNewRecordForSelection Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Protected Overrides Sub btnNew_Click(sender As System.Object, e As System.EventArgs)
        Dim oCustomer As Customer

        ' The record is created before the base handler switches modes. BindData runs after it, so
        ' the date pickers see the AddNew mode and use the Short format.
        oCustomer = Customer.CreateNewCustomer(DataContext)

        MyBase.btnNew_Click(sender, e)

        ' Undo depends on this insert: it removes the last key-list index when the change set
        ' holds a new Customer.
        Me.Keylist.InsertValue(oCustomer.CustomerNumber)

        Me.Keylist.ScrollToValue(oCustomer.CustomerNumber)
        Me.BindData(oCustomer)

        'Asetetaan kursori asiakasnimen eteen.
        If Me.txtCustomerName1.CanFocus Then Me.txtCustomerName1.Focus()

    End Sub

    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)
        Dim oCustomer As Customer
        Dim oNewCustomer As Customer

        If Me.NewCopyConfirmation Then
            If TypeOf Me.DataboundObject Is Customer Then
                oCustomer = CType(Me.DataboundObject, Customer)
                ' Duplicate creates the copy in the same context, and the key list is then handled
                ' the same way as in btnNew_Click.
                oNewCustomer = oCustomer.Duplicate(Me.DataContext)
                MyBase.btnNewCopy_Click(sender, e)

                Me.Keylist.InsertValue(oNewCustomer.CustomerNumber)

                Me.Keylist.ScrollToValue(oNewCustomer.CustomerNumber)
                Me.BindData(oNewCustomer)
            End If
        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblCompanyVatRegistrationNumber.LinkClicked
        ' Opens a fixed web address with the system's default program.
        OpenWithDefaultProgram("http://www.ytj.fi/yrityshaku.aspx?path=1547;1631;1678&kielikoodi=1")

    End Sub


    Protected Overrides Sub btnEdit_Click(sender As System.Object, e As System.EventArgs)
        Dim oCustomer As Customer
        Dim oFreshCustomer As Customer
        Dim frmConflict As fEditConflict

        If TypeOf DataboundObject Is Customer Then
            oCustomer = CType(DataboundObject, Customer)
            ' StartEditing returns False when the record is already being edited. On success, the
            ' context is recreated and the record reloaded so editing starts from current database
            ' values.
            If oCustomer.StartEditing Then
                Me.RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)
            Else
                ' A fresh copy from the database supplies the editing user and time for the
                ' conflict dialog. If it is Nothing, or the user declines, the form stays in
                ' Browse mode. On OK, StartEditing(True) takes over the edit.
                oFreshCustomer = oCustomer.GetFreshObject
                If oFreshCustomer IsNot Nothing Then
                    frmConflict = New fEditConflict(oFreshCustomer.EditUser, oFreshCustomer.EditDateTime)
                    If frmConflict.ShowDialog = Windows.Forms.DialogResult.OK Then
                        oCustomer.StartEditing(True)
                        Me.RefreshDataboundObject()
                        MyBase.btnEdit_Click(sender, e)
                    End If
                    frmConflict.Dispose()
                End If
            End If
            ' FormMode changes only if the base handler ran, so the pickers switch to a visible
            ' format only when editing really began.
            If FormMode <> enmFormMode.Browse Then
                'PVM(dtCustomerSince): Älä näytä oletuspäivämäärää
                'jos päivämäärää ei ole vielä valittu
                dtCustomerSince.Format = DateTimePickerFormat.Short
                'PVM(dtCustomerInformationChecked): Älä näytä oletuspäivämäärää
                'jos päivämäärää ei ole vielä valittu
                dtCustomerInformationChecked.Format = DateTimePickerFormat.Short
            End If
        End If
    End Sub

    ''' <summary>
    ''' bEnabled True means the edit controls are on. The print and function menus are then off, and
    ''' the property checklist can be changed only during editing.
    ''' </summary>
    Protected Overrides Sub EnableControls(oControl As Control, bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)
        Me.mnuFunctions.Enabled = Not bEnabled
        Me.mnuMainPrint.Enabled = Not bEnabled
        Me.mnuPrintListOfCustomers.Enabled = Not bEnabled
        Me.chklstCustomerProperties.Enabled = bEnabled
    End Sub

    Protected Overrides Sub btnUndo_Click(sender As System.Object, e As System.EventArgs)

        ' A pending Customer insert means the undo is cancelling a new record. Its key-list entry
        ' goes before the base undo discards the change set.
        If cBaseLinq.ChangeSetContainsInsert(Of Customer)(Me.DataContext) Then
            'Index as last because a new index is inserted always to the last position
            Me.Keylist.RemoveIndex(Me.Keylist.GetLastIndex)
        End If
        MyBase.btnUndo_Click(sender, e)
        If TypeOf DataboundObject Is Customer Then
            ' Releases the edit mark set by StartEditing. It is submitted at once because no save
            ' follows an undo.
            CType(DataboundObject, Customer).EndEditing()
            DataContext.SubmitChanges()
        End If

        _bChangedCustomerNumberForNewRecord = False
        If Me.CreatingNewRecordForSelection Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Public Sub RefreshDataboundObject()
        Dim oCustomer As Customer

        ' Objects from the old context don't belong to the new one. The bound customer is
        ' therefore fetched again by number and rebound; if that number no longer exists, BindData
        ' gets Nothing.
        Me.DataContext = DirectCast(Me.DataContext, DatabaseDataContext).RecreateDatacontext(True)
        If Me.DataboundObject IsNot Nothing Then
            oCustomer = Customer.GetRecordByCustomerNumber(CType(Me.DataContext, DatabaseDataContext), DirectCast(Me.DataboundObject, Customer).CustomerNumber)
            Me.BindData(oCustomer)
        End If
    End Sub


    Private Sub mnuPrintListOfCustomers_Click(sender As Object, e As System.EventArgs) Handles mnuPrintListOfCustomers.Click
        Dim frmPrintCustomerList As fPrintCustomerList

        frmPrintCustomerList = New fPrintCustomerList(Me.DataContext)
        frmPrintCustomerList.ShowDialog()
    End Sub


    Private Sub mnuChangeCustomerNumber_Click(sender As System.Object, e As System.EventArgs) Handles mnuChangeCustomerNumber.Click
        Dim sNewNumber As String
        Dim lNewNumber As Integer = -1
        Dim oExistingCustomer As Customer
        Dim oCustomer As Customer
        Dim bChangedCustomerNumber As Boolean = False

        If (Me.DataboundObject IsNot Nothing) AndAlso (TypeOf Me.DataboundObject Is Customer) Then
            oCustomer = DirectCast(Me.DataboundObject, Customer)
            ' The prompt is prefilled with the current number. An empty result, for example when
            ' the user cancels, leaves everything unchanged.
            sNewNumber = InputBox("Syötä uusi asiakasnumero asiakkaalle " & oCustomer.CustomerNumber & " (" & oCustomer.CustomerName1 & " " & oCustomer.CustomerName2 & ")", "Asiakasnumeron vaihtaminen", ConvStr(oCustomer.CustomerNumber))
            lNewNumber = ConvInt(sNewNumber)
            If (sNewNumber <> "") And (lNewNumber <> oCustomer.CustomerNumber) Then
                ' Only positive numbers go further, so 0 or a negative entry gets the
                ' invalid-number message. Example: moving 120 to 350 calls
                ' ChangeCustomerNumber(120, 350) only when no customer 350 exists.
                If lNewNumber > 0 Then
                    oExistingCustomer = Customer.GetRecordByCustomerNumber(CType(Me.DataContext, DatabaseDataContext), lNewNumber)
                    If oExistingCustomer Is Nothing Then
                        CType(Me.DataContext, DatabaseDataContext).ChangeCustomerNumber(oCustomer.CustomerNumber, lNewNumber)
                        bChangedCustomerNumber = True
                    Else
                        MsgBox("Asiakasnumero " & sNewNumber & " on jo käytössä")
                    End If
                Else
                    MsgBox("Epäkelpo asiakasnumero: " & sNewNumber)
                End If
            End If
        End If
        If bChangedCustomerNumber Then
            'Lataa key lista uudelleen, jotta se olisi oikeassa järjestyksessä
            RefreshKeyList()
            Keylist.ScrollToValue(lNewNumber)
            ' Notifies through the base form that the record changed, after the key list already
            ' shows the new number.
            Me.OnChildFormUpdated()
        End If
    End Sub

    Private Sub txtCustomerNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomerNumber.TextChanged
        ' Only new records set the flag. Editing the number of an existing customer goes through
        ' mnuChangeCustomerNumber_Click instead.
        If Me.FormMode = enmFormMode.AddNew Then
            ' Asettaa lipun, että asiakasnumero on muuttunut silloin kun 
            ' luodaan uutta asiakasta
            _bChangedCustomerNumberForNewRecord = True
        End If

    End Sub

    Private Sub btnEInvoiceInformation_Click(sender As System.Object, e As System.EventArgs) Handles btnEInvoiceInformation.Click
        Dim oCustomer As Customer
        Dim frmSettings As fCustomerEInvoiceSettings

        If Me.DataboundObject IsNot Nothing Then
            oCustomer = CType(Me.DataboundObject, Customer)
            ' The settings form gets the bound customer and this form's context.
            frmSettings = New fCustomerEInvoiceSettings(oCustomer, DataContext)
            frmSettings.ShowDialog()
        End If

    End Sub

    Public Overrides Sub btnList_Click(sender As Object, e As System.EventArgs)
        ' An open list form is reused, and a new one is built only when none exists or the old one
        ' was disposed. It shares this form's key list.
        If (Me.ListForm Is Nothing) OrElse Me.ListForm.IsDisposed Then
            Me.ListForm = New fListCustomer(Me.Keylist, DataContext)
        End If
        MyBase.btnList_Click(sender, e)
    End Sub

    Protected Overrides Sub btnSearch_Click(sender As System.Object, e As System.EventArgs)
        Dim frmSearch As fSearchCustomer

        ' The search form gets the key list, so a chosen result can move this form to that
        ' customer. The search is limited to the customer type given.
        frmSearch = New fSearchCustomer(DirectCast(Me.DataContext, DatabaseDataContext), Me.Keylist, Customer.eCustomerType.eAsiakas)
        frmSearch.ShowDialog()
        MyBase.btnSearch_Click(sender, e)
    End Sub

    Public Sub SetFormModeToCreateNewRecordForSelection(ByVal oTemplatePerson As Customer)
        Me.CreatingNewRecordForSelection = True
        Me.TemplateCustomer = oTemplatePerson
    End Sub


    Public Sub CreateFromTemplateValues()
        Dim oNewCustomer As Customer

        ' btnNew_Click creates, binds and focuses the new record, and the template's names and
        ' addresses are then copied onto it. If assigning the payment term throws, the new record
        ' keeps its own term and the form still opens.
        Me.btnNew_Click(Nothing, Nothing)
        If Me.TemplateCustomer IsNot Nothing Then
            oNewCustomer = Me.TemplateCustomer
            With DirectCast(Me.DataboundObject, Customer)
                .CustomerName1 = oNewCustomer.CustomerName1
                .CustomerName2 = oNewCustomer.CustomerName2
                .CustomerAddress1 = oNewCustomer.CustomerAddress1
                .CustomerAddress2 = oNewCustomer.CustomerAddress2
                Try
                    .PaymentTermNumber = oNewCustomer.PaymentTermNumber
                Catch ex As Exception

                End Try
            End With
        End If
    End Sub

    Private Sub LisääTehtäväToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LisääTehtäväToolStripMenuItem.Click
        ' The bound record is passed as is to the task controller.
        TaskController.AddNewTaskToCustomer(DirectCast(Me.DataboundObject, Customer))
    End Sub

    Private Sub TehtävätToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TehtävätToolStripMenuItem.Click
        Dim frmPrintCustomerTasks As New fPrintCustomerTasks
        frmPrintCustomerTasks.Show()
    End Sub

    Private Sub mnuDisplayCustomerLinks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisplayCustomerLinks.Click
        If DataboundObject IsNot Nothing Then
            ' Runs only with a bound record. The link form gets the customer and this form's
            ' context.
            Dim lCustomerLink As New Perhonen.fCustomerLink(DirectCast(Me.DataboundObject, Customer), DirectCast(Me.DataContext, DatabaseDataContext))
            lCustomerLink.Show()
        End If
    End Sub

    Private Sub mnuDisplayCustomerPictures_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisplayCustomerPictures.Click
        ' The pictures form gets the bound customer and the current context through
        ' CustomerController.
        CustomerController.ShowCustomerPicturesForm(DirectCast(Me.DataboundObject, Customer), DirectCast(Me.DataContext, DatabaseDataContext))
    End Sub

    Private Sub mnuDisplayCustomerTasks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDisplayCustomerTasks.Click
        CustomerController.ShowCustomerTasksForm(DirectCast(Me.DataboundObject, Customer))
    End Sub

    Private Sub mnuDisplayCustomerCalendar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDisplayCustomerCalendar.Click
        If DataboundObject IsNot Nothing Then
            Dim lCustomerCalendar As fCustomerCalendar
            Dim lCustomer As Customer = DirectCast(Me.DataboundObject, Customer)

            lCustomerCalendar = New fCustomerCalendar(lCustomer)
            ' The calendar form receives only the customer and is shown modeless.
            lCustomerCalendar.Show()
        End If
    End Sub

    Private Sub mnuImportFromLemonsoft_Click(sender As Object, e As System.EventArgs) Handles mnuImportFrom.Click, mnuImportFromXML.Click
        Dim frmImportCustomers As fImportCustomers

        frmImportCustomers = New fImportCustomers
        ' Only a confirmed import replaces the context and reloads the key list, so the imported
        ' customers become visible.
        If frmImportCustomers.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.DataContext = DatabaseDataContext.GetDatacontext
            Me.RefreshKeyList()
        End If
        frmImportCustomers.Dispose()
    End Sub

    Private Sub AsiakasimporttestiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuImportFromCSV.Click
        Dim oCustomerImporter As GeneralImporter(Of Customer)
        Dim frmImportGeneric As fImportGeneric

        ' The importer works on its own new context, apart from the one the form and dialog use.
        oCustomerImporter = New GeneralImporter(Of Customer)(DatabaseDataContext.GetDatacontext)
        frmImportGeneric = New fImportGeneric(DirectCast(Me.DataContext, DatabaseDataContext), oCustomerImporter)
        frmImportGeneric.ShowDialog()
        frmImportGeneric.Dispose()
        ' As after the Lemonsoft import: a new context shows the customers as the import left them.
        Me.DataContext = DatabaseDataContext.GetDatacontext
        Me.RefreshKeyList()

    End Sub

    Private Sub lblWww_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWww.LinkClicked
        Dim oUri As System.Uri = Nothing

        If txtWww.Text <> "" Then
            If TryGetWebUri(txtWww.Text.Trim, oUri) Then
                OpenWithDefaultProgram(oUri.AbsoluteUri)
            End If
        End If
    End Sub

    Private Shared Function TryGetWebUri(ByVal sAddress As String, ByRef oUri As System.Uri) As Boolean
        If Not System.Uri.TryCreate(sAddress, System.UriKind.Absolute, oUri) OrElse
           (oUri.Scheme <> System.Uri.UriSchemeHttp AndAlso oUri.Scheme <> System.Uri.UriSchemeHttps) Then
            If Not System.Uri.TryCreate("http://" & sAddress, System.UriKind.Absolute, oUri) Then Return False
        End If
        Return oUri.Scheme = System.Uri.UriSchemeHttp OrElse oUri.Scheme = System.Uri.UriSchemeHttps
    End Function

    Private Sub BindPropertiesCheckList()
        Dim lPropertiesList As List(Of v_CustomerProperty)

        ' Each item is a v_CustomerProperty row, checked according to PropertyIsSelected.
        ' SaveProperties pairs items with check states by position, so this item order is what it
        ' walks.
        Me.chklstCustomerProperties.Items.Clear()
        Me.chklstCustomerProperties.DisplayMember = "PropertyDescription"
        Me.chklstCustomerProperties.ValueMember = "PropertyNumber"

        If Me.DataboundObject IsNot Nothing Then
            lPropertiesList = v_CustomerProperty.GetAllRecordsByCUSTOMERID(CType(Me.DataContext, DatabaseDataContext), DirectCast(Me.DataboundObject, Customer).CustomerNumber).ToList
            For Each t As v_CustomerProperty In lPropertiesList
                Me.chklstCustomerProperties.Items.Add(t, t.PropertyIsSelected)
            Next
        End If
        ' One click toggles an item's check instead of first selecting it.
        Me.chklstCustomerProperties.CheckOnClick = True
    End Sub

    ''' <summary>
    ''' Walks the checklist items with a running index to read each check state. Rows with a
    ''' CustomerPropertyID update the matching stored CUSTOMERPROPERTY only when its state differs.
    ''' Rows without one get a new property only when checked. Nothing is submitted here;
    ''' btnSave_Click's SubmitChanges writes the changes.
    ''' </summary>
    Private Sub SaveProperties()
        Dim lPropertiesList As List(Of CUSTOMERPROPERTY)
        Dim bPropertyIsChecked As Boolean
        Dim i As Integer
        Dim oEditedProperty As CUSTOMERPROPERTY
        Dim bSomethinChanged As Boolean = False
        Dim oNewCustomerProperty As CUSTOMERPROPERTY

        If Me.DataboundObject IsNot Nothing Then
            lPropertiesList = DirectCast(Me.DataboundObject, Customer).CustomerProperties.ToList
            bSomethinChanged = False
            i = 0
            For Each oProperty As v_CustomerProperty In Me.chklstCustomerProperties.Items
                bPropertyIsChecked = Me.chklstCustomerProperties.GetItemChecked(i)
                If oProperty.CustomerPropertyID.HasValue Then
                    ' Matches on the ID against the customer's loaded properties. For example,
                    ' item 2 with ID 17 and now unchecked sets property 17's PropertyIsSelected to
                    ' False.
                    oEditedProperty = (From t As CUSTOMERPROPERTY In lPropertiesList Where t.CustomerPropertyID = oProperty.CustomerPropertyID).FirstOrDefault
                    If oEditedProperty IsNot Nothing Then
                        If oEditedProperty.PropertyIsSelected <> bPropertyIsChecked Then
                            oEditedProperty.PropertyIsSelected = bPropertyIsChecked
                            bSomethinChanged = True
                        End If
                    End If
                Else
                    'New customer property. Add it only if it's checked
                    If bPropertyIsChecked Then
                        oNewCustomerProperty = New CUSTOMERPROPERTY
                        oNewCustomerProperty.PropertyIsSelected = True
                        oNewCustomerProperty.PropertyNumber = oProperty.PropertyNumber.Value
                        ' Adding to the customer's collection links the new property to this
                        ' customer for the next SubmitChanges.
                        DirectCast(Me.DataboundObject, Customer).CustomerProperties.Add(oNewCustomerProperty)
                        bSomethinChanged = True
                    End If
                End If
                i += 1
            Next
        End If
    End Sub

End Class
