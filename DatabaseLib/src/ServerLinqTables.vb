' Maps two LINQ to SQL entities, one to dbo.InvoiceTaxes and one to dbo.InvoiceMethods. Every
' property write raises PropertyChanging before the field changes and PropertyChanged after, so
' the change tracker can record the original value. InvoiceTax holds one tax total of an invoice:
' GetInvoiceTaxes groups the invoice rows by nonzero tax percentage and sums their tax, and
' CreateInvoiceTaxes recalculates the invoice first and then replaces its InvoiceTaxes set with
' those totals. InvoiceMethod is a lookup row whose three EntitySets keep each child's
' InvoiceMethod reference in step through attach and detach callbacks. The shared query helpers
' cast the given context to DatabaseDataContext, so callers must pass one of that type.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports BaseLinqLib
Imports LemonLib.Constants
Imports LemonLib.Invoice
Imports LemonLib.Miscellaneous
Imports CommonLib
Imports EnumModule

''' <summary>
''' One row per distinct tax percentage of an invoice. It is linked to Invoice by InvoiceNumber, and
''' rows are cascade-deleted with their invoice.
''' </summary>
<Table(Name:="dbo.InvoiceTaxes")> _
Public Class InvoiceTax
	Inherits cBaseLinq
	Implements INotifyPropertyChanging, INotifyPropertyChanged

	Private _InvoiceTaxNumber As Integer

	Private _InvoiceNumber As Integer

	Private _InvoiceTaxPercentage As Decimal

	Private _InvoiceTaxSum As Decimal

	Private _CreatedDateTime As Date

	Private _CreatedUser As String

	Private _EditDateTime As Nullable(Of Date)

	Private _EditUser As String

	Private _Invoice As EntityRef(Of Invoice)

	''' <summary>
	''' Shared and reused for every PropertyChanging raise, so no allocation is made per write;
	''' listeners receive an empty property name.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

	Public Sub New()
		MyBase.New()
		' Resetting to the default structure leaves the reference with no loaded or assigned
		' value, so InvoiceNumber can be set until an Invoice is assigned.
		Me._Invoice = CType(Nothing, EntityRef(Of Invoice))
	End Sub

	''' <summary>
	''' An identity column: AutoSync.OnInsert reads the generated value back after insertion, so new
	''' objects hold 0 until the context is submitted.
	''' </summary>
	<Column(Storage:="_InvoiceTaxNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property InvoiceTaxNumber() As Integer
		Get
			Return Me._InvoiceTaxNumber
		End Get
		Set(ByVal value As Integer)
			' Notifications fire only on a real change, in the order changing, write, changed; the
			' same pattern repeats in every column setter below.
			If ((Me._InvoiceTaxNumber = value) = False) Then
				Me.SendPropertyChanging()
				Me._InvoiceTaxNumber = value
				Me.SendPropertyChanged("InvoiceTaxNumber")
			End If
		End Set
	End Property

	<Column(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
	Public Property InvoiceNumber() As Integer
		Get
			Return Me._InvoiceNumber
		End Get
		Set(ByVal value As Integer)
			If ((Me._InvoiceNumber = value) = False) Then
				' Once a parent Invoice is loaded or assigned, changing the key alone would leave
				' key and reference disagreeing, so the write throws; change the parent through
				' the Invoice property instead.
				If Me._Invoice.HasLoadedOrAssignedValue Then
					Throw New ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging()
				Me._InvoiceNumber = value
				Me.SendPropertyChanged("InvoiceNumber")
			End If
		End Set
	End Property

	<Column(Storage:="_InvoiceTaxPercentage", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
	Public Property InvoiceTaxPercentage() As Decimal
		Get
			Return Me._InvoiceTaxPercentage
		End Get
		Set(ByVal value As Decimal)
			If ((Me._InvoiceTaxPercentage = value) = False) Then
				Me.SendPropertyChanging()
				Me._InvoiceTaxPercentage = value
				Me.SendPropertyChanged("InvoiceTaxPercentage")
			End If
		End Set
	End Property

	<Column(Storage:="_InvoiceTaxSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
	Public Property InvoiceTaxSum() As Decimal
		Get
			Return Me._InvoiceTaxSum
		End Get
		Set(ByVal value As Decimal)
			If ((Me._InvoiceTaxSum = value) = False) Then
				Me.SendPropertyChanging()
				Me._InvoiceTaxSum = value
				Me.SendPropertyChanged("InvoiceTaxSum")
			End If
		End Set
	End Property

	''' <summary>
	''' IsDbGenerated keeps this column and CreatedUser out of inserts, so values set in code are
	''' not written when the row is created.
	''' </summary>
	<Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property CreatedDateTime() As Date
		Get
			Return Me._CreatedDateTime
		End Get
		Set(ByVal value As Date)
			If ((Me._CreatedDateTime = value) = False) Then
				Me.SendPropertyChanging()
				Me._CreatedDateTime = value
				Me.SendPropertyChanged("CreatedDateTime")
			End If
		End Set
	End Property

	<Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property CreatedUser() As String
		Get
			Return Me._CreatedUser
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CreatedUser, value) = False) Then
				Me.SendPropertyChanging()
				Me._CreatedUser = value
				Me.SendPropertyChanged("CreatedUser")
			End If
		End Set
	End Property

	<Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
	Public Property EditDateTime() As Nullable(Of Date)
		Get
			Return Me._EditDateTime
		End Get
		Set(ByVal value As Nullable(Of Date))
			If (Me._EditDateTime.Equals(value) = False) Then
				Me.SendPropertyChanging()
				Me._EditDateTime = value
				Me.SendPropertyChanged("EditDateTime")
			End If
		End Set
	End Property

	<Column(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property EditUser() As String
		Get
			Return Me._EditUser
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._EditUser, value) = False) Then
				Me.SendPropertyChanging()
				Me._EditUser = value
				Me.SendPropertyChanged("EditUser")
			End If
		End Set
	End Property

	<Association(Name:="Invoice_InvoiceTax", Storage:="_Invoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")> _
	Public Property Invoice() As Invoice
		Get
			Return Me._Invoice.Entity
		End Get
		Set(ByVal value As Invoice)
			' The body runs when the parent differs, or when nothing has been loaded yet, even if
			' both sides are Nothing.
			Dim previousValue As Invoice = Me._Invoice.Entity
			If ((Object.Equals(previousValue, value) = False) _
						OrElse (Me._Invoice.HasLoadedOrAssignedValue = False)) Then
				Me.SendPropertyChanging()
				' The old parent is detached before the new one is attached, so this tax is never
				' in two InvoiceTaxes sets at once.
				If ((previousValue Is Nothing) = False) Then
					Me._Invoice.Entity = Nothing
					previousValue.InvoiceTaxes.Remove(Me)
				End If
				Me._Invoice.Entity = value
				If ((value Is Nothing) = False) Then
					value.InvoiceTaxes.Add(Me)
					' The key is written to the field directly because the InvoiceNumber setter
					' would throw now that the reference holds an assigned value.
					Me._InvoiceNumber = value.InvoiceNumber
				Else
					' Assigning Nothing zeroes the key; with DeleteOnNull set, LINQ to SQL deletes
					' the orphaned tax row on submit.
					Me._InvoiceNumber = CType(Nothing, Integer)
				End If
				Me.SendPropertyChanged("Invoice")
			End If
		End Set
	End Property

	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	Protected Overridable Sub SendPropertyChanging()
		' PropertyChangingEvent is the event's hidden backing delegate in VB; it is Nothing when
		' no handler is attached, so nothing is raised.
		If ((Me.PropertyChangingEvent Is Nothing) = False) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub

	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Me.PropertyChangedEvent Is Nothing) = False) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub

	''' <summary>
	''' Deferred query. An InvalidCastException occurs if the context is not a DatabaseDataContext,
	''' and because the result is typed as IEnumerable, any further operators run in memory.
	''' </summary>
	Public Shared Function GetInvoiceTaxesQueryByInvoiceNumber(ByRef oDataContext As DataContext, iInvoiceNumber As Integer) As IEnumerable(Of InvoiceTax)
		Return (From i In CType(oDataContext, DatabaseDataContext).InvoiceTaxes Where i.InvoiceNumber = iInvoiceNumber)
	End Function

	''' <summary>
	''' Builds unattached InvoiceTax objects from the invoice rows. Rows at 24% with tax 12.00 and
	''' 4.80, one at 10% with 1.00, and one at 0% give two results, 24/16.80 and 10/1.00; 0% rows
	''' are skipped. Output order follows Hashtable enumeration, so no order is guaranteed.
	''' </summary>
	Public Shared Function GetInvoiceTaxes(ByVal oInvoice As Invoice) As List(Of InvoiceTax)

		Dim htTaxSum As New Hashtable
		For Each tr As InvoiceRow In oInvoice.InvoiceRows
			If tr.InvoiceRowTaxPercentage <> 0 Then
				'Group by tax percentage:
				If htTaxSum.ContainsKey(tr.InvoiceRowTaxPercentage) Then
					' The running total is stored as Object, so it is converted back to Decimal (0
					' as fallback) before the row's tax is added.
					htTaxSum(tr.InvoiceRowTaxPercentage) = Conversions.ConvDec(htTaxSum(tr.InvoiceRowTaxPercentage), 0D) + tr.InvoiceRowTaxSum
				Else
					htTaxSum.Add(tr.InvoiceRowTaxPercentage, tr.InvoiceRowTaxSum)
				End If
			End If
		Next

		Dim oInvoiceTaxes As New List(Of InvoiceTax)

		Dim TaxPercentage As Decimal
		Dim TaxSum As Decimal
		Dim oInvoiceTax As InvoiceTax
		For Each dTaxPercentage As Object In htTaxSum.Keys
			TaxPercentage = Conversions.ConvDec(dTaxPercentage, 0D)
			TaxSum = Conversions.ConvDec(htTaxSum(dTaxPercentage), 0D)
			oInvoiceTax = New InvoiceTax
			' Only the key is set here, not the Invoice reference, so the new object is not yet in
			' any invoice's InvoiceTaxes set.
			oInvoiceTax.InvoiceNumber = oInvoice.InvoiceNumber
			oInvoiceTax.InvoiceTaxPercentage = TaxPercentage
			oInvoiceTax.InvoiceTaxSum = TaxSum
			oInvoiceTaxes.Add(oInvoiceTax)
		Next

		Return oInvoiceTaxes

	End Function

	Public Shared Sub CreateInvoiceTaxes(ByRef oDataContext As DataContext, oInvoice As Invoice)

		' Recalculation must come first so that the row tax sums being grouped are current.
		oInvoice.Recalculate(False)

		'Create:
		Dim oInvoiceTaxes As List(Of InvoiceTax) = GetInvoiceTaxes(oInvoice)

		'Delete old and insert new:
		oInvoice.InvoiceTaxes.Clear()
		' The replacement only changes the object graph; nothing reaches the database until the
		' caller submits its context.
		oInvoice.InvoiceTaxes.AddRange(oInvoiceTaxes)

	End Sub

	''' <summary>
	''' LINQ to SQL finds this method by name and calls it for each insert, update or delete during
	''' SubmitChanges, so any EditDateTime and EditUser set on the object are cleared before the row
	''' is written.
	''' </summary>
	Private Sub OnValidate(ByVal action As ChangeAction)
		Me.EditDateTime = Nothing
		Me.EditUser = Nothing
	End Sub

End Class

''' <summary>
''' Lookup row keyed by a manually assigned number, not an identity, which is referenced by
''' contract, sales and purchase invoices.
''' </summary>
<Table(Name:="dbo.InvoiceMethods")> _
Public Class InvoiceMethod
	Inherits cBaseLinq
	Implements INotifyPropertyChanging, INotifyPropertyChanged

	Private _InvoiceMethodNumber As Integer

	Private _InvoiceMethodDescription As String

	Private _ContractInvoices As EntitySet(Of ContractInvoice)

	Private _Invoices As EntitySet(Of Invoice)

	Private _PurchaseInvoices As EntitySet(Of PurchaseInvoice)

	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

	Public Sub New()
		MyBase.New()
		' The callbacks run when an entity is added to or removed from a set, and they set or
		' clear that child's InvoiceMethod back-reference.
		Me._ContractInvoices = New EntitySet(Of ContractInvoice)(AddressOf Me.attach_ContractInvoices, AddressOf Me.detach_ContractInvoices)
		Me._Invoices = New EntitySet(Of Invoice)(AddressOf Me.attach_Invoices, AddressOf Me.detach_Invoices)
		Me._PurchaseInvoices = New EntitySet(Of PurchaseInvoice)(AddressOf Me.attach_PurchaseInvoices, AddressOf Me.detach_PurchaseInvoices)
	End Sub

	<Column(Storage:="_InvoiceMethodNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property InvoiceMethodNumber() As Integer
		Get
			Return Me._InvoiceMethodNumber
		End Get
		Set(ByVal value As Integer)
			If ((Me._InvoiceMethodNumber = value) = False) Then
				Me.SendPropertyChanging()
				Me._InvoiceMethodNumber = value
				Me.SendPropertyChanged("InvoiceMethodNumber")
			End If
		End Set
	End Property

	<Column(Storage:="_InvoiceMethodDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property InvoiceMethodDescription() As String
		Get
			Return Me._InvoiceMethodDescription
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._InvoiceMethodDescription, value) = False) Then
				Me.SendPropertyChanging()
				Me._InvoiceMethodDescription = value
				Me.SendPropertyChanged("InvoiceMethodDescription")
			End If
		End Set
	End Property

	<Association(Name:="InvoiceMethod_ContractInvoice", Storage:="_ContractInvoices", ThisKey:="InvoiceMethodNumber", OtherKey:="InvoiceMethodNumber")> _
	Public Property ContractInvoices() As EntitySet(Of ContractInvoice)
		Get
			Return Me._ContractInvoices
		End Get
		Set(ByVal value As EntitySet(Of ContractInvoice))
			' Assign replaces the contents of the existing set rather than the set object, so the
			' attach and detach callbacks stay wired.
			Me._ContractInvoices.Assign(value)
		End Set
	End Property

	<Association(Name:="InvoiceMethod_Invoice", Storage:="_Invoices", ThisKey:="InvoiceMethodNumber", OtherKey:="InvoiceMethodNumber")> _
	Public Property Invoices() As EntitySet(Of Invoice)
		Get
			Return Me._Invoices
		End Get
		Set(ByVal value As EntitySet(Of Invoice))
			Me._Invoices.Assign(value)
		End Set
	End Property

	<Association(Name:="InvoiceMethod_PurchaseInvoice", Storage:="_PurchaseInvoices", ThisKey:="InvoiceMethodNumber", OtherKey:="InvoiceMethodNumber")> _
	Public Property PurchaseInvoices() As EntitySet(Of PurchaseInvoice)
		Get
			Return Me._PurchaseInvoices
		End Get
		Set(ByVal value As EntitySet(Of PurchaseInvoice))
			Me._PurchaseInvoices.Assign(value)
		End Set
	End Property

	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing) = False) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub

	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Me.PropertyChangedEvent Is Nothing) = False) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub

	Private Sub attach_ContractInvoices(ByVal entity As ContractInvoice)
		' Raising Changing on this parent before the child's reference moves lets the tracker see
		' the parent as modified; the other attach and detach methods follow the same order.
		Me.SendPropertyChanging()
		entity.InvoiceMethod = Me
	End Sub

	Private Sub detach_ContractInvoices(ByVal entity As ContractInvoice)
		Me.SendPropertyChanging()
		entity.InvoiceMethod = Nothing
	End Sub

	Private Sub attach_Invoices(ByVal entity As Invoice)
		Me.SendPropertyChanging()
		entity.InvoiceMethod = Me
	End Sub

	Private Sub detach_Invoices(ByVal entity As Invoice)
		Me.SendPropertyChanging()
		entity.InvoiceMethod = Nothing
	End Sub

	Private Sub attach_PurchaseInvoices(ByVal entity As PurchaseInvoice)
		Me.SendPropertyChanging()
		entity.InvoiceMethod = Me
	End Sub

	Private Sub detach_PurchaseInvoices(ByVal entity As PurchaseInvoice)
		Me.SendPropertyChanging()
		entity.InvoiceMethod = Nothing
	End Sub

	''' <summary>
	''' Deferred query over the whole table; it runs each time it is enumerated.
	''' </summary>
	Public Shared Function GetAllRecords(ByRef oDataContext As DataContext) As IQueryable(Of InvoiceMethod)
		Return From d In CType(oDataContext, DatabaseDataContext).InvoiceMethods
	End Function

	Public Shared Function GetDefaultPaymentTerm(ByRef oDataContext As DataContext) As InvoiceMethod
		' Picks the row with the lowest InvoiceMethodNumber, for example 1 from numbers 1, 2 and
		' 5, and returns Nothing when the table is empty.
		Return (From p In CType(oDataContext, DatabaseDataContext).InvoiceMethods Order By p.InvoiceMethodNumber).FirstOrDefault
	End Function

End Class
