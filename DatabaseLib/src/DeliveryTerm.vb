Imports System.ComponentModel
Imports System.Data.Linq.Mapping
Imports BaseLinqLib

''' <summary>
''' LINQ to SQL entity for dbo.DeliveryTerms. DeliveryTermNumber is its key and the join column
''' for contract invoices, sales orders and invoices.
''' </summary>
<Table(Name:="dbo.DeliveryTerms")>
Public Class DELIVERYTERM
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Primary key, and the value each child's DeliveryTermNumber is matched against in the three
    ''' associations below. The setter changes only this field; children already in the collections
    ''' keep the key they hold.
    ''' </summary>
    Private _DeliveryTermNumber As Integer
    Private _DeliveryTermDescription As String
    ''' <summary>
    ''' Each child collection is created in the constructor with attach and detach callbacks, so
    ''' adding an entity to it or removing one also sets or clears that child's DeliveryTerm
    ''' reference.
    ''' </summary>
    Private _ContractInvoices As System.Data.Linq.EntitySet(Of ContractInvoice)
    Private _SalesOrders As System.Data.Linq.EntitySet(Of SalesOrder)
    Private _Invoices As System.Data.Linq.EntitySet(Of Invoice)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Casts the context to DatabaseDataContext, so any other DataContext type throws
    ''' InvalidCastException. The query is deferred and only runs against the database when it is
    ''' enumerated.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As System.Data.Linq.DataContext) As System.Linq.IQueryable(Of DELIVERYTERM)
        Return (From d In DirectCast(oDataContext, DatabaseDataContext).DeliveryTerms)
    End Function

    ''' <summary>
    ''' One shared instance with an empty property name serves every setter. LINQ to SQL's change
    ''' tracker only needs to hear that the entity is about to change, so it can snapshot the
    ''' original values; which property changes does not matter to it.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        Me._ContractInvoices = New System.Data.Linq.EntitySet(Of ContractInvoice)(AddressOf Me.attach_ContractInvoices, AddressOf Me.detach_ContractInvoices)
        Me._SalesOrders = New System.Data.Linq.EntitySet(Of SalesOrder)(AddressOf Me.attach_SalesOrders, AddressOf Me.detach_SalesOrders)
        Me._Invoices = New System.Data.Linq.EntitySet(Of Invoice)(AddressOf Me.attach_Invoices, AddressOf Me.detach_Invoices)
    End Sub

    ''' <summary>
    ''' UpdateCheck.Never keeps this column out of the WHERE clause of updates, so concurrent edits
    ''' to the same row are not detected here.
    ''' </summary>
    <Column(Storage:="_DeliveryTermNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryTermNumber() As Integer
        Get
            Return Me._DeliveryTermNumber
        End Get
        Set(ByVal value As Integer)
            ' Equal values return early, so an assignment that changes nothing raises no events
            ' and does not mark the entity as modified.
            If ((Me._DeliveryTermNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryTermNumber = value
                Me.SendPropertyChanged("DeliveryTermNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryTermDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryTermDescription() As String
        Get
            Return Me._DeliveryTermDescription
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DeliveryTermDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryTermDescription = value
                Me.SendPropertyChanged("DeliveryTermDescription")
            End If
        End Set
    End Property

    <Association(Name:="DeliveryTerm_ContractInvoice", Storage:="_ContractInvoices", ThisKey:="DeliveryTermNumber", OtherKey:="DeliveryTermNumber")>
    Public Property ContractInvoices() As System.Data.Linq.EntitySet(Of ContractInvoice)
        Get
            Return Me._ContractInvoices
        End Get
        Set(ByVal value As System.Data.Linq.EntitySet(Of ContractInvoice))
            ' Assign replaces the contents of the existing EntitySet rather than swapping the
            ' field, so the attach and detach callbacks wired in the constructor stay in place.
            Me._ContractInvoices.Assign(value)
        End Set
    End Property

    <Association(Name:="DeliveryTerm_SalesOrder", Storage:="_SalesOrders", ThisKey:="DeliveryTermNumber", OtherKey:="DeliveryTermNumber")>
    Public Property SalesOrders() As System.Data.Linq.EntitySet(Of SalesOrder)
        Get
            Return Me._SalesOrders
        End Get
        Set(ByVal value As System.Data.Linq.EntitySet(Of SalesOrder))
            Me._SalesOrders.Assign(value)
        End Set
    End Property

    <Association(Name:="DeliveryTerm_Invoice", Storage:="_Invoices", ThisKey:="DeliveryTermNumber", OtherKey:="DeliveryTermNumber")>
    Public Property Invoices() As System.Data.Linq.EntitySet(Of Invoice)
        Get
            Return Me._Invoices
        End Get
        Set(ByVal value As System.Data.Linq.EntitySet(Of Invoice))
            Me._Invoices.Assign(value)
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        ' RaiseEvent does nothing when no handler is attached, so no null check is needed here.
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Called by the EntitySet when a contract invoice is added. PropertyChanging is raised first
    ''' so the tracker records this term as changing. The child's DeliveryTerm is then pointed here,
    ''' so both ends of the association agree.
    ''' </summary>
    Private Sub attach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging()
        entity.DeliveryTerm = Me
    End Sub

    ''' <summary>
    ''' Mirror of the attach callback: when a child leaves the collection, its DeliveryTerm
    ''' reference is cleared.
    ''' </summary>
    Private Sub detach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging()
        entity.DeliveryTerm = Nothing
    End Sub

    Private Sub attach_SalesOrders(ByVal entity As SalesOrder)
        Me.SendPropertyChanging()
        entity.DeliveryTerm = Me
    End Sub

    Private Sub detach_SalesOrders(ByVal entity As SalesOrder)
        Me.SendPropertyChanging()
        entity.DeliveryTerm = Nothing
    End Sub

    Private Sub attach_Invoices(ByVal entity As Invoice)
        Me.SendPropertyChanging()
        entity.DeliveryTerm = Me
    End Sub

    Private Sub detach_Invoices(ByVal entity As Invoice)
        Me.SendPropertyChanging()
        entity.DeliveryTerm = Nothing
    End Sub

End Class
