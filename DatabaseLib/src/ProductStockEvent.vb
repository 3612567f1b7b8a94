' Maps one row of dbo.ProductStockEvents to a LINQ to SQL entity that records a product's stock,
' incoming and outgoing amounts before and after a change, with optional invoice, sales order and
' event-type references. Every mapped setter follows the same path: compare the new value, raise
' PropertyChanging, store the field, then raise PropertyChanged. The DataContext change tracker
' relies on that order to see edits. The event-type number column and the ProductStockEventType
' reference share one key and are kept in step by their setters. The shared LogProductStockChange
' method writes a new event through a DatabaseDataContext.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.ComponentModel
Imports System
Imports System.Collections.Generic
Imports CommonLib
Imports BaseLinqLib

<Table(Name:="dbo.ProductStockEvents")>
Public Class ProductStockEvent
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance serves every PropertyChanging notification, so listeners are told that
    ''' the object is about to change but never which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ProductStockEventID As Integer

    Private _ProductCode As String

    Private _ProductStockAmountNew As Nullable(Of Decimal)

    Private _ProductIncomingAmountNew As Nullable(Of Decimal)

    Private _ProductOutgoingAmountNew As Nullable(Of Decimal)

    Private _ProductStockAmountOld As Nullable(Of Decimal)

    Private _ProductIncomingAmountOld As Nullable(Of Decimal)

    Private _ProductOutgoingAmountOld As Nullable(Of Decimal)

    Private _InvoiceNumber As Nullable(Of Integer)

    Private _SalesOrderNumber As Nullable(Of Integer)

    Private _ProductStockEventTypeNumber As Nullable(Of Integer)

    Private _ProductStockEventTypeDescription As String

    Private _ProductStockEventSource As Integer

    Private _CreatedDateTime As Date

    Private _CreatedUser As String

    Private _ProductStockEventType As EntityRef(Of ProductStockEventType)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        MyBase.New()
        Me._ProductStockEventType = New EntityRef(Of ProductStockEventType)()
    End Sub

    ''' <summary>
    ''' Identity primary key. AutoSync.OnInsert makes LINQ to SQL read the database-assigned value
    ''' back into this property after the insert is submitted. UpdateCheck.Never is on every column
    ''' of this class, so no column takes part in optimistic concurrency checks.
    ''' </summary>
    <Column(Storage:="_ProductStockEventID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductStockEventID() As Integer
        Get
            Return Me._ProductStockEventID
        End Get
        Set(ByVal value As Integer)
            If Not (Me._ProductStockEventID = value) Then
                Me.SendPropertyChanging()
                Me._ProductStockEventID = value
                Me.SendPropertyChanged("ProductStockEventID")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductCode", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductCode() As String
        Get
            Return Me._ProductCode
        End Get
        Set(ByVal value As String)
            ' String.Equals is ordinal and case-sensitive. Changing "abc" to "ABC", or Nothing to
            ' "", counts as a change and raises both events.
            If (String.Equals(Me._ProductCode, value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._ProductCode = value
                Me.SendPropertyChanged("ProductCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Money column holds four decimal places, so extra digits set here are rounded by SQL
    ''' Server when the row is stored.
    ''' </summary>
    <Column(Storage:="_ProductStockAmountNew", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductStockAmountNew() As Nullable(Of Decimal)
        Get
            Return Me._ProductStockAmountNew
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' Nullable Equals treats two Nothing values as equal but Nothing and 0 as different.
            ' Decimal equality ignores scale, so setting 1.00 over a stored 1.0 raises no events.
            If Not (Me._ProductStockAmountNew.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._ProductStockAmountNew = value
                Me.SendPropertyChanged("ProductStockAmountNew")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductIncomingAmountNew", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductIncomingAmountNew() As Nullable(Of Decimal)
        Get
            Return Me._ProductIncomingAmountNew
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If Not (Me._ProductIncomingAmountNew.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._ProductIncomingAmountNew = value
                Me.SendPropertyChanged("ProductIncomingAmountNew")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductOutgoingAmountNew", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductOutgoingAmountNew() As Nullable(Of Decimal)
        Get
            Return Me._ProductOutgoingAmountNew
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If Not (Me._ProductOutgoingAmountNew.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._ProductOutgoingAmountNew = value
                Me.SendPropertyChanged("ProductOutgoingAmountNew")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductStockAmountOld", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductStockAmountOld() As Nullable(Of Decimal)
        Get
            Return Me._ProductStockAmountOld
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If Not (Me._ProductStockAmountOld.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._ProductStockAmountOld = value
                Me.SendPropertyChanged("ProductStockAmountOld")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductIncomingAmountOld", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductIncomingAmountOld() As Nullable(Of Decimal)
        Get
            Return Me._ProductIncomingAmountOld
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If Not (Me._ProductIncomingAmountOld.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._ProductIncomingAmountOld = value
                Me.SendPropertyChanged("ProductIncomingAmountOld")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductOutgoingAmountOld", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductOutgoingAmountOld() As Nullable(Of Decimal)
        Get
            Return Me._ProductOutgoingAmountOld
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If Not (Me._ProductOutgoingAmountOld.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._ProductOutgoingAmountOld = value
                Me.SendPropertyChanged("ProductOutgoingAmountOld")
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceNumber and SalesOrderNumber are plain nullable columns. No association is mapped for
    ''' them in this class, so no entity reference is kept in step with them.
    ''' </summary>
    <Column(Storage:="_InvoiceNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNumber() As Nullable(Of Integer)
        Get
            Return Me._InvoiceNumber
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If Not (Me._InvoiceNumber.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderNumber() As Nullable(Of Integer)
        Get
            Return Me._SalesOrderNumber
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If Not (Me._SalesOrderNumber.Equals(value)) Then
                Me.SendPropertyChanging()
                Me._SalesOrderNumber = value
                Me.SendPropertyChanged("SalesOrderNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductStockEventTypeNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductStockEventTypeNumber() As Nullable(Of Integer)
        Get
            Return Me._ProductStockEventTypeNumber
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If Not (Me._ProductStockEventTypeNumber.Equals(value)) Then
                ' Once the ProductStockEventType reference has been loaded or assigned, the raw
                ' key can no longer be changed directly. To change it after that, assign
                ' ProductStockEventType instead, which updates the key itself.
                If Me._ProductStockEventType.HasLoadedOrAssignedValue() Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging()
                Me._ProductStockEventTypeNumber = value
                Me.SendPropertyChanged("ProductStockEventTypeNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductStockEventTypeDescription", DbType:="VarChar(250)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductStockEventTypeDescription() As String
        Get
            Return Me._ProductStockEventTypeDescription
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ProductStockEventTypeDescription, value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._ProductStockEventTypeDescription = value
                Me.SendPropertyChanged("ProductStockEventTypeDescription")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductStockEventSource", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductStockEventSource() As Integer
        Get
            Return Me._ProductStockEventSource
        End Get
        Set(ByVal value As Integer)
            If Not (Me._ProductStockEventSource = value) Then
                Me.SendPropertyChanging()
                Me._ProductStockEventSource = value
                Me.SendPropertyChanged("ProductStockEventSource")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated means LINQ to SQL leaves this column out of the INSERT and the database
    ''' supplies it, so a value set in code before insert is not written.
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
    ''' Also database-generated. CanBeNull:=False tells LINQ to SQL that the column must not hold
    ''' null.
    ''' </summary>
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

    ''' <summary>
    ''' Foreign-key side of the link to ProductStockEventType. The setter keeps three things
    ''' consistent: this reference, the ProductStockEventTypeNumber key, and the ProductStockEvents
    ''' collection on both the old and the new type.
    ''' </summary>
    <Association(Name:="ProductStockEventType_ProductStockEvent", Storage:="_ProductStockEventType", ThisKey:="ProductStockEventTypeNumber", OtherKey:="ProductStockEventTypeNumber", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property ProductStockEventType() As ProductStockEventType
        Get
            Return Me._ProductStockEventType.Entity
        End Get
        Set(ByVal value As ProductStockEventType)
            Dim previousValue As ProductStockEventType = Me._ProductStockEventType.Entity
            ' The second test lets an unloaded reference be assigned even when the value equals
            ' the current one. For example, assigning Nothing to a fresh entity still runs, and
            ' the assignment to Entity then marks the reference as assigned.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._ProductStockEventType.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    ' Entity is cleared before leaving the old type's collection. If that removal
                    ' sets this property back, the reentrant call then finds nothing to change and
                    ' stops.
                    Me._ProductStockEventType.Entity = Nothing
                    previousValue.ProductStockEvents.Remove(Me)
                End If
                Me._ProductStockEventType.Entity = value
                If (Not (value) Is Nothing) Then
                    value.ProductStockEvents.Add(Me)
                    ' The key is copied from the new type, so ProductStockEventTypeNumber always
                    ' matches the referenced entity after assignment.
                    Me._ProductStockEventTypeNumber = value.ProductStockEventTypeNumber
                Else
                    ' Clearing the reference sets the nullable key to null rather than to 0.
                    Me._ProductStockEventTypeNumber = Nothing
                End If
                Me.SendPropertyChanged("ProductStockEventType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises the event only when at least one handler is attached. It always passes the shared
    ''' empty-name arguments.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) _
                    = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Unlike PropertyChanging, this creates new arguments carrying the changed property's name on
    ''' each call.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Me.PropertyChangedEvent Is Nothing) _
                    = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Records a stock change for strProductCode with the new and old stock amounts. The other
    ''' amount, invoice and order slots are passed as Nothing, and two fixed integer codes are
    ''' passed as the last arguments.
    ''' </summary>
    Public Shared Sub LogProductStockChange(strProductCode As String, dStockAmountNew As Decimal, dStockAmountOld As Decimal, ByRef oDataContext As System.Data.Linq.DataContext)
        ' CType throws InvalidCastException if the supplied context is not a DatabaseDataContext.
        Dim oDTC As DatabaseDataContext = CType(oDataContext, DatabaseDataContext)
        ' Only the local variable takes the context returned by RecreateDatacontext. The caller's
        ' context passed ByRef is not reassigned.
        oDTC = oDTC.RecreateDatacontext(False)
        oDTC.LogProductStockEvent(strProductCode, Nothing, Nothing, dStockAmountNew, Nothing, Nothing, dStockAmountOld, Nothing, Nothing, 7, 1)
    End Sub

End Class
