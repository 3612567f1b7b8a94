' Maintains member records in a form that steps through customer numbers with the inherited key
' list and binds the selected customer to its controls. On load it opens the data context and
' fills the combo boxes. It then either loads the key list with all member numbers or, if
' selection mode was set beforehand, creates a new record at once and prefills it from a template
' customer. The button overrides wrap the base form's handlers and keep the key list, the bound
' customer and the data context in step. SetFormModeToCreateNewRecordForSelection must run before
' the form loads, because only the load handler checks the mode.
Imports Perhonen
Imports Base
Imports BaseLinqLib
Imports CollectionIOLib
Imports CollectionWindowsLib
Imports CommonLib.Conversions
Imports ControlLib
Imports DatabaseLib

Namespace Global.Selvevo
Partial Public Class fMember
    Inherits Base.fBaseMainForm


    ''' <summary>
    ''' Read on load to choose between browsing and creating a record for selection; while True,
    ''' save and undo also set DialogResult so the caller learns the outcome.
    ''' </summary>
    Private m_bCreatingNewRecordForSelection As Boolean = False
    Public Property CreatingNewRecordForSelection() As Boolean
        Get
            Return m_bCreatingNewRecordForSelection
        End Get
        Set(ByVal value As Boolean)
            m_bCreatingNewRecordForSelection = value
        End Set
    End Property

    ''' <summary>
    ''' Source of the values copied into the new record by CreateFromTemplateValues; when Nothing,
    ''' the new record is left as btnNew_Click created it.
    ''' </summary>
    Private m_oTemplateCustomer As Customer
    Public Property TemplateCustomer() As Customer
        Get
            Return m_oTemplateCustomer
        End Get
        Set(ByVal value As Customer)
            m_oTemplateCustomer = value
        End Set
    End Property

    Public Sub New()

        '' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub EnableControls(oControl As Control, bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)
        ' The print menu is the inverse of the edit state: it is usable only while the data
        ' controls are disabled.
        mnuMainPrint.Enabled = (Not bEnabled)
    End Sub


    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged
        Dim oCustmer As DatabaseLib.Customer

        ' The key list's current value is converted to an integer, falling back to 0 when it
        ' cannot be converted, and the customer with that number is bound.
        oCustmer = Customer.GetRecordByCustomerNumber(CType(DataContext, DatabaseDataContext), ConvInt(Keylist.CurrentValue, 0))

        BindData(oCustmer)
    End Sub

    Public Overrides Sub BindData(Optional oDatabaseObject As Object = Nothing)
        ' The whole control collection of the form is bound against the shared data context; with
        ' no argument Nothing is passed on.
        DatabindControls(Me.Controls, DataContext, oDatabaseObject)
    End Sub

    Private Sub mnuClose_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    Private Sub fCustomer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' connects to database
        DataContext = DatabaseDataContext.GetDatacontext("")

        'Comboboxes
        Call ComboBoxController.SetPaymentTermComboBox(comPaymentTerm, DataContext)
        Call ComboBoxController.SetMemberTypeComboBox(comMemberTypeNumber, DataContext)
        Call ComboBoxController.SetMemberAgeGroupComboBox(comMemberAgeGroupNumber, DataContext)


        'Create Keylist
        If Not CreatingNewRecordForSelection Then
            ' A temporary key list is built from all member numbers, and its keys, query and index
            ' are copied into the inherited list instead of replacing that list.
            Dim oKeyList As cKeyList(Of Integer) = New cKeyList(Of Integer)(Customer.GetAllMemberNumbers(DataContext))


            Keylist.PrimaryKeys = oKeyList.PrimaryKeys
            Keylist.Query = From i As Object In oKeyList.Query Select i
            Keylist.CurrentIndex = oKeyList.CurrentIndex
        Else
            'Creating new record, no record to show
            CreateFromTemplateValues()
        End If

    End Sub

    Public Overrides Sub btnDelete_Click(sender As Object, e As System.EventArgs)
        Dim nCustomerNumber As Integer


        If DeleteConfirmation() Then

            ' Deletion happens only when a Customer is bound; its number is saved first so the key
            ' list entry can be removed after the bound object is cleared.
            If Not IsNothing(DataboundObject) AndAlso TypeOf (DataboundObject) Is Customer Then

                Dim oCustomer As Customer = DataboundObject

                nCustomerNumber = oCustomer.CustomerNumber

                cBaseLinq.Delete(DataContext, oCustomer)

                DataboundObject = Nothing

                Keylist.RemoveValue(nCustomerNumber)

            End If

            ' The base handler still runs after a confirmed delete when no customer was bound.
            MyBase.btnDelete_Click(sender, e)

        End If


    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)

        ' The base save runs first; the customer's own saving operations are then applied and
        ' submitted in one SubmitChanges.
        MyBase.btnSave_Click(sender, e)

        If TypeOf (DataboundObject) Is Customer Then

            Dim oCustomer As Customer = DataboundObject
            oCustomer.DoSavingOperations(DataContext)
            DataContext.SubmitChanges()

        End If


        If CreatingNewRecordForSelection Then
            'Give ok to panel to take the new customer in use
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Protected Overrides Sub btnNew_Click(sender As Object, e As EventArgs)
        Dim oCustomer As Customer

        ' The new member exists before the base handler runs; its number is then inserted into the
        ' key list and scrolled to, so the list points at the record that gets bound.
        oCustomer = Customer.CreateNewMember(DataContext)

        MyBase.btnNew_Click(sender, e)

        Keylist.InsertValue(oCustomer.CustomerNumber, -1)

        Keylist.ScrollToValue(oCustomer.CustomerNumber)

        BindData(oCustomer)

        If Me.txtCustomerName1.CanFocus Then txtCustomerName1.Focus()

    End Sub

    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)
        Dim oCustomer As Customer

        ' Without confirmation or a bound customer nothing happens, not even the base handler.
        If NewCopyConfirmation() AndAlso TypeOf (DataboundObject) Is Customer Then

            Dim oOrginalCustomer As Customer = DataboundObject

            oCustomer = oOrginalCustomer.Duplicate(DataContext)

            MyBase.btnNewCopy_Click(sender, e)

            Keylist.InsertValue(oCustomer.CustomerNumber, -1)

            Keylist.ScrollToValue(oCustomer.CustomerNumber)

            BindData(oCustomer)

        End If
    End Sub

    Protected Overrides Sub btnEdit_Click(sender As System.Object, e As System.EventArgs)
        If TypeOf (DataboundObject) Is Customer Then

            ' StartEditing(False) returning False leads to the conflict dialog, which shows who
            ' holds the record and since when; after OK StartEditing(True) takes the edit mark
            ' over and the edit goes ahead.
            If DirectCast(DataboundObject, Customer).StartEditing(False) Then

                ' Once the edit mark is taken, the data context is recreated and the record
                ' reloaded, so editing starts from the values currently stored.
                RefreshDataboundObject()

                MyBase.btnEdit_Click(sender, e)

            Else
                Dim oNewCustomer As Customer
                ' The record is fetched again to read the current holder and time of the edit
                ' mark; if it comes back Nothing, no dialog is shown and editing does not start.
                oNewCustomer = DirectCast(DataboundObject, Customer).GetFreshObject

                If Not IsNothing(oNewCustomer) Then

                    ' A missing edit time is shown as the default DateTime value.
                    Dim frmEditConflict As fEditConflict = New fEditConflict(oNewCustomer.EditUser, oNewCustomer.EditDateTime.GetValueOrDefault())

                    Dim res As Windows.Forms.DialogResult = frmEditConflict.ShowDialog
                    frmEditConflict.Dispose()
                    If res = Windows.Forms.DialogResult.OK Then
                        DirectCast(DataboundObject, Customer).StartEditing(True)

                        RefreshDataboundObject()

                        MyBase.btnEdit_Click(sender, e)

                    End If

                End If

            End If


        End If
    End Sub

    Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)

        ' A pending Customer insert means new or copied numbers were added with InsertValue(…,
        ' -1), and the last key list entry is removed before the base undo discards the insert.
        If cBaseLinq.ChangeSetContainsInsert(Of Customer)(DataContext) Then
            Keylist.RemoveIndex(Keylist.GetLastIndex)
        End If


        MyBase.btnUndo_Click(sender, e)

        If TypeOf (DataboundObject) Is Customer Then

            Dim oOrginalCustomer As Customer = DataboundObject
            ' The edit mark is released and submitted immediately, so others can edit the record
            ' after the undo.
            oOrginalCustomer.EndEditing()
            DataContext.SubmitChanges()

        End If

        If CreatingNewRecordForSelection Then
            'Give Cancel to panel
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Sub RefreshDataboundObject()
        Dim oCustomer As Customer

        ' The form's data context is replaced, and the bound customer is looked up again by number
        ' so it belongs to the new context.
        DataContext = DirectCast(DataContext, DatabaseDataContext).RecreateDatacontext(True)
        If Not IsNothing(DataboundObject) Then

            oCustomer = Customer.GetRecordByCustomerNumber(CType(DataContext, DatabaseDataContext), CType(DataboundObject, Customer).CustomerNumber)
            BindData(oCustomer)

        End If
    End Sub
    Public Overrides Sub btnList_Click(sender As Object, e As EventArgs)

        ' The list form is created once and reused until disposed; it shares this form's key list
        ' and data context.
        If ListForm Is Nothing OrElse ListForm.IsDisposed Then

            ListForm = New fListMember(Keylist, DataContext)
        End If
        MyBase.btnList_Click(sender, e)

    End Sub



    Private Sub mnuPrintListOfMembers_Click(sender As Object, e As EventArgs) Handles mnuPrintListOfMembers.Click
        Dim frmPrintMemberList As fPrintMemberList

        frmPrintMemberList = New fPrintMemberList(DataContext)

        frmPrintMemberList.ShowDialog()

    End Sub

    Private Sub mnuPrintLabels_Click(sender As Object, e As EventArgs) Handles mnuPrintLabels.Click
        Dim cMemeberLabels As String = ""


        Dim frmPrintLabels As fPrintMemberLabels = New fPrintMemberLabels(cMemeberLabels, DataContext)

        frmPrintLabels.ShowDialog()


    End Sub


    Protected Overrides Sub btnSearch_Click(sender As System.Object, e As System.EventArgs)
        Dim fSearch As fSearchCustomer


        ' The search is limited to members and works on the shared key list before the base
        ' handler runs.
        fSearch = New fSearchCustomer(DataContext, Keylist, Customer.eCustomerType.Member)

        fSearch.ShowDialog()
        fSearch.Dispose()

        MyBase.btnSearch_Click(sender, e)

    End Sub

    Public Sub SetFormModeToCreateNewRecordForSelection(ByVal oTemplatePerson As Customer)

        Me.CreatingNewRecordForSelection = True

        Me.TemplateCustomer = oTemplatePerson

    End Sub

    ''' <summary>
    ''' btnNew_Click is called directly to create and bind a new member, and the template's names,
    ''' addresses and payment term are then copied onto the bound object.
    ''' </summary>
    Public Sub CreateFromTemplateValues()
        Dim oCustomer As DatabaseLib.Customer

        btnNew_Click(Nothing, Nothing)

        If Not IsNothing(TemplateCustomer) Then

            oCustomer = DirectCast(DataboundObject, DatabaseLib.Customer)

            With TemplateCustomer
                oCustomer.CustomerName1 = .CustomerName1
                oCustomer.CustomerName2 = .CustomerName2
                oCustomer.CustomerAddress1 = .CustomerAddress1
                oCustomer.CustomerAddress2 = .CustomerAddress2
                ' Any exception from assigning the payment term is caught, so the fields already
                ' copied stay in place.
                Try
                    oCustomer.PaymentTermNumber = .PaymentTermNumber
                Catch ex As Exception

                End Try

            End With

        End If


    End Sub

End Class
End Namespace
