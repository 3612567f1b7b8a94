' Maps one row of the dbo.SearchFormConditions table to a LINQ to SQL entity that describes one
' condition on a search form, and adds shared helpers to query and create such rows. Each column
' setter raises PropertyChanging before storing a changed value and PropertyChanged after it, so
' listeners such as the change tracker see both the old and the new state. The condition is the
' parent of a set of SearchFormConditionField rows and the child of one SearchForm. The
' association setters and the EntitySet callbacks keep both sides of each link in step, and the
' SearchForm setter also copies the form's key into SearchFormNumber. The query helpers return
' deferred queries, so nothing runs against the database until the result is enumerated.
Imports BaseLinqLib
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions


<Table(Name:="dbo.SearchFormConditions")> _
Public Class SearchFormCondition
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged
	
    ''' <summary>
    ''' One shared instance with no property name is sent on every PropertyChanging raise, rather
    ''' than a new object for each property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = new PropertyChangingEventArgs(String.Empty)
	
    Private _SearchFormConditionID As Integer
	
    Private _SearchFormNumber As Integer
	
    Private _SearchFormConditionDescription As String
	
    Private _SearchFormConditionLabelText As String
	
    Private _SearchFormConditionFieldType As String
	
    Private _SearchFormConditionDefaultValue As String
	
    Private _SearchFormConditionOrderNumber As System.Nullable(Of Integer)
	
    Private _SearchFormConditionIsVisible As Boolean
	
    Private _SearchFormConditionControlType As String
	
    Private _SearchFormConditionView As String
	
    Private _CreatedDateTime As Date
	
    Private _CreatedUser As String
	
    Private _EditDateTime As System.Nullable(Of Date)
	
    Private _EditUser As String
	
    Private _SearchFormConditionFields As EntitySet(Of SearchFormConditionField)
	
    ''' <summary>
    ''' Stays empty until the parent form is loaded or assigned; the SearchFormNumber setter checks
    ''' this state.
    ''' </summary>
    Private _SearchForm As EntityRef(Of SearchForm)
	
    Public Sub New()
        MyBase.New
        ' The two callbacks run whenever a field is added to or removed from the set, so that each
        ' child's SearchFormCondition reference follows its membership.
        Me._SearchFormConditionFields = New EntitySet(Of SearchFormConditionField)(AddressOf Me.attach_SearchFormConditionFields, AddressOf Me.detach_SearchFormConditionFields)
        ' The default EntityRef holds no entity and reports HasLoadedOrAssignedValue as False.
        Me._SearchForm = CType(Nothing,EntityRef(Of SearchForm))
    End Sub
	
    ''' <summary>
    ''' The database generates the identity key on insert, and AutoSync.OnInsert reads the generated
    ''' value back into this field after the insert.
    ''' </summary>
    <Column(Storage:="_SearchFormConditionID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionID() As Integer
        Get
            Return Me._SearchFormConditionID
        End Get
        Set
            ' Notifications are raised only when the value really changes, so assigning the same
            ' value leaves the entity unchanged.
            If ((Me._SearchFormConditionID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionID = value
                Me.SendPropertyChanged("SearchFormConditionID")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormNumber() As Integer
        Get
            Return Me._SearchFormNumber
        End Get
        Set
            If ((Me._SearchFormNumber = value)  _
                        = false) Then
                ' Once the parent reference has been loaded or assigned, the key can only change
                ' through the SearchForm property. A direct change would let the number and the
                ' referenced form disagree, so it throws. A fresh instance with an empty reference
                ' passes this check.
                If Me._SearchForm.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._SearchFormNumber = value
                Me.SendPropertyChanged("SearchFormNumber")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormConditionDescription", DbType:="NVarChar(2000)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionDescription() As String
        Get
            Return Me._SearchFormConditionDescription
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side; Nothing and an empty string
            ' count as different, so switching between them raises notifications.
            If (String.Equals(Me._SearchFormConditionDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionDescription = value
                Me.SendPropertyChanged("SearchFormConditionDescription")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormConditionLabelText", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionLabelText() As String
        Get
            Return Me._SearchFormConditionLabelText
        End Get
        Set
            If (String.Equals(Me._SearchFormConditionLabelText, value) = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionLabelText = value
                Me.SendPropertyChanged("SearchFormConditionLabelText")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormConditionFieldType", DbType:="VarChar(100)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionFieldType() As String
        Get
            Return Me._SearchFormConditionFieldType
        End Get
        Set
            If (String.Equals(Me._SearchFormConditionFieldType, value) = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionFieldType = value
                Me.SendPropertyChanged("SearchFormConditionFieldType")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormConditionDefaultValue", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionDefaultValue() As String
        Get
            Return Me._SearchFormConditionDefaultValue
        End Get
        Set
            If (String.Equals(Me._SearchFormConditionDefaultValue, value) = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionDefaultValue = value
                Me.SendPropertyChanged("SearchFormConditionDefaultValue")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormConditionOrderNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionOrderNumber() As System.Nullable(Of Integer)
        Get
            Return Me._SearchFormConditionOrderNumber
        End Get
        Set
            ' Nullable.Equals treats two Nothing values as equal, while a change from 3 to Nothing
            ' counts as a change.
            If (Me._SearchFormConditionOrderNumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionOrderNumber = value
                Me.SendPropertyChanged("SearchFormConditionOrderNumber")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormConditionIsVisible", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionIsVisible() As Boolean
        Get
            Return Me._SearchFormConditionIsVisible
        End Get
        Set
            If ((Me._SearchFormConditionIsVisible = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionIsVisible = value
                Me.SendPropertyChanged("SearchFormConditionIsVisible")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormConditionControlType", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionControlType() As String
        Get
            Return Me._SearchFormConditionControlType
        End Get
        Set
            If (String.Equals(Me._SearchFormConditionControlType, value) = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionControlType = value
                Me.SendPropertyChanged("SearchFormConditionControlType")
            End If
        End Set
    End Property
	
    <Column(Storage:="_SearchFormConditionView", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SearchFormConditionView() As String
        Get
            Return Me._SearchFormConditionView
        End Get
        Set
            If (String.Equals(Me._SearchFormConditionView, value) = false) Then
                Me.SendPropertyChanging
                Me._SearchFormConditionView = value
                Me.SendPropertyChanged("SearchFormConditionView")
            End If
        End Set
    End Property
	
    ''' <summary>
    ''' Because the column is marked as database-generated, LINQ to SQL leaves it out of the INSERT,
    ''' and the stored value comes from the database.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set
            If ((Me._CreatedDateTime = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property
	
    <Column(Storage:="_CreatedUser", DbType:="NVarChar(50) NOT NULL", CanBeNull:=false, IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property CreatedUser() As String
        Get
            Return Me._CreatedUser
        End Get
        Set
            If (String.Equals(Me._CreatedUser, value) = false) Then
                Me.SendPropertyChanging
                Me._CreatedUser = value
                Me.SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property
	
    <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property EditDateTime() As System.Nullable(Of Date)
        Get
            Return Me._EditDateTime
        End Get
        Set
            If (Me._EditDateTime.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property
	
    <Column(Storage:="_EditUser", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property EditUser() As String
        Get
            Return Me._EditUser
        End Get
        Set
            If (String.Equals(Me._EditUser, value) = false) Then
                Me.SendPropertyChanging
                Me._EditUser = value
                Me.SendPropertyChanged("EditUser")
            End If
        End Set
    End Property
	
    ''' <summary>
    ''' Assign replaces the contents of the existing set rather than the set object itself, so the
    ''' attach and detach callbacks from the constructor stay in force.
    ''' </summary>
    <Association(Name:="SearchFormCondition_SearchFormConditionField", Storage:="_SearchFormConditionFields", ThisKey:="SearchFormConditionID", OtherKey:="SearchFormConditionID")>  _
    Public Property SearchFormConditionFields() As EntitySet(Of SearchFormConditionField)
        Get
            Return Me._SearchFormConditionFields
        End Get
        Set
            Me._SearchFormConditionFields.Assign(value)
        End Set
    End Property
	
    ''' <summary>
    ''' DeleteOnNull means that setting this property to Nothing marks the condition for deletion
    ''' when changes are submitted, not just unlinked.
    ''' </summary>
    <Association(Name:="SearchForm_SearchFormCondition", Storage:="_SearchForm", ThisKey:="SearchFormNumber", OtherKey:="SearchFormNumber", IsForeignKey:=true, DeleteRule:="CASCADE", DeleteOnNull:=true)>  _
    Public Property SearchForm() As SearchForm
        Get
            Return Me._SearchForm.Entity
        End Get
        Set
            Dim previousValue As SearchForm = Me._SearchForm.Entity
            ' The setter also proceeds when the reference was never loaded or assigned, so
            ' assigning Nothing to a fresh instance still records an assignment.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._SearchForm.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    ' The reference is cleared before removal from the old parent's collection. If
                    ' that removal assigns this property again, the nested call finds Nothing
                    ' already in place and returns without further work.
                    Me._SearchForm.Entity = Nothing
                    previousValue.SearchFormConditions.Remove(Me)
                End If
                Me._SearchForm.Entity = value
                If ((value Is Nothing)  _
                            = false) Then
                    ' The reference already holds the new form, so a nested assignment caused by
                    ' Add finds an equal value and does nothing.
                    value.SearchFormConditions.Add(Me)
                    ' The key is written to the field directly. The SearchFormNumber setter would
                    ' throw here because the reference now has an assigned value. For example, a
                    ' form with number 7 sets the key to 7.
                    Me._SearchFormNumber = value.SearchFormNumber
                Else
                    ' With no parent, the key falls back to the Integer default of 0.
                    Me._SearchFormNumber = CType(Nothing,Integer)
                End If
                ' Only "SearchForm" is announced; the key change above raises no notification of
                ' its own.
                Me.SendPropertyChanged("SearchForm")
            End If
        End Set
    End Property
	
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the backing field that Visual Basic generates for the event,
        ' and it is Nothing when no handler is attached.
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
	
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            ' Unlike the Changing event, each raise gets a new argument object that carries the
            ' property name.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
	
    Private Sub attach_SearchFormConditionFields(ByVal entity As SearchFormConditionField)
        ' The condition reports a pending change before the child is linked back to it through the
        ' child's own setter.
        Me.SendPropertyChanging
        entity.SearchFormCondition = Me
    End Sub
	
    Private Sub detach_SearchFormConditionFields(ByVal entity As SearchFormConditionField)
        Me.SendPropertyChanging
        ' Clearing the child's reference completes the removal from the set; the child's setter
        ' decides what follows.
        entity.SearchFormCondition = Nothing
    End Sub
	
    ''' <summary>
    ''' Conditions with a Nothing order number sort ahead of numbered ones, because SQL Server
    ''' places NULLs first in ascending order.
    ''' </summary>
    Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of SearchFormCondition)
        Return From d In oDataContext.SearchFormConditions Order By d.SearchFormConditionOrderNumber
    End Function
	
    Shared Function GetSearchFormConditions(ByRef oDataContext As DatabaseDataContext,ByVal iSearchFormNumber As Integer) As IQueryable(Of SearchFormCondition)
        Dim items As IQueryable(Of SearchFormCondition)
        ' Building on GetAllRecords keeps its ordering. The filter and the sort are translated
        ' into a single SQL query when the result is enumerated.
        items = (From s In GetAllRecords(oDataContext)
                    Where (s.SearchFormNumber = iSearchFormNumber))
        Return items
    End Function

    ''' <summary>
    ''' The new condition carries the form's number but is not attached to the form or to any
    ''' context; the caller attaches it once the user accepts it.
    ''' </summary>
    Shared Function CreateNew(ByVal oSearchForm As SearchForm) As SearchFormCondition
        Dim oSearchFormCondition As New SearchFormCondition
        ' This passes the key guard because a new instance has no loaded or assigned parent
        ' reference. A Nothing form argument fails here with a NullReferenceException.
        oSearchFormCondition.SearchFormNumber = oSearchForm.SearchFormNumber
        Return oSearchFormCondition
    End Function
End Class
