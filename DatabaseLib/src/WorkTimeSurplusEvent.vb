' Maps each row of dbo.WorkTimeSurplusEvents to a LINQ to SQL entity holding an amount change, its
' source time, a description and three flags for a person. The primary key spans five columns:
' event time, time entry ID, time entry type ID, person number and salary type number. Every
' setter raises PropertyChanging before writing and PropertyChanged after, which is how the
' DataContext tracks changes. Association properties keep each EntityRef, the parent's
' WorkTimeSurplusEvents collection and the matching key field in step. Formatting helpers and a
' shared range query sit on top.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports CommonLib.Common
Imports BaseLinqLib

<Table(Name:="dbo.WorkTimeSurplusEvents")> _
Public Class WorkTimeSurplusEvent
  Inherits cBaseLinq
  Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Private-Fields"
  ''' <summary>
  ''' Backing fields named in each Column's Storage; LINQ to SQL writes these directly when
  ''' materializing rows, so loading from the database raises no change events.
  ''' </summary>
  Private _WorkTimeSurplusEventDateTime As Date
  Private _TimeEntryID As Integer?
  Private _TimeEntryTypeID As Integer?
  Private _PersonNumber As Integer
  Private _SalaryTypeNumber As Integer?
  Private _WorkTimeSurplusEventAmountChange As Integer?
  Private _WorkTimeSurplusEventAmountSourceTime As Integer?
  Private _WorkTimeSurplusEventDescription As String
  Private _WorkTimeSurplusEventIsManualEntry As Boolean
  Private _WorkTimeSurplusEventIsFoodBreak As Boolean
  Private _CreatedDateTime As Date
  Private _WorkTimeSurplusEventIsDailyWorkRequirement As Boolean

  ''' <summary>
  ''' Created inline so the references are never Nothing; an empty EntityRef only means no parent
  ''' has been loaded or assigned yet.
  ''' </summary>
  Private _Person As EntityRef(Of Person) = New EntityRef(Of Person)
  Private _SalaryType As EntityRef(Of SalaryType) = New EntityRef(Of SalaryType)
  Private _TimeEntry As EntityRef(Of TimeEntry) = New EntityRef(Of TimeEntry)
  Private _TimeEntryType As EntityRef(Of TimeEntryType) = New EntityRef(Of TimeEntryType)
#End Region

