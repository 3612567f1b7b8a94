' Maps the dbo.CompanyEInvoice table for LINQ to SQL: each instance is one row of company
' e-invoicing details, keyed by CompanyEInvoiceName. It holds bank, VAT, address, contact and
' audit columns. Shared query helpers reach the table by casting the given DataContext to
' DatabaseDataContext, so any other context type throws InvalidCastException. The first row found
' is kept in a shared cache as the default record. Every setter skips unchanged values, then
' raises PropertyChanging, stores the value and raises PropertyChanged, which is how the change
' tracker learns of edits before SubmitChanges.
Imports BaseLinqLib
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' The table name here must match the database exactly, because LINQ to SQL builds its SELECT,
''' INSERT and UPDATE statements from this mapping.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CompanyEInvoice")> _
Public Class CompanyEInvoice
	Inherits cBaseLinq
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

#Region "Extended variables"
	'Default
	Private Shared m_oDefaultCompanyEInvoice As CompanyEInvoice = Nothing
	''' <summary>
	''' The cache is shared by every caller and every context. The context is used only on a read
	''' that finds the cache empty. After that, the cached entity is returned whatever context is
	''' passed, even one from another or disposed context. The setter ignores the argument.
	''' </summary>
	Public Shared Property _DefaultCompanyEInvoice(oDataContext As DataContext) As CompanyEInvoice
		Get
			' An empty table makes the query return Nothing, so the cache stays empty and each
			' read queries again until a row exists.
			If m_oDefaultCompanyEInvoice Is Nothing Then
				m_oDefaultCompanyEInvoice = GetDefaultCompanyEInvoice(oDataContext)
			End If
			Return m_oDefaultCompanyEInvoice
		End Get
		Set(value As CompanyEInvoice)
			' Setting Nothing clears the cache, so the next read reloads from whichever context it
			' is given.
			m_oDefaultCompanyEInvoice = value
		End Set
	End Property

#End Region 'Extended Variables

#Region "Table Get Methods"
	''' <summary>
	''' The result is a deferred query. It runs only when the caller enumerates it, so the context
	''' must still be open then, and each new enumeration queries the database again.
	''' </summary>
	Public Shared Function GetAllRecords(ByRef oDataContext As DataContext) As IEnumerable(Of CompanyEInvoice)
		Dim oCompanyEInvoices = From c In DirectCast(oDataContext, DatabaseDataContext).CompanyEInvoices Select c
		Return oCompanyEInvoices
	End Function

	''' <summary>
	''' No ordering is applied, so with several rows the database decides which one comes first. On
	''' an empty table FirstOrDefault returns Nothing rather than throwing.
	''' </summary>
	Public Shared Function GetDefaultCompanyEInvoice(ByRef oDataContext As DataContext) As CompanyEInvoice
		Dim oCompanyEInvoice = (From c In DirectCast(oDataContext, DatabaseDataContext).CompanyEInvoices Select c).FirstOrDefault()
		Return oCompanyEInvoice
	End Function

#End Region 'Table Get Methods

