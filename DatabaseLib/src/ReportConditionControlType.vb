Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' Maps each row of dbo.ReportConditionControlTypes to one instance. LINQ to SQL reads and writes
''' the two columns through the private fields named in Storage, so loading a row does not pass
''' through the property setters.
''' </summary>
<TableAttribute(Name:="dbo.ReportConditionControlTypes")>
Public Class ReportConditionControlType

    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _ReportConditionControlType As String

    Private _ReportConditionControlTypeDescription As String

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This one shared args object, with an empty property name, serves every PropertyChanging
    ''' call. Listeners learn only that something on the entity is about to change, not which
    ''' property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        OnCreated()
    End Sub

    ''' <summary>
    ''' The primary key column holds at most 20 characters and may not be null. UpdateCheck.Never
    ''' keeps it out of the concurrency check that LINQ to SQL adds to update statements.
    ''' </summary>
    <ColumnAttribute(Storage:="_ReportConditionControlType", DbType:="VarChar(20) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property ReportConditionControlType() As String
        Get
            Return _ReportConditionControlType
        End Get
        Set(ByVal value As String)
            ' String.Equals compares Nothing without throwing, and it treats Nothing and "" as
            ' different, so switching between them still raises both events. Changing is sent
            ' before the write so change tracking can record the old value first.
            If (String.Equals(_ReportConditionControlType, value) = False) Then
                SendPropertyChanging()
                _ReportConditionControlType = value
                SendPropertyChanged("ReportConditionControlType")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_ReportConditionControlTypeDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ReportConditionControlTypeDescription() As String
        Get
            Return _ReportConditionControlTypeDescription
        End Get
        Set(ByVal value As String)
            If (String.Equals(_ReportConditionControlTypeDescription, value) = False) Then
                SendPropertyChanging()
                _ReportConditionControlTypeDescription = value
                SendPropertyChanged("ReportConditionControlTypeDescription")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of ReportConditionControlType)

        ' Returns a deferred query over the whole table. Nothing is read until the caller
        ' enumerates it, and the context must still be usable at that point.
        Return From m In oDataContext.ReportConditionControlTypes

    End Function

    ''' <summary>
    ''' Runs from the constructor, so every instance built in code starts in the New entity state.
    ''' </summary>
    Private Sub OnCreated()
        Entitystate = eEntityState.New
    End Sub

    ''' <summary>
    ''' Sets the Old state, the counterpart of the New state given at construction.
    ''' </summary>
    Private Sub OnLoaded()
        Entitystate = eEntityState.Old
    End Sub

    ''' <summary>
    ''' Builds an unsaved instance, not attached to any data context. Its key is the empty string
    ''' rather than Nothing, so it satisfies the NOT NULL key column, and it carries a fixed
    ''' description text.
    ''' </summary>
    Shared Function GetNoSelectionRecord() As ReportConditionControlType

        Dim oReportConditionControlType As New ReportConditionControlType
        oReportConditionControlType.ReportConditionControlType = ""
        oReportConditionControlType.ReportConditionControlTypeDescription = "Ei suodatusta"

        Return oReportConditionControlType

    End Function


End Class
