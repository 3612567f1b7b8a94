' Maps the dbo.Contracts table to a LINQ to SQL entity that reports its own edits and links to one
' Customer and to many ContractInvoice rows. Every shared lookup is built on GetAllRecords, so
' each one returns a deferred query on the caller's data context that runs only when enumerated or
' when FirstOrDefault is called. CreateNewContract and Duplicate build new rows and pass them to
' Insert. Each column setter raises PropertyChanging before writing and PropertyChanged after, and
' only when the value really differs, which is how the DataContext's change tracker learns of
' edits. The Customer and ContractInvoices associations keep both ends of each relationship in
' step.
Imports CommonLib.Conversions
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports BaseLinqLib

<Table(Name:="dbo.Contracts")>
Public Class Contract
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _ContractID As Integer
    Private _CustomerNumber As Nullable(Of Integer)
    Private _ContractDateStart As Nullable(Of Date)
    Private _ContractDateEnd As Nullable(Of Date)
    Private _ContractIsActive As Boolean
    Private _ContractDescription As String
    Private _ContractInfo As String
    Private _ContractInvoicingPeriodMonths As Nullable(Of Decimal)
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    Private _ContractInvoices As EntitySet(Of ContractInvoice)
    Private _Customer As EntityRef(Of Customer)

    ''' <summary>
    ''' Joins CustomerName1 and CustomerName2 with a space, then trims, so "Acme" and "" give "Acme"
    ''' and not "Acme ". With no linked customer the result is "". Reading Customer can load the
    ''' related row through the EntityRef.
    ''' </summary>
    Public ReadOnly Property CustomerName As String
        Get
            If Customer IsNot Nothing Then
                Return ConvStr(Customer.CustomerName1 & " " & Customer.CustomerName2, "").Trim
            End If
            Return ""
        End Get

    End Property

    ''' <summary>
    ''' Unfiltered base query. Every other lookup here starts from it, so a condition added here
    ''' applies to all of them.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Contract)
        'Tilføj evt. krav i denne function. fxKundenr minCustomerNumber ect.
        Return (From c In oDataContext.Contracts
                )
    End Function

    ''' <summary>
    ''' Only the ContractID column is selected, because the projection is part of the query sent to
    ''' the database.
    ''' </summary>
    Public Shared Function GetAllContractIDs(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Integer)
        Return (From c In GetAllRecords(oDataContext)
                Select c.ContractID)
    End Function

    ''' <summary>
    ''' Returns Nothing when no row matches. ContractID is the primary key, so at most one row can
    ''' match.
    ''' </summary>
    Public Shared Function GetRecordByContractID(ByRef oDataContext As DatabaseDataContext, iContractID As Integer) As Contract
        Return (From c In GetAllRecords(oDataContext)
                Where c.ContractID = iContractID).FirstOrDefault
    End Function

    ''' <summary>
    ''' CustomerNumber is nullable, so rows with no customer never match any number.
    ''' </summary>
    Public Shared Function GetRecordsByCustomerID(ByRef oDataContext As DatabaseDataContext, iCustomerNumber As Integer) As IQueryable(Of Contract)
        Return From c In GetAllRecords(oDataContext)
               Where c.CustomerNumber = iCustomerNumber
    End Function

    ''' <summary>
    ''' Contains becomes a SQL IN list, so an empty list yields no rows.
    ''' </summary>
    Public Shared Function GetRecordsByContractNumbers(ByRef oDataContext As DatabaseDataContext, lstContractIDs As List(Of Integer)) As IQueryable(Of Contract)
        Return From c In GetAllRecords(oDataContext)
               Where lstContractIDs.Contains(c.ContractID)
    End Function


    ''' <summary>
    ''' The invoicing period starts at 1. ContractID stays 0 until the row is saved, because the
    ''' database generates it.
    ''' </summary>
    Public Shared Function CreateNewContract(ByRef oDataContext As DataContext) As Contract
        Dim oContract As New Contract
        oContract.ContractInvoicingPeriodMonths = 1
        Insert(oDataContext, oContract)
        Return oContract
    End Function

    ''' <summary>
    ''' The copy is created and passed to Insert first, and only then filled from this instance by
    ''' CopyProperties.
    ''' </summary>
    Public Function Duplicate(ByRef oDataContext As DataContext) As Contract
        Dim oNewContract As Contract = CreateNewContract(oDataContext)
        CopyProperties(oDataContext, oNewContract, True)
        Return oNewContract
    End Function


    ''' <summary>
    ''' Always returns True, whatever bOverride is.
    ''' </summary>
    Public Overrides Function StartEditing(Optional bOverride As Boolean = False) As Boolean
        Return True
    End Function
    Public Overloads Sub EndEditing()

    End Sub
    ''' <summary>
    ''' Only calls the empty EndEditing, so saving performs no extra work and oDataContext is
    ''' unused.
    ''' </summary>
    Public Overloads Sub DoSavingOperations(ByRef oDataContext As DataContext)
        EndEditing()
    End Sub

    ''' <summary>
    ''' Looks up this object's ContractID through the context from GetDatacontext(""), not through
    ''' the context that loaded this instance. Returns Nothing if the row no longer exists.
    ''' </summary>
    Public Function GetFreshObject() As Contract
        Dim oDatacontext As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oNewObjectFromDatabase As Contract = oDatacontext.Contracts.FirstOrDefault(Function(o) o.ContractID = ContractID)
        If oNewObjectFromDatabase IsNot Nothing Then
            Return oNewObjectFromDatabase
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' One shared instance with an empty property name is reused for every PropertyChanging event.
    ''' Listeners therefore cannot tell which property is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' The attach and detach callbacks fire when invoices are added to or removed from the set.
    ''' This keeps each invoice's Contract reference pointing at this object. _Customer starts as an
    ''' empty EntityRef with nothing loaded or assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _ContractInvoices = New EntitySet(Of ContractInvoice)(AddressOf attach_ContractInvoices, AddressOf detach_ContractInvoices)
        _Customer = CType(Nothing, EntityRef(Of Customer))
    End Sub

    ''' <summary>
    ''' The database assigns this identity key, and AutoSync.OnInsert copies the generated value
    ''' back after the insert.
    ''' </summary>
    <Column(Storage:="_ContractID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractID() As Integer
        Get
            Return _ContractID
        End Get
        Set(value As Integer)
            ' The guard means an unchanged assignment raises no events and does not mark the
            ' entity as modified.
            If ((_ContractID = value) = False) Then
                SendPropertyChanging()
                _ContractID = value
                SendPropertyChanged("ContractID")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerNumber() As Nullable(Of Integer)
        Get
            Return _CustomerNumber
        End Get
        Set(value As Nullable(Of Integer))
            ' Once the Customer reference has been loaded or assigned, changing the raw key would
            ' make the two disagree, so it throws. In that case the Customer property must be set
            ' instead.
            If (_CustomerNumber.Equals(value) = False) Then
                If _Customer.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                SendPropertyChanging()
                _CustomerNumber = value
                SendPropertyChanged("CustomerNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_ContractDateStart", DbType:="Date", UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractDateStart() As Nullable(Of Date)
        Get
            Return _ContractDateStart
        End Get
        Set(value As Nullable(Of Date))
            If (_ContractDateStart.Equals(value) = False) Then
                SendPropertyChanging()
                _ContractDateStart = value
                SendPropertyChanged("ContractDateStart")
            End If
        End Set
    End Property

    <Column(Storage:="_ContractDateEnd", DbType:="Date", UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractDateEnd() As Nullable(Of Date)
        Get
            Return _ContractDateEnd
        End Get
        Set(value As Nullable(Of Date))
            If (_ContractDateEnd.Equals(value) = False) Then
                SendPropertyChanging()
                _ContractDateEnd = value
                SendPropertyChanged("ContractDateEnd")
            End If
        End Set
    End Property

    <Column(Storage:="_ContractIsActive", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractIsActive() As Boolean
        Get
            Return _ContractIsActive
        End Get
        Set(value As Boolean)
            If ((_ContractIsActive = value) = False) Then
                SendPropertyChanging()
                _ContractIsActive = value
                SendPropertyChanged("ContractIsActive")
            End If
        End Set
    End Property

    <Column(Storage:="_ContractDescription", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractDescription() As String
        Get
            Return _ContractDescription
        End Get
        Set(value As String)
            If (String.Equals(_ContractDescription, value) = False) Then
                SendPropertyChanging()
                _ContractDescription = value
                SendPropertyChanged("ContractDescription")
            End If
        End Set
    End Property

    <Column(Storage:="_ContractInfo", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractInfo() As String
        Get
            Return _ContractInfo
        End Get
        Set(value As String)
            If (String.Equals(_ContractInfo, value) = False) Then
                SendPropertyChanging()
                _ContractInfo = value
                SendPropertyChanged("ContractInfo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The month count is stored in a Money column, so fractional values such as 0.5 are possible.
    ''' </summary>
    <Column(Storage:="_ContractInvoicingPeriodMonths", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractInvoicingPeriodMonths() As Nullable(Of Decimal)
        Get
            Return _ContractInvoicingPeriodMonths
        End Get
        Set(value As Nullable(Of Decimal))
            If (_ContractInvoicingPeriodMonths.Equals(value) = False) Then
                SendPropertyChanging()
                _ContractInvoicingPeriodMonths = value
                SendPropertyChanged("ContractInvoicingPeriodMonths")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column is marked database-generated, so LINQ to SQL does not send it on insert and the
    ''' database supplies the value.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return _CreatedDateTime
        End Get
        Set(value As Date)
            If ((_CreatedDateTime = value) = False) Then
                SendPropertyChanging()
                _CreatedDateTime = value
                SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also database-generated and not nullable, so a new Contract needs no value here before
    ''' saving.
    ''' </summary>
    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return _CreatedUser
        End Get
        Set(value As String)
            If (String.Equals(_CreatedUser, value) = False) Then
                SendPropertyChanging()
                _CreatedUser = value
                SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property

    <Association(Name:="Contract_ContractInvoice", Storage:="_ContractInvoices", ThisKey:="ContractID", OtherKey:="ContractID")>
    Public Property ContractInvoices() As EntitySet(Of ContractInvoice)
        Get
            Return _ContractInvoices
        End Get
        Set(value As EntitySet(Of ContractInvoice))
            ' Assign replaces the contents of the existing set rather than the set object, so its
            ' attach and detach callbacks stay wired.
            _ContractInvoices.Assign(value)
        End Set
    End Property

    <Association(Name:="Customer_Contract", Storage:="_Customer", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber", IsForeignKey:=True)>
    Public Property Customer() As Customer
        Get
            Return _Customer.Entity
        End Get
        Set(value As Customer)
            Dim previousValue As Customer = _Customer.Entity
            ' The setter also runs when the value is unchanged but nothing was loaded yet. For
            ' example, assigning Nothing to an unloaded reference still marks it assigned and
            ' clears CustomerNumber.
            If ((Object.Equals(previousValue, value) = False) OrElse (_Customer.HasLoadedOrAssignedValue = False)) Then
                SendPropertyChanging()
                ' The reference is cleared before this contract is removed from the old customer's
                ' Contracts. If that removal calls back into this setter with Nothing, the setter
                ' finds Nothing already there and does nothing.
                If ((previousValue Is Nothing) = False) Then
                    _Customer.Entity = Nothing
                    previousValue.Contracts.Remove(Me)
                End If
                _Customer.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Contracts.Add(Me)
                    ' The backing field is written directly, because the CustomerNumber setter
                    ' would throw now that the reference has a value.
                    _CustomerNumber = value.CustomerNumber
                Else
                    ' Clearing Customer also clears the foreign key, so the contract is saved with
                    ' a NULL customer.
                    _CustomerNumber = CType(Nothing, Nullable(Of Integer))
                End If
                SendPropertyChanged("Customer")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' PropertyChangingEvent is the hidden field behind the event, and it is Nothing when there are
    ''' no handlers.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((PropertyChangingEvent) Is Nothing) = False Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((PropertyChangedEvent) Is Nothing) = False Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Raising PropertyChanging on this contract first lets the change tracker record it before the
    ''' invoice's back-reference is set.
    ''' </summary>
    Private Sub attach_ContractInvoices(ByVal entity As ContractInvoice)
        SendPropertyChanging()
        entity.Contract = Me
    End Sub

    ''' <summary>
    ''' Clears the invoice's back-reference when the invoice leaves this contract's set.
    ''' </summary>
    Private Sub detach_ContractInvoices(ByVal entity As ContractInvoice)
        SendPropertyChanging()
        entity.Contract = Nothing
    End Sub

End Class
