Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib
Imports CollectionUnifaunLib
Imports CommonLib
Imports ConversionLib
Imports FinvoiceLib

''' <summary>
''' Maps the class to the dbo.SalesOrders table for LINQ to SQL. The two change-notification
''' interfaces let a DataContext track edits, because each mapped setter raises PropertyChanging
''' before it writes its field and PropertyChanged after. Every column mapping below uses
''' UpdateCheck.Never, so no column takes part in optimistic concurrency checks on update. When two
''' contexts change the same row, the later SubmitChanges overwrites the earlier one without a
''' conflict being raised.
''' </summary>
<TableAttribute(Name:="dbo.SalesOrders")>
Public Class SalesOrder
    Inherits cBaseLinq
    Implements INotifyPropertyChanging
    Implements ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance is raised for every PropertyChanging event, so setters allocate nothing.
    ''' Its property name is empty, so listeners learn only that the entity is about to change, not
    ''' which member is changing.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _SalesOrderNumber As Integer
    Private _SalesOrderDate As Date
    Private _PaymentTermNumber As Integer
    Private _SalesOrderDeliveryDate As Date
    Private _SalesOrderYourReference As String
    Private _SalesOrderOurReference As String
    Private _SalesOrderSumWithoutTaxes As Decimal
    Private _SalesOrderSumWithTaxes As Decimal
    Private _SalesOrderSumTax As Decimal
    Private _SalesOrderPaymentSum As Decimal
    Private _SalesOrderNotes As String
    Private _Printed As Boolean
    Private _Locked As Boolean
    ''' <summary>
    ''' Nullable customer numbers: Nothing means no customer record is linked. The name, address and
    ''' contact columns hold their own copies and stay filled when a number is cleared, as
    ''' DuplicateForCustomers does for the delivery and order numbers.
    ''' </summary>
    Private _InvoiceCustomerNumber As Integer?
    Private _InvoiceCustomerName1 As String
    Private _InvoiceCustomerName2 As String
    Private _InvoiceCustomerAddress1 As String
    Private _InvoiceCustomerAddress2 As String
    Private _InvoiceCustomerContact As String
    Private _InvoiceCustomerVatRegistrationNumber As String
    Private _DeliveryCustomerNumber As Integer?
    Private _DeliveryCustomerName1 As String
    Private _DeliveryCustomerName2 As String
    Private _DeliveryCustomerAddress1 As String
    Private _DeliveryCustomerAddress2 As String
    Private _DeliveryCustomerContact As String
    Private _DeliveryCustomerVatRegistrationNumber As String
    Private _OrderCustomerNumber As Integer?
    Private _OrderCustomerName1 As String
    Private _OrderCustomerName2 As String
    Private _OrderCustomerAddress1 As String
    Private _OrderCustomerAddress2 As String
    Private _OrderCustomerContact As String
    Private _OrderCustomerVatRegistrationNumber As String
    Private _DeliveryMethodNumber As Integer
    Private _DeliveryTermNumber As Integer
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    ''' <summary>
    ''' EditDateTime and EditUser together act as an edit lock. StartEditing writes them straight to
    ''' the database, and EndEditing clears them on this instance. Nothing in EditDateTime means
    ''' nobody holds the order.
    ''' </summary>
    Private _EditDateTime As Date?
    Private _EditUser As String
    Private _SellerNumber As Integer?
    Private _PricesIncludeTax As Boolean
    Private _InvoiceCustomerEmail As String
    Private _InvoiceMemberNumber As Integer?
    Private _DeliveryMemberNumber As Integer?
    Private _OrderMemberNumber As Integer?
    ''' <summary>
    ''' The five state flags are separate bit columns rather than one value. SetDefaultStates sets
    ''' only NotReady, and confirming an order clears NotReady and Open through
    ''' OnSalesOrderStateConfirmedChanged. No code here keeps exactly one flag set, so several can
    ''' be true at once.
    ''' </summary>
    Private _SalesOrderStateNotReady As Boolean
    Private _SalesOrderStateOpen As Boolean
    Private _SalesOrderStateConfirmed As Boolean
    Private _SalesOrderStateDelivered As Boolean
    Private _SalesOrderStateInvoiced As Boolean
    Private _SalesOrderGuid As System.Guid
    ''' <summary>
    ''' The child collections load lazily through the DataContext that owns this order. The attach
    ''' and detach callbacks wired in New keep each row's SalesOrder back-reference in step with its
    ''' membership.
    ''' </summary>
    Private _InvoiceRows As EntitySet(Of InvoiceRow)
    Private _SalesOrderRows As EntitySet(Of SalesOrderRow)
    ''' <summary>
    ''' Each EntityRef holds the parent entity for one foreign key. Its HasLoadedOrAssignedValue
    ''' state decides whether the matching number property may still be written directly.
    ''' </summary>
    Private _DeliveryMethod As EntityRef(Of DELIVERYMETHOD)
    Private _DeliveryTerm As EntityRef(Of DELIVERYTERM)
    Private _PaymentTerm As EntityRef(Of PaymentTerm)
    Private _Seller As EntityRef(Of Seller)

    ''' <summary>
    ''' Not a mapped column, so LINQ to SQL neither loads nor saves it. It starts False on every
    ''' instance, including every instance freshly read from the database.
    ''' </summary>
    Dim m_bImportAccepted As Boolean = False

    Public Sub New()
        MyBase.New()
        ' With the callbacks passed here, adding a row to InvoiceRows runs attach_InvoiceRows,
        ' which points the row back at this order. Removing a row runs detach_InvoiceRows, which
        ' clears that link. The same holds for SalesOrderRows.
        Me._InvoiceRows = New EntitySet(Of InvoiceRow)(AddressOf Me.attach_InvoiceRows, AddressOf Me.detach_InvoiceRows)
        Me._SalesOrderRows = New EntitySet(Of SalesOrderRow)(AddressOf Me.attach_SalesOrderRows, AddressOf Me.detach_SalesOrderRows)
        ' EntityRef is a structure, so CType(Nothing, ...) gives its empty default: no entity
        ' assigned and nothing loaded. On a fresh order this leaves the guarded PaymentTermNumber,
        ' DeliveryMethodNumber, DeliveryTermNumber and SellerNumber setters free to use.
        Me._DeliveryMethod = CType(Nothing, EntityRef(Of DELIVERYMETHOD))
        Me._DeliveryTerm = CType(Nothing, EntityRef(Of DELIVERYTERM))
        Me._PaymentTerm = CType(Nothing, EntityRef(Of PaymentTerm))
        Me._Seller = CType(Nothing, EntityRef(Of Seller))
    End Sub

    ''' <summary>
    ''' Primary key. LINQ to SQL refuses a change to the key of an entity it already tracks as
    ''' existing, so the number is only set before the first insert. CreateNewSalesOrder sets it
    ''' from GetMaxSalesOrderNumber plus one, and Duplicate restores it after copying properties.
    ''' </summary>
    <ColumnAttribute(Storage:="_SalesOrderNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderNumber() As Integer
        Get
            Return Me._SalesOrderNumber
        End Get
        Set(value As Integer)
            ' Every scalar column setter follows this pattern. When the value is equal, the setter
            ' returns without events, so rewriting the same value does not mark the entity dirty.
            ' PropertyChanging fires before the write so a tracker can capture the old value, and
            ' PropertyChanged fires after it.
            If ((Me._SalesOrderNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderNumber = value
                Me.SendPropertyChanged("SalesOrderNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column: SQL Server stores no time of day here. The Now value assigned in
    ''' SetDefaultNewSalesOrderValues therefore comes back from the database as the start of that
    ''' day.
    ''' </summary>
    <ColumnAttribute(Storage:="_SalesOrderDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderDate() As Date
        Get
            Return Me._SalesOrderDate
        End Get
        Set(value As Date)
            If ((Me._SalesOrderDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderDate = value
                Me.SendPropertyChanged("SalesOrderDate")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_PaymentTermNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PaymentTermNumber() As Integer
        Get
            Return Me._PaymentTermNumber
        End Get
        Set(value As Integer)
            If ((Me._PaymentTermNumber = value) = False) Then
                ' Once PaymentTerm has been loaded or assigned, the number can only change through
                ' the PaymentTerm property, which sets both together. Writing a different number
                ' here then throws ForeignKeyReferenceAlreadyHasValueException. The direct writes
                ' in SetCustomer, Duplicate and SetDefaultNewSalesOrderValues succeed only while
                ' the reference is still unloaded.
                If Me._PaymentTerm.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PaymentTermNumber = value
                Me.SendPropertyChanged("PaymentTermNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderDeliveryDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderDeliveryDate() As Date
        Get
            Return Me._SalesOrderDeliveryDate
        End Get
        Set(value As Date)
            If ((Me._SalesOrderDeliveryDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderDeliveryDate = value
                Me.SendPropertyChanged("SalesOrderDeliveryDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' NVarChar(50): LINQ to SQL does not check the length here. A longer string is accepted by the
    ''' setter and fails only when SubmitChanges sends it to the database.
    ''' </summary>
    <ColumnAttribute(Storage:="_SalesOrderYourReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderYourReference() As String
        Get
            Return Me._SalesOrderYourReference
        End Get
        Set(value As String)
            ' The shared String.Equals treats two Nothing values as equal but Nothing and "" as
            ' different. Switching between the two therefore raises both events and marks the
            ' column dirty.
            If (String.Equals(Me._SalesOrderYourReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderYourReference = value
                Me.SendPropertyChanged("SalesOrderYourReference")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderOurReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderOurReference() As String
        Get
            Return Me._SalesOrderOurReference
        End Get
        Set(value As String)
            If (String.Equals(Me._SalesOrderOurReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderOurReference = value
                Me.SendPropertyChanged("SalesOrderOurReference")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Money column: SQL Server keeps four decimal places, so a Decimal with more fractional digits
    ''' is rounded when stored. The three sum columns and the payment sum follow the same rule.
    ''' </summary>
    <ColumnAttribute(Storage:="_SalesOrderSumWithoutTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderSumWithoutTaxes() As Decimal
        Get
            Return Me._SalesOrderSumWithoutTaxes
        End Get
        Set(value As Decimal)
            If ((Me._SalesOrderSumWithoutTaxes = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderSumWithoutTaxes = value
                Me.SendPropertyChanged("SalesOrderSumWithoutTaxes")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderSumWithTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderSumWithTaxes() As Decimal
        Get
            Return Me._SalesOrderSumWithTaxes
        End Get
        Set(value As Decimal)
            If ((Me._SalesOrderSumWithTaxes = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderSumWithTaxes = value
                Me.SendPropertyChanged("SalesOrderSumWithTaxes")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderSumTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderSumTax() As Decimal
        Get
            Return Me._SalesOrderSumTax
        End Get
        Set(value As Decimal)
            If ((Me._SalesOrderSumTax = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderSumTax = value
                Me.SendPropertyChanged("SalesOrderSumTax")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderPaymentSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderPaymentSum() As Decimal
        Get
            Return Me._SalesOrderPaymentSum
        End Get
        Set(value As Decimal)
            If ((Me._SalesOrderPaymentSum = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderPaymentSum = value
                Me.SendPropertyChanged("SalesOrderPaymentSum")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderNotes() As String
        Get
            Return Me._SalesOrderNotes
        End Get
        Set(value As String)
            If (String.Equals(Me._SalesOrderNotes, value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderNotes = value
                Me.SendPropertyChanged("SalesOrderNotes")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_Printed", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_Locked", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_InvoiceCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerNumber() As Integer?
        Get
            Return Me._InvoiceCustomerNumber
        End Get
        Set(value As Integer?)
            ' Nullable Equals treats two Nothing values as equal, but Nothing and 0 as different.
            ' Clearing a number to Nothing, or setting 0 where Nothing was, therefore counts as a
            ' change.
            If (Me._InvoiceCustomerNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerNumber = value
                Me.SendPropertyChanged("InvoiceCustomerNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_InvoiceCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_InvoiceCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_InvoiceCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_InvoiceCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_InvoiceCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    ''' <summary>
    ''' VarChar(15) is a non-Unicode column of at most 15 characters. A longer number, or one with
    ''' characters outside the database code page, does not survive storage unchanged. The delivery
    ''' and order VAT columns have the same limit.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_DeliveryCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerNumber() As Integer?
        Get
            Return Me._DeliveryCustomerNumber
        End Get
        Set(value As Integer?)
            If (Me._DeliveryCustomerNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerNumber = value
                Me.SendPropertyChanged("DeliveryCustomerNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_DeliveryCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_DeliveryCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_DeliveryCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_DeliveryCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_DeliveryCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_DeliveryCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_OrderCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerNumber() As Integer?
        Get
            Return Me._OrderCustomerNumber
        End Get
        Set(value As Integer?)
            If (Me._OrderCustomerNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerNumber = value
                Me.SendPropertyChanged("OrderCustomerNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_OrderCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_OrderCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_OrderCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_OrderCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_OrderCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_OrderCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_DeliveryMethodNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryMethodNumber() As Integer
        Get
            Return Me._DeliveryMethodNumber
        End Get
        Set(value As Integer)
            If ((Me._DeliveryMethodNumber = value) = False) Then
                If Me._DeliveryMethod.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._DeliveryMethodNumber = value
                Me.SendPropertyChanged("DeliveryMethodNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_DeliveryTermNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryTermNumber() As Integer
        Get
            Return Me._DeliveryTermNumber
        End Get
        Set(value As Integer)
            If ((Me._DeliveryTermNumber = value) = False) Then
                If Me._DeliveryTerm.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._DeliveryTermNumber = value
                Me.SendPropertyChanged("DeliveryTermNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated: LINQ to SQL leaves this column out of the INSERT and reads the database value
    ''' back afterwards. A value set here before the first save is therefore never sent.
    ''' </summary>
    <ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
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

    ''' <summary>
    ''' Also database-generated, and declared non-nullable. As with CreatedDateTime, the value comes
    ''' from the database on insert rather than from this object.
    ''' </summary>
    <ColumnAttribute(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime() As Date?
        Get
            Return Me._EditDateTime
        End Get
        Set(value As Date?)
            ' Nothing here is what StartEditing tests to decide that the order is free to lock.
            If (Me._EditDateTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_SellerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerNumber() As Integer?
        Get
            Return Me._SellerNumber
        End Get
        Set(value As Integer?)
            If (Me._SellerNumber.Equals(value) = False) Then
                ' Same guard as PaymentTermNumber, except that the key is nullable. Nothing here
                ' means the order has no seller.
                If Me._Seller.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._SellerNumber = value
                Me.SendPropertyChanged("SellerNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taken from the caller in CreateNewSalesOrder. Duplicate copies it from the source order.
    ''' </summary>
    <ColumnAttribute(Storage:="_PricesIncludeTax", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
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
    ''' The only e-mail column on the order. SetInvoiceCustomer fills it from the customer's
    ''' CustomerEmail in both of its branches.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceCustomerEmail", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <ColumnAttribute(Storage:="_InvoiceMemberNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceMemberNumber() As Integer?
        Get
            Return Me._InvoiceMemberNumber
        End Get
        Set(value As Integer?)
            If (Me._InvoiceMemberNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceMemberNumber = value
                Me.SendPropertyChanged("InvoiceMemberNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_DeliveryMemberNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryMemberNumber() As Integer?
        Get
            Return Me._DeliveryMemberNumber
        End Get
        Set(value As Integer?)
            If (Me._DeliveryMemberNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryMemberNumber = value
                Me.SendPropertyChanged("DeliveryMemberNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_OrderMemberNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderMemberNumber() As Integer?
        Get
            Return Me._OrderMemberNumber
        End Get
        Set(value As Integer?)
            If (Me._OrderMemberNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderMemberNumber = value
                Me.SendPropertyChanged("OrderMemberNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SetDefaultStates makes this the only flag that is true on a new or duplicated order.
    ''' </summary>
    <ColumnAttribute(Storage:="_SalesOrderStateNotReady", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderStateNotReady() As Boolean
        Get
            Return Me._SalesOrderStateNotReady
        End Get
        Set(value As Boolean)
            If ((Me._SalesOrderStateNotReady = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderStateNotReady = value
                Me.SendPropertyChanged("SalesOrderStateNotReady")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderStateOpen", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderStateOpen() As Boolean
        Get
            Return Me._SalesOrderStateOpen
        End Get
        Set(value As Boolean)
            If ((Me._SalesOrderStateOpen = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderStateOpen = value
                Me.SendPropertyChanged("SalesOrderStateOpen")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderStateConfirmed", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderStateConfirmed() As Boolean
        Get
            Return Me._SalesOrderStateConfirmed
        End Get
        Set(value As Boolean)
            If ((Me._SalesOrderStateConfirmed = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderStateConfirmed = value
                Me.SendPropertyChanged("SalesOrderStateConfirmed")
                ' Unlike the other flags, this setter also calls OnSalesOrderStateConfirmedChanged
                ' after its own PropertyChanged. Listeners therefore see Confirmed change before
                ' NotReady and Open follow.
                Me.OnSalesOrderStateConfirmedChanged()
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderStateDelivered", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderStateDelivered() As Boolean
        Get
            Return Me._SalesOrderStateDelivered
        End Get
        Set(value As Boolean)
            If ((Me._SalesOrderStateDelivered = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderStateDelivered = value
                Me.SendPropertyChanged("SalesOrderStateDelivered")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SalesOrderStateInvoiced", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderStateInvoiced() As Boolean
        Get
            Return Me._SalesOrderStateInvoiced
        End Get
        Set(value As Boolean)
            If ((Me._SalesOrderStateInvoiced = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderStateInvoiced = value
                Me.SendPropertyChanged("SalesOrderStateInvoiced")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Generated by the database and left out of the INSERT. The value is read back only after the
    ''' order has been saved.
    ''' </summary>
    <ColumnAttribute(Storage:="_SalesOrderGuid", DbType:="UniqueIdentifier NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderGuid() As System.Guid
        Get
            Return Me._SalesOrderGuid
        End Get
        Set(value As System.Guid)
            If ((Me._SalesOrderGuid = value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderGuid = value
                Me.SendPropertyChanged("SalesOrderGuid")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Joins rows on SalesOrderNumber. Assign replaces the set's contents with the given items, so
    ''' removed rows pass through the detach callback and added rows through the attach callback.
    ''' </summary>
    <AssociationAttribute(Name:="SalesOrder_InvoiceRow", Storage:="_InvoiceRows", ThisKey:="SalesOrderNumber", OtherKey:="SalesOrderNumber")>
    Public Property InvoiceRows() As EntitySet(Of InvoiceRow)
        Get
            Return Me._InvoiceRows
        End Get
        Set(value As EntitySet(Of InvoiceRow))
            Me._InvoiceRows.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Recalculate, AddProduct, Duplicate and ConvertToLemonsoftXMLObject all work through this
    ''' set.
    ''' </summary>
    <AssociationAttribute(Name:="SalesOrder_SalesOrderRow", Storage:="_SalesOrderRows", ThisKey:="SalesOrderNumber", OtherKey:="SalesOrderNumber")>
    Public Property SalesOrderRows() As EntitySet(Of SalesOrderRow)
        Get
            Return Me._SalesOrderRows
        End Get
        Set(value As EntitySet(Of SalesOrderRow))
            Me._SalesOrderRows.Assign(value)
        End Set
    End Property

    <AssociationAttribute(Name:="DeliveryMethod_SalesOrder", Storage:="_DeliveryMethod", ThisKey:="DeliveryMethodNumber", OtherKey:="DeliveryMethodNumber", IsForeignKey:=True)>
    Public Property DeliveryMethod() As DELIVERYMETHOD
        Get
            Return Me._DeliveryMethod.Entity
        End Get
        Set(value As DELIVERYMETHOD)
            Dim previousValue As DELIVERYMETHOD = Me._DeliveryMethod.Entity
            ' The OrElse lets the first assignment through even when the value equals the current
            ' one. For example, assigning Nothing to a reference that was never loaded still marks
            ' the reference as assigned and writes the key.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._DeliveryMethod.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' The reference is cleared before the order is removed from the old parent's
                ' SalesOrders. If that removal calls back into this setter, the setter finds
                ' Nothing equal to Nothing on an assigned reference and returns at once instead of
                ' recursing.
                If ((previousValue Is Nothing) = False) Then
                    Me._DeliveryMethod.Entity = Nothing
                    previousValue.SalesOrders.Remove(Me)
                End If
                Me._DeliveryMethod.Entity = value
                If ((value Is Nothing) = False) Then
                    ' The order joins the new parent's collection, and the key is copied from that
                    ' parent, so DeliveryMethodNumber always matches the assigned entity.
                    value.SalesOrders.Add(Me)
                    Me._DeliveryMethodNumber = value.DeliveryMethodNumber
                Else
                    ' This key column is not nullable, so removing the delivery method stores 0
                    ' rather than null.
                    Me._DeliveryMethodNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("DeliveryMethod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same steps as DeliveryMethod, with DeliveryTermNumber as the key. Clearing the
    ''' reference also sets that key to 0.
    ''' </summary>
    <AssociationAttribute(Name:="DeliveryTerm_SalesOrder", Storage:="_DeliveryTerm", ThisKey:="DeliveryTermNumber", OtherKey:="DeliveryTermNumber", IsForeignKey:=True)>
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
                    previousValue.SalesOrders.Remove(Me)
                End If
                Me._DeliveryTerm.Entity = value
                If ((value Is Nothing) = False) Then
                    value.SalesOrders.Add(Me)
                    Me._DeliveryTermNumber = value.DeliveryTermNumber
                Else
                    Me._DeliveryTermNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("DeliveryTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same steps as DeliveryMethod, with PaymentTermNumber as the key. Clearing the
    ''' reference also sets that key to 0.
    ''' </summary>
    <AssociationAttribute(Name:="PaymentTerm_SalesOrder", Storage:="_PaymentTerm", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber", IsForeignKey:=True)>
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
                    previousValue.SalesOrders.Remove(Me)
                End If
                Me._PaymentTerm.Entity = value
                If ((value Is Nothing) = False) Then
                    value.SalesOrders.Add(Me)
                    Me._PaymentTermNumber = value.PaymentTermNumber
                Else
                    Me._PaymentTermNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("PaymentTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The association carries DeleteRule SET NULL, and the seller is optional.
    ''' </summary>
    <AssociationAttribute(Name:="Seller_SalesOrder", Storage:="_Seller", ThisKey:="SellerNumber", OtherKey:="SellerNumber", IsForeignKey:=True, DeleteRule:="SET NULL")>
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
                    previousValue.SalesOrders.Remove(Me)
                End If
                Me._Seller.Entity = value
                If ((value Is Nothing) = False) Then
                    value.SalesOrders.Add(Me)
                    Me._SellerNumber = value.SellerNumber
                Else
                    ' Unlike the other three references, Seller's key is nullable. Removing the
                    ' seller therefore stores Nothing rather than 0.
                    Me._SellerNumber = CType(Nothing, Integer?)
                End If
                Me.SendPropertyChanged("Seller")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every mapped setter and every attach or detach callback routes through this method, so an
    ''' override sees all pending changes.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(propertyName As String)
        ' A new args object is created on each call, carrying the name of the property that
        ' changed.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Runs when a row is added to InvoiceRows. It raises PropertyChanging on this order, then sets
    ''' the row's back-reference so both sides agree.
    ''' </summary>
    Private Sub attach_InvoiceRows(entity As InvoiceRow)
        Me.SendPropertyChanging()
        entity.SalesOrder = Me
    End Sub

    ''' <summary>
    ''' Runs when a row leaves InvoiceRows. It clears the row's back-reference.
    ''' </summary>
    Private Sub detach_InvoiceRows(entity As InvoiceRow)
        Me.SendPropertyChanging()
        entity.SalesOrder = Nothing
    End Sub

    ''' <summary>
    ''' Same as attach_InvoiceRows, for rows added to SalesOrderRows.
    ''' </summary>
    Private Sub attach_SalesOrderRows(entity As SalesOrderRow)
        Me.SendPropertyChanging()
        entity.SalesOrder = Me
    End Sub

    ''' <summary>
    ''' Same as detach_InvoiceRows, for rows removed from SalesOrderRows.
    ''' </summary>
    Private Sub detach_SalesOrderRows(entity As SalesOrderRow)
        Me.SendPropertyChanging()
        entity.SalesOrder = Nothing
    End Sub

    ReadOnly Property DeliveryPostCode As String
        Get
            ' Not stored. It is worked out again from the second delivery address line on every
            ' read, and both DeliveryCity and the shipment receiver use it.
            Return FindNumberFromString(DeliveryCustomerAddress2)
        End Get
    End Property

    ''' <summary>
    ''' A plain in-memory flag. Changing it raises no events and does not mark the entity dirty.
    ''' </summary>
    Property ImportAccepted As Boolean
        Get
            Return m_bImportAccepted
        End Get
        Set(value As Boolean)
            m_bImportAccepted = value
        End Set
    End Property

    ReadOnly Property DeliveryCity As String
        Get
            ' With no post code, the whole second delivery line is returned as the city. Otherwise
            ' every occurrence of the post code text is removed and the rest is trimmed. For
            ' example, with post code "00100" and line "00100 Town", the result is "Town".
            ' DeliveryPostCode is recomputed on each of these reads.
            If DeliveryPostCode = "" Then Return DeliveryCustomerAddress2
            Return DeliveryCustomerAddress2.Replace(DeliveryPostCode, "").Trim
        End Get
    End Property

    Public Shared Function GetAllSalesOrderNumbers(ByRef oDataContext As System.Data.Linq.DataContext) As IEnumerable(Of Integer)
        ' The cast throws InvalidCastException unless the context is a DatabaseDataContext. The
        ' query is deferred, so it runs each time the result is enumerated, and it returns numbers
        ' in ascending order.
        Return From s In CType(oDataContext, DatabaseDataContext).SalesOrders Select s.SalesOrderNumber Order By SalesOrderNumber
    End Function

    Public Shared Function GetRecordBySalesOrderNumber(ByRef oDataContext As DatabaseDataContext, iSalesOrderNumber As Integer) As SalesOrder
        ' FirstOrDefault runs the query at once and returns Nothing when no order has the given
        ' number.
        Return (From i In oDataContext.SalesOrders Where i.SalesOrderNumber = iSalesOrderNumber).FirstOrDefault
    End Function

    Public Shared Function GetRecordBySalesOrderNumber(ByRef oDataContext As DatabaseDataContext, lstSalesorderNumbers As List(Of Integer)) As IQueryable(Of SalesOrder)
        ' The query is deferred and returned as IQueryable, so callers can add further filters
        ' before it runs. Contains becomes an SQL IN list, so an empty list simply matches no
        ' orders.
        Return From i In oDataContext.SalesOrders Where lstSalesorderNumbers.Contains(i.SalesOrderNumber)
    End Function

    Overrides Sub Recalculate(Optional bCalledFromRelatedObject As Boolean = False)
        ' The base recalculation runs first. On a top-level call, every row is then recalculated
        ' with True so the rows know the call came from this order. CalculateParent runs last, so
        ' it sees the updated row values. A call made with True skips the rows.
        MyBase.Recalculate(bCalledFromRelatedObject)

        If bCalledFromRelatedObject = False Then
            For Each oSalesOrderRow In SalesOrderRows
                oSalesOrderRow.Recalculate(True)
            Next
        End If

        cObjectCalculator.CalculateParent(Me)
    End Sub

    Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
        ' LINQ to SQL calls a method of this name and signature during SubmitChanges for each
        ' entity being inserted, updated or deleted. The action is ignored here, so every save
        ' recalculates the order first.
        Recalculate()
    End Sub

    Public Shared Function SearchForSalesOrders(oDataContext As DatabaseDataContext, strWhere As String, strOrderByField As String) As cKeyList(Of Integer)
        ' strWhere and strOrderByField are pasted into the SQL text verbatim. An empty
        ' strOrderByField leaves the statement ending in ORDER BY, which fails. Any failure,
        ' including a Nothing strWhere, returns Nothing. So Nothing means the search failed, while
        ' an empty cKeyList means it found no matches.
        Try
            Dim strSQL As String = ""
            If strWhere.Trim = "" Then
                strSQL = "SELECT SalesOrderNumber FROM SalesOrders ORDER BY " & strOrderByField
            Else
                strSQL = "SELECT SalesOrderNumber FROM SalesOrders WHERE " & strWhere & " ORDER BY " & strOrderByField
            End If
            ' ToList runs the query inside the Try, so database errors are caught here rather than
            ' when the caller enumerates the result. ExecuteQuery maps the first column of each
            ' row to an Integer.
            Dim lstResult As List(Of Integer) = oDataContext.ExecuteQuery(Of Integer)(strSQL).ToList
            Dim oResultList As New cKeyList(Of Integer)(lstResult)
            Return oResultList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub DoSavingOperations(ByRef oDataContext As System.Data.Linq.DataContext)
        ' Clears the edit lock fields on this instance and then recalculates the totals. Both take
        ' effect in the database only when the caller's context submits.
        EndEditing()
        Recalculate()
    End Sub

    Shared Function GetMaxSalesOrderNumber(ByRef oDataContext As System.Data.Linq.DataContext) As Integer
        ' Projecting to Integer? makes Max return Nothing on an empty table instead of throwing.
        ' ConvInt is given 0 as its fallback value.
        Dim iResult As Integer = ConvInt(CType(oDataContext, DatabaseDataContext).SalesOrders.Select(Function(i) CType(i.SalesOrderNumber, Integer?)).Max, 0)
        ' Orders still waiting in the change set are counted too. This way several new orders
        ' created before one SubmitChanges get different numbers.
        For Each oPendingSalesOrder In oDataContext.GetChangeSet().Inserts.OfType(Of SalesOrder)()
            If oPendingSalesOrder.SalesOrderNumber > iResult Then iResult = oPendingSalesOrder.SalesOrderNumber
        Next
        ' Numbering has a floor. An empty table with no pending inserts gives 1000, so the first
        ' order is 1001. A highest number of 1450 is returned as it is.
        If iResult < 1000 Then Return 1000
        Return iResult
    End Function

    Shared Function CreateNewSalesOrder(ByRef oDataContext As System.Data.Linq.DataContext, bPricesIncludeTax As Boolean, Optional bSetInsertPending As Boolean = True) As SalesOrder
        Dim oNewSalesOrder As SalesOrder = New SalesOrder
        oNewSalesOrder.PricesIncludeTax = bPricesIncludeTax
        SetDefaultNewSalesOrderValues(oNewSalesOrder, oDataContext)
        ' The number is taken after the defaults are set. With bSetInsertPending False, the order
        ' stays out of the change set, so a second call before it is inserted returns the same
        ' number.
        oNewSalesOrder.SalesOrderNumber = GetMaxSalesOrderNumber(oDataContext) + 1
        If bSetInsertPending Then Insert(oDataContext, oNewSalesOrder)
        Return oNewSalesOrder
    End Function

    Shared Sub SetDefaultNewSalesOrderValues(ByRef oNewSalesOrder As SalesOrder, ByRef oDataContext As System.Data.Linq.DataContext)
        ' The order date is today, and the delivery date is seven days later. Both columns are
        ' Date, so the time part is dropped when stored.
        oNewSalesOrder.SalesOrderDate = Now
        oNewSalesOrder.SalesOrderDeliveryDate = Now.AddDays(7)
        ' An exception from SettingManager or from a guarded key setter is swallowed. Because the
        ' three assignments share one Try, a failure on the first leaves the other two keys at
        ' their previous values, which is 0 on a new order.
        Try
            oNewSalesOrder.PaymentTermNumber = SettingManager.PaymentTermNumber
            oNewSalesOrder.DeliveryMethodNumber = SettingManager.DeliveryMethodNumber
            oNewSalesOrder.DeliveryTermNumber = SettingManager.DeliveryTermNumber
        Catch ex As Exception
        End Try
        oNewSalesOrder.SetDefaultStates()
    End Sub

    Private Sub SetDefaultStates()
        ' Only NotReady ends up true. Setting Confirmed to False runs its change handler, which
        ' does nothing for False, and only when the value actually changed.
        SalesOrderStateNotReady = True
        SalesOrderStateOpen = False
        SalesOrderStateConfirmed = False
        SalesOrderStateDelivered = False
        SalesOrderStateInvoiced = False
    End Sub

    Public Sub SetCustomer(oCustomer As Customer, eCustomerRole As Customer.eCustomerRole, Optional bUseInvoiceInformationsForInvoiceCustomer As Boolean = False)
        ' A Nothing customer makes the whole call a no-op, payment term included.
        If oCustomer Is Nothing Then
        Else
            ' When the flag is set and the role is DeliveryCustomer, the invoice customer is
            ' filled from the customer's invoice fields and the delivery customer from the general
            ' fields. And evaluates both operands. In the Select below, DeliveryCustomer therefore
            ' arrives only with the flag False, so the invoice side copies the general fields too.
            If bUseInvoiceInformationsForInvoiceCustomer And eCustomerRole = Customer.eCustomerRole.DeliveryCustomer Then
                Me.SetInvoiceCustomer(oCustomer, bUseInvoiceInformationsForInvoiceCustomer)
                Me.SetDeliveryCustomer(oCustomer)
            Else
                Select Case eCustomerRole
                    Case Customer.eCustomerRole.InvoiceCustomer
                        Me.SetInvoiceCustomer(oCustomer, bUseInvoiceInformationsForInvoiceCustomer)
                    Case Customer.eCustomerRole.DeliveryCustomer
                        Me.SetDeliveryCustomer(oCustomer)
                        Me.SetInvoiceCustomer(oCustomer, bUseInvoiceInformationsForInvoiceCustomer)
                    Case Customer.eCustomerRole.OrderCustomer
                        ' The order customer gets the general fields. E-mail is not copied because
                        ' the order has no order-customer e-mail column, and the invoice and
                        ' delivery fields are left untouched.
                        Me.OrderCustomerAddress1 = oCustomer.CustomerAddress1
                        Me.OrderCustomerAddress2 = oCustomer.CustomerAddress2
                        Me.OrderCustomerContact = oCustomer.CustomerContact
                        Me.OrderCustomerName1 = oCustomer.CustomerName1
                        Me.OrderCustomerName2 = oCustomer.CustomerName2
                        Me.OrderCustomerNumber = oCustomer.CustomerNumber
                        Me.OrderCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
                End Select
            End If
            ' This applies for every role. If the PaymentTerm reference is already loaded and the
            ' number differs, the setter throws ForeignKeyReferenceAlreadyHasValueException.
            If oCustomer.PaymentTermNumber <> Nothing Then
                Me.PaymentTermNumber = oCustomer.PaymentTermNumber
            End If

        End If
    End Sub

    Private Sub SetInvoiceCustomer(oCustomer As Customer, bUseInvoiceInformationsForInvoiceCustomer As Boolean)
        ' The flag chooses where names, addresses and contact come from. The customer number, VAT
        ' number and e-mail always come from the customer's general fields.
        If bUseInvoiceInformationsForInvoiceCustomer Then
            Me.InvoiceCustomerAddress1 = oCustomer.InvoiceCustomerAddress1
            Me.InvoiceCustomerAddress2 = oCustomer.InvoiceCustomerAddress2
            Me.InvoiceCustomerContact = oCustomer.InvoiceCustomerContact
            Me.InvoiceCustomerName1 = oCustomer.InvoiceCustomerName1
            Me.InvoiceCustomerName2 = oCustomer.InvoiceCustomerName2
            Me.InvoiceCustomerNumber = oCustomer.CustomerNumber
            Me.InvoiceCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
            Me.InvoiceCustomerEmail = oCustomer.CustomerEmail
        Else
            Me.InvoiceCustomerAddress1 = oCustomer.CustomerAddress1
            Me.InvoiceCustomerAddress2 = oCustomer.CustomerAddress2
            Me.InvoiceCustomerContact = oCustomer.CustomerContact
            Me.InvoiceCustomerName1 = oCustomer.CustomerName1
            Me.InvoiceCustomerName2 = oCustomer.CustomerName2
            Me.InvoiceCustomerNumber = oCustomer.CustomerNumber
            Me.InvoiceCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
            Me.InvoiceCustomerEmail = oCustomer.CustomerEmail
        End If

    End Sub

    Private Sub SetDeliveryCustomer(oCustomer As Customer)
        ' Copies the customer's general fields only. There is no delivery e-mail column to fill.
        Me.DeliveryCustomerAddress1 = oCustomer.CustomerAddress1
        Me.DeliveryCustomerAddress2 = oCustomer.CustomerAddress2
        Me.DeliveryCustomerContact = oCustomer.CustomerContact
        Me.DeliveryCustomerName1 = oCustomer.CustomerName1
        Me.DeliveryCustomerName2 = oCustomer.CustomerName2
        Me.DeliveryCustomerNumber = oCustomer.CustomerNumber
        Me.DeliveryCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
    End Sub

    Public Sub AddProduct(oProduct As Product, Optional dAmount As Decimal = 1, Optional dPrice As Decimal = 0, Optional dDiscountPercentage As Decimal? = Nothing, Optional bInvoicePricesIncludeTax As Boolean? = Nothing)
        Dim oNewRow As New SalesOrderRow
        ' The row joins this order before SetProduct runs, so it is already attached when its
        ' product values are set. The whole order is then recalculated. Amount 1, price 0, and
        ' Nothing for the discount and tax flag are passed to SetProduct unchanged.
        Me.SalesOrderRows.Add(oNewRow)
        oNewRow.SetProduct(oProduct, dAmount, dPrice, dDiscountPercentage, bInvoicePricesIncludeTax)
        Me.Recalculate()
    End Sub

    Public Sub AddProducts(lstProducts As List(Of Product))
        ' Each product is added with the default amount and price, and the whole order is
        ' recalculated once per product. Ten products mean ten full recalculations, and an empty
        ' list changes nothing.
        For Each oProduct In lstProducts
            Me.AddProduct(oProduct)
        Next
    End Sub

    Shared Function Duplicate(oSourceSalesOrder As SalesOrder, ByRef oDataContext As DatabaseDataContext) As SalesOrder
        Dim oNewSalesOrder As SalesOrder
        ' The new order is queued for insert and given its number before anything is copied. The
        ' number is saved because the property copy on the next line overwrites every own
        ' property, the key included.
        oNewSalesOrder = CreateNewSalesOrder(oDataContext, oSourceSalesOrder.PricesIncludeTax)
        Dim iSalesOrderNumber As Integer = oNewSalesOrder.SalesOrderNumber
        oSourceSalesOrder.CopyProperties(oDataContext, oNewSalesOrder, False)  'Kopioidaan kaikki omat propertyt (ei child-objekteja)
        ' After the copy, the dates and default terms are reset. The source's three term numbers
        ' then replace the defaults, the states are reset, and the saved key is restored last to
        ' undo the copy's overwrite.
        SetDefaultNewSalesOrderValues(oNewSalesOrder, oDataContext)
        oNewSalesOrder.PaymentTermNumber = oSourceSalesOrder.PaymentTermNumber
        oNewSalesOrder.DeliveryTermNumber = oSourceSalesOrder.DeliveryTermNumber
        oNewSalesOrder.DeliveryMethodNumber = oSourceSalesOrder.DeliveryMethodNumber
        oNewSalesOrder.SetDefaultStates()
        oNewSalesOrder.SalesOrderNumber = iSalesOrderNumber

        ' Only SalesOrderRows are copied; invoice rows are never carried over. Clearing both sets
        ' first ensures the new order holds nothing but the copies added below.
        oNewSalesOrder.SalesOrderRows.Clear()
        oNewSalesOrder.InvoiceRows.Clear()
        For Each oSourceSalesOrderRow In oSourceSalesOrder.SalesOrderRows
            Dim oNewSalesOrderRow = New SalesOrderRow
            oSourceSalesOrderRow.CopyProperties(oDataContext, oNewSalesOrderRow, False)
            ' The copied row number is cleared so the copy does not keep the source row's key.
            oNewSalesOrderRow.SalesOrderRowNumber = Nothing
            oNewSalesOrder.SalesOrderRows.Add(oNewSalesOrderRow)
        Next

        ' The totals are recomputed once, after all rows have been copied.
        oNewSalesOrder.Recalculate()
        Return oNewSalesOrder
    End Function

    Public Overrides Function StartEditing(Optional ByVal bOverride As Boolean = False) As Boolean
        Dim oDatacontext As DatabaseDataContext
        ' Uses a separate context so the lock is read and written directly against the database,
        ' independent of any unsaved changes in the caller's context.
        oDatacontext = DatabaseDataContext.GetDatacontext("")
        Dim oSalesOrder = (From o In oDatacontext.SalesOrders Where o.SalesOrderNumber = Me.SalesOrderNumber).FirstOrDefault
        If oSalesOrder IsNot Nothing Then
            ' The lock is taken only when it is free or when bOverride is True. SubmitChanges on
            ' the separate context stores it at once, and the values are then mirrored on this
            ' instance with a second Now call, so the two times can differ slightly. Another
            ' holder, or an order not yet saved, gives False.
            If oSalesOrder.EditDateTime Is Nothing OrElse bOverride Then
                oSalesOrder.EditDateTime = Now
                oSalesOrder.EditUser = My.User.Name
                oDatacontext.SubmitChanges()
                Me.EditDateTime = Now
                Me.EditUser = My.User.Name
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Sub EndEditing()
        ' Clears the lock only on this instance. The release reaches the database when this
        ' instance's own context submits, as it does after DoSavingOperations.
        EditDateTime = Nothing
        EditUser = Nothing
    End Sub

    Public Function GetFreshObject() As SalesOrder
        Dim oDatacontext As DatabaseDataContext
        ' Returns a separate instance read from the database through a new context, not the
        ' caller's tracked object. An order never saved gives Nothing.
        oDatacontext = DatabaseDataContext.GetDatacontext("")
        Dim oSalesOrder = (From o In oDatacontext.SalesOrders Where o.SalesOrderNumber = Me.SalesOrderNumber).FirstOrDefault
        If oSalesOrder IsNot Nothing Then
            Return oSalesOrder
        Else
            Return Nothing
        End If
    End Function

    Function DuplicateForCustomers(ByRef oDataContext As DatabaseDataContext, lstCustomers As List(Of Customer)) As List(Of SalesOrder)
        Dim lstNewSalesOrders As New List(Of SalesOrder)
        For Each oCustomer In lstCustomers
            ' Each copy is queued as an insert in the same context, and GetMaxSalesOrderNumber
            ' counts pending inserts. With a highest number of 1200 and three customers, the
            ' copies become 1201, 1202 and 1203.
            Dim oNewSalesOrder As SalesOrder = Duplicate(Me, oDataContext)
            ' The invoice side uses the customer's invoice fields when HasInvoiceInformations is
            ' true. Delivery takes the general fields, then the delivery and order customer
            ' numbers are cleared. The copied delivery and order names and addresses remain.
            oNewSalesOrder.SetInvoiceCustomer(oCustomer, oCustomer.HasInvoiceInformations)
            oNewSalesOrder.SetDeliveryCustomer(oCustomer)
            oNewSalesOrder.DeliveryCustomerNumber = Nothing
            oNewSalesOrder.OrderCustomerNumber = Nothing

            lstNewSalesOrders.Add(oNewSalesOrder)
        Next
        Return lstNewSalesOrders
    End Function

    Function ConvertToLemonsoftXMLObject(ByRef oDataContext As DatabaseDataContext) As LemonLib.cSalesOrderDocument
        Dim oLemonSalesOrder As New LemonLib.cSalesOrderDocument
        ' A missing customer number becomes 0 through ConvInt. Each second address line goes to an
        ' address3 field, so address2 is never filled.
        oLemonSalesOrder.Sales_order_delivery_customer_number = ConvInt(DeliveryCustomerNumber, 0)
        oLemonSalesOrder.Sales_order_delivery_customer_name1 = DeliveryCustomerName1
        oLemonSalesOrder.Sales_order_delivery_customer_name2 = DeliveryCustomerName2
        oLemonSalesOrder.Sales_order_delivery_customer_address1 = DeliveryCustomerAddress1
        oLemonSalesOrder.Sales_order_delivery_customer_address3 = DeliveryCustomerAddress2
        oLemonSalesOrder.Sales_order_delivery_customer_contact = DeliveryCustomerContact

        oLemonSalesOrder.Sales_order_customer_number = ConvInt(InvoiceCustomerNumber, 0)
        oLemonSalesOrder.Sales_order_customer_name1 = InvoiceCustomerName1
        oLemonSalesOrder.Sales_order_customer_name2 = InvoiceCustomerName2
        oLemonSalesOrder.Sales_order_customer_address1 = InvoiceCustomerAddress1
        oLemonSalesOrder.Sales_order_customer_address3 = InvoiceCustomerAddress2
        oLemonSalesOrder.Sales_order_customer_contact = InvoiceCustomerContact

        oLemonSalesOrder.Sales_order_orderer_customer_number = ConvInt(OrderCustomerNumber, 0)
        oLemonSalesOrder.Sales_order_orderer_customer_name1 = OrderCustomerName1
        oLemonSalesOrder.Sales_order_orderer_customer_name2 = OrderCustomerName2
        oLemonSalesOrder.Sales_order_orderer_customer_address1 = OrderCustomerAddress1
        oLemonSalesOrder.Sales_order_orderer_customer_address3 = OrderCustomerAddress2
        oLemonSalesOrder.Sales_order_orderer_customer_contact = OrderCustomerContact

        oLemonSalesOrder.Sales_order_our_reference = SalesOrderOurReference
        oLemonSalesOrder.Sales_order_customer_reference = SalesOrderYourReference

        ' The seller number is passed as it is, so it may be Nothing.
        oLemonSalesOrder.Person_seller_number = SellerNumber

        oLemonSalesOrder.Payment_term = PaymentTermNumber

        oLemonSalesOrder.Sales_order_date = SalesOrderDate
        oLemonSalesOrder.Sales_order_delivery_date = SalesOrderDeliveryDate

        oLemonSalesOrder.Sales_order_description = SalesOrderNotes

        ' With no invoice customer number, either 0 or Nothing, the delivery customer number is
        ' used instead. Or evaluates both comparisons.
        If oLemonSalesOrder.Sales_order_customer_number = 0 Or oLemonSalesOrder.Sales_order_customer_number Is Nothing Then
            oLemonSalesOrder.Sales_order_customer_number = oLemonSalesOrder.Sales_order_delivery_customer_number
        End If

        ' Row positions count from 1 in the order SalesOrderRows enumerates.
        Dim iRow As Integer = 1
        For Each oSalesOrderRow As SalesOrderRow In SalesOrderRows
            Dim oLemonSalesOrderRow As New LemonLib.cSalesOrderDocument.cSalesOrderRow
            oLemonSalesOrderRow.Row_position = iRow
            iRow += 1
            oLemonSalesOrderRow.ProductCode = oSalesOrderRow.ProductCode
            oLemonSalesOrderRow.Product_description = oSalesOrderRow.ProductName
            oLemonSalesOrderRow.Product_description2 = oSalesOrderRow.SalesOrderRowInfo
            oLemonSalesOrderRow.RowAmount = oSalesOrderRow.SalesOrderRowAmount
            oLemonSalesOrderRow.Row_unit = oSalesOrderRow.SalesOrderRowUnit
            oLemonSalesOrderRow.Row_unit_price = oSalesOrderRow.SalesOrderRowPrice
            oLemonSalesOrderRow.Product_account = oSalesOrderRow.SalesOrderRowAccount
            oLemonSalesOrderRow.RowTaxPercentage = oSalesOrderRow.SalesOrderRowTaxPercentage

            oLemonSalesOrder.SalesOrderRows.Add(oLemonSalesOrderRow)
        Next

        Return oLemonSalesOrder
    End Function

    Function ConvertToUnifaunStoredShipment(ByRef oDataContext As DatabaseDataContext) As UnifaunStoredShipment
        ' The receiver is built from the delivery fields. The sender QuickId, service Id and
        ' country are fixed values, and e-mail and phone are sent empty.
        Dim oShipment As New UnifaunStoredShipment

        Dim oSender As New UnifaunSender
        oSender.QuickId = "1"
        oShipment.Sender = oSender

        Dim oReceiver As New UnifaunReceiver
        oReceiver.Name = DeliveryCustomerName1
        oReceiver.Address1 = DeliveryCustomerAddress1
        ' The post code and city are both derived from DeliveryCustomerAddress2.
        ' DeliveryCustomerName2 and DeliveryCustomerContact are not used here.
        oReceiver.Zipcode = DeliveryPostCode
        oReceiver.City = DeliveryCity
        oReceiver.Country = "FI"
        oReceiver.Email = ""
        oReceiver.Phone = ""
        oShipment.Receiver = oReceiver

        Dim oService As New UnifaunService
        oService.Id = "P15"
        oShipment.Service = oService

        ' Two parcels with fixed copies, weights and contents are added every time, whatever the
        ' order rows hold.
        Dim oParcel1 As New UnifaunParcel
        oParcel1.Copies = 1
        oParcel1.Weight = 0
        oParcel1.Contents = ""
        oParcel1.ValuePerParcel = True
        oShipment.Parcels.Add(oParcel1)

        Dim oParcel2 As New UnifaunParcel
        oParcel2.Copies = 1
        oParcel2.Weight = 5
        oParcel2.Contents = "Toinen testipaketti"
        oParcel2.ValuePerParcel = True
        oShipment.Parcels.Add(oParcel2)


        ' The order number is appended to a fixed text prefix. Our reference becomes the sender
        ' reference, and your reference becomes the receiver reference.
        oShipment.OrderNo = "Tilausnumero " & SalesOrderNumber
        oShipment.SenderReference = SalesOrderOurReference
        oShipment.ReceiverReference = SalesOrderYourReference

        Return oShipment
    End Function

    Private Sub OnSalesOrderStateConfirmedChanged()
        ' Acts only when the order is confirmed. Each assignment goes through its own setter and
        ' raises its own events. Unconfirming leaves all flags as they are, and Delivered and
        ' Invoiced are never touched.
        If SalesOrderStateConfirmed Then
            SalesOrderStateNotReady = Not SalesOrderStateConfirmed
            SalesOrderStateOpen = Not SalesOrderStateConfirmed
        End If
    End Sub

End Class
