Option Strict On
Option Explicit On

Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CustomerLinks")>
Partial Public Class CUSTOMERLINK
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Private _CustomerLinkID As Integer

    Private _CustomerNumber As Global.System.Nullable(Of Integer)

    Private _CustomerGroupID As Global.System.Nullable(Of Integer)

    Private _CustomerLinkDescription As String

    Private _CustomerLinkPath As String

    Private _CustomerGroup As EntityRef(Of CUSTOMERGROUP)

    Private _Customer As EntityRef(Of Customer)

    Public Sub New()
        MyBase.New()
        Me._CustomerGroup = CType(Nothing, EntityRef(Of CUSTOMERGROUP))
        Me._Customer = CType(Nothing, EntityRef(Of Customer))
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerLinkID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerLinkID() As Integer
        Get
            Return Me._CustomerLinkID
        End Get
        Set(ByVal value As Integer)
            If ((Me._CustomerLinkID = value)    _
                        = false) Then
                Me.SendPropertyChanging()
                Me._CustomerLinkID = value
                Me.SendPropertyChanged("CustomerLinkID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerNumber() As Global.System.Nullable(Of Integer)
        Get
            Return Me._CustomerNumber
        End Get
        Set(ByVal value As Global.System.Nullable(Of Integer))
            If (Me._CustomerNumber.Equals(value) = false) Then
                If Me._Customer.HasLoadedOrAssignedValue Then
                    Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._CustomerNumber = value
                Me.SendPropertyChanged("CustomerNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerGroupID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerGroupID() As Global.System.Nullable(Of Integer)
        Get
            Return Me._CustomerGroupID
        End Get
        Set(ByVal value As Global.System.Nullable(Of Integer))
            If (Me._CustomerGroupID.Equals(value) = false) Then
                If Me._CustomerGroup.HasLoadedOrAssignedValue Then
                    Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._CustomerGroupID = value
                Me.SendPropertyChanged("CustomerGroupID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerLinkDescription", DbType:="NVarChar(500)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerLinkDescription() As String
        Get
            Return Me._CustomerLinkDescription
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CustomerLinkDescription, value) = false) Then
                Me.SendPropertyChanging()
                Me._CustomerLinkDescription = value
                Me.SendPropertyChanged("CustomerLinkDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerLinkPath", DbType:="NVarChar(2000)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerLinkPath() As String
        Get
            Return Me._CustomerLinkPath
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CustomerLinkPath, value) = false) Then
                Me.SendPropertyChanging()
                Me._CustomerLinkPath = value
                Me.SendPropertyChanged("CustomerLinkPath")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="CustomerGroup_CustomerLink", Storage:="_CustomerGroup", ThisKey:="CustomerGroupID", OtherKey:="CustomerGroupID", IsForeignKey:=true, DeleteRule:="CASCADE")>
    Public Property CustomerGroup() As CUSTOMERGROUP
        Get
            Return Me._CustomerGroup.Entity
        End Get
        Set(ByVal value As CUSTOMERGROUP)
            Dim previousValue As CUSTOMERGROUP = Me._CustomerGroup.Entity
            If ((Object.Equals(previousValue, value) _
                        = false) _
                        OrElse (Me._CustomerGroup.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._CustomerGroup.Entity = Nothing
                    previousValue.CustomerLinks.Remove(Me)
                End If
                Me._CustomerGroup.Entity = value
                If (Not (value) Is Nothing) Then
                    value.CustomerLinks.Add(Me)
                    Me._CustomerGroupID = CType(value.CustomerGroupID, Global.System.Nullable(Of Integer))
                Else
                    Me._CustomerGroupID = CType(Nothing, Global.System.Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("CustomerGroup")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_CustomerLink", Storage:="_Customer", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber", IsForeignKey:=true, DeleteRule:="CASCADE")>
    Public Property Customer() As Customer
        Get
            Return Me._Customer.Entity
        End Get
        Set(ByVal value As Customer)
            Dim previousValue As Customer = Me._Customer.Entity
            If ((Object.Equals(previousValue, value) _
                        = false) _
                        OrElse (Me._Customer.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Customer.Entity = Nothing
                    previousValue.CustomerLinks.Remove(Me)
                End If
                Me._Customer.Entity = value
                If (Not (value) Is Nothing) Then
                    value.CustomerLinks.Add(Me)
                    Me._CustomerNumber = CType(value.CustomerNumber, Global.System.Nullable(Of Integer))
                Else
                    Me._CustomerNumber = CType(Nothing, Global.System.Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Customer")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) _
                    = false) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Me.PropertyChangedEvent Is Nothing) _
                    = false) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
