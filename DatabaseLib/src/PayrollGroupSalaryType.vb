' Maps one row of dbo.PayrollGroupSalaryTypes as a LINQ to SQL entity, keyed by the pair
' PayrollGroupID and SalaryTypeNumber, with weekday flags, an optional time range, an optional
' flex-time factor and an optional replacing salary type number. Each column has a backing field
' and a setter that raises PropertyChanging before the write and PropertyChanged after it, so the
' data context can track edits. Three associations keep the foreign key fields in step with their
' EntityRef fields. Once a related entity is loaded or assigned, its raw key can no longer be
' changed directly. Text wrappers parse and format the time range, and a shared helper builds a
' query by payroll group.
Imports CommonLib.Conversions
Imports BaseLinqLib
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<TableAttribute(Name:="dbo.PayrollGroupSalaryTypes")>
Public Class PayrollGroupSalaryType
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Part of the composite key, and also the foreign key written by the PayrollGroup association
    ''' setter.
    ''' </summary>
    Private _PayrollGroupID As Integer
    ''' <summary>
    ''' Part of the composite key, and also the foreign key written by the SalaryType1 association,
    ''' not the SalaryType association.
    ''' </summary>
    Private _SalaryTypeNumber As Integer
    ''' <summary>
    ''' Nothing means no start time is set. The mapped Time column holds only a time of day, which
    ''' ConvertToTimespan enforces.
    ''' </summary>
    Private _PayrollGroupSalaryTypeTimerangeStart As Nullable(Of TimeSpan)
    Private _PayrollGroupSalaryTypeTimerangeEnd As Nullable(Of TimeSpan)
    Private _PayrollGroupSalaryTypeUseOnMonday As Boolean
    Private _PayrollGroupSalaryTypeUseOnTuesday As Boolean
    Private _PayrollGroupSalaryTypeUseOnWednesday As Boolean
    Private _PayrollGroupSalaryTypeUseOnThursday As Boolean
    Private _PayrollGroupSalaryTypeUseOnFriday As Boolean
    Private _PayrollGroupSalaryTypeUseOnSaturday As Boolean
    Private _PayrollGroupSalaryTypeUseOnSunday As Boolean
    Private _PayrollGroupSalaryTypeFlexTimeBonusFactor As Nullable(Of Decimal)
    ''' <summary>
    ''' Foreign key for the SalaryType association. Nothing means this row names no replacing salary
    ''' type.
    ''' </summary>
    Private _PayrollGroupSalaryTypeReplacingSalaryTypeNumber As Nullable(Of Integer)
    ''' <summary>
    ''' Holds the entity reached through PayrollGroupSalaryTypeReplacingSalaryTypeNumber.
    ''' _SalaryType1 below is reached through SalaryTypeNumber instead.
    ''' </summary>
    Private _SalaryType As EntityRef(Of SalaryType)
    Private _SalaryType1 As EntityRef(Of SalaryType)
    Private _PayrollGroup As EntityRef(Of PayrollGroup)

    ''' <summary>
    ''' A single shared instance is reused for every change, because SendPropertyChanging never
    ''' names the property that is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        MyBase.New()
        ' The default EntityRef reports HasLoadedOrAssignedValue as False. That lets the key
        ' setters run freely until an association is loaded or assigned, and lets the first
        ' association assignment pass its check.
        Me._SalaryType = CType(Nothing, EntityRef(Of SalaryType))
        Me._SalaryType1 = CType(Nothing, EntityRef(Of SalaryType))
        Me._PayrollGroup = CType(Nothing, EntityRef(Of PayrollGroup))
    End Sub

    ''' <summary>
    ''' UpdateCheck.Never leaves this column out of the optimistic concurrency comparison when
    ''' updates are submitted; every column here is mapped the same way.
    ''' </summary>
    <Column(Storage:="_PayrollGroupID", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupID() As Integer
        Get
            Return Me._PayrollGroupID
        End Get
        Set(value As Integer)
            ' Assigning the current value does nothing, so no change events are raised and the row
            ' is not marked dirty.
            If ((Me._PayrollGroupID = value) = False) Then
                ' Once the PayrollGroup entity is loaded or assigned, the ID can only change
                ' through the PayrollGroup property. Otherwise the key and the entity could
                ' disagree.
                If Me._PayrollGroup.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                ' PropertyChanging must fire before the field is written so the change tracker can
                ' keep the original value.
                Me.SendPropertyChanging()
                Me._PayrollGroupID = value
                Me.SendPropertyChanged("PayrollGroupID")
            End If
        End Set
    End Property

    <Column(Storage:="_SalaryTypeNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property SalaryTypeNumber() As Integer
        Get
            Return Me._SalaryTypeNumber
        End Get
        Set(value As Integer)
            If ((Me._SalaryTypeNumber = value) = False) Then
                ' Guarded by _SalaryType1, whose association uses SalaryTypeNumber as its key.
                If Me._SalaryType1.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._SalaryTypeNumber = value
                Me.SendPropertyChanged("SalaryTypeNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeTimerangeStart", DbType:="Time", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeTimerangeStart() As Nullable(Of TimeSpan)
        Get
            Return Me._PayrollGroupSalaryTypeTimerangeStart
        End Get
        Set(value As Nullable(Of TimeSpan))
            ' Nullable Equals treats two Nothing values as equal, so clearing an already empty
            ' time raises no events.
            If (Me._PayrollGroupSalaryTypeTimerangeStart.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeTimerangeStart = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeTimerangeStart")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeTimerangeEnd", DbType:="Time", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeTimerangeEnd() As Nullable(Of TimeSpan)
        Get
            Return Me._PayrollGroupSalaryTypeTimerangeEnd
        End Get
        Set(value As Nullable(Of TimeSpan))
            If (Me._PayrollGroupSalaryTypeTimerangeEnd.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeTimerangeEnd = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeTimerangeEnd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The seven weekday flags follow the same pattern: a non-null bit column, and events only when
    ''' the value actually changes.
    ''' </summary>
    <Column(Storage:="_PayrollGroupSalaryTypeUseOnMonday", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeUseOnMonday() As Boolean
        Get
            Return Me._PayrollGroupSalaryTypeUseOnMonday
        End Get
        Set(value As Boolean)
            If ((Me._PayrollGroupSalaryTypeUseOnMonday = value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeUseOnMonday = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeUseOnMonday")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeUseOnTuesday", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeUseOnTuesday() As Boolean
        Get
            Return Me._PayrollGroupSalaryTypeUseOnTuesday
        End Get
        Set(value As Boolean)
            If ((Me._PayrollGroupSalaryTypeUseOnTuesday = value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeUseOnTuesday = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeUseOnTuesday")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeUseOnWednesday", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeUseOnWednesday() As Boolean
        Get
            Return Me._PayrollGroupSalaryTypeUseOnWednesday
        End Get
        Set(value As Boolean)
            If ((Me._PayrollGroupSalaryTypeUseOnWednesday = value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeUseOnWednesday = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeUseOnWednesday")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeUseOnThursday", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeUseOnThursday() As Boolean
        Get
            Return Me._PayrollGroupSalaryTypeUseOnThursday
        End Get
        Set(value As Boolean)
            If ((Me._PayrollGroupSalaryTypeUseOnThursday = value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeUseOnThursday = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeUseOnThursday")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeUseOnFriday", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeUseOnFriday() As Boolean
        Get
            Return Me._PayrollGroupSalaryTypeUseOnFriday
        End Get
        Set(value As Boolean)
            If ((Me._PayrollGroupSalaryTypeUseOnFriday = value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeUseOnFriday = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeUseOnFriday")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeUseOnSaturday", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeUseOnSaturday() As Boolean
        Get
            Return Me._PayrollGroupSalaryTypeUseOnSaturday
        End Get
        Set(value As Boolean)
            If ((Me._PayrollGroupSalaryTypeUseOnSaturday = value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeUseOnSaturday = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeUseOnSaturday")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeUseOnSunday", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeUseOnSunday() As Boolean
        Get
            Return Me._PayrollGroupSalaryTypeUseOnSunday
        End Get
        Set(value As Boolean)
            If ((Me._PayrollGroupSalaryTypeUseOnSunday = value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeUseOnSunday = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeUseOnSunday")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in a Money column. Nothing leaves the factor unset.
    ''' </summary>
    <Column(Storage:="_PayrollGroupSalaryTypeFlexTimeBonusFactor", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeFlexTimeBonusFactor() As Nullable(Of Decimal)
        Get
            Return Me._PayrollGroupSalaryTypeFlexTimeBonusFactor
        End Get
        Set(value As Nullable(Of Decimal))
            If (Me._PayrollGroupSalaryTypeFlexTimeBonusFactor.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeFlexTimeBonusFactor = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeFlexTimeBonusFactor")
            End If
        End Set
    End Property

    <Column(Storage:="_PayrollGroupSalaryTypeReplacingSalaryTypeNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property PayrollGroupSalaryTypeReplacingSalaryTypeNumber() As Nullable(Of Integer)
        Get
            Return Me._PayrollGroupSalaryTypeReplacingSalaryTypeNumber
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._PayrollGroupSalaryTypeReplacingSalaryTypeNumber.Equals(value) = False) Then
                ' Guarded by _SalaryType, the replacing-type association. Once that entity is
                ' loaded or assigned, change this number through the SalaryType property instead.
                If Me._SalaryType.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PayrollGroupSalaryTypeReplacingSalaryTypeNumber = value
                Me.SendPropertyChanged("PayrollGroupSalaryTypeReplacingSalaryTypeNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Links the optional replacing number to SalaryType.SalaryTypeNumber. The matching child
    ''' collection on SalaryType is PayrollGroupSalaryTypes.
    ''' </summary>
    <Association(Name:="SalaryType_PayrollGroupSalaryType", Storage:="_SalaryType", ThisKey:="PayrollGroupSalaryTypeReplacingSalaryTypeNumber", OtherKey:="SalaryTypeNumber", IsForeignKey:=True)>
    Public Property SalaryType() As SalaryType
        Get
            Return Me._SalaryType.Entity
        End Get
        Set(value As SalaryType)
            Dim previousValue As SalaryType = Me._SalaryType.Entity
            ' The second condition lets an assignment of an equal value, even Nothing, still go
            ' through while the reference is unloaded, so afterwards it counts as assigned.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._SalaryType.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    ' This reference is cleared before the row leaves the old SalaryType's
                    ' collection, so it no longer points at the old entity while that collection
                    ' is updated.
                    Me._SalaryType.Entity = Nothing
                    previousValue.PayrollGroupSalaryTypes.Remove(Me)
                End If
                Me._SalaryType.Entity = value
                If ((value Is Nothing) = False) Then
                    value.PayrollGroupSalaryTypes.Add(Me)
                    ' The key field is written directly, which skips the key setter's exception
                    ' check and its change events. Only the "SalaryType" change is announced. For
                    ' example, assigning a SalaryType whose number is 12 sets the replacing number
                    ' to 12.
                    Me._PayrollGroupSalaryTypeReplacingSalaryTypeNumber = New Nullable(Of Integer)(value.SalaryTypeNumber)
                Else
                    ' Removing the replacing type clears the nullable key to Nothing rather than
                    ' to zero.
                    Me._PayrollGroupSalaryTypeReplacingSalaryTypeNumber = New Nullable(Of Integer)()
                End If
                Me.SendPropertyChanged("SalaryType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With DeleteOnNull, setting SalaryType1 to Nothing marks this row for deletion when changes
    ''' are submitted, instead of leaving it with no salary type.
    ''' </summary>
    <Association(Name:="SalaryType_PayrollGroupSalaryType1", Storage:="_SalaryType1", ThisKey:="SalaryTypeNumber", OtherKey:="SalaryTypeNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property SalaryType1() As SalaryType
        Get
            Return Me._SalaryType1.Entity
        End Get
        Set(value As SalaryType)
            Dim previousValue As SalaryType = Me._SalaryType1.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._SalaryType1.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._SalaryType1.Entity = Nothing
                    previousValue.PayrollGroupSalaryTypes1.Remove(Me)
                End If
                Me._SalaryType1.Entity = value
                If ((value Is Nothing) = False) Then
                    ' Updates the other side of the link, the SalaryType's
                    ' PayrollGroupSalaryTypes1 collection, so both ends agree before submit.
                    value.PayrollGroupSalaryTypes1.Add(Me)
                    Me._SalaryTypeNumber = value.SalaryTypeNumber
                Else
                    ' CType(Nothing, Integer) is 0, because this key column is non-nullable.
                    Me._SalaryTypeNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("SalaryType1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as SalaryType1. Setting PayrollGroup to Nothing marks the row for deletion, and
    ''' the cascade rule describes how the database deletes child rows along with the group.
    ''' </summary>
    <Association(Name:="PayrollGroup_PayrollGroupSalaryType", Storage:="_PayrollGroup", ThisKey:="PayrollGroupID", OtherKey:="PayrollGroupID", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property PayrollGroup() As PayrollGroup
        Get
            Return Me._PayrollGroup.Entity
        End Get
        Set(value As PayrollGroup)
            Dim previousValue As PayrollGroup = Me._PayrollGroup.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._PayrollGroup.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._PayrollGroup.Entity = Nothing
                    previousValue.PayrollGroupSalaryTypes.Remove(Me)
                End If
                Me._PayrollGroup.Entity = value
                If ((value Is Nothing) = False) Then
                    value.PayrollGroupSalaryTypes.Add(Me)
                    ' Copies the group's ID into the key field, so an entity attached before
                    ' saving already carries the right PayrollGroupID.
                    Me._PayrollGroupID = value.PayrollGroupID
                Else
                    Me._PayrollGroupID = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("PayrollGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overridable, so a subclass can hook into every change notification. All setters route
    ''' through this method and SendPropertyChanged.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    ''' <summary>
    ''' A new args object is built on each call because, unlike PropertyChanging, each notice
    ''' carries the name of the property that changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Turns user text into a time of day. For example, "8:30" splits into "8" and "30" and gives
    ''' 08:30:00, "7:15:20" gives 07:15:20, and "7" with no colon is read as 7 hours, giving
    ''' 07:00:00.
    ''' </summary>
    Public Shared Function ConvertToTimespan(strText As String) As TimeSpan?

        If ConvStr(strText) = "" Then
            ' In a function returning TimeSpan?, Nothing yields a null result, not TimeSpan.Zero,
            ' so blank text clears the stored time.
            Return Nothing
        End If

        Dim iHours As Integer = 0
        Dim iMinutes As Integer = 0
        Dim iSeconds As Integer = 0

        If ConvStr(strText).Contains(":") Then
            Dim oTextParts As String() = ConvStr(strText).Split(":"c)
            ' Parts after the third are ignored, so "1:2:3:4" gives 01:02:03.
            If oTextParts.Count >= 3 Then
                iHours = ConvInt(oTextParts(0))
                iMinutes = ConvInt(oTextParts(1))
                iSeconds = ConvInt(oTextParts(2))
            ElseIf oTextParts.Count >= 2 Then
                iHours = ConvInt(oTextParts(0))
                iMinutes = ConvInt(oTextParts(1))
            ElseIf oTextParts.Count >= 1 Then
                iHours = ConvInt(oTextParts(0))
            End If
        Else
            iHours = ConvInt(strText)
        End If

        ' This constructor accepts hours of 24 or more. For example, "25" gives 1.01:00:00. The
        ' Time column only holds values under 24 hours, so whole days are dropped and "25" is
        ' stored as 01:00:00.
        Dim oTime As New TimeSpan(iHours, iMinutes, iSeconds)
        oTime = New TimeSpan(oTime.Ticks Mod TimeSpan.TicksPerDay)
        Return oTime
    End Function

    ''' <summary>
    ''' Not mapped to a column. It lets editing controls bind the start time as text. The getter
    ''' formats with TimeSpan.ToString, for example 08:30:00, and returns an empty string when no
    ''' time is set.
    ''' </summary>
    Public Property PayrollGroupSalaryTypeTimerangeStart_text As String
        Get
            If PayrollGroupSalaryTypeTimerangeStart IsNot Nothing Then
                Return PayrollGroupSalaryTypeTimerangeStart.ToString
            End If
            Return String.Empty
        End Get
        Set(value As String)
            ' Goes through the typed property, so the equality check and the change events still
            ' apply to text edits.
            PayrollGroupSalaryTypeTimerangeStart = ConvertToTimespan(value)
        End Set
    End Property

    Public Property PayrollGroupSalaryTypeTimerangeEnd_text As String
        Get
            If PayrollGroupSalaryTypeTimerangeEnd IsNot Nothing Then
                Return PayrollGroupSalaryTypeTimerangeEnd.ToString
            End If
            Return String.Empty
        End Get
        Set(value As String)
            ' Parsed the same way as the start time, so values of a day or more also wrap into the
            ' 0 to 24 hour range.
            PayrollGroupSalaryTypeTimerangeEnd = ConvertToTimespan(value)
        End Set
    End Property

    ''' <summary>
    ''' Uses SalaryType1, the salary type named by this row's key, not the replacing type. It
    ''' returns an empty string when no SalaryType1 entity is available.
    ''' </summary>
    Public ReadOnly Property GetSalaryTypeDescriptionAndNumber As String
        Get
            If SalaryType1 Is Nothing Then
                Return ""
            End If

            Return SalaryType1.SalaryTypeDescriptionAndNumber
        End Get
    End Property

    ''' <summary>
    ''' Returns a deferred query that runs only when enumerated, so callers can add filters or
    ''' ordering that are sent to the database together with the PayrollGroupID filter.
    ''' </summary>
    Public Shared Function GetRecordsByPayrollGroupID(ByRef oDataContext As DatabaseDataContext, iPayrollGroupID As Integer) As IQueryable(Of PayrollGroupSalaryType)
        Dim oPayrollGroupSalaryTypes As IQueryable(Of PayrollGroupSalaryType) = From c As PayrollGroupSalaryType In oDataContext.PayrollGroupSalaryTypes
                                                                                Where c.PayrollGroupID = iPayrollGroupID
        Return oPayrollGroupSalaryTypes
    End Function


End Class
