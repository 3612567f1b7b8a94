' Maps rows of dbo.PersonWorkPeriods to a LINQ to SQL entity: a dated period that belongs to a
' Person, plus stored year, month and day totals worked out from its two dates. Each setter raises
' PropertyChanging before a real change and PropertyChanged after it, so a tracking DataContext
' sees every edit. Setting either date reruns RecalculateTotals, which writes the three sum
' properties through their own setters. The Person property keeps the parent's PersonWorkPeriods
' collection and the PersonNumber key in step. The shared helpers build deferred queries against a
' DatabaseDataContext, and CreateNew builds an instance that is not attached to any context.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports CommonLib.Conversions

<Table(Name:="dbo.PersonWorkPeriods")>
Public Class PersonWorkPeriod
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared argument object with an empty property name is reused for every PropertyChanging
    ''' raise, so listeners learn that a change is coming but not which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _PersonWorkPeriodID As Integer

    Private _PersonNumber As Integer

    Private _PersonWorkPeriodDateStart As Nullable(Of Date)

    Private _PersonWorkPeriodDateEnd As Nullable(Of Date)

    Private _PersonWorkPeriodSumYears As Nullable(Of Integer)

    Private _PersonWorkPeriodSumMonths As Nullable(Of Integer)

    Private _PersonWorkPeriodSumDays As Nullable(Of Integer)

    Private _Person As EntityRef(Of Person)

    Public Sub New()
        MyBase.New()
        ' A default EntityRef reports HasLoadedOrAssignedValue as False until a Person is loaded
        ' or assigned, and the PersonNumber setter depends on that.
        Me._Person = CType(Nothing, EntityRef(Of Person))
    End Sub

    ''' <summary>
    ''' The database generates this identity key, and AutoSync OnInsert copies it back into the
    ''' field after the row is inserted.
    ''' </summary>
    <Column(Storage:="_PersonWorkPeriodID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWorkPeriodID() As Integer
        Get
            Return Me._PersonWorkPeriodID
        End Get
        Set(value As Integer)
            If ((Me._PersonWorkPeriodID = value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWorkPeriodID = value
                Me.SendPropertyChanged("PersonWorkPeriodID")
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
                ' Once the parent reference is loaded or assigned, the key can only change through
                ' the Person property; a direct change to a different number throws.
                If Me._Person.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PersonNumber = value
                Me.SendPropertyChanged("PersonNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonWorkPeriodDateStart", DbType:="Date", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWorkPeriodDateStart() As Nullable(Of Date)
        Get
            Return Me._PersonWorkPeriodDateStart
        End Get
        Set(value As Nullable(Of Date))
            ' Nullable Equals compares both HasValue and the value, so assigning the same date, or
            ' Nothing twice, raises no events and skips the recalculation.
            If (Me._PersonWorkPeriodDateStart.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWorkPeriodDateStart = value
                Me.SendPropertyChanged("PersonWorkPeriodDateStart")
                ' The recalculation runs after PropertyChanged for the date, and its writes to the
                ' sum properties raise their own events.
                Me.OnPersonWorkPeriodDateStartChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_PersonWorkPeriodDateEnd", DbType:="Date", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWorkPeriodDateEnd() As Nullable(Of Date)
        Get
            Return Me._PersonWorkPeriodDateEnd
        End Get
        Set(value As Nullable(Of Date))
            If (Me._PersonWorkPeriodDateEnd.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWorkPeriodDateEnd = value
                Me.SendPropertyChanged("PersonWorkPeriodDateEnd")
                Me.OnPersonWorkPeriodDateEndChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_PersonWorkPeriodSumYears", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWorkPeriodSumYears() As Nullable(Of Integer)
        Get
            Return Me._PersonWorkPeriodSumYears
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._PersonWorkPeriodSumYears.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWorkPeriodSumYears = value
                Me.SendPropertyChanged("PersonWorkPeriodSumYears")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonWorkPeriodSumMonths", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWorkPeriodSumMonths() As Nullable(Of Integer)
        Get
            Return Me._PersonWorkPeriodSumMonths
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._PersonWorkPeriodSumMonths.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWorkPeriodSumMonths = value
                Me.SendPropertyChanged("PersonWorkPeriodSumMonths")
            End If
        End Set
    End Property

    <Column(Storage:="_PersonWorkPeriodSumDays", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonWorkPeriodSumDays() As Nullable(Of Integer)
        Get
            Return Me._PersonWorkPeriodSumDays
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._PersonWorkPeriodSumDays.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._PersonWorkPeriodSumDays = value
                Me.SendPropertyChanged("PersonWorkPeriodSumDays")
            End If
        End Set
    End Property

    <Association(Name:="Person_PersonWorkPeriod", Storage:="_Person", ThisKey:="PersonNumber", OtherKey:="PersonNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property Person() As Person
        Get
            Return Me._Person.Entity
        End Get
        Set(value As Person)
            Dim previousValue As Person = Me._Person.Entity
            ' The block also runs when the reference was never loaded or assigned, so a first
            ' assignment registers even if both sides are Nothing.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Person.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Person.Entity = Nothing
                    ' The period is detached from the old parent's collection before it joins the
                    ' new one.
                    previousValue.PersonWorkPeriods.Remove(Me)
                End If
                Me._Person.Entity = value
                If ((value Is Nothing) = False) Then
                    value.PersonWorkPeriods.Add(Me)
                    ' The key is written to the field directly because the PersonNumber setter
                    ' would throw now that the reference holds a value.
                    Me._PersonNumber = value.PersonNumber
                Else
                    ' Clearing the parent sets the key to 0, and with DeleteOnNull in the mapping
                    ' LINQ to SQL deletes the orphaned row on submit.
                    Me._PersonNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("Person")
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
    ''' Only a query is built here, ordered by ID, and nothing runs until it is enumerated.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of PersonWorkPeriod)
        Dim retVal As IQueryable(Of PersonWorkPeriod)
        retVal = (From p In oDataContext.PersonWorkPeriods Select p Order By p.PersonWorkPeriodID)
        Return retVal
    End Function

    Public Shared Function GetPersonWorkPeriods(ByRef oDataContext As DatabaseDataContext, iPersonNumber As Integer) As IQueryable(Of PersonWorkPeriod)
        Dim retVal As IQueryable(Of PersonWorkPeriod)

        ' The query composes on GetAllRecords, and the Order By on start date is applied last, so
        ' it sets the final ordering.
        Dim qList = (From c In PersonWorkPeriod.GetAllRecords(oDataContext) Select c Where c.PersonNumber = iPersonNumber Order By c.PersonWorkPeriodDateStart)
        retVal = qList
        Return retVal
    End Function

    ''' <summary>
    ''' The first date assignment triggers a recalculation that does nothing because the end date is
    ''' still Nothing; the second one fills in the totals.
    ''' </summary>
    Public Shared Function CreateNew(dtStartDate As Date, dtEndDate As Date) As PersonWorkPeriod
        Dim retVal As PersonWorkPeriod

        retVal = New PersonWorkPeriod
        retVal.PersonWorkPeriodDateStart = dtStartDate
        retVal.PersonWorkPeriodDateEnd = dtEndDate

        Return retVal
    End Function


    Public Sub RecalculateTotals()
        ' If either date is missing, the sum properties keep whatever values they already had.
        If Me.PersonWorkPeriodDateStart IsNot Nothing Then
            If Me.PersonWorkPeriodDateEnd IsNot Nothing Then
                Dim iDays, iMonths, iYears As Integer
                Dim iTemp As Integer
                ' Adding 1 makes the count inclusive: from 1 Jan to 31 Jan DateDiff gives 30, so
                ' iDays is 31.
                iDays = ConvInt(DateDiff(DateInterval.Day, CDate(Me.PersonWorkPeriodDateStart), CDate(Me.PersonWorkPeriodDateEnd)), 0) + 1

                ' Whole months and years are carried; the remainder stays as days and months.
                iTemp = iDays \ 30
                ' Months are taken as a fixed 30 days and years as 12 of those months; for
                ' example, 400 days gives 13 months with 10 days left, then 1 year and 1 month, so
                ' the result is 1 year, 1 month and 10 days.
                iDays = iDays - (iTemp * 30)
                iMonths = iTemp
                iTemp = iMonths \ 12
                iMonths = iMonths - (iTemp * 12)
                iYears = iTemp

                ' Each value goes through its setter, so events fire only for the parts that
                ' actually changed.
                Me.PersonWorkPeriodSumYears = iYears
                Me.PersonWorkPeriodSumMonths = iMonths
                Me.PersonWorkPeriodSumDays = iDays

            End If
        End If
    End Sub


    ''' <summary>
    ''' Called only from the start-date setter after a real change.
    ''' </summary>
    Private Sub OnPersonWorkPeriodDateStartChanged()
        RecalculateTotals()

    End Sub
    ''' <summary>
    ''' Called only from the end-date setter after a real change.
    ''' </summary>
    Private Sub OnPersonWorkPeriodDateEndChanged()
        RecalculateTotals()
    End Sub
End Class
