' Maps one payroll group row to a LINQ to SQL entity and exposes its settings as change-notifying
' properties, with string wrappers that convert the stored second counts to and from HHMM text
' through Common. Every column setter raises PropertyChanging before and PropertyChanged after
' writing, and only when the value really differs, which is what the DataContext change tracker
' relies on. Two EntitySets link the group to its salary types and persons, and their attach and
' detach callbacks keep each child's PayrollGroup reference in step with collection edits. Shared
' helpers build queries, create a group with default limits, and duplicate a group together with
' its salary types.
Imports BaseLinqLib
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports CommonLib
Imports LemonLib
Imports System.ComponentModel
Imports DatabaseLib.PayrollGroupSalaryType

''' <summary>
''' Entity for dbo.PayrollGroups; change tracking comes from the two notification interfaces, and
''' data access uses the cBaseLinq base and a DatabaseDataContext passed in by callers.
''' </summary>
<Table(Name:="dbo.PayrollGroups")> _
Public Class PayrollGroup
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name is reused for every PropertyChanging event,
    ''' so no new args object is allocated per change; listeners learn that something changed, not
    ''' which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Creates both child collections with their attach and detach callbacks, so adding to or
    ''' removing from a collection also sets or clears the child's back reference.
    ''' </summary>
    Public sub new ()
    MyBase.new()
    ' The callbacks must be passed here; an EntitySet built without them would hold children whose
    ' PayrollGroup stays unchanged.
    Me._PayrollGroupSalaryTypes = New EntitySet(Of PayrollGroupSalaryType)(AddressOf Me.attach_PayrollGroupSalaryTypes, AddressOf Me.detach_PayrollGroupSalaryTypes)
    Me._Persons = New EntitySet(Of Person)(AddressOf Me.attach_Persons, AddressOf Me.detach_Persons)
    end sub

    Private _PayrollGroupID As Integer

    Private _PayrollGroupDescription As String

    Private _PayrollGroupOverwork50LimitSeconds As System.Nullable(Of Integer)

    Private _PayrollGroupOverwork100LimitSeconds As System.Nullable(Of Integer)

    Private _PayrollGroupFlexTimeInUse As Boolean

    Private _PayrollGroupDailyDefaultWorkDurationSeconds As System.Nullable(Of Integer)

    Private _PayrollGroupFlexTimeMinimumAllowedSeconds As System.Nullable(Of Integer)

    Private _PayrollGroupFlexTimeMaximumAllowedSeconds As System.Nullable(Of Integer)

    Private _PayrollGroupDailyFoodBreakLimitSeconds As System.Nullable(Of Integer)

    Private _PayrollGroupDailyFoodBreakDurationSeconds As System.Nullable(Of Integer)

    Private _PayrollGroupFlexTimeAutoCreateAbsences As Boolean

    Private _PayrollGroupSalaryTypes As EntitySet(Of PayrollGroupSalaryType)

    Private _Persons As EntitySet(Of Person)

    ''' <summary>
    ''' Identity primary key: the database generates it, and AutoSync.OnInsert reads it back into
    ''' the object after the insert is submitted, so a new unsaved group still holds the Integer
    ''' default of 0.
    ''' </summary>
    <Column(Storage:="_PayrollGroupID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupID() As Integer
        Get
            Return Me._PayrollGroupID
        End Get
        Set
            ' Value types are compared with =, so setting the same value raises no events and
            ' marks nothing dirty.
            If ((Me._PayrollGroupID = Value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupID = Value
                Me.SendPropertyChanged("PayrollGroupID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never here and on the other columns means updates don't compare the old column
    ''' value, so concurrent edits are not detected through this column.
    ''' </summary>
    <Column(Storage:="_PayrollGroupDescription", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupDescription() As String
        Get
            Return Me._PayrollGroupDescription
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side without throwing; Nothing
            ' and an empty string count as different, so switching between them raises change
            ' events.
            If (String.Equals(Me._PayrollGroupDescription, Value) = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupDescription = Value
                Me.SendPropertyChanged("PayrollGroupDescription")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupOverwork50LimitSeconds", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupOverwork50LimitSeconds() As System.Nullable(Of Integer)
        Get
            Return Me._PayrollGroupOverwork50LimitSeconds
        End Get
        Set
            ' Nullable Equals treats two empty values as equal and an empty value against any
            ' number as different, so clearing a set limit counts as a change.
            If (Me._PayrollGroupOverwork50LimitSeconds.Equals(Value) = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupOverwork50LimitSeconds = Value
                Me.SendPropertyChanged("PayrollGroupOverwork50LimitSeconds")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupOverwork100LimitSeconds", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupOverwork100LimitSeconds() As System.Nullable(Of Integer)
        Get
            Return Me._PayrollGroupOverwork100LimitSeconds
        End Get
        Set
            If (Me._PayrollGroupOverwork100LimitSeconds.Equals(Value) = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupOverwork100LimitSeconds = Value
                Me.SendPropertyChanged("PayrollGroupOverwork100LimitSeconds")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupFlexTimeInUse", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupFlexTimeInUse() As Boolean
        Get
            Return Me._PayrollGroupFlexTimeInUse
        End Get
        Set
            If ((Me._PayrollGroupFlexTimeInUse = Value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupFlexTimeInUse = Value
                Me.SendPropertyChanged("PayrollGroupFlexTimeInUse")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupDailyDefaultWorkDurationSeconds", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupDailyDefaultWorkDurationSeconds() As System.Nullable(Of Integer)
        Get
            Return Me._PayrollGroupDailyDefaultWorkDurationSeconds
        End Get
        Set
            If (Me._PayrollGroupDailyDefaultWorkDurationSeconds.Equals(Value) = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupDailyDefaultWorkDurationSeconds = Value
                Me.SendPropertyChanged("PayrollGroupDailyDefaultWorkDurationSeconds")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupFlexTimeMinimumAllowedSeconds", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupFlexTimeMinimumAllowedSeconds() As System.Nullable(Of Integer)
        Get
            Return Me._PayrollGroupFlexTimeMinimumAllowedSeconds
        End Get
        Set
            If (Me._PayrollGroupFlexTimeMinimumAllowedSeconds.Equals(Value) = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupFlexTimeMinimumAllowedSeconds = Value
                Me.SendPropertyChanged("PayrollGroupFlexTimeMinimumAllowedSeconds")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupFlexTimeMaximumAllowedSeconds", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupFlexTimeMaximumAllowedSeconds() As System.Nullable(Of Integer)
        Get
            Return Me._PayrollGroupFlexTimeMaximumAllowedSeconds
        End Get
        Set
            If (Me._PayrollGroupFlexTimeMaximumAllowedSeconds.Equals(Value) = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupFlexTimeMaximumAllowedSeconds = Value
                Me.SendPropertyChanged("PayrollGroupFlexTimeMaximumAllowedSeconds")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupDailyFoodBreakLimitSeconds", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupDailyFoodBreakLimitSeconds() As System.Nullable(Of Integer)
        Get
            Return Me._PayrollGroupDailyFoodBreakLimitSeconds
        End Get
        Set
            If (Me._PayrollGroupDailyFoodBreakLimitSeconds.Equals(Value) = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupDailyFoodBreakLimitSeconds = Value
                Me.SendPropertyChanged("PayrollGroupDailyFoodBreakLimitSeconds")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupDailyFoodBreakDurationSeconds", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupDailyFoodBreakDurationSeconds() As System.Nullable(Of Integer)
        Get
            Return Me._PayrollGroupDailyFoodBreakDurationSeconds
        End Get
        Set
            If (Me._PayrollGroupDailyFoodBreakDurationSeconds.Equals(Value) = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupDailyFoodBreakDurationSeconds = Value
                Me.SendPropertyChanged("PayrollGroupDailyFoodBreakDurationSeconds")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupFlexTimeAutoCreateAbsences", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property PayrollGroupFlexTimeAutoCreateAbsences() As Boolean
        Get
            Return Me._PayrollGroupFlexTimeAutoCreateAbsences
        End Get
        Set
            If ((Me._PayrollGroupFlexTimeAutoCreateAbsences = Value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._PayrollGroupFlexTimeAutoCreateAbsences = Value
                Me.SendPropertyChanged("PayrollGroupFlexTimeAutoCreateAbsences")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The association joins this group's PayrollGroupID to PayrollGroupSalaryType.PayrollGroupID;
    ''' the collection is loaded through the DataContext.
    ''' </summary>
    <Association(Name:="PayrollGroup_PayrollGroupSalaryType", Storage:="_PayrollGroupSalaryTypes", ThisKey:="PayrollGroupID", OtherKey:="PayrollGroupID")> _
    Public Property PayrollGroupSalaryTypes() As EntitySet(Of PayrollGroupSalaryType)
        Get
            Return Me._PayrollGroupSalaryTypes
        End Get
        Set
            ' Assign replaces the contents of the existing EntitySet instead of the instance
            ' itself, so the callbacks wired in the constructor stay attached and run for each
            ' added or removed item.
            Me._PayrollGroupSalaryTypes.Assign(value)
        End Set
    End Property

    <Association(Name:="PayrollGroup_Person", Storage:="_Persons", ThisKey:="PayrollGroupID", OtherKey:="PayrollGroupID")> _
    Public Property Persons() As EntitySet(Of Person)
        Get
            Return Me._Persons
        End Get
        Set
            ' Same pattern as the salary types: Assign keeps the set created in the constructor
            ' and fires attach_Persons and detach_Persons for the affected items.
            Me._Persons.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Called before a field is written, so a listener such as the change tracker can record the
    ''' object's state before the change; the event is raised only when a handler is subscribed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()

        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanging(Me, PayrollGroup.emptyChangingEventArgs)
        End If

    End Sub

    ''' <summary>
    ''' Called after the field is written with the exact property name, so bound views can refresh
    ''' just that property.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])

        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub

    ''' <summary>
    ''' Runs when a salary type is added to the collection: it signals a pending change on this
    ''' group first, then points the child at this group.
    ''' </summary>
    Private Sub attach_PayrollGroupSalaryTypes(ByVal entity As PayrollGroupSalaryType)

        Me.SendPropertyChanging
        entity.PayrollGroup = Me

    End Sub

    ''' <summary>
    ''' Runs when a salary type leaves the collection and clears the child's back reference after
    ''' the change notice.
    ''' </summary>
    Private Sub detach_PayrollGroupSalaryTypes(ByVal entity As PayrollGroupSalaryType)

        Me.SendPropertyChanging
        entity.PayrollGroup = Nothing

    End Sub

    ''' <summary>
    ''' Same as attach_PayrollGroupSalaryTypes, for persons added to the group.
    ''' </summary>
    Private Sub attach_Persons(ByVal entity As Person)

        Me.SendPropertyChanging
        entity.PayrollGroup = Me

    End Sub

    ''' <summary>
    ''' Clears the person's back reference when the person is removed from this group's collection.
    ''' </summary>
    Private Sub detach_Persons(ByVal entity As Person)

        Me.SendPropertyChanging
        entity.PayrollGroup = Nothing

    End Sub

    ''' <summary>
    ''' Text view of the 50 limit: a missing value gives Nothing instead of text, and the setter
    ''' writes through the seconds property, so change events and tracking still apply.
    ''' </summary>
    Public Property PayrollGroupOverwork50LimitHHMM As String
        Get
            If PayrollGroupOverwork50LimitSeconds.HasValue Then
                ' For example, the default of 28800 seconds set in CreateNewPayrollGroup is passed
                ' here as the whole second count; the second argument is always False in these
                ' wrappers.
                Return Common.ConvertSecondsToHHMM(PayrollGroupOverwork50LimitSeconds.Value, False)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Whatever ConvertHHMMToSeconds returns is stored as is, so its handling of empty or
            ' malformed text decides what the column receives.
            PayrollGroupOverwork50LimitSeconds = Common.ConvertHHMMToSeconds(value)
        End Set
    End Property

    ''' <summary>
    ''' Same conversion pair as the 50 limit, applied to the 100 limit column.
    ''' </summary>
    Public Property PayrollGroupOverwork100LimitHHMM As String
        Get
            If PayrollGroupOverwork100LimitSeconds.HasValue Then
                Return Common.ConvertSecondsToHHMM(PayrollGroupOverwork100LimitSeconds.Value, False)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            PayrollGroupOverwork100LimitSeconds = Common.ConvertHHMMToSeconds(value)
        End Set
    End Property

    ''' <summary>
    ''' Despite the Hours name, this uses the same HHMM conversion as the limit wrappers, and the
    ''' wrappers below do too.
    ''' </summary>
    Public Property PayrollGroupDailyDefaultWorkDurationHours As String
        Get
            If PayrollGroupDailyDefaultWorkDurationSeconds.HasValue Then
                Return Common.ConvertSecondsToHHMM(PayrollGroupDailyDefaultWorkDurationSeconds.Value, False)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            PayrollGroupDailyDefaultWorkDurationSeconds = Common.ConvertHHMMToSeconds(value)
        End Set
    End Property

    ''' <summary>
    ''' Text form of the flex time minimum; Nothing when no minimum is stored.
    ''' </summary>
    Public Property PayrollGroupFlexTimeMinimumAllowedHours As String
        Get
            If PayrollGroupFlexTimeMinimumAllowedSeconds.HasValue Then
                Return Common.ConvertSecondsToHHMM(PayrollGroupFlexTimeMinimumAllowedSeconds.Value, False)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            PayrollGroupFlexTimeMinimumAllowedSeconds = Common.ConvertHHMMToSeconds(value)
        End Set
    End Property

    ''' <summary>
    ''' Text form of the flex time maximum; Nothing when no maximum is stored.
    ''' </summary>
    Public Property PayrollGroupFlexTimeMaximumAllowedHours As String
        Get
            If PayrollGroupFlexTimeMaximumAllowedSeconds.HasValue Then
                Return Common.ConvertSecondsToHHMM(PayrollGroupFlexTimeMaximumAllowedSeconds.Value, False)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            PayrollGroupFlexTimeMaximumAllowedSeconds = Common.ConvertHHMMToSeconds(value)
        End Set
    End Property

    ''' <summary>
    ''' Text form of the daily food break limit, set to zero by CreateNewPayrollGroup.
    ''' </summary>
    Public Property PayrollGroupDailyFoodBreakLimitHours As String
        Get
            If PayrollGroupDailyFoodBreakLimitSeconds.HasValue Then
                Return Common.ConvertSecondsToHHMM(PayrollGroupDailyFoodBreakLimitSeconds.Value, False)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            PayrollGroupDailyFoodBreakLimitSeconds = Common.ConvertHHMMToSeconds(value)
        End Set
    End Property

    ''' <summary>
    ''' Text form of the food break duration, also initialised from "00:00" by
    ''' CreateNewPayrollGroup.
    ''' </summary>
    Public Property PayrollGroupDailyFoodBreakDurationHours As String
        Get
            If PayrollGroupDailyFoodBreakDurationSeconds.HasValue Then
                Return Common.ConvertSecondsToHHMM(PayrollGroupDailyFoodBreakDurationSeconds.Value, False)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            PayrollGroupDailyFoodBreakDurationSeconds = Common.ConvertHHMMToSeconds(value)
        End Set
    End Property

    ''' <summary>
    ''' Returns a deferred query: nothing runs until it is enumerated, and the result is ordered by
    ''' ascending PayrollGroupID; the filter flag is not read in this query.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext, Optional ByVal bFilterPayrollGroups As Boolean = True) As IQueryable(Of PayrollGroup)
        Dim q = From p In oDataContext.PayrollGroups Select p Order By p.PayrollGroupID Ascending
        Return q
    End Function

    Public Shared Function GetAllPayrollGroupIDs(ByRef oDataContext As DatabaseDataContext, Optional ByVal bFilterPayrollGroups As Boolean = True) As IQueryable(Of Integer)
        ' Built on GetAllRecords, so the projection joins the same deferred SQL query and keeps
        ' its ID ordering.
        Dim q = From c In GetAllRecords(oDataContext, bFilterPayrollGroups) Select c.PayrollGroupID
        Return q
    End Function

    ''' <summary>
    ''' Because PayrollGroupID is the primary key, at most one row matches; FirstOrDefault returns
    ''' Nothing when no group has that ID.
    ''' </summary>
    Public Shared Function GetRecordByPayrollGroupID(ByRef oDataContext As DatabaseDataContext, ByVal iPayrollGroupID As Integer) As PayrollGroup
        Dim q = From c In oDataContext.PayrollGroups Select c Where c.PayrollGroupID = iPayrollGroupID
        Return q.FirstOrDefault
    End Function

    ''' <summary>
    ''' Builds a group with fixed defaults and hands it to Insert with the given context; the
    ''' returned object has no generated ID until the insert is submitted.
    ''' </summary>
    Public Shared Function CreateNewPayrollGroup(ByRef oDataContext As DataContext) As PayrollGroup
        Dim oPayrollGroup As New PayrollGroup
        oPayrollGroup.PayrollGroupDescription = "Uusi palkkaryhmä"
        ' 8 * 60 * 60 = 28800 seconds; the 100 limit below is 10 * 60 * 60 = 36000 seconds.
        oPayrollGroup.PayrollGroupOverwork50LimitSeconds = 8 * 60 * 60
        oPayrollGroup.PayrollGroupOverwork100LimitSeconds = 10 * 60 * 60
        oPayrollGroup.PayrollGroupDailyFoodBreakDurationHours = "00:00"
        ' The food break limit is set first through the text wrapper and then directly in seconds;
        ' the second assignment decides the final value of 0.
        oPayrollGroup.PayrollGroupDailyFoodBreakLimitHours = "00:00"
        oPayrollGroup.PayrollGroupDailyFoodBreakLimitSeconds = 0 * 60 * 60
        ' The default values are assigned before Insert, so the inserted object already carries
        ' them.
        Insert(oDataContext, oPayrollGroup)
        Return oPayrollGroup
    End Function

    ''' <summary>
    ''' Has no body; DoSavingOperations calls it.
    ''' </summary>
    Public Sub EndEditing()
    End Sub

    ''' <summary>
    ''' Save-time step that only calls EndEditing; the context argument is not used here.
    ''' </summary>
    Public Sub DoSavingOperations(ByRef oDataContext As DataContext)
        EndEditing()
    End Sub

    ''' <summary>
    ''' Creates a new group through CreateNewPayrollGroup, copies this group's properties onto it
    ''' and clones each salary type; persons are not copied.
    ''' </summary>
    Public Overloads Function Duplicate(ByRef oDataContext As DataContext) As PayrollGroup
        Dim oNewPayrollGroup = CreateNewPayrollGroup(oDataContext)
        ' The new group's ID is captured before CopyProperties and written back afterwards, so the
        ' copy keeps the ID it had after creation whatever CopyProperties does to that property.
        Dim nPayrollGroupID = oNewPayrollGroup.PayrollGroupID
        CopyProperties(oDataContext, oNewPayrollGroup, False)
        oNewPayrollGroup.PayrollGroupID = nPayrollGroupID

        ' Each salary type of the source group gets a fresh PayrollGroupSalaryType with its
        ' properties copied onto it.
        For Each oPayrollGroupSalaryType In PayrollGroupSalaryTypes
            Dim oNewPayrollGroupSalaryType = New PayrollGroupSalaryType
            oPayrollGroupSalaryType.CopyProperties(oDataContext, oNewPayrollGroupSalaryType, False)
            ' Setting the child's PayrollGroup ties the copy to the new group instead of the
            ' source.
            oNewPayrollGroupSalaryType.PayrollGroup = oNewPayrollGroup
        Next

        Return oNewPayrollGroup
    End Function

End Class
