' Maps rows of dbo.Tasks to LINQ to SQL entities and adds query, creation and copying helpers on
' top of the mapping. Each column property raises PropertyChanging and PropertyChanged only when
' the stored value actually changes. Foreign-key columns refuse a new value once their matching
' reference entity is loaded or assigned. The reference setters keep both sides of each
' association and the key column in step. The shared query functions return composable IQueryable
' objects, usually built from GetAllRecords or from a caller's base query. CreateNew, Duplicate
' and DuplicateForCustomers produce unsaved tasks whose identity keys are left at zero for the
' database to fill.
Imports BaseLinqLib
Imports CommonLib
Imports System.Data.SqlClient
Imports ConversionLib
Imports LemonLib
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' Every column below uses UpdateCheck.Never, so updates are sent without comparing original values
''' and a concurrent edit is overwritten rather than raising a change conflict.
''' </summary>
<TableAttribute(Name:="dbo.Tasks")>
Public Class Task
    Inherits cBaseLinq
    Implements INotifyPropertyChanging
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' These values are compared against the integer TaskStateNumber column; the queries and
    ''' CalendarLocked treat Valmis as the closed or locked state and every other number as open.
    ''' </summary>
    Public Enum eTaskState
        Kirjattu = 0
        Meneillään = 1
        Valmis = 2
    End Enum

    ''' <summary>
    ''' One shared instance with an empty property name is passed on every PropertyChanging event,
    ''' so listeners learn that something will change but not which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _TaskID As Integer
    Private _TaskDateStart As Nullable(Of Date)
    Private _TaskDateEnd As Nullable(Of Date)
    Private _TaskSubject As String
    Private _TaskDescription As String
    Private _TaskNotes As String
    Private _TaskDeadline As Nullable(Of Date)
    Private _TaskStateNumber As Integer
    Private _CustomerNumber As Nullable(Of Integer)
    Private _OrderCustomerNumber As Nullable(Of Integer)
    Private _PersonNumber As Integer
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    Private _EditDateTime As Nullable(Of Date)
    Private _EditUser As String
    Private _TaskDate As Date
    Private _TaskUsedTime As TimeSpan
    Private _TaskInvoiceBit As Nullable(Of Boolean)
    Private _TaskInvoiceTime As Nullable(Of Decimal)
    Private _TaskInvoicedBit As Nullable(Of Boolean)
    Private _InvoiceNumber As Nullable(Of Integer)
    Private _TaskInvoiceProhibitedBit As Nullable(Of Boolean)
    ''' <summary>
    ''' The child sets are wired in the constructor to the attach and detach handlers, which keep
    ''' each child's Task back-reference pointing at this object.
    ''' </summary>
    Private _TaskPersons As EntitySet(Of TaskPerson)
    Private _TaskProperties As EntitySet(Of TaskProperty)
    ''' <summary>
    ''' Each EntityRef is paired with a key field above; once it has a loaded or assigned value,
    ''' that key can only be changed through the association property.
    ''' </summary>
    Private _TaskState As EntityRef(Of TaskState)
    Private _Person As EntityRef(Of Person)
    Private _Invoice As EntityRef(Of Invoice)
    Private _Customer As EntityRef(Of Customer)
    Private _Customer1 As EntityRef(Of Customer)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        MyBase.New()
        ' Passing the attach and detach handlers means that adding a TaskPerson or TaskProperty
        ' sets its Task to this object and removing it sets Task to Nothing.
        Me._TaskPersons = New EntitySet(Of TaskPerson)(AddressOf Me.attach_TaskPersons, AddressOf Me.detach_TaskPersons)
        Me._TaskProperties = New EntitySet(Of TaskProperty)(AddressOf Me.attach_TaskProperties, AddressOf Me.detach_TaskProperties)
        ' Assigning Nothing converted to the structure type yields an empty EntityRef with no
        ' loaded or assigned value, so the key setters accept changes until an entity is attached.
        Me._TaskState = CType(Nothing, EntityRef(Of TaskState))
        Me._Person = CType(Nothing, EntityRef(Of Person))
        Me._Invoice = CType(Nothing, EntityRef(Of Invoice))
        Me._Customer = CType(Nothing, EntityRef(Of Customer))
        Me._Customer1 = CType(Nothing, EntityRef(Of Customer))
    End Sub

    ''' <summary>
    ''' The key is an identity column; a new task keeps 0 here and AutoSync.OnInsert copies the
    ''' database-generated value back after SubmitChanges inserts the row.
    ''' </summary>
    <Column(Storage:="_TaskID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskID() As Integer
        Get
            Return Me._TaskID
        End Get
        Set(ByVal value As Integer)
            ' Assigning the value already stored raises no events and leaves the entity unchanged,
            ' so repeated assignments do not mark it as modified.
            If ((Me._TaskID = value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskID = value
                Me.SendPropertyChanged("TaskID")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskDateStart", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskDateStart() As Nullable(Of Date)
        Get
            Return Me._TaskDateStart
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Nullable.Equals treats two empty values as equal and an empty versus a filled value
            ' as different, so clearing an already empty date is a no-op.
            If (Me._TaskDateStart.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskDateStart = value
                Me.SendPropertyChanged("TaskDateStart")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskDateEnd", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskDateEnd() As Nullable(Of Date)
        Get
            Return Me._TaskDateEnd
        End Get
        Set(ByVal value As Nullable(Of Date))
            If (Me._TaskDateEnd.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskDateEnd = value
                Me.SendPropertyChanged("TaskDateEnd")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskSubject", DbType:="NVarChar(250)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskSubject() As String
        Get
            Return Me._TaskSubject
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side, so Nothing to Nothing is no
            ' change while Nothing to an empty string counts as a change.
            If (String.Equals(Me._TaskSubject, value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskSubject = value
                Me.SendPropertyChanged("TaskSubject")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskDescription", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskDescription() As String
        Get
            Return Me._TaskDescription
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TaskDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskDescription = value
                Me.SendPropertyChanged("TaskDescription")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskNotes() As String
        Get
            Return Me._TaskNotes
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TaskNotes, value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskNotes = value
                Me.SendPropertyChanged("TaskNotes")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskDeadline", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskDeadline() As Nullable(Of Date)
        Get
            Return Me._TaskDeadline
        End Get
        Set(ByVal value As Nullable(Of Date))
            If (Me._TaskDeadline.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskDeadline = value
                Me.SendPropertyChanged("TaskDeadline")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskStateNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskStateNumber() As Integer
        Get
            Return Me._TaskStateNumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._TaskStateNumber = value) = False) Then
                ' Once the TaskState reference is loaded or assigned, changing only the number
                ' would leave it contradicting the entity, so this throws; assign TaskState
                ' instead.
                If Me._TaskState.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._TaskStateNumber = value
                Me.SendPropertyChanged("TaskStateNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerNumber() As Nullable(Of Integer)
        Get
            Return Me._CustomerNumber
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (Me._CustomerNumber.Equals(value) = False) Then
                ' Same rule as the state number: after Customer is loaded or assigned, set
                ' Customer rather than CustomerNumber, or this setter throws.
                If Me._Customer.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._CustomerNumber = value
                Me.SendPropertyChanged("CustomerNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerNumber() As Nullable(Of Integer)
        Get
            Return Me._OrderCustomerNumber
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (Me._OrderCustomerNumber.Equals(value) = False) Then
                ' OrderCustomerNumber is guarded by the second customer reference, Customer1, not
                ' by Customer, because it is the key of that separate association.
                If Me._Customer1.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._OrderCustomerNumber = value
                Me.SendPropertyChanged("OrderCustomerNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonNumber() As Integer
        Get
            Return Me._PersonNumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._PersonNumber = value) = False) Then
                ' After Person is loaded or assigned, changing the number this way throws;
                ' CreateNew sets it before any Person is attached, so that path never hits the
                ' check.
                If Me._Person.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PersonNumber = value
                Me.SendPropertyChanged("PersonNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Marked as database-generated, so LINQ to SQL leaves this value out of inserts and the
    ''' database supplies it; a value set in code is not written on insert.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(ByVal value As Date)
            If ((Me._CreatedDateTime = value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also database-generated and not nullable; a new task has Nothing here until the row is
    ''' inserted and the value is read back.
    ''' </summary>
    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return Me._CreatedUser
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CreatedUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedUser = value
                Me.SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property

    <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime() As Nullable(Of Date)
        Get
            Return Me._EditDateTime
        End Get
        Set(ByVal value As Nullable(Of Date))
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
        Set(ByVal value As String)
            If (String.Equals(Me._EditUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._EditUser = value
                Me.SendPropertyChanged("EditUser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column type is Date, so the time part of values such as Now in CreateNew is not kept in
    ''' the database.
    ''' </summary>
    <Column(Storage:="_TaskDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskDate() As Date
        Get
            Return Me._TaskDate
        End Get
        Set(ByVal value As Date)
            If ((Me._TaskDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskDate = value
                Me.SendPropertyChanged("TaskDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in a SQL time column, so the value must fit within one day; a TimeSpan of 24 hours or
    ''' more cannot be stored there.
    ''' </summary>
    <Column(Storage:="_TaskUsedTime", DbType:="Time NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskUsedTime() As TimeSpan
        Get
            Return Me._TaskUsedTime
        End Get
        Set(ByVal value As TimeSpan)
            If ((Me._TaskUsedTime = value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskUsedTime = value
                Me.SendPropertyChanged("TaskUsedTime")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskInvoiceBit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskInvoiceBit() As Nullable(Of Boolean)
        Get
            Return Me._TaskInvoiceBit
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            If (Me._TaskInvoiceBit.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskInvoiceBit = value
                Me.SendPropertyChanged("TaskInvoiceBit")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskInvoiceTime", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskInvoiceTime() As Nullable(Of Decimal)
        Get
            Return Me._TaskInvoiceTime
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._TaskInvoiceTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskInvoiceTime = value
                Me.SendPropertyChanged("TaskInvoiceTime")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskInvoicedBit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskInvoicedBit() As Nullable(Of Boolean)
        Get
            Return Me._TaskInvoicedBit
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            If (Me._TaskInvoicedBit.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskInvoicedBit = value
                Me.SendPropertyChanged("TaskInvoicedBit")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNumber() As Nullable(Of Integer)
        Get
            Return Me._InvoiceNumber
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (Me._InvoiceNumber.Equals(value) = False) Then
                ' The invoice key follows the same guard; DuplicateForCustomers clears Invoice
                ' first, which also empties this key, so its later InvoiceNumber assignment is an
                ' equal value and skips the throw.
                If Me._Invoice.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_TaskInvoiceProhibitedBit", DbType:="bit", UpdateCheck:=UpdateCheck.Never)>
    Public Property TaskInvoiceProhibitedBit() As Nullable(Of Boolean)
        Get
            Return Me._TaskInvoiceProhibitedBit
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            If (Me._TaskInvoiceProhibitedBit.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TaskInvoiceProhibitedBit = value
                Me.SendPropertyChanged("TaskInvoiceProhibitedBit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Child rows are matched on their TaskID; the setter replaces the contents of the existing set
    ''' through Assign instead of swapping the set, so the attach and detach handlers stay
    ''' connected.
    ''' </summary>
    <Association(Name:="Task_TaskPerson", Storage:="_TaskPersons", ThisKey:="TaskID", OtherKey:="TaskID")>
    Public Property TaskPersons() As EntitySet(Of TaskPerson)
        Get
            Return Me._TaskPersons
        End Get
        Set(ByVal value As EntitySet(Of TaskPerson))
            Me._TaskPersons.Assign(value)
        End Set
    End Property

    <Association(Name:="Task_TaskProperty", Storage:="_TaskProperties", ThisKey:="TaskID", OtherKey:="TaskID")>
    Public Property TaskProperties() As EntitySet(Of TaskProperty)
        Get
            Return Me._TaskProperties
        End Get
        Set(ByVal value As EntitySet(Of TaskProperty))
            Me._TaskProperties.Assign(value)
        End Set
    End Property

    <Association(Name:="TaskState_Task", Storage:="_TaskState", ThisKey:="TaskStateNumber", OtherKey:="TaskStateNumber", IsForeignKey:=True)>
    Public Property TaskState() As TaskState
        Get
            Return Me._TaskState.Entity
        End Get
        Set(ByVal value As TaskState)
            Dim previousValue As TaskState = Me._TaskState.Entity
            ' The setter also runs when the reference has never been loaded or assigned, so
            ' assigning Nothing to a fresh task still marks the reference as assigned.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._TaskState.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    ' The reference is emptied before leaving the old parent's collection, so if
                    ' Remove calls back into this setter with Nothing, both values match on an
                    ' already assigned reference and the call stops there.
                    Me._TaskState.Entity = Nothing
                    previousValue.Tasks.Remove(Me)
                End If
                Me._TaskState.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Tasks.Add(Me)
                    ' The backing field is written directly, because the public TaskStateNumber
                    ' setter would throw now that the reference holds a value.
                    Me._TaskStateNumber = value.TaskStateNumber
                Else
                    ' The state column is NOT NULL, so clearing the reference leaves the number at
                    ' 0 rather than empty.
                    Me._TaskStateNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("TaskState")
            End If
        End Set
    End Property

    <Association(Name:="Person_Task", Storage:="_Person", ThisKey:="PersonNumber", OtherKey:="PersonNumber", IsForeignKey:=True)>
    Public Property Person() As Person
        Get
            Return Me._Person.Entity
        End Get
        Set(ByVal value As Person)
            Dim previousValue As Person = Me._Person.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Person.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Person.Entity = Nothing
                    previousValue.Tasks.Remove(Me)
                End If
                Me._Person.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Tasks.Add(Me)
                    Me._PersonNumber = value.PersonNumber
                Else
                    ' PersonNumber is a non-nullable Integer, so removing the person stores 0,
                    ' which has to match a Person row or be replaced before saving.
                    Me._PersonNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("Person")
            End If
        End Set
    End Property

    <Association(Name:="Invoice_Task", Storage:="_Invoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property Invoice() As Invoice
        Get
            Return Me._Invoice.Entity
        End Get
        Set(ByVal value As Invoice)
            Dim previousValue As Invoice = Me._Invoice.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Invoice.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Invoice.Entity = Nothing
                    previousValue.Tasks.Remove(Me)
                End If
                Me._Invoice.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Tasks.Add(Me)
                    Me._InvoiceNumber = value.InvoiceNumber
                Else
                    ' InvoiceNumber is nullable and the association uses SET NULL on delete, so an
                    ' uninvoiced task stores no value here.
                    Me._InvoiceNumber = CType(Nothing, Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Invoice")
            End If
        End Set
    End Property

    <Association(Name:="Customer_Task", Storage:="_Customer", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber", IsForeignKey:=True)>
    Public Property Customer() As Customer
        Get
            Return Me._Customer.Entity
        End Get
        Set(ByVal value As Customer)
            Dim previousValue As Customer = Me._Customer.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Customer.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Customer.Entity = Nothing
                    previousValue.Tasks.Remove(Me)
                End If
                Me._Customer.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Tasks.Add(Me)
                    Me._CustomerNumber = value.CustomerNumber
                Else
                    Me._CustomerNumber = CType(Nothing, Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Customer")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A second link to Customer, keyed by OrderCustomerNumber against CustomerNumber; it is
    ''' tracked in Customer.Tasks1, separate from the Tasks collection used by the Customer
    ''' property.
    ''' </summary>
    <Association(Name:="Customer_Task1", Storage:="_Customer1", ThisKey:="OrderCustomerNumber", OtherKey:="CustomerNumber", IsForeignKey:=True)>
    Public Property Customer1() As Customer
        Get
            Return Me._Customer1.Entity
        End Get
        Set(ByVal value As Customer)
            Dim previousValue As Customer = Me._Customer1.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Customer1.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Customer1.Entity = Nothing
                    ' Uses Tasks1, not Tasks, so moving this reference never touches the task's
                    ' membership in the other customer's list.
                    previousValue.Tasks1.Remove(Me)
                End If
                Me._Customer1.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Tasks1.Add(Me)
                    Me._OrderCustomerNumber = value.CustomerNumber
                Else
                    Me._OrderCustomerNumber = CType(Nothing, Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Customer1")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the hidden backing delegate VB creates for the event; the event
        ' is raised only when at least one handler is subscribed.
        If ((Me.PropertyChangingEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Me.PropertyChangedEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Called by the TaskPersons set when a row is added; it signals a pending change on this task
    ''' and points the child back at it.
    ''' </summary>
    Private Sub attach_TaskPersons(ByVal entity As TaskPerson)
        Me.SendPropertyChanging()
        entity.Task = Me
    End Sub

    ''' <summary>
    ''' Called when a row leaves TaskPersons, including through Clear in Duplicate; the child's Task
    ''' is set to Nothing.
    ''' </summary>
    Private Sub detach_TaskPersons(ByVal entity As TaskPerson)
        Me.SendPropertyChanging()
        entity.Task = Nothing
    End Sub

    Private Sub attach_TaskProperties(ByVal entity As TaskProperty)
        Me.SendPropertyChanging()
        entity.Task = Me
    End Sub

    Private Sub detach_TaskProperties(ByVal entity As TaskProperty)
        Me.SendPropertyChanging()
        entity.Task = Nothing
    End Sub

    ''' <summary>
    ''' Derived from the Customer association, not the OrderCustomerNumber one; a task with no
    ''' customer yields an empty string rather than Nothing.
    ''' </summary>
    Public ReadOnly Property CustomerName As String
        Get
            If Me.Customer IsNot Nothing Then
                Return Me.Customer.CustomerNameAndNumber
            Else
                Return ""
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns the description of the associated state entity, or an empty string when no TaskState
    ''' is set.
    ''' </summary>
    Public ReadOnly Property TaskStateDescription As String
        Get
            If Me.TaskState IsNot Nothing Then
                Return Me.TaskState.TaskStateDescription
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Has no Column attribute, so this flag exists only in memory, starts False for every loaded
    ''' or new task and is never saved.
    ''' </summary>
    Private m_bAccepted As Boolean = False
    ''' <summary>
    ''' Gets or sets whether this task has been accepted
    ''' </summary>
    Public Property Accepted() As Boolean
        Get
            Return m_bAccepted
        End Get
        Set(ByVal value As Boolean)
            m_bAccepted = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a deferred query sorted by TaskDate; the filters that build on it keep that order
    ''' because a later Where does not reorder rows.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As System.Linq.IQueryable(Of Task)
        Return From t In oDataContext.Tasks Order By t.TaskDate
    End Function

    ''' <summary>
    ''' Returns Nothing when no task has the given ID.
    ''' </summary>
    Public Shared Function GetRecordByTaskID(ByRef oDataContext As DatabaseDataContext, iTaskID As Integer) As Task
        Return (From t In oDataContext.Tasks
                Where t.TaskID = iTaskID).FirstOrDefault

    End Function

    Public Shared Function GetTasksByOpenStatus(ByRef oDataContext As DatabaseDataContext,
                                                bIncludeOpenTasks As Boolean,
                                                bIncludeClosedTasks As Boolean) As System.Linq.IQueryable(Of Task)

        ' Both flags True returns every task, both False returns none, and open only returns all
        ' states other than Valmis, including Kirjattu, Meneillään and any unlisted number.
        Return From t In GetAllRecords(oDataContext)
               Where (bIncludeOpenTasks AndAlso t.TaskStateNumber <> eTaskState.Valmis) Or
                   (bIncludeClosedTasks AndAlso t.TaskStateNumber = eTaskState.Valmis)
    End Function

    Public Shared Function GetTasksByStatus(ByRef oDataContext As DatabaseDataContext, eTaskState As eTaskState) As System.Linq.IQueryable(Of Task)

        ' The parameter shares its name with the enum type; inside the query it refers to the
        ' value passed in, compared with the integer state column.
        Return From t In GetAllRecords(oDataContext) Where t.TaskStateNumber = eTaskState
    End Function
    Public Shared Function GetTasksByCustomerNumberAndDateRange(iCustomerNumber As Integer,
                                                                dtTimerange_start As Date,
                                                                dtTimerange_end As Date,
                                                                ByRef oDataContext As DatabaseDataContext) As System.Linq.IQueryable(Of Task)
        ' Both range ends are inclusive and include the time of day, so with an end value at 00:00
        ' a task starting at 09:00 that same day is excluded; tasks with no start date never
        ' match.
        Return From t In oDataContext.Tasks
               Where t.CustomerNumber = iCustomerNumber And t.TaskDateStart >= dtTimerange_start And t.TaskDateStart <= dtTimerange_end
               Order By t.TaskDateStart
    End Function

    Public Shared Function GetTasksByDateRange(oBaseQuery As System.Linq.IQueryable(Of Task),
                                               dtTimerange_start As Date,
                                               dtTimerange_end As Date,
                                               ByRef oDataContext As DatabaseDataContext) As System.Linq.IQueryable(Of Task)
        ' Filters any caller-supplied query instead of the whole table and replaces its ordering
        ' with TaskDateStart order.
        Return From t In oBaseQuery
               Where t.TaskDateStart >= dtTimerange_start And t.TaskDateStart <= dtTimerange_end
               Order By t.TaskDateStart
    End Function
    Public Shared Function GetAllTaskDates(oBaseQuery As System.Linq.IQueryable(Of Task)) As System.Linq.IQueryable(Of DateTime)
        ' Strips the time of day and removes duplicates, so three tasks on one day yield that day
        ' once; tasks without a start date are skipped, and the result has no guaranteed order.
        Return (From w In oBaseQuery Where w.TaskDateStart.HasValue Select w.TaskDateStart.Value.Date).Distinct
    End Function
    Public Shared Function GetRecordsByWorkerPersonNumber(oBaseQuery As System.Linq.IQueryable(Of Task),
                                                          iPersonNumber As Integer) As System.Linq.IQueryable(Of Task)

        ' Matches on active TaskPerson rows only, so a person whose row is inactive is not found
        ' even if Task.PersonNumber equals that person.
        Return From t In oBaseQuery
                Where t.TaskPersons.Where(Function(tp) tp.TaskPersonIsActive = True).Select(Function(tp) tp.PersonNumber).Contains(iPersonNumber)

    End Function
    Public Shared Function GetRecordsByCustomerNumber(oBaseQuery As System.Linq.IQueryable(Of Task),
                                              iCustomerNumber As Integer) As System.Linq.IQueryable(Of Task)

        ' A task with no customer never matches, because the empty CustomerNumber is not equal to
        ' any integer.
        Return From t In oBaseQuery
                Where t.CustomerNumber = iCustomerNumber
    End Function

    ''' <summary>
    ''' Builds an unsaved task with ID 0; the person number is set before any Person reference
    ''' exists, so the key setter cannot throw here.
    ''' </summary>
    Public Shared Function CreateNew(iPersonNumber As Integer) As Task
        Dim oTask As New Task
        oTask.PersonNumber = iPersonNumber
        SetDefaultValues(oTask)
        Dim oTaskPerson As New TaskPerson
        oTaskPerson.PersonNumber = iPersonNumber
        oTaskPerson.TaskPersonIsActive = True
        ' Adding through the set runs attach_TaskPersons, which sets the new row's Task to this
        ' task, so it is inserted together with it.
        oTask.TaskPersons.Add(oTaskPerson)
        oTask.TaskDate = Now
        Return oTask
    End Function

    ''' <summary>
    ''' Puts the task in Kirjattu and clears the edit stamp; CreateNew and Duplicate share it so
    ''' both start new tasks from the same state.
    ''' </summary>
    Private Shared Sub SetDefaultValues(ByRef oTask As Task)
        oTask.TaskStateNumber = eTaskState.Kirjattu
        oTask.EditDateTime = Nothing
        oTask.EditUser = Nothing
    End Sub

    Public Shared Function Duplicate(oSourceTask As Task, ByRef oDataContext As DatabaseDataContext) As Task
        ' CreateNew already adds an active TaskPerson for the source's person; the clear below
        ' removes it, so the person list comes only from the source's rows.
        Dim oTask As Task = CreateNew(oSourceTask.PersonNumber)
        oSourceTask.CopyProperties(oDataContext, oTask, False)
        ' Runs after CopyProperties so that whatever it wrote into the state and edit fields is
        ' replaced with the new-task defaults.
        SetDefaultValues(oTask)

        ' A zero key marks the copy as a new identity row; the database assigns the real ID on
        ' insert.
        oTask.TaskID = 0
        oTask.TaskProperties.Clear()
        ' Clearing runs detach_TaskPersons for each removed row, so their Task links are set to
        ' Nothing before the rows are rebuilt below.
        oTask.TaskPersons.Clear()

        For Each oTaskPerson In oSourceTask.TaskPersons
            Dim oNewTaskPerson As New TaskPerson
            oTaskPerson.CopyProperties(oDataContext, oNewTaskPerson, False)
            ' Both keys of each copied child are zeroed so it is inserted as a new row; the set's
            ' attach handler then links it to the new task.
            oNewTaskPerson.TaskID = 0
            oNewTaskPerson.TaskPersonID = 0
            oTask.TaskPersons.Add(oNewTaskPerson)
        Next

        For Each oTaskProperty In oSourceTask.TaskProperties
            Dim oNewTaskProperty As New TaskProperty
            oTaskProperty.CopyProperties(oDataContext, oNewTaskProperty, False)
            oNewTaskProperty.TaskID = 0
            oNewTaskProperty.TaskPropertyID = 0
            oTask.TaskProperties.Add(oNewTaskProperty)
        Next
        ' The copy is dated now rather than keeping the source's TaskDate.
        oTask.TaskDate = Now
        Return oTask
    End Function

    ''' <summary>
    ''' Makes one separate duplicate per customer in the list; an empty list gives an empty result.
    ''' </summary>
    Public Shared Function DuplicateForCustomers(oSourceTask As Task,
                                               lstCustomers As List(Of Customer),
                                               ByRef oDataContext As DatabaseDataContext) As List(Of Task)
        Dim lst As New List(Of Task)
        For Each oCustomer In lstCustomers
            Dim oTask As Task = Duplicate(oSourceTask, oDataContext)
            ' The key is cleared before the reference; after Customer = Nothing marks the
            ' reference assigned, only the Customer setter can change this key.
            oTask.CustomerNumber = Nothing
            oTask.Customer = Nothing
            ' Assigning the customer copies its CustomerNumber into the key and adds the task to
            ' that customer's Tasks; a Nothing entry leaves the copy with no customer.
            oTask.Customer = oCustomer
            ' Clearing Invoice also empties InvoiceNumber, so the next line assigns an equal value
            ' and never reaches the foreign-key guard.
            oTask.Invoice = Nothing
            oTask.InvoiceNumber = Nothing
            lst.Add(oTask)
        Next
        Return lst
    End Function
    Public ReadOnly Property CalendarDetailsText As String
        Get
            Dim strResult As String = ""
            ' The ?. operators give Nothing for an empty date, which & treats as empty text, so a
            ' start of 09:00 with no end gives 09:00- followed by a line break and the subject.
            strResult &= TaskDateStart?.ToString("HH:mm") & "-" & TaskDateEnd?.ToString("HH:mm")
            Return strResult & vbNewLine & Me.TaskSubject
        End Get
    End Property
    Public ReadOnly Property CalendarLocked As Boolean
        Get

            ' Only a task in the Valmis state is reported as locked; every other state number
            ' returns False.
            If Me.TaskStateNumber = eTaskState.Valmis Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
End Class
