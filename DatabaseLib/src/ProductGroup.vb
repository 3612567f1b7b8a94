' Maps rows of dbo.ProductGroups to a LINQ to SQL entity that forms a tree, where each group may
' point to a parent group through ParentProductGroupNumber and holds its child groups and product
' links as entity sets. Property setters raise changing and changed events so the data context can
' track edits. The ProductGroup setter and the attach and detach callbacks keep the parent
' reference, the parent key and the parent's child set in step. The shared helpers build their
' queries on GetAllProductGroups, and CreateNewProductGroup picks a number and queues the new row,
' which is written only when the context submits changes.
Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports System.Linq.Expressions
Imports System.ComponentModel
Imports BaseLinqLib
Imports CommonLib


<Table(Name:="dbo.ProductGroups")> _
Public Class ProductGroup
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Private fields"
    ''' <summary>
    ''' One shared instance with an empty property name is reused for every changing event, so no
    ''' new args object is allocated on each change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = _
        New PropertyChangingEventArgs(String.Empty)

    Private _ProductGroupNumber As Integer

    Private _ParentProductGroupNumber As System.Nullable(Of Integer)

    Private _ProductGroupName As String

    Private _ProductGroupDescription As String

    Private _ProductGroupIsForWebShop As Boolean

    Private _ProductGroups As EntitySet(Of ProductGroup)

    Private _ProductProductGroups As EntitySet(Of ProductProductGroup)

    Private _ProductGroup As EntityRef(Of ProductGroup)

#End Region

    ''' <summary>
    ''' The entity sets are given the attach and detach callbacks, so adding a group to another
    ''' group's ProductGroups also sets that child's parent.
    ''' </summary>
    Public Sub New()
        Me._ProductGroups = New EntitySet(Of ProductGroup)(AddressOf Me.attach_ProductGroups, AddressOf Me.detach_ProductGroups)
        Me._ProductProductGroups = New EntitySet(Of ProductProductGroup)(AddressOf Me.attach_ProductProductGroups, AddressOf Me.detach_ProductProductGroups)
        Me._ProductGroup = New EntityRef(Of ProductGroup)
    End Sub

    ''' <summary>
    ''' This is the primary key; with UpdateCheck.Never it is left out of optimistic concurrency
    ''' checks, as are all the other columns here.
    ''' </summary>
    <Column(Storage:="_ProductGroupNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProductGroupNumber() As Integer
        Get
            Return Me._ProductGroupNumber
        End Get
        Set(ByVal value As Integer)
            If (Me._ProductGroupNumber <> value) Then
                Me.SendPropertyChanging()
                Me._ProductGroupNumber = value
                Me.SendPropertyChanged("ProductGroupNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_ParentProductGroupNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property ParentProductGroupNumber() As System.Nullable(Of Integer)
        Get
            Return Me._ParentProductGroupNumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' Nullable Equals treats two Nothing values as equal, so assigning Nothing to a parent
            ' key that is already null raises no events.
            If (_ParentProductGroupNumber.Equals(value) = False) Then
                ' Once the parent entity has been loaded or assigned, the key may only change
                ' through the ProductGroup property; changing the raw number here would make the
                ' key disagree with the referenced entity.
                If Me._ProductGroup.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging()
                Me._ParentProductGroupNumber = value
                Me.SendPropertyChanged("ParentProductGroupNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductGroupName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProductGroupName() As String
        Get
            Return Me._ProductGroupName
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side, but Nothing and an empty
            ' string still count as different, so that change raises events.
            If (String.Equals(Me._ProductGroupName, value) = False) Then
                Me.SendPropertyChanging()
                Me._ProductGroupName = value
                Me.SendPropertyChanged("ProductGroupName")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductGroupDescription", DbType:="NVarChar(2000)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProductGroupDescription() As String
        Get
            Return Me._ProductGroupDescription
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ProductGroupDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._ProductGroupDescription = value
                Me.SendPropertyChanged("ProductGroupDescription")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductGroupIsForWebShop", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProductGroupIsForWebShop() As Boolean
        Get
            Return Me._ProductGroupIsForWebShop
        End Get
        Set(ByVal value As Boolean)
            If (Me._ProductGroupIsForWebShop <> value) Then
                Me.SendPropertyChanging()
                Me._ProductGroupIsForWebShop = value
                Me.SendPropertyChanged("ProductGroupIsForWebShop")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the child groups, meaning those whose ParentProductGroupNumber equals this
    ''' ProductGroupNumber. Assign replaces the contents, and each added or removed item goes
    ''' through attach_ProductGroups or detach_ProductGroups.
    ''' </summary>
    <Association(Name:="ProductGroup_ProductGroup", Storage:="_ProductGroups", ThisKey:="ProductGroupNumber", OtherKey:="ParentProductGroupNumber")> _
    Public Property ProductGroups() As EntitySet(Of ProductGroup)
        Get
            Return Me._ProductGroups
        End Get
        Set(ByVal value As EntitySet(Of ProductGroup))
            Me._ProductGroups.Assign(value)
        End Set
    End Property

    <Association(Name:="ProductGroup_ProductProductGroup", Storage:="_ProductProductGroups", ThisKey:="ProductGroupNumber", OtherKey:="ProductGroupNumber")> _
    Public Property ProductProductGroups() As EntitySet(Of ProductProductGroup)
        Get
            Return Me._ProductProductGroups
        End Get
        Set(ByVal value As EntitySet(Of ProductProductGroup))
            Me._ProductProductGroups.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' This is the parent side of the same association, and IsForeignKey marks that this side holds
    ''' the key.
    ''' </summary>
    <Association(Name:="ProductGroup_ProductGroup", Storage:="_ProductGroup", ThisKey:="ParentProductGroupNumber", OtherKey:="ProductGroupNumber", IsForeignKey:=True)> _
    Public Property ProductGroup() As ProductGroup
        Get
            Return Me._ProductGroup.Entity
        End Get
        Set(ByVal value As ProductGroup)
            Dim previousValue As ProductGroup = Me._ProductGroup.Entity
            ' The body also runs when the value is unchanged but the reference was never loaded or
            ' assigned, so the first assignment always sets the entity and the key.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._ProductGroup.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' The entity is cleared before Remove. Remove calls detach_ProductGroups, which
                ' sets this property to Nothing again, and that nested call finds Nothing already
                ' assigned and does nothing.
                If (Not (previousValue) Is Nothing) Then
                    Me._ProductGroup.Entity = Nothing
                    previousValue.ProductGroups.Remove(Me)
                End If
                Me._ProductGroup.Entity = value
                If (Not (value) Is Nothing) Then
                    ' Add calls attach_ProductGroups, which assigns Me back to this property. The
                    ' entity already equals value by then, so the nested call makes no further
                    ' change. For example, moving group 7 from parent 3 to parent 5 removes it
                    ' from group 3's children, adds it to group 5's children and sets
                    ' ParentProductGroupNumber to 5.
                    value.ProductGroups.Add(Me)
                    Me._ParentProductGroupNumber = value.ProductGroupNumber
                Else
                    ' Clearing the parent makes this group a root with a null parent key.
                    Me._ParentProductGroupNumber = New Nullable(Of Integer)()
                End If
                Me.SendPropertyChanged("ProductGroup")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Overloads Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Overloads Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Called by the ProductGroups set when a child is added; pointing the child at Me routes
    ''' through the child's ProductGroup setter, which also updates its parent key.
    ''' </summary>
    Private Overloads Sub attach_ProductGroups(ByVal entity As ProductGroup)
        Me.SendPropertyChanging()
        entity.ProductGroup = Me
    End Sub

    Private Overloads Sub detach_ProductGroups(ByVal entity As ProductGroup)
        Me.SendPropertyChanging()
        entity.ProductGroup = Nothing
    End Sub

    Private Overloads Sub attach_ProductProductGroups(ByVal entity As ProductProductGroup)
        Me.SendPropertyChanging()
        entity.ProductGroup = Me
    End Sub

    ''' <summary>
    ''' Called when a product link leaves this group's set and clears that link's reference back to
    ''' this group.
    ''' </summary>
    Private Overloads Sub detach_ProductProductGroups(ByVal entity As ProductProductGroup)
        Me.SendPropertyChanging()
        entity.ProductGroup = Nothing
    End Sub
