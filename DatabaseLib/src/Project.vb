' Maps the dbo.Projects table for LINQ to SQL, with ProjectNumber as the key and a one-to-many
' link to TimeEntry rows through that same column. Column setters raise change notifications only
' when the value actually differs, which lets the data context track edits. The shared query
' helpers return deferred queries over a DatabaseDataContext, and queries built on GetAllRecords
' come back sorted by name. CreateNewProject picks the next numeric project number from both the
' database and pending inserts, then queues the insert. Duplicate copies fields onto such a new
' record.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib.cBaseLinq
<Table(Name:="dbo.Projects")> _
Public Class Project
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged


    Private _ProjectNumber As String
    Private _ProjectName As String
    Private _ProjectInfo As String
    Private _TimeEntries As EntitySet(Of TimeEntry)
    ''' <summary>
    ''' A single shared instance with an empty property name is reused for every PropertyChanging
    ''' event, so listeners are not told which property is about to change.
    ''' </summary>
    Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    ''' <summary>
    ''' Shared by every caller and overwritten on each GetPersonProjectAutoCompleteValues call.
    ''' </summary>
    Private Shared m_lstAutocompletePersonProjects As List(Of String) = Nothing

    Sub New()
        ' The callbacks run when an entry is added to or removed from TimeEntries, and they set
        ' that entry's Project back-reference so both sides of the link stay consistent.
        _TimeEntries = New EntitySet(Of TimeEntry)(AddressOf Me.attach_TimeEntries, AddressOf Me.detach_TimeEntries)
    End Sub

    ''' <summary>
    ''' UpdateCheck.Never keeps this column out of optimistic concurrency checks when rows are
    ''' updated.
    ''' </summary>
    <Column(Storage:="_ProjectNumber", DbType:="NVarChar(50) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProjectNumber() As String
        Get
            Return Me._ProjectNumber
        End Get
        Set(ByVal value As String)
            ' String.Equals compares ordinally and case-sensitively, so "abc" to "ABC" raises both
            ' events, while assigning the same value raises none and the context records no
            ' change.
            If String.Equals(Me._ProjectNumber, value) = False Then
                Me.SendPropertyChanging()
                Me._ProjectNumber = value
                Me.SendPropertyChanged("ProjectNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_ProjectName", DbType:="NVarChar(100)", IsPrimaryKey:=False, UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProjectName() As String
        Get
            Return Me._ProjectName
        End Get
        Set(ByVal value As String)
            If String.Equals(Me._ProjectName, value) = False Then
                Me.SendPropertyChanging()
                Me._ProjectName = value
                Me.SendPropertyChanged("ProjectName")
            End If
        End Set
    End Property

    <Column(Storage:="_ProjectInfo", DbType:="NVarChar(2000)", IsPrimaryKey:=False, UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProjectInfo() As String
        Get
            Return Me._ProjectInfo
        End Get
        Set(ByVal value As String)
            If String.Equals(Me._ProjectInfo, value) = False Then
                Me.SendPropertyChanging()
                Me._ProjectInfo = value
                Me.SendPropertyChanged("ProjectInfo")
            End If
        End Set
    End Property

    <Association(Name:="Project_TimeEntry", Storage:="_TimeEntries", ThisKey:="ProjectNumber", OtherKey:="ProjectNumber")> _
    Public Property TimeEntries() As EntitySet(Of TimeEntry)
        Get
            Return Me._TimeEntries
        End Get
        Set(ByVal value As EntitySet(Of TimeEntry))
            ' Assign replaces the contents of the existing set instead of swapping the instance,
            ' so the attach and detach callbacks stay wired.
            Me._TimeEntries.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        ' The event is raised only when at least one handler is subscribed.
        If Not (Me.PropertyChangingEvent Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If Not (Me.PropertyChangedEvent Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private Sub attach_TimeEntries(ByVal entity As TimeEntry)
        ' PropertyChanging is raised before the entry is linked, so the context sees this project
        ' as about to change.
        Me.SendPropertyChanging()
        entity.Project = Me
    End Sub

    Private Sub detach_TimeEntries(ByVal entity As TimeEntry)
        Me.SendPropertyChanging()
        entity.Project = Nothing
    End Sub

    Private Shared Property AutocompletePersonProjects As List(Of String)
        Get
            Return m_lstAutocompletePersonProjects
        End Get
        Set(value As List(Of String))
            m_lstAutocompletePersonProjects = value
        End Set
    End Property

    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Project)
        ' The query is deferred and only runs against the database when enumerated.
        Return From p As Project In oDataContext.Projects Order By p.ProjectName Select p
    End Function
    Public Shared Function GetPersonProjectAutoCompleteValues(iPersonNumber As Integer?, oDataContext As DatabaseDataContext) As List(Of String)
        ' The list is rebuilt on every call, for the person number and data context passed.
        ' Each entry has the form "Name(Number)", for example "Website(1042)".
        Dim lstProjects As List(Of String) = (From p In GetPersonProjectsFromTimeEntries(iPersonNumber, oDataContext)
                                              Select String.Concat(p.ProjectName, "(", p.ProjectNumber, ")")).ToList()
        AutocompletePersonProjects = lstProjects
        Return lstProjects
    End Function
    Private Shared Function GetPersonProjectsFromTimeEntries(iPersonNumber As Integer?, ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Project)
        ' Keeps projects that have at least one time entry dated within the last 30 days of Now.
        ' When iPersonNumber is Nothing, entries from any person count, so the result covers every
        ' recently booked project.
        Dim lstProjects = From p As Project In oDataContext.Projects
                          Where (p.TimeEntries.Where(Function(t) (iPersonNumber.HasValue = False OrElse t.PersonNumber = iPersonNumber) And t.TimeEntryDateTime >= Now().AddDays(-30)).Count > 0)
                          Order By p.ProjectName
        Return lstProjects
    End Function
    Public Shared Function GetRecordByProjectNumber(ByRef oDataContext As DatabaseDataContext, strProjectNumber As String) As Project
        ' Returns Nothing when no project has that number.
        Return (From c As Project In GetAllRecords(oDataContext) Where c.ProjectNumber = strProjectNumber).FirstOrDefault()
    End Function
    Public Shared Function GetAllProjectNumbers(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of String)
        Return (From c As Project In GetAllRecords(oDataContext) Select c.ProjectNumber)
    End Function
    Public Shared Function CreateNewProject(ByRef oDataContext As DatabaseDataContext, Optional strNewProjectNumber As String = "") As Project
        Dim NewProject As New Project()


        If (strNewProjectNumber = "") Then
            ' Finds the highest purely numeric project number. Values containing a comma, dot,
            ' minus or plus are excluded even though ISNUMERIC accepts them, and sorting by the
            ' BIGINT value ranks "10" above "9".
            Dim MaxProjectNumber = oDataContext.ExecuteQuery(Of String)("SELECT TOP 1 ProjectNumber FROM Projects WHERE ISNUMERIC(ProjectNumber) = 1 AND ProjectNumber not like '%,%' and ProjectNumber not like '%.%' and ProjectNumber not like '%-%' and ProjectNumber not like '%+%' ORDER BY CONVERT(BIGINT,ProjectNumber) DESC").ToList()
            ' For example, a stored maximum of "41" gives 42, and a table with no numeric numbers
            ' gives 1.
            Dim lNextNumber As Long = If(MaxProjectNumber.Count > 0, Long.Parse(MaxProjectNumber.First()) + 1, 1L)
            ' Projects queued on this context but not yet submitted also take part.
            For Each oPending As Project In oDataContext.GetChangeSet().Inserts.OfType(Of Project)()
                Dim lPending As Long
                ' NumberStyles.None accepts digits only. With a stored maximum of 41 and a pending
                ' insert numbered "42", the result becomes 43, so two calls before a submit do not
                ' hand out the same number.
                If Long.TryParse(oPending.ProjectNumber, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, lPending) AndAlso lPending >= lNextNumber Then
                    lNextNumber = lPending + 1
                End If
            Next
            strNewProjectNumber = CommonLib.Conversions.ConvStr(lNextNumber, "")
        End If
        NewProject.ProjectNumber = strNewProjectNumber
        ' The row is only queued here and is written when SubmitChanges is called on the same
        ' context.
        oDataContext.Projects.InsertOnSubmit(NewProject)
        Return NewProject
    End Function
    Public Function Duplicate(ByRef oDataContext As DatabaseDataContext, Optional strNewProjectNumber As String = "") As Project
        ' Only the name and info are copied, so the new project starts with no time entries.
        Dim oNewProject As Project = CreateNewProject(oDataContext, strNewProjectNumber)
        oNewProject.ProjectName = Me.ProjectName
        oNewProject.ProjectInfo = Me.ProjectInfo
        Return oNewProject
    End Function

End Class
