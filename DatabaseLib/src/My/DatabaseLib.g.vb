Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib
Imports CommonLib.Conversions

Namespace My

    Partial Friend Class MyApplication
    End Class
End Namespace

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Accounts")>  _
Public Class ACCOUNT
    Inherits cBaseLinq
    Implements System.ComponentModel.INotifyPropertyChanging

    Implements System.ComponentModel.INotifyPropertyChanged

    Private _AccountNumber As String

    Private _AccountDescription As String

    Private _AccountTaxPercentage As System.Nullable(Of Decimal)

    Private _AccountUseForSales As Boolean

    Private _AccountUseForPurchases As Boolean

    Private _AccountUseForPayments As Boolean

    Public ReadOnly Property AccountNumberAndDescription() As String
        Get
            Return ConvStr(Me.AccountNumber, "") & " - " & ConvStr(Me.AccountDescription, "")
        End Get
    End Property

    Public Shared Property _AccountsForSalesCache As List(Of ACCOUNT)
        Get
            If _lstAccountsForSalesCache Is Nothing Then
                ACCOUNT.CacheAccountSuggestions()
            End If
            Return _lstAccountsForSalesCache
        End Get
        Set
            _lstAccountsForSalesCache = value
        End Set
    End Property

    Public Shared Property _AccountsForPaymentsCache As List(Of ACCOUNT)
        Get
            If _lstAccountsForPaymentsCache Is Nothing Then
                ACCOUNT.CacheAccountSuggestions()
            End If
            Return _lstAccountsForPaymentsCache
        End Get
        Set
            _lstAccountsForPaymentsCache = value
        End Set
    End Property

    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of ACCOUNT)
        Return From a In oDataContext.Accounts Select a
    End Function

    Public Shared Function GetAccountName(ByVal strAccountNumber As String, ByRef oDataContext As DatabaseDataContext) As String
        Return ConvStr((From a In oDataContext.Accounts Where a.AccountNumber = strAccountNumber Select a.AccountDescription).FirstOrDefault, "")
    End Function

    Public Shared Sub CacheAccountSuggestions()
        Dim lstAccounts As List(Of ACCOUNT)
        Dim oDataContext As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        lstAccounts = GetAllRecords(oDataContext).ToList
        If _lstAccountsForSalesCache IsNot Nothing Then
            _lstAccountsForSalesCache.Clear()
            _lstAccountsForPaymentsCache.Clear()
        Else
            _lstAccountsForSalesCache = New List(Of ACCOUNT)
            _lstAccountsForPaymentsCache = New List(Of ACCOUNT)
        End If
        _lstAccountsForSalesCache.AddRange((From a In lstAccounts Select a Where a.AccountUseForSales).ToList)
        _lstAccountsForPaymentsCache.AddRange((From a In lstAccounts Select a Where a.AccountUseForPayments).ToList)
    End Sub
    Private Shared _lstAccountsForSalesCache As List(Of ACCOUNT) = Nothing
    Private Shared _lstAccountsForPaymentsCache As List(Of ACCOUNT) = Nothing

    Public Event PropertyChanging As PropertyChangingEventHandler Implements  _
        INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements  _
        INotifyPropertyChanged.PropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AccountNumber", DbType:="VarChar(25) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property AccountNumber() As String
        Get
            Return Me._AccountNumber
        End Get
        Set
            If (String.Equals(Me._AccountNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._AccountNumber = value
                Me.SendPropertyChanged("AccountNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AccountDescription", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property AccountDescription() As String
        Get
            Return Me._AccountDescription
        End Get
        Set
            If (String.Equals(Me._AccountDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._AccountDescription = value
                Me.SendPropertyChanged("AccountDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AccountTaxPercentage", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property AccountTaxPercentage() As System.Nullable(Of Decimal)
        Get
            Return Me._AccountTaxPercentage
        End Get
        Set
            If (Me._AccountTaxPercentage.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._AccountTaxPercentage = value
                Me.SendPropertyChanged("AccountTaxPercentage")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AccountUseForSales", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property AccountUseForSales() As Boolean
        Get
            Return Me._AccountUseForSales
        End Get
        Set
            If ((Me._AccountUseForSales = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._AccountUseForSales = value
                Me.SendPropertyChanged("AccountUseForSales")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AccountUseForPurchases", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property AccountUseForPurchases() As Boolean
        Get
            Return Me._AccountUseForPurchases
        End Get
        Set
            If ((Me._AccountUseForPurchases = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._AccountUseForPurchases = value
                Me.SendPropertyChanged("AccountUseForPurchases")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AccountUseForPayments", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property AccountUseForPayments() As Boolean
        Get
            Return Me._AccountUseForPayments
        End Get
        Set
            If ((Me._AccountUseForPayments = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._AccountUseForPayments = value
                Me.SendPropertyChanged("AccountUseForPayments")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, ACCOUNT.emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class

Public Class BankAccount
    Inherits cBaseLinq

    Public Sub New()
        MyBase.New
    End Sub
End Class