#Region "Functions"
    ''' <summary>
    ''' The query is deferred and sorted ascending by number; the other helpers build on it.
    ''' </summary>
    Public Shared Function GetAllProductGroups(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of ProductGroup)
        Return From p In oDataContext.ProductGroups _
            Select p _
            Order By p.ProductGroupNumber
    End Function
    Public Shared Function GetAllProductGroupNumbers(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Integer)

        Dim iQry As IQueryable(Of Integer)

        iQry = From p In oDataContext.ProductGroups
            Select p.ProductGroupNumber
        ' The sort is applied to the projected numbers, so the result is the bare keys in
        ' ascending order.
        Return From ProductGroupNumber In iQry
            Order By ProductGroupNumber _
            Select ProductGroupNumber
    End Function

    Public Shared Function GetRecordByProductGroupNumber( _
                ByRef oDataContext As DatabaseDataContext, _
                iProductGroupNumber As Integer _
            ) As ProductGroup
        Dim oResult As ProductGroup

        ' ProductGroupNumber is the primary key, so at most one row matches; FirstOrDefault
        ' returns Nothing when none does.
        oResult = (From p In GetAllProductGroups(oDataContext) _
                Select p _
                Where p.ProductGroupNumber = iProductGroupNumber _
            ).FirstOrDefault

        Return oResult

    End Function
    Public Shared Function GetNewProductGroupNumber(ByRef oDataContext As DatabaseDataContext) As Integer
        Dim iProductGroupNumber As Integer
        ' The cast to Integer? lets Max return Nothing on an empty table instead of failing, and
        ' that result goes to ConvInt together with 0. With existing numbers 1, 4 and 9, Max is 9
        ' and the method returns 10.
        iProductGroupNumber = ConvInt( _
            (From i In oDataContext.ProductGroups _
            Select CType(i.ProductGroupNumber, Integer?)).Max, 0)
        Return iProductGroupNumber + 1
    End Function
#End Region

#Region "Sub Tables"
    Public Shared Function GetChildProductGroups( _
                oDataContext As DatabaseDataContext, _
                iProductGroupNumber As Integer, _
                Optional bOnlyFirstChildren As Boolean = True _
            ) As IQueryable(Of ProductGroup)

        ' Joins each group to the hierarchy view rows whose base is the requested group. With
        ' bOnlyFirstChildren True, only rows at level 1 qualify; with False, any level above 0
        ' qualifies. For base 3 with child 7 at level 1 and grandchild 12 at level 2, the default
        ' returns 7 and False returns 7 and 12.
        Return From p In GetAllProductGroups(oDataContext) _
        Join ph In oDataContext.v_ProductGroups_Hierarchies On
            p.ProductGroupNumber Equals ph.ProductGroupNumber _
            Where ph.BaseProductGroupNumber = iProductGroupNumber _
                And _
            ((bOnlyFirstChildren = True And ph.ProductGroupLevel = 1) Or _
            (bOnlyFirstChildren = False And ph.ProductGroupLevel > 0)) _
            Select p _
            Order By p.ProductGroupNumber

    End Function
#End Region

#Region "Create new"

    Public Shared Function CreateNewProductGroup( _
                ByRef oDataContext As DatabaseDataContext, _
                iProductGroupNumber As System.Nullable(Of Integer) _
            ) As ProductGroup

        Dim oNewProductGroup As ProductGroup

        oNewProductGroup = New ProductGroup

        ' A supplied number is used as given; otherwise the number comes from
        ' GetNewProductGroupNumber, one above the highest stored number.
        If iProductGroupNumber.HasValue AndAlso _
                iProductGroupNumber.HasValue Then
            oNewProductGroup.ProductGroupNumber = _
                iProductGroupNumber.Value
        Else
            oNewProductGroup.ProductGroupNumber = _
                GetNewProductGroupNumber(oDataContext)
        End If

        ' InsertOnSubmit only queues the row; it is inserted when SubmitChanges runs on this
        ' context, and the returned object can still be edited before then.
        oDataContext.ProductGroups.InsertOnSubmit(oNewProductGroup)
        Return oNewProductGroup

    End Function

#End Region

End Class
