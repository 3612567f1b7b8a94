' Maps one row of dbo.SalesOrderDeliveries to a LINQ to SQL entity that records an amount
' delivered against a sales order row and, optionally, the invoice that billed it. Every mapped
' setter compares the new value, raises PropertyChanging, stores the field, then raises
' PropertyChanged. The SalesOrderRow and Invoice references each share a key column with a scalar
' property, and their setters keep the key, the reference and the other side's
' SalesOrderDeliveries collection consistent. DeliverSalesOrderRow builds a delivery through those
' setters and then inserts it. GetAllRecords is the base query that GetRecordBySalesOrderRowNumber
' filters further.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.ComponentModel
Imports System
Imports System.Collections.Generic
Imports CommonLib
Imports BaseLinqLib

<Table(Name:="dbo.SalesOrderDeliveries")>
Public Class SalesOrderDelivery
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' A single shared instance is used, so PropertyChanging listeners never receive a property
    ''' name.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _SalesOrderDeliveryID As Integer

    Private _SalesOrderRowNumber As Integer

    Private _SalesOrderDeliveryAmount As Decimal

    Private _CreatedDateTime As Date

    Private _CreatedUser As String

    Private _EditDateTime As Nullable(Of Date)

    Private _EditUser As String

    Private _InvoiceNumber As Nullable(Of Integer)

    Private _InvoiceDate As Nullable(Of Date)

    Private _SalesOrderRow As EntityRef(Of SalesOrderRow)

    Private _Invoice As EntityRef(Of Invoice)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        MyBase.New()
        Me._SalesOrderRow = New EntityRef(Of SalesOrderRow)()
        Me._Invoice = New EntityRef(Of Invoice)()
        ' OnCreated runs only after both EntityRef fields exist, so its setters can rely on them.
        Me.OnCreated()
    End Sub

    <Column(Storage:="_SalesOrderDeliveryID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderDeliveryID() As Integer
        Get
            Return Me._SalesOrderDeliveryID
        End Get
        Set(ByVal value As Integer)
            If Not (Me._SalesOrderDeliveryID = value) Then
                Me.SendPropertyChanging()
                Me._SalesOrderDeliveryID = value
                Me.SendPropertyChanged("SalesOrderDeliveryID")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderRowNumber() As Integer
        Get
            Return Me._SalesOrderRowNumber
        End Get
        Set(ByVal value As Integer)
            If Not (Me._SalesOrderRowNumber = value) Then
                ' After SalesOrderRow has been loaded or assigned, this key is read-only.
                ' Assigning SalesOrderRow instead updates it.
                If Me._SalesOrderRow.HasLoadedOrAssignedValue() Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging()
                Me._SalesOrderRowNumber = value
                Me.SendPropertyChanged("SalesOrderRowNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column is NOT NULL, so the amount is a plain Decimal here, with Money's four-decimal
    ''' storage.
    ''' </summary>
    <Column(Storage:="_SalesOrderDeliveryAmount", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderDeliveryAmount() As Decimal
        Get
            Return Me._SalesOrderDeliveryAmount
        End Get
        Set(ByVal value As Decimal)
            If (Me._SalesOrderDeliveryAmount <> value) Then
                Me.SendPropertyChanging()
                Me._SalesOrderDeliveryAmount = value
                Me.SendPropertyChanged("SalesOrderDeliveryAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated columns are left out of the INSERT, so the value OnCreated puts here only
    ''' fills the object until the database value is read back.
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

    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return Me._CreatedUser
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CreatedUser, value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CreatedUser = value
                Me.SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property

    <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime() As Nullable(Of Date)
        Get
            Return Me._EditDateTime
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not (Me._EditDateTime.Equals(value)) Then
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
            If (String.Equals(Me._EditUser, value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._EditUser = value
                Me.SendPropertyChanged("EditUser")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNumber() As Nullable(Of Integer)
        Get
            Return Me._InvoiceNumber
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If Not (Me._InvoiceNumber.Equals(value)) Then
                ' Same rule as SalesOrderRowNumber. Once Invoice is loaded or assigned, change the
                ' invoice through that property.
                If Me._Invoice.HasLoadedOrAssignedValue() Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceDate() As Nullable(Of Date)
        Get
            Return Me._InvoiceDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not (Me._InvoiceDate.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._InvoiceDate = value
                Me.SendPropertyChanged("InvoiceDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeleteOnNull makes LINQ to SQL delete this delivery on submit if its SalesOrderRow is set to
    ''' Nothing. The CASCADE rule describes the database constraint.
    ''' </summary>
    <Association(Name:="SalesOrderRow_SalesOrderDelivery", Storage:="_SalesOrderRow", ThisKey:="SalesOrderRowNumber", OtherKey:="SalesOrderRowNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property SalesOrderRow() As SalesOrderRow
        Get
            Return Me._SalesOrderRow.Entity
        End Get
        Set(ByVal value As SalesOrderRow)
            Dim previousValue As SalesOrderRow = Me._SalesOrderRow.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._SalesOrderRow.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._SalesOrderRow.Entity = Nothing
                    previousValue.SalesOrderDeliveries.Remove(Me)
                End If
                Me._SalesOrderRow.Entity = value
                If (Not (value) Is Nothing) Then
                    value.SalesOrderDeliveries.Add(Me)
                    Me._SalesOrderRowNumber = value.SalesOrderRowNumber
                Else
                    ' The key is a non-nullable Integer, so assigning Nothing stores 0 rather than
                    ' null.
                    Me._SalesOrderRowNumber = Nothing
                End If
                Me.SendPropertyChanged("SalesOrderRow")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Optional link to an invoice. Clearing it leaves InvoiceNumber null, matching the nullable
    ''' key column.
    ''' </summary>
    <Association(Name:="Invoice_SalesOrderDelivery", Storage:="_Invoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property Invoice() As Invoice
        Get
            Return Me._Invoice.Entity
        End Get
        Set(ByVal value As Invoice)
            Dim previousValue As Invoice = Me._Invoice.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Invoice.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Invoice.Entity = Nothing
                    previousValue.SalesOrderDeliveries.Remove(Me)
                End If
                Me._Invoice.Entity = value
                If (Not (value) Is Nothing) Then
                    value.SalesOrderDeliveries.Add(Me)
                    Me._InvoiceNumber = value.InvoiceNumber
                Else
                    ' On a Nullable(Of Integer), Nothing is null, so clearing Invoice leaves no
                    ' invoice key.
                    Me._InvoiceNumber = Nothing
                End If
                Me.SendPropertyChanged("Invoice")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) _
                    = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Me.PropertyChangedEvent Is Nothing) _
                    = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Returns a deferred query that runs only when enumerated. The CType cast throws if the
    ''' context is not a DatabaseDataContext.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DataContext) As IQueryable(Of SalesOrderDelivery)
        Dim dtc As DatabaseDataContext = CType(oDataContext, DatabaseDataContext)
        Return From s In dtc.SalesOrderDeliveries Select s
    End Function

    Private Sub OnCreated()
        ' Now() is local time. Because the column is database-generated, this value is not sent on
        ' insert.
        Me.CreatedDateTime = Now()
        ' The placeholder gives the non-null CreatedUser a value in memory before the database
        ' supplies the real one.
        Me.CreatedUser = "-"
    End Sub

    Private Sub OnValidate(ByVal action As ChangeAction)
    End Sub

    ''' <summary>
    ''' Records a delivery of dAmountToBeDelivered against oSalesOrderRow. The amount comes from the
    ''' parameter, not from the row. For example, a row whose AmountToBeDelivered is 5, called with
    ''' 5, yields a delivery of 5 and leaves the row at 0.
    ''' </summary>
    Public Shared Function DeliverSalesOrderRow(ByRef oSalesOrderRow As SalesOrderRow, dAmountToBeDelivered As Decimal, oDataContext As DataContext) As SalesOrderDelivery
        Dim delivery = New SalesOrderDelivery
        delivery.SalesOrderDeliveryAmount = ConvDec(dAmountToBeDelivered, 0D)
        ' Assigning through the association property adds the delivery to the row's
        ' SalesOrderDeliveries and copies SalesOrderRowNumber, so the key is set before the
        ' insert.
        delivery.SalesOrderRow = oSalesOrderRow
        ' The invoice date is stamped now, while InvoiceNumber stays null.
        delivery.InvoiceDate = Now()
        ' The row's pending amount is reset regardless of the amount passed in.
        oSalesOrderRow.AmountToBeDelivered = 0
        cBaseLinq.Insert(oDataContext, delivery)
        Return delivery
    End Function

    ''' <summary>
    ''' The Where clause is composed onto the IQueryable, so the filter is part of the query sent to
    ''' the database. The declared return type is IEnumerable, so any further LINQ a caller applies
    ''' to it runs in memory.
    ''' </summary>
    Public Shared Function GetRecordBySalesOrderRowNumber(ByRef oDataContext As DataContext, iSalesOrderRowNumber As Integer) As IEnumerable(Of SalesOrderDelivery)
        Return From s In GetAllRecords(oDataContext) Where s.SalesOrderRowNumber = iSalesOrderRowNumber Select s
    End Function

End Class
