Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports CommonLib
Imports CommonLib.Conversions

''' <summary>
''' Maps the class to dbo.Invoices. Every column uses UpdateCheck.Never, so SubmitChanges updates
''' rows by key alone and does not detect concurrent changes. Concurrent editing is instead
''' coordinated by the EditDateTime and EditUser stamps that StartEditing and EndEditing maintain.
''' iXMLImportable lets an XML import add InvoiceRow children through the region at the end of the
''' class.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Invoices")>
Public Class Invoice
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged, iXMLImportable

    ''' <summary>
    ''' Reused for every PropertyChanging notice. LINQ to SQL only needs to know that the entity is
    ''' about to change so it can copy the original values; the empty property name is enough for
    ''' that.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Primary key. When it is assigned through the property, OnInvoiceNumberChanged also
    ''' regenerates InvoiceReference, so the number and the reference stay paired.
    ''' </summary>
    Private _InvoiceNumber As Integer
    Private _InvoiceDate As Date
    Private _PaymentTermNumber As Integer
    Private _InvoiceDueDate As Date
    Private _InvoiceYourReference As String
    Private _InvoiceOurReference As String
    Private _InvoiceMethodNumber As Integer
    Private _InvoiceReference As String
    Private _InvoiceBarcode As String
    Private _InvoiceSumWithoutTaxes As Decimal
    Private _InvoiceSumWithTaxes As Decimal
    Private _InvoiceSumTax As Decimal
    Private _InvoicePaymentSum As Decimal
    Private _InvoiceNotes As String
    Private _Printed As Boolean
    Private _Locked As Boolean
    ''' <summary>
    ''' The invoice, delivery and order customer blocks each hold a nullable customer number plus
    ''' copied name, address, contact and VAT fields. The text is a snapshot written by SetCustomer,
    ''' CopyFromSalesOrder or an import, and these plain columns do not follow later edits to the
    ''' customer record.
    ''' </summary>
    Private _InvoiceCustomerNumber As Nullable(Of Integer)
    Private _InvoiceCustomerName1 As String
    Private _InvoiceCustomerName2 As String
    Private _InvoiceCustomerAddress1 As String
    Private _InvoiceCustomerAddress2 As String
    Private _InvoiceCustomerContact As String
    Private _InvoiceCustomerVatRegistrationNumber As String
    Private _DeliveryCustomerNumber As Nullable(Of Integer)
    Private _DeliveryCustomerName1 As String
    Private _DeliveryCustomerName2 As String
    Private _DeliveryCustomerAddress1 As String
    Private _DeliveryCustomerAddress2 As String
    Private _DeliveryCustomerContact As String
    Private _DeliveryCustomerVatRegistrationNumber As String
    Private _OrderCustomerNumber As Nullable(Of Integer)
    Private _OrderCustomerName1 As String
    Private _OrderCustomerName2 As String
    Private _OrderCustomerAddress1 As String
    Private _OrderCustomerAddress2 As String
    Private _OrderCustomerContact As String
    Private _OrderCustomerVatRegistrationNumber As String
    Private _DeliveryMethodNumber As Integer
    Private _DeliveryTermNumber As Integer
    ''' <summary>
    ''' CreatedDateTime and CreatedUser are marked IsDbGenerated. LINQ to SQL therefore leaves them
    ''' out of the INSERT and reads the database's values back after it.
    ''' </summary>
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    ''' <summary>
    ''' EditDateTime and EditUser act as an edit lock. StartEditing stamps them in the database
    ''' through a separate context; EndEditing clears them on this instance.
    ''' </summary>
    Private _EditDateTime As Nullable(Of Date)
    Private _EditUser As String
    Private _SellerNumber As Nullable(Of Integer)
    Private _InvoicePaymentCompleteDate As Nullable(Of Date)
    Private _PricesIncludeTax As Boolean
    Private _InvoiceVirtualBarcodeVersion5 As String
    Private _InvoiceBarcodeCode128 As String
    Private _InvoiceCustomerEmail As String
    Private _InvoiceMemberNumber As Nullable(Of Integer)
    Private _DeliveryMemberNumber As Nullable(Of Integer)
    Private _OrderMemberNumber As Nullable(Of Integer)
    Private _InvoiceReferenceV5 As String
    ''' <summary>
    ''' The company e-invoice block is filled by SetCompanyEInvoiceInformations and the customer
    ''' block below by SetCustomerEInvoiceInformations. Both are stored on each invoice rather than
    ''' read from the source records at send time.
    ''' </summary>
    Private _CompanyEInvoiceBankAccountBankName As String
    Private _CompanyEInvoiceBankAccountBic As String
    Private _CompanyEInvoiceBankAccountIBAN As String
    Private _CompanyEInvoiceVatRegistrationNumber As String
    Private _CompanyEInvoiceName As String
    Private _CompanyEInvoiceStreetAddress As String
    Private _CompanyEInvoiceCity As String
    Private _CompanyEInvoicePostalCode As String
    Private _CompanyEInvoiceOVT As String
    Private _CompanyEInvoiceOperator As String
    Private _CustomerEInvoiceBankAccountBankName As String
    Private _CustomerEInvoiceBankAccountBic As String
    Private _CustomerEInvoiceBankAccountIBAN As String
    Private _CustomerEInvoiceVatRegistrationNumber As String
    Private _CustomerEInvoiceName As String
    Private _CustomerEInvoiceStreetAddress As String
    Private _CustomerEInvoiceCity As String
    Private _CustomerEInvoicePostalCode As String
    Private _CustomerEInvoiceOVT As String
    Private _CustomerEInvoiceOperator As String
    Private _CompanyEInvoiceVatObligated As Boolean
    ''' <summary>
    ''' State flags. OnInvoiceStateSentChanged keeps InvoiceStateNotReady equal to the negation of
    ''' InvoiceStateSent whenever Sent changes.
    ''' </summary>
    Private _InvoiceStateNotReady As Boolean
    Private _InvoiceStateSent As Boolean
    Private _InvoiceStatePaymentReminder As Boolean
    Private _InvoiceStateInCollection As Boolean
    Private _InvoicePenaltySum As Nullable(Of Decimal)
    ''' <summary>
    ''' Nullable. Any change goes through OnInvoiceRoundingChanged, which recalculates the whole
    ''' invoice.
    ''' </summary>
    Private _InvoiceRounding As Nullable(Of Decimal)
    Private _CompanyEInvoicePhoneNumber As String
    Private _CompanyEInvoiceEmailAddress As String

    ''' <summary>
    ''' Child collections, one-to-many on the invoice number. The constructor wires each one to
    ''' callbacks that set or clear the child's Invoice reference.
    ''' </summary>
    Private _InvoiceTaxes As EntitySet(Of InvoiceTax)
    Private _SalesOrderDeliveries As EntitySet(Of SalesOrderDelivery)
    Private _InvoicePenalties As EntitySet(Of InvoicePenalty)
    Private _InvoicePayments As EntitySet(Of InvoicePayment)
    Private _InvoiceRows As EntitySet(Of InvoiceRow)
    Private _ContractInvoices As EntitySet(Of ContractInvoice)
    Private _Tasks As EntitySet(Of Task)
    ''' <summary>
    ''' Parent references. Each is paired with a foreign-key number field above. Once a reference
    ''' has been loaded or assigned, the setter of its number field throws, so after that point the
    ''' parent can only be changed through the reference.
    ''' </summary>
    Private _DeliveryMethod As EntityRef(Of DELIVERYMETHOD)
    Private _DeliveryTerm As EntityRef(Of DELIVERYTERM)
    Private _InvoiceMethod As EntityRef(Of InvoiceMethod)
    Private _PaymentTerm As EntityRef(Of PaymentTerm)
    Private _Seller As EntityRef(Of Seller)

    ''' <summary>
    ''' Creates the child sets with their callbacks. Each parent EntityRef starts as an empty,
    ''' unloaded reference, so the number setters can still be used until a parent is read or
    ''' assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._InvoiceTaxes = New EntitySet(Of InvoiceTax)(AddressOf Me.attach_InvoiceTaxes, AddressOf Me.detach_InvoiceTaxes)
        Me._SalesOrderDeliveries = New EntitySet(Of SalesOrderDelivery)(AddressOf Me.attach_SalesOrderDeliveries, AddressOf Me.detach_SalesOrderDeliveries)
        Me._InvoicePenalties = New EntitySet(Of InvoicePenalty)(AddressOf Me.attach_InvoicePenalties, AddressOf Me.detach_InvoicePenalties)
        Me._InvoicePayments = New EntitySet(Of InvoicePayment)(AddressOf Me.attach_InvoicePayments, AddressOf Me.detach_InvoicePayments)
        Me._InvoiceRows = New EntitySet(Of InvoiceRow)(AddressOf Me.attach_InvoiceRows, AddressOf Me.detach_InvoiceRows)
        Me._ContractInvoices = New EntitySet(Of ContractInvoice)(AddressOf Me.attach_ContractInvoices, AddressOf Me.detach_ContractInvoices)
        Me._Tasks = New EntitySet(Of Task)(AddressOf Me.attach_Tasks, AddressOf Me.detach_Tasks)
        Me._DeliveryMethod = CType(Nothing, EntityRef(Of DELIVERYMETHOD))
        Me._DeliveryTerm = CType(Nothing, EntityRef(Of DELIVERYTERM))
        Me._InvoiceMethod = CType(Nothing, EntityRef(Of InvoiceMethod))
        Me._PaymentTerm = CType(Nothing, EntityRef(Of PaymentTerm))
        Me._Seller = CType(Nothing, EntityRef(Of Seller))
        OnCreated()
    End Sub

    ''' <summary>
    ''' Key column with no database generation, so code must supply the number, normally
    ''' GetMaxInvoiceNumber plus one in CreateNewInvoice or RenumberInvoices.
    ''' </summary>
    <Column(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNumber() As Integer
        Get
            Return Me._InvoiceNumber
        End Get
        Set(value As Integer)
            ' Every column setter follows this pattern. Equal values return early. Otherwise
            ' PropertyChanging is raised before the write, so the tracker captures the old state,
            ' and PropertyChanged after it.
            If ((Me._InvoiceNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
                ' Runs after the change notification. The InvoiceReference assignment it makes
                ' raises its own events; for example, number 123 produces reference "1232".
                Me.OnInvoiceNumberChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DbType Date keeps only the date, so a time part such as the one Now supplies in
    ''' SetDefaultNewInvoiceValues is not stored.
    ''' </summary>
    <Column(Storage:="_InvoiceDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceDate() As Date
        Get
            Return Me._InvoiceDate
        End Get
        Set(value As Date)
            If ((Me._InvoiceDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceDate = value
                Me.SendPropertyChanged("InvoiceDate")
            End If
        End Set
    End Property

    <Column(Storage:="_PaymentTermNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PaymentTermNumber() As Integer
        Get
            Return Me._PaymentTermNumber
        End Get
        Set(value As Integer)
            If ((Me._PaymentTermNumber = value) = False) Then
                ' The number can change only while the PaymentTerm reference is untouched. Once
                ' the reference is loaded or assigned, LINQ to SQL's exception forces changes
                ' through the PaymentTerm property, so the key and the object cannot disagree.
                ' CopyFromSalesOrder assigns the PaymentTerm object, which writes the number
                ' itself.
                If Me._PaymentTerm.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PaymentTermNumber = value
                Me.SendPropertyChanged("PaymentTermNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceDueDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceDueDate() As Date
        Get
            Return Me._InvoiceDueDate
        End Get
        Set(value As Date)
            If ((Me._InvoiceDueDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceDueDate = value
                Me.SendPropertyChanged("InvoiceDueDate")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceYourReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceYourReference() As String
        Get
            Return Me._InvoiceYourReference
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceYourReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceYourReference = value
                Me.SendPropertyChanged("InvoiceYourReference")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceOurReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceOurReference() As String
        Get
            Return Me._InvoiceOurReference
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceOurReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceOurReference = value
                Me.SendPropertyChanged("InvoiceOurReference")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceMethodNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceMethodNumber() As Integer
        Get
            Return Me._InvoiceMethodNumber
        End Get
        Set(value As Integer)
            If ((Me._InvoiceMethodNumber = value) = False) Then
                ' Same guard as PaymentTermNumber, here tied to the InvoiceMethod reference.
                If Me._InvoiceMethod.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._InvoiceMethodNumber = value
                Me.SendPropertyChanged("InvoiceMethodNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' NOT NULL with CanBeNull False, so a reference must exist before insert. Assigning
    ''' InvoiceNumber and calling DoSavingOperations both fill it from the number.
    ''' </summary>
    <Column(Storage:="_InvoiceReference", DbType:="VarChar(40) NOT NULL", CanBeNull:=False, UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceReference() As String
        Get
            Return Me._InvoiceReference
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceReference = value
                Me.SendPropertyChanged("InvoiceReference")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceBarcode", DbType:="VarChar(60)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceBarcode() As String
        Get
            Return Me._InvoiceBarcode
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceBarcode, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceBarcode = value
                Me.SendPropertyChanged("InvoiceBarcode")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceSumWithoutTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceSumWithoutTaxes() As Decimal
        Get
            Return Me._InvoiceSumWithoutTaxes
        End Get
        Set(value As Decimal)
            If ((Me._InvoiceSumWithoutTaxes = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumWithoutTaxes = value
                Me.SendPropertyChanged("InvoiceSumWithoutTaxes")
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceSumWithTaxes and InvoicePaymentSum feed InvoiceSumOpen, InvoiceRequiredPaymentSum,
    ''' the open-balance filter in GetAllEInvoiceSendableRecords and the single payment built by
    ''' RecreateInvoicePayments.
    ''' </summary>
    <Column(Storage:="_InvoiceSumWithTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceSumWithTaxes() As Decimal
        Get
            Return Me._InvoiceSumWithTaxes
        End Get
        Set(value As Decimal)
            If ((Me._InvoiceSumWithTaxes = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumWithTaxes = value
                Me.SendPropertyChanged("InvoiceSumWithTaxes")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceSumTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceSumTax() As Decimal
        Get
            Return Me._InvoiceSumTax
        End Get
        Set(value As Decimal)
            If ((Me._InvoiceSumTax = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumTax = value
                Me.SendPropertyChanged("InvoiceSumTax")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written directly by RecreateInvoicePayments. It is compared with InvoiceSumWithTaxes to
    ''' decide whether an invoice is still e-invoice sendable.
    ''' </summary>
    <Column(Storage:="_InvoicePaymentSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePaymentSum() As Decimal
        Get
            Return Me._InvoicePaymentSum
        End Get
        Set(value As Decimal)
            If ((Me._InvoicePaymentSum = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePaymentSum = value
                Me.SendPropertyChanged("InvoicePaymentSum")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNotes() As String
        Get
            Return Me._InvoiceNotes
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceNotes, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceNotes = value
                Me.SendPropertyChanged("InvoiceNotes")
            End If
        End Set
    End Property

    <Column(Storage:="_Printed", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property Printed() As Boolean
        Get
            Return Me._Printed
        End Get
        Set(value As Boolean)
            If ((Me._Printed = value) = False) Then
                Me.SendPropertyChanging()
                Me._Printed = value
                Me.SendPropertyChanged("Printed")
            End If
        End Set
    End Property

    <Column(Storage:="_Locked", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property Locked() As Boolean
        Get
            Return Me._Locked
        End Get
        Set(value As Boolean)
            If ((Me._Locked = value) = False) Then
                Me.SendPropertyChanging()
                Me._Locked = value
                Me.SendPropertyChanged("Locked")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable setters compare with Nullable.Equals. Two Nothing values count as equal, and
    ''' Nothing against a value counts as different, so clearing a number that was set still raises
    ''' the events.
    ''' </summary>
    <Column(Storage:="_InvoiceCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerNumber() As Nullable(Of Integer)
        Get
            Return Me._InvoiceCustomerNumber
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._InvoiceCustomerNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerNumber = value
                Me.SendPropertyChanged("InvoiceCustomerNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerName1() As String
        Get
            Return Me._InvoiceCustomerName1
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceCustomerName1, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerName1 = value
                Me.SendPropertyChanged("InvoiceCustomerName1")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerName2() As String
        Get
            Return Me._InvoiceCustomerName2
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceCustomerName2, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerName2 = value
                Me.SendPropertyChanged("InvoiceCustomerName2")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerAddress1() As String
        Get
            Return Me._InvoiceCustomerAddress1
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceCustomerAddress1, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerAddress1 = value
                Me.SendPropertyChanged("InvoiceCustomerAddress1")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerAddress2() As String
        Get
            Return Me._InvoiceCustomerAddress2
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceCustomerAddress2, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerAddress2 = value
                Me.SendPropertyChanged("InvoiceCustomerAddress2")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerContact() As String
        Get
            Return Me._InvoiceCustomerContact
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceCustomerContact, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerContact = value
                Me.SendPropertyChanged("InvoiceCustomerContact")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerVatRegistrationNumber() As String
        Get
            Return Me._InvoiceCustomerVatRegistrationNumber
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceCustomerVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerVatRegistrationNumber = value
                Me.SendPropertyChanged("InvoiceCustomerVatRegistrationNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerNumber() As Nullable(Of Integer)
        Get
            Return Me._DeliveryCustomerNumber
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._DeliveryCustomerNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerNumber = value
                Me.SendPropertyChanged("DeliveryCustomerNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerName1() As String
        Get
            Return Me._DeliveryCustomerName1
        End Get
        Set(value As String)
            If (String.Equals(Me._DeliveryCustomerName1, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerName1 = value
                Me.SendPropertyChanged("DeliveryCustomerName1")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerName2() As String
        Get
            Return Me._DeliveryCustomerName2
        End Get
        Set(value As String)
            If (String.Equals(Me._DeliveryCustomerName2, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerName2 = value
                Me.SendPropertyChanged("DeliveryCustomerName2")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerAddress1() As String
        Get
            Return Me._DeliveryCustomerAddress1
        End Get
        Set(value As String)
            If (String.Equals(Me._DeliveryCustomerAddress1, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerAddress1 = value
                Me.SendPropertyChanged("DeliveryCustomerAddress1")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerAddress2() As String
        Get
            Return Me._DeliveryCustomerAddress2
        End Get
        Set(value As String)
            If (String.Equals(Me._DeliveryCustomerAddress2, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerAddress2 = value
                Me.SendPropertyChanged("DeliveryCustomerAddress2")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerContact() As String
        Get
            Return Me._DeliveryCustomerContact
        End Get
        Set(value As String)
            If (String.Equals(Me._DeliveryCustomerContact, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerContact = value
                Me.SendPropertyChanged("DeliveryCustomerContact")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerVatRegistrationNumber() As String
        Get
            Return Me._DeliveryCustomerVatRegistrationNumber
        End Get
        Set(value As String)
            If (String.Equals(Me._DeliveryCustomerVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerVatRegistrationNumber = value
                Me.SendPropertyChanged("DeliveryCustomerVatRegistrationNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerNumber() As Nullable(Of Integer)
        Get
            Return Me._OrderCustomerNumber
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._OrderCustomerNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerNumber = value
                Me.SendPropertyChanged("OrderCustomerNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerName1() As String
        Get
            Return Me._OrderCustomerName1
        End Get
        Set(value As String)
            If (String.Equals(Me._OrderCustomerName1, value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerName1 = value
                Me.SendPropertyChanged("OrderCustomerName1")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerName2() As String
        Get
            Return Me._OrderCustomerName2
        End Get
        Set(value As String)
            If (String.Equals(Me._OrderCustomerName2, value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerName2 = value
                Me.SendPropertyChanged("OrderCustomerName2")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerAddress1() As String
        Get
            Return Me._OrderCustomerAddress1
        End Get
        Set(value As String)
            If (String.Equals(Me._OrderCustomerAddress1, value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerAddress1 = value
                Me.SendPropertyChanged("OrderCustomerAddress1")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerAddress2() As String
        Get
            Return Me._OrderCustomerAddress2
        End Get
        Set(value As String)
            If (String.Equals(Me._OrderCustomerAddress2, value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerAddress2 = value
                Me.SendPropertyChanged("OrderCustomerAddress2")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerContact() As String
        Get
            Return Me._OrderCustomerContact
        End Get
        Set(value As String)
            If (String.Equals(Me._OrderCustomerContact, value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerContact = value
                Me.SendPropertyChanged("OrderCustomerContact")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerVatRegistrationNumber() As String
        Get
            Return Me._OrderCustomerVatRegistrationNumber
        End Get
        Set(value As String)
            If (String.Equals(Me._OrderCustomerVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerVatRegistrationNumber = value
                Me.SendPropertyChanged("OrderCustomerVatRegistrationNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryMethodNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryMethodNumber() As Integer
        Get
            Return Me._DeliveryMethodNumber
        End Get
        Set(value As Integer)
            If ((Me._DeliveryMethodNumber = value) = False) Then
                ' Same reference guard for DeliveryMethod. CopyFromSalesOrder and Duplicate assign
                ' this number directly, so they rely on the reference not having been read or set
                ' yet.
                If Me._DeliveryMethod.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._DeliveryMethodNumber = value
                Me.SendPropertyChanged("DeliveryMethodNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryTermNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryTermNumber() As Integer
        Get
            Return Me._DeliveryTermNumber
        End Get
        Set(value As Integer)
            If ((Me._DeliveryTermNumber = value) = False) Then
                ' Same reference guard for DeliveryTerm. The reference can also be set from the
                ' other side, when this invoice is added to a DELIVERYTERM's Invoices collection.
                If Me._DeliveryTerm.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._DeliveryTermNumber = value
                Me.SendPropertyChanged("DeliveryTermNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated: a value assigned in code is not sent on insert, and after SubmitChanges the
    ''' database value replaces it.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(value As Date)
            If ((Me._CreatedDateTime = value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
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

    <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime() As Nullable(Of Date)
        Get
            Return Me._EditDateTime
        End Get
        Set(value As Nullable(Of Date))
            If (Me._EditDateTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property

    <Column(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditUser() As String
        Get
            Return Me._EditUser
        End Get
        Set(value As String)
            If (String.Equals(Me._EditUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._EditUser = value
                Me.SendPropertyChanged("EditUser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable foreign key. Besides the Seller guard, a change raises PropertyChanged, which
    ''' Invoice_PropertyChanged answers by relinking the Seller object.
    ''' </summary>
    <Column(Storage:="_SellerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerNumber() As Nullable(Of Integer)
        Get
            Return Me._SellerNumber
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._SellerNumber.Equals(value) = False) Then
                If Me._Seller.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._SellerNumber = value
                Me.SendPropertyChanged("SellerNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoicePaymentCompleteDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePaymentCompleteDate() As Nullable(Of Date)
        Get
            Return Me._InvoicePaymentCompleteDate
        End Get
        Set(value As Nullable(Of Date))
            If (Me._InvoicePaymentCompleteDate.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePaymentCompleteDate = value
                Me.SendPropertyChanged("InvoicePaymentCompleteDate")
            End If
        End Set
    End Property

    <Column(Storage:="_PricesIncludeTax", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PricesIncludeTax() As Boolean
        Get
            Return Me._PricesIncludeTax
        End Get
        Set(value As Boolean)
            If ((Me._PricesIncludeTax = value) = False) Then
                Me.SendPropertyChanging()
                Me._PricesIncludeTax = value
                Me.SendPropertyChanged("PricesIncludeTax")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Built in DoSavingOperations from the bank account, the with-tax total, the reference and the
    ''' due date. InvoiceBarcodeCode128 is derived from it, so the two must be regenerated together.
    ''' </summary>
    <Column(Storage:="_InvoiceVirtualBarcodeVersion5", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceVirtualBarcodeVersion5() As String
        Get
            Return Me._InvoiceVirtualBarcodeVersion5
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceVirtualBarcodeVersion5, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceVirtualBarcodeVersion5 = value
                Me.SendPropertyChanged("InvoiceVirtualBarcodeVersion5")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceBarcodeCode128", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceBarcodeCode128() As String
        Get
            Return Me._InvoiceBarcodeCode128
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceBarcodeCode128, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceBarcodeCode128 = value
                Me.SendPropertyChanged("InvoiceBarcodeCode128")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceCustomerEmail", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerEmail() As String
        Get
            Return Me._InvoiceCustomerEmail
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceCustomerEmail, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerEmail = value
                Me.SendPropertyChanged("InvoiceCustomerEmail")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceMemberNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceMemberNumber() As Nullable(Of Integer)
        Get
            Return Me._InvoiceMemberNumber
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._InvoiceMemberNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceMemberNumber = value
                Me.SendPropertyChanged("InvoiceMemberNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_DeliveryMemberNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryMemberNumber() As Nullable(Of Integer)
        Get
            Return Me._DeliveryMemberNumber
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._DeliveryMemberNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryMemberNumber = value
                Me.SendPropertyChanged("DeliveryMemberNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_OrderMemberNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderMemberNumber() As Nullable(Of Integer)
        Get
            Return Me._OrderMemberNumber
        End Get
        Set(value As Nullable(Of Integer))
            If (Me._OrderMemberNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderMemberNumber = value
                Me.SendPropertyChanged("OrderMemberNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Filled in DoSavingOperations from InvoiceReference through ConvertRfInvoiceReference.
    ''' GetRecordByInvoiceReference also searches this column.
    ''' </summary>
    <Column(Storage:="_InvoiceReferenceV5", DbType:="VarChar(40)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceReferenceV5() As String
        Get
            Return Me._InvoiceReferenceV5
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceReferenceV5, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceReferenceV5 = value
                Me.SendPropertyChanged("InvoiceReferenceV5")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceBankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceBankAccountBankName() As String
        Get
            Return Me._CompanyEInvoiceBankAccountBankName
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceBankAccountBankName, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceBankAccountBankName = value
                Me.SendPropertyChanged("CompanyEInvoiceBankAccountBankName")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceBankAccountBic", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceBankAccountBic() As String
        Get
            Return Me._CompanyEInvoiceBankAccountBic
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceBankAccountBic, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceBankAccountBic = value
                Me.SendPropertyChanged("CompanyEInvoiceBankAccountBic")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceBankAccountIBAN", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceBankAccountIBAN() As String
        Get
            Return Me._CompanyEInvoiceBankAccountIBAN
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceBankAccountIBAN, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceBankAccountIBAN = value
                Me.SendPropertyChanged("CompanyEInvoiceBankAccountIBAN")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceVatRegistrationNumber() As String
        Get
            Return Me._CompanyEInvoiceVatRegistrationNumber
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceVatRegistrationNumber = value
                Me.SendPropertyChanged("CompanyEInvoiceVatRegistrationNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceName() As String
        Get
            Return Me._CompanyEInvoiceName
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceName, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceName = value
                Me.SendPropertyChanged("CompanyEInvoiceName")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceStreetAddress", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceStreetAddress() As String
        Get
            Return Me._CompanyEInvoiceStreetAddress
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceStreetAddress, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceStreetAddress = value
                Me.SendPropertyChanged("CompanyEInvoiceStreetAddress")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceCity", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceCity() As String
        Get
            Return Me._CompanyEInvoiceCity
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceCity, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceCity = value
                Me.SendPropertyChanged("CompanyEInvoiceCity")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoicePostalCode", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoicePostalCode() As String
        Get
            Return Me._CompanyEInvoicePostalCode
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoicePostalCode, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoicePostalCode = value
                Me.SendPropertyChanged("CompanyEInvoicePostalCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetOurEInvoiceAddress returns this value. Its customer counterpart must be non-empty for
    ''' GetAllEInvoiceSendableRecords to include an invoice.
    ''' </summary>
    <Column(Storage:="_CompanyEInvoiceOVT", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceOVT() As String
        Get
            Return Me._CompanyEInvoiceOVT
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceOVT, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceOVT = value
                Me.SendPropertyChanged("CompanyEInvoiceOVT")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceOperator", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceOperator() As String
        Get
            Return Me._CompanyEInvoiceOperator
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceOperator, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceOperator = value
                Me.SendPropertyChanged("CompanyEInvoiceOperator")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceBankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceBankAccountBankName() As String
        Get
            Return Me._CustomerEInvoiceBankAccountBankName
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceBankAccountBankName, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceBankAccountBankName = value
                Me.SendPropertyChanged("CustomerEInvoiceBankAccountBankName")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceBankAccountBic", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceBankAccountBic() As String
        Get
            Return Me._CustomerEInvoiceBankAccountBic
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceBankAccountBic, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceBankAccountBic = value
                Me.SendPropertyChanged("CustomerEInvoiceBankAccountBic")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceBankAccountIBAN", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceBankAccountIBAN() As String
        Get
            Return Me._CustomerEInvoiceBankAccountIBAN
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceBankAccountIBAN, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceBankAccountIBAN = value
                Me.SendPropertyChanged("CustomerEInvoiceBankAccountIBAN")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceVatRegistrationNumber() As String
        Get
            Return Me._CustomerEInvoiceVatRegistrationNumber
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceVatRegistrationNumber = value
                Me.SendPropertyChanged("CustomerEInvoiceVatRegistrationNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceName() As String
        Get
            Return Me._CustomerEInvoiceName
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceName, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceName = value
                Me.SendPropertyChanged("CustomerEInvoiceName")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceStreetAddress", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceStreetAddress() As String
        Get
            Return Me._CustomerEInvoiceStreetAddress
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceStreetAddress, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceStreetAddress = value
                Me.SendPropertyChanged("CustomerEInvoiceStreetAddress")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceCity", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceCity() As String
        Get
            Return Me._CustomerEInvoiceCity
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceCity, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceCity = value
                Me.SendPropertyChanged("CustomerEInvoiceCity")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoicePostalCode", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoicePostalCode() As String
        Get
            Return Me._CustomerEInvoicePostalCode
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoicePostalCode, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoicePostalCode = value
                Me.SendPropertyChanged("CustomerEInvoicePostalCode")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceOVT", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceOVT() As String
        Get
            Return Me._CustomerEInvoiceOVT
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceOVT, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceOVT = value
                Me.SendPropertyChanged("CustomerEInvoiceOVT")
            End If
        End Set
    End Property

    <Column(Storage:="_CustomerEInvoiceOperator", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceOperator() As String
        Get
            Return Me._CustomerEInvoiceOperator
        End Get
        Set(value As String)
            If (String.Equals(Me._CustomerEInvoiceOperator, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceOperator = value
                Me.SendPropertyChanged("CustomerEInvoiceOperator")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceVatObligated", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceVatObligated() As Boolean
        Get
            Return Me._CompanyEInvoiceVatObligated
        End Get
        Set(value As Boolean)
            If ((Me._CompanyEInvoiceVatObligated = value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceVatObligated = value
                Me.SendPropertyChanged("CompanyEInvoiceVatObligated")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceStateNotReady", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceStateNotReady() As Boolean
        Get
            Return Me._InvoiceStateNotReady
        End Get
        Set(value As Boolean)
            If ((Me._InvoiceStateNotReady = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceStateNotReady = value
                Me.SendPropertyChanged("InvoiceStateNotReady")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceStateSent", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceStateSent() As Boolean
        Get
            Return Me._InvoiceStateSent
        End Get
        Set(value As Boolean)
            If ((Me._InvoiceStateSent = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceStateSent = value
                Me.SendPropertyChanged("InvoiceStateSent")
                ' Marking an invoice sent clears InvoiceStateNotReady, and unmarking it sets the
                ' flag again. The call runs after Sent's own PropertyChanged, so NotReady then
                ' raises its own notifications.
                Me.OnInvoiceStateSentChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceStatePaymentReminder", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceStatePaymentReminder() As Boolean
        Get
            Return Me._InvoiceStatePaymentReminder
        End Get
        Set(value As Boolean)
            If ((Me._InvoiceStatePaymentReminder = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceStatePaymentReminder = value
                Me.SendPropertyChanged("InvoiceStatePaymentReminder")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceStateInCollection", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceStateInCollection() As Boolean
        Get
            Return Me._InvoiceStateInCollection
        End Get
        Set(value As Boolean)
            If ((Me._InvoiceStateInCollection = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceStateInCollection = value
                Me.SendPropertyChanged("InvoiceStateInCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable. InvoiceSumOpen and InvoiceRequiredPaymentSum add it through ConvDec, and Duplicate
    ''' resets it to Nothing on copies.
    ''' </summary>
    <Column(Storage:="_InvoicePenaltySum", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltySum() As Nullable(Of Decimal)
        Get
            Return Me._InvoicePenaltySum
        End Get
        Set(value As Nullable(Of Decimal))
            If (Me._InvoicePenaltySum.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltySum = value
                Me.SendPropertyChanged("InvoicePenaltySum")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceRounding", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceRounding() As Nullable(Of Decimal)
        Get
            Return Me._InvoiceRounding
        End Get
        Set(value As Nullable(Of Decimal))
            If (Me._InvoiceRounding.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceRounding = value
                Me.SendPropertyChanged("InvoiceRounding")
                ' Because of this call, SetDefaultNewInvoiceValues (rounding set to 0) and
                ' Duplicate (set to Nothing) each trigger a recalculation whenever the value
                ' actually changes.
                Me.OnInvoiceRoundingChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoicePhoneNumber", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoicePhoneNumber() As String
        Get
            Return Me._CompanyEInvoicePhoneNumber
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoicePhoneNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoicePhoneNumber = value
                Me.SendPropertyChanged("CompanyEInvoicePhoneNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_CompanyEInvoiceEmailAddress", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceEmailAddress() As String
        Get
            Return Me._CompanyEInvoiceEmailAddress
        End Get
        Set(value As String)
            If (String.Equals(Me._CompanyEInvoiceEmailAddress, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceEmailAddress = value
                Me.SendPropertyChanged("CompanyEInvoiceEmailAddress")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assign replaces the contents of the existing set, so the attach and detach callbacks wired
    ''' in the constructor stay in place. The other collection properties work the same way.
    ''' </summary>
    <Association(Name:="Invoice_InvoiceTax", Storage:="_InvoiceTaxes", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property InvoiceTaxes() As EntitySet(Of InvoiceTax)
        Get
            Return Me._InvoiceTaxes
        End Get
        Set(value As EntitySet(Of InvoiceTax))
            Me._InvoiceTaxes.Assign(value)
        End Set
    End Property

    <Association(Name:="Invoice_SalesOrderDelivery", Storage:="_SalesOrderDeliveries", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property SalesOrderDeliveries() As EntitySet(Of SalesOrderDelivery)
        Get
            Return Me._SalesOrderDeliveries
        End Get
        Set(value As EntitySet(Of SalesOrderDelivery))
            Me._SalesOrderDeliveries.Assign(value)
        End Set
    End Property

    <Association(Name:="Invoice_InvoicePenalty", Storage:="_InvoicePenalties", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property InvoicePenalties() As EntitySet(Of InvoicePenalty)
        Get
            Return Me._InvoicePenalties
        End Get
        Set(value As EntitySet(Of InvoicePenalty))
            Me._InvoicePenalties.Assign(value)
        End Set
    End Property

    <Association(Name:="Invoice_InvoicePayment", Storage:="_InvoicePayments", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property InvoicePayments() As EntitySet(Of InvoicePayment)
        Get
            Return Me._InvoicePayments
        End Get
        Set(value As EntitySet(Of InvoicePayment))
            Me._InvoicePayments.Assign(value)
        End Set
    End Property

    <Association(Name:="Invoice_InvoiceRow", Storage:="_InvoiceRows", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property InvoiceRows() As EntitySet(Of InvoiceRow)
        Get
            Return Me._InvoiceRows
        End Get
        Set(value As EntitySet(Of InvoiceRow))
            Me._InvoiceRows.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other children, contract invoices point back at this invoice through their
    ''' ContractInvoiceInvoiceNumber column.
    ''' </summary>
    <Association(Name:="Invoice_ContractInvoice", Storage:="_ContractInvoices", ThisKey:="InvoiceNumber", OtherKey:="ContractInvoiceInvoiceNumber")>
    Public Property ContractInvoices() As EntitySet(Of ContractInvoice)
        Get
            Return Me._ContractInvoices
        End Get
        Set(value As EntitySet(Of ContractInvoice))
            Me._ContractInvoices.Assign(value)
        End Set
    End Property

    <Association(Name:="Invoice_Task", Storage:="_Tasks", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property Tasks() As EntitySet(Of Task)
        Get
            Return Me._Tasks
        End Get
        Set(value As EntitySet(Of Task))
            Me._Tasks.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' The setter acts when the object differs, or when the reference was never loaded. It unlinks
    ''' from the previous parent's Invoices collection, links to the new parent and copies that
    ''' parent's key into the number field. The reference is cleared before Remove, so when the
    ''' parent's detach callback sets this property to Nothing again, it finds nothing to do.
    ''' </summary>
    <Association(Name:="DeliveryMethod_Invoice", Storage:="_DeliveryMethod", ThisKey:="DeliveryMethodNumber", OtherKey:="DeliveryMethodNumber", IsForeignKey:=True)>
    Public Property DeliveryMethod() As DELIVERYMETHOD
        Get
            Return Me._DeliveryMethod.Entity
        End Get
        Set(value As DELIVERYMETHOD)
            Dim previousValue As DELIVERYMETHOD = Me._DeliveryMethod.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._DeliveryMethod.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._DeliveryMethod.Entity = Nothing
                    previousValue.Invoices.Remove(Me)
                End If
                Me._DeliveryMethod.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Invoices.Add(Me)
                    ' Writes the field directly. The reference now holds an assigned value, so
                    ' going through the DeliveryMethodNumber setter would throw.
                    Me._DeliveryMethodNumber = value.DeliveryMethodNumber
                Else
                    ' With no parent, the non-nullable key becomes 0.
                    Me._DeliveryMethodNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("DeliveryMethod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern against DELIVERYTERM.Invoices. The attach and detach callbacks in that class
    ''' call this setter, so adding the invoice to a term's collection also lands here.
    ''' </summary>
    <Association(Name:="DeliveryTerm_Invoice", Storage:="_DeliveryTerm", ThisKey:="DeliveryTermNumber", OtherKey:="DeliveryTermNumber", IsForeignKey:=True)>
    Public Property DeliveryTerm() As DELIVERYTERM
        Get
            Return Me._DeliveryTerm.Entity
        End Get
        Set(value As DELIVERYTERM)
            Dim previousValue As DELIVERYTERM = Me._DeliveryTerm.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._DeliveryTerm.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._DeliveryTerm.Entity = Nothing
                    previousValue.Invoices.Remove(Me)
                End If
                Me._DeliveryTerm.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Invoices.Add(Me)
                    Me._DeliveryTermNumber = value.DeliveryTermNumber
                Else
                    Me._DeliveryTermNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("DeliveryTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as DeliveryMethod, keeping InvoiceMethodNumber in step with the InvoiceMethod
    ''' object.
    ''' </summary>
    <Association(Name:="InvoiceMethod_Invoice", Storage:="_InvoiceMethod", ThisKey:="InvoiceMethodNumber", OtherKey:="InvoiceMethodNumber", IsForeignKey:=True)>
    Public Property InvoiceMethod() As InvoiceMethod
        Get
            Return Me._InvoiceMethod.Entity
        End Get
        Set(value As InvoiceMethod)
            Dim previousValue As InvoiceMethod = Me._InvoiceMethod.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._InvoiceMethod.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._InvoiceMethod.Entity = Nothing
                    previousValue.Invoices.Remove(Me)
                End If
                Me._InvoiceMethod.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Invoices.Add(Me)
                    Me._InvoiceMethodNumber = value.InvoiceMethodNumber
                Else
                    Me._InvoiceMethodNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("InvoiceMethod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, keeping PaymentTermNumber in step. CopyFromSalesOrder uses this property
    ''' rather than the number.
    ''' </summary>
    <Association(Name:="PaymentTerm_Invoice", Storage:="_PaymentTerm", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber", IsForeignKey:=True)>
    Public Property PaymentTerm() As PaymentTerm
        Get
            Return Me._PaymentTerm.Entity
        End Get
        Set(value As PaymentTerm)
            Dim previousValue As PaymentTerm = Me._PaymentTerm.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._PaymentTerm.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._PaymentTerm.Entity = Nothing
                    previousValue.Invoices.Remove(Me)
                End If
                Me._PaymentTerm.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Invoices.Add(Me)
                    Me._PaymentTermNumber = value.PaymentTermNumber
                Else
                    Me._PaymentTermNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("PaymentTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeleteRule SET NULL is declared on this association. Because the key is nullable, assigning
    ''' Nothing clears the key instead of setting it to 0.
    ''' </summary>
    <Association(Name:="Seller_Invoice", Storage:="_Seller", ThisKey:="SellerNumber", OtherKey:="SellerNumber", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property Seller() As Seller
        Get
            Return Me._Seller.Entity
        End Get
        Set(value As Seller)
            Dim previousValue As Seller = Me._Seller.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Seller.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Seller.Entity = Nothing
                    previousValue.Invoices.Remove(Me)
                End If
                Me._Seller.Entity = value
                If ((value Is Nothing) = False) Then
                    value.Invoices.Add(Me)
                    Me._SellerNumber = value.SellerNumber
                Else
                    Me._SellerNumber = New Nullable(Of Integer)()
                End If
                Me.SendPropertyChanged("Seller")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the compiler-generated delegate behind the event. The check
        ' skips raising it when nothing is subscribed.
        If ((Me.PropertyChangingEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        ' Invoice_PropertyChanged is attached with Handles Me, so this delegate always has at
        ' least that handler and PropertyChanged is always raised.
        If ((Me.PropertyChangedEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Runs when a tax row is added to InvoiceTaxes. It marks this invoice as changing, then points
    ''' the row's Invoice reference here. The other attach callbacks below do the same for their
    ''' child types.
    ''' </summary>
    Private Sub attach_InvoiceTaxes(ByVal entity As InvoiceTax)
        Me.SendPropertyChanging()
        entity.Invoice = Me
    End Sub

    ''' <summary>
    ''' Runs when a tax row leaves the collection and clears its Invoice reference. The other detach
    ''' callbacks mirror this.
    ''' </summary>
    Private Sub detach_InvoiceTaxes(ByVal entity As InvoiceTax)
        Me.SendPropertyChanging()
        entity.Invoice = Nothing
    End Sub

    Private Sub attach_SalesOrderDeliveries(ByVal entity As SalesOrderDelivery)
        Me.SendPropertyChanging()
        entity.Invoice = Me
    End Sub

    Private Sub detach_SalesOrderDeliveries(ByVal entity As SalesOrderDelivery)
        Me.SendPropertyChanging()
        entity.Invoice = Nothing
    End Sub

    Private Sub attach_InvoicePenalties(ByVal entity As InvoicePenalty)
        Me.SendPropertyChanging()
        entity.Invoice = Me
    End Sub

    Private Sub detach_InvoicePenalties(ByVal entity As InvoicePenalty)
        Me.SendPropertyChanging()
        entity.Invoice = Nothing
    End Sub

    Private Sub attach_InvoicePayments(ByVal entity As InvoicePayment)
        Me.SendPropertyChanging()
        entity.Invoice = Me
    End Sub

    Private Sub detach_InvoicePayments(ByVal entity As InvoicePayment)
        Me.SendPropertyChanging()
        entity.Invoice = Nothing
    End Sub

    Private Sub attach_InvoiceRows(ByVal entity As InvoiceRow)
        Me.SendPropertyChanging()
        entity.Invoice = Me
    End Sub

    Private Sub detach_InvoiceRows(ByVal entity As InvoiceRow)
        Me.SendPropertyChanging()
        entity.Invoice = Nothing
    End Sub

    Private Sub attach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging()
        entity.Invoice = Me
    End Sub

    Private Sub detach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging()
        entity.Invoice = Nothing
    End Sub

    Private Sub attach_Tasks(ByVal entity As Task)
        Me.SendPropertyChanging()
        entity.Invoice = Me
    End Sub

    Private Sub detach_Tasks(ByVal entity As Task)
        Me.SendPropertyChanging()
        entity.Invoice = Nothing
    End Sub

    ''' <summary>
    ''' No Column attribute, so these values are never saved or loaded. They exist only in memory,
    ''' with defaults False and 1.
    ''' </summary>
    Property SendInvoice As Boolean = False
    Property LetterPages As Int32 = 1

    ''' <summary>
    ''' DuplicateForCustomers uses this value to choose what to write into InvoiceOurReference for
    ''' each customer. MemberBirthday takes the customer's VAT registration number field.
    ''' </summary>
    Public Enum enumOurReferences
        Empty = 0
        MemberType = 1
        MemberAgeGroup = 2
        MemberTypeAndAgeGroup = 3
        MemberBirthday = 4
        ' The other names fMemberInvoicing and fMassInvoicing use.
        None = Empty : CustomerType = MemberType : CustomerAge = MemberAgeGroup : CustomerTypeAge = MemberTypeAndAgeGroup : CustomerBirthday = MemberBirthday
    End Enum


    ''' <summary>
    ''' Outstanding balance: the with-tax total minus payments plus the penalty sum, rounded to two
    ''' decimals. For example, 124.00 - 50.00 + 5.00 gives 79.00.
    ''' </summary>
    ReadOnly Property InvoiceSumOpen As Decimal
        Get
            Return Decimal.Round(Me.InvoiceSumWithTaxes - Me.InvoicePaymentSum + ConvDec(Me.InvoicePenaltySum), 2)
        End Get
    End Property
    ''' <summary>
    ''' Amount due before payments. For the same invoice, 124.00 + 5.00 gives 129.00.
    ''' </summary>
    ReadOnly Property InvoiceRequiredPaymentSum As Decimal
        Get
            Return Decimal.Round(Me.InvoiceSumWithTaxes + ConvDec(Me.InvoicePenaltySum), 2)
        End Get
    End Property

    ''' <summary>
    ''' Deferred query over all invoices. The cast requires a DatabaseDataContext.
    ''' </summary>
    Shared Function GetAllRecords(ByRef oDataContext As DataContext) As IQueryable(Of Invoice)
        Dim oQuery = From i As Invoice In DirectCast(oDataContext, DatabaseDataContext).Invoices
                     Select i
        Return oQuery
    End Function

    ''' <summary>
    ''' Returns the query unexecuted. Each enumeration runs it again and yields the numbers in
    ''' ascending order.
    ''' </summary>
    Shared Function GetAllInvoiceNumbers(ByRef oDataContext As DataContext) As IEnumerable(Of Int32)
        Dim oQuery = From i As Invoice In DirectCast(oDataContext, DatabaseDataContext).Invoices
                     Select i.InvoiceNumber
                    Order By InvoiceNumber
        Return oQuery
    End Function

    ''' <summary>
    ''' FirstOrDefault yields Nothing when no invoice has the number.
    ''' </summary>
    Shared Function GetRecordByInvoiceNumber(ByRef oDataContext As DataContext, iInvoiceNumber As Int32) As Invoice
        Dim oQuery = From i As Invoice In DirectCast(oDataContext, DatabaseDataContext).Invoices
                     Where i.InvoiceNumber = iInvoiceNumber
                     Select i
        Dim oRecord = oQuery.FirstOrDefault
        Return oRecord
    End Function

    ''' <summary>
    ''' List.Contains is translated to a SQL IN over the list values. Duplicate numbers add no extra
    ''' rows, and an empty list matches no invoice.
    ''' </summary>
    Shared Function GetRecordsByInvoiceNumbers(ByRef oDataContext As DataContext, lstInvoiceNumbers As List(Of Int32)) As IQueryable(Of Invoice)
        Dim oQuery = From i As Invoice In DirectCast(oDataContext, DatabaseDataContext).Invoices
                     Where lstInvoiceNumbers.Contains(i.InvoiceNumber)
                     Select i
        Return oQuery
    End Function

    ''' <summary>
    ''' {0} is a parameter placeholder, so the input travels as a parameter. The caller's string
    ''' must already be free of spaces. It is compared with InvoiceReference without spaces, with
    ''' InvoiceReferenceV5 without spaces, and with V5's first four characters followed by the rest
    ''' zero-padded to 21 characters. For example, stored "RF12 3456" also matches "RF12", then
    ''' seventeen zeros, then "3456".
    ''' </summary>
    Shared Function GetRecordByInvoiceReference(ByRef oDataContext As DataContext, strInvoiceReference As String) As Invoice
        Dim oQuery As IQueryable(Of Invoice) = oDataContext.ExecuteQuery(Of Invoice)("SELECT * FROM Invoices WHERE replace(invoicereference,' ','')={0} or replace(invoicereferencev5,' ','')={0} or left(replace(invoicereferencev5,' ',''),4) + right('00000000000000000' + Right(replace(invoicereferencev5,' ',''), Len(replace(invoicereferencev5,' ','')) - 4), 21) ={0}", strInvoiceReference).AsQueryable
        Return oQuery.FirstOrDefault
    End Function

    ''' <summary>
    ''' Built on GetAllRecords: invoices whose payments are below the with-tax total and whose
    ''' customer has an OVT e-invoice address.
    ''' </summary>
    Shared Function GetAllEInvoiceSendableRecords(ByRef oDataContext As DataContext) As IQueryable(Of Invoice)
        Dim oQuery = From i As Invoice In Invoice.GetAllRecords(oDataContext)
                     Where i.InvoicePaymentSum < i.InvoiceSumWithTaxes And i.CustomerEInvoiceOVT <> ""
                     Select i
        Return oQuery
    End Function

    ''' <summary>
    ''' Derives an invoice reference number from a numeric seed. The last 19 characters of the seed
    ''' are weighted digit by digit, a check digit is appended, the result is split into groups of
    ''' five, and leading zeros are stripped. Example: seed "123456" gives "12 34561". A non-digit
    ''' character makes CInt throw.
    ''' </summary>
    Shared Function GenerateNewInvoiceReferenceNumber(strSeed As String) As String

        Dim iPaino As Int32
        Dim iSumma As Int32
        Dim iTarkiste As Int32
        Dim i As Int32
        Dim j As Int32
        Dim strTemp As String
        Dim strPainot As String

        ' Left-pads to 19 characters. A seed longer than that loses its leftmost characters.
        strTemp = Right$("0000000000000000000" & strSeed, 19)
        ' Aligned position by position with the padded seed. The pattern is 7,1,3 from the left,
        ' so the rightmost digit is weighted 7, the next 3, the next 1, and so on.
        strPainot = "7137137137137137137"

        ' muodostetaan Tarkiste ja lisätään se numeron oikeaan päähän
        iSumma = 0

        i = Len(strTemp)
        Do While i > 0
            ' Walks from the right. For "123456" the sum is 6×7 + 5×3 + 4×1 + 3×7 + 2×3 + 1×1 =
            ' 89.
            iSumma = iSumma + CInt(Mid$(strTemp, i, 1)) * CInt(Mid$(strPainot, i, 1))
            i = i - 1
        Loop

        ' Distance to the next multiple of ten: Int(99/10)*10 - 89 = 1. When the sum is already a
        ' multiple of ten, such as 30, the formula gives 10, which the next line turns into 0.
        iTarkiste = Int((iSumma + 10) / 10) * 10 - iSumma
        If iTarkiste = 10 Then iTarkiste = 0

        ' The string now has 20 characters: the 19 padded digits plus the check digit.
        strTemp = strTemp & iTarkiste

        ' erotetaan viiden merkin ryhmät välilyönneillä
        i = Len(strTemp)
        strSeed = ""
        j = 0
        ' Builds the result right to left and inserts a space before every sixth character. For
        ' the example this gives "00000 00000 00012 34561".
        Do While i > 0
            j = j + 1
            If j = 6 Then
                strSeed = " " & strSeed
                j = 1
            End If
            strSeed = Mid$(strTemp, i, 1) & strSeed
            i = i - 1
        Loop
        strTemp = strSeed

        ' poistetaan johtavat nollat ja välilyönnit
        i = 0
        ' Finds the first character that is neither "0" nor a space and keeps everything from
        ' there, so inner spaces remain. Seed "0" has no such character, and its result keeps all
        ' the zeros and spaces.
        Do While i < Len(strTemp)
            i = i + 1
            If Mid$(strTemp, i, 1) <> "0" And Mid$(strTemp, i, 1) <> " " Then
                strTemp = Mid$(strTemp, i, Len(strTemp) - (i - 1))
                ' Pushing i past the end stops the loop after the first cut.
                i = Len(strTemp) + 1
            End If
        Loop

        GenerateNewInvoiceReferenceNumber = strTemp
    End Function

    ''' <summary>
    ''' Creation hook, called as the last step of the constructor.
    ''' </summary>
    Private Sub OnCreated()
    End Sub

    ''' <summary>
    ''' Keeps InvoiceReference tied to the number on every change, including the changes made by
    ''' RenumberInvoices and by Duplicate when it restores a number.
    ''' </summary>
    Private Sub OnInvoiceNumberChanged()
        Me.InvoiceReference = GenerateNewInvoiceReferenceNumber(Me.InvoiceNumber.ToString)
    End Sub


    ''' <summary>
    ''' Recalculates the base values, then each row with True. When the invoice itself is called
    ''' with True, the row pass is skipped. CalculateParent runs in both cases.
    ''' </summary>
    Public Overrides Sub Recalculate(Optional bCalledFromRelatedObject As Boolean = False)
        MyBase.Recalculate(bCalledFromRelatedObject)

        If Not bCalledFromRelatedObject Then
            ' kutsu omia rivejä
            For Each oRow In Me.InvoiceRows
                oRow.Recalculate(True)
            Next
        End If

        ' kutsu laskutettava reversoidusti
        Dim oParent As BaseLinqLib.cBaseLinq = Me
        cObjectCalculator.CalculateParent(oParent)
    End Sub

    ''' <summary>
    ''' LINQ to SQL calls a method with this name and ChangeAction parameter during SubmitChanges
    ''' for each insert, update or delete of this entity, so totals are recalculated right before
    ''' they are saved.
    ''' </summary>
    Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
        Me.Recalculate()
    End Sub

    ''' <summary>
    ''' Prepares the invoice for saving: it releases the edit lock, rebuilds the tax rows,
    ''' regenerates the reference and derives the barcodes. The order matters because the reference
    ''' must be current before the virtual barcode and the V5 reference are built, and Code128 is
    ''' built from the virtual barcode. The caller still has to submit.
    ''' </summary>
    Sub DoSavingOperations(ByRef oDataContext As DataContext)

        ' laskun vahvistaminen

        If Me.InvoiceMethodNumber = 4 Then
            ' kirjeen sivumäärän laskenta
        End If

        ' Clears the lock on this instance only. The database stamp is cleared when the caller's
        ' context submits.
        Me.EndEditing()

        ' luodaan Invoice-taulukkoon Taxes-taulukko
        CreateInvoiceTaxes(oDataContext)

        ' The company lookup can return Nothing. The bank account then stays an empty string when
        ' it is passed to ConvertRfBankcode.
        Dim oCompany As Company = Company._DefaultCompany(oDataContext)
        Dim strCompanyBankAccount As String = ""
        If Not oCompany Is Nothing Then
            strCompanyBankAccount = oCompany.BankAccountIBAN
        End If

        ' Rebuilt from the current number, so the barcode below always uses a reference that
        ' matches the number, however the number was set.
        Me.InvoiceReference = GenerateNewInvoiceReferenceNumber(Me.InvoiceNumber.ToString)

        ' lasketaan virtuaaliviivakoodi
        If Me.PaymentTermNumber <> 0 Then
            ' With a payment term the due date goes into the barcode. When PaymentTermNumber is 0,
            ' Nothing is passed instead.
            Me.InvoiceVirtualBarcodeVersion5 = ConvertRfBankcode(strCompanyBankAccount, Me.InvoiceSumWithTaxes, ConvertRfInvoiceReference(Me.InvoiceReference), Me.InvoiceDueDate)
        Else
            Me.InvoiceVirtualBarcodeVersion5 = ConvertRfBankcode(strCompanyBankAccount, Me.InvoiceSumWithTaxes, ConvertRfInvoiceReference(Me.InvoiceReference), Nothing)
        End If
        Me.InvoiceReferenceV5 = ConvertRfInvoiceReference(Me.InvoiceReference)

        ' lasketaan virtuaaliviivakoodi koodiksi 128
        Me.InvoiceBarcodeCode128 = BarcodeConverter.StringToBarcodeCode128(Me.InvoiceVirtualBarcodeVersion5)

    End Sub

    ''' <summary>
    ''' Returns the highest existing number, but never less than MinimumInvoiceNumber - 1, floored
    ''' at 0. With a setting of 1000 and a table maximum of 250 it returns 999, so the next invoice
    ''' gets 1000. A setting of 0 gives -1, which is raised to 0.
    ''' </summary>
    Public Shared Function GetMaxInvoiceNumber(ByRef oDataContext As DataContext) As Int32

        Dim iReturn As Int32
        ' The cast to Int32? makes Max return Nothing on an empty table instead of throwing.
        Dim oQuery = From o As Invoice In DirectCast(oDataContext, DatabaseDataContext).Invoices
                     Select CType(o.InvoiceNumber, Int32?)

        iReturn = ConvInt(oQuery.Max())

        Dim iMinInvoiceNumber As Int32 = CommonLib.SettingManager.MinimumInvoiceNumber - 1
        If iMinInvoiceNumber < 0 Then
            iMinInvoiceNumber = 0
        End If

        If iReturn < iMinInvoiceNumber Then
            iReturn = iMinInvoiceNumber
        End If


        Return iReturn
    End Function

    ' luo uuden laskun ja antaa sille laskunumeron
    Public Shared Function CreateNewInvoice(ByRef oDataContext As DataContext, bPricesIncludeTax As Boolean, Optional bDoNotGetNumber As Boolean = False) As Invoice

        ' hankitaan uusi laskunumero
        Dim oNewInvoice As New Invoice
        ' Set before the defaults are applied. The defaults do not touch it.
        oNewInvoice.PricesIncludeTax = bPricesIncludeTax
        SetDefaultNewInvoiceValues(oNewInvoice, oDataContext)
        ' When bDoNotGetNumber is True, as for imports, InvoiceNumber stays 0 and nothing is
        ' inserted. Otherwise the number is max + 1, which also sets the reference, and the
        ' invoice is queued for insert until the caller submits.
        If Not bDoNotGetNumber Then
            oNewInvoice.InvoiceNumber = GetMaxInvoiceNumber(oDataContext) + 1
            Insert(oDataContext, oNewInvoice)
        End If

        Return oNewInvoice


    End Function

    ''' <summary>
    ''' Fills the defaults: today's date, a due date 7 days out unless the payment term supplies
    ''' days, method and term numbers from SettingManager, rounding 0, and the initial states. Each
    ''' setting sits in its own Try, so one that fails leaves its field unchanged while the rest
    ''' still apply.
    ''' </summary>
    Public Shared Sub SetDefaultNewInvoiceValues(ByRef oNewInvoice As Invoice, ByRef oDataContext As DataContext)

        oNewInvoice.InvoiceDate = Now
        ' Fallback due date. It is replaced below when the default payment term is found.
        oNewInvoice.InvoiceDueDate = Now.AddDays(7)

        Try
            oNewInvoice.PaymentTermNumber = SettingManager.PaymentTermNumber
            ' Looks up the number just assigned. If none is found, or the lookup throws, the 7-day
            ' due date stays.
            Dim oPaymentTerm As PaymentTerm = DatabaseLib.PaymentTerm.GetRecordByPaymentTermNumber(oDataContext, oNewInvoice.PaymentTermNumber)
            If Not oPaymentTerm Is Nothing Then
                oNewInvoice.InvoiceDueDate = Now.AddDays(oPaymentTerm.PaymentTermDays)
            End If
        Catch ex As Exception
        End Try

        Try
            oNewInvoice.InvoiceMethodNumber = SettingManager.InvoiceMethodNumber
        Catch ex As Exception
        End Try

        Try
            oNewInvoice.DeliveryMethodNumber = SettingManager.DeliveryMethodNumber
        Catch ex As Exception
        End Try

        Try
            oNewInvoice.DeliveryTermNumber = SettingManager.DeliveryTermNumber
        Catch ex As Exception
        End Try

        ' On a new invoice this changes Nothing to 0 and therefore triggers a recalculation.
        oNewInvoice.InvoiceRounding = 0

        oNewInvoice.SetDefaultStates()

    End Sub

    ''' <summary>
    ''' Initial states: not ready, not sent, no reminder, not in collection. Setting Sent to False
    ''' also sets NotReady to True if Sent was True before.
    ''' </summary>
    Private Sub SetDefaultStates()
        Me.InvoiceStateNotReady = True
        Me.InvoiceStateSent = False
        Me.InvoiceStatePaymentReminder = False
        Me.InvoiceStateInCollection = False
    End Sub

    ''' <summary>
    ''' Passes this invoice to InvoiceTax.CreateInvoiceTaxes, which DoSavingOperations relies on to
    ''' build the tax rows.
    ''' </summary>
    Sub CreateInvoiceTaxes(ByRef oDatacontext As DataContext)
        InvoiceTax.CreateInvoiceTaxes(oDatacontext, Me)
    End Sub

    ''' <summary>
    ''' Copies a customer into the fields of the given role. A Nothing customer changes nothing. In
    ''' the invoice role with bHasInvoiceInformations, the customer fills both the invoice block
    ''' (from its separate invoicing fields) and the delivery block. The order role is copied inline
    ''' and carries no email. A customer's non-zero payment term replaces the invoice's term through
    ''' the guarded setter, which throws once PaymentTerm has been loaded or assigned.
    ''' </summary>
    Sub SetCustomer(oCustomer As Customer, eCustomerType As Customer.eCustomerRole, Optional bHasInvoiceInformations As Boolean = False)
        If Not oCustomer Is Nothing Then
            If bHasInvoiceInformations And eCustomerType = Customer.eCustomerRole.InvoiceCustomer Then
                SetInvoiceCustomer(oCustomer, bHasInvoiceInformations)
                SetDeliveryCustomer(oCustomer)
            Else
                Select Case eCustomerType
                    Case Customer.eCustomerRole.InvoiceCustomer
                        SetInvoiceCustomer(oCustomer, bHasInvoiceInformations)
                    Case Customer.eCustomerRole.DeliveryCustomer
                        SetDeliveryCustomer(oCustomer)
                    Case Customer.eCustomerRole.OrderCustomer
                        Me.OrderCustomerAddress1 = oCustomer.CustomerAddress1
                        Me.OrderCustomerAddress2 = oCustomer.CustomerAddress2
                        Me.OrderCustomerContact = oCustomer.CustomerContact
                        Me.OrderCustomerName1 = oCustomer.CustomerName1
                        Me.OrderCustomerName2 = oCustomer.CustomerName2
                        Me.OrderCustomerNumber = oCustomer.CustomerNumber
                        Me.OrderCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
                End Select
            End If

            If oCustomer.PaymentTermNumber <> 0 Then
                Me.PaymentTermNumber = oCustomer.PaymentTermNumber
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads the customer from the given context and applies it with the invoicing-information flag
    ''' off. An unknown number changes nothing.
    ''' </summary>
    Sub SetCustomerNumber(iCustomerNumber As Int32, eCustomerType As Customer.eCustomerRole, oDataContext As DatabaseDataContext)

        Dim oCustomer As Customer = Customer.GetRecordByCustomerNumber(oDataContext, iCustomerNumber)

        If Not oCustomer Is Nothing Then
            Select Case eCustomerType
                Case Customer.eCustomerRole.InvoiceCustomer
                    SetCustomer(oCustomer, Customer.eCustomerRole.InvoiceCustomer, False)
                Case Customer.eCustomerRole.DeliveryCustomer
                    SetCustomer(oCustomer, Customer.eCustomerRole.DeliveryCustomer, False)
                Case Customer.eCustomerRole.OrderCustomer
                    SetCustomer(oCustomer, Customer.eCustomerRole.OrderCustomer, False)
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Name, address and contact come from the customer's separate invoicing fields or its base
    ''' fields, depending on the flag. Number, VAT and email always come from the base fields.
    ''' </summary>
    Private Sub SetInvoiceCustomer(oCustomer As Customer, bHasInvoiceInformations As Boolean)
        If bHasInvoiceInformations Then
            Me.InvoiceCustomerAddress1 = oCustomer.InvoiceCustomerAddress1
            Me.InvoiceCustomerAddress2 = oCustomer.InvoiceCustomerAddress2
            Me.InvoiceCustomerContact = oCustomer.InvoiceCustomerContact
            Me.InvoiceCustomerName1 = oCustomer.InvoiceCustomerName1
            Me.InvoiceCustomerName2 = oCustomer.InvoiceCustomerName2
        Else
            Me.InvoiceCustomerAddress1 = oCustomer.CustomerAddress1
            Me.InvoiceCustomerAddress2 = oCustomer.CustomerAddress2
            Me.InvoiceCustomerContact = oCustomer.CustomerContact
            Me.InvoiceCustomerName1 = oCustomer.CustomerName1
            Me.InvoiceCustomerName2 = oCustomer.CustomerName2
        End If

        Me.InvoiceCustomerNumber = oCustomer.CustomerNumber
        Me.InvoiceCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
        Me.InvoiceCustomerEmail = oCustomer.CustomerEmail
    End Sub

    ''' <summary>
    ''' Copies the base customer fields into the delivery block. Email is not copied.
    ''' </summary>
    Private Sub SetDeliveryCustomer(oCustomer As Customer)
        Me.DeliveryCustomerAddress1 = oCustomer.CustomerAddress1
        Me.DeliveryCustomerAddress2 = oCustomer.CustomerAddress2
        Me.DeliveryCustomerContact = oCustomer.CustomerContact
        Me.DeliveryCustomerName1 = oCustomer.CustomerName1
        Me.DeliveryCustomerName2 = oCustomer.CustomerName2
        Me.DeliveryCustomerNumber = oCustomer.CustomerNumber
        Me.DeliveryCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
    End Sub

    ''' <summary>
    ''' Adds the row to the collection first, which attaches it to this invoice, then calls
    ''' SetProduct. The whole invoice is recalculated before the row is returned.
    ''' </summary>
    Function AddProduct(oProduct As Product, Optional dAmount As Decimal = 1, Optional dPrice As Decimal = 0, Optional dDiscountPercentage As Decimal? = Nothing, Optional bInvoicePricesIncludeTax As Boolean? = Nothing) As InvoiceRow
        Dim oInvoiceRow As New InvoiceRow
        Me.InvoiceRows.Add(oInvoiceRow)
        oInvoiceRow.SetProduct(oProduct, dAmount, dPrice, dDiscountPercentage, bInvoicePricesIncludeTax)

        Me.Recalculate()

        Return oInvoiceRow
    End Function

    ''' <summary>
    ''' Adds one row per product with amount 1, price 0 and no discount. Each AddProduct
    ''' recalculates, so N products cost N recalculations.
    ''' </summary>
    Overloads Sub AddProducts(lstProducts As List(Of Product), Optional bInvoicePricesIncludeTax As Boolean? = Nothing)
        For Each oProduct In lstProducts
            Me.AddProduct(oProduct, 1, 0, Nothing, bInvoicePricesIncludeTax)
        Next
    End Sub

    ''' <summary>
    ''' Copies an invoice. The copy gets its own number, or none when coming from an import. The
    ''' source's properties are copied, then defaults are reapplied except for imports, and the key
    ''' numbers are taken from the source. Payments, taxes, rows and penalties are then cleared and
    ''' the source rows copied. As a credit note, the notes gain a line naming the source invoice
    ''' and row prices are negated. The method ends with a recalculation.
    ''' </summary>
    Shared Function Duplicate(oSourceInvoice As Invoice, ByRef oDataContext As DatabaseDataContext, Optional bCopyAsCreditNote As Boolean = False, Optional bCopyingFromImport As Boolean = False) As Invoice

        ' tallennetaan laskun numero, koska se asetetaan automaattisesti uudella tietorivillä
        Dim iInvoiceNumber As Int32
        Dim oInvoice As Invoice
        ' bCopyingFromImport is passed as bDoNotGetNumber, so imported copies get no number and
        ' are not inserted.
        oInvoice = CreateNewInvoice(oDataContext, oSourceInvoice.PricesIncludeTax, bCopyingFromImport)
        ' Captured now because the property copy below can overwrite the new invoice's number with
        ' the source's.
        iInvoiceNumber = oInvoice.InvoiceNumber

        ' kopioidaan ensin ne ominaisuudet, jotka ovat primitive types, eli enum ja datetime mukaanlukien
        oSourceInvoice.CopyProperties(oDataContext, oInvoice)

        ' sitten asetetaan ne ominaisuudet, jotka ovat oliomuuttujia: default-arvot
        If Not bCopyingFromImport Then
            ' Replaces the copied dates, key numbers, rounding and states with fresh defaults.
            ' Imports keep the values copied from the source.
            SetDefaultNewInvoiceValues(oInvoice, oDataContext)
        End If

        ' Set after the defaults so the source's choices win over the settings.
        oInvoice.PaymentTermNumber = oSourceInvoice.PaymentTermNumber

        oInvoice.InvoiceMethodNumber = oSourceInvoice.InvoiceMethodNumber
        oInvoice.DeliveryTermNumber = oSourceInvoice.DeliveryTermNumber
        oInvoice.DeliveryMethodNumber = oSourceInvoice.DeliveryMethodNumber

        If Not bCopyingFromImport Then
            oInvoice.SetDefaultStates()
        End If

        ' palautetaan laskun numero
        oInvoice.InvoiceNumber = iInvoiceNumber

        ' tyhjennetään maksut, verot ja laskurivit
        oInvoice.InvoicePayments.Clear()
        ' With the sets emptied, the rows copied below are the only children left.
        oInvoice.InvoiceTaxes.Clear()
        oInvoice.InvoiceRows.Clear()

        ' lisäkulut tyhjätään pois
        oInvoice.InvoicePenalties.Clear()

        ' Both reset to Nothing. The rounding change triggers a recalculation.
        oInvoice.InvoicePenaltySum = Nothing
        oInvoice.InvoiceRounding = Nothing

        If bCopyAsCreditNote Then
            ' lisätään laskun tietoihin myös teksti "Hyvityslasku laskulle numero x"
            Dim strHyvityslaskuteksti As String = "Hyvityslasku laskulle numero " & oSourceInvoice.InvoiceNumber
            ' When the copied notes are not empty, the credit-note line comes first, followed by a
            ' blank line and then the existing notes.
            If oInvoice.InvoiceNotes <> "" Then
                strHyvityslaskuteksti = strHyvityslaskuteksti & vbCrLf & vbCrLf & oInvoice.InvoiceNotes
            End If

            oInvoice.InvoiceNotes = strHyvityslaskuteksti
        End If


        For Each oInvoiceRow As InvoiceRow In oSourceInvoice.InvoiceRows
            Dim oNewInvoiceRow As New InvoiceRow()

            ' The new row copies the source row's properties and is then detached from the
            ' source's identity.
            oInvoiceRow.CopyProperties(oDataContext, oNewInvoiceRow)
            Dim iNewSalesOrderNumber As Int32?

            ' The local declared just above is Nothing, so the copy carries no sales-order link.
            ' Its row number is reset to 0.
            oNewInvoiceRow.SalesOrderNumber = iNewSalesOrderNumber
            oNewInvoiceRow.InvoiceRowNumber = 0

            If bCopyAsCreditNote Then
                ' Only the price is negated. With the amount unchanged, every row total flips
                ' sign.
                oNewInvoiceRow.InvoiceRowPrice = -oInvoiceRow.InvoiceRowPrice
            End If

            ' Adding the row attaches it to the new invoice through the collection's callback.
            oInvoice.InvoiceRows.Add(oNewInvoiceRow)

        Next

        oInvoice.Recalculate()

        Return oInvoice

    End Function

    ''' <summary>
    ''' Builds a credit note for an open balance. It starts from a credit-note Duplicate, which
    ''' carries the notes line, then replaces the rows with a single tax-free row worth minus the
    ''' given total. For example, 79.00 produces one row with amount 1 and price -79.00.
    ''' </summary>
    Shared Function CreateCreditNote(oSourceInvoice As Invoice, ByVal dInvoiceSumOpenTotal As Decimal, ByRef oDataContext As DatabaseDataContext) As Invoice
        'dInvoiceSumOpenTotal is total of selected invoices' SumOpen

        Dim oCreditNote As Invoice = Invoice.Duplicate(oSourceInvoice, oDataContext, True, False)
        ' Drops the negated copies of the source rows that Duplicate added.
        oCreditNote.InvoiceRows.Clear()

        Dim oInvoiceRow As New InvoiceRow()

        oInvoiceRow.ProductName = "Hyvitys laskulle " & oSourceInvoice.InvoiceNumber
        oInvoiceRow.InvoiceRowAmount = 1
        oInvoiceRow.InvoiceRowPrice = -dInvoiceSumOpenTotal
        oInvoiceRow.InvoiceRowTaxPercentage = 0
        oCreditNote.InvoiceRows.Add(oInvoiceRow)

        oCreditNote.Recalculate()

        Return oCreditNote

    End Function

    ''' <summary>
    ''' Tries to take the edit lock. It reads the row through a separate context, so it sees the
    ''' saved state rather than this instance's. If the row is free, or bOverride is set, it stamps
    ''' the time and user, submits, copies the stamp onto this instance and returns True. It returns
    ''' False when the row is locked or has been deleted.
    ''' </summary>
    Overrides Function StartEditing(Optional bOverride As Boolean = False) As Boolean
        ' yritetään avata
        Dim oContext As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oInvoice As Invoice = (From o As Invoice In oContext.Invoices
                             Where o.InvoiceNumber = Me.InvoiceNumber
                             Select o).FirstOrDefault

        If Not oInvoice Is Nothing Then
            If Not oInvoice.EditDateTime.HasValue Or bOverride Then
                ' peritään
                oInvoice.EditDateTime = Now
                oInvoice.EditUser = My.User.Name
                ' The stamp is written immediately through the separate context, independent of
                ' this instance's context.
                oContext.SubmitChanges()
                ' onnistui
                Me.EditDateTime = Now
                Me.EditUser = My.User.Name
                Return True
            Else
                ' lasku on jo muokattavana
                Return False
            End If

        Else
            ' epäonnistuminen, lasku on poistettu
            Return False
        End If

    End Function

    ' vapautetaan lasku toisen käyttäjän muokattavaksi
    Sub EndEditing()
        ' Clears the stamp only in memory. The database stamp is cleared when the context tracking
        ' this instance submits, as after DoSavingOperations.
        Me.EditDateTime = Nothing
        Me.EditUser = Nothing
    End Sub

    ''' <summary>
    ''' Reads through a new context, so the result reflects the saved state and is not attached to
    ''' this instance's context. It returns Nothing when the invoice has been deleted.
    ''' </summary>
    Function GetFreshObject() As Invoice
        Dim oContext As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oInvoice As Invoice = (From o As Invoice In oContext.Invoices
                             Where o.InvoiceNumber = Me.InvoiceNumber
                             Select o).FirstOrDefault
        If Not oInvoice Is Nothing Then
            Return oInvoice
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Makes one saved invoice per customer from this one. Each copy gets the customer as invoice
    ''' customer, as delivery customer if that is still empty, and an our-reference text chosen by
    ''' enmOurReference. Saving operations run and each copy is submitted on its own, so an
    ''' exception partway leaves the earlier invoices saved. The list keeps the customer order.
    ''' </summary>
    Function DuplicateForCustomers(ByRef oDataContext As DatabaseDataContext, lstCustomers As List(Of Customer), enmOurReference As enumOurReferences) As List(Of Invoice)

        Dim lstInvoices As New List(Of Invoice)
        Dim oNewInvoice As Invoice
        Dim iInvoiceOppositeCustomerNumber As Int32?

        For Each oCustomer In lstCustomers
            oNewInvoice = Duplicate(Me, oDataContext)

            ' iInvoiceOppositeCustomerNumber holds Nothing here, so the delivery and order numbers
            ' copied from the source are cleared.
            oNewInvoice.DeliveryCustomerNumber = iInvoiceOppositeCustomerNumber
            oNewInvoice.OrderCustomerNumber = iInvoiceOppositeCustomerNumber

            ' When the customer has separate invoicing information, SetCustomer also fills the
            ' delivery block. Otherwise the check below fills it.
            oNewInvoice.SetCustomer(oCustomer, Customer.eCustomerRole.InvoiceCustomer, oCustomer.HasInvoiceInformations)

            If Not oNewInvoice.DeliveryCustomerNumber.HasValue Then
                oNewInvoice.SetDeliveryCustomer(oCustomer)
            End If

            ' asetetaan meidän viite, jota halutaan lisätä laskuun
            Select Case enmOurReference
                Case enumOurReferences.Empty
                    oNewInvoice.InvoiceOurReference = ""
                Case enumOurReferences.MemberType
                    oNewInvoice.InvoiceOurReference = oCustomer.MemberType.MemberTypeDescription
                Case enumOurReferences.MemberAgeGroup
                    oNewInvoice.InvoiceOurReference = oCustomer.MemberAgeGroup.MemberAgeGroupDescription
                Case enumOurReferences.MemberTypeAndAgeGroup
                    oNewInvoice.InvoiceOurReference = oCustomer.MemberType.MemberTypeDescription & " (" & oCustomer.MemberAgeGroup.MemberAgeGroupDescription & ")"
                Case enumOurReferences.MemberBirthday
                    oNewInvoice.InvoiceOurReference = oCustomer.CustomerVatRegistrationNumber
            End Select

            ' Releases the lock, rebuilds taxes and regenerates the reference and barcodes for
            ' this copy before its own submit.
            oNewInvoice.DoSavingOperations(oDataContext)
            oDataContext.SubmitChanges()
            lstInvoices.Add(oNewInvoice)
        Next

        Return lstInvoices

    End Function

    ''' <summary>
    ''' Copies the address blocks, references, notes, key numbers and seller from a sales order. The
    ''' due date is first the delivery date, then invoice date plus payment-term days when that
    ''' works. If PaymentTerm is Nothing the exception is swallowed and the delivery date stays.
    ''' PaymentTerm is assigned as an object, so PaymentTermNumber follows it.
    ''' </summary>
    Shared Sub CopyFromSalesOrder(ByRef oTargetInvoice As Invoice, oSalesOrder As SalesOrder)
        oTargetInvoice.DeliveryCustomerAddress1 = oSalesOrder.DeliveryCustomerAddress1
        oTargetInvoice.DeliveryCustomerAddress2 = oSalesOrder.DeliveryCustomerAddress2
        oTargetInvoice.DeliveryCustomerContact = oSalesOrder.DeliveryCustomerContact
        oTargetInvoice.DeliveryCustomerName1 = oSalesOrder.DeliveryCustomerName1
        oTargetInvoice.DeliveryCustomerName2 = oSalesOrder.DeliveryCustomerName2
        oTargetInvoice.DeliveryCustomerNumber = oSalesOrder.DeliveryCustomerNumber
        oTargetInvoice.DeliveryCustomerVatRegistrationNumber = oSalesOrder.DeliveryCustomerVatRegistrationNumber
        oTargetInvoice.DeliveryMemberNumber = oSalesOrder.DeliveryMemberNumber
        oTargetInvoice.DeliveryMethodNumber = oSalesOrder.DeliveryMethodNumber
        oTargetInvoice.DeliveryTermNumber = oSalesOrder.DeliveryTermNumber
        oTargetInvoice.InvoiceCustomerAddress1 = oSalesOrder.InvoiceCustomerAddress1
        oTargetInvoice.InvoiceCustomerAddress2 = oSalesOrder.InvoiceCustomerAddress2
        oTargetInvoice.InvoiceCustomerContact = oSalesOrder.InvoiceCustomerContact
        oTargetInvoice.InvoiceCustomerEmail = oSalesOrder.InvoiceCustomerEmail
        oTargetInvoice.InvoiceCustomerName1 = oSalesOrder.InvoiceCustomerName1
        oTargetInvoice.InvoiceCustomerName2 = oSalesOrder.InvoiceCustomerName2
        oTargetInvoice.InvoiceCustomerNumber = oSalesOrder.InvoiceCustomerNumber
        oTargetInvoice.InvoiceCustomerVatRegistrationNumber = oSalesOrder.InvoiceCustomerVatRegistrationNumber
        oTargetInvoice.InvoiceDueDate = oSalesOrder.SalesOrderDeliveryDate
        oTargetInvoice.InvoiceMemberNumber = oSalesOrder.InvoiceMemberNumber
        oTargetInvoice.InvoiceNotes = oSalesOrder.SalesOrderNotes
        oTargetInvoice.InvoiceOurReference = oSalesOrder.SalesOrderOurReference
        oTargetInvoice.InvoiceYourReference = oSalesOrder.SalesOrderYourReference

        oTargetInvoice.OrderCustomerAddress1 = oSalesOrder.OrderCustomerAddress1
        oTargetInvoice.OrderCustomerAddress2 = oSalesOrder.OrderCustomerAddress2
        oTargetInvoice.OrderCustomerContact = oSalesOrder.OrderCustomerContact
        oTargetInvoice.OrderCustomerName1 = oSalesOrder.OrderCustomerName1
        oTargetInvoice.OrderCustomerName2 = oSalesOrder.OrderCustomerName2
        oTargetInvoice.OrderCustomerNumber = oSalesOrder.OrderCustomerNumber
        oTargetInvoice.OrderCustomerVatRegistrationNumber = oSalesOrder.OrderCustomerVatRegistrationNumber
        oTargetInvoice.OrderMemberNumber = oSalesOrder.OrderMemberNumber
        oTargetInvoice.PaymentTerm = oSalesOrder.PaymentTerm
        oTargetInvoice.PricesIncludeTax = oSalesOrder.PricesIncludeTax
        ' The change fires Invoice_PropertyChanged, which relinks the Seller object. The guarded
        ' setter throws if the Seller reference was already loaded or assigned.
        oTargetInvoice.SellerNumber = oSalesOrder.SellerNumber

        Try
            ' A term of 14 days, for example, puts the due date 14 days after InvoiceDate.
            oTargetInvoice.InvoiceDueDate = oTargetInvoice.InvoiceDate.AddDays(oTargetInvoice.PaymentTerm.PaymentTermDays)
        Catch ex As Exception
        End Try


    End Sub

    Private Sub Invoice_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles Me.PropertyChanged
        ' Runs when SellerNumber changes. Reading Seller then yields the matching seller object.
        ' Clearing and reassigning it goes through the Seller setter, which adds this invoice to
        ' that seller's Invoices and takes the key from the object. The setters raise "Seller",
        ' not "SellerNumber", so the handler does not run again for its own changes.
        If e.PropertyName = "SellerNumber" Then
            Dim oSeller As Seller = Me.Seller
            If oSeller IsNot Nothing Then
                Me.Seller = Nothing
                Me.SellerNumber = Nothing
                Me.Seller = oSeller
            End If

        End If
    End Sub

    ''' <summary>
    ''' Called by the InvoiceRounding setter after its change events.
    ''' </summary>
    Private Sub OnInvoiceRoundingChanged()
        Recalculate()
    End Sub

    ''' <summary>
    ''' Copies the customer's e-invoice identity, address, operator and bank fields onto the
    ''' invoice. A Nothing customer throws.
    ''' </summary>
    Shared Sub SetCustomerEInvoiceInformations(oInvoice As DatabaseLib.Invoice, ByVal oCustomer As Customer)
        oInvoice.CustomerEInvoiceName = oCustomer.CustomerEInvoiceName
        oInvoice.CustomerEInvoiceStreetAddress = oCustomer.CustomerEInvoiceStreetAddress
        oInvoice.CustomerEInvoicePostalCode = oCustomer.CustomerEInvoicePostalCode
        oInvoice.CustomerEInvoiceCity = oCustomer.CustomerEInvoiceCity
        oInvoice.CustomerEInvoiceVatRegistrationNumber = oCustomer.CustomerEInvoiceVatRegistrationNumber
        oInvoice.CustomerEInvoiceOVT = oCustomer.CustomerEInvoiceOVT
        oInvoice.CustomerEInvoiceOperator = oCustomer.CustomerEInvoiceOperator

        oInvoice.CustomerEInvoiceBankAccountBankName = oCustomer.CustomerEInvoiceBankAccountBankName
        oInvoice.CustomerEInvoiceBankAccountIBAN = oCustomer.CustomerEInvoiceBankAccountIBAN
        oInvoice.CustomerEInvoiceBankAccountBic = oCustomer.CustomerEInvoiceBankAccountBic
    End Sub

    ''' <summary>
    ''' Address, operator, bank and contact details come from the e-invoice profile; the
    ''' VAT-obligation flag comes from Company. Nothing arguments throw.
    ''' </summary>
    Shared Sub SetCompanyEInvoiceInformations(oInvoice As DatabaseLib.Invoice, ByVal oCompanyEInvoice As DatabaseLib.CompanyEInvoice, ByVal oCompany As Company)
        oInvoice.CompanyEInvoiceName = oCompanyEInvoice.CompanyEInvoiceName
        oInvoice.CompanyEInvoiceStreetAddress = oCompanyEInvoice.CompanyEInvoiceStreetAddress
        oInvoice.CompanyEInvoicePostalCode = oCompanyEInvoice.CompanyEInvoicePostalCode
        oInvoice.CompanyEInvoiceCity = oCompanyEInvoice.CompanyEInvoiceCity
        oInvoice.CompanyEInvoiceVatRegistrationNumber = oCompanyEInvoice.CompanyEInvoiceVatRegistrationNumber
        oInvoice.CompanyEInvoiceOVT = oCompanyEInvoice.CompanyEInvoiceOVT
        oInvoice.CompanyEInvoiceOperator = oCompanyEInvoice.CompanyEInvoiceOperator

        oInvoice.CompanyEInvoiceBankAccountBankName = oCompanyEInvoice.CompanyEInvoiceBankAccountBankName
        oInvoice.CompanyEInvoiceBankAccountIBAN = oCompanyEInvoice.CompanyEInvoiceBankAccountIBAN
        oInvoice.CompanyEInvoiceBankAccountBic = oCompanyEInvoice.CompanyEInvoiceBankAccountBic

        oInvoice.CompanyEInvoiceVatObligated = oCompany.CompanyVatObligated

        oInvoice.CompanyEInvoicePhoneNumber = oCompanyEInvoice.CompanyEInvoicePhoneNumber
        oInvoice.CompanyEInvoiceEmailAddress = oCompanyEInvoice.CompanyEInvoiceEmailAddress

    End Sub

    ''' <summary>
    ''' Renumbers an invoice through the data context's ChangeInvoiceNumber, then reloads it in a
    ''' recreated context, since the old context still caches it under the old key. It regenerates
    ''' the reference, barcodes and taxes under the new number and submits. It returns True, even
    ''' when no invoice is found under the new number. Exceptions go to the caller.
    ''' </summary>
    Shared Function ChangeInvoiceNumber(ByRef oDataContext As DatabaseDataContext, iOldInvoiceNumber As Int32, iNewInvoiceNumber As Int32) As Boolean
        Try
            oDataContext.ChangeInvoiceNumber(iOldInvoiceNumber, iNewInvoiceNumber)

            ' recreate datacontext
            Dim oNewDatacontext As DatabaseDataContext = oDataContext.RecreateDatacontext()

            ' get invoice
            Dim oInvoice As Invoice = GetRecordByInvoiceNumber(oNewDatacontext, iNewInvoiceNumber)
            If Not oInvoice Is Nothing Then
                oInvoice.DoSavingOperations(oNewDatacontext)

                ' save
                oNewDatacontext.SubmitChanges()
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Builds the SQL text from the given clause and order field and returns the matching invoice
    ''' numbers wrapped in a cKeyList. A blank clause lists every invoice. Any failure, including a
    ''' Nothing clause, returns Nothing, which callers must handle.
    ''' </summary>
    Shared Function SearchForInvoices(oDataContext As DatabaseDataContext, strWhere As String, strOrderByField As String) As BaseLinqLib.cKeyList(Of Int32)

        Try
            Dim strSQL As String = ""
            If strWhere.Trim = "" Then
                strSQL = "SELECT InvoiceNumber FROM Invoices ORDER BY " & strOrderByField
            Else
                strSQL = "SELECT InvoiceNumber FROM Invoices WHERE " & strWhere & " ORDER BY " & strOrderByField
            End If

            Dim lstInvoiceNumbers = oDataContext.ExecuteQuery(Of Int32)(strSQL).ToList

            Dim oInvoiceNumbers As New BaseLinqLib.cKeyList(Of Int32)(lstInvoiceNumbers)

            Return oInvoiceNumbers

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Sub RecreateInvoicePayments(ByRef oDataContext As DataContext)

        ' The list is copied first, because removing from the EntitySet while enumerating it would
        ' change the collection being looped over.
        Dim oInvoicePayments As List(Of InvoicePayment) = Me.InvoicePayments.ToList
        ' poistetaan ensiksi vanhat maksut
        For Each oInvoicePayment In oInvoicePayments
            Delete(oDataContext, oInvoicePayment)
            Me.InvoicePayments.Remove(oInvoicePayment)
        Next

        ' lasketaan maksurivien summat
        Dim dPaymentSum As Decimal = Me.InvoiceSumWithTaxes
        If dPaymentSum <> 0 Then
            Dim oInvoicePayment As New InvoicePayment
            oInvoicePayment.InvoiceNumber = Me.InvoiceNumber
            oInvoicePayment.InvoicePaymentDate = Now
            oInvoicePayment.InvoicePaymentSum = dPaymentSum
            Me.InvoicePayments.Add(oInvoicePayment)
            ' aseta maksun summa
            Me.InvoicePaymentSum = dPaymentSum
        End If

    End Sub

    ''' <summary>
    ''' Adds a payment to the collection only. Neither a recalculation nor an InvoicePaymentSum
    ''' update happens here.
    ''' </summary>
    Sub AddInvoicePayment(strBankAccount As String, dInvoicePaymentSum As Decimal, dtPaymentDate As Date)
        Dim oInvoicePayment As New InvoicePayment
        oInvoicePayment.BankAccountNumber = strBankAccount
        oInvoicePayment.InvoiceNumber = Me.InvoiceNumber
        oInvoicePayment.InvoicePaymentDate = dtPaymentDate
        oInvoicePayment.InvoicePaymentSum = dInvoicePaymentSum
        Me.InvoicePayments.Add(oInvoicePayment)
    End Sub

    ''' <summary>
    ''' Records the main payment and recalculates, then handles the delay and collection penalties
    ''' separately. Each penalty record gets the paid amount added and is marked paid once the
    ''' cumulative amount reaches the penalty amount, and a penalty-flagged payment is added with
    ''' the main payment's date and the penalty's account. The recalculation runs before the penalty
    ''' payments are added. A missing penalty record skips that part.
    ''' </summary>
    Shared Sub DoInvoicePayment(ByRef oTargetInvoice As Invoice, strBankAccountNumber As String, dtInvoicePaymentDate As Date, dInvoicePaymentSum As Decimal, dPaidDelayPenalty As Decimal, dPaidCollectionPenalty As Decimal, ByRef oDataContext As DatabaseDataContext)

        Dim oInvoicePayment As New InvoicePayment
        oInvoicePayment.BankAccountNumber = strBankAccountNumber
        oInvoicePayment.InvoiceNumber = oTargetInvoice.InvoiceNumber
        oInvoicePayment.InvoicePaymentDate = dtInvoicePaymentDate
        oInvoicePayment.InvoicePaymentSum = dInvoicePaymentSum
        oTargetInvoice.InvoicePayments.Add(oInvoicePayment)

        oTargetInvoice.Recalculate()

        ' jos kyseessä on lisäkulujen maksu, niin kohdistetaan lisäkulujen maksut ja varataan laskun summaan tarvittava määrä
        If dPaidDelayPenalty > 0 Then
            Dim oInvoicePenalty As InvoicePenalty = InvoicePenalty.GetInvoicePenaltyRecord(oDataContext, oTargetInvoice.InvoiceNumber, DatabaseLib.InvoicePenalty.eInvoicePenaltyType.DelayPenalty)
            If Not oInvoicePenalty Is Nothing Then
                ' Example: penalty 5.00, already paid 2.00, paying 3.00 brings the total to 5.00,
                ' which marks it paid. Paying 2.00 instead gives 4.00, so it stays unpaid.
                oInvoicePenalty.InvoicePenaltyPaidAmount = ConvDec(oInvoicePenalty.InvoicePenaltyPaidAmount) + dPaidDelayPenalty
                Dim dSum As Decimal = oInvoicePenalty.InvoicePenaltyAmount
                Dim dPaidPenalty As Decimal? = oInvoicePenalty.InvoicePenaltyPaidAmount
                ' Nullable Boolean. If treats Nothing as False, but the paid amount was just set,
                ' so the comparison always has a value here.
                Dim bValue As Boolean? = (dPaidPenalty >= dSum)
                If bValue Then
                    oInvoicePenalty.InvoicePenaltyPaid = True
                Else
                    oInvoicePenalty.InvoicePenaltyPaid = False
                End If
                ' lisätään penalty payment
                Dim oPenaltyPayment As New DatabaseLib.InvoicePayment
                oPenaltyPayment.InvoicePaymentIsInvoicePenalty = True
                oPenaltyPayment.InvoicePaymentDate = oInvoicePayment.InvoicePaymentDate
                oPenaltyPayment.InvoicePaymentSum = dPaidDelayPenalty
                oPenaltyPayment.BankAccountNumber = oInvoicePenalty.InvoicePenaltyAccount
                oTargetInvoice.InvoicePayments.Add(oPenaltyPayment)

            End If
        End If

        If dPaidCollectionPenalty > 0 Then
            Dim oInvoicePenalty As InvoicePenalty = InvoicePenalty.GetInvoicePenaltyRecord(oDataContext, oTargetInvoice.InvoiceNumber, DatabaseLib.InvoicePenalty.eInvoicePenaltyType.CollectionPenalty)
            If Not oInvoicePenalty Is Nothing Then
                ' Same accumulation and paid test as the delay penalty, applied to the collection
                ' penalty record.
                oInvoicePenalty.InvoicePenaltyPaidAmount = ConvDec(oInvoicePenalty.InvoicePenaltyPaidAmount) + dPaidCollectionPenalty
                Dim dCollectionPenaltySum As Decimal = oInvoicePenalty.InvoicePenaltyAmount
                Dim dPaidCollectionFee As Decimal? = oInvoicePenalty.InvoicePenaltyPaidAmount
                Dim bValue As Boolean? = (dPaidCollectionFee >= dCollectionPenaltySum)
                If bValue Then
                    oInvoicePenalty.InvoicePenaltyPaid = True
                Else
                    oInvoicePenalty.InvoicePenaltyPaid = False
                End If
                ' lisätään penalty payment
                Dim oPenaltyPayment As New DatabaseLib.InvoicePayment
                oPenaltyPayment.InvoicePaymentIsInvoicePenalty = True
                oPenaltyPayment.InvoicePaymentDate = oInvoicePayment.InvoicePaymentDate
                oPenaltyPayment.InvoicePaymentSum = dPaidCollectionPenalty
                oPenaltyPayment.BankAccountNumber = oInvoicePenalty.InvoicePenaltyAccount
                oTargetInvoice.InvoicePayments.Add(oPenaltyPayment)
            End If
        End If

    End Sub

    Function GetOurEInvoiceAddress() As String
        ' VB's <> treats Nothing as an empty string, so both Nothing and an empty OVT return "".
        ' GetCustomerEInvoiceAddress behaves the same way.
        If Me.CompanyEInvoiceOVT <> "" Then
            Return Me.CompanyEInvoiceOVT
        Else
            Return ""
        End If
    End Function

    Function GetCustomerEInvoiceAddress() As String
        If Me.CustomerEInvoiceOVT <> "" Then
            Return Me.CustomerEInvoiceOVT
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Creates a numbered invoice with one row per task. The first task with a loadable customer
    ''' sets the invoice customer, after a MsgBox asking whether to use that customer's separate
    ''' invoicing details, and the order customer. Each row takes its product from the code with
    ''' TaskInvoiceTime as the amount, its name from the task subject (setting 0) or the product
    ''' (setting 1), an optional date suffix, and its info from the task description (0) or blank
    ''' (1).
    ''' </summary>
    Shared Function CreateInvoiceFromTasks(strProductCode As String, lstTasks As List(Of Task), iProductNameSetting As Int32, bAddProductNameDate As Boolean, iInvoiceRowInfoSetting As Int32, ByRef oDataContext As DatabaseDataContext) As Invoice

        Dim oInvoice As Invoice = Invoice.CreateNewInvoice(oDataContext, CommonLib.SettingManager.PricesIncludeTax)

        For Each oTask In lstTasks
            ' Links each task to the new invoice through the task's own Invoice reference.
            oTask.Invoice = oInvoice

            ' Customer data is taken only while the invoice has none. If a task's Customer cannot
            ' be loaded, the next task with a customer number tries again.
            If Not oInvoice.InvoiceCustomerNumber.HasValue And oTask.CustomerNumber.HasValue Then

                Dim bHasInvoiceInformation As Boolean = False

                If Not oTask.Customer Is Nothing Then
                    If oTask.Customer.HasInvoiceInformations Then
                        If MsgBox("Asiakkaalle on määritetty erikseen laskutustiedot, haluatko käyttää niitä?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            bHasInvoiceInformation = True
                        End If
                    End If
                End If

                If Not oTask.Customer Is Nothing Then
                    oInvoice.SetCustomer(oTask.Customer, DatabaseLib.Customer.eCustomerRole.InvoiceCustomer, bHasInvoiceInformation)
                End If

                ' The order customer is set only when the invoice lacks one and the task has one.
                If Not oInvoice.OrderCustomerNumber.HasValue And oTask.OrderCustomerNumber.HasValue Then
                    oInvoice.SetCustomerNumber(oTask.OrderCustomerNumber.Value, DatabaseLib.Customer.eCustomerRole.OrderCustomer, oDataContext)
                End If

            End If

            Dim oInvoiceRow As New InvoiceRow

            If strProductCode <> "" Then

                ' Looked up once per task. An unknown code leaves the row without product data, so
                ' its name comes only from the naming setting.
                Dim oProduct As Product = Product.GetRecordByProductCode(oDataContext, strProductCode)

                If Not oProduct Is Nothing Then
                    oInvoiceRow.SetProduct(oProduct, ConvDec(oTask.TaskInvoiceTime), 0)
                End If
            End If

            ' nimitiedot
            Select Case iProductNameSetting
                Case 0 ' tehtävän nimestä
                    oInvoiceRow.ProductName = oTask.TaskSubject
                ' Setting 1 keeps whatever SetProduct put in ProductName.
                Case 1 ' tuotenimestä

            End Select
            If bAddProductNameDate Then
                ' Appends the task date in dd.MM.yyyy format, in parentheses. ConvStr lets the
                ' suffix attach to a name that is still empty.
                oInvoiceRow.ProductName = ConvStr(oInvoiceRow.ProductName) & " (" & oTask.TaskDate.ToString("dd.MM.yyyy") & ")"
            End If
            ' tuoterivin info
            Select Case iInvoiceRowInfoSetting
                Case 0 ' tehtävien kuvauksista
                    oInvoiceRow.InvoiceRowInfo = oTask.TaskDescription
                Case 1 ' ei oteta kuvauksia
                    oInvoiceRow.InvoiceRowInfo = ""
            End Select

            ' The row joins the invoice through its own Invoice reference.
            oInvoiceRow.Invoice = oInvoice
        Next

        oInvoice.Recalculate()

        Return oInvoice
    End Function

    ''' <summary>
    ''' Assigns consecutive numbers after the current maximum, read through a recreated context so
    ''' cached entities do not affect the lookup. List order decides: with a maximum of 1500, three
    ''' invoices become 1501, 1502 and 1503. Each assignment regenerates that invoice's reference.
    ''' Nothing is saved here.
    ''' </summary>
    Shared Sub RenumberInvoices(ByRef lstInvoices As List(Of Invoice), ByRef oDataContext As DatabaseDataContext)
        Dim iNewInvoiceNumber As Int32
        Dim oRelnewDataContext As DatabaseDataContext

        oRelnewDataContext = oDataContext.RecreateDatacontext
        iNewInvoiceNumber = GetMaxInvoiceNumber(oRelnewDataContext)

        For Each oInvoice In lstInvoices
            iNewInvoiceNumber = iNewInvoiceNumber + 1
            oInvoice.InvoiceNumber = iNewInvoiceNumber
        Next

    End Sub

    ''' <summary>
    ''' Copies each imported invoice with the import flag set. The copies get no number, are not
    ''' inserted, and keep their copied dates and states. Payments, taxes and penalties are cleared
    ''' and rows recopied. Output order matches input order.
    ''' </summary>
    Shared Function ProcessImportedInvoices(lstImportedInvoices As List(Of Invoice), ByRef oDataContext As DatabaseDataContext) As List(Of Invoice)

        Dim lstInvoices As New List(Of Invoice)
        For Each oInvoice In lstImportedInvoices
            lstInvoices.Add(Invoice.Duplicate(oInvoice, oDataContext, False, True))
        Next

        Return lstInvoices

    End Function

    ''' <summary>
    ''' Queues a new Customer for every non-zero customer number the invoices reference that does
    ''' not yet exist. Field values come from the first invoice using the number in each role. Base
    ''' name and address are written by the invoice role, then the delivery role, then the order
    ''' role, so the last one present wins. Only InsertOnSubmit is called; the caller submits.
    ''' </summary>
    Shared Sub CreateMissingCustomers(lstInvoices As List(Of Invoice), oDataContext As DatabaseDataContext)

        ' kootaan ensin asiakasnumerot laskuista
        Dim lstCustomerNumbers As New List(Of Int32)

        lstCustomerNumbers.AddRange(From i As Invoice In lstInvoices
                                     Where i.InvoiceCustomerNumber.HasValue
                                     Select i.InvoiceCustomerNumber.Value Distinct)

        lstCustomerNumbers.AddRange(From i As Invoice In lstInvoices
                                     Where i.DeliveryCustomerNumber.HasValue
                             Select i.DeliveryCustomerNumber.Value Distinct)

        lstCustomerNumbers.AddRange(From i As Invoice In lstInvoices
                                     Where i.OrderCustomerNumber.HasValue
                                         Select i.OrderCustomerNumber.Value Distinct)

        ' Zero is skipped, and Distinct merges numbers that appear in several roles. Each
        ' remaining number is checked against the Customers table through its own subquery.
        Dim oCustomerNumbers As List(Of Int32) = (From i In lstCustomerNumbers
                                                 Where Not i = 0 And Not (From c As Customer In oDataContext.Customers
                                                                            Select c.CustomerNumber).Contains(i)
                                                 Distinct).ToList

        For Each iCustomerNumber In oCustomerNumbers

            Dim oCustomer As New Customer
            oCustomer.CustomerNumber = iCustomerNumber

            ' The first invoice naming the number as invoice customer fills the base fields, the
            ' separate invoicing fields and the e-invoice fields.
            Dim oLaskuttaja = (From i In lstInvoices
                                Where i.InvoiceCustomerNumber.HasValue AndAlso i.InvoiceCustomerNumber = iCustomerNumber
                            Select i).FirstOrDefault
            If Not oLaskuttaja Is Nothing Then
                oCustomer.CustomerAddress1 = oLaskuttaja.InvoiceCustomerAddress1
                oCustomer.CustomerAddress2 = oLaskuttaja.InvoiceCustomerAddress2
                oCustomer.CustomerName1 = oLaskuttaja.InvoiceCustomerName1
                oCustomer.CustomerName2 = oLaskuttaja.InvoiceCustomerName2
                oCustomer.CustomerContact = oLaskuttaja.InvoiceCustomerContact

                oCustomer.InvoiceCustomerAddress1 = oLaskuttaja.InvoiceCustomerAddress1
                oCustomer.InvoiceCustomerAddress2 = oLaskuttaja.InvoiceCustomerAddress2
                oCustomer.InvoiceCustomerName1 = oLaskuttaja.InvoiceCustomerName1
                oCustomer.InvoiceCustomerName2 = oLaskuttaja.InvoiceCustomerName2
                oCustomer.InvoiceCustomerContact = oLaskuttaja.InvoiceCustomerContact

                oCustomer.CustomerEInvoiceVatRegistrationNumber = oLaskuttaja.CustomerEInvoiceVatRegistrationNumber
                oCustomer.CustomerEInvoiceName = oLaskuttaja.CustomerEInvoiceName
                oCustomer.CustomerEInvoiceStreetAddress = oLaskuttaja.CustomerEInvoiceStreetAddress
                oCustomer.CustomerEInvoiceCity = oLaskuttaja.CustomerEInvoiceCity
                oCustomer.CustomerEInvoicePostalCode = oLaskuttaja.CustomerEInvoicePostalCode
                oCustomer.CustomerEInvoiceOVT = oLaskuttaja.CustomerEInvoiceOVT
                oCustomer.CustomerEInvoiceOperator = oLaskuttaja.CustomerEInvoiceOperator
            End If

            Dim oDelivery = (From i In lstInvoices
                                Where i.DeliveryCustomerNumber.HasValue AndAlso i.DeliveryCustomerNumber = iCustomerNumber
                            Select i).FirstOrDefault
            If Not oDelivery Is Nothing Then
                ' The delivery role overwrites the base name, address and contact. The invoicing
                ' and e-invoice fields set above are untouched.
                oCustomer.CustomerAddress1 = oDelivery.DeliveryCustomerAddress1
                oCustomer.CustomerAddress2 = oDelivery.DeliveryCustomerAddress2
                oCustomer.CustomerName1 = oDelivery.DeliveryCustomerName1
                oCustomer.CustomerName2 = oDelivery.DeliveryCustomerName2
                oCustomer.CustomerContact = oDelivery.DeliveryCustomerContact
            End If

            Dim oOrder = (From i In lstInvoices
                                Where i.OrderCustomerNumber.HasValue AndAlso i.OrderCustomerNumber = iCustomerNumber
                            Select i).FirstOrDefault
            If Not oOrder Is Nothing Then
                ' The order role is applied last, so its values are the ones kept in the base
                ' fields.
                oCustomer.CustomerAddress1 = oOrder.OrderCustomerAddress1
                oCustomer.CustomerAddress2 = oOrder.OrderCustomerAddress2
                oCustomer.CustomerName1 = oOrder.OrderCustomerName1
                oCustomer.CustomerName2 = oOrder.OrderCustomerName2
                oCustomer.CustomerContact = oOrder.OrderCustomerContact
            End If

            oDataContext.Customers.InsertOnSubmit(oCustomer)
        Next

    End Sub

    ''' <summary>
    ''' Called by the InvoiceStateSent setter after its notifications. Going through the NotReady
    ''' property means that flag raises its own change events as well.
    ''' </summary>
    Private Sub OnInvoiceStateSentChanged()
        InvoiceStateNotReady = Not InvoiceStateSent
    End Sub

#Region "iXMLImportable"

    ''' <summary>
    ''' Tells the XML importer that row objects for this type are InvoiceRow.
    ''' </summary>
    Public Function GetRowObjectType() As Type Implements iXMLImportable.GetRowObjectType
        Return GetType(InvoiceRow)
    End Function

    Public Function GetRowObjectPKFieldName() As String Implements iXMLImportable.GetRowObjectPKFieldName
        ' Name of the InvoiceRow key property the importer uses for rows.
        Return "InvoiceRowNumber"
    End Function

    Public Sub AddImportedRow(oRowObject As Object) Implements iXMLImportable.AddImportedRow
        ' The cast throws for anything that is not an InvoiceRow. Adding the row attaches it to
        ' this invoice through the collection callback.
        Me.InvoiceRows.Add(CType(oRowObject, InvoiceRow))
    End Sub

#End Region

End Class
