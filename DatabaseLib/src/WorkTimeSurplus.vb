Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports CommonLib

''' <summary>
''' Each row is one person's entry for one date. The date and PersonNumber together form the key, so
''' a person has at most one row per date.
''' </summary>
<TableAttribute(Name:="dbo.WorkTimeSurpluses")>
Public Class WorkTimeSurplus

    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _WorkTimeSurplusDate As Date

    Private _PersonNumber As Integer

    ''' <summary>
    ''' The per-date change and the cumulative total are independent nullable columns. Nothing in
    ''' this class derives the total from the changes.
    ''' </summary>
    Private _WorkTimeSurplusAmountChange As Nullable(Of Integer)

    Private _WorkTimeSurplusAmountCumulativeTotal As Nullable(Of Integer)

    ''' <summary>
    ''' Holds the link to the owning Person. It starts as the default EntityRef, which reports no
    ''' loaded or assigned value until a load or the Person setter fills it.
    ''' </summary>
    Private _Person As EntityRef(Of Person)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        _Person = CType(Nothing, EntityRef(Of Person))
    End Sub

    <ColumnAttribute(Storage:="_WorkTimeSurplusDate", DbType:="Date NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property WorkTimeSurplusDate() As Date
        Get
            Return _WorkTimeSurplusDate
        End Get
        Set(ByVal value As Date)
            ' A plain equality check; assigning the same date raises no events.
            If ((_WorkTimeSurplusDate = value) = False) Then
                SendPropertyChanging()
                _WorkTimeSurplusDate = value
                SendPropertyChanged("WorkTimeSurplusDate")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_PersonNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property PersonNumber() As Integer
        Get
            Return _PersonNumber
        End Get
        Set(ByVal value As Integer)
            If ((_PersonNumber = value) = False) Then
                ' Once the Person link is loaded or assigned, the key must follow that Person, so
                ' a direct change throws ForeignKeyReferenceAlreadyHasValueException. To move the
                ' row to another person, assign Person instead.
                If _Person.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                SendPropertyChanging()
                _PersonNumber = value
                SendPropertyChanged("PersonNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_WorkTimeSurplusAmountChange", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property WorkTimeSurplusAmountChange() As Nullable(Of Integer)
        Get
            Return _WorkTimeSurplusAmountChange
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (_WorkTimeSurplusAmountChange.Equals(value) = False) Then
                SendPropertyChanging()
                _WorkTimeSurplusAmountChange = value
                SendPropertyChanged("WorkTimeSurplusAmountChange")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_WorkTimeSurplusAmountCumulativeTotal", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property WorkTimeSurplusAmountCumulativeTotal() As Nullable(Of Integer)
        Get
            Return _WorkTimeSurplusAmountCumulativeTotal
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (_WorkTimeSurplusAmountCumulativeTotal.Equals(value) = False) Then
                SendPropertyChanging()
                _WorkTimeSurplusAmountCumulativeTotal = value
                SendPropertyChanged("WorkTimeSurplusAmountCumulativeTotal")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With DeleteOnNull, setting Person to Nothing makes LINQ to SQL delete this row on submit, in
    ''' line with the cascade rule on the foreign key.
    ''' </summary>
    <AssociationAttribute(Name:="Person_WorkTimeSurplus", Storage:="_Person", ThisKey:="PersonNumber", OtherKey:="PersonNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property Person() As Person
        Get
            Return _Person.Entity
        End Get
        Set(ByVal value As Person)
            Dim previousValue As Person = _Person.Entity
            ' The body also runs when the value is unchanged if the link was never loaded or
            ' assigned. This way a first assignment, even of Nothing, marks the link as assigned.
            If ((Object.Equals(previousValue, value) = False) OrElse (_Person.HasLoadedOrAssignedValue = False)) Then
                SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    ' The old link is cleared before the entry is removed from the old Person's
                    ' collection. If that removal calls back into this setter, it finds the link
                    ' already empty and the values equal, and does nothing.
                    _Person.Entity = Nothing
                    previousValue.WorkTimeSurplus.Remove(Me)
                End If
                _Person.Entity = value
                If ((value Is Nothing) = False) Then
                    value.WorkTimeSurplus.Add(Me)
                    ' The key is copied straight into the field, bypassing the PersonNumber setter
                    ' and its exception. For example, assigning a Person numbered 42 sets
                    ' PersonNumber to 42 with only a Person change event.
                    _PersonNumber = value.PersonNumber
                Else
                    ' Without a Person, the key falls back to 0, the Integer default.
                    _PersonNumber = CType(Nothing, Integer)
                End If
                SendPropertyChanged("Person")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ReadOnly Property DateName As String
        Get
            ' Formatted by Common.GetDateNameShort from this row's date.
            Return Common.GetDateNameShort(WorkTimeSurplusDate)
        End Get
    End Property

    ReadOnly Property WorkTimeSurplusAmountChangeHHMM As String
        Get
            ' A missing change amount returns Nothing, keeping it distinct from a zero amount,
            ' which is still formatted. The amount goes to Common.ConvertSecondsToHHMM with True
            ' as its second argument.
            If WorkTimeSurplusAmountChange IsNot Nothing Then
                Return Common.ConvertSecondsToHHMM(WorkTimeSurplusAmountChange, True)
            End If
            Return Nothing
        End Get
    End Property

    Shared Function GetWorkTimeSurplusesByTimeRange(ByRef oDataContext As DatabaseDataContext, ByVal iPersonNumber As Integer,
                                       ByVal dtTimeRangeStart As Date, ByVal dtTimeRangeEnd As Date) As IQueryable(Of WorkTimeSurplus)

        ' Both ends of the range are inclusive: a range from day 1 to day 31 returns the rows for
        ' day 1 and day 31. A start later than the end yields no rows. VB And is translated into
        ' SQL AND, rows come newest first, and the query runs only when enumerated.
        Dim oWorkTimeSurpluses = From w In oDataContext.WorkTimeSurplus
                                 Where w.PersonNumber = iPersonNumber And
                                       w.WorkTimeSurplusDate >= dtTimeRangeStart And
                                       w.WorkTimeSurplusDate <= dtTimeRangeEnd
                                 Order By w.WorkTimeSurplusDate Descending


        Return oWorkTimeSurpluses

    End Function

End Class
