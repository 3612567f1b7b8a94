' Maps one row of dbo.ProductProductGroups, which links a product code to a nullable product group
' number, for LINQ to SQL. The two key columns and the two navigation properties are kept in step.
' Assigning Product or ProductGroup copies the parent's key into the raw field and updates the
' parent's ProductProductGroups collection. Setting a raw key throws once its reference has been
' loaded or assigned. Every mapped setter raises PropertyChanging before the write and
' PropertyChanged after it, which is how the DataContext notices edits. Added members add a lazily
' filled display name and a query filtered by group.
Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports BaseLinqLib
Imports System.ComponentModel

<Table(Name:="dbo.ProductProductGroups")>
Public Class ProductProductGroup
    Inherits cBaseLinq
    Implements INotifyPropertyChanging
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' A single shared instance with an empty property name is reused for every PropertyChanging
    ''' event, so handlers cannot tell which property is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ProductProductGroupID As Integer

    Private _ProductCode As String

    Private _ProductGroupNumber As System.Nullable(Of Integer)

    Private _ProductGroup As EntityRef(Of ProductGroup)

    Private _Product As EntityRef(Of Product)

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Sub New()
        MyBase.New()
        ' Both references start empty and unloaded, so HasLoadedOrAssignedValue is False until the
        ' DataContext loads them or a setter assigns them.
        Me._ProductGroup = New EntityRef(Of ProductGroup)()
        Me._Product = New EntityRef(Of Product)()
    End Sub

    ''' <summary>
    ''' The database generates the identity, and AutoSync.OnInsert copies it back into this field
    ''' after the insert is submitted, so a new object reads 0 until then.
    ''' </summary>
    <Column(Storage:="_ProductProductGroupID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductProductGroupID() As Integer
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Get
            Return Me._ProductProductGroupID
        End Get
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Set
            If ((Me._ProductProductGroupID = Value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._ProductProductGroupID = Value
                Me.SendPropertyChanged("ProductProductGroupID")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductCode", DbType:="NVarChar(50) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductCode() As String
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Get
            Return Me._ProductCode
        End Get
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Set
            If (String.Equals(Me._ProductCode, Value) = false) Then
                ' Once the Product reference is loaded or assigned, the code can only be changed
                ' by setting Product, which rewrites _ProductCode itself.
                If (Me._Product.HasLoadedOrAssignedValue = true) Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._ProductCode = Value
                Me.SendPropertyChanged("ProductCode")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductGroupNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property ProductGroupNumber() As System.Nullable(Of Integer)
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Get
            Return Me._ProductGroupNumber
        End Get
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Set
            ' Nullable.Equals treats two Nothing values as equal, so setting Nothing over Nothing
            ' raises no events, while 5 over Nothing does.
            If (Me._ProductGroupNumber.Equals(Value) = false) Then
                If (Me._ProductGroup.HasLoadedOrAssignedValue = true) Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._ProductGroupNumber = Value
                Me.SendPropertyChanged("ProductGroupNumber")
            End If
        End Set
    End Property

    <Association(Name:="ProductGroup_ProductProductGroup", Storage:="_ProductGroup", ThisKey:="ProductGroupNumber", OtherKey:="ProductGroupNumber", IsForeignKey:=true, DeleteRule:="CASCADE")>
    Public Property ProductGroup() As ProductGroup
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Get
            Return Me._ProductGroup.Entity
        End Get
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Set
            Dim previousValue As ProductGroup = Me._ProductGroup.Entity
            ' The OrElse branch lets an unloaded reference be assigned even when the value
            ' matches, for example Nothing over Nothing, which marks it as assigned.
            If ((Object.Equals(previousValue, Value) = false) _
                        OrElse (Me._ProductGroup.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    ' The reference is cleared before the old group's collection is updated, and
                    ' the new value is stored only after that.
                    Me._ProductGroup.Entity = Nothing
                    previousValue.ProductProductGroups.Remove(Me)
                End If
                Me._ProductGroup.Entity = Value
                If (Not (Value) Is Nothing) Then
                    Value.ProductProductGroups.Add(Me)
                    ' The key is written to the field directly because the ProductGroupNumber
                    ' setter would throw now that the reference is assigned.
                    Me._ProductGroupNumber = Value.ProductGroupNumber
                Else
                    Me._ProductGroupNumber = Nothing
                End If
                Me.SendPropertyChanged("ProductGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With DeleteOnNull, setting Product to Nothing makes the DataContext delete this row on the
    ''' next SubmitChanges instead of saving a null code.
    ''' </summary>
    <Association(Name:="Product_ProductProductGroup", Storage:="_Product", ThisKey:="ProductCode", OtherKey:="ProductCode", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>
    Public Property Product() As Product
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Get
            Return Me._Product.Entity
        End Get
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Set
            Dim previousValue As Product = Me._Product.Entity
            If ((Object.Equals(previousValue, Value) = false) _
                        OrElse (Me._Product.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Product.Entity = Nothing
                    previousValue.ProductProductGroups.Remove(Me)
                End If
                Me._Product.Entity = Value
                If (Not (Value) Is Nothing) Then
                    Value.ProductProductGroups.Add(Me)
                    ' The code is copied into the field for the same reason as the group number
                    ' above.
                    Me._ProductCode = Value.ProductCode
                Else
                    Me._ProductCode = Nothing
                End If
                Me.SendPropertyChanged("Product")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    ) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    ) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private m_strCachedProductName As String
    ''' <summary>
    ''' Calls to the setter are not tracked or saved, since the property has no column mapping.
    ''' </summary>
    Public Property CachedProductName() As String
        Get
            ' Load the name if it has not yet been loaded
            If m_strCachedProductName = Nothing AndAlso Not Me.Product Is Nothing Then
                ' In VB, an empty string compares equal to Nothing, so an empty cached name is
                ' also reloaded, and reading Product may fetch the product row.
                m_strCachedProductName = Me.Product.ProductName
            End If
            Return m_strCachedProductName
        End Get
        Set(ByVal Value As String)
            m_strCachedProductName = Value
        End Set
    End Property

    '*************************************************
    '*** Enhanced Static Select Methods 
    '*************************************************

    '** Get all records of a product group
    Public Shared Function GetAllRecordsByProductGroupNumber(ByRef oDataContext As DatabaseDataContext, ByVal iProductGroupNumber As Integer) As IQueryable(Of ProductProductGroup)
        ' The query is deferred, so it runs only when it is enumerated. Rows whose
        ' ProductGroupNumber is NULL never match the integer parameter.
        Dim linq = From p In oDataContext.ProductProductGroups _
            Select p _
            Where p.ProductGroupNumber = iProductGroupNumber

        Return linq
    End Function

End Class
