Option Strict On
Option Explicit On

Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Reflection

<System.Data.Linq.Mapping.DatabaseAttribute(Name:="tempdb")>  _
Partial Public Class DatabaseDataContext
	Inherits System.Data.Linq.DataContext
	
	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource()
	
	#Region "Extensibility Method Definitions"
	Partial Private Sub OnCreated()
	End Sub
	#End Region
	
	Public Sub New()
		MyBase.New(My.MySettings.Default.tempdbConnectionString1, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As String)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public ReadOnly Property PaymentTerms() As System.Data.Linq.Table(Of PaymentTerm)
		Get
			Return Me.GetTable(Of PaymentTerm)
		End Get
	End Property
	
	Public ReadOnly Property v_invoices() As System.Data.Linq.Table(Of v_invoice)
		Get
			Return Me.GetTable(Of v_invoice)
		End Get
	End Property
	
	Public ReadOnly Property v_invoicerows() As System.Data.Linq.Table(Of v_invoicerow)
		Get
			Return Me.GetTable(Of v_invoicerow)
		End Get
	End Property
	
	Public ReadOnly Property Sellers() As System.Data.Linq.Table(Of Seller)
		Get
			Return Me.GetTable(Of Seller)
		End Get
	End Property
	
	Public ReadOnly Property InvoiceTaxes() As System.Data.Linq.Table(Of InvoiceTax)
		Get
			Return Me.GetTable(Of InvoiceTax)
		End Get
	End Property
	
	Public ReadOnly Property DeliveryMethods() As System.Data.Linq.Table(Of DELIVERYMETHOD)
		Get
			Return Me.GetTable(Of DELIVERYMETHOD)
		End Get
	End Property
	
	Public ReadOnly Property DeliveryTerms() As System.Data.Linq.Table(Of DELIVERYTERM)
		Get
			Return Me.GetTable(Of DELIVERYTERM)
		End Get
	End Property
	
	Public ReadOnly Property InvoiceMethods() As System.Data.Linq.Table(Of InvoiceMethod)
		Get
			Return Me.GetTable(Of InvoiceMethod)
		End Get
	End Property
	
	Public ReadOnly Property SalesOrderDeliveries() As System.Data.Linq.Table(Of SalesOrderDelivery)
		Get
			Return Me.GetTable(Of SalesOrderDelivery)
		End Get
	End Property
	
	Public ReadOnly Property ProductStockEvents() As System.Data.Linq.Table(Of ProductStockEvent)
		Get
			Return Me.GetTable(Of ProductStockEvent)
		End Get
	End Property
	
	Public ReadOnly Property ProductStockEventTypes() As System.Data.Linq.Table(Of ProductStockEventType)
		Get
			Return Me.GetTable(Of ProductStockEventType)
		End Get
	End Property
	
	Public ReadOnly Property MemberAgeGroups() As System.Data.Linq.Table(Of MemberAgeGroup)
		Get
			Return Me.GetTable(Of MemberAgeGroup)
		End Get
	End Property
	
	Public ReadOnly Property MemberTypes() As System.Data.Linq.Table(Of MemberType)
		Get
			Return Me.GetTable(Of MemberType)
		End Get
	End Property
	
	Public ReadOnly Property TimeEntryTypeReasons() As System.Data.Linq.Table(Of TimeEntryTypeReason)
		Get
			Return Me.GetTable(Of TimeEntryTypeReason)
		End Get
	End Property
	
	Public ReadOnly Property TimeEntryTypes() As System.Data.Linq.Table(Of TimeEntryType)
		Get
			Return Me.GetTable(Of TimeEntryType)
		End Get
	End Property
	
	Public ReadOnly Property PageFooters() As System.Data.Linq.Table(Of PageFooter)
		Get
			Return Me.GetTable(Of PageFooter)
		End Get
	End Property
	
	Public ReadOnly Property Settings() As System.Data.Linq.Table(Of Setting)
		Get
			Return Me.GetTable(Of Setting)
		End Get
	End Property
	
	Public ReadOnly Property CompanyDatabaseVersions() As System.Data.Linq.Table(Of CompanyDatabaseVersion)
		Get
			Return Me.GetTable(Of CompanyDatabaseVersion)
		End Get
	End Property
	
	Public ReadOnly Property SalaryTypes() As System.Data.Linq.Table(Of SalaryType)
		Get
			Return Me.GetTable(Of SalaryType)
		End Get
	End Property
	
	Public ReadOnly Property ReportConditions() As System.Data.Linq.Table(Of ReportCondition)
		Get
			Return Me.GetTable(Of ReportCondition)
		End Get
	End Property
	
	Public ReadOnly Property Reports() As System.Data.Linq.Table(Of Report)
		Get
			Return Me.GetTable(Of Report)
		End Get
	End Property
	
	Public ReadOnly Property SearchForms() As System.Data.Linq.Table(Of SearchForm)
		Get
			Return Me.GetTable(Of SearchForm)
		End Get
	End Property
	
	Public ReadOnly Property SearchFormConditions() As System.Data.Linq.Table(Of SearchFormCondition)
		Get
			Return Me.GetTable(Of SearchFormCondition)
		End Get
	End Property
	
	Public ReadOnly Property SearchFormConditionFields() As System.Data.Linq.Table(Of SearchFormConditionField)
		Get
			Return Me.GetTable(Of SearchFormConditionField)
		End Get
	End Property
	
	Public ReadOnly Property ImportFormats() As System.Data.Linq.Table(Of ImportFormat)
		Get
			Return Me.GetTable(Of ImportFormat)
		End Get
	End Property
	
	Public ReadOnly Property ImportFormatFields() As System.Data.Linq.Table(Of ImportFormatField)
		Get
			Return Me.GetTable(Of ImportFormatField)
		End Get
	End Property
	
	Public ReadOnly Property ImportFormatDefaultValues() As System.Data.Linq.Table(Of ImportFormatDefaultValue)
		Get
			Return Me.GetTable(Of ImportFormatDefaultValue)
		End Get
	End Property
	
	Public ReadOnly Property Companies() As System.Data.Linq.Table(Of Company)
		Get
			Return Me.GetTable(Of Company)
		End Get
	End Property
	
	Public ReadOnly Property InvoicePenalties() As System.Data.Linq.Table(Of InvoicePenalty)
		Get
			Return Me.GetTable(Of InvoicePenalty)
		End Get
	End Property
	
	Public ReadOnly Property InvoicePayments() As System.Data.Linq.Table(Of InvoicePayment)
		Get
			Return Me.GetTable(Of InvoicePayment)
		End Get
	End Property
	
	Public ReadOnly Property v_openinvoices() As System.Data.Linq.Table(Of v_openinvoice)
		Get
			Return Me.GetTable(Of v_openinvoice)
		End Get
	End Property
	
	Public ReadOnly Property TaskPersons() As System.Data.Linq.Table(Of TaskPerson)
		Get
			Return Me.GetTable(Of TaskPerson)
		End Get
	End Property
	
	Public ReadOnly Property TaskStates() As System.Data.Linq.Table(Of TaskState)
		Get
			Return Me.GetTable(Of TaskState)
		End Get
	End Property
	
	Public ReadOnly Property ProductGroups() As System.Data.Linq.Table(Of ProductGroup)
		Get
			Return Me.GetTable(Of ProductGroup)
		End Get
	End Property
	
	Public ReadOnly Property ProductProductGroups() As System.Data.Linq.Table(Of ProductProductGroup)
		Get
			Return Me.GetTable(Of ProductProductGroup)
		End Get
	End Property
	
	Public ReadOnly Property v_ProductGroups_Hierarchies() As System.Data.Linq.Table(Of v_ProductGroups_Hierarchy)
		Get
			Return Me.GetTable(Of v_ProductGroups_Hierarchy)
		End Get
	End Property
	
	Public ReadOnly Property InvoiceRows() As System.Data.Linq.Table(Of InvoiceRow)
		Get
			Return Me.GetTable(Of InvoiceRow)
		End Get
	End Property
	
	Public ReadOnly Property Accounts() As System.Data.Linq.Table(Of ACCOUNT)
		Get
			Return Me.GetTable(Of ACCOUNT)
		End Get
	End Property
	
	Public ReadOnly Property TaskProperties() As System.Data.Linq.Table(Of TaskProperty)
		Get
			Return Me.GetTable(Of TaskProperty)
		End Get
	End Property
	
	Public ReadOnly Property v_TaskProperties() As System.Data.Linq.Table(Of v_TaskProperty)
		Get
			Return Me.GetTable(Of v_TaskProperty)
		End Get
	End Property
	
	Public ReadOnly Property CustomerGroups() As System.Data.Linq.Table(Of CUSTOMERGROUP)
		Get
			Return Me.GetTable(Of CUSTOMERGROUP)
		End Get
	End Property
	
	Public ReadOnly Property CustomerPictures() As System.Data.Linq.Table(Of CUSTOMERPICTURE)
		Get
			Return Me.GetTable(Of CUSTOMERPICTURE)
		End Get
	End Property
	
	Public ReadOnly Property CustomerLinks() As System.Data.Linq.Table(Of CUSTOMERLINK)
		Get
			Return Me.GetTable(Of CUSTOMERLINK)
		End Get
	End Property
	
	Public ReadOnly Property ContractInvoicePayments() As System.Data.Linq.Table(Of ContractInvoicePayment)
		Get
			Return Me.GetTable(Of ContractInvoicePayment)
		End Get
	End Property
	
	Public ReadOnly Property ContractInvoiceRows() As System.Data.Linq.Table(Of ContractInvoiceRow)
		Get
			Return Me.GetTable(Of ContractInvoiceRow)
		End Get
	End Property
	
	Public ReadOnly Property Contracts() As System.Data.Linq.Table(Of Contract)
		Get
			Return Me.GetTable(Of Contract)
		End Get
	End Property
	
	Public ReadOnly Property ContractInvoiceTaxes() As System.Data.Linq.Table(Of ContractInvoiceTax)
		Get
			Return Me.GetTable(Of ContractInvoiceTax)
		End Get
	End Property
	
	Public ReadOnly Property ContractInvoices() As System.Data.Linq.Table(Of ContractInvoice)
		Get
			Return Me.GetTable(Of ContractInvoice)
		End Get
	End Property
	
	Public ReadOnly Property v_ContractInvoicesInvoicables() As System.Data.Linq.Table(Of v_ContractInvoicesInvoicable)
		Get
			Return Me.GetTable(Of v_ContractInvoicesInvoicable)
		End Get
	End Property
	
	Public ReadOnly Property v_ContractInformations() As System.Data.Linq.Table(Of v_ContractInformation)
		Get
			Return Me.GetTable(Of v_ContractInformation)
		End Get
	End Property
	
	Public ReadOnly Property CustomerProperties() As System.Data.Linq.Table(Of CUSTOMERPROPERTY)
		Get
			Return Me.GetTable(Of CUSTOMERPROPERTY)
		End Get
	End Property
	
	Public ReadOnly Property v_CustomerProperties() As System.Data.Linq.Table(Of v_CustomerProperty)
		Get
			Return Me.GetTable(Of v_CustomerProperty)
		End Get
	End Property
	
	Public ReadOnly Property Products() As System.Data.Linq.Table(Of Product)
		Get
			Return Me.GetTable(Of Product)
		End Get
	End Property
	
	Public ReadOnly Property SalesOrders() As System.Data.Linq.Table(Of SalesOrder)
		Get
			Return Me.GetTable(Of SalesOrder)
		End Get
	End Property
	
	Public ReadOnly Property SalesOrderRows() As System.Data.Linq.Table(Of SalesOrderRow)
		Get
			Return Me.GetTable(Of SalesOrderRow)
		End Get
	End Property
	
	Public ReadOnly Property Tasks() As System.Data.Linq.Table(Of Task)
		Get
			Return Me.GetTable(Of Task)
		End Get
	End Property
	
	Public ReadOnly Property Projects() As System.Data.Linq.Table(Of Project)
		Get
			Return Me.GetTable(Of Project)
		End Get
	End Property
	
	Public ReadOnly Property Properties() As System.Data.Linq.Table(Of Properties)
		Get
			Return Me.GetTable(Of Properties)
		End Get
	End Property
	
	Public ReadOnly Property TimeEntries() As System.Data.Linq.Table(Of TimeEntry)
		Get
			Return Me.GetTable(Of TimeEntry)
		End Get
	End Property
	
	Public ReadOnly Property CustomNotes() As System.Data.Linq.Table(Of CustomNote)
		Get
			Return Me.GetTable(Of CustomNote)
		End Get
	End Property
	
	Public ReadOnly Property PersonWorkPeriods() As System.Data.Linq.Table(Of PersonWorkPeriod)
		Get
			Return Me.GetTable(Of PersonWorkPeriod)
		End Get
	End Property
	
	Public ReadOnly Property PayrollGroupSalaryTypes() As System.Data.Linq.Table(Of PayrollGroupSalaryType)
		Get
			Return Me.GetTable(Of PayrollGroupSalaryType)
		End Get
	End Property
	
	Public ReadOnly Property v_TimeEntries_Projects() As System.Data.Linq.Table(Of v_TimeEntries_Project)
		Get
			Return Me.GetTable(Of v_TimeEntries_Project)
		End Get
	End Property
	
	Public ReadOnly Property Holidays() As System.Data.Linq.Table(Of Holiday)
		Get
			Return Me.GetTable(Of Holiday)
		End Get
	End Property
	
	Public ReadOnly Property Persons() As System.Data.Linq.Table(Of Person)
		Get
			Return Me.GetTable(Of Person)
		End Get
	End Property
	
	Public ReadOnly Property CompanyEInvoices() As System.Data.Linq.Table(Of CompanyEInvoice)
		Get
			Return Me.GetTable(Of CompanyEInvoice)
		End Get
	End Property
	
	Public ReadOnly Property Invoices() As System.Data.Linq.Table(Of Invoice)
		Get
			Return Me.GetTable(Of Invoice)
		End Get
	End Property
	
	Public ReadOnly Property Customers() As System.Data.Linq.Table(Of Customer)
		Get
			Return Me.GetTable(Of Customer)
		End Get
	End Property
	
	Public ReadOnly Property PurchaseInvoices() As System.Data.Linq.Table(Of PurchaseInvoice)
		Get
			Return Me.GetTable(Of PurchaseInvoice)
		End Get
	End Property
	
	Public ReadOnly Property PurchaseInvoiceRows() As System.Data.Linq.Table(Of PurchaseInvoiceRow)
		Get
			Return Me.GetTable(Of PurchaseInvoiceRow)
		End Get
	End Property
	
	Public ReadOnly Property CheckingLists() As System.Data.Linq.Table(Of CheckingList)
		Get
			Return Me.GetTable(Of CheckingList)
		End Get
	End Property
	
	Public ReadOnly Property CheckingListPersons() As System.Data.Linq.Table(Of CheckingListPerson)
		Get
			Return Me.GetTable(Of CheckingListPerson)
		End Get
	End Property
	
	Public ReadOnly Property WorkTimeSurplusEvents() As System.Data.Linq.Table(Of WorkTimeSurplusEvent)
		Get
			Return Me.GetTable(Of WorkTimeSurplusEvent)
		End Get
	End Property
	
	Public ReadOnly Property PayrollGroups() As System.Data.Linq.Table(Of PayrollGroup)
		Get
			Return Me.GetTable(Of PayrollGroup)
		End Get
	End Property
	
	Public ReadOnly Property WorkTimeSurplus() As System.Data.Linq.Table(Of WorkTimeSurplus)
		Get
			Return Me.GetTable(Of WorkTimeSurplus)
		End Get
	End Property
	
	Public ReadOnly Property SystemSettings() As System.Data.Linq.Table(Of SystemSetting)
		Get
			Return Me.GetTable(Of SystemSetting)
		End Get
	End Property
	
	Public ReadOnly Property ReportConditionControlTypes() As System.Data.Linq.Table(Of ReportConditionControlType)
		Get
			Return Me.GetTable(Of ReportConditionControlType)
		End Get
	End Property
	
	Public ReadOnly Property ReportConditionFieldTypes() As System.Data.Linq.Table(Of ReportConditionFieldType)
		Get
			Return Me.GetTable(Of ReportConditionFieldType)
		End Get
	End Property
	
	Public ReadOnly Property Tags() As System.Data.Linq.Table(Of Tag)
		Get
			Return Me.GetTable(Of Tag)
		End Get
	End Property
	
	<FunctionAttribute(Name:="dbo.CalculateOpenInvoices")>  _
	Public Function CalculateOpenInvoices(<Parameter(DbType:="DateTime")> ByVal dtDate As System.Nullable(Of Date)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), dtDate)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.LogProductStockEvent")>  _
	Public Function LogProductStockEvent(<Parameter(DbType:="VarChar(50)")> ByVal strProductCode As String, <Parameter(DbType:="Int")> ByVal iInvoiceNumber As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByVal iSalesOrderNumber As System.Nullable(Of Integer), <Parameter(DbType:="Money")> ByVal mProductStockAmountNew As System.Nullable(Of Decimal), <Parameter(DbType:="Money")> ByVal mProductIncomingAmountNew As System.Nullable(Of Decimal), <Parameter(DbType:="Money")> ByVal mProductOutgoingAmountNew As System.Nullable(Of Decimal), <Parameter(DbType:="Money")> ByVal mProductStockAmountOld As System.Nullable(Of Decimal), <Parameter(DbType:="Money")> ByVal mProductIncomingAmountOld As System.Nullable(Of Decimal), <Parameter(DbType:="Money")> ByVal mProductOutgoingAmountOld As System.Nullable(Of Decimal), <Parameter(DbType:="Int")> ByVal iProductStockEventTypeNumber As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByVal iProductStockEventSource As System.Nullable(Of Integer)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), strProductCode, iInvoiceNumber, iSalesOrderNumber, mProductStockAmountNew, mProductIncomingAmountNew, mProductOutgoingAmountNew, mProductStockAmountOld, mProductIncomingAmountOld, mProductOutgoingAmountOld, iProductStockEventTypeNumber, iProductStockEventSource)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.ChangeProductCode")>  _
	Public Function ChangeProductCode(<Parameter(DbType:="VarChar(50)")> ByVal strOldProductCode As String, <Parameter(DbType:="VarChar(50)")> ByVal strNewProductCode As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), strOldProductCode, strNewProductCode)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.ChangeCustomerNumber")>  _
	Public Function ChangeCustomerNumber(<Parameter(DbType:="Int")> ByVal iOldCustomerNumber As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByVal iNewCustomerNumber As System.Nullable(Of Integer)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iOldCustomerNumber, iNewCustomerNumber)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.ChangeInvoiceNumber")>  _
	Public Function ChangeInvoiceNumber(<Parameter(DbType:="Int")> ByVal iOldInvoiceNumber As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByVal iNewInvoiceNumber As System.Nullable(Of Integer)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iOldInvoiceNumber, iNewInvoiceNumber)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.AddDefaultSalaryTypesForPayrollGroup")>  _
	Public Function AddDefaultSalaryTypesForPayrollGroup(<Parameter(DbType:="Int")> ByVal iPayrollGroupID As System.Nullable(Of Integer)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iPayrollGroupID)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.GetWorkSumProjectInformations", IsComposable:=true)>  _
	Public Function GetWorkSumProjectInformations(<Parameter(DbType:="Int")> ByVal iPersonNumber As System.Nullable(Of Integer), <Parameter(DbType:="Date")> ByVal dtStartDate As System.Nullable(Of Date), <Parameter(DbType:="Date")> ByVal dtEndDate As System.Nullable(Of Date)) As IQueryable(Of GetWorkSumProjectInformationsResult)
		Return Me.CreateMethodCallQuery(Of GetWorkSumProjectInformationsResult)(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iPersonNumber, dtStartDate, dtEndDate)
	End Function
	
	<FunctionAttribute(Name:="dbo.GetPersonWorktimeSurplusAmount", IsComposable:=true)>  _
	Public Function GetPersonWorktimeSurplusAmount(<Parameter(DbType:="Int")> ByVal iPersonNumber As System.Nullable(Of Integer)) As System.Nullable(Of Integer)
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iPersonNumber)
		Return CType(result.ReturnValue,System.Nullable(Of Integer))
	End Function
	
	<FunctionAttribute(Name:="dbo.AddWorktimeSurplusEventForPerson")>  _
	Public Function AddWorktimeSurplusEventForPerson(<Parameter(DbType:="Int")> ByVal iPersonNumber As System.Nullable(Of Integer), <Parameter(DbType:="Date")> ByVal dtWorktimeSurplusEventDate As System.Nullable(Of Date), <Parameter(DbType:="Int")> ByVal iWorktimeSurplusEventAmountChange As System.Nullable(Of Integer), <Parameter(DbType:="NVarChar(500)")> ByVal strWorktimeSurplusEventDescription As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iPersonNumber, dtWorktimeSurplusEventDate, iWorktimeSurplusEventAmountChange, strWorktimeSurplusEventDescription)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.RecalculateWorktimeSurpluses")>  _
	Public Function RecalculateWorktimeSurpluses(<Parameter(DbType:="Int")> ByVal iPersonNumber As System.Nullable(Of Integer), <Parameter(DbType:="Date")> ByVal dtTimerangeStart As System.Nullable(Of Date)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iPersonNumber, dtTimerangeStart)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.GetDailyRemainingWorkTime", IsComposable:=true)>  _
	Public Function GetDailyRemainingWorkTime(<Parameter(DbType:="Int")> ByVal iPersonNumber As System.Nullable(Of Integer), <Parameter(DbType:="Date")> ByVal dtDate As System.Nullable(Of Date)) As System.Nullable(Of Integer)
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iPersonNumber, dtDate)
		Return CType(result.ReturnValue,System.Nullable(Of Integer))
	End Function
	
	<FunctionAttribute(Name:="dbo.EvaluateHolidayTimeEntries")>  _
	Public Function EvaluateHolidayTimeEntries(<Parameter(DbType:="Date")> ByVal dtTimerangeStart As System.Nullable(Of Date), <Parameter(DbType:="Date")> ByVal dtTimerangeEnd As System.Nullable(Of Date)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), dtTimerangeStart, dtTimerangeEnd)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.RecalculateWorkSumsForPerson")>  _
	Public Function RecalculateWorkSumsForPerson(<Parameter(DbType:="Int")> ByVal iPersonNumber As System.Nullable(Of Integer), <Parameter(DbType:="DateTime")> ByVal dtTimerangeStart As System.Nullable(Of Date), <Parameter(DbType:="DateTime")> ByVal dtTimerangeEnd As System.Nullable(Of Date)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), iPersonNumber, dtTimerangeStart, dtTimerangeEnd)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<FunctionAttribute(Name:="dbo.AutomatedDailyTask")>  _
	Public Function AutomatedDailyTask() As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo))
		Return CType(result.ReturnValue,Integer)
	End Function
End Class