#Region "Basic Properties"
	Private _CompanyEInvoiceName As String
	''' <summary>
	''' Storage names the private field, so rows loaded from the database are written straight into
	''' it, bypassing the setter and its events. UpdateCheck.Never, used on every column here, keeps
	''' the column out of optimistic-concurrency checks, so a later submit overwrites earlier ones.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceName", DbType:="NVarChar(50) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceName() As String
		Get
			Return Me._CompanyEInvoiceName
		End Get
		Set(ByVal value As String)
			' The shared String.Equals accepts Nothing on either side. For example, assigning "A"
			' over "A" raises no events, but assigning "" over Nothing counts as a change, because
			' String.Equals(Nothing, "") is False.
			If (String.Equals(Me._CompanyEInvoiceName, value) = False) Then
				' The changing event must fire before the field is written so the change tracker
				' can record the original value first.
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceName = value
				Me.SendPropertyChanged("CompanyEInvoiceName")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceBankAccountBankName As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceBankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceBankAccountBankName() As String
		Get
			Return Me._CompanyEInvoiceBankAccountBankName
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceBankAccountBankName, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceBankAccountBankName = value
				Me.SendPropertyChanged("CompanyEInvoiceBankAccountBankName")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceBankAccountBic As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceBankAccountBic", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceBankAccountBic() As String
		Get
			Return Me._CompanyEInvoiceBankAccountBic
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceBankAccountBic, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceBankAccountBic = value
				Me.SendPropertyChanged("CompanyEInvoiceBankAccountBic")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceBankAccountIBAN As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceBankAccountIBAN", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceBankAccountIBAN() As String
		Get
			Return Me._CompanyEInvoiceBankAccountIBAN
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceBankAccountIBAN, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceBankAccountIBAN = value
				Me.SendPropertyChanged("CompanyEInvoiceBankAccountIBAN")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceVatRegistrationNumber As String
	''' <summary>
	''' Only this column is VarChar(15), so a value longer than 15 characters is rejected by the
	''' database at submit time, not here.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceVatRegistrationNumber() As String
		Get
			Return Me._CompanyEInvoiceVatRegistrationNumber
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceVatRegistrationNumber, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceVatRegistrationNumber = value
				Me.SendPropertyChanged("CompanyEInvoiceVatRegistrationNumber")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceStreetAddress As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceStreetAddress", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceStreetAddress() As String
		Get
			Return Me._CompanyEInvoiceStreetAddress
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceStreetAddress, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceStreetAddress = value
				Me.SendPropertyChanged("CompanyEInvoiceStreetAddress")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceCity As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceCity", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceCity() As String
		Get
			Return Me._CompanyEInvoiceCity
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceCity, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceCity = value
				Me.SendPropertyChanged("CompanyEInvoiceCity")
			End If
		End Set
	End Property

	Private _CompanyEInvoicePostalCode As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoicePostalCode", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoicePostalCode() As String
		Get
			Return Me._CompanyEInvoicePostalCode
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoicePostalCode, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoicePostalCode = value
				Me.SendPropertyChanged("CompanyEInvoicePostalCode")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceOVT As String
	''' <summary>
	''' The value is stored and tracked like the other NVarChar(50) text columns, with no checks on
	''' its content.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceOVT", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceOVT() As String
		Get
			Return Me._CompanyEInvoiceOVT
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceOVT, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceOVT = value
				Me.SendPropertyChanged("CompanyEInvoiceOVT")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceOperator As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceOperator", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceOperator() As String
		Get
			Return Me._CompanyEInvoiceOperator
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceOperator, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceOperator = value
				Me.SendPropertyChanged("CompanyEInvoiceOperator")
			End If
		End Set
	End Property

	Private _CreatedDateTime As Date
	''' <summary>
	''' IsDbGenerated makes LINQ to SQL leave this column out of the INSERT and read the database's
	''' value back after submit. A value set in code before inserting is therefore never sent.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property CreatedDateTime() As Date
		Get
			Return Me._CreatedDateTime
		End Get
		Set(ByVal value As Date)
			' Date is a value type, so the equality test compares the values themselves.
			' Re-assigning the same timestamp does not mark the entity changed.
			If ((Me._CreatedDateTime = value) = False) Then
				Me.SendPropertyChanging()
				Me._CreatedDateTime = value
				Me.SendPropertyChanged("CreatedDateTime")
			End If
		End Set
	End Property

	Private _CreatedUser As String
	''' <summary>
	''' This column is also database-generated and cannot be null, so new rows get their creator
	''' from the database's default, not from this property.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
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

	Private _EditDateTime As Nullable(Of Date)
	''' <summary>
	''' Unlike the created columns, the edit columns are ordinary nullable columns. Code that
	''' changes a record must fill them itself, because nothing in this class does.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
	Public Property EditDateTime() As Nullable(Of Date)
		Get
			Return Me._EditDateTime
		End Get
		Set(ByVal value As Nullable(Of Date))
			' Nullable.Equals treats two empty values as equal, and an empty value as different
			' from any date. Clearing an already empty value therefore raises nothing.
			If (Me._EditDateTime.Equals(value) = False) Then
				Me.SendPropertyChanging()
				Me._EditDateTime = value
				Me.SendPropertyChanged("EditDateTime")
			End If
		End Set
	End Property

	Private _EditUser As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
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

	Private _CompanyEInvoicePhoneNumber As String
	''' <summary>
	''' Phone number and email address are VarChar(50), not NVarChar like the address columns, so
	''' they are limited to 50 characters of the column's non-Unicode encoding.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoicePhoneNumber", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoicePhoneNumber() As String
		Get
			Return Me._CompanyEInvoicePhoneNumber
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoicePhoneNumber, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoicePhoneNumber = value
				Me.SendPropertyChanged("CompanyEInvoicePhoneNumber")
			End If
		End Set
	End Property

	Private _CompanyEInvoiceEmailAddress As String
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyEInvoiceEmailAddress", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property CompanyEInvoiceEmailAddress() As String
		Get
			Return Me._CompanyEInvoiceEmailAddress
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._CompanyEInvoiceEmailAddress, value) = False) Then
				Me.SendPropertyChanging()
				Me._CompanyEInvoiceEmailAddress = value
				Me.SendPropertyChanged("CompanyEInvoiceEmailAddress")
			End If
		End Set
	End Property

#End Region 'Basic Properties


#Region "Extended methods"

#End Region 'Extended Methods

#Region "INotifyPropertyChanging Members"
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

	''' <summary>
	''' One shared instance with an empty property name is reused for every changing notification.
	''' It signals that some property is about to change without allocating new arguments on each
	''' set.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	Protected Overridable Sub SendPropertyChanging()
		' PropertyChangingEvent is the hidden delegate field Visual Basic creates for the event.
		' Testing it skips the call entirely when no tracker or listener is attached.
		If (Me.PropertyChangingEvent IsNot Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
#End Region

#Region "INotifyPropertyChanged Members"
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	''' <summary>
	''' Each setter passes its own property name as a literal, so renaming a property without
	''' updating that string would report the old name to listeners.
	''' </summary>
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If (Me.PropertyChangedEvent IsNot Nothing) Then
			' New arguments are built on each call, carrying the exact property name so listeners
			' can tell which column changed.
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
#End Region

End Class
