Imports BaseLinqLib

Imports CommonLib.Conversions
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' Maps each row of the Properties table to an entity whose four column properties raise change
''' events, so the LINQ to SQL data context can track edits. Two entity sets hold the TaskProperty
''' and CUSTOMERPROPERTY rows that share this PropertyNumber, and their attach and detach callbacks
''' keep each child's Properties back-reference in step. Shared helpers build deferred queries over
''' the table, find a record by number, and create new records numbered one past the current
''' highest. SearchForProperties builds raw SQL and returns only the matching keys. GetFreshObject
''' re-reads this record through a separate context.
''' </summary>
<Table(Name:="dbo.Properties")>
Public Class Properties
    Inherits cBaseLinq
    Implements INotifyPropertyChanging
    Implements INotifyPropertyChanged

    Private _PropertyNumber As Integer
    Private _PropertyDescription As String
    Private _PropertyShowInCustomer As Boolean
    Private _PropertyShowInTask As Boolean
    Private _TaskProperties As EntitySet(Of TaskProperty)
    Private _CustomerProperties As EntitySet(Of CUSTOMERPROPERTY)

    ''' <summary>
    ''' One shared instance serves every changing notification; the property name stays empty
    ''' because change tracking only needs to know that some column is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        ' LINQ to SQL calls the attach callback when an entity is added to the set and the detach
        ' callback when one is removed.
        Me._TaskProperties = (New EntitySet(Of TaskProperty)(AddressOf Me.attach_TaskProperties, AddressOf Me.detach_TaskProperties))
        Me._CustomerProperties = (New EntitySet(Of CUSTOMERPROPERTY)(AddressOf Me.attach_CustomerProperties, AddressOf Me.detach_CustomerProperties))
    End Sub

    ''' <summary>
    ''' As the primary key with UpdateCheck.Never, this column and the other columns marked Never
    ''' are left out of the optimistic concurrency check on update.
    ''' </summary>
    <Column(Storage:="_PropertyNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property PropertyNumber As Integer
        Get
            Return Me._PropertyNumber
        End Get
        Set(value As Integer)
            ' Events are raised only on a real change, so assigning the same value does not mark
            ' the entity as modified.
            If ((Me._PropertyNumber = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._PropertyNumber = value
                Me.SendPropertyChanged("PropertyNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_PropertyDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PropertyDescription As String
        Get
            Return Me._PropertyDescription
        End Get
        Set(value As String)
            ' The shared String.Equals treats two Nothing values as equal, so setting Nothing over
            ' Nothing raises no events.
            If (String.Equals(Me._PropertyDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._PropertyDescription = value
                Me.SendPropertyChanged("PropertyDescription")
            End If
        End Set
    End Property

    <Column(Storage:="_PropertyShowInCustomer", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PropertyShowInCustomer As Boolean
        Get
            Return Me._PropertyShowInCustomer
        End Get
        Set(value As Boolean)
            If ((Me._PropertyShowInCustomer = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._PropertyShowInCustomer = value
                Me.SendPropertyChanged("PropertyShowInCustomer")
            End If
        End Set
    End Property

    <Column(Storage:="_PropertyShowInTask", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PropertyShowInTask As Boolean
        Get
            Return Me._PropertyShowInTask
        End Get
        Set(value As Boolean)
            If ((Me._PropertyShowInTask = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._PropertyShowInTask = value
                Me.SendPropertyChanged("PropertyShowInTask")
            End If
        End Set
    End Property

    <Association(Name:="Properties_TaskProperty", Storage:="_TaskProperties", ThisKey:="PropertyNumber", OtherKey:="PropertyNumber")>
    Public Property TaskProperties As EntitySet(Of TaskProperty)
        Get
            Return Me._TaskProperties
        End Get
        Set(value As EntitySet(Of TaskProperty))
            ' Assign replaces the contents of the existing set rather than the field itself, so
            ' the attach and detach callbacks stay wired.
            Me._TaskProperties.Assign(value)
        End Set
    End Property

    <Association(Name:="Properties_CustomerProperty", Storage:="_CustomerProperties", ThisKey:="PropertyNumber", OtherKey:="PropertyNumber")>
    Public Property CustomerProperties As EntitySet(Of CUSTOMERPROPERTY)
        Get
            Return Me._CustomerProperties
        End Get
        Set(value As EntitySet(Of CUSTOMERPROPERTY))
            Me._CustomerProperties.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        ' The hidden event field is Nothing while no handler is attached, which skips raising the
        ' event.
        If (Me.PropertyChangingEvent IsNot Nothing) Then
            ' The data context listens here to snapshot original values before the first change.
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(propertyName As String)
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private Sub attach_TaskProperties(entity As TaskProperty)
        ' Setting the child's reference to Me ties the child's foreign key to this record's
        ' PropertyNumber.
        Me.SendPropertyChanging()
        entity.Properties = Me
    End Sub

    Private Sub detach_TaskProperties(entity As TaskProperty)
        Me.SendPropertyChanging()
        entity.Properties = Nothing
    End Sub

    Private Sub attach_CustomerProperties(entity As CUSTOMERPROPERTY)
        Me.SendPropertyChanging()
        entity.Properties = Me
    End Sub

    Private Sub detach_CustomerProperties(entity As CUSTOMERPROPERTY)
        Me.SendPropertyChanging()
        entity.Properties = Nothing
    End Sub

    Public Shared Function GetAllRecords(ByRef oDataContext As System.Data.Linq.DataContext) As IQueryable(Of Properties)
        Dim oReturn As IQueryable(Of Properties) = Nothing
        ' The implicit narrowing conversion throws InvalidCastException if the context passed in
        ' is not a DatabaseDataContext.
        Dim oDC As DatabaseDataContext = oDataContext
        ' The query is deferred and runs only when enumerated.
        oReturn = From c In oDC.Properties
        Return oReturn
    End Function
    Public Shared Function GetAllProperties(ByRef oDataContext As System.Data.Linq.DataContext) As IQueryable(Of Properties)
        Dim oReturn As IQueryable(Of Properties) = Nothing
        Dim oDC As DatabaseDataContext = oDataContext
        oReturn = From c In oDC.Properties
        Return oReturn
    End Function
    Public Shared Function GetAllPropertyNumbers(ByRef oDataContext As System.Data.Linq.DataContext) As IQueryable(Of Integer)
        Dim oReturn As IQueryable(Of Integer) = Nothing
        ' Only PropertyNumber is selected, so the SQL fetches just the key column.
        oReturn = From c In GetAllProperties(oDataContext) Select c.PropertyNumber
        Return oReturn
    End Function
    Public Shared Function GetRecordByPropertyNumber(ByRef oDataContext As DatabaseDataContext, ByVal iPropertyNumber As Integer) As Properties
        Dim oReturn As Properties = Nothing
        Dim oTable As Table(Of Properties) = oDataContext.Properties
        ' FirstOrDefault returns Nothing when no row has this number.
        oReturn = (From c In oTable Where c.PropertyNumber = iPropertyNumber).FirstOrDefault
        Return oReturn
    End Function
    Public Shared Function GetRecordsByPropertyNumbers(ByRef oDataContext As System.Data.Linq.DataContext, ByVal lstPropertyNumbers As List(Of Integer)) As IQueryable(Of Properties)
        Dim oReturn As IQueryable(Of Properties) = Nothing
        ' Contains on the list becomes an SQL IN clause; an empty list matches no rows.
        oReturn = From c In GetAllRecords(oDataContext) Where lstPropertyNumbers.Contains(c.PropertyNumber)
        Return oReturn
    End Function
    Public Shared Function GetPropertiesByPropertyNumbers(ByRef oDataContext As System.Data.Linq.DataContext, ByVal lstPropertyNumbers As List(Of Integer)) As IQueryable(Of Properties)
        Dim oReturn As IQueryable(Of Properties) = Nothing
        oReturn = From c In GetAllProperties(oDataContext) Where lstPropertyNumbers.Contains(c.PropertyNumber)
        Return oReturn
    End Function
    Public Shared Function GetMaximumPropertyNumber(ByRef oDataContext As System.Data.Linq.DataContext) As System.Nullable(Of Integer)
        Dim oReturn As System.Nullable(Of Integer) = Nothing
        Dim oDC As DatabaseDataContext = oDataContext
        ' Casting to a nullable Integer lets Max return Nothing on an empty table instead of
        ' throwing.
        oReturn = (From i In oDC.Properties Select CType(i.PropertyNumber, System.Nullable(Of Integer))).Max
        Return oReturn
    End Function
    Public Shared Function CreateNewProperties(ByRef oDataContext As System.Data.Linq.DataContext) As Properties
        Dim oNewRecord As New Properties
        ' ConvInt receives 0 as its second argument; with a highest existing number of 7, the new
        ' record gets 8.
        oNewRecord.PropertyNumber = ConvInt(GetMaximumPropertyNumber(oDataContext), 0) + 1
        oNewRecord.PropertyShowInCustomer = True
        oNewRecord.PropertyShowInTask = True
        ' The record is passed to the base Insert with the caller's context, so it belongs to that
        ' context's pending changes.
        Call cBaseLinq.Insert(oDataContext, oNewRecord)
        Return oNewRecord
    End Function
    Public Function Duplicate(ByRef oDataContext As System.Data.Linq.DataContext) As Properties
        ' Only the description is copied; the new record gets its own number, both flags set to
        ' True and empty related sets.
        Dim oNewRecord As Properties = CreateNewProperties(oDataContext)
        oNewRecord.PropertyDescription = PropertyDescription
        Return oNewRecord
    End Function
    Public Overrides Function StartEditing(Optional ByVal bOverride As Boolean = False) As Boolean
        ' Whatever the caller passes, the base call always receives False.
        Return MyBase.StartEditing(False)
    End Function
    Public Sub EndEditing()
    End Sub
    Public Sub DoSavingOperations(ByRef oDataContext As System.Data.Linq.DataContext)
        ' EndEditing has an empty body, so this call currently changes nothing.
        Call EndEditing()
    End Sub
    Public Function GetFreshObject() As Properties
        Dim oDataContext As DatabaseDataContext = Nothing
        Dim oReturn As Properties = Nothing
        Dim oTable As Table(Of Properties)
        ' A separate context is created, so the returned object is not the instance tracked by the
        ' caller's context and reflects the stored values.
        oDataContext = DatabaseDataContext.GetDatacontext("")
        oTable = oDataContext.Properties
        ' The lookup matches on this instance's PropertyNumber; Nothing comes back if that row is
        ' absent.
        oReturn = (From o In oTable Where o.PropertyNumber = Me.PropertyNumber).FirstOrDefault
        If Not oReturn Is Nothing Then
            Return oReturn
        End If
        Return Nothing
    End Function
    Public Shared Function SearchForProperties(ByVal oDataContext As DatabaseDataContext, ByVal strWhere As String, ByVal strOrderByField As String) As BaseLinqLib.cKeyList(Of Integer)
        Dim strPreQuery As String
        Dim strAdditionalWhere As String
        Try
            strPreQuery = ""
            ' The always-true condition keeps the WHERE clause valid when strWhere is blank and
            ' gives the AND a right-hand side otherwise.
            strAdditionalWhere = " 1=1"
            If strWhere.Trim = "" Then
                strPreQuery = "SELECT " & "PropertyNumber" & " FROM " & "Properties" & " WHERE " & strAdditionalWhere & " ORDER BY " & strOrderByField
            Else
                ' With strWhere "PropertyShowInTask = 1" and order field "PropertyNumber", the
                ' text becomes SELECT PropertyNumber FROM Properties WHERE PropertyShowInTask = 1
                ' AND  1=1 ORDER BY PropertyNumber.
                strPreQuery = "SELECT " & "PropertyNumber" & " FROM " & "Properties" & " WHERE " & strWhere & " AND " & strAdditionalWhere & " ORDER BY " & strOrderByField
            End If
            ' ExecuteQuery maps the single selected column to Integer, and ToList runs the query
            ' at once.
            Dim lstResult As List(Of Integer) = oDataContext.ExecuteQuery(Of Integer)(strPreQuery).ToList
            Dim oReturn As New BaseLinqLib.cKeyList(Of Integer)(lstResult)
            Return oReturn
        Catch ex As Exception
            ' Any failure, including a blank or unknown order field, reaches the caller as an
            ' exception.
            Throw ex
        End Try
    End Function
End Class
