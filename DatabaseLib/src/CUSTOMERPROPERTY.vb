' Maps each customer-to-property link row to an object with a selected flag, and keeps two key
' pairs in step: CustomerNumber with Customer and PropertyNumber with Properties. Setting either
' reference removes the row from the old parent's CustomerProperties collection, adds it to the
' new parent's and copies the parent's key into the row. Setting a raw key is refused once its
' reference is loaded or assigned. Every column uses UpdateCheck.Never, so updates are not checked
' against the values read earlier.
Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports BaseLinqLib

' ReSharper disable once CheckNamespace
''' <summary>
''' Mapped to dbo.CustomerProperties. Each row links one customer to one property and records
''' whether that property is selected.
''' </summary>
<Table(Name:="dbo.CustomerProperties")> _
Public Class CUSTOMERPROPERTY
    Inherits cBaseLinq
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private _CustomerPropertyID As Integer
    Private _CustomerNumber As Integer
    Private _PropertyNumber As Integer
    Private _PropertyIsSelected As Boolean

    ''' <summary>
    ''' Both references start empty in the constructor; HasLoadedOrAssignedValue on each decides
    ''' whether the matching key setter may run.
    ''' </summary>
    Private _Properties As EntityRef(Of Properties)
    Private _Customer As EntityRef(Of Customer)


    ''' <summary>
    ''' One shared instance serves every PropertyChanging raise, so no object is allocated per edit.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        Me._Properties = New EntityRef(Of Properties)()
        Me._Customer = New EntityRef(Of Customer)()
    End Sub


    ''' <summary>
    ''' The database generates this identity key; AutoSync.OnInsert copies the new value back after
    ''' SubmitChanges inserts the row.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerPropertyID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomerPropertyID() As Integer
        Get
            Return Me._CustomerPropertyID
        End Get
        Set(value As Integer)
            If ((Me._CustomerPropertyID = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CustomerPropertyID = value
                Me.SendPropertyChanged("CustomerPropertyID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomerNumber() As Integer
        Get
            Return Me._CustomerNumber
        End Get
        Set(value As Integer)
            If ((Me._CustomerNumber = value) _
                        = False) Then
                ' Throws ForeignKeyReferenceAlreadyHasValueException when a Customer is already
                ' loaded or assigned, because the key would then disagree with that entity; move
                ' the row by assigning Customer instead.
                If Me._Customer.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._CustomerNumber = value
                Me.SendPropertyChanged("CustomerNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PropertyNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PropertyNumber() As Integer
        Get
            Return Me._PropertyNumber
        End Get
        Set(value As Integer)
            If ((Me._PropertyNumber = value) _
                        = False) Then
                ' Same rule for PropertyNumber, checked against the Properties reference.
                If Me._Properties.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PropertyNumber = value
                Me.SendPropertyChanged("PropertyNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Bit NOT NULL, so the flag is always True or False; a new link starts as False.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PropertyIsSelected", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PropertyIsSelected() As Boolean
        Get
            Return Me._PropertyIsSelected
        End Get
        Set(value As Boolean)
            If ((Me._PropertyIsSelected = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._PropertyIsSelected = value
                Me.SendPropertyChanged("PropertyIsSelected")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeleteOnNull marks the row for deletion at SubmitChanges when Properties is set to Nothing;
    ''' DeleteRule only describes the cascade the database applies.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Properties_CustomerProperty", Storage:="_Properties", ThisKey:="PropertyNumber", OtherKey:="PropertyNumber", IsForeignKey:=True, DeleteRule:="CASCADE", DeleteOnNull:=True)> _
    Public Property Properties() As Properties
        Get
            Return Me._Properties.Entity
        End Get
        Set(value As Properties)
            Dim previousValue As Properties = Me._Properties.Entity
            ' The block also runs when the reference was never loaded or assigned, so a first
            ' assignment of Nothing is still recorded.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Properties.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' The old parent is detached before the new one is attached, and the reference
                ' field already holds its new state when each collection is updated.
                If (Not (previousValue) Is Nothing) Then
                    Me._Properties.Entity = Nothing
                    previousValue.CustomerProperties.Remove(Me)
                End If
                Me._Properties.Entity = value
                If (Not (value) Is Nothing) Then
                    value.CustomerProperties.Add(Me)
                    ' Written to the field directly, since the PropertyNumber setter would throw
                    ' now that Properties is assigned. Example: a Properties whose PropertyNumber
                    ' is 7 stores 7.
                    Me._PropertyNumber = value.PropertyNumber
                Else
                    ' The key is an Integer, so Nothing stores 0 here; with DeleteOnNull the row
                    ' is marked for deletion when this path runs.
                    Me._PropertyNumber = Nothing
                End If
                Me.SendPropertyChanged("Properties")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rules as Properties: clearing Customer marks the row for deletion at SubmitChanges, and
    ''' the customer key is copied from the assigned entity, or set to 0 when Nothing is assigned.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_CustomerProperty", Storage:="_Customer", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber", IsForeignKey:=True, DeleteRule:="CASCADE", DeleteOnNull:=True)> _
    Public Property Customer() As Customer
        Get
            Return Me._Customer.Entity
        End Get
        Set(value As Customer)
            Dim previousValue As Customer = Me._Customer.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Customer.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Customer.Entity = Nothing
                    previousValue.CustomerProperties.Remove(Me)
                End If
                Me._Customer.Entity = value
                If (Not (value) Is Nothing) Then
                    value.CustomerProperties.Add(Me)
                    Me._CustomerNumber = value.CustomerNumber
                Else
                    Me._CustomerNumber = Nothing
                End If
                Me.SendPropertyChanged("Customer")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised before each write so the change tracker can keep the original values.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Carries the changed property's name, so listeners can refresh just that value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
