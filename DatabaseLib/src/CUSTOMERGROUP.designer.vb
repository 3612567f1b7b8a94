Option Strict On
Option Explicit On

Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CustomerGroups")>
Partial Public Class CUSTOMERGROUP
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Private _CustomerGroupID As Integer

    Private _CustomerGroupName As String

    Private _CustomerLinks As EntitySet(Of CUSTOMERLINK)

    Private _Customers As EntitySet(Of Customer)

    Public Sub New()
        MyBase.New()
        Me._CustomerLinks = New EntitySet(Of CUSTOMERLINK)(AddressOf Me.attach_CustomerLinks, AddressOf Me.detach_CustomerLinks)
        Me._Customers = New EntitySet(Of Customer)(AddressOf Me.attach_Customers, AddressOf Me.detach_Customers)
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerGroupID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>
    Public Property CustomerGroupID() As Integer
        Get
            Return Me._CustomerGroupID
        End Get
        Set(ByVal value As Integer)
            If ((Me._CustomerGroupID = value)    _
                        = false) Then
                Me.SendPropertyChanging()
                Me._CustomerGroupID = value
                Me.SendPropertyChanged("CustomerGroupID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerGroupName", DbType:="NVarChar(50)")>
    Public Property CustomerGroupName() As String
        Get
            Return Me._CustomerGroupName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CustomerGroupName, value) = false) Then
                Me.SendPropertyChanging()
                Me._CustomerGroupName = value
                Me.SendPropertyChanged("CustomerGroupName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="CustomerGroup_CustomerLink", Storage:="_CustomerLinks", ThisKey:="CustomerGroupID", OtherKey:="CustomerGroupID")>
    Public Property CustomerLinks() As EntitySet(Of CUSTOMERLINK)
        Get
            Return Me._CustomerLinks
        End Get
        Set(ByVal value As EntitySet(Of CUSTOMERLINK))
            Me._CustomerLinks.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="CustomerGroup_Customer", Storage:="_Customers", ThisKey:="CustomerGroupID", OtherKey:="CustomerGroupID")>
    Public Property Customers() As EntitySet(Of Customer)
        Get
            Return Me._Customers
        End Get
        Set(ByVal value As EntitySet(Of Customer))
            Me._Customers.Assign(value)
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

    Private Sub attach_CustomerLinks(ByVal entity As CUSTOMERLINK)
        Me.SendPropertyChanging()
        entity.CustomerGroup = Me
    End Sub

    Private Sub detach_CustomerLinks(ByVal entity As CUSTOMERLINK)
        Me.SendPropertyChanging()
        entity.CustomerGroup = Nothing
    End Sub

    Private Sub attach_Customers(ByVal entity As Customer)
        Me.SendPropertyChanging()
        entity.CustomerGroup = Me
    End Sub

    Private Sub detach_Customers(ByVal entity As Customer)
        Me.SendPropertyChanging()
        entity.CustomerGroup = Nothing
    End Sub
End Class
