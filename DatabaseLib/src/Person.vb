Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports CommonLib.Conversions
Imports CommonLib
Imports CommonLib.Common

''' <summary>
''' Maps the class to dbo.Persons for LINQ to SQL. Because it implements INotifyPropertyChanging,
''' the DataContext learns of edits only through the events raised by the setters below, so a mapped
''' field written without SendPropertyChanging is not seen as changed and is not saved.
''' </summary>
<TableAttribute(Name:="dbo.Persons")>
Public Class Person
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _PersonNumber As Integer
    Private _PersonName1 As String
    Private _PersonName2 As String
    Private _PersonAddress1 As String
    Private _PersonAddress2 As String
    Private _PersonEmail As String
    Private _PersonPhone As String
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    Private _PayrollGroupID As Integer
    Private _PersonInUse As Boolean
    Private _PersonWebPassword As String
    Private _PersonWindowsUserName As String
    Private _PersonIsSupervisor As Boolean
    ''' <summary>
    ''' Foreign key to another row of this same table. It must agree with _Person, which is why its
    ''' setter refuses changes once _Person has been loaded or assigned.
    ''' </summary>
    Private _PersonSupervisorPersonNumber As Nullable(Of Integer)
    Private _PersonWorktimeCheckedUntilDate As Nullable(Of Date)
    Private _PersonStartDate As Nullable(Of Date)
    Private _PersonCostCenter As String
    Private _TaskPersons As EntitySet(Of TaskPerson)
    Private _Tasks As EntitySet(Of Task)
    Private _TimeEntries As EntitySet(Of TimeEntry)
    Private _PersonWorkPeriods As EntitySet(Of PersonWorkPeriod)
    ''' <summary>
    ''' _Persons holds the people whose PersonSupervisorPersonNumber equals this PersonNumber.
    ''' _Person (below) is the single person this row points to through that column, so both ends of
    ''' the self-relation live in one class.
    ''' </summary>
    Private _Persons As EntitySet(Of Person)
    Private _CheckingListPersons As EntitySet(Of CheckingListPerson)
    Private _WorkTimeSurplusEvents As EntitySet(Of WorkTimeSurplusEvent)
    Private _WorkTimeSurplus As EntitySet(Of WorkTimeSurplus)
    Private _Tags As EntitySet(Of Tag)
    Private _Person As EntityRef(Of Person)
    Private _PayrollGroup As EntityRef(Of PayrollGroup)

    ''' <summary>
    ''' One shared, nameless args object serves every PropertyChanging event. The change tracker
    ''' only needs to know that some change is coming, so no per-property instance is allocated.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        ' Each EntitySet gets an attach and a detach callback. Adding an item to a collection runs
        ' the attach handler, which sets the item's back-reference to this person. Removing an
        ' item runs the detach handler, which clears that back-reference, so both sides stay
        ' consistent without the caller touching the child.
        Me._TaskPersons = New EntitySet(Of TaskPerson)(AddressOf Me.attach_TaskPersons, AddressOf Me.detach_TaskPersons)
        Me._Tasks = New EntitySet(Of Task)(AddressOf Me.attach_Tasks, AddressOf Me.detach_Tasks)
        Me._TimeEntries = New EntitySet(Of TimeEntry)(AddressOf Me.attach_TimeEntries, AddressOf Me.detach_TimeEntries)
        Me._PersonWorkPeriods = New EntitySet(Of PersonWorkPeriod)(AddressOf Me.attach_PersonWorkPeriods, AddressOf Me.detach_PersonWorkPeriods)
        Me._Persons = New EntitySet(Of Person)(AddressOf Me.attach_Persons, AddressOf Me.detach_Persons)
        Me._CheckingListPersons = New EntitySet(Of CheckingListPerson)(AddressOf Me.attach_CheckingListPersons, AddressOf Me.detach_CheckingListPersons)
        Me._WorkTimeSurplusEvents = New EntitySet(Of WorkTimeSurplusEvent)(AddressOf Me.attach_WorkTimeSurplusEvents, AddressOf Me.detach_WorkTimeSurplusEvents)
        Me._WorkTimeSurplus = New EntitySet(Of WorkTimeSurplus)(AddressOf Me.attach_WorkTimeSurplus, AddressOf Me.detach_WorkTimeSurplus)
        Me._Tags = New EntitySet(Of Tag)(AddressOf Me.attach_Tags, AddressOf Me.detach_Tags)
        ' A default EntityRef has neither loaded nor assigned a value. Until Person or
        ' PayrollGroup is read or set, the matching foreign-key setters
        ' (PersonSupervisorPersonNumber, PayrollGroupID) may still be written directly.
        Me._Person = CType(Nothing, EntityRef(Of Person))
        Me._PayrollGroup = CType(Nothing, EntityRef(Of PayrollGroup))
    End Sub

    ''' <summary>
    ''' Primary key. Like most columns here it uses UpdateCheck.Never, so its original value is left
    ''' out of the WHERE clause of generated UPDATE statements. Concurrent edits to the same row
    ''' therefore raise no ChangeConflictException, and the last submit wins.
    ''' </summary>
    <Column(Storage:="_PersonNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonNumber() As Integer
        Get
            Return Me._PersonNumber
        End Get
        Set(value As Integer)
            ' An assignment equal to the current value raises no events and does not mark the
            ' entity as modified. SendPropertyChanging must come before the field write so the
            ' tracker can capture the original state first.
            If ((Me._PersonNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonNumber = value
                Me.SendPropertyChanged("PersonNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonName1() As String
        Get
            Return Me._PersonName1
        End Get
        Set(value As String)
            ' The shared String.Equals treats Nothing and "" as different. Replacing Nothing with
            ' an empty string therefore counts as a change and is written back.
            If (String.Equals(Me._PersonName1, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonName1 = value
                Me.SendPropertyChanged("PersonName1")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonName2() As String
        Get
            Return Me._PersonName2
        End Get
        Set(value As String)
            If (String.Equals(Me._PersonName2, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonName2 = value
                Me.SendPropertyChanged("PersonName2")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonAddress1() As String
        Get
            Return Me._PersonAddress1
        End Get
        Set(value As String)
            If (String.Equals(Me._PersonAddress1, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonAddress1 = value
                Me.SendPropertyChanged("PersonAddress1")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonAddress2() As String
        Get
            Return Me._PersonAddress2
        End Get
        Set(value As String)
            If (String.Equals(Me._PersonAddress2, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonAddress2 = value
                Me.SendPropertyChanged("PersonAddress2")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonEmail", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonEmail() As String
        Get
            Return Me._PersonEmail
        End Get
        Set(value As String)
            If (String.Equals(Me._PersonEmail, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonEmail = value
                Me.SendPropertyChanged("PersonEmail")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonPhone", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonPhone() As String
        Get
            Return Me._PersonPhone
        End Get
        Set(value As String)
            If (String.Equals(Me._PersonPhone, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonPhone = value
                Me.SendPropertyChanged("PersonPhone")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated means LINQ to SQL leaves this column out of the INSERT and reads the database
    ''' value back after SubmitChanges. A value set in code before insertion is not sent.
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

    ''' <summary>
    ''' Also database-generated. It is filled from the database on insert, not from whatever the
    ''' code assigns beforehand.
    ''' </summary>
    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return Me._CreatedUser
        End Get
        Set(value As String)
            If (String.Equals(Me._CreatedUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedUser = value
                Me.SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupID", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupID() As Integer
        Get
            Return Me._PayrollGroupID
        End Get
        Set(value As Integer)
            If ((Me._PayrollGroupID = value) = False) Then
                ' Once the PayrollGroup reference is loaded or assigned, the raw ID may no longer
                ' diverge from it. In that state, change the group through the PayrollGroup
                ' property, which also updates this ID.
                If Me._PayrollGroup.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PayrollGroupID = value
                Me.SendPropertyChanged("PayrollGroupID")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonInUse", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonInUse() As Boolean
        Get
            Return Me._PersonInUse
        End Get
        Set(value As Boolean)
            If ((Me._PersonInUse = value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonInUse = value
                Me.SendPropertyChanged("PersonInUse")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the value PersonWebPasswordHelper stores after passing input through ConvToMD5.
    ''' Assigning this property directly stores the string exactly as given, without that
    ''' conversion.
    ''' </summary>
    <Column(Storage:="_PersonWebPassword", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWebPassword() As String
        Get
            Return Me._PersonWebPassword
        End Get
        Set(value As String)
            If (String.Equals(Me._PersonWebPassword, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWebPassword = value
                Me.SendPropertyChanged("PersonWebPassword")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonWindowsUserName", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWindowsUserName() As String
        Get
            Return Me._PersonWindowsUserName
        End Get
        Set(value As String)
            If (String.Equals(Me._PersonWindowsUserName, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWindowsUserName = value
                Me.SendPropertyChanged("PersonWindowsUserName")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonIsSupervisor", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonIsSupervisor() As Boolean
        Get
            Return Me._PersonIsSupervisor
        End Get
        Set(value As Boolean)
            If ((Me._PersonIsSupervisor = value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonIsSupervisor = value
                Me.SendPropertyChanged("PersonIsSupervisor")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonSupervisorPersonNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonSupervisorPersonNumber() As Nullable(Of Integer)
        Get
            Return Me._PersonSupervisorPersonNumber
        End Get
        Set(value As Nullable(Of Integer))
            ' Nullable.Equals treats two Nothing values as equal and Nothing versus a number as
            ' different. Clearing a set supervisor number is therefore detected as a change.
            If (Me._PersonSupervisorPersonNumber.Equals(value) = False) Then
                ' Same guard as PayrollGroupID. After the Person reference is in play, reassign
                ' the supervisor through the Person property so the reference and the number move
                ' together.
                If Me._Person.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PersonSupervisorPersonNumber = value
                Me.SendPropertyChanged("PersonSupervisorPersonNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read by AllowTimeEntriesForDateTime. Time entries dated on or before this date are refused,
    ''' and Nothing means no date is locked.
    ''' </summary>
    <Column(Storage:="_PersonWorktimeCheckedUntilDate", DbType:="Date", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWorktimeCheckedUntilDate() As Nullable(Of Date)
        Get
            Return Me._PersonWorktimeCheckedUntilDate
        End Get
        Set(value As Nullable(Of Date))
            If (Me._PersonWorktimeCheckedUntilDate.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWorktimeCheckedUntilDate = value
                Me.SendPropertyChanged("PersonWorktimeCheckedUntilDate")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonStartDate", DbType:="Date", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonStartDate() As Nullable(Of Date)
        Get
            Return Me._PersonStartDate
        End Get
        Set(value As Nullable(Of Date))
            If (Me._PersonStartDate.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonStartDate = value
                Me.SendPropertyChanged("PersonStartDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No UpdateCheck is given, so LINQ to SQL's default (Always) applies. Unlike the other
    ''' columns, the original value of this one is compared in the UPDATE's WHERE clause, and a
    ''' concurrent change to it makes SubmitChanges raise a ChangeConflictException.
    ''' </summary>
    <Column(Storage:="_PersonCostCenter", DbType:="nvarchar (25)")>
    Public Property PersonCostCenter() As String
        Get
            Return Me._PersonCostCenter
        End Get
        Set(value As String)
            If (String.Equals(Me._PersonCostCenter, value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonCostCenter = value
                Me.SendPropertyChanged("PersonCostCenter")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assign replaces the set's contents, and the attach/detach callbacks fire for items that come
    ''' and go. Each child's Person back-reference therefore follows the new collection.
    ''' </summary>
    <Association(Name:="Person_TaskPerson", Storage:="_TaskPersons", ThisKey:="PersonNumber", OtherKey:="PersonNumber")>
    Public Property TaskPersons() As EntitySet(Of TaskPerson)
        Get
            Return Me._TaskPersons
        End Get
        Set(value As EntitySet(Of TaskPerson))
            Me._TaskPersons.Assign(value)
        End Set
    End Property

    <Association(Name:="Person_Task", Storage:="_Tasks", ThisKey:="PersonNumber", OtherKey:="PersonNumber")>
    Public Property Tasks() As EntitySet(Of Task)
        Get
            Return Me._Tasks
        End Get
        Set(value As EntitySet(Of Task))
            Me._Tasks.Assign(value)
        End Set
    End Property

    <Association(Name:="Person_TimeEntry", Storage:="_TimeEntries", ThisKey:="PersonNumber", OtherKey:="PersonNumber")>
    Public Property TimeEntries() As EntitySet(Of TimeEntry)
        Get
            Return Me._TimeEntries
        End Get
        Set(value As EntitySet(Of TimeEntry))
            Me._TimeEntries.Assign(value)
        End Set
    End Property

    <Association(Name:="Person_PersonWorkPeriod", Storage:="_PersonWorkPeriods", ThisKey:="PersonNumber", OtherKey:="PersonNumber")>
    Public Property PersonWorkPeriods() As EntitySet(Of PersonWorkPeriod)
        Get
            Return Me._PersonWorkPeriods
        End Get
        Set(value As EntitySet(Of PersonWorkPeriod))
            Me._PersonWorkPeriods.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Self-association on the OtherKey side: lists the subordinates whose
    ''' PersonSupervisorPersonNumber points at this PersonNumber. It shares the name Person_Person
    ''' with the Person property, which is how LINQ to SQL pairs the two ends.
    ''' </summary>
    <Association(Name:="Person_Person", Storage:="_Persons", ThisKey:="PersonNumber", OtherKey:="PersonSupervisorPersonNumber")>
    Public Property Persons() As EntitySet(Of Person)
        Get
            Return Me._Persons
        End Get
        Set(value As EntitySet(Of Person))
            Me._Persons.Assign(value)
        End Set
    End Property

    <Association(Name:="Person_CheckingListPerson", Storage:="_CheckingListPersons", ThisKey:="PersonNumber", OtherKey:="PersonNumber")>
    Public Property CheckingListPersons() As EntitySet(Of CheckingListPerson)
        Get
            Return Me._CheckingListPersons
        End Get
        Set(value As EntitySet(Of CheckingListPerson))
            Me._CheckingListPersons.Assign(value)
        End Set
    End Property

    <Association(Name:="Person_WorkTimeSurplusEvent", Storage:="_WorkTimeSurplusEvents", ThisKey:="PersonNumber", OtherKey:="PersonNumber")>
    Public Property WorkTimeSurplusEvents() As EntitySet(Of WorkTimeSurplusEvent)
        Get
            Return Me._WorkTimeSurplusEvents
        End Get
        Set(value As EntitySet(Of WorkTimeSurplusEvent))
            Me._WorkTimeSurplusEvents.Assign(value)
        End Set
    End Property

    <Association(Name:="Person_WorkTimeSurplus", Storage:="_WorkTimeSurplus", ThisKey:="PersonNumber", OtherKey:="PersonNumber")>
    Public Property WorkTimeSurplus() As EntitySet(Of WorkTimeSurplus)
        Get
            Return Me._WorkTimeSurplus
        End Get
        Set(value As EntitySet(Of WorkTimeSurplus))
            Me._WorkTimeSurplus.Assign(value)
        End Set
    End Property

    <Association(Name:="Person_Tag", Storage:="_Tags", ThisKey:="PersonNumber", OtherKey:="PersonNumber")>
    Public Property Tags() As EntitySet(Of Tag)
        Get
            Return Me._Tags
        End Get
        Set(value As EntitySet(Of Tag))
            Me._Tags.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Navigation to this person's supervisor, the foreign-key end of Person_Person. Setting it
    ''' moves this person from the old supervisor's Persons collection to the new one and copies the
    ''' new supervisor's PersonNumber into PersonSupervisorPersonNumber.
    ''' </summary>
    <Association(Name:="Person_Person", Storage:="_Person", ThisKey:="PersonSupervisorPersonNumber", OtherKey:="PersonNumber", IsForeignKey:=True)>
    Public Property Person() As Person
        Get
            Return Me._Person.Entity
        End Get
        Set(value As Person)
            Dim previousValue As Person = Me._Person.Entity
            ' The second condition forces the first assignment through even when the value equals
            ' the current one (for example Nothing over an unloaded reference). This marks the
            ' EntityRef as assigned, so it will not later lazy-load a different value.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Person.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (previousValue IsNot Nothing) Then
                    ' The reference is cleared before Remove because Remove triggers
                    ' detach_Persons, which sets Person = Nothing on this same object. With
                    ' _Person.Entity already Nothing and assigned, that nested call sees an
                    ' unchanged value and returns at once instead of recursing.
                    Me._Person.Entity = Nothing
                    previousValue.Persons.Remove(Me)
                End If
                Me._Person.Entity = value
                If (value IsNot Nothing) Then
                    ' Add triggers attach_Persons, which sets Person = value again. Since
                    ' _Person.Entity already equals value, the nested set is a no-op. The key is
                    ' copied straight into the field to bypass the guard in
                    ' PersonSupervisorPersonNumber's setter.
                    value.Persons.Add(Me)
                    Me._PersonSupervisorPersonNumber = value.PersonNumber
                Else
                    Me._PersonSupervisorPersonNumber = Nothing
                End If
                Me.SendPropertyChanged("Person")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Person, but for the payroll group. Assigning a group moves this person
    ''' between the groups' Persons collections and copies PayrollGroupID across.
    ''' </summary>
    <Association(Name:="PayrollGroup_Person", Storage:="_PayrollGroup", ThisKey:="PayrollGroupID", OtherKey:="PayrollGroupID", IsForeignKey:=True, DeleteRule:="SET DEFAULT")>
    Public Property PayrollGroup() As PayrollGroup
        Get
            Return Me._PayrollGroup.Entity
        End Get
        Set(value As PayrollGroup)
            Dim previousValue As PayrollGroup = Me._PayrollGroup.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._PayrollGroup.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (previousValue IsNot Nothing) Then
                    Me._PayrollGroup.Entity = Nothing
                    previousValue.Persons.Remove(Me)
                End If
                Me._PayrollGroup.Entity = value
                If (value IsNot Nothing) Then
                    value.Persons.Add(Me)
                    Me._PayrollGroupID = value.PayrollGroupID
                Else
                    ' With no group, the Integer key falls back to 0, its default value, because
                    ' the column is declared NOT NULL and cannot hold Nothing.
                    Me._PayrollGroupID = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("PayrollGroup")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Overridable so a subclass can hook change notification. Overrides must still raise the
    ''' event, otherwise the DataContext stops seeing edits.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Called by the _TaskPersons EntitySet when an item is added. Raising PropertyChanging on this
    ''' person records that its relationships changed, and setting the child's Person makes the
    ''' child's own setter fill in its foreign key. The other attach/detach pairs below work the
    ''' same way for their collections.
    ''' </summary>
    Private Sub attach_TaskPersons(ByVal entity As TaskPerson)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    Private Sub detach_TaskPersons(ByVal entity As TaskPerson)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    Private Sub attach_Tasks(ByVal entity As Task)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    Private Sub detach_Tasks(ByVal entity As Task)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    Private Sub attach_TimeEntries(ByVal entity As TimeEntry)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    Private Sub detach_TimeEntries(ByVal entity As TimeEntry)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    Private Sub attach_PersonWorkPeriods(ByVal entity As PersonWorkPeriod)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    Private Sub detach_PersonWorkPeriods(ByVal entity As PersonWorkPeriod)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    ''' <summary>
    ''' For the self-relation, the child is another Person. Setting its Person property runs the
    ''' supervisor setter above, which updates that child's PersonSupervisorPersonNumber to this
    ''' PersonNumber.
    ''' </summary>
    Private Sub attach_Persons(ByVal entity As Person)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    ''' <summary>
    ''' Clearing the subordinate's Person also sets its PersonSupervisorPersonNumber to Nothing
    ''' through the setter's Else branch.
    ''' </summary>
    Private Sub detach_Persons(ByVal entity As Person)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    Private Sub attach_CheckingListPersons(ByVal entity As CheckingListPerson)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    Private Sub detach_CheckingListPersons(ByVal entity As CheckingListPerson)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    Private Sub attach_WorkTimeSurplusEvents(ByVal entity As WorkTimeSurplusEvent)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    Private Sub detach_WorkTimeSurplusEvents(ByVal entity As WorkTimeSurplusEvent)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    Private Sub attach_WorkTimeSurplus(ByVal entity As WorkTimeSurplus)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    Private Sub detach_WorkTimeSurplus(ByVal entity As WorkTimeSurplus)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    Private Sub attach_Tags(ByVal entity As Tag)
        Me.SendPropertyChanging()
        entity.Person = Me
    End Sub

    Private Sub detach_Tags(ByVal entity As Tag)
        Me.SendPropertyChanging()
        entity.Person = Nothing
    End Sub

    Public ReadOnly Property PersonName() As String
        Get
            ' Second name first, then first name, matching the PersonName2, PersonName1 sort order
            ' used by the queries. Trim removes the joining space when one part is empty, so a
            ' person with only PersonName2 "Lee" shows as "Lee" rather than "Lee ".
            Return Trim(ConvStr(PersonName2, "") & " " & ConvStr(PersonName1, ""))
        End Get
    End Property

    Public ReadOnly Property PersonNameAndNumber() As String
        Get
            ' A PersonNumber of 0 yields an empty string rather than a label. A person numbered 42
            ' named "Lee Anna" shows as "Lee Anna (42)".
            If PersonNumber <> 0 Then
                Return PersonName & " (" & PersonNumber & ")"
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property GetPerson() As Person
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Any value that differs from the stored one, including an empty string, is run through
    ''' ConvToMD5 rather than saved as typed.
    ''' </summary>
    Public Property PersonWebPasswordHelper() As String
        Get
            Return PersonWebPassword
        End Get
        Set(value As String)
            ' The bound box shows the stored hash; getting that back unchanged keeps the password.
            If value <> PersonWebPassword Then PersonWebPassword = ConvToMD5(value)
        End Set
    End Property
    ''' <summary>
    ''' Builds a deferred query that runs against oDataContext only when enumerated. With the
    ''' default bFilterPersons = True, only persons with PersonInUse set are returned. With False,
    ''' the Or makes the condition true for every row, so all persons come back. Results are sorted
    ''' by PersonName2, then PersonName1.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext, Optional ByVal bFilterPersons As Boolean = True) As IQueryable(Of Person)
        Return (From p In oDataContext.Persons
                            Where p.PersonInUse = True Or bFilterPersons = False
                            Order By p.PersonName2, p.PersonName1
                            Select p)
    End Function

    Public Shared Function GetAllPersonNumbers(ByRef oDataContext As DatabaseDataContext, Optional ByVal bFilterPersons As Boolean = True) As IQueryable(Of Integer)
        ' Reuses GetAllRecords' filter but re-sorts by number, so the name ordering of the inner
        ' query does not carry into the result.
        Return (From c In GetAllRecords(oDataContext, bFilterPersons) Order By c.PersonNumber Select c.PersonNumber)
    End Function

    Public Shared Function GetRecordByPersonNumber(ByRef oDataContext As DatabaseDataContext, ByVal iPersonNumber As Integer) As Person
        ' Returns Nothing when no row has the given number. The in-use flag is ignored here, so
        ' persons no longer in use are found too.
        Return ((From c In oDataContext.Persons Select c) _
                            .Where(Function(c) c.PersonNumber = iPersonNumber) _
                            .FirstOrDefault)
    End Function
    Public Shared Function GetPersonNameByPersonNumber(ByRef oDataContext As DatabaseDataContext, ByVal iPersonNumber As Integer) As String
        ' PersonName is computed in code, not a mapped column, so the projection works on the
        ' fetched row. A missing person yields Nothing rather than an empty string.
        Return ((From c In oDataContext.Persons Select c) _
                            .Where(Function(c) c.PersonNumber = iPersonNumber) _
                            .Select(Function(c) c.PersonName) _
                            .FirstOrDefault)
    End Function

    Public Shared Function GetPersonNumberByPersonWindowsUserName(ByRef oDataContext As DatabaseDataContext, ByVal strPersonWindowsUserName As String) As Person
        ' Returns the matching Person, not just its number. The extra condition stops an empty
        ' user name from matching rows whose PersonWindowsUserName is also empty.
        Return ((From c In oDataContext.Persons Select c) _
                            .Where(Function(c) c.PersonWindowsUserName = strPersonWindowsUserName And strPersonWindowsUserName <> "") _
                            .FirstOrDefault)
    End Function

    Public Shared Function GetRecordByTagID(ByRef oDataContext As DatabaseDataContext, ByVal strTagID As String) As Person
        Try
            ' Two steps: find the tag by its ID, then load the person the tag points at. A missing
            ' tag, or a tag whose PersonNumber is 0, falls through to Return Nothing.
            Dim oTag = (From t In oDataContext.Tags Select t).Where(Function(t) t.TagID = strTagID).FirstOrDefault

            If oTag IsNot Nothing AndAlso oTag.PersonNumber <> 0 Then
                Return ((From c In oDataContext.Persons Select c) _
                            .Where(Function(c) c.PersonNumber = oTag.PersonNumber) _
                            .FirstOrDefault)
            End If
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    Public Shared Function GetPersonsQueryBySearchTerm(ByRef oDataContext As DatabaseDataContext, ByVal strSearchTerm As String) As IEnumerable(Of Person)
        ' The raw term is also split on single spaces. This lets a search such as "Lee Anna" match
        ' a person whose PersonName2 is "Lee" and PersonName1 is "Anna", even though neither field
        ' contains the whole phrase.
        Dim oSearchTermParts As List(Of String) = ConvStr(strSearchTerm, "").Split(" "c).ToList()
        ' Only persons in use are searched, since GetAllRecords runs with its default filter. An
        ' empty term returns all of them. Otherwise a name or address matches by case-insensitive
        ' substring, while the number must match the term exactly, so "42" finds 42 but not 142.
        ' The split-parts test stands outside the empty-term group and requires both name fields
        ' to appear among the parts.
        Return (GetAllRecords(oDataContext) _
            .Where(Function(c) strSearchTerm = "" _
            OrElse ((c.PersonName1 IsNot Nothing AndAlso c.PersonName1.ToLower.Contains(strSearchTerm.ToLower)) _
            Or (c.PersonName2 IsNot Nothing AndAlso c.PersonName2.ToLower.Contains(strSearchTerm.ToLower)) _
            Or (c.PersonAddress1 IsNot Nothing AndAlso c.PersonAddress1.ToLower.Contains(strSearchTerm.ToLower)) _
            Or (c.PersonAddress2 IsNot Nothing AndAlso c.PersonAddress2.ToLower.Contains(strSearchTerm.ToLower)) _
            Or (c.PersonNumber.ToString = strSearchTerm.ToLower)) _
            Or (oSearchTermParts.Contains(c.PersonName1) And oSearchTermParts.Contains(c.PersonName2))) _
            .Select(Function(c) c))
    End Function

    Public Shared Function GetAllSupervisors(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Person)
        ' Lists every person flagged as supervisor, regardless of PersonInUse, sorted by name.
        Return (From p In oDataContext.Persons
                        Where p.PersonIsSupervisor = True
                        Order By p.PersonName2, p.PersonName1
                        Select p)
    End Function

    Public Shared Function GetSupervisorsPersons(ByRef oDataContext As DatabaseDataContext, ByVal iPersonSupervisorPersonNumber As Integer) As IQueryable(Of Person)
        ' Returns the direct subordinates of the given supervisor number, including persons not in
        ' use. This is a database query equivalent to that supervisor's Persons collection.
        Return (From p In oDataContext.Persons
                            Where p.PersonSupervisorPersonNumber = iPersonSupervisorPersonNumber
                            Order By p.PersonName2, p.PersonName1
                            Select p)
    End Function

    Public Shared Function GetPersonsByPersonNumbers(ByRef oDataContext As DatabaseDataContext, ByVal lstPersonNumbers As List(Of Integer)) As IQueryable(Of Person)
        ' Built on GetAllPersons, so no in-use filter applies. The list becomes a SQL IN clause
        ' with one parameter per number, and an empty list yields no rows.
        GetPersonsByPersonNumbers = (From p In GetAllPersons(oDataContext) _
                            Where lstPersonNumbers.Contains(p.PersonNumber) _
                            Select p)
        Return GetPersonsByPersonNumbers
    End Function

    Public Shared Function GetAllPersons(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Person)
        ' All persons, in use or not, in the same name order as GetAllRecords.
        GetAllPersons = (From p In oDataContext.Persons
                            Order By p.PersonName2, p.PersonName1
                            Select p)
        Return GetAllPersons
    End Function

    Public Shared Function CreateNewPerson(ByRef oDataContext As System.Data.Linq.DataContext) As Person
        ' PayrollGroupID is set in the initializer while the PayrollGroup reference is still
        ' unassigned, so its foreign-key guard does not throw.
        Dim oPerson As New Person With {.PayrollGroupID = 1}
        ' Max is taken over Integer? because SQL MAX over an empty table returns NULL, which
        ' cannot become a plain Integer. ConvInt maps that case to 0, so the first person gets
        ' number 1. With an existing maximum of 57 the new person gets 58. The query reads rows
        ' already in the database, so persons created but not yet submitted are not counted. The
        ' returned person is not added to the context; the caller must insert it.
        oPerson.PersonNumber = ConvInt(DirectCast(oDataContext, DatabaseDataContext).Persons.Max(Function(i) CType(i.PersonNumber, Integer?)), 0)
        oPerson.PersonNumber += 1
        oPerson.PersonInUse = True
        oPerson.PersonStartDate = Now.Date()
        Return oPerson
    End Function
    Public Sub EndEditing()
    End Sub

    Public Sub DoSavingOperations(ByRef oDataContext As System.Data.Linq.DataContext)
        EndEditing()
    End Sub

    Public Function Duplicate(ByRef oDataContext As System.Data.Linq.DataContext) As Person
        ' The copy gets a fresh number from CreateNewPerson and is passed to Insert before its
        ' fields are filled from this person.
        Dim oNewPerson As Person = CreateNewPerson(oDataContext)
        Insert(oDataContext, oNewPerson)
        ' The new number is captured before CopyProperties runs and reassigned afterwards, so the
        ' copy keeps its own key even if the copy step carries this person's number across.
        Dim iNewPersonNumber As Integer = oNewPerson.PersonNumber
        CopyProperties(oDataContext, oNewPerson, False)
        oNewPerson.PersonNumber = iNewPersonNumber
        Return oNewPerson
    End Function

    Public Shared Function GetRecordsByPersonNumbers(ByRef oDataContext As DatabaseDataContext, ByVal lstPersonNumbers As List(Of Integer), Optional ByVal bFilterPersons As Boolean = True) As IQueryable(Of Person)
        ' Like GetPersonsByPersonNumbers, but through GetAllRecords, so bFilterPersons decides
        ' whether persons not in use are included.
        Dim GetPersonsByPersonNumbers = (From c In GetAllRecords(oDataContext, bFilterPersons) _
                                    Where lstPersonNumbers.Contains(c.PersonNumber) _
                                    Select c)
        Return GetPersonsByPersonNumbers
    End Function


    Public Shared Function SynchronisePersonInformations(lstImportedPersons As List(Of Person), bOverwriteWithEmptyValues As Boolean, bUpdateExisting As Boolean, ByRef oDataContext As DatabaseDataContext) As List(Of Person)
        ' The imported numbers are de-duplicated and sorted. If the import contains the same
        ' number twice, only the first matching imported person is used below.
        Dim lstPersonNumbers = lstImportedPersons.OrderBy(Function(c) c.PersonNumber).Select(Function(c) c.PersonNumber).Distinct.ToList
        Dim iBatchPosition As Integer = 0
        Dim lstImportedAndModifiedPersons As New List(Of Person)
        While iBatchPosition < lstPersonNumbers.Count()
            ' Numbers are processed 1000 at a time. Each batch becomes one IN query whose
            ' parameter count stays under SQL Server's limit of 2100 parameters per command. For
            ' 2500 numbers the batches are 1000, 1000 and 500, and the loop ends after the third
            ' because the position advances by the actual batch size.
            Dim lstPersonNumbersThisBatch = lstPersonNumbers.Skip(iBatchPosition).Take(1000).ToList()
            Dim lstExistingPersonsThisBatch As New List(Of Person)
            ' bFilterPersons is False so persons not in use still count as existing. Without it,
            ' such a number would be treated as new and inserted a second time under the same key.
            lstExistingPersonsThisBatch = GetRecordsByPersonNumbers(oDataContext, lstPersonNumbersThisBatch, False).ToList()

            For Each iPersonNumber In lstPersonNumbersThisBatch
                ' The lookup runs against the list already fetched for this batch, not the
                ' database, so each batch costs a single query.
                Dim oExistingPerson As Person = lstExistingPersonsThisBatch.Where(Function(c) c.PersonNumber = iPersonNumber).Select(Function(c) c).FirstOrDefault()
                Dim oImportedPerson As Person = lstImportedPersons.Where(Function(c) c.PersonNumber = iPersonNumber).Select(Function(c) c).FirstOrDefault()

                ' New numbers are only queued with InsertOnSubmit. Nothing reaches the database
                ' until the caller calls SubmitChanges on the same context.
                If oExistingPerson Is Nothing Then
                    oImportedPerson.PersonNumber = iPersonNumber
                    oDataContext.Persons.InsertOnSubmit(oImportedPerson)

                    lstImportedAndModifiedPersons.Add(oImportedPerson)
                ElseIf bUpdateExisting Then
                    ' Only the two names and the e-mail are merged, with bOverwriteWithEmptyValues
                    ' passed on to OverwriteIfExists. PersonInUse is copied unconditionally on the
                    ' next lines.
                    OverwriteIfExists(oExistingPerson.PersonName1, oImportedPerson.PersonName1, bOverwriteWithEmptyValues)
                    OverwriteIfExists(oExistingPerson.PersonName2, oImportedPerson.PersonName2, bOverwriteWithEmptyValues)
                    OverwriteIfExists(oExistingPerson.PersonEmail, oImportedPerson.PersonEmail, bOverwriteWithEmptyValues)
                    ' Existing persons skipped because bUpdateExisting is False are left out of
                    ' the returned list. The result therefore holds only inserted or updated
                    ' persons.
                    oExistingPerson.PersonInUse = oImportedPerson.PersonInUse

                    lstImportedAndModifiedPersons.Add(oExistingPerson)
                End If
            Next
            ' An empty import skips the loop and returns an empty list without querying.
            iBatchPosition += lstPersonNumbersThisBatch.Count()
        End While
        Return lstImportedAndModifiedPersons
    End Function

    Public Function AllowTimeEntriesForDateTime(dtTimeEntryDateTimeStart As DateTime) As Boolean
        ' With no checked-until date set, every time entry is allowed.
        If (PersonWorktimeCheckedUntilDate Is Nothing) Then
            Return True
        ElseIf (PersonWorktimeCheckedUntilDate >= dtTimeEntryDateTimeStart.Date()) Then
            ' Only the date part of the entry start is compared. If work time is checked until the
            ' 10th, an entry starting on the 10th at 23:00 is refused, and one starting on the
            ' 11th is allowed.
            Return False
        End If
        Return True
    End Function
End Class
