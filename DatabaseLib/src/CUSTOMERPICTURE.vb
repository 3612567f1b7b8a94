' Maps rows of the customer picture table to objects and offers two query helpers that read them
' through a DatabaseDataContext. Each mapped setter follows the same order: compare, raise
' PropertyChanging, write the field, then raise PropertyChanged, so the LINQ to SQL change tracker
' can record edits. The Customer reference and the CustomerNumber key are kept in step: setting
' Customer copies its key, while setting CustomerNumber is refused once a Customer is loaded or
' assigned.
Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports BaseLinqLib

' ReSharper disable once CheckNamespace
''' <summary>
''' Mapped to dbo.CustomerPictures. Each row holds one picture, linked to a customer by
''' CustomerNumber.
''' </summary>
<Table(Name:="dbo.CustomerPictures")> _
Public Class CUSTOMERPICTURE
    Inherits cBaseLinq
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private _CustomerPictureID As Integer
    Private _CustomerNumber As Nullable(Of Integer)
    Private _CustomerPicture As System.Data.Linq.Binary
    Private _Customer As EntityRef(Of Customer)

#Region "Get one or more records"

    ''' <summary>
    ''' Returns the first picture whose ID matches, or Nothing when none does; the filter runs in
    ''' the database when FirstOrDefault executes.
    ''' </summary>
    Public Shared Function GetRecordByCustomerPictureID(ByRef oDataContext As DatabaseDataContext, ByVal iCustomerPictureID As Integer) As CUSTOMERPICTURE
        Dim oResult = (From c In oDataContext.CustomerPictures).FirstOrDefault(Function(c) c.CustomerPictureID = iCustomerPictureID)
        Return oResult
    End Function

    ''' <summary>
    ''' Builds a deferred query of one customer's picture IDs in ascending ID order, so it runs only
    ''' when enumerated and the context must still be open then; rows whose CustomerNumber is null
    ''' never pass the SQL equality test.
    ''' </summary>
    Public Shared Function GetAllCustomerPictureIDs(ByRef oDataContext As DatabaseDataContext, ByVal iCustomerNumber As Integer) As IQueryable(Of Integer)
        Dim oResult = (From c In oDataContext.CustomerPictures Where c.CustomerNumber = iCustomerNumber Order By c.CustomerPictureID).Select(Function(c As CUSTOMERPICTURE) c.CustomerPictureID)
        Return oResult
    End Function

#End Region


#Region "Class implementation"

    ''' <summary>
    ''' One shared instance serves every PropertyChanging raise of every picture, so no object is
    ''' allocated per edit.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        ' Creating the empty reference here lets Customer and HasLoadedOrAssignedValue be read on
        ' a new, unattached object.
        Me._Customer = New EntityRef(Of Customer)()
    End Sub

    ''' <summary>
    ''' The database generates this identity key; AutoSync.OnInsert copies the new value back into
    ''' the object after SubmitChanges inserts the row.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerPictureID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property CustomerPictureID() As Integer
        Get
            Return Me._CustomerPictureID
        End Get
        Set(value As Integer)
            If ((Me._CustomerPictureID = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CustomerPictureID = value
                Me.SendPropertyChanged("CustomerPictureID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerNumber", DbType:="Int")> _
    Public Property CustomerNumber() As Nullable(Of Integer)
        Get
            Return Me._CustomerNumber
        End Get
        Set(value As Nullable(Of Integer))
            ' Equals on the nullable compares both null state and value, so null to 5 or 5 to null
            ' counts as a change.
            If (Me._CustomerNumber.Equals(value) = False) Then
                ' Once a Customer is loaded or assigned, the key must come from that entity, so
                ' the row is moved to another customer through the Customer property instead.
                If Me._Customer.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._CustomerNumber = value
                Me.SendPropertyChanged("CustomerNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never keeps the image out of the optimistic concurrency check, so picture data
    ''' is not compared on update.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerPicture", DbType:="Image", CanBeNull:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomerPicture() As System.Data.Linq.Binary
        Get
            Return Me._CustomerPicture
        End Get
        Set(value As System.Data.Linq.Binary)
            If (Object.Equals(Me._CustomerPicture, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerPicture = value
                Me.SendPropertyChanged("CustomerPicture")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_CustomerPicture", Storage:="_Customer", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber", IsForeignKey:=True, DeleteRule:="CASCADE")> _
    Public Property Customer() As Customer
        Get
            Return Me._Customer.Entity
        End Get
        Set(value As Customer)
            Dim previousValue As Customer = Me._Customer.Entity
            ' The block also runs when nothing was ever loaded or assigned, so a first assignment
            ' of Nothing is still recorded.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Customer.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' The old customer is detached before the new one is attached, and the key is
                ' written to the field directly because the CustomerNumber setter would throw now
                ' that a Customer is assigned. Example: a customer whose CustomerNumber is 42
                ' stores 42; Nothing stores a null key.
                If (Not (previousValue) Is Nothing) Then
                    Me._Customer.Entity = Nothing
                    previousValue.CustomerPictures.Remove(Me)
                End If
                Me._Customer.Entity = value
                If (Not (value) Is Nothing) Then
                    value.CustomerPictures.Add(Me)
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

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

#End Region

End Class
