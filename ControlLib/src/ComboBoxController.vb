' Shared helpers that fill WinForms combo boxes with lookup data. Most follow one pattern: set
' ValueMember and DisplayMember to entity property names, load every record through DatabaseLib,
' and replace each description with its TranslationLib translation when that is not empty. The
' result is then bound as DataSource, and the records often come from a data context recreated
' from the one passed in. A few helpers instead add fixed strings or report entries to Items, and
' some select the first entry afterwards. Translations are written onto the loaded entity objects
' themselves.
Imports DatabaseLib
Imports System.Data.Linq.SqlClient

Public Class ComboBoxController
    ''' <summary>
    ''' Entries are appended to whatever the combo already holds, so calling this twice lists both
    ''' reports twice.
    ''' </summary>
    Public Shared Sub SetPrintEInvoiceComboBox(ByRef comReport As System.Windows.Forms.ComboBox)
        AddReport(comReport, "Lasku", New Report.invoice)
        AddReport(comReport, "Lasku englanniksi", New Report.invoice_eng)
    End Sub
    Private Shared Sub AddReport(ByRef comReport As ComboBox, ByVal strReportDescription As String, ByVal oReport As Object)
        ' The item text is the description followed by the report's ResourceName in parentheses,
        ' and the cast throws InvalidCastException for anything that is not a ReportClass. Setting
        ' SelectedIndex after every add keeps the first entry selected.
        comReport.Items.Add(strReportDescription & " (" & CType(oReport, CrystalDecisions.CrystalReports.Engine.ReportClass).ResourceName & ")")
        comReport.SelectedIndex = 0
    End Sub

    Private Shared Sub SetDefaultProperties(ByRef oComboBox As ComboBox)
    End Sub

    Public Shared Sub SetReportDestinationComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As Data.Linq.DataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "ReportDestinationID"
        oComboBox.DisplayMember = "ReportDestinationDescription"
        ' Entries go into Items as plain strings, so the combo shows each string as written
        ' regardless of the member names set above.
        oComboBox.Items.Add("1. laskutus")
        oComboBox.DisplayMember = "Laskutus"
        oComboBox.Items.Add("2. leimaus")
    End Sub

    Public Shared Sub SetInvoiceMethodComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As Data.Linq.DataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "InvoiceMethodNumber"
        oComboBox.DisplayMember = "InvoiceMethodDescription"
        ' The records come from the context returned by RecreateDatacontext(False) rather than
        ' from the context passed in.
        Dim lstInvoiceMethods As List(Of InvoiceMethod) = DatabaseLib.InvoiceMethod.GetAllRecords(CType(oDataContext, DatabaseDataContext).RecreateDatacontext(False)).ToList
        Dim strTranslation As String
        For Each oInvoiceMethod As InvoiceMethod In lstInvoiceMethods
            strTranslation = TranslationLib.cLanguage.GetTranslation(oInvoiceMethod.InvoiceMethodDescription)
            ' An empty result from GetTranslation keeps the stored description. Any other result
            ' overwrites the in-memory entity's description before binding, so the combo shows
            ' translated text.
            If strTranslation <> "" Then
                oInvoiceMethod.InvoiceMethodDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstInvoiceMethods
        ' Selecting index 0 needs at least one record; with an empty list WinForms raises
        ' ArgumentOutOfRangeException. The members were set before binding, so the descriptions
        ' show at once.
        oComboBox.SelectedIndex = 0
    End Sub

    Public Shared Sub SetPaymentTermComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As Data.Linq.DataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "PaymentTermNumber"
        oComboBox.DisplayMember = "PaymentTermDescription"
        ' This helper goes through DatabaseController.RecreateNormalDatacontext instead of
        ' RecreateDatacontext, and leaves the selection to the binding default.
        Dim lstPaymentTerms As List(Of PaymentTerm) = DatabaseLib.PaymentTerm.GetAllRecords(DatabaseLib.DatabaseController.RecreateNormalDatacontext(CType(oDataContext, DatabaseDataContext))).ToList
        Dim strTranslation As String
        For Each oPaymentTerm As PaymentTerm In lstPaymentTerms
            strTranslation = TranslationLib.cLanguage.GetTranslation(oPaymentTerm.PaymentTermDescription)
            If strTranslation <> "" Then
                oPaymentTerm.PaymentTermDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstPaymentTerms
    End Sub
    Public Shared Sub SetCustomerGroupComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As Data.Linq.DataContext, Optional bIncludeEmptySelection As Boolean = False)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "CustomerGroupID"
        oComboBox.DisplayMember = "CustomerGroupName"
        Dim lstCustomerGroups As New List(Of CUSTOMERGROUP)
        ' The optional blank entry goes first, with CustomerGroupID 0 and an empty name, so
        ' choosing it gives SelectedValue 0. Database rows follow in the order GetAllRecords
        ' returns, and group names are not translated.
        If bIncludeEmptySelection Then
            lstCustomerGroups.Add(New CUSTOMERGROUP With {.CustomerGroupID = 0, .CustomerGroupName = ""})
        End If
        lstCustomerGroups.AddRange(CUSTOMERGROUP.GetAllRecords(DatabaseLib.DatabaseController.RecreateNormalDatacontext(CType(oDataContext, DatabaseDataContext)), True).ToList)
        oComboBox.DataSource = lstCustomerGroups
    End Sub

    Public Shared Sub SetDeliveryMethodComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As Data.Linq.DataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "DeliveryMethodNumber"
        oComboBox.DisplayMember = "DeliveryMethodDescription"
        Dim lstDeliveryMethods As List(Of DELIVERYMETHOD) = DatabaseLib.DELIVERYMETHOD.GetAllRecords(DatabaseLib.DatabaseController.RecreateNormalDatacontext(CType(oDataContext, DatabaseDataContext))).ToList
        Dim strTranslation As String
        For Each oDeliveryMethod As DELIVERYMETHOD In lstDeliveryMethods
            strTranslation = TranslationLib.cLanguage.GetTranslation(oDeliveryMethod.DeliveryMethodDescription)
            If strTranslation <> "" Then
                oDeliveryMethod.DeliveryMethodDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstDeliveryMethods
        oComboBox.SelectedIndex = 0
    End Sub
    Public Shared Sub SetDeliveryTermComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As Data.Linq.DataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "DeliveryTermNumber"
        oComboBox.DisplayMember = "DeliveryTermDescription"
        Dim lstDeliveryTerms As List(Of DELIVERYTERM) = DatabaseLib.DELIVERYTERM.GetAllRecords(DatabaseLib.DatabaseController.RecreateNormalDatacontext(CType(oDataContext, DatabaseDataContext))).ToList
        Dim strTranslation As String
        For Each oDeliveryTerm As DELIVERYTERM In lstDeliveryTerms
            strTranslation = TranslationLib.cLanguage.GetTranslation(oDeliveryTerm.DeliveryTermDescription)
            If strTranslation <> "" Then
                oDeliveryTerm.DeliveryTermDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstDeliveryTerms
        oComboBox.SelectedIndex = 0
    End Sub
    Public Shared Sub SetSellerComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As Data.Linq.DataContext)
        oComboBox.ValueMember = "SellerNumber"
        oComboBox.DisplayMember = "SellerNumberAndName"
        ' The passed context is queried directly, with no recreation and no translation, and the
        ' display text comes from SellerNumberAndName.
        oComboBox.DataSource = Seller.GetAllRecords(oDataContext).ToList
    End Sub
    Public Shared Sub SetReportConditionFieldTypeComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDatacontext As DatabaseLib.DatabaseDataContext)
        oComboBox.ValueMember = "ReportConditionFieldType"
        oComboBox.DisplayMember = "ReportConditionFieldTypeDescription"
        ' The records are wrapped in CommonLib.SortableBindingList before translation. The loop
        ' edits the same entity objects the binding list holds, so the bound list shows the
        ' translated text.
        Dim lstFieldTypes As CommonLib.SortableBindingList(Of ReportConditionFieldType) = New CommonLib.SortableBindingList(Of ReportConditionFieldType)(ReportConditionFieldType.GetAllRecords(oDatacontext.RecreateDatacontext(False)).ToList)
        Dim strTranslation As String
        For Each oFieldType As ReportConditionFieldType In lstFieldTypes
            strTranslation = TranslationLib.cLanguage.GetTranslation(oFieldType.ReportConditionFieldTypeDescription)
            If strTranslation <> "" Then
                oFieldType.ReportConditionFieldTypeDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstFieldTypes
    End Sub
    Public Shared Sub SetReportConditionControlTypeComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDatacontext As DatabaseLib.DatabaseDataContext)
        oComboBox.ValueMember = "ReportConditionControlType"
        oComboBox.DisplayMember = "ReportConditionControlTypeDescription"
        Dim lstControlTypes As CommonLib.SortableBindingList(Of ReportConditionControlType) = New CommonLib.SortableBindingList(Of ReportConditionControlType)(ReportConditionControlType.GetAllRecords(oDatacontext.RecreateDatacontext(False)).ToList)
        Dim strTranslation As String
        For Each oControlType As ReportConditionControlType In lstControlTypes
            strTranslation = TranslationLib.cLanguage.GetTranslation(oControlType.ReportConditionControlTypeDescription)
            If strTranslation <> "" Then
                oControlType.ReportConditionControlTypeDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstControlTypes
    End Sub
    ''' <summary>
    ''' oDataContext is already typed as DatabaseDataContext, so RecreateDatacontext is called on it
    ''' without a cast.
    ''' </summary>
    Public Shared Sub SetMemberTypeComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, oDataContext As DatabaseLib.DatabaseDataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "MemberTypeNumber"
        oComboBox.DisplayMember = "MemberTypeDescription"
        Dim lstMemberTypes As CommonLib.SortableBindingList(Of MemberType) = New CommonLib.SortableBindingList(Of MemberType)(MemberType.GetAllRecords(oDataContext.RecreateDatacontext(False)).ToList)
        Dim strTranslation As String
        For Each oMemberType As MemberType In lstMemberTypes
            strTranslation = TranslationLib.cLanguage.GetTranslation(oMemberType.MemberTypeDescription)
            If strTranslation <> "" Then
                oMemberType.MemberTypeDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstMemberTypes
    End Sub

    Public Shared Sub SetMemberAgeGroupComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, oDataContext As DatabaseLib.DatabaseDataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "MemberAgeGroupNumber"
        oComboBox.DisplayMember = "MemberAgeGroupDescription"
        Dim lstMemberAgeGroups As CommonLib.SortableBindingList(Of MemberAgeGroup) = New CommonLib.SortableBindingList(Of MemberAgeGroup)(MemberAgeGroup.GetAllRecords(oDataContext.RecreateDatacontext(False)).ToList)
        Dim strTranslation As String
        For Each oAgeGroup As MemberAgeGroup In lstMemberAgeGroups
            strTranslation = TranslationLib.cLanguage.GetTranslation(oAgeGroup.MemberAgeGroupDescription)
            If strTranslation <> "" Then
                oAgeGroup.MemberAgeGroupDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstMemberAgeGroups
    End Sub

    Public Shared Sub SetPayrollGroupComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As Data.Linq.DataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "PayrollGroupID"
        oComboBox.DisplayMember = "PayrollGroupDescription"
        ' The PayrollGroups table is read through a LINQ query on the recreated context. ToList
        ' runs the query at once, so the translation loop edits loaded objects.
        Dim lstPayrollGroups As List(Of PayrollGroup) = (From p As PayrollGroup In DatabaseLib.DatabaseController.RecreateNormalDatacontext(CType(oDataContext, DatabaseDataContext)).PayrollGroups Select p).ToList
        Dim strTranslation As String
        For Each oPayrollGroup As PayrollGroup In lstPayrollGroups
            strTranslation = TranslationLib.cLanguage.GetTranslation(oPayrollGroup.PayrollGroupDescription)
            If strTranslation <> "" Then
                oPayrollGroup.PayrollGroupDescription = strTranslation
            End If
        Next
        oComboBox.DataSource = lstPayrollGroups
    End Sub
    Public Shared Sub SetDynamicControlComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "ControlName"
        oComboBox.DisplayMember = "ControlName"
        ' ControlName serves as both value and display text, so SelectedValue equals the shown
        ' name.
        oComboBox.DataSource = DynamicControls.GetControlList
    End Sub
    Public Shared Sub SetTaskStateGroupComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef oDataContext As DatabaseDataContext)
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "TaskStateNumber"
        oComboBox.DisplayMember = "TaskStateDescription"
        ' The passed context is used as is, and task state descriptions stay untranslated.
        Dim lstTaskStateGroups As List(Of TaskState) = DatabaseLib.TaskState.GetAllRecords(oDataContext).ToList
        oComboBox.DataSource = lstTaskStateGroups
    End Sub
    Public Shared Sub SetPersonComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef lstPersons As List(Of Person))
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "PersonNumber"
        oComboBox.DisplayMember = "PersonNameAndNumber"
        ' The caller's own list instance is bound. List(Of T) raises no change notifications, so
        ' items added to it later do not appear until DataSource is set again.
        oComboBox.DataSource = lstPersons
    End Sub
    Public Shared Sub SetComboBoxItemComboBox(ByRef oComboBox As System.Windows.Forms.ComboBox, ByRef lstComboBoxItems As List(Of ComboBoxItem))
        SetDefaultProperties(oComboBox)
        oComboBox.ValueMember = "ValueMember"
        oComboBox.DisplayMember = "DisplayMember"
        ' These member names refer to properties of ComboBoxItem, so that type must expose
        ' properties called ValueMember and DisplayMember for binding to resolve them.
        oComboBox.DataSource = lstComboBoxItems
    End Sub
End Class
