#Disable Warning BC40000 ' Type or member is obsolete
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.PaymentTerms")>  _
Partial Public Class PaymentTerm
    Inherits Global.BaseLinqLib.cBaseLinq
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _PaymentTermNumber As Integer

    Private _PaymentTermDescription As String

    Private _PaymentTermDays As Integer

    Private _Sellers As EntitySet(Of Seller)

    Private _ContractInvoices As EntitySet(Of ContractInvoice)

    Private _SalesOrders As EntitySet(Of SalesOrder)

    Private _Invoices As EntitySet(Of Invoice)

    Private _Customers As EntitySet(Of Customer)

    Private _PurchaseInvoices As EntitySet(Of PurchaseInvoice)

    Public Sub New()
        MyBase.New
        Me._Sellers = New EntitySet(Of Seller)(AddressOf Me.attach_Sellers, AddressOf Me.detach_Sellers)
        Me._ContractInvoices = New EntitySet(Of ContractInvoice)(AddressOf Me.attach_ContractInvoices, AddressOf Me.detach_ContractInvoices)
        Me._SalesOrders = New EntitySet(Of SalesOrder)(AddressOf Me.attach_SalesOrders, AddressOf Me.detach_SalesOrders)
        Me._Invoices = New EntitySet(Of Invoice)(AddressOf Me.attach_Invoices, AddressOf Me.detach_Invoices)
        Me._Customers = New EntitySet(Of Customer)(AddressOf Me.attach_Customers, AddressOf Me.detach_Customers)
        Me._PurchaseInvoices = New EntitySet(Of PurchaseInvoice)(AddressOf Me.attach_PurchaseInvoices, AddressOf Me.detach_PurchaseInvoices)
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PaymentTermNumber", DbType:="Int NOT NULL", IsPrimaryKey:=true, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PaymentTermNumber As Integer
        Get
            Return Me._PaymentTermNumber
        End Get
        Set
            If ((Me._PaymentTermNumber = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._PaymentTermNumber = value
                Me.SendPropertyChanged("PaymentTermNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PaymentTermDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PaymentTermDescription As String
        Get
            Return Me._PaymentTermDescription
        End Get
        Set
            If (String.Equals(Me._PaymentTermDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._PaymentTermDescription = value
                Me.SendPropertyChanged("PaymentTermDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PaymentTermDays", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PaymentTermDays As Integer
        Get
            Return Me._PaymentTermDays
        End Get
        Set
            If ((Me._PaymentTermDays = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._PaymentTermDays = value
                Me.SendPropertyChanged("PaymentTermDays")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PaymentTerm_Seller", Storage:="_Sellers", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber")>  _
    Public Property Sellers As EntitySet(Of Seller)
        Get
            Return Me._Sellers
        End Get
        Set
            Me._Sellers.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PaymentTerm_ContractInvoice", Storage:="_ContractInvoices", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber")>  _
    Public Property ContractInvoices As EntitySet(Of ContractInvoice)
        Get
            Return Me._ContractInvoices
        End Get
        Set
            Me._ContractInvoices.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PaymentTerm_SalesOrder", Storage:="_SalesOrders", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber")>  _
    Public Property SalesOrders As EntitySet(Of SalesOrder)
        Get
            Return Me._SalesOrders
        End Get
        Set
            Me._SalesOrders.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PaymentTerm_Invoice", Storage:="_Invoices", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber")>  _
    Public Property Invoices As EntitySet(Of Invoice)
        Get
            Return Me._Invoices
        End Get
        Set
            Me._Invoices.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PaymentTerm_Customer", Storage:="_Customers", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber")>  _
    Public Property Customers As EntitySet(Of Customer)
        Get
            Return Me._Customers
        End Get
        Set
            Me._Customers.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PaymentTerm_PurchaseInvoice", Storage:="_PurchaseInvoices", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber")>  _
    Public Property PurchaseInvoices As EntitySet(Of PurchaseInvoice)
        Get
            Return Me._PurchaseInvoices
        End Get
        Set
            Me._PurchaseInvoices.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Me.PropertyChangedEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private Sub attach_Sellers(ByVal entity As Seller)
        Me.SendPropertyChanging
        entity.PaymentTerm = Me
    End Sub

    Private Sub detach_Sellers(ByVal entity As Seller)
        Me.SendPropertyChanging
        entity.PaymentTerm = Nothing
    End Sub

    Private Sub attach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging
        entity.PaymentTerm = Me
    End Sub

    Private Sub detach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging
        entity.PaymentTerm = Nothing
    End Sub

    Private Sub attach_SalesOrders(ByVal entity As SalesOrder)
        Me.SendPropertyChanging
        entity.PaymentTerm = Me
    End Sub

    Private Sub detach_SalesOrders(ByVal entity As SalesOrder)
        Me.SendPropertyChanging
        entity.PaymentTerm = Nothing
    End Sub

    Private Sub attach_Invoices(ByVal entity As Invoice)
        Me.SendPropertyChanging
        entity.PaymentTerm = Me
    End Sub

    Private Sub detach_Invoices(ByVal entity As Invoice)
        Me.SendPropertyChanging
        entity.PaymentTerm = Nothing
    End Sub

    Private Sub attach_Customers(ByVal entity As Customer)
        Me.SendPropertyChanging
        entity.PaymentTerm = Me
    End Sub

    Private Sub detach_Customers(ByVal entity As Customer)
        Me.SendPropertyChanging
        entity.PaymentTerm = Nothing
    End Sub

    Private Sub attach_PurchaseInvoices(ByVal entity As PurchaseInvoice)
        Me.SendPropertyChanging
        entity.PaymentTerm = Me
    End Sub

    Private Sub detach_PurchaseInvoices(ByVal entity As PurchaseInvoice)
        Me.SendPropertyChanging
        entity.PaymentTerm = Nothing
    End Sub

End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.v_invoices")>  _
Partial Public Class v_invoice
    Inherits Global.BaseLinqLib.cBaseLinq
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _InvoiceNumber As Integer

    Private _InvoiceDate As Date

    Private _InvoiceDueDate As Date

    Private _InvoiceReference As String

    Private _InvoiceYourReference As String

    Private _InvoiceOurReference As String

    Private _InvoiceCustomerName1 As String

    Private _InvoiceCustomerName2 As String

    Private _InvoiceCustomerAddress1 As String

    Private _InvoiceCustomerAddress2 As String

    Private _InvoiceCustomerContact As String

    Private _InvoiceCustomerVatRegistrationNumber As String

    Private _InvoiceMethodDescription As String

    Private _DeliveryTermDescription As String

    Private _DeliveryMethodDescription As String

    Private _PaymentTermDescription As String

    Private _InvoiceSumWithoutTaxes As Decimal

    Private _InvoiceSumWithTaxes As Decimal

    Private _InvoiceSumTax As Decimal

    Private _v_invoicerows As EntitySet(Of v_invoicerow)

    Public Sub New()
        MyBase.New
        Me._v_invoicerows = New EntitySet(Of v_invoicerow)(AddressOf Me.attach_v_invoicerows, AddressOf Me.detach_v_invoicerows)
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", IsPrimaryKey:=true, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceNumber As Integer
        Get
            Return Me._InvoiceNumber
        End Get
        Set
            If ((Me._InvoiceNumber = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceDate As Date
        Get
            Return Me._InvoiceDate
        End Get
        Set
            If ((Me._InvoiceDate = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._InvoiceDate = value
                Me.SendPropertyChanged("InvoiceDate")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceDueDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceDueDate As Date
        Get
            Return Me._InvoiceDueDate
        End Get
        Set
            If ((Me._InvoiceDueDate = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._InvoiceDueDate = value
                Me.SendPropertyChanged("InvoiceDueDate")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceReference", DbType:="VarChar(40) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceReference As String
        Get
            Return Me._InvoiceReference
        End Get
        Set
            If (String.Equals(Me._InvoiceReference, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceReference = value
                Me.SendPropertyChanged("InvoiceReference")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceYourReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceYourReference As String
        Get
            Return Me._InvoiceYourReference
        End Get
        Set
            If (String.Equals(Me._InvoiceYourReference, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceYourReference = value
                Me.SendPropertyChanged("InvoiceYourReference")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceOurReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceOurReference As String
        Get
            Return Me._InvoiceOurReference
        End Get
        Set
            If (String.Equals(Me._InvoiceOurReference, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceOurReference = value
                Me.SendPropertyChanged("InvoiceOurReference")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceCustomerName1 As String
        Get
            Return Me._InvoiceCustomerName1
        End Get
        Set
            If (String.Equals(Me._InvoiceCustomerName1, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceCustomerName1 = value
                Me.SendPropertyChanged("InvoiceCustomerName1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceCustomerName2 As String
        Get
            Return Me._InvoiceCustomerName2
        End Get
        Set
            If (String.Equals(Me._InvoiceCustomerName2, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceCustomerName2 = value
                Me.SendPropertyChanged("InvoiceCustomerName2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceCustomerAddress1 As String
        Get
            Return Me._InvoiceCustomerAddress1
        End Get
        Set
            If (String.Equals(Me._InvoiceCustomerAddress1, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceCustomerAddress1 = value
                Me.SendPropertyChanged("InvoiceCustomerAddress1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceCustomerAddress2 As String
        Get
            Return Me._InvoiceCustomerAddress2
        End Get
        Set
            If (String.Equals(Me._InvoiceCustomerAddress2, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceCustomerAddress2 = value
                Me.SendPropertyChanged("InvoiceCustomerAddress2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceCustomerContact As String
        Get
            Return Me._InvoiceCustomerContact
        End Get
        Set
            If (String.Equals(Me._InvoiceCustomerContact, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceCustomerContact = value
                Me.SendPropertyChanged("InvoiceCustomerContact")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceCustomerVatRegistrationNumber As String
        Get
            Return Me._InvoiceCustomerVatRegistrationNumber
        End Get
        Set
            If (String.Equals(Me._InvoiceCustomerVatRegistrationNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceCustomerVatRegistrationNumber = value
                Me.SendPropertyChanged("InvoiceCustomerVatRegistrationNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceMethodDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceMethodDescription As String
        Get
            Return Me._InvoiceMethodDescription
        End Get
        Set
            If (String.Equals(Me._InvoiceMethodDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceMethodDescription = value
                Me.SendPropertyChanged("InvoiceMethodDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DeliveryTermDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property DeliveryTermDescription As String
        Get
            Return Me._DeliveryTermDescription
        End Get
        Set
            If (String.Equals(Me._DeliveryTermDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._DeliveryTermDescription = value
                Me.SendPropertyChanged("DeliveryTermDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DeliveryMethodDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property DeliveryMethodDescription As String
        Get
            Return Me._DeliveryMethodDescription
        End Get
        Set
            If (String.Equals(Me._DeliveryMethodDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._DeliveryMethodDescription = value
                Me.SendPropertyChanged("DeliveryMethodDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PaymentTermDescription", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PaymentTermDescription As String
        Get
            Return Me._PaymentTermDescription
        End Get
        Set
            If (String.Equals(Me._PaymentTermDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._PaymentTermDescription = value
                Me.SendPropertyChanged("PaymentTermDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceSumWithoutTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceSumWithoutTaxes As Decimal
        Get
            Return Me._InvoiceSumWithoutTaxes
        End Get
        Set
            If ((Me._InvoiceSumWithoutTaxes = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._InvoiceSumWithoutTaxes = value
                Me.SendPropertyChanged("InvoiceSumWithoutTaxes")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceSumWithTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceSumWithTaxes As Decimal
        Get
            Return Me._InvoiceSumWithTaxes
        End Get
        Set
            If ((Me._InvoiceSumWithTaxes = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._InvoiceSumWithTaxes = value
                Me.SendPropertyChanged("InvoiceSumWithTaxes")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceSumTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>  _
    Public Property InvoiceSumTax As Decimal
        Get
            Return Me._InvoiceSumTax
        End Get
        Set
            If ((Me._InvoiceSumTax = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._InvoiceSumTax = value
                Me.SendPropertyChanged("InvoiceSumTax")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="v_invoice_v_invoicerow", Storage:="_v_invoicerows", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>  _
    Public Property v_invoicerows As EntitySet(Of v_invoicerow)
        Get
            Return Me._v_invoicerows
        End Get
        Set
            Me._v_invoicerows.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Me.PropertyChangedEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private Sub attach_v_invoicerows(ByVal entity As v_invoicerow)
        Me.SendPropertyChanging
        entity.v_invoice = Me
    End Sub

    Private Sub detach_v_invoicerows(ByVal entity As v_invoicerow)
        Me.SendPropertyChanging
        entity.v_invoice = Nothing
    End Sub

End Class
#Enable Warning BC40000 ' Type or member is obsolete
