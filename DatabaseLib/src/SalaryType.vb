' Maps dbo.SalaryTypes to a LINQ to SQL entity keyed by an integer salary type number, with a
' description and three child collections. Two collections hold PayrollGroupSalaryType rows
' matched on different foreign keys, and one holds WorkTimeSurplusEvent rows. Each collection is
' created in the constructor with an attach and a detach callback, so adding or removing a child
' sets or clears that child's reference back to this salary type. Setters raise PropertyChanging
' before and PropertyChanged after the write, and only when the value differs.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports CommonLib

<Table(Name:="dbo.SalaryTypes")>
Public Class SalaryType
    Inherits BaseLinqLib.cBaseLinq
    Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged

    Private _SalaryTypeNumber As Integer

    Private _SalaryTypeDescription As String

    Private _PayrollGroupSalaryTypes As EntitySet(Of PayrollGroupSalaryType)

    Private _PayrollGroupSalaryTypes1 As EntitySet(Of PayrollGroupSalaryType)

    Private _WorkTimeSurplusEvents As EntitySet(Of WorkTimeSurplusEvent)

    Public Sub New()
        MyBase.New
        ' The callbacks are bound here, before any child can be added; a child added to a set
        ' without them would keep its old or empty back-reference.
        Me._PayrollGroupSalaryTypes = New EntitySet(Of PayrollGroupSalaryType)(AddressOf Me.attach_PayrollGroupSalaryTypes, AddressOf Me.detach_PayrollGroupSalaryTypes)
        Me._PayrollGroupSalaryTypes1 = New EntitySet(Of PayrollGroupSalaryType)(AddressOf Me.attach_PayrollGroupSalaryTypes1, AddressOf Me.detach_PayrollGroupSalaryTypes1)
        Me._WorkTimeSurplusEvents = New EntitySet(Of WorkTimeSurplusEvent)(AddressOf Me.attach_WorkTimeSurplusEvents, AddressOf Me.detach_WorkTimeSurplusEvents)
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SalaryTypeNumber", DbType:="Int NOT NULL", IsPrimaryKey:=true, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SalaryTypeNumber() As Integer
        Get
            Return Me._SalaryTypeNumber
        End Get
        Set
            If ((Me._SalaryTypeNumber = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SalaryTypeNumber = value
                Me.SendPropertyChanged("SalaryTypeNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never keeps the description out of the WHERE clause of an UPDATE, so a
    ''' concurrent change to it by someone else is overwritten rather than reported as a conflict.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SalaryTypeDescription", DbType:="NVarChar(100)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SalaryTypeDescription() As String
        Get
            Return Me._SalaryTypeDescription
        End Get
        Set
            If (String.Equals(Me._SalaryTypeDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._SalaryTypeDescription = value
                Me.SendPropertyChanged("SalaryTypeDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Children here are the PayrollGroupSalaryType rows whose
    ''' PayrollGroupSalaryTypeReplacingSalaryTypeNumber equals this number; their back-reference is
    ''' the SalaryType property, set in attach_PayrollGroupSalaryTypes.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="SalaryType_PayrollGroupSalaryType", Storage:="_PayrollGroupSalaryTypes", ThisKey:="SalaryTypeNumber", OtherKey:="PayrollGroupSalaryTypeReplacingSalaryTypeNumber")>
    Public Property PayrollGroupSalaryTypes() As EntitySet(Of PayrollGroupSalaryType)
        Get
            Return Me._PayrollGroupSalaryTypes
        End Get
        Set
            ' Assign replaces the contents of the existing set rather than the set itself, so the
            ' attach and detach callbacks still run for each entity added or removed.
            Me._PayrollGroupSalaryTypes.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Same child type matched on its own SalaryTypeNumber column; the back-reference for this
    ''' association is SalaryType1, not SalaryType.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="SalaryType_PayrollGroupSalaryType1", Storage:="_PayrollGroupSalaryTypes1", ThisKey:="SalaryTypeNumber", OtherKey:="SalaryTypeNumber")>
    Public Property PayrollGroupSalaryTypes1() As EntitySet(Of PayrollGroupSalaryType)
        Get
            Return Me._PayrollGroupSalaryTypes1
        End Get
        Set
            Me._PayrollGroupSalaryTypes1.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="SalaryType_WorkTimeSurplusEvent", Storage:="_WorkTimeSurplusEvents", ThisKey:="SalaryTypeNumber", OtherKey:="SalaryTypeNumber")>
    Public Property WorkTimeSurplusEvents() As EntitySet(Of WorkTimeSurplusEvent)
        Get
            Return Me._WorkTimeSurplusEvents
        End Get
        Set
            Me._WorkTimeSurplusEvents.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Me.PropertyChangedEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' PropertyChanging on this parent is raised before the child's back-reference is set, letting
    ''' the change tracker snapshot this entity first.
    ''' </summary>
    Private Sub attach_PayrollGroupSalaryTypes(ByVal entity As PayrollGroupSalaryType)
        Me.SendPropertyChanging
        entity.SalaryType = Me
    End Sub

    ''' <summary>
    ''' Called when a child leaves the set; clearing its SalaryType reference undoes what
    ''' attach_PayrollGroupSalaryTypes did.
    ''' </summary>
    Private Sub detach_PayrollGroupSalaryTypes(ByVal entity As PayrollGroupSalaryType)
        Me.SendPropertyChanging
        entity.SalaryType = Nothing
    End Sub

    Private Sub attach_PayrollGroupSalaryTypes1(ByVal entity As PayrollGroupSalaryType)
        Me.SendPropertyChanging
        entity.SalaryType1 = Me
    End Sub

    Private Sub detach_PayrollGroupSalaryTypes1(ByVal entity As PayrollGroupSalaryType)
        Me.SendPropertyChanging
        entity.SalaryType1 = Nothing
    End Sub

    Private Sub attach_WorkTimeSurplusEvents(ByVal entity As WorkTimeSurplusEvent)
        Me.SendPropertyChanging
        entity.SalaryType = Me
    End Sub

    Private Sub detach_WorkTimeSurplusEvents(ByVal entity As WorkTimeSurplusEvent)
        Me.SendPropertyChanging
        entity.SalaryType = Nothing
    End Sub

    ''' <summary>
    ''' Builds a display label from description and number, e.g. description Overtime with number
    ''' 120 gives "Overtime (120)". A number of 0 yields an empty string whatever the description; a
    ''' Nothing description with number 120 gives " (120)", since VB string concatenation treats
    ''' Nothing as empty.
    ''' </summary>
    Public ReadOnly Property SalaryTypeDescriptionAndNumber As String
        Get
            If Me.SalaryTypeNumber <> 0 Then

                Return Me.SalaryTypeDescription & " (" & Me.SalaryTypeNumber & ")"
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns this same instance, not a copy.
    ''' </summary>
    Public ReadOnly Property GetSalaryType As SalaryType
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The query is deferred and runs against the data context only when enumerated; rows come back
    ''' in ascending SalaryTypeNumber order.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of SalaryType)
        Return From s In oDataContext.SalaryTypes Order By s.SalaryTypeNumber
    End Function

End Class
