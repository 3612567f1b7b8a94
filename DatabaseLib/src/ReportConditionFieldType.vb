Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' Maps each row of dbo.ReportConditionFieldTypes to one instance. Column values go straight into
''' the private fields named in Storage when rows are loaded, so the setters and their events run
''' only for assignments made in code.
''' </summary>
<TableAttribute(Name:="dbo.ReportConditionFieldTypes")>
Public Class ReportConditionFieldType

    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _ReportConditionFieldType As String

    Private _ReportConditionFieldTypeDescription As String

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' A single shared args instance with an empty name avoids allocating on every change. The
    ''' trade-off is that PropertyChanging never identifies the property involved.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        OnCreated()
    End Sub

    ''' <summary>
    ''' The key is a non-null VarChar of up to 20 characters. It is excluded from update concurrency
    ''' checks by UpdateCheck.Never, as is the description column.
    ''' </summary>
    <ColumnAttribute(Storage:="_ReportConditionFieldType", DbType:="VarChar(20) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property ReportConditionFieldType() As String
        Get
            Return _ReportConditionFieldType
        End Get
        Set(ByVal value As String)
            ' The value is written only when it actually differs; Nothing and "" count as
            ' different. PropertyChanging fires before the assignment and PropertyChanged after
            ' it, an order that change tracking depends on.
            If (String.Equals(_ReportConditionFieldType, value) = False) Then
                SendPropertyChanging()
                _ReportConditionFieldType = value
                SendPropertyChanged("ReportConditionFieldType")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_ReportConditionFieldTypeDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ReportConditionFieldTypeDescription() As String
        Get
            Return _ReportConditionFieldTypeDescription
        End Get
        Set(ByVal value As String)
            If (String.Equals(_ReportConditionFieldTypeDescription, value) = False) Then
                SendPropertyChanging()
                _ReportConditionFieldTypeDescription = value
                SendPropertyChanged("ReportConditionFieldTypeDescription")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of ReportConditionFieldType)

        ' The query is not executed here. It runs against the caller's context each time the
        ' result is enumerated.
        Return From m In oDataContext.ReportConditionFieldTypes

    End Function

    ''' <summary>
    ''' Called by the constructor, so objects created in code carry the New entity state.
    ''' </summary>
    Private Sub OnCreated()
        Entitystate = eEntityState.New
    End Sub

    ''' <summary>
    ''' Assigns the Old entity state.
    ''' </summary>
    Private Sub OnLoaded()
        Entitystate = eEntityState.Old
    End Sub

    ''' <summary>
    ''' Returns a detached, unsaved instance with an empty-string key and a fixed description text.
    ''' Because it goes through the constructor, it is in the New state.
    ''' </summary>
    Shared Function GetNoSelectionRecord() As ReportConditionFieldType

        Dim oReportConditionFieldType As New ReportConditionFieldType
        oReportConditionFieldType.ReportConditionFieldType = ""
        oReportConditionFieldType.ReportConditionFieldTypeDescription = "Ei suodatusta"

        Return oReportConditionFieldType

    End Function


End Class
