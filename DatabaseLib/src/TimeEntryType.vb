' LINQ to SQL entity for dbo.TimeEntryTypes that owns three child collections, each keyed on
' TimeEntryTypeID: reasons, time entries and surplus events. The constructor wires every EntitySet
' to attach and detach callbacks. Adding a child to a collection sets the child's TimeEntryType to
' this object, and removing it clears that reference, so both ends of each relation stay in step.
' Scalar setters raise change events for the DataContext's tracker, and GetAllRecords exposes the
' table as a deferred query.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib

<Table(Name:="dbo.TimeEntryTypes")>
Public Class TimeEntryType
    Inherits cBaseLinq

    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs =
    New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Values are explicit and not contiguous: there is no 4 or 5. Cast a stored ID directly rather
    ''' than counting positions; CType of an unlisted ID still succeeds but gives an unnamed value.
    ''' </summary>
    Public Enum eTimeEntryType
        Login = 1
        Ruokatauko = 2
        Sairaus = 3
        Saldovapaa = 6
        Arkipyhakorvaus = 7
        Loma = 8
    End Enum

    Private _TimeEntryTypeID As Integer

    Private _TimeEntryTypeName As String

    Private _TimeEntryTypeReasons As EntitySet(Of TimeEntryTypeReason)

    Private _TimeEntries As EntitySet(Of TimeEntry)

    Private _WorkTimeSurplusEvents As EntitySet(Of WorkTimeSurplusEvent)

    ''' <summary>
    ''' The callbacks have to be attached when the sets are created, before LINQ to SQL loads rows
    ''' into them or callers add children. Otherwise additions would not update the child's
    ''' back-reference.
    ''' </summary>
    Public Sub New()
        _TimeEntryTypeReasons = New EntitySet(Of TimeEntryTypeReason)(AddressOf attach_TimeEntryTypeReasons, AddressOf detach_TimeEntryTypeReasons)
        _TimeEntries = New EntitySet(Of TimeEntry)(AddressOf attach_TimeEntries, AddressOf detach_TimeEntries)
        _WorkTimeSurplusEvents = New EntitySet(Of WorkTimeSurplusEvent)(AddressOf attach_WorkTimeSurplusEvents, AddressOf detach_WorkTimeSurplusEvents)
    End Sub

    <Column(Storage:="_TimeEntryTypeID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryTypeID As Integer
        Get
            Return _TimeEntryTypeID
        End Get
        Set(ByVal value As Integer)
            If (_TimeEntryTypeID <> value) Then
                SendPropertyChanging()
                _TimeEntryTypeID = value
                SendPropertyChanged("TimeEntryTypeID")
            End If

        End Set
    End Property

    <Column(Storage:="_TimeEntryTypeName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryTypeName As String
        Get
            Return _TimeEntryTypeName
        End Get
        Set(ByVal value As String)
            If (String.Equals(_TimeEntryTypeName, value) = False) Then
                SendPropertyChanging()
                _TimeEntryTypeName = value
                SendPropertyChanged("TimeEntryTypeName")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Assign replaces the contents of the existing set instead of swapping the instance. The
    ''' attach and detach callbacks therefore stay wired, and each added or removed child has its
    ''' back-reference updated.
    ''' </summary>
    <Association(Name:="TimeEntryType_TimeEntryTypeReason", Storage:="_TimeEntryTypeReasons", ThisKey:="TimeEntryTypeID", OtherKey:="TimeEntryTypeID")>
    Public Property TimeEntryTypeReasons As EntitySet(Of TimeEntryTypeReason)
        Get
            Return _TimeEntryTypeReasons
        End Get
        Set(ByVal value As EntitySet(Of TimeEntryTypeReason))
            _TimeEntryTypeReasons.Assign(value)
        End Set
    End Property

    <Association(Name:="TimeEntryType_TimeEntry", Storage:="_TimeEntries", ThisKey:="TimeEntryTypeID", OtherKey:="TimeEntryTypeID")>
    Public Property TimeEntries As EntitySet(Of TimeEntry)
        Get
            Return _TimeEntries
        End Get
        Set(ByVal value As EntitySet(Of TimeEntry))
            _TimeEntries.Assign(value)
        End Set
    End Property

    <Association(Name:="TimeEntryType_WorkTimeSurplusEvent", Storage:="_WorkTimeSurplusEvents", ThisKey:="TimeEntryTypeID", OtherKey:="TimeEntryTypeID")>
    Public Property WorkTimeSurplusEvents As EntitySet(Of WorkTimeSurplusEvent)
        Get
            Return _WorkTimeSurplusEvents
        End Get
        Set(ByVal value As EntitySet(Of WorkTimeSurplusEvent))
            _WorkTimeSurplusEvents.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' PropertyChanging tells the tracker this parent is changing. The assignment then runs
    ''' TimeEntryTypeReason's TimeEntryType setter, which records this object and copies its
    ''' TimeEntryTypeID into the reason's key.
    ''' </summary>
    Private Sub attach_TimeEntryTypeReasons(ByVal entity As TimeEntryTypeReason)
        SendPropertyChanging()
        entity.TimeEntryType = Me
    End Sub

    ''' <summary>
    ''' Clearing the reason's reference triggers DeleteOnNull on TimeEntryTypeReason. A reason
    ''' removed from this set is therefore deleted at SubmitChanges rather than saved without a
    ''' parent.
    ''' </summary>
    Private Sub detach_TimeEntryTypeReasons(ByVal entity As TimeEntryTypeReason)
        SendPropertyChanging()
        entity.TimeEntryType = Nothing
    End Sub

    ''' <summary>
    ''' Same attach and detach pattern as the reason callbacks, applied here to time entries and
    ''' below to surplus events.
    ''' </summary>
    Private Sub attach_TimeEntries(ByVal entity As TimeEntry)
        SendPropertyChanging()
        entity.TimeEntryType = Me
    End Sub

    Private Sub detach_TimeEntries(ByVal entity As TimeEntry)
        SendPropertyChanging()
        entity.TimeEntryType = Nothing
    End Sub

    Private Sub attach_WorkTimeSurplusEvents(ByVal entity As WorkTimeSurplusEvent)
        SendPropertyChanging()
        entity.TimeEntryType = Me
    End Sub

    Private Sub detach_WorkTimeSurplusEvents(ByVal entity As WorkTimeSurplusEvent)
        SendPropertyChanging()
        entity.TimeEntryType = Nothing
    End Sub

    ''' <summary>
    ''' Returns the query unexecuted, so rows are read only when the result is enumerated, and the
    ''' passed context must still be open then. Callers can add Where or Order By clauses that run
    ''' in SQL. The ByRef parameter is never reassigned.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of TimeEntryType)
        Dim olst = From p In oDataContext.TimeEntryTypes
        Return olst
    End Function

End Class
