' Maps rows of dbo.DeliveryMethods to LINQ to SQL entities and keeps both ends of their
' one-to-many links to contract invoices, sales orders and invoices in step. Property setters
' raise PropertyChanging before a real change and PropertyChanged after it, which the change
' tracker uses. The EntitySet callbacks set or clear the child's back reference whenever a child
' is added to or removed from a collection.
Imports System.ComponentModel
Imports System.Data.Linq.Mapping
Imports BaseLinqLib

<Table(Name:="dbo.DeliveryMethods")>
Public Class DELIVERYMETHOD
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _DeliveryMethodNumber As Integer
    Private _DeliveryMethodDescription As String
    Private _ContractInvoices As System.Data.Linq.EntitySet(Of ContractInvoice)
    Private _SalesOrders As System.Data.Linq.EntitySet(Of SalesOrder)
    Private _Invoices As System.Data.Linq.EntitySet(Of Invoice)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Returns a deferred query over all delivery methods that runs only when enumerated; the
    ''' context has to be a DatabaseDataContext, or the cast throws.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As System.Data.Linq.DataContext) As System.Linq.IQueryable(Of DELIVERYMETHOD)
        Return (From d In DirectCast(oDataContext, DatabaseDataContext).DeliveryMethods)
    End Function

    ''' <summary>
    ''' Picks the delivery method with the lowest number, or Nothing when the table is empty; the
    ''' query runs at FirstOrDefault.
    ''' </summary>
    Public Shared Function GetDefaultPaymentTerm(ByRef oDataContext As System.Data.Linq.DataContext) As DELIVERYMETHOD
        Return (From p In DirectCast(oDataContext, DatabaseDataContext).DeliveryMethods
                Order By p.DeliveryMethodNumber).FirstOrDefault
    End Function

    ''' <summary>
    ''' A single shared argument object with an empty property name serves every PropertyChanging
    ''' event, since these events do not name the property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Each collection gets attach and detach callbacks, so adding or removing a child through it
    ''' updates that child's DeliveryMethod reference.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._ContractInvoices = New System.Data.Linq.EntitySet(Of ContractInvoice)(AddressOf Me.attach_ContractInvoices, AddressOf Me.detach_ContractInvoices)
        Me._SalesOrders = New System.Data.Linq.EntitySet(Of SalesOrder)(AddressOf Me.attach_SalesOrders, AddressOf Me.detach_SalesOrders)
        Me._Invoices = New System.Data.Linq.EntitySet(Of Invoice)(AddressOf Me.attach_Invoices, AddressOf Me.detach_Invoices)
    End Sub

    ''' <summary>
    ''' Primary key; UpdateCheck.Never keeps this column out of the optimistic concurrency check on
    ''' update and delete.
    ''' </summary>
    <Column(Storage:="_DeliveryMethodNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryMethodNumber() As Integer
        Get
            Return Me._DeliveryMethodNumber
        End Get
        Set(ByVal value As Integer)
            ' Events fire only when the value actually changes, so assigning the same number
            ' leaves the entity unmodified.
            If ((Me._DeliveryMethodNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryMethodNumber = value
                Me.SendPropertyChanged("DeliveryMethodNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryMethodDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryMethodDescription() As String
        Get
            Return Me._DeliveryMethodDescription
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side, so a change from or to
            ' Nothing is still detected.
            If (String.Equals(Me._DeliveryMethodDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryMethodDescription = value
                Me.SendPropertyChanged("DeliveryMethodDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Joins on DeliveryMethodNumber at both ends; the setter copies the given items into the
    ''' existing set with Assign instead of replacing the set, so the attach and detach callbacks
    ''' stay in place.
    ''' </summary>
    <Association(Name:="DeliveryMethod_ContractInvoice", Storage:="_ContractInvoices", ThisKey:="DeliveryMethodNumber", OtherKey:="DeliveryMethodNumber")>
    Public Property ContractInvoices() As System.Data.Linq.EntitySet(Of ContractInvoice)
        Get
            Return Me._ContractInvoices
        End Get
        Set(ByVal value As System.Data.Linq.EntitySet(Of ContractInvoice))
            Me._ContractInvoices.Assign(value)
        End Set
    End Property

    <Association(Name:="DeliveryMethod_SalesOrder", Storage:="_SalesOrders", ThisKey:="DeliveryMethodNumber", OtherKey:="DeliveryMethodNumber")>
    Public Property SalesOrders() As System.Data.Linq.EntitySet(Of SalesOrder)
        Get
            Return Me._SalesOrders
        End Get
        Set(ByVal value As System.Data.Linq.EntitySet(Of SalesOrder))
            Me._SalesOrders.Assign(value)
        End Set
    End Property

    <Association(Name:="DeliveryMethod_Invoice", Storage:="_Invoices", ThisKey:="DeliveryMethodNumber", OtherKey:="DeliveryMethodNumber")>
    Public Property Invoices() As System.Data.Linq.EntitySet(Of Invoice)
        Get
            Return Me._Invoices
        End Get
        Set(ByVal value As System.Data.Linq.EntitySet(Of Invoice))
            Me._Invoices.Assign(value)
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises PropertyChanging on this entity before pointing the child at it, so the tracker also
    ''' sees this side change; the detach callbacks do the same and then clear the child's
    ''' reference.
    ''' </summary>
    Private Sub attach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging()
        entity.DeliveryMethod = Me
    End Sub

    Private Sub detach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging()
        entity.DeliveryMethod = Nothing
    End Sub

    Private Sub attach_SalesOrders(ByVal entity As SalesOrder)
        Me.SendPropertyChanging()
        entity.DeliveryMethod = Me
    End Sub

    Private Sub detach_SalesOrders(ByVal entity As SalesOrder)
        Me.SendPropertyChanging()
        entity.DeliveryMethod = Nothing
    End Sub

    Private Sub attach_Invoices(ByVal entity As Invoice)
        Me.SendPropertyChanging()
        entity.DeliveryMethod = Me
    End Sub

    Private Sub detach_Invoices(ByVal entity As Invoice)
        Me.SendPropertyChanging()
        entity.DeliveryMethod = Nothing
    End Sub

End Class
