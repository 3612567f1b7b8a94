' Maps one row of the dbo.Company table for LINQ to SQL and keeps one cached default company for
' the whole process. Each mapped property keeps its value in the private field named by the Column
' attribute's Storage. Its setter raises PropertyChanging before and PropertyChanged after a real
' change, which is how the DataContext learns that the entity must be updated on SubmitChanges.
' The shared _DefaultCompany property loads the first Company row through GetDefaultCompany on its
' first read and returns that same instance to later callers. IsApixActivated reads four of the
' mapped string columns to decide whether all of them are filled in.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib
Imports System.Linq
Imports System.Linq.Expressions


''' <summary>
''' Object implementation for table "Company"
''' </summary>
<Table(Name:="dbo.Company")>
Public Class Company
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Shared by all instances and all DataContexts. Once filled it is not reloaded unless a caller
    ''' assigns to _DefaultCompany, so assigning Nothing makes the next read query the database
    ''' again.
    ''' </summary>
    Private Shared m_oDefaultCompany As Company = Nothing
    Public Shared Property _DefaultCompany(ByVal oDataContext As DataContext) As Company
        Get
            ' The passed DataContext is used only while the cache is empty. Later reads return the
            ' cached entity even when a different context is passed. If the table has no rows the
            ' cache stays Nothing, and every read queries again.
            If m_oDefaultCompany Is Nothing Then
                m_oDefaultCompany = Company.GetDefaultCompany(oDataContext)
            End If
            Return m_oDefaultCompany
        End Get
        Set(value As Company)
            m_oDefaultCompany = value
        End Set
    End Property

    ''' <summary>
    ''' DirectCast throws InvalidCastException when the context is not a DatabaseDataContext. There
    ''' is no ordering, so "first" is whichever row the database returns first, and an empty table
    ''' gives Nothing. The ByRef parameter is never reassigned.
    ''' </summary>
    Public Shared Function GetDefaultCompany(ByRef oDataContext As DataContext) As Company
        Dim oDatabase As DatabaseDataContext = DirectCast(oDataContext, DatabaseDataContext)
        Return (From c As Company In oDatabase.Companies Select c).FirstOrDefault()
    End Function

    Public Function IsApixActivated() As Boolean
        ' VB's string <> treats Nothing the same as an empty string, so one Null or empty column
        ' makes the result False, while a value of only spaces counts as filled. And, unlike
        ' AndAlso, evaluates all four comparisons.
        Return Me.CompanyApixTransferId <> "" And Me.CompanyApixUserName <> "" And Me.CompanyApixTransferKey <> "" And Me.CompanyApixUniqueCompanyID <> ""
    End Function


    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    ''' <summary>
    ''' Raised before the field is written, so a change tracker listening to PropertyChanging can
    ''' record the original values first.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub
    ''' <summary>
    ''' One shared instance with an empty property name is reused for every change. PropertyChanging
    ''' listeners therefore learn only that some property is about to change, not which one.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' A new PropertyChangedEventArgs is created on each call so it can carry the name of the
    ''' property that changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Private _CompanyName As String

    Private _CompanyAddress1 As String

    Private _CompanyAddress2 As String

    Private _BankAccountBankName As String

    Private _BankAccountNumber As String

    Private _BankAccountBic As String

    Private _BankAccountIBAN As String

    Private _CompanyVatRegistrationNumber As String

    Private _CreatedDateTime As Date

    Private _CreatedUser As String

    Private _EditDateTime? As Date

    Private _EditUser As String

    Private _CompanyDatabaseVersion As Integer

    Private _CompanyVatObligated As Boolean

    Private _CompanyApixUserName As String

    Private _CompanyApixTransferKey As String

    Private _CompanyApixTransferId As String

    Private _CompanyApixUniqueCompanyID As String

    ''' <summary>
    ''' Primary key column. UpdateCheck.Never on this and every other column means LINQ to SQL puts
    ''' no column values in the WHERE clause of an UPDATE, so changes made elsewhere since loading
    ''' are not detected as conflicts.
    ''' </summary>
    <Column(Storage:="_CompanyName", DbType:="NVarChar(50) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyName() As String
        Get
            Return Me._CompanyName
        End Get
        Set(ByVal value As String)
            ' String.Equals is ordinal and case-sensitive, and it treats Nothing and "" as
            ' different. Changing "abc" to "ABC", or Nothing to "", raises both events and marks
            ' the entity changed, while assigning the same value raises nothing. The other string
            ' setters follow this pattern.
            If (String.Equals(Me._CompanyName, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyName = value
                Me.SendPropertyChanged("CompanyName")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyAddress1() As String
        Get
            Return Me._CompanyAddress1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyAddress1, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyAddress1 = value
                Me.SendPropertyChanged("CompanyAddress1")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyAddress2() As String
        Get
            Return Me._CompanyAddress2
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyAddress2, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyAddress2 = value
                Me.SendPropertyChanged("CompanyAddress2")
            End If
        End Set
    End Property

    <Column(Storage:="_BankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property BankAccountBankName() As String
        Get
            Return Me._BankAccountBankName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BankAccountBankName, value) = False) Then
                Me.SendPropertyChanging()
                Me._BankAccountBankName = value
                Me.SendPropertyChanged("BankAccountBankName")
            End If
        End Set
    End Property

    <Column(Storage:="_BankAccountNumber", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property BankAccountNumber() As String
        Get
            Return Me._BankAccountNumber
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BankAccountNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._BankAccountNumber = value
                Me.SendPropertyChanged("BankAccountNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_BankAccountBic", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property BankAccountBic() As String
        Get
            Return Me._BankAccountBic
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BankAccountBic, value) = False) Then
                Me.SendPropertyChanging()
                Me._BankAccountBic = value
                Me.SendPropertyChanged("BankAccountBic")
            End If
        End Set
    End Property

    <Column(Storage:="_BankAccountIBAN", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property BankAccountIBAN() As String
        Get
            Return Me._BankAccountIBAN
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BankAccountIBAN, value) = False) Then
                Me.SendPropertyChanging()
                Me._BankAccountIBAN = value
                Me.SendPropertyChanged("BankAccountIBAN")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter does not check the 15-character column size, so a longer value is seen only by
    ''' the database when changes are submitted.
    ''' </summary>
    <Column(Storage:="_CompanyVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyVatRegistrationNumber() As String
        Get
            Return Me._CompanyVatRegistrationNumber
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyVatRegistrationNumber = value
                Me.SendPropertyChanged("CompanyVatRegistrationNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated makes LINQ to SQL leave this column out of INSERT statements and read the
    ''' database's value back after the insert, so a value set here before inserting is not stored.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(ByVal value As Date)
            If (Me._CreatedDateTime <> value) Then
                Me.SendPropertyChanging()
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also database-generated, so a value assigned before insert is replaced by the one the
    ''' database produces. CanBeNull False marks the column as non-null for LINQ to SQL.
    ''' </summary>
    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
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

    <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime() As Date?
        Get
            Return Me._EditDateTime
        End Get
        Set(ByVal value As Date?)
            ' Nullable Equals counts two Nothing values as equal and Nothing against a date as
            ' different, so clearing the date raises the events.
            If (Me._EditDateTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property

    <Column(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <Column(Storage:="_CompanyDatabaseVersion", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyDatabaseVersion() As Integer
        Get
            Return Me._CompanyDatabaseVersion
        End Get
        Set(ByVal value As Integer)
            ' (a = b) = False is the same test as a <> b, so the events are raised only for a
            ' different number.
            If ((Me._CompanyDatabaseVersion = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CompanyDatabaseVersion = value
                Me.SendPropertyChanged("CompanyDatabaseVersion")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyVatObligated", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyVatObligated() As Boolean
        Get
            Return Me._CompanyVatObligated
        End Get
        Set(ByVal value As Boolean)
            If ((Me._CompanyVatObligated = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CompanyVatObligated = value
                Me.SendPropertyChanged("CompanyVatObligated")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This column and the three that follow are the ones IsApixActivated requires to be non-empty.
    ''' </summary>
    <Column(Storage:="_CompanyApixUserName", DbType:="NVarChar(75)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyApixUserName() As String
        Get
            Return Me._CompanyApixUserName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyApixUserName, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyApixUserName = value
                Me.SendPropertyChanged("CompanyApixUserName")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyApixTransferKey", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyApixTransferKey() As String
        Get
            Return Me._CompanyApixTransferKey
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyApixTransferKey, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyApixTransferKey = value
                Me.SendPropertyChanged("CompanyApixTransferKey")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyApixTransferId", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyApixTransferId() As String
        Get
            Return Me._CompanyApixTransferId
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyApixTransferId, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyApixTransferId = value
                Me.SendPropertyChanged("CompanyApixTransferId")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyApixUniqueCompanyID", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyApixUniqueCompanyID() As String
        Get
            Return Me._CompanyApixUniqueCompanyID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyApixUniqueCompanyID, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyApixUniqueCompanyID = value
                Me.SendPropertyChanged("CompanyApixUniqueCompanyID")
            End If
        End Set
    End Property
End Class