#Region "Public-Properties"

  <Column(Storage:="_WorkTimeSurplusEventDateTime", DbType:="DateTime NOT NULL", IsPrimaryKey:=True)> _
  Public Property WorkTimeSurplusEventDateTime() As Date
    Get
      Return Me._WorkTimeSurplusEventDateTime
    End Get
    Set(ByVal value As Date)
      ' Writing a value equal to the current one raises no events, so the entity is not marked as
      ' changed.
      If (Me._WorkTimeSurplusEventDateTime <> value) Then
        Me.SendPropertyChanging()
        Me._WorkTimeSurplusEventDateTime = value
        Me.SendPropertyChanged("WorkTimeSurplusEventDateTime")
      End If
    End Set
  End Property

  <Column(Storage:="_TimeEntryID", DbType:="Int", IsPrimaryKey:=True)> _
  Public Property TimeEntryID() As Integer?
    Get
      Return Me._TimeEntryID
    End Get
    Set(ByVal value As Integer?)
      ' Equals is used rather than <> because <> on Integer? yields Nothing when either side is
      ' null, and If treats that as False; a change from Nothing to 5 would then be silently
      ' ignored.
      If (Me._TimeEntryID.Equals(value) = False) Then
        ' Once the TimeEntry reference is loaded or assigned, the ID may only change through the
        ' TimeEntry property; a direct change throws so the key and the reference cannot disagree.
        If Me._TimeEntry.HasLoadedOrAssignedValue Then
          Throw New ForeignKeyReferenceAlreadyHasValueException
        End If
        Me.SendPropertyChanging()
        Me._TimeEntryID = value
        Me.SendPropertyChanged("TimeEntryID")
      End If
    End Set
  End Property

  <Column(Storage:="_TimeEntryTypeID", DbType:="Int", IsPrimaryKey:=True)> _
  Public Property TimeEntryTypeID() As Integer?
    Get
      Return Me._TimeEntryTypeID
    End Get
    Set(ByVal value As Integer?)
      If (Me._TimeEntryTypeID.Equals(value) = False) Then
        If Me._TimeEntryType.HasLoadedOrAssignedValue Then
          Throw New ForeignKeyReferenceAlreadyHasValueException
        End If
        Me.SendPropertyChanging()
        Me._TimeEntryTypeID = value
        Me.SendPropertyChanged("TimeEntryTypeID")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Unlike the other key parts this one is a plain Integer mapped NOT NULL, so it is never null,
  ''' only zero when unset.
  ''' </summary>
  <Column(Storage:="_PersonNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
  Public Property PersonNumber() As Integer
    Get
      Return Me._PersonNumber
    End Get
    Set(ByVal value As Integer)
      If (Me._PersonNumber <> value) Then
        If Me._Person.HasLoadedOrAssignedValue Then
          Throw New ForeignKeyReferenceAlreadyHasValueException
        End If
        Me.SendPropertyChanging()
        Me._PersonNumber = value
        Me.SendPropertyChanged("PersonNumber")
      End If
    End Set
  End Property

  <Column(Storage:="_SalaryTypeNumber", DbType:="Int", IsPrimaryKey:=True)> _
  Public Property SalaryTypeNumber() As Integer?
    Get
      Return Me._SalaryTypeNumber
    End Get
    Set(ByVal value As Integer?)
      If (Me._SalaryTypeNumber.Equals(value) = False) Then
        If Me._SalaryType.HasLoadedOrAssignedValue Then
          Throw New ForeignKeyReferenceAlreadyHasValueException
        End If
        Me.SendPropertyChanging()
        Me._SalaryTypeNumber = value
        Me.SendPropertyChanged("SalaryTypeNumber")
      End If
    End Set
  End Property

  <Column(Storage:="_WorkTimeSurplusEventAmountChange", DbType:="Int")> _
  Public Property WorkTimeSurplusEventAmountChange() As Integer?
    Get
      Return Me._WorkTimeSurplusEventAmountChange
    End Get
    Set(ByVal value As Integer?)
      If (Me._WorkTimeSurplusEventAmountChange.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._WorkTimeSurplusEventAmountChange = value
        Me.SendPropertyChanged("WorkTimeSurplusEventAmountChange")
      End If
    End Set
  End Property

  <Column(Storage:="_WorkTimeSurplusEventAmountSourceTime", DbType:="Int")> _
  Public Property WorkTimeSurplusEventAmountSourceTime() As Integer?
    Get
      Return Me._WorkTimeSurplusEventAmountSourceTime
    End Get
    Set(ByVal value As Integer?)
      If (Me._WorkTimeSurplusEventAmountSourceTime.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._WorkTimeSurplusEventAmountSourceTime = value
        Me.SendPropertyChanged("WorkTimeSurplusEventAmountSourceTime")
      End If
    End Set
  End Property

  <Column(Storage:="_WorkTimeSurplusEventDescription", DbType:="NVarChar(500)")> _
  Public Property WorkTimeSurplusEventDescription() As String
    Get
      Return Me._WorkTimeSurplusEventDescription
    End Get
    Set(ByVal value As String)
      ' The shared String.Equals accepts Nothing on either side, so moving between Nothing and a
      ' text counts as a change without a null reference error.
      If (String.Equals(Me._WorkTimeSurplusEventDescription, value) = False) Then
        Me.SendPropertyChanging()
        Me._WorkTimeSurplusEventDescription = value
        Me.SendPropertyChanged("WorkTimeSurplusEventDescription")
      End If
    End Set
  End Property

  <Column(Storage:="_WorkTimeSurplusEventIsManualEntry", DbType:="Bit NOT NULL")> _
  Public Property WorkTimeSurplusEventIsManualEntry() As Boolean
    Get
      Return Me._WorkTimeSurplusEventIsManualEntry
    End Get
    Set(ByVal value As Boolean)
      If (Me._WorkTimeSurplusEventIsManualEntry <> value) Then
        Me.SendPropertyChanging()
        Me._WorkTimeSurplusEventIsManualEntry = value
        Me.SendPropertyChanged("WorkTimeSurplusEventIsManualEntry")
      End If
    End Set
  End Property

  <Column(Storage:="_WorkTimeSurplusEventIsFoodBreak", DbType:="Bit NOT NULL")> _
  Public Property WorkTimeSurplusEventIsFoodBreak() As Boolean
    Get
      Return Me._WorkTimeSurplusEventIsFoodBreak
    End Get
    Set(ByVal value As Boolean)
      If (Me._WorkTimeSurplusEventIsFoodBreak <> value) Then
        Me.SendPropertyChanging()
        Me._WorkTimeSurplusEventIsFoodBreak = value
        Me.SendPropertyChanged("WorkTimeSurplusEventIsFoodBreak")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Set by whoever creates the row; nothing in this class fills it in automatically.
  ''' </summary>
  <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL")> _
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

  <Column(Storage:="_WorkTimeSurplusEventIsDailyWorkRequirement", DbType:="Bit NOT NULL")> _
  Public Property WorkTimeSurplusEventIsDailyWorkRequirement() As Boolean
    Get
      Return Me._WorkTimeSurplusEventIsDailyWorkRequirement
    End Get
    Set(ByVal value As Boolean)
      If (Me._WorkTimeSurplusEventIsDailyWorkRequirement <> value) Then
        Me.SendPropertyChanging()
        Me._WorkTimeSurplusEventIsDailyWorkRequirement = value
        Me.SendPropertyChanged("WorkTimeSurplusEventIsDailyWorkRequirement")
      End If
    End Set
  End Property

  ''' <summary>
  ''' DeleteOnNull means that setting Person to Nothing and submitting deletes this row rather than
  ''' saving it without an owner.
  ''' </summary>
  <Association(Name:="Person_WorkTimeSurplusEvent", Storage:="_Person", ThisKey:="PersonNumber", OtherKey:="PersonNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")> _
  Public Property Person() As Person
    Get
      Return Me._Person.Entity
    End Get
    Set(ByVal value As Person)
      Dim entity As Person = Me._Person.Entity
      ' The second test lets an assignment go ahead even when the value equals the current entity,
      ' as long as the reference has been neither loaded nor assigned.
      If ((Object.Equals(entity, value) = False) _
         OrElse (Me._Person.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        ' The old parent is detached before the new one is attached, so the row leaves the old
        ' parent's WorkTimeSurplusEvents and sits in at most one of them.
        If (Not (entity) Is Nothing) Then
          Me._Person.Entity = Nothing
          entity.WorkTimeSurplusEvents.Remove(Me)
        End If
        Me._Person.Entity = value
        If (Not (value) Is Nothing) Then
          value.WorkTimeSurplusEvents.Add(Me)
          ' The key is copied into the field, not the PersonNumber property, because that setter
          ' would throw now that the reference holds a value.
          Me._PersonNumber = value.PersonNumber
        Else
          ' PersonNumber is a non-nullable Integer, so Nothing stores 0 here.
          Me._PersonNumber = Nothing
        End If
        Me.SendPropertyChanged("Person")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The reference is optional: its key is Integer?, and the DeleteRule SET NULL describes the
  ''' database clearing the key when the salary type row is deleted.
  ''' </summary>
  <Association(Name:="SalaryType_WorkTimeSurplusEvent", Storage:="_SalaryType", ThisKey:="SalaryTypeNumber", OtherKey:="SalaryTypeNumber", IsForeignKey:=True, DeleteRule:="SET NULL")> _
  Public Property SalaryType() As SalaryType
    Get
      Return Me._SalaryType.Entity
    End Get
    Set(ByVal value As SalaryType)
      Dim entity As SalaryType = Me._SalaryType.Entity
      If ((Object.Equals(entity, value) = False) _
         OrElse (Me._SalaryType.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        If (Not (entity) Is Nothing) Then
          Me._SalaryType.Entity = Nothing
          entity.WorkTimeSurplusEvents.Remove(Me)
        End If
        Me._SalaryType.Entity = value
        If (Not (value) Is Nothing) Then
          value.WorkTimeSurplusEvents.Add(Me)
          Me._SalaryTypeNumber = value.SalaryTypeNumber
        Else
          ' Because the field is Integer?, Nothing stores a null key here, not 0.
          Me._SalaryTypeNumber = Nothing
        End If
        Me.SendPropertyChanged("SalaryType")
      End If
    End Set
  End Property

  ''' <summary>
  ''' TimeEntryID is part of the primary key, yet clearing this reference leaves it null; the
  ''' CASCADE rule removes these rows when their time entry is deleted.
  ''' </summary>
  <Association(Name:="TimeEntry_WorkTimeSurplusEvent", Storage:="_TimeEntry", ThisKey:="TimeEntryID", OtherKey:="TimeEntryID", IsForeignKey:=True, DeleteRule:="CASCADE")> _
  Public Property TimeEntry() As TimeEntry
    Get
      Return Me._TimeEntry.Entity
    End Get
    Set(ByVal value As TimeEntry)
      Dim entity As TimeEntry = Me._TimeEntry.Entity
      If ((Object.Equals(entity, value) = False) _
         OrElse (Me._TimeEntry.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        If (Not (entity) Is Nothing) Then
          Me._TimeEntry.Entity = Nothing
          entity.WorkTimeSurplusEvents.Remove(Me)
        End If
        Me._TimeEntry.Entity = value
        If (Not (value) Is Nothing) Then
          value.WorkTimeSurplusEvents.Add(Me)
          Me._TimeEntryID = value.TimeEntryID
        Else
          Me._TimeEntryID = Nothing
        End If
        Me.SendPropertyChanged("TimeEntry")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Same pattern as TimeEntry: assigning copies TimeEntryTypeID, and clearing stores a null key.
  ''' </summary>
  <Association(Name:="TimeEntryType_WorkTimeSurplusEvent", Storage:="_TimeEntryType", ThisKey:="TimeEntryTypeID", OtherKey:="TimeEntryTypeID", IsForeignKey:=True, DeleteRule:="CASCADE")> _
  Public Property TimeEntryType() As TimeEntryType
    Get
      Return Me._TimeEntryType.Entity
    End Get
    Set(ByVal value As TimeEntryType)
      Dim entity As TimeEntryType = Me._TimeEntryType.Entity
      If ((Object.Equals(entity, value) = False) _
         OrElse (Me._TimeEntryType.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        If (Not (entity) Is Nothing) Then
          Me._TimeEntryType.Entity = Nothing
          entity.WorkTimeSurplusEvents.Remove(Me)
        End If
        Me._TimeEntryType.Entity = value
        If (Not (value) Is Nothing) Then
          value.WorkTimeSurplusEvents.Add(Me)
          Me._TimeEntryTypeID = value.TimeEntryTypeID
        Else
          Me._TimeEntryTypeID = Nothing
        End If
        Me.SendPropertyChanged("TimeEntryType")
      End If
    End Set
  End Property

#End Region

#Region "Standard Linq Code"

  Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
  Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

  ''' <summary>
  ''' One shared instance with an empty property name is reused for every PropertyChanging event, so
  ''' handlers learn that something will change but not which property.
  ''' </summary>
  Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overridable Sub SendPropertyChanging()
    ' PropertyChangingEvent is the hidden delegate field VB creates for the event; it is Nothing
    ' while no handler is attached, so the check skips raising the event.
    If ((Me.PropertyChangingEvent Is Nothing) _
         = False) Then
      RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End If
  End Sub

  Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
    If ((Me.PropertyChangedEvent Is Nothing) _
         = False) Then
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End If
  End Sub

#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Uses GetDateNameShort from CommonLib.Common on the event's own date and time; not mapped to a
  ''' column.
  ''' </summary>
  Public ReadOnly Property DateName As String
    Get
      Return GetDateNameShort(WorkTimeSurplusEventDateTime)
    End Get
  End Property

  ''' <summary>
  ''' Display form of the amount; Nothing when no amount is stored, so callers can tell a missing
  ''' value from a zero one.
  ''' </summary>
  Public ReadOnly Property WorkTimeSurplusEventAmountChangeHHMM As String
    Get
      If WorkTimeSurplusEventAmountChange Is Nothing Then
        Return Nothing
      Else
        ' The Integer? value is widened to Long and handed over as a count of seconds, with True
        ' as the converter's second argument.
        Return ConvertSecondsToHHMM(CLng(WorkTimeSurplusEventAmountChange.Value), True)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Returns a deferred IQueryable; nothing runs until it is enumerated, so oDataContext must still
  ''' be open then. ByRef is not needed because the context is never reassigned. A strLikeString of
  ''' Nothing also equals "" in VB, so it too means no text filter.
  ''' </summary>
  Public Shared Function GetWorkTimeSurplusEventsByTimeRange(ByRef oDataContext As DatabaseDataContext, iPersonNumber As Integer, dtTimeRangeStart As Date, dtTimeRangeEnd As Date, Optional strLikeString As String = "") As IQueryable(Of WorkTimeSurplusEvent)
    ' Both range bounds are inclusive. If dtTimeRangeEnd is midnight at the start of a day, events
    ' later that day fall outside the range.
    If strLikeString = "" Then
      Dim dQuery = From w In oDataContext.WorkTimeSurplusEvents
         Where w.PersonNumber = iPersonNumber And
               w.WorkTimeSurplusEventDateTime >= dtTimeRangeStart And
               w.WorkTimeSurplusEventDateTime <= dtTimeRangeEnd
         Order By w.WorkTimeSurplusEventDateTime Descending

      Return dQuery

    Else
      ' Contains becomes SQL LIKE '%text%', so the filter matches text anywhere in the
      ' description, and rows with a null description never match. Results are newest first, as in
      ' the other branch.
      Dim dQuery = From w In oDataContext.WorkTimeSurplusEvents
         Where w.PersonNumber = iPersonNumber And
                w.WorkTimeSurplusEventDescription.Contains(strLikeString) And
                w.WorkTimeSurplusEventDateTime >= dtTimeRangeStart And
                w.WorkTimeSurplusEventDateTime <= dtTimeRangeEnd
         Order By w.WorkTimeSurplusEventDateTime Descending

      Return dQuery
    End If
  End Function
#End Region

End Class
