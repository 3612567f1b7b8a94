' Maps one row of the dbo.CheckingLists table for LINQ to SQL. Each row holds a database-generated
' ID, a description and two child collections, purchase invoices and checking list persons, both
' linked through CheckingListID. Each scalar setter acts only when the value really differs,
' raising PropertyChanging before the store and PropertyChanged after it, so the change tracker
' sees every edit. The child collections are EntitySets whose attach and detach callbacks set or
' clear the child's CheckingList back-reference, so both sides of a link stay in step when items
' are added or removed.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CheckingLists")>
Public Class CheckingList
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Shared across all instances so no argument object is allocated per change; with an empty
    ''' name, listeners learn only that some property of the entity is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As  _
        PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _CheckingListID As Integer

    Private _CheckingListDescription As String

    Private _PurchaseInvoices As _
        EntitySet(Of PurchaseInvoice)

    Private _CheckingListPersons As _
        EntitySet(Of CheckingListPerson)

    Public Sub New()
        MyBase.New
        ' The callbacks passed here run whenever an item enters or leaves the set, including
        ' through Assign in the collection setters below.
        Me._PurchaseInvoices = New EntitySet(Of PurchaseInvoice)(AddressOf Me.attach_PurchaseInvoices, AddressOf Me.detach_PurchaseInvoices)
        Me._CheckingListPersons = New EntitySet(Of CheckingListPerson)(AddressOf Me.attach_CheckingListPersons, AddressOf Me.detach_CheckingListPersons)
    End Sub


    ''' <summary>
    ''' Identity column: the database fills it, and AutoSync.OnInsert copies the new value back
    ''' after SubmitChanges inserts the row, so a new, unsaved list reads 0.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CheckingListID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true,UpdateCheck:=UpdateCheck.Never)>  _
    Public Property CheckingListID() As Integer
        Get
            Return Me._CheckingListID
        End Get
        Set
            If (Me._CheckingListID <> value) Then
                Me.SendPropertyChanging
                Me._CheckingListID = value
                Me.SendPropertyChanged("CheckingListID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CheckingListDescription", DbType:="NVarChar(100)",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property CheckingListDescription() As String
        Get
            Return Me._CheckingListDescription
        End Get
        Set
            If (String.Equals(Me._CheckingListDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._CheckingListDescription = value
                Me.SendPropertyChanged("CheckingListDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="CheckingList_PurchaseInvoice", Storage:="_PurchaseInvoices", ThisKey:="CheckingListID", OtherKey:="CheckingListID")>  _
    Public Property PurchaseInvoices() As EntitySet(Of PurchaseInvoice)
        Get
            Return Me._PurchaseInvoices
        End Get
        Set
            ' Assign replaces the set's contents with value, so each removed item passes through
            ' detach_PurchaseInvoices and each added one through attach_PurchaseInvoices.
            Me._PurchaseInvoices.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="CheckingList_CheckingListPerson", Storage:="_CheckingListPersons", ThisKey:="CheckingListID", OtherKey:="CheckingListID")>  _
    Public Property CheckingListPersons() As EntitySet(Of CheckingListPerson)
        Get
            Return Me._CheckingListPersons
        End Get
        Set
            Me._CheckingListPersons.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub

    ''' <summary>
    ''' Raises PropertyChanging on the list first, then points the child's back-reference at this
    ''' list so the child side agrees with the collection.
    ''' </summary>
    Private Sub attach_PurchaseInvoices(ByVal entity As PurchaseInvoice)
        Me.SendPropertyChanging
        entity.CheckingList = Me
    End Sub

    Private Sub detach_PurchaseInvoices(ByVal entity As PurchaseInvoice)
        Me.SendPropertyChanging
        entity.CheckingList = Nothing
    End Sub

    Private Sub attach_CheckingListPersons(ByVal entity As CheckingListPerson)
        Me.SendPropertyChanging
        entity.CheckingList = Me
    End Sub

    Private Sub detach_CheckingListPersons(ByVal entity As CheckingListPerson)
        Me.SendPropertyChanging
        entity.CheckingList = Nothing
    End Sub

End Class
