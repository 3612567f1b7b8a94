' Maps a product stock event type row as a LINQ to SQL entity that owns the stock events of that
' type. Column setters raise a changing notification before a real change and a changed
' notification after it. The event set's attach and detach callbacks keep each event's
' back-reference in step with membership. The key is not generated by the database, there are no
' query helpers, and no entity state is tracked.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports BaseLinqLib.cBaseLinq.eEntityState
Imports System.Linq.Expressions
Imports ConversionLib.ConversionFunctions
Imports BaseLinqLib.cBaseLinq

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.ProductStockEventTypes")> _
Public Class ProductStockEventType
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _ProductStockEventTypeNumber As Integer
    Private _ProductStockEventTypeDescription As String

    ''' <summary>
    ''' Created once in the constructor and only refilled afterwards, so its callbacks stay wired
    ''' for the life of the entity.
    ''' </summary>
    Private _ProductStockEvents As EntitySet(Of ProductStockEvent)

    ''' <summary>
    ''' One shared empty-named argument object is reused for every changing notification.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        Me._ProductStockEvents = New EntitySet(Of ProductStockEvent)(New Action(Of ProductStockEvent)(AddressOf Me.attach_ProductStockEvents), New Action(Of ProductStockEvent)(AddressOf Me.detach_ProductStockEvents))
    End Sub

    ''' <summary>
    ''' Not an identity column: the caller must set the number before insert, since nothing syncs a
    ''' generated value back.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductStockEventTypeNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProductStockEventTypeNumber() As Integer
        Get
            Return Me._ProductStockEventTypeNumber
        End Get
        Set(value As Integer)
            ' Unchanged values raise no notifications, so redundant assignments do not mark the
            ' row as changed.
            If (_ProductStockEventTypeNumber <> value) Then
                Me.SendPropertyChanging()
                _ProductStockEventTypeNumber = value
                Me.SendPropertyChanged("ProductStockEventTypeNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductStockEventTypeDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProductStockEventTypeDescription As String
        Get
            Return Me._ProductStockEventTypeDescription
        End Get
        Set(ByVal value As String)
            ' Nothing and "" compare as different here, so switching between them raises both
            ' events.
            If (String.Equals(Me._ProductStockEventTypeDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._ProductStockEventTypeDescription = value
                Me.SendPropertyChanged("ProductStockEventTypeDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="ProductStockEventType_ProductStockEvent", Storage:="_ProductStockEvents", ThisKey:="ProductStockEventTypeNumber", OtherKey:="ProductStockEventTypeNumber")>
    Public Property ProductStockEvents As EntitySet(Of ProductStockEvent)
        Get
            Return Me._ProductStockEvents
        End Get
        Set(ByVal value As EntitySet(Of ProductStockEvent))
            ' Refills the existing set, keeping the attach and detach callbacks in place.
            Me._ProductStockEvents.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        ' Raising only with a subscriber present avoids work when no change tracker is listening.
        If (PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, ProductStockEventType.emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private Sub attach_ProductStockEvents(ByVal entity As ProductStockEvent)
        Me.SendPropertyChanging()
        ' An event added to this set gets its type reference pointed at this instance.
        entity.ProductStockEventType = Me
    End Sub

    Private Sub detach_ProductStockEvents(ByVal entity As ProductStockEvent)
        Me.SendPropertyChanging()
        ' A removed event's type reference is cleared so it does not keep pointing here.
        entity.ProductStockEventType = Nothing
    End Sub
End Class
