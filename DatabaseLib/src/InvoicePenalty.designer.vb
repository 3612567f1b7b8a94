Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.InvoicePenalties")>
Partial Public Class InvoicePenalty
	Inherits BaseLinqLib.cBaseLinq
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _InvoicePenaltyID As Integer
	
	Private _InvoiceNumber As Integer
	
	Private _InvoicePenaltyDate As Date
	
	Private _InvoicePenaltyAmount As Decimal
	
	Private _InvoicePenaltyAccount As String
	
	Private _InvoicePenaltyDescription As String
	
	Private _InvoicePenaltyPaid As Boolean
	
	Private _CreatedDateTime As Date
	
	Private _CreatedUser As String
	
	Private _InvoicePenaltyTypeNumber As System.Nullable(Of Integer)
	
	Private _InvoicePenaltyPaidAmount As System.Nullable(Of Decimal)
	
	Private _Invoice As EntityRef(Of Invoice)
	
    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        MyBase.New()
        _Invoice = CType(Nothing, EntityRef(Of Invoice))
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoicePenaltyID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltyID() As Integer
        Get
            Return Me._InvoicePenaltyID
        End Get
        Set(value As Integer)
            If (Me._InvoicePenaltyID <> value) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltyID = value
                Me.SendPropertyChanged("InvoicePenaltyID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNumber() As Integer
        Get
            Return Me._InvoiceNumber
        End Get
        Set(value As Integer)
            If (Me._InvoiceNumber <> value) Then
                If Me._Invoice.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoicePenaltyDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltyDate() As Date
        Get
            Return Me._InvoicePenaltyDate
        End Get
        Set(value As Date)
            If (Me._InvoicePenaltyDate <> value) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltyDate = value
                Me.SendPropertyChanged("InvoicePenaltyDate")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoicePenaltyAmount", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltyAmount() As Decimal
        Get
            Return Me._InvoicePenaltyAmount
        End Get
        Set(value As Decimal)
            If (Me._InvoicePenaltyAmount <> value) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltyAmount = value
                Me.SendPropertyChanged("InvoicePenaltyAmount")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoicePenaltyAccount", DbType:="VarChar(25)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltyAccount() As String
        Get
            Return Me._InvoicePenaltyAccount
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoicePenaltyAccount, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltyAccount = value
                Me.SendPropertyChanged("InvoicePenaltyAccount")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoicePenaltyDescription", DbType:="NVarChar(250)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltyDescription() As String
        Get
            Return Me._InvoicePenaltyDescription
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoicePenaltyDescription, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltyDescription = value
                Me.SendPropertyChanged("InvoicePenaltyDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoicePenaltyPaid", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltyPaid() As Boolean
        Get
            Return Me._InvoicePenaltyPaid
        End Get
        Set(value As Boolean)
            If (Me._InvoicePenaltyPaid <> value) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltyPaid = value
                Me.SendPropertyChanged("InvoicePenaltyPaid")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(value As Date)
            If (Me._CreatedDateTime <> value) Then
                Me.SendPropertyChanging()
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return Me._CreatedUser
        End Get
        Set(value As String)
            If (String.Equals(Me._CreatedUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedUser = value
                Me.SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoicePenaltyTypeNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltyTypeNumber() As System.Nullable(Of Integer)
        Get
            Return Me._InvoicePenaltyTypeNumber
        End Get
        Set(value As System.Nullable(Of Integer))
            If (Me._InvoicePenaltyTypeNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltyTypeNumber = value
                Me.SendPropertyChanged("InvoicePenaltyTypeNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoicePenaltyPaidAmount", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltyPaidAmount() As System.Nullable(Of Decimal)
        Get
            Return Me._InvoicePenaltyPaidAmount
        End Get
        Set(value As System.Nullable(Of Decimal))
            If (Me._InvoicePenaltyPaidAmount.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltyPaidAmount = value
                Me.SendPropertyChanged("InvoicePenaltyPaidAmount")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Invoice_InvoicePenalty", Storage:="_Invoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property Invoice() As Invoice
        Get
            Return Me._Invoice.Entity
        End Get
        Set(value As Invoice)
            Dim previousValue As Invoice = Me._Invoice.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Invoice.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Invoice.Entity = Nothing
                    previousValue.InvoicePenalties.Remove(Me)
                End If
                Me._Invoice.Entity = value
                If (Not (value) Is Nothing) Then
                    value.InvoicePenalties.Add(Me)
                    Me._InvoiceNumber = value.InvoiceNumber
                Else
                    Me._InvoiceNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("Invoice")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    AndAlso (Not (Me.PropertyChangingEvent) Is Nothing)) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    AndAlso (Not (Me.PropertyChangedEvent) Is Nothing)) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
