' Maps two lookup tables, member age groups and member types, as LINQ to SQL entities that each
' own a set of customers. Both classes share one shape. Column setters raise a changing
' notification before a real change and a changed notification after it. The customer set's attach
' and detach callbacks keep each customer's back-reference in step with set membership. Shared
' helpers build queries over the supplied data context, and a placeholder instance numbered -1 can
' be built without touching the database.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports BaseLinqLib
Imports System.Linq.Expressions
Imports ConversionLib.ConversionFunctions
Imports BaseLinqLib.cBaseLinq.eEntityState

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.MemberAgeGroups")> _
Public Class MemberAgeGroup
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _MemberAgeGroupNumber As Integer
    Private _MemberAgeGroupDescription As String

    ''' <summary>
    ''' Holds the one-to-many side of the association; it is created once in the constructor and
    ''' never replaced, so its callbacks stay wired.
    ''' </summary>
    Private _Customers As EntitySet(Of Customer)

    ''' <summary>
    ''' A single shared instance with an empty property name serves every changing notification, so
    ''' listeners learn only that something on the entity is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        ' The set is built before OnCreated runs, so Customers is never Nothing on a new instance;
        ' adding a customer calls attach_Customers and removing one calls detach_Customers.
        Me._Customers = New EntitySet(Of Customer)(New Action(Of Customer)(AddressOf Me.attach_Customers), New Action(Of Customer)(AddressOf Me.detach_Customers))
        OnCreated()
    End Sub

    ''' <summary>
    ''' The key is an identity column generated by the database; AutoSync OnInsert copies the
    ''' generated value back into the field after an insert, and UpdateCheck Never keeps it out of
    ''' concurrency checks.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MemberAgeGroupNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property MemberAgeGroupNumber() As Integer
        Get
            Return _MemberAgeGroupNumber
        End Get
        Set(value As Integer)
            ' Assigning the current value raises no events, so a redundant set does not mark the
            ' entity as changed.
            If (_MemberAgeGroupNumber <> value) Then
                Me.SendPropertyChanging()
                _MemberAgeGroupNumber = value
                Me.SendPropertyChanged("MemberAgeGroupNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MemberAgeGroupDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property MemberAgeGroupDescription As String
        Get
            Return Me._MemberAgeGroupDescription
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals handles Nothing on either side: Nothing over Nothing is
            ' unchanged, but "" over Nothing counts as a change and raises both events.
            If (String.Equals(Me._MemberAgeGroupDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._MemberAgeGroupDescription = value
                Me.SendPropertyChanged("MemberAgeGroupDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="MemberAgeGroup_Customer", Storage:="_Customers", ThisKey:="MemberAgeGroupNumber", OtherKey:="MemberAgeGroupNumber")>
    Public Property Customers As EntitySet(Of Customer)
        Get
            Return Me._Customers
        End Get
        Set(ByVal value As EntitySet(Of Customer))
            ' Assign refills the existing set instead of swapping the object, keeping the attach
            ' and detach callbacks in place.
            Me._Customers.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        ' Checking the backing delegate first skips the raise, and with it any allocation, when
        ' nobody is listening.
        If (PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, MemberAgeGroup.emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private Sub attach_Customers(ByVal entity As Customer)
        Me.SendPropertyChanging()
        ' Keeps the two sides consistent: a customer added to this set points back to this group.
        entity.MemberAgeGroup = Me
    End Sub

    Private Sub detach_Customers(ByVal entity As Customer)
        Me.SendPropertyChanging()
        ' A removed customer loses its reference to this group rather than keeping a stale one.
        entity.MemberAgeGroup = Nothing
    End Sub

    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of MemberAgeGroup)
        ' Returns a deferred query; nothing runs against the database until the result is
        ' enumerated.
        Return From m In oDataContext.MemberAgeGroups
    End Function
    Public Shared Function GetAllEditableRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of MemberAgeGroup)
        ' Rows numbered 0 or below are left out, so with numbers 0, 1 and 2 this yields only 1 and
        ' 2.
        Return From m In oDataContext.MemberAgeGroups Where m.MemberAgeGroupNumber > 0
    End Function
    Public Shared Function GetRecordByMemberAgeGroupNumber(ByRef oDataContext As DatabaseDataContext, ByVal iMemberAgeGroupNumber As Integer) As MemberAgeGroup
        ' FirstOrDefault runs the query at once and returns Nothing when no row has the number.
        Return (From m In GetAllRecords(oDataContext) Where m.MemberAgeGroupNumber = iMemberAgeGroupNumber).FirstOrDefault
    End Function

    Public Shared Function GetDefaultMemberAgeGroup(ByRef oDataContext As DatabaseDataContext) As MemberAgeGroup
        ' Picks the lowest-numbered row, which may be one that GetAllEditableRecords excludes;
        ' with rows 0, 1 and 2 it returns row 0, and Nothing on an empty table.
        Return (From m In GetAllRecords(oDataContext) Order By m.MemberAgeGroupNumber Select m).FirstOrDefault
    End Function

    Private Sub OnCreated()
        Entitystate = eEntityState.Created
    End Sub

    Private Sub OnLoaded()
        ' Counterpart of OnCreated: marks the instance as Loaded, unlike one built with New.
        Entitystate = eEntityState.Loaded

    End Sub

    Public Shared Function GetNoSelectionRecord() As MemberAgeGroup
        Dim m As New MemberAgeGroup
        ' The number -1 lies outside the range GetAllEditableRecords returns, and the instance is
        ' never attached to a data context.
        m.MemberAgeGroupNumber = -1
        m.MemberAgeGroupDescription = "Ei suodatusta"
        Return m
    End Function
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.MemberTypes")> _
Public Class MemberType
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _MemberTypeNumber As Integer
    Private _MemberTypeDescription As String

    Private _Customers As EntitySet(Of Customer)

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    Public Sub New()
        ' Same wiring as MemberAgeGroup: the set exists before OnCreated marks the instance as
        ' Created.
        Me._Customers = New EntitySet(Of Customer)(New Action(Of Customer)(AddressOf Me.attach_Customers), New Action(Of Customer)(AddressOf Me.detach_Customers))
        OnCreated()
    End Sub

    ''' <summary>
    ''' Identity key filled in by the database on insert and synced back into the field.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MemberTypeNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property MemberTypeNumber() As Integer
        Get
            Return Me._MemberTypeNumber
        End Get
        Set(value As Integer)
            If (_MemberTypeNumber <> value) Then
                Me.SendPropertyChanging()
                _MemberTypeNumber = value
                Me.SendPropertyChanged("MemberTypeNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MemberTypeDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property MemberTypeDescription As String
        Get
            Return Me._MemberTypeDescription
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._MemberTypeDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._MemberTypeDescription = value
                Me.SendPropertyChanged("MemberTypeDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="MemberType_Customer", Storage:="_Customers", ThisKey:="MemberTypeNumber", OtherKey:="MemberTypeNumber")>
    Public Property Customers As EntitySet(Of Customer)
        Get
            Return Me._Customers
        End Get
        Set(ByVal value As EntitySet(Of Customer))
            Me._Customers.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If (PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, MemberType.emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private Sub attach_Customers(ByVal entity As Customer)
        Me.SendPropertyChanging()
        ' Points an added customer back to this member type.
        entity.MemberType = Me
    End Sub

    Private Sub detach_Customers(ByVal entity As Customer)
        Me.SendPropertyChanging()
        entity.MemberType = Nothing
    End Sub
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of MemberType)
        Return From m In oDataContext.MemberTypes
    End Function
    Public Shared Function GetAllEditableRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of MemberType)
        ' Only positive numbers count as editable; rows numbered 0 or below are skipped.
        Return From m In oDataContext.MemberTypes Where m.MemberTypeNumber > 0
    End Function
    Public Shared Function GetRecordByMemberTypeNumber(ByRef oDataContext As DatabaseDataContext, ByVal iMemberTypeNumber As Integer) As MemberType
        Return (From m In GetAllRecords(oDataContext) Where m.MemberTypeNumber = iMemberTypeNumber).FirstOrDefault
    End Function

    Public Shared Function GetDefaultMemberType(ByRef oDataContext As DatabaseDataContext) As MemberType
        ' Lowest number first, so a row numbered 0 would be chosen over 1; Nothing if the table is
        ' empty.
        Return (From m In GetAllRecords(oDataContext) Order By m.MemberTypeNumber Select m).FirstOrDefault
    End Function

    Private Sub OnCreated()
        Entitystate = eEntityState.Created
    End Sub

    Private Sub OnLoaded()
        Entitystate = eEntityState.Loaded

    End Sub

    Public Shared Function GetNoSelectionRecord() As MemberType
        Dim m As New MemberType
        ' Numbered -1 so it never falls in the editable range, and it is built only in memory.
        m.MemberTypeNumber = -1
        m.MemberTypeDescription = "Ei suodatusta"
        Return m
    End Function
End Class
