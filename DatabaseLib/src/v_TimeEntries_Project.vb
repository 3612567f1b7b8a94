' Maps rows of the database view dbo.v_TimeEntries_Projects, in which each row pairs a start time
' entry, an optional end entry, a type and a project. The setters only store values and raise no
' change events. No column is marked as a primary key, so LINQ to SQL does not track these rows
' for updates. Two read-only properties format the start time and the duration for display through
' CommonLib helpers. The shared queries filter the view by person and time. They return either a
' deferred list or the first entry whose span overlaps a given range.
Imports System.ComponentModel
Imports System.Data.Linq.Mapping
Imports BaseLinqLib

<Table(Name:="dbo.v_TimeEntries_Projects")>
Public Class v_TimeEntries_Project
  Inherits cBaseLinq

  Private _TimeEntryID_Start As Integer
  ''' <summary>
  ''' The end ID, type ID, end time and duration are nullable, so rows without these values still
  ''' load. In the view, the start ID, person number and start time are declared NOT NULL.
  ''' </summary>
  Private _TimeEntryID_End As Integer?
  Private _PersonNumber As Integer
  Private _TimeEntryTypeID As Integer?
  Private _TimeEntryTypeName As String
  Private _TimeEntryDateTime_Start As Date
  Private _TimeEntryDateTime_End As Date?
  Private _Duration As Integer?
  Private _ProjectNumber As String
  Private _ProjectName As String
  Private _TimeEntryDescription As String

  Public Sub New()
  End Sub

  <Column(Storage:="_TimeEntryID_Start", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property TimeEntryID_Start() As Integer
    Get
      Return Me._TimeEntryID_Start
    End Get
    Set(ByVal value As Integer)
      ' Setters on this class only assign, which fits a view that is read for display and querying
      ' but is never written back.
      If (Me._TimeEntryID_Start <> value) Then
        Me._TimeEntryID_Start = value
      End If
    End Set
  End Property

  <Column(Storage:="_TimeEntryID_End", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
  Public Property TimeEntryID_End() As Integer?
    Get
      Return Me._TimeEntryID_End
    End Get
    Set(ByVal value As Integer?)
      ' Nullable Equals treats two Nothing values as equal and compares the contents otherwise, so
      ' Nothing to Nothing is not a change.
      If Not Me._TimeEntryID_End.Equals(value) Then
        Me._TimeEntryID_End = value
      End If
    End Set
  End Property

  <Column(Storage:="_PersonNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PersonNumber() As Integer
    Get
      Return Me._PersonNumber
    End Get
    Set(ByVal value As Integer)
      If (Me._PersonNumber <> value) Then
        Me._PersonNumber = value
      End If
    End Set
  End Property

  <Column(Storage:="_TimeEntryTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
  Public Property TimeEntryTypeID() As Integer?
    Get
      Return Me._TimeEntryTypeID
    End Get
    Set(ByVal value As Integer?)
      If Not Me._TimeEntryTypeID.Equals(value) Then
        Me._TimeEntryTypeID = value
      End If
    End Set
  End Property

  <Column(Storage:="_TimeEntryTypeName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property TimeEntryTypeName() As String
    Get
      Return Me._TimeEntryTypeName
    End Get
    Set(ByVal value As String)
      If (Not String.Equals(Me._TimeEntryTypeName, value)) Then
        Me._TimeEntryTypeName = value
      End If
    End Set
  End Property

  <Column(Storage:="_TimeEntryDateTime_Start", DbType:="DateTime NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property TimeEntryDateTime_Start() As Date
    Get
      Return Me._TimeEntryDateTime_Start
    End Get
    Set(ByVal value As Date)
      If (Me._TimeEntryDateTime_Start <> value) Then
        Me._TimeEntryDateTime_Start = value
      End If
    End Set
  End Property

  <Column(Storage:="_TimeEntryDateTime_End", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
  Public Property TimeEntryDateTime_End() As Date?
    Get
      Return Me._TimeEntryDateTime_End
    End Get
    Set(ByVal value As Date?)
      If Not Me._TimeEntryDateTime_End.Equals(value) Then
        Me._TimeEntryDateTime_End = value
      End If
    End Set
  End Property

  <Column(Storage:="_Duration", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
  Public Property Duration() As Integer?
    Get
      Return Me._Duration
    End Get
    Set(ByVal value As Integer?)
      If Not Me._Duration.Equals(value) Then
        Me._Duration = value
      End If
    End Set
  End Property

  <Column(Storage:="_ProjectNumber", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property ProjectNumber() As String
    Get
      Return Me._ProjectNumber
    End Get
    Set(ByVal value As String)
      If (Not String.Equals(Me._ProjectNumber, value)) Then
        Me._ProjectNumber = value
      End If
    End Set
  End Property

  <Column(Storage:="_ProjectName", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
  Public Property ProjectName() As String
    Get
      Return Me._ProjectName
    End Get
    Set(ByVal value As String)
      If (Not String.Equals(Me._ProjectName, value)) Then
        Me._ProjectName = value
      End If
    End Set
  End Property

  <Column(Storage:="_TimeEntryDescription", DbType:="NVarChar(2000)", UpdateCheck:=UpdateCheck.Never)>
  Public Property TimeEntryDescription() As String
    Get
      Return Me._TimeEntryDescription
    End Get
    Set(ByVal value As String)
      If (Not String.Equals(Me._TimeEntryDescription, value)) Then
        Me._TimeEntryDescription = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' The result is computed from TimeEntryDateTime_Start on each read. It is not a mapped column,
  ''' so it cannot be used inside a query that is translated to SQL.
  ''' </summary>
  Public ReadOnly Property DateName As String
    Get
      Return CommonLib.Common.GetDateNameShort(me.TimeEntryDateTime_Start)
    End Get
  End Property
  
  Public ReadOnly Property DurationHours As String
    Get
      ' Duration is passed to a converter that takes seconds. A row with no duration yields
      ' Nothing rather than a formatted string.
      If Me.Duration IsNot Nothing Then
        Return CommonLib.Common.ConvertSecondsToHHMM(CLng(Me.Duration), False)
      End If
      Return Nothing
    End Get
  End Property 
  
  ''' <summary>
  ''' Only the start time is tested, inclusively at both ends, so an entry that starts inside the
  ''' range but ends after it is still returned. Results come newest first.
  ''' </summary>
  Public Shared Function GetRecordsByPersonNumberAndTimerange(iPersonNumber As Integer, dtTimeRangeStart As Date, dtTimeRangeEnd As Date, ByRef oDataContext As DatabaseDataContext) As IQueryable(Of v_TimeEntries_Project)
    Return From t In oDataContext.v_TimeEntries_Projects
           Where t.PersonNumber = iPersonNumber AndAlso
                 t.TimeEntryDateTime_Start >= dtTimeRangeStart AndAlso
                 t.TimeEntryDateTime_Start <= dtTimeRangeEnd
           Order By t.TimeEntryDateTime_Start Descending
  End Function
  
  Public Shared Function GetOverlappingProjectTimeEntry(iPersonNumber As Integer, dtTimerangeStart As Date, dtTimerangeEnd As Date, ByRef oDataContext As DatabaseDataContext) As v_TimeEntries_Project
    Dim oProjectTimeEntry As v_TimeEntries_Project
    ' The strict test entry start < range end and range start < entry end means spans that only
    ' touch do not overlap. For example, an entry from 9:00 to 10:00 against a range from 10:00 to
    ' 11:00 fails because 10:00 < 10:00 is false. In SQL, a NULL end time makes the comparison not
    ' true, so open entries never match. With no ordering, any one overlapping entry may come
    ' back, or Nothing if none does.
    oProjectTimeEntry = (From t In oDataContext.v_TimeEntries_Projects
                  Where t.PersonNumber = iPersonNumber AndAlso
                    t.TimeEntryDateTime_Start < dtTimerangeEnd AndAlso
                    (dtTimerangeStart < t.TimeEntryDateTime_End)
                  ).FirstOrDefault
    Return oProjectTimeEntry
  End Function

  ''' <summary>
  ''' This overload adds one condition that leaves out the entry whose TimeEntryID_Start equals
  ''' iIgnoredTimeEntryID, so an existing entry can be checked against every entry except itself.
  ''' Passing Nothing gives the same result as the overload without this parameter.
  ''' </summary>
  Public Shared Function GetOverlappingProjectTimeEntry(iPersonNumber As Integer, dtTimerangeStart As Date, dtTimerangeEnd As Date, ByRef oDataContext As DatabaseDataContext, iIgnoredTimeEntryID As Integer?) As v_TimeEntries_Project
    Dim oProjectTimeEntry As v_TimeEntries_Project
    oProjectTimeEntry = (From t In oDataContext.v_TimeEntries_Projects
                  Where t.PersonNumber = iPersonNumber AndAlso
                    t.TimeEntryDateTime_Start < dtTimerangeEnd AndAlso
                    (dtTimerangeStart < t.TimeEntryDateTime_End) AndAlso
                    (iIgnoredTimeEntryID Is Nothing OrElse t.TimeEntryID_Start <> iIgnoredTimeEntryID)
                  ).FirstOrDefault
    Return oProjectTimeEntry
  End Function
  
End Class
