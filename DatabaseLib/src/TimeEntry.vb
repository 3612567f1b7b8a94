' Maps one row of dbo.TimeEntries to a LINQ to SQL entity: a person's clock event with a start/end
' flag, a timestamp, and optional type, reason and project. Every column setter raises
' PropertyChanging before the write and PropertyChanged after it, so the data context can track
' edits. The association setters keep both sides of each relationship in step and copy the
' parent's key into the backing field. Shared helpers build deferred queries on top of
' GetAllRecords, and other helpers create start/end pairs linked by a shared pair Guid. Cached
' name strings, filled by CacheRelatedValues, serve as display fallbacks when the related entity
' is not available.
Imports System.ComponentModel
Imports System.Data.Linq.Mapping
Imports BaseLinqLib

''' <summary>
''' A single time entry
''' </summary>
<Global.System.Data.Linq.Mapping.Table(Name:="dbo.TimeEntries")>
Public Class TimeEntry
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Identity key. The database assigns it and it is read back after insert (see the Column
    ''' attribute below), so a new instance holds 0 until it is submitted.
    ''' </summary>
    Private _TimeEntryID As Integer
    Private _TimeEntryDateTime As Date
    Private _TimeEntryStarted As Boolean
    ''' <summary>
    ''' Nullable foreign keys: Nothing means no type or no reason, and the matching _text properties
    ''' then return an empty string.
    ''' </summary>
    Private _TimeEntryTypeID As Integer?
    Private _TimeEntryTypeReasonID As Integer?
    ''' <summary>
    ''' Foreign key to Person. It is not nullable, so clearing the Person association stores 0 here.
    ''' </summary>
    Private _PersonNumber As Integer
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    Private _EditDateTime As Date?
    Private _EditUser As String
    Private _TimeEntryHasBeenDownLoaded As Boolean
    Private _TimeEntryDownLoadTimeStamp As Date?
    Private _TimeEntryDownLoadUser As String
    Private _TimeEntryIPAddress As String
    Private _ProjectNumber As String
    Private _TimeEntryDescription As String
    ''' <summary>
    ''' Links a start entry to its end entry. CreateProjectEntries gives both rows one Guid, and
    ''' DuplicateForDates makes a fresh Guid for each copied pair.
    ''' </summary>
    Private _TimeEntryPairGuid As Guid?
    Private _TimeEntryIsAutomatical As Boolean
    Private _TimeEntryCostCenter As String
    ''' <summary>
    ''' Child collection and parent references for lazy or explicit association loading. Their
    ''' setters below keep the raw key fields in step with the referenced entities.
    ''' </summary>
    Private _WorkTimeSurplusEvents As Global.System.Data.Linq.EntitySet(Of WorkTimeSurplusEvent)
    Private _Project As Global.System.Data.Linq.EntityRef(Of Project)
    Private _TimeEntryType As Global.System.Data.Linq.EntityRef(Of TimeEntryType)
    Private _TimeEntryTypeReason As Global.System.Data.Linq.EntityRef(Of TimeEntryTypeReason)
    Private _Person As Global.System.Data.Linq.EntityRef(Of Person)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Const _iMaximumAmountAllowedFromWebservice As Integer = 100

    ''' <summary>
    ''' Display fallbacks that start as empty strings. They are only filled by CacheRelatedValues
    ''' and are read when the matching association returns Nothing.
    ''' </summary>
    Private _strCachedTimEntryType_text As String = ""
    Private _strCachedPersonNameValue As String = ""

    ''' <summary>
    ''' One shared instance serves every PropertyChanging raise, which avoids an allocation per
    ''' write. Because its property name is empty, listeners are not told which property is about to
    ''' change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        ' Passing the attach/detach callbacks means that adding an event to this collection, or
        ' removing one, also sets or clears that event's TimeEntry back reference.
        Me._WorkTimeSurplusEvents = New Global.System.Data.Linq.EntitySet(Of WorkTimeSurplusEvent)(AddressOf Me.attach_WorkTimeSurplusEvents, AddressOf Me.detach_WorkTimeSurplusEvents)
        ' CType(Nothing, EntityRef) yields the default structure: no entity, and
        ' HasLoadedOrAssignedValue is False. The foreign-key guards and association setters below
        ' depend on that starting state.
        Me._Project = CType(Nothing, Global.System.Data.Linq.EntityRef(Of Project))
        Me._TimeEntryType = CType(Nothing, Global.System.Data.Linq.EntityRef(Of TimeEntryType))
        Me._TimeEntryTypeReason = CType(Nothing, Global.System.Data.Linq.EntityRef(Of TimeEntryTypeReason))
        Me._Person = CType(Nothing, Global.System.Data.Linq.EntityRef(Of Person))
    End Sub

    ''' <summary>
    ''' Database-generated primary key synced on insert. UpdateCheck.Never on this and every other
    ''' column keeps the column out of the optimistic concurrency comparison when rows are updated.
    ''' </summary>
    <Column(Storage:="_TimeEntryID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryID() As Integer
        Get
            Return Me._TimeEntryID
        End Get
        Set(value As Integer)
            ' Pattern shared by all scalar setters: notify, then write, then notify, and skip all
            ' three when the value is unchanged so that re-assigning the same value does not mark
            ' the entity as modified.
            If ((Me._TimeEntryID = value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryID = value
                Me.SendPropertyChanged("TimeEntryID")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryDateTime", DbType:="DateTime NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryDateTime() As Date
        Get
            Return Me._TimeEntryDateTime
        End Get
        Set(value As Date)
            If ((Me._TimeEntryDateTime = value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryDateTime = value
                Me.SendPropertyChanged("TimeEntryDateTime")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryStarted", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryStarted() As Boolean
        Get
            Return Me._TimeEntryStarted
        End Get
        Set(value As Boolean)
            If ((Me._TimeEntryStarted = value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryStarted = value
                Me.SendPropertyChanged("TimeEntryStarted")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryTypeID() As Integer?
        Get
            Return Me._TimeEntryTypeID
        End Get
        Set(value As Integer?)
            ' Nullable Equals treats Nothing against Nothing as equal, so clearing an already
            ' empty ID raises no events.
            If (Me._TimeEntryTypeID.Equals(value) = False) Then
                ' Once the TimeEntryType association has been loaded or assigned, changing the raw
                ' ID throws ForeignKeyReferenceAlreadyHasValueException. To switch type at that
                ' point, set the TimeEntryType property instead.
                If Me._TimeEntryType.HasLoadedOrAssignedValue Then
                    Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._TimeEntryTypeID = value
                Me.SendPropertyChanged("TimeEntryTypeID")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryTypeReasonID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryTypeReasonID() As Integer?
        Get
            Return Me._TimeEntryTypeReasonID
        End Get
        Set(value As Integer?)
            If (Me._TimeEntryTypeReasonID.Equals(value) = False) Then
                If Me._TimeEntryTypeReason.HasLoadedOrAssignedValue Then
                    Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._TimeEntryTypeReasonID = value
                Me.SendPropertyChanged("TimeEntryTypeReasonID")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonNumber() As Integer
        Get
            Return Me._PersonNumber
        End Get
        Set(value As Integer)
            If ((Me._PersonNumber = value) = False) Then
                ' Same guard for Person. CreateProjectEntries can set PersonNumber only because
                ' its new entries never touch the Person association.
                If Me._Person.HasLoadedOrAssignedValue Then
                    Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PersonNumber = value
                Me.SendPropertyChanged("PersonNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Marked database-generated, so LINQ to SQL leaves it out of inserts and takes the value the
    ''' database supplies. The same holds for CreatedUser below.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(value As Date)
            If ((Me._CreatedDateTime = value) = False) Then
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
        Set(value As String)
            ' String.Equals accepts Nothing on either side, so Nothing compared with Nothing
            ' counts as unchanged and a null never throws here.
            If (String.Equals(Me._CreatedUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedUser = value
                Me.SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property

    <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime() As Date?
        Get
            Return Me._EditDateTime
        End Get
        Set(value As Date?)
            If (Me._EditDateTime.Equals(value) = False) Then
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
        Set(value As String)
            If (String.Equals(Me._EditUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._EditUser = value
                Me.SendPropertyChanged("EditUser")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryHasBeenDownLoaded", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryHasBeenDownLoaded() As Boolean
        Get
            Return Me._TimeEntryHasBeenDownLoaded
        End Get
        Set(value As Boolean)
            If ((Me._TimeEntryHasBeenDownLoaded = value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryHasBeenDownLoaded = value
                Me.SendPropertyChanged("TimeEntryHasBeenDownLoaded")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryDownLoadTimeStamp", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryDownLoadTimeStamp() As Date?
        Get
            Return Me._TimeEntryDownLoadTimeStamp
        End Get
        Set(value As Date?)
            If (Me._TimeEntryDownLoadTimeStamp.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryDownLoadTimeStamp = value
                Me.SendPropertyChanged("TimeEntryDownLoadTimeStamp")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryDownLoadUser", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryDownLoadUser() As String
        Get
            Return Me._TimeEntryDownLoadUser
        End Get
        Set(value As String)
            If (String.Equals(Me._TimeEntryDownLoadUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryDownLoadUser = value
                Me.SendPropertyChanged("TimeEntryDownLoadUser")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryIPAddress", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryIPAddress() As String
        Get
            Return Me._TimeEntryIPAddress
        End Get
        Set(value As String)
            If (String.Equals(Me._TimeEntryIPAddress, value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryIPAddress = value
                Me.SendPropertyChanged("TimeEntryIPAddress")
            End If
        End Set
    End Property

    <Column(Storage:="_ProjectNumber", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProjectNumber() As String
        Get
            Return Me._ProjectNumber
        End Get
        Set(value As String)
            If (String.Equals(Me._ProjectNumber, value) = False) Then
                ' Once the Project association holds a value, the project number can only be
                ' changed through the Project property.
                If Me._Project.HasLoadedOrAssignedValue Then
                    Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._ProjectNumber = value
                Me.SendPropertyChanged("ProjectNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryDescription", DbType:="NVarChar(2000)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryDescription() As String
        Get
            Return Me._TimeEntryDescription
        End Get
        Set(value As String)
            If (String.Equals(Me._TimeEntryDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryDescription = value
                Me.SendPropertyChanged("TimeEntryDescription")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryPairGuid", DbType:="UniqueIdentifier", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryPairGuid() As Guid?
        Get
            Return Me._TimeEntryPairGuid
        End Get
        Set(value As Guid?)
            If (Me._TimeEntryPairGuid.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryPairGuid = value
                Me.SendPropertyChanged("TimeEntryPairGuid")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryIsAutomatical", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryIsAutomatical() As Boolean
        Get
            Return Me._TimeEntryIsAutomatical
        End Get
        Set(value As Boolean)
            If ((Me._TimeEntryIsAutomatical = value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryIsAutomatical = value
                Me.SendPropertyChanged("TimeEntryIsAutomatical")
            End If
        End Set
    End Property

    <Column(Storage:="_TimeEntryCostCenter", DbType:="NVarChar(25)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TimeEntryCostCenter() As String
        Get
            Return Me._TimeEntryCostCenter
        End Get
        Set(value As String)
            If (String.Equals(Me._TimeEntryCostCenter, value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeEntryCostCenter = value
                Me.SendPropertyChanged("TimeEntryCostCenter")
            End If
        End Set
    End Property

    <Association(Name:="TimeEntry_WorkTimeSurplusEvent", Storage:="_WorkTimeSurplusEvents", ThisKey:="TimeEntryID", OtherKey:="TimeEntryID")>
    Public Property WorkTimeSurplusEvents() As Global.System.Data.Linq.EntitySet(Of WorkTimeSurplusEvent)
        Get
            Return Me._WorkTimeSurplusEvents
        End Get
        Set(value As Global.System.Data.Linq.EntitySet(Of WorkTimeSurplusEvent))
            ' Assign replaces the contents of the set created in the constructor rather than its
            ' reference, so the attach/detach callbacks keep applying.
            Me._WorkTimeSurplusEvents.Assign(value)
        End Set
    End Property

    <Association(Name:="Project_TimeEntry", Storage:="_Project", ThisKey:="ProjectNumber", OtherKey:="ProjectNumber", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property Project() As Project
        Get
            Return Me._Project.Entity
        End Get
        Set(value As Project)
            Dim previousValue As Project = Me._Project.Entity
            ' The setter also runs when the reference was never loaded, even if the value matches.
            ' Assigning Nothing to an unloaded reference still marks it as assigned and clears the
            ' key.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Project.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' The reference is cleared before the entry is removed from the old project's
                ' list. Any call back into this setter from that removal then finds Nothing
                ' already stored.
                If ((previousValue Is Nothing) = False) Then
                    Me._Project.Entity = Nothing
                    previousValue.TimeEntries.Remove(Me)
                End If
                Me._Project.Entity = value
                If ((value Is Nothing) = False) Then
                    ' The new project's key is written to the backing field directly. Going
                    ' through the ProjectNumber setter would throw, because the association now
                    ' has a value.
                    value.TimeEntries.Add(Me)
                    Me._ProjectNumber = value.ProjectNumber
                Else
                    ' Removing the project leaves ProjectNumber as Nothing, which matches the SET
                    ' NULL delete rule declared on the association.
                    Me._ProjectNumber = CType(Nothing, String)
                End If
                Me.SendPropertyChanged("Project")
            End If
        End Set
    End Property

    <Association(Name:="TimeEntryType_TimeEntry", Storage:="_TimeEntryType", ThisKey:="TimeEntryTypeID", OtherKey:="TimeEntryTypeID", IsForeignKey:=True)>
    Public Property TimeEntryType() As TimeEntryType
        Get
            Return Me._TimeEntryType.Entity
        End Get
        Set(value As TimeEntryType)
            Dim previousValue As TimeEntryType = Me._TimeEntryType.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._TimeEntryType.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._TimeEntryType.Entity = Nothing
                    previousValue.TimeEntries.Remove(Me)
                End If
                Me._TimeEntryType.Entity = value
                If ((value Is Nothing) = False) Then
                    value.TimeEntries.Add(Me)
                    Me._TimeEntryTypeID = value.TimeEntryTypeID
                Else
                    ' New Integer?() is an empty nullable, so a cleared type leaves
                    ' TimeEntryTypeID as Nothing and TimeEntryType_text returns "".
                    Me._TimeEntryTypeID = New Integer?()
                End If
                Me.SendPropertyChanged("TimeEntryType")
            End If
        End Set
    End Property

    <Association(Name:="TimeEntryTypeReason_TimeEntry", Storage:="_TimeEntryTypeReason", ThisKey:="TimeEntryTypeReasonID", OtherKey:="TimeEntryTypeReasonID", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property TimeEntryTypeReason() As TimeEntryTypeReason
        Get
            Return Me._TimeEntryTypeReason.Entity
        End Get
        Set(value As TimeEntryTypeReason)
            Dim previousValue As TimeEntryTypeReason = Me._TimeEntryTypeReason.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._TimeEntryTypeReason.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._TimeEntryTypeReason.Entity = Nothing
                    previousValue.TimeEntries.Remove(Me)
                End If
                Me._TimeEntryTypeReason.Entity = value
                If ((value Is Nothing) = False) Then
                    value.TimeEntries.Add(Me)
                    Me._TimeEntryTypeReasonID = value.TimeEntryTypeReasonID
                Else
                    Me._TimeEntryTypeReasonID = New Integer?()
                End If
                Me.SendPropertyChanged("TimeEntryTypeReason")
            End If
        End Set
    End Property

    <Association(Name:="Person_TimeEntry", Storage:="_Person", ThisKey:="PersonNumber", OtherKey:="PersonNumber", IsForeignKey:=True)>
    Public Property Person() As Person
        Get
            Return Me._Person.Entity
        End Get
        Set(value As Person)
            Dim previousValue As Person = Me._Person.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Person.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Person.Entity = Nothing
                    previousValue.TimeEntries.Remove(Me)
                End If
                Me._Person.Entity = value
                If ((value Is Nothing) = False) Then
                    value.TimeEntries.Add(Me)
                    Me._PersonNumber = value.PersonNumber
                Else
                    ' PersonNumber is not nullable, so CType(Nothing, Integer) stores 0 when the
                    ' person is removed.
                    Me._PersonNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("Person")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overridable notification hooks used by every setter and by the collection callbacks.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub attach_WorkTimeSurplusEvents(ByVal entity As WorkTimeSurplusEvent)
        ' Raises PropertyChanging on this entry before setting the child's back reference, so the
        ' context sees this entry as touched whenever its event collection changes.
        Me.SendPropertyChanging()
        entity.TimeEntry = Me
    End Sub

    Private Sub detach_WorkTimeSurplusEvents(ByVal entity As WorkTimeSurplusEvent)
        Me.SendPropertyChanging()
        entity.TimeEntry = Nothing
    End Sub

    Public ReadOnly Property TimeEntryStarted_text() As String
        Get
            ' Display label chosen only from the started flag: the first string for a start entry,
            ' the second for an end entry.
            If (Me.TimeEntryStarted) Then Return "Alkoi" Else Return "Päättyi"
        End Get
    End Property

    Public ReadOnly Property TimeEntryType_text() As String
        Get
            ' An entry with no type gets an empty label, before any association lookup happens.
            If Me.TimeEntryTypeID Is Nothing Then Return ""

            ' Login and logout share the Login type ID and are told apart only by
            ' TimeEntryStarted. An entry with that type and TimeEntryStarted False is labelled
            ' "Ulos" instead of the type's name.
            If (Me.TimeEntryTypeID = TimeEntryType.eTimeEntryType.Login AndAlso Me.TimeEntryStarted = False) Then
                Return "Ulos"
            End If

            ' The loaded type's name wins. The cache is used only when the association yields
            ' Nothing, for example after the entity is detached from its context.
            If Me.TimeEntryType IsNot Nothing Then Return Me.TimeEntryType.TimeEntryTypeName

            ' Holds "" until CacheRelatedValues runs, and Nothing if that method's lookup found no
            ' matching type.
            Return _strCachedTimEntryType_text

        End Get
    End Property

    Public ReadOnly Property TimeEntryTypeReason_text() As String
        Get
            If Me.TimeEntryTypeReasonID Is Nothing Then Return ""

            ' A reason ID whose entity cannot be resolved also gives "", so callers never receive
            ' Nothing here.
            If Me.TimeEntryTypeReason Is Nothing Then Return ""

            Return Me.TimeEntryTypeReason.TimeEntryTypeReasonName
        End Get
    End Property

    Public ReadOnly Property PersonNameValue() As String
        Get

            ' Reads the person's name through the association when possible, otherwise the cached
            ' copy. The cached copy is only filled if CacheRelatedValues ran while a context was
            ' available.
            If Me.Person IsNot Nothing Then Return Me.Person.PersonName

            Return _strCachedPersonNameValue

        End Get
    End Property

    ''' <summary>
    ''' Runs two separate queries against the given context and stores the name results for later
    ''' use without one. FirstOrDefault returns Nothing when no row matches, so a cache can end up
    ''' Nothing rather than "".
    ''' </summary>
    Public Sub CacheRelatedValues(ByRef oDataContext As DatabaseDataContext)

        _strCachedPersonNameValue = (From p As Person In oDataContext.Persons Where p.PersonNumber = Me.PersonNumber Select p.PersonName).FirstOrDefault
        _strCachedTimEntryType_text = (From t As TimeEntryType In oDataContext.TimeEntryTypes Where t.TimeEntryTypeID = Me.TimeEntryTypeID Select t.TimeEntryTypeName).FirstOrDefault
    End Sub

    ''' <summary>
    ''' Root query for every lookup below. It is deferred, so no SQL runs until a caller enumerates
    ''' the result or applies FirstOrDefault.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of TimeEntry)
        Return From p As TimeEntry In oDataContext.TimeEntries
    End Function

    Public Shared Function GetLatestTimeEntriesByPersonNumber(ByRef oDataContext As DatabaseDataContext, ByVal iPerson_number As Integer, ByVal iAmountOfRecords As Integer) As IQueryable(Of TimeEntry)

        ' Newest first, then cut to the requested count. With iAmountOfRecords = 5, the five
        ' latest entries for that person come back, or fewer if the person has fewer.
        Return (From p In GetAllRecords(oDataContext) Where p.PersonNumber = iPerson_number Order By p.TimeEntryDateTime Descending).Take(iAmountOfRecords)

    End Function

    Public Shared Function GetLatestTimeEntriesByPersonNumber(ByRef oDataContext As DatabaseDataContext, ByVal iPerson_number As Integer, ByVal dtTimeEntryDateTime As DateTime) As IQueryable(Of TimeEntry)

        ' This overload has no row limit. It returns every entry of the person at or after the
        ' given time, newest first.
        Return (From p In GetAllRecords(oDataContext) Where p.PersonNumber = iPerson_number And p.TimeEntryDateTime >= dtTimeEntryDateTime Order By p.TimeEntryDateTime Descending)

    End Function

    Public Shared Function GetLatestLoginOrLogoutEntryByPersonNumber(ByRef oDataContext As DatabaseDataContext, ByVal iPerson_number As Integer) As TimeEntry

        ' Filters only on the Login type and ignores the started flag, so the result is the newest
        ' login or logout, whichever is later. It returns Nothing when the person has none.
        Return (From p In GetAllRecords(oDataContext) Where p.PersonNumber = iPerson_number And p.TimeEntryTypeID = TimeEntryType.eTimeEntryType.Login Order By p.TimeEntryDateTime Descending).FirstOrDefault

    End Function

    Public Shared Function GetTimeEntriesByTimeRange(ByRef oDataContext As DatabaseDataContext, ByVal dtTimeRangeStart As DateTime, ByVal dtTimeRangeEnd As DateTime) As IQueryable(Of TimeEntry)
        ' Both bounds are inclusive: an entry stamped exactly at dtTimeRangeEnd is included.
        Return (From p As TimeEntry In GetAllRecords(oDataContext) Where p.TimeEntryDateTime >= dtTimeRangeStart And p.TimeEntryDateTime <= dtTimeRangeEnd Order By p.TimeEntryDateTime Descending)
    End Function

    Public Shared Function GetDownloadableTimeEntriesByTimeRange(ByRef oDataContext As DatabaseDataContext, ByVal dtTimeRangeStart As DateTime, ByVal dtTimeRangeEnd As DateTime, ByVal iPersonNumberRestriction As Integer?) As IQueryable(Of TimeEntry)

        ' Keeps only entries in the range that are not yet marked as downloaded. When
        ' iPersonNumberRestriction has no value the person filter is skipped and every person's
        ' entries are returned.
        Return (From p As TimeEntry In GetTimeEntriesByTimeRange(oDataContext, dtTimeRangeStart, dtTimeRangeEnd) Where p.TimeEntryHasBeenDownLoaded = False And (Not iPersonNumberRestriction.HasValue OrElse (iPersonNumberRestriction.HasValue And p.PersonNumber = iPersonNumberRestriction)) Order By p.TimeEntryDateTime Descending)

    End Function

    Public Shared Function GetTimeEntriesByTimeRangeForPersons(ByRef oDataContext As DatabaseDataContext, ByVal iPersonNumber As Integer?, ByVal dtTimeRangeStart As DateTime, ByVal dtTimeRangeEnd As DateTime) As IQueryable(Of TimeEntry)
        ' The secondary sort on TimeEntryStarted descending puts a start entry before an end entry
        ' that shares the same timestamp. Passing Nothing for the person falls through to the
        ' unfiltered query on the next line.
        If iPersonNumber IsNot Nothing Then Return (From p As TimeEntry In GetTimeEntriesByTimeRange(oDataContext, dtTimeRangeStart, dtTimeRangeEnd) Where p.PersonNumber = iPersonNumber Order By p.TimeEntryDateTime Descending, p.TimeEntryStarted Descending)
        Return (From p As TimeEntry In GetTimeEntriesByTimeRange(oDataContext, dtTimeRangeStart, dtTimeRangeEnd) Order By p.TimeEntryDateTime Descending, p.TimeEntryStarted Descending)
    End Function

    Public Shared Function GetRecordByTimeEntryID(ByVal iTimeEntryID As Integer, ByRef oDataContext As DatabaseDataContext) As TimeEntry
        ' Returns Nothing when no entry has that ID.
        Return (From t As TimeEntry In GetAllRecords(oDataContext) Where t.TimeEntryID = iTimeEntryID).FirstOrDefault
    End Function

    ''' <summary>
    ''' Builds an entry in memory only and does not call InsertOnSubmit. Setting Person through the
    ''' association copies PersonNumber and adds the entry to that person's TimeEntries collection.
    ''' </summary>
    Public Shared Function CreateNewManualTimeEntry(ByVal oPerson As Person, ByVal dtTimeEntryDatetime As DateTime, ByVal iTimeEntryTypeID As Integer, ByVal bTimeEntryStarted As Boolean, Optional ByVal strProjectNumber As String = Nothing) As TimeEntry

        Dim oNewManualTimeEntry As New TimeEntry

        With oNewManualTimeEntry
            ' Person is set first. Its key travels through the association, so the PersonNumber
            ' guard is never involved here.
            .Person = oPerson
            .TimeEntryDateTime = dtTimeEntryDatetime
            .TimeEntryTypeID = iTimeEntryTypeID
            .TimeEntryStarted = bTimeEntryStarted
            ' With the default Nothing and an empty new entry, this assignment is an unchanged
            ' value and raises no events.
            .ProjectNumber = strProjectNumber
        End With

        Return oNewManualTimeEntry

    End Function

    ''' <summary>
    ''' Creates a start entry and an end entry that share the person, type, project, description and
    ''' pair Guid, and queues both for insert. Nothing is written until the caller submits the
    ''' context.
    ''' </summary>
    Public Shared Sub CreateProjectEntries(ByVal iPersonNumber As Integer, ByVal eTimeEntryType As TimeEntryType.eTimeEntryType, ByVal dtStartDateTime As DateTime, ByVal dtEndDateTime As DateTime, ByVal oProject As Project, ByVal strTimeEntryDescription As String, ByVal oTimeEntryPairGuid As Guid, ByRef oDataContext As DatabaseDataContext)

        'Beginning of work
        Dim oTimeEntryStart As New TimeEntry
        With oTimeEntryStart
            .TimeEntryDateTime = dtStartDateTime
            .PersonNumber = iPersonNumber
            ' The enum value converts to the nullable type ID. No TimeEntryType entity is loaded,
            ' so the foreign-key guard does not trip.
            .TimeEntryTypeID = eTimeEntryType
            .TimeEntryStarted = True 'Beginning of work
            ' Going through the association also sets ProjectNumber and adds the entry to the
            ' project's TimeEntries. When oProject is Nothing the setter still runs, because the
            ' reference is unloaded, and leaves ProjectNumber as Nothing.
            .Project = oProject
            .TimeEntryDescription = strTimeEntryDescription
            .TimeEntryPairGuid = oTimeEntryPairGuid

        End With
        Dim oTimeEntryEnd As New TimeEntry
        'End of work
        With oTimeEntryEnd
            .TimeEntryDateTime = dtEndDateTime
            .PersonNumber = iPersonNumber
            .TimeEntryTypeID = eTimeEntryType
            .TimeEntryStarted = False 'End of work
            .Project = oProject
            .TimeEntryDescription = strTimeEntryDescription
            .TimeEntryPairGuid = oTimeEntryPairGuid

        End With

        ' Both entries are only queued here. A later SubmitChanges on the same context writes
        ' them.
        oDataContext.TimeEntries.InsertOnSubmit(oTimeEntryStart)
        oDataContext.TimeEntries.InsertOnSubmit(oTimeEntryEnd)


    End Sub

    ''' <summary>
    ''' Returns an unsaved copy of this entry through the base class's CopyProperties.
    ''' </summary>
    Public Function Duplicate(ByRef oDataContext As DatabaseDataContext) As TimeEntry

        Dim oDuplicate As New TimeEntry
        ' Reads the new object's default ID, 0, before copying and writes it back afterwards.
        ' Whatever the copy places in TimeEntryID is discarded, and the duplicate keeps the key
        ' state of a fresh row.
        Dim iTimeEntryID As Integer = oDuplicate.TimeEntryID
        Me.CopyProperties(oDataContext, oDuplicate, False)
        oDuplicate.TimeEntryID = iTimeEntryID
        Return oDuplicate

    End Function

    ''' <summary>
    ''' For each date in lstDates, copies a start/end pair onto that day with the original time of
    ''' day and duration. Pairs that the overlap lookup reports as conflicting are left out. The
    ''' copies are returned but not inserted.
    ''' </summary>
    Public Shared Function DuplicateForDates(ByVal oDataContext As DatabaseDataContext, ByVal oTimeEntryStart As TimeEntry, ByVal oTimeEntryEnd As TimeEntry, ByVal lstDates As List(Of Date)) As List(Of TimeEntry)

        Dim dtStarts As DateTime = oTimeEntryStart.TimeEntryDateTime
        Dim dtEnds As DateTime = oTimeEntryEnd.TimeEntryDateTime

        Dim lstNewTimeEntriesForReturning As New List(Of TimeEntry)

        For Each dtDate In lstDates
            ' Takes the date from the list and hours, minutes and seconds from the original start.
            ' Milliseconds are dropped.
            dtStarts = New DateTime(dtDate.Year, dtDate.Month, dtDate.Day, oTimeEntryStart.TimeEntryDateTime.Hour, oTimeEntryStart.TimeEntryDateTime.Minute, oTimeEntryStart.TimeEntryDateTime.Second)
            ' The end is the new start plus the original gap in whole seconds. An original pair
            ' from 08:00 to 16:30 gives 30600 seconds, so each copy also ends at 16:30, and a pair
            ' that crossed midnight still ends on the following day.
            dtEnds = dtStarts.AddSeconds(DateDiff(DateInterval.Second, oTimeEntryStart.TimeEntryDateTime, oTimeEntryEnd.TimeEntryDateTime))

            ' Both copies are made from the original entries on every pass, never from the
            ' previous day's copies.
            Dim oDuplicateStart As TimeEntry = oTimeEntryStart.Duplicate(oDataContext)
            Dim oDuplicateEnd As TimeEntry = oTimeEntryEnd.Duplicate(oDataContext)

            ' A fresh Guid per date links each copied start to its own end, but not to the
            ' original pair or to the other days' copies.
            Dim oPairGuid As Guid = Guid.NewGuid
            oDuplicateStart.TimeEntryPairGuid = oPairGuid
            oDuplicateEnd.TimeEntryPairGuid = oPairGuid

            oDuplicateStart.TimeEntryDateTime = dtStarts
            oDuplicateEnd.TimeEntryDateTime = dtEnds
            'Check for overlapping project time entries.
            Dim oProjectTimeEntry As v_TimeEntries_Project = v_TimeEntries_Project.GetOverlappingProjectTimeEntry(oTimeEntryStart.PersonNumber, oDuplicateStart.TimeEntryDateTime, oDuplicateEnd.TimeEntryDateTime, oDataContext)

            ' When the lookup returns an entry, both copies for that date are dropped without
            ' notice, so the returned list can be shorter than twice the number of dates.
            If oProjectTimeEntry Is Nothing Then
                lstNewTimeEntriesForReturning.Add(oDuplicateStart)
                lstNewTimeEntriesForReturning.Add(oDuplicateEnd)
            End If

            dtStarts = dtStarts.AddDays(1)
            dtEnds = dtEnds.AddDays(1)


        Next

        ' The list holds start then end for each kept date, in the order of lstDates. The caller
        ' must insert the entries for them to be saved.
        Return lstNewTimeEntriesForReturning

    End Function

End Class
