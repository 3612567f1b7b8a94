' LINQ to SQL entity for dbo.TimeEntryTypeReasons, with a parent TimeEntryType held in an
' EntityRef and child TimeEntry rows held in an EntitySet. The foreign key TimeEntryTypeID and the
' TimeEntryType reference must agree. To keep them aligned, the key setter refuses changes once
' the reference is set, and the reference setter rewrites the key itself. Reference and collection
' updates call back into each other; the recursion stops because the reference setter returns
' early once the same parent is already assigned.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib

<Table(Name:="dbo.TimeEntryTypeReasons")>
Public Class TimeEntryTypeReason
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs =
    New PropertyChangingEventArgs(String.Empty)

    Private _TimeEntryTypeReasonID As Integer

    Private _TimeEntryTypeID As Integer

    Private _TimeEntryTypeReasonName As String

    Private _TimeEntries As EntitySet(Of TimeEntry)

    Private _TimeEntryType As EntityRef(Of TimeEntryType)

    Public Sub New()
        _TimeEntries = New EntitySet(Of TimeEntry)(AddressOf attach_TimeEntries, AddressOf detach_TimeEntries)
        _TimeEntryType = New EntityRef(Of TimeEntryType)()
    End Sub

    <Column(Storage:="_TimeEntryTypeReasonID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryTypeReasonID As Integer
        Get
            Return _TimeEntryTypeReasonID
        End Get
        Set(ByVal value As Integer)
            If (_TimeEntryTypeReasonID <> value) Then
                SendPropertyChanging()
                _TimeEntryTypeReasonID = value
                SendPropertyChanged("TimeEntryTypeReasonID")
            End If

        End Set
    End Property

    <Column(Storage:="_TimeEntryTypeID", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryTypeID As Integer
        Get
            Return _TimeEntryTypeID
        End Get
        Set(ByVal value As Integer)
            If (_TimeEntryTypeID <> value) Then
                ' Once the parent object has been loaded or assigned, changing the raw key would
                ' contradict it, so the exception is thrown. Change the TimeEntryType property
                ' instead.
                If _TimeEntryType.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If

                SendPropertyChanging()
                _TimeEntryTypeID = value
                SendPropertyChanged("TimeEntryTypeID")
            End If

        End Set
    End Property

    <Column(Storage:="_TimeEntryTypeReasonName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryTypeReasonName As String
        Get
            Return _TimeEntryTypeReasonName
        End Get
        Set(ByVal value As String)
            If (String.Equals(_TimeEntryTypeReasonName, value) = False) Then
                SendPropertyChanging()
                _TimeEntryTypeReasonName = value
                SendPropertyChanged("TimeEntryTypeReasonName")
            End If

        End Set
    End Property

    <Association(Name:="TimeEntryTypeReason_TimeEntry", Storage:="_TimeEntries", ThisKey:="TimeEntryTypeReasonID", OtherKey:="TimeEntryTypeReasonID")>
    Public Property TimeEntries As EntitySet(Of TimeEntry)
        Get
            Return _TimeEntries
        End Get
        Set(ByVal value As EntitySet(Of TimeEntry))
            _TimeEntries.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' DeleteOnNull makes LINQ to SQL delete this reason at SubmitChanges when its TimeEntryType is
    ''' set to Nothing. DeleteRule only describes the cascade in the database.
    ''' </summary>
    <Association(Name:="TimeEntryType_TimeEntryTypeReason", Storage:="_TimeEntryType", ThisKey:="TimeEntryTypeID", OtherKey:="TimeEntryTypeID", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property TimeEntryType As TimeEntryType
        Get
            Return _TimeEntryType.Entity
        End Get
        Set(ByVal value As TimeEntryType)
            Dim previousValue As TimeEntryType = _TimeEntryType.Entity
            ' The HasLoadedOrAssignedValue test lets the first assignment run even when it equals
            ' the current empty reference, so an explicit Nothing is still recorded.
            If (Object.Equals(previousValue, value) = False OrElse _TimeEntryType.HasLoadedOrAssignedValue = False) Then
                SendPropertyChanging()
                If ((Not (previousValue) Is Nothing)) Then
                    ' The reference is cleared before Remove. detach_TimeEntryTypeReasons then
                    ' sets TimeEntryType to Nothing, re-enters this setter, finds Nothing already
                    ' assigned and returns at once.
                    _TimeEntryType.Entity = Nothing
                    previousValue.TimeEntryTypeReasons.Remove(Me)
                End If

                ' Stored before Add for the same reason: attach_TimeEntryTypeReasons re-enters
                ' with this parent, sees an equal assigned value and stops. Example: moving a
                ' reason from type 1 to type 6 removes it from type 1's set, adds it to type 6's
                ' set and sets the key to 6.
                _TimeEntryType.Entity = value
                If (Not (value) Is Nothing) Then
                    value.TimeEntryTypeReasons.Add(Me)
                    _TimeEntryTypeID = value.TimeEntryTypeID
                Else
                    ' Nothing assigned to an Integer field is 0, so an orphaned reason carries key
                    ' 0 until DeleteOnNull removes it.
                    _TimeEntryTypeID = Nothing
                End If

                SendPropertyChanged("TimeEntryType")
            End If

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
    ''' Adding a TimeEntry to this set points its TimeEntryTypeReason reference here, and removing
    ''' it clears that reference. PropertyChanging fires first so the tracker records this reason as
    ''' changing.
    ''' </summary>
    Private Sub attach_TimeEntries(ByVal entity As TimeEntry)
        SendPropertyChanging()
        entity.TimeEntryTypeReason = Me
    End Sub

    Private Sub detach_TimeEntries(ByVal entity As TimeEntry)
        SendPropertyChanging()
        entity.TimeEntryTypeReason = Nothing
    End Sub

End Class
