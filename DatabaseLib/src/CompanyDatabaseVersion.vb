' Maps one row of dbo.Company to a LINQ to SQL entity holding a company name, which is the primary
' key, and an integer version number. Each setter compares the new value with the stored one and,
' only when they differ, raises PropertyChanging before writing the field and PropertyChanged
' after it, so the data context can record the old state before it is lost. Neither column sets
' UpdateCheck, so LINQ to SQL's default applies and both take part in the optimistic concurrency
' check on update.
Imports System.Data.Linq.Mapping
<Table(Name:="dbo.Company")>
Public Class CompanyDatabaseVersion
    Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged

    Private _CompanyName As String

    Private _CompanyDatabaseVersion As Integer

    Public Sub New()
        MyBase.New
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyName", DbType:="NVarChar(50) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>
    Public Property CompanyName() As String
        Get
            Return Me._CompanyName
        End Get
        Set
            ' String.Equals with two arguments treats two Nothing values as equal, so setting
            ' Nothing over Nothing raises no events.
            If (String.Equals(Me._CompanyName, value) = false) Then
                Me.SendPropertyChanging
                Me._CompanyName = value
                Me.SendPropertyChanged("CompanyName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompanyDatabaseVersion", DbType:="Int NOT NULL")>
    Public Property CompanyDatabaseVersion() As Integer
        Get
            Return Me._CompanyDatabaseVersion
        End Get
        Set
            If ((Me._CompanyDatabaseVersion = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CompanyDatabaseVersion = value
                Me.SendPropertyChanged("CompanyDatabaseVersion")
            End If
        End Set
    End Property

    Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name is reused for every PropertyChanging event,
    ''' so no new arguments object is allocated per change.
    ''' </summary>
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
End Class
