' Maps the dbo.PurchaseInvoices table to a LINQ to SQL entity that raises change notifications on
' each column write and keeps its row collection and three parent references in step with their
' foreign key columns. It also holds shared helpers that query, create, number, copy and lock
' invoices. Setting PurchaseInvoiceNumber regenerates a check-digit payment reference, and
' DoSavingOperations then derives the RF reference and the barcode strings from that reference.
' Recalculate pushes recalculation into each row before cObjectCalculator recomputes the invoice
' itself. StartEditing and EndEditing keep a soft lock in EditDateTime and EditUser, written
' through a separate data context.
Imports Microsoft.VisualBasic
Imports preExs = CommonLib.MyExtensions
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports CommonLib
Imports BaseLinqLib
''' <summary>
''' Every column below is mapped with UpdateCheck.Never, so LINQ to SQL leaves them out of its
''' optimistic concurrency check. An update therefore overwrites whatever another user saved in
''' between. The EditDateTime/EditUser lock in the Editing Locks region is the guard this class
''' offers against that.
''' </summary>
<TableAttribute(Name:="dbo.PurchaseInvoices")>
Public Class PurchaseInvoice
  Inherits cBaseLinq
  Implements INotifyPropertyChanging, INotifyPropertyChanged

  ''' <summary>
  ''' Shared by every instance because the changing event carries no property name. One immutable
  ''' args object can be raised each time instead of allocating a new one per write.
  ''' </summary>
  Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

  Private _PurchaseInvoiceNumber As Integer
  Private _CustomerInvoiceNumber As Nullable(Of Integer)
  Private _PurchaseInvoiceOrderNumber As Nullable(Of Integer)
  Private _PurchaseInvoiceDate As Date
  Private _PaymentTermNumber As Integer
  Private _PurchaseInvoiceDueDate As Date
  Private _PurchaseInvoiceYourReference As String
  Private _PurchaseInvoiceOurReference As String
  Private _InvoiceMethodNumber As Integer
  Private _PurchaseInvoiceReference As String
  Private _PurchaseInvoiceBarcode As String
  Private _PurchaseInvoiceSumWithoutTaxes As Decimal
  Private _PurchaseInvoiceSumWithTaxes As Decimal
  Private _PurchaseInvoiceSumTax As Decimal
  Private _PurchaseInvoicePaymentSum As Decimal
  Private _PurchaseInvoiceNotes As String
  Private _Locked As Boolean
  Private _PurchaseInvoiceCustomerNumber As Nullable(Of Integer)
  Private _PurchaseInvoiceCustomerName1 As String
  Private _PurchaseInvoiceCustomerName2 As String
  Private _PurchaseInvoiceCustomerAddress1 As String
  Private _PurchaseInvoiceCustomerAddress2 As String
  Private _PurchaseInvoiceCustomerContact As String
  Private _PurchaseInvoiceCustomerVatRegistrationNumber As String
  Private _PurchaseInvoiceCustomerBankAccountBankName As String
  Private _PurchaseInvoiceCustomerBankAccountBic As String
  Private _PurchaseInvoiceCustomerBankAccountIBAN As String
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
  Private _EditDateTime As Nullable(Of Date)
  Private _EditUser As String
  Private _PurchaseInvoicePaymentCompleteDate As Nullable(Of Date)
  Private _PricesIncludeTax As Boolean
  Private _PurchaseInvoiceVirtualBarcodeVersion5 As String
  Private _PurchaseInvoiceBarcodeCode128 As String
  Private _PurchaseInvoiceReferenceV5 As String
  Private _CompanyEInvoiceVatObligated As Boolean
  Private _PurchaseInvoiceStateNotReady As Boolean
  Private _PurchaseInvoiceStateInChecking As Boolean
  Private _PurchaseInvoiceStateAccepted As Boolean
  Private _PurchaseInvoiceStateSentToPayment As Boolean
  Private _PurchaseInvoiceStatePaid As Boolean
  Private _CheckingListID As Nullable(Of Integer)
  Private _PurchaseInvoiceSentToChecking As Nullable(Of Date)
  Private _PurchaseInvoiceGUID As Guid
  Private _PurchaseInvoiceCostCenter As String
  Private _PurchaseInvoiceProjectNumber As String
  ''' <summary>
  ''' Child rows whose PurchaseInvoiceNumber equals this invoice's key. Adding or removing a row
  ''' runs attach_PurchaseInvoiceRows or detach_PurchaseInvoiceRows, which set the row's
  ''' back-reference.
  ''' </summary>
  Private _PurchaseInvoiceRows As EntitySet(Of PurchaseInvoiceRow)
  ''' <summary>
  ''' The three parent references start as default EntityRef values, so HasLoadedOrAssignedValue is
  ''' False until the matching association property is set or LINQ to SQL loads the parent.
  ''' </summary>
  Private _InvoiceMethod As EntityRef(Of InvoiceMethod)
  Private _PaymentTerm As EntityRef(Of PaymentTerm)
  Private _CheckingList As EntityRef(Of CheckingList)

  Public Sub New()
    MyBase.New()
    ' The two callbacks keep each row's PurchaseInvoice back-reference in step with membership in
    ' this set.
    Me._PurchaseInvoiceRows = New EntitySet(Of PurchaseInvoiceRow)(AddressOf Me.attach_PurchaseInvoiceRows, AddressOf Me.detach_PurchaseInvoiceRows)
    Me._InvoiceMethod = CType(Nothing, EntityRef(Of InvoiceMethod))
    Me._PaymentTerm = CType(Nothing, EntityRef(Of PaymentTerm))
    Me._CheckingList = CType(Nothing, EntityRef(Of CheckingList))
  End Sub

  ''' <summary>
  ''' Primary key. Its setter also regenerates PurchaseInvoiceReference through
  ''' OnPurchaseInvoiceNumberChanged. LINQ to SQL writes the Storage field directly when it
  ''' materialises a row, so loading an invoice from the database does not trigger that
  ''' regeneration.
  ''' </summary>
  <ColumnAttribute(Storage:="_PurchaseInvoiceNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceNumber() As Integer
    Get
      Return Me._PurchaseInvoiceNumber
    End Get
    Set
      ' Each column setter follows the same order. It does nothing when the value is unchanged,
      ' raises PropertyChanging before the write so the change tracker can snapshot the old state,
      ' writes the field, then raises PropertyChanged. Skipping the first event would leave the
      ' change untracked.
      If ((Me._PurchaseInvoiceNumber = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceNumber = value
        Me.SendPropertyChanged("PurchaseInvoiceNumber")
        ' Runs after the notifications, so listeners see the number change before the reference
        ' changes. For example, setting 123 ends with PurchaseInvoiceReference "1232".
        Me.OnPurchaseInvoiceNumberChanged()
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerInvoiceNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerInvoiceNumber() As Nullable(Of Integer)
    Get
      Return Me._CustomerInvoiceNumber
    End Get
    Set
      ' Nullable values are compared with Equals rather than =. In Visual Basic, = on a Nullable
      ' returns Nothing when either side is Nothing, and If treats that as False. Equals treats
      ' Nothing = Nothing as equal and Nothing versus 5 as different.
      If (Me._CustomerInvoiceNumber.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerInvoiceNumber = value
        Me.SendPropertyChanged("CustomerInvoiceNumber")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceOrderNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceOrderNumber() As Nullable(Of Integer)
    Get
      Return Me._PurchaseInvoiceOrderNumber
    End Get
    Set
      If (Me._PurchaseInvoiceOrderNumber.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceOrderNumber = value
        Me.SendPropertyChanged("PurchaseInvoiceOrderNumber")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceDate() As Date
    Get
      Return Me._PurchaseInvoiceDate
    End Get
    Set
      If ((Me._PurchaseInvoiceDate = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceDate = value
        Me.SendPropertyChanged("PurchaseInvoiceDate")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PaymentTermNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PaymentTermNumber() As Integer
    Get
      Return Me._PaymentTermNumber
    End Get
    Set
      If ((Me._PaymentTermNumber = value) = False) Then
        ' Once the PaymentTerm entity has been loaded or assigned, the raw key can't be changed
        ' here and LINQ to SQL throws instead. The PaymentTerm property must be set, and it
        ' rewrites this key itself. Code such as SetCustomer and Duplicate that writes this number
        ' can hit this exception.
        If Me._PaymentTerm.HasLoadedOrAssignedValue Then
          Throw New ForeignKeyReferenceAlreadyHasValueException()
        End If
        Me.SendPropertyChanging()
        Me._PaymentTermNumber = value
        Me.SendPropertyChanged("PaymentTermNumber")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceDueDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceDueDate() As Date
    Get
      Return Me._PurchaseInvoiceDueDate
    End Get
    Set
      If ((Me._PurchaseInvoiceDueDate = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceDueDate = value
        Me.SendPropertyChanged("PurchaseInvoiceDueDate")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceYourReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceYourReference() As String
    Get
      Return Me._PurchaseInvoiceYourReference
    End Get
    Set
      ' The shared String.Equals is an ordinal comparison that is safe on Nothing. Unlike Visual
      ' Basic's = operator, it treats Nothing and "" as different values, so changing one to the
      ' other still raises both events.
      If (String.Equals(Me._PurchaseInvoiceYourReference, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceYourReference = value
        Me.SendPropertyChanged("PurchaseInvoiceYourReference")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceOurReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceOurReference() As String
    Get
      Return Me._PurchaseInvoiceOurReference
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceOurReference, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceOurReference = value
        Me.SendPropertyChanged("PurchaseInvoiceOurReference")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_InvoiceMethodNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceMethodNumber() As Integer
    Get
      Return Me._InvoiceMethodNumber
    End Get
    Set
      If ((Me._InvoiceMethodNumber = value) = False) Then
        ' Same rule as PaymentTermNumber: after InvoiceMethod is loaded or assigned, the key must
        ' be changed through the InvoiceMethod property.
        If Me._InvoiceMethod.HasLoadedOrAssignedValue Then
          Throw New ForeignKeyReferenceAlreadyHasValueException()
        End If
        Me.SendPropertyChanging()
        Me._InvoiceMethodNumber = value
        Me.SendPropertyChanged("InvoiceMethodNumber")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Declared CanBeNull False. The value is normally produced by
  ''' GenerateNewPurchaseInvoiceReferenceNumber from the invoice number, whenever the number changes
  ''' and again in DoSavingOperations.
  ''' </summary>
  <ColumnAttribute(Storage:="_PurchaseInvoiceReference", DbType:="VarChar(40) NOT NULL", CanBeNull:=False, UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceReference() As String
    Get
      Return Me._PurchaseInvoiceReference
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceReference, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceReference = value
        Me.SendPropertyChanged("PurchaseInvoiceReference")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceBarcode", DbType:="VarChar(60)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceBarcode() As String
    Get
      Return Me._PurchaseInvoiceBarcode
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceBarcode, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceBarcode = value
        Me.SendPropertyChanged("PurchaseInvoiceBarcode")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceSumWithoutTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceSumWithoutTaxes() As Decimal
    Get
      Return Me._PurchaseInvoiceSumWithoutTaxes
    End Get
    Set
      If ((Me._PurchaseInvoiceSumWithoutTaxes = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceSumWithoutTaxes = value
        Me.SendPropertyChanged("PurchaseInvoiceSumWithoutTaxes")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceSumWithTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceSumWithTaxes() As Decimal
    Get
      Return Me._PurchaseInvoiceSumWithTaxes
    End Get
    Set
      If ((Me._PurchaseInvoiceSumWithTaxes = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceSumWithTaxes = value
        Me.SendPropertyChanged("PurchaseInvoiceSumWithTaxes")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceSumTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceSumTax() As Decimal
    Get
      Return Me._PurchaseInvoiceSumTax
    End Get
    Set
      If ((Me._PurchaseInvoiceSumTax = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceSumTax = value
        Me.SendPropertyChanged("PurchaseInvoiceSumTax")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoicePaymentSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoicePaymentSum() As Decimal
    Get
      Return Me._PurchaseInvoicePaymentSum
    End Get
    Set
      If ((Me._PurchaseInvoicePaymentSum = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoicePaymentSum = value
        Me.SendPropertyChanged("PurchaseInvoicePaymentSum")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceNotes() As String
    Get
      Return Me._PurchaseInvoiceNotes
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceNotes, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceNotes = value
        Me.SendPropertyChanged("PurchaseInvoiceNotes")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_Locked", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property Locked() As Boolean
    Get
      Return Me._Locked
    End Get
    Set
      If ((Me._Locked = value) = False) Then
        Me.SendPropertyChanging()
        Me._Locked = value
        Me.SendPropertyChanged("Locked")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerNumber() As Nullable(Of Integer)
    Get
      Return Me._PurchaseInvoiceCustomerNumber
    End Get
    Set
      If (Me._PurchaseInvoiceCustomerNumber.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerNumber = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerNumber")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerName1() As String
    Get
      Return Me._PurchaseInvoiceCustomerName1
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerName1, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerName1 = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerName1")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerName2() As String
    Get
      Return Me._PurchaseInvoiceCustomerName2
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerName2, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerName2 = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerName2")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerAddress1() As String
    Get
      Return Me._PurchaseInvoiceCustomerAddress1
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerAddress1, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerAddress1 = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerAddress1")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerAddress2() As String
    Get
      Return Me._PurchaseInvoiceCustomerAddress2
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerAddress2, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerAddress2 = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerAddress2")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerContact() As String
    Get
      Return Me._PurchaseInvoiceCustomerContact
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerContact, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerContact = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerContact")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerVatRegistrationNumber() As String
    Get
      Return Me._PurchaseInvoiceCustomerVatRegistrationNumber
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerVatRegistrationNumber, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerVatRegistrationNumber = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerVatRegistrationNumber")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerBankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerBankAccountBankName() As String
    Get
      Return Me._PurchaseInvoiceCustomerBankAccountBankName
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerBankAccountBankName, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerBankAccountBankName = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerBankAccountBankName")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerBankAccountBic", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerBankAccountBic() As String
    Get
      Return Me._PurchaseInvoiceCustomerBankAccountBic
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerBankAccountBic, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerBankAccountBic = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerBankAccountBic")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCustomerBankAccountIBAN", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCustomerBankAccountIBAN() As String
    Get
      Return Me._PurchaseInvoiceCustomerBankAccountIBAN
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCustomerBankAccountIBAN, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCustomerBankAccountIBAN = value
        Me.SendPropertyChanged("PurchaseInvoiceCustomerBankAccountIBAN")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceBankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceBankAccountBankName() As String
    Get
      Return Me._CustomerEInvoiceBankAccountBankName
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceBankAccountBankName, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceBankAccountBankName = value
        Me.SendPropertyChanged("CustomerEInvoiceBankAccountBankName")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceBankAccountBic", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceBankAccountBic() As String
    Get
      Return Me._CustomerEInvoiceBankAccountBic
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceBankAccountBic, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceBankAccountBic = value
        Me.SendPropertyChanged("CustomerEInvoiceBankAccountBic")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceBankAccountIBAN", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceBankAccountIBAN() As String
    Get
      Return Me._CustomerEInvoiceBankAccountIBAN
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceBankAccountIBAN, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceBankAccountIBAN = value
        Me.SendPropertyChanged("CustomerEInvoiceBankAccountIBAN")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceVatRegistrationNumber() As String
    Get
      Return Me._CustomerEInvoiceVatRegistrationNumber
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceVatRegistrationNumber, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceVatRegistrationNumber = value
        Me.SendPropertyChanged("CustomerEInvoiceVatRegistrationNumber")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceName() As String
    Get
      Return Me._CustomerEInvoiceName
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceName, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceName = value
        Me.SendPropertyChanged("CustomerEInvoiceName")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceStreetAddress", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceStreetAddress() As String
    Get
      Return Me._CustomerEInvoiceStreetAddress
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceStreetAddress, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceStreetAddress = value
        Me.SendPropertyChanged("CustomerEInvoiceStreetAddress")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceCity", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceCity() As String
    Get
      Return Me._CustomerEInvoiceCity
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceCity, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceCity = value
        Me.SendPropertyChanged("CustomerEInvoiceCity")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoicePostalCode", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoicePostalCode() As String
    Get
      Return Me._CustomerEInvoicePostalCode
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoicePostalCode, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoicePostalCode = value
        Me.SendPropertyChanged("CustomerEInvoicePostalCode")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceOVT", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceOVT() As String
    Get
      Return Me._CustomerEInvoiceOVT
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceOVT, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceOVT = value
        Me.SendPropertyChanged("CustomerEInvoiceOVT")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CustomerEInvoiceOperator", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property CustomerEInvoiceOperator() As String
    Get
      Return Me._CustomerEInvoiceOperator
    End Get
    Set
      If (String.Equals(Me._CustomerEInvoiceOperator, value) = False) Then
        Me.SendPropertyChanging()
        Me._CustomerEInvoiceOperator = value
        Me.SendPropertyChanged("CustomerEInvoiceOperator")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Together with EditUser, this marks an invoice as open for editing. A non-Nothing value in the
  ''' stored row makes StartEditing refuse other editors unless they override.
  ''' </summary>
  <ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
  Public Property EditDateTime() As Nullable(Of Date)
    Get
      Return Me._EditDateTime
    End Get
    Set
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
    Set
      If (String.Equals(Me._EditUser, value) = False) Then
        Me.SendPropertyChanging()
        Me._EditUser = value
        Me.SendPropertyChanged("EditUser")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoicePaymentCompleteDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoicePaymentCompleteDate() As Nullable(Of Date)
    Get
      Return Me._PurchaseInvoicePaymentCompleteDate
    End Get
    Set
      If (Me._PurchaseInvoicePaymentCompleteDate.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoicePaymentCompleteDate = value
        Me.SendPropertyChanged("PurchaseInvoicePaymentCompleteDate")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PricesIncludeTax", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PricesIncludeTax() As Boolean
    Get
      Return Me._PricesIncludeTax
    End Get
    Set
      If ((Me._PricesIncludeTax = value) = False) Then
        Me.SendPropertyChanging()
        Me._PricesIncludeTax = value
        Me.SendPropertyChanged("PricesIncludeTax")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Derived in DoSavingOperations from the company's default IBAN, the total with taxes, the RF
  ''' form of the reference and the due date. It is the input for PurchaseInvoiceBarcodeCode128.
  ''' </summary>
  <ColumnAttribute(Storage:="_PurchaseInvoiceVirtualBarcodeVersion5", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceVirtualBarcodeVersion5() As String
    Get
      Return Me._PurchaseInvoiceVirtualBarcodeVersion5
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceVirtualBarcodeVersion5, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceVirtualBarcodeVersion5 = value
        Me.SendPropertyChanged("PurchaseInvoiceVirtualBarcodeVersion5")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Derived in DoSavingOperations from PurchaseInvoiceVirtualBarcodeVersion5, so it must be
  ''' regenerated whenever that string changes.
  ''' </summary>
  <ColumnAttribute(Storage:="_PurchaseInvoiceBarcodeCode128", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceBarcodeCode128() As String
    Get
      Return Me._PurchaseInvoiceBarcodeCode128
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceBarcodeCode128, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceBarcodeCode128 = value
        Me.SendPropertyChanged("PurchaseInvoiceBarcodeCode128")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The RF form of PurchaseInvoiceReference, produced by Conversions.ConvertRfInvoiceReference in
  ''' DoSavingOperations. GetRecordByPurchaseInvoiceReference also matches against this column.
  ''' </summary>
  <ColumnAttribute(Storage:="_PurchaseInvoiceReferenceV5", DbType:="VarChar(40)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceReferenceV5() As String
    Get
      Return Me._PurchaseInvoiceReferenceV5
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceReferenceV5, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceReferenceV5 = value
        Me.SendPropertyChanged("PurchaseInvoiceReferenceV5")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CompanyEInvoiceVatObligated", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property CompanyEInvoiceVatObligated() As Boolean
    Get
      Return Me._CompanyEInvoiceVatObligated
    End Get
    Set
      If ((Me._CompanyEInvoiceVatObligated = value) = False) Then
        Me.SendPropertyChanging()
        Me._CompanyEInvoiceVatObligated = value
        Me.SendPropertyChanged("CompanyEInvoiceVatObligated")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The five state flags are independent Bit columns, and this class only ever sets
  ''' PurchaseInvoiceStateNotReady, in SetDefaultStates. Keeping the other flags consistent is up to
  ''' the callers.
  ''' </summary>
  <ColumnAttribute(Storage:="_PurchaseInvoiceStateNotReady", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceStateNotReady() As Boolean
    Get
      Return Me._PurchaseInvoiceStateNotReady
    End Get
    Set
      If ((Me._PurchaseInvoiceStateNotReady = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceStateNotReady = value
        Me.SendPropertyChanged("PurchaseInvoiceStateNotReady")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceStateInChecking", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceStateInChecking() As Boolean
    Get
      Return Me._PurchaseInvoiceStateInChecking
    End Get
    Set
      If ((Me._PurchaseInvoiceStateInChecking = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceStateInChecking = value
        Me.SendPropertyChanged("PurchaseInvoiceStateInChecking")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceStateAccepted", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceStateAccepted() As Boolean
    Get
      Return Me._PurchaseInvoiceStateAccepted
    End Get
    Set
      If ((Me._PurchaseInvoiceStateAccepted = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceStateAccepted = value
        Me.SendPropertyChanged("PurchaseInvoiceStateAccepted")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceStateSentToPayment", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceStateSentToPayment() As Boolean
    Get
      Return Me._PurchaseInvoiceStateSentToPayment
    End Get
    Set
      If ((Me._PurchaseInvoiceStateSentToPayment = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceStateSentToPayment = value
        Me.SendPropertyChanged("PurchaseInvoiceStateSentToPayment")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceStatePaid", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceStatePaid() As Boolean
    Get
      Return Me._PurchaseInvoiceStatePaid
    End Get
    Set
      If ((Me._PurchaseInvoiceStatePaid = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceStatePaid = value
        Me.SendPropertyChanged("PurchaseInvoiceStatePaid")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_CheckingListID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
  Public Property CheckingListID() As Nullable(Of Integer)
    Get
      Return Me._CheckingListID
    End Get
    Set
      If (Me._CheckingListID.Equals(value) = False) Then
        ' Same rule as the other foreign keys: after CheckingList is loaded or assigned, this key
        ' must be changed through the CheckingList property.
        If Me._CheckingList.HasLoadedOrAssignedValue Then
          Throw New ForeignKeyReferenceAlreadyHasValueException()
        End If
        Me.SendPropertyChanging()
        Me._CheckingListID = value
        Me.SendPropertyChanged("CheckingListID")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceSentToChecking", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceSentToChecking() As Nullable(Of Date)
    Get
      Return Me._PurchaseInvoiceSentToChecking
    End Get
    Set
      If (Me._PurchaseInvoiceSentToChecking.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceSentToChecking = value
        Me.SendPropertyChanged("PurchaseInvoiceSentToChecking")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Filled with Guid.NewGuid by SetDefaultNewPurchaseInvoiceValues, so each invoice created
  ''' through CreateNewPurchaseInvoice, and each non-import duplicate, gets its own value.
  ''' </summary>
  <ColumnAttribute(Storage:="_PurchaseInvoiceGUID", DbType:="UniqueIdentifier NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceGUID() As Guid
    Get
      Return Me._PurchaseInvoiceGUID
    End Get
    Set
      If ((Me._PurchaseInvoiceGUID = value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceGUID = value
        Me.SendPropertyChanged("PurchaseInvoiceGUID")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceCostCenter", DbType:="VarChar(25)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceCostCenter() As String
    Get
      Return Me._PurchaseInvoiceCostCenter
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceCostCenter, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceCostCenter = value
        Me.SendPropertyChanged("PurchaseInvoiceCostCenter")
      End If
    End Set
  End Property

  <ColumnAttribute(Storage:="_PurchaseInvoiceProjectNumber", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property PurchaseInvoiceProjectNumber() As String
    Get
      Return Me._PurchaseInvoiceProjectNumber
    End Get
    Set
      If (String.Equals(Me._PurchaseInvoiceProjectNumber, value) = False) Then
        Me.SendPropertyChanging()
        Me._PurchaseInvoiceProjectNumber = value
        Me.SendPropertyChanged("PurchaseInvoiceProjectNumber")
      End If
    End Set
  End Property

  <AssociationAttribute(Name:="PurchaseInvoice_PurchaseInvoiceRow", Storage:="_PurchaseInvoiceRows", ThisKey:="PurchaseInvoiceNumber", OtherKey:="PurchaseInvoiceNumber")>
  Public Property PurchaseInvoiceRows() As EntitySet(Of PurchaseInvoiceRow)
    Get
      Return Me._PurchaseInvoiceRows
    End Get
    Set
      ' Assign replaces the set's contents. Each row that is dropped or added passes through
      ' detach_PurchaseInvoiceRows or attach_PurchaseInvoiceRows.
      Me._PurchaseInvoiceRows.Assign(value)
    End Set
  End Property

  ''' <summary>
  ''' Parent side of the invoice-method relation. The setter keeps three things in step: the
  ''' EntityRef, the parent's PurchaseInvoices collection and the InvoiceMethodNumber key field.
  ''' </summary>
  <AssociationAttribute(Name:="InvoiceMethod_PurchaseInvoice", Storage:="_InvoiceMethod", ThisKey:="InvoiceMethodNumber", OtherKey:="InvoiceMethodNumber", IsForeignKey:=True)>
  Public Property InvoiceMethod() As InvoiceMethod
    Get
      Return Me._InvoiceMethod.Entity
    End Get
    Set
      Dim previousValue As InvoiceMethod = Me._InvoiceMethod.Entity
      ' The second condition lets the first assignment through even when the value equals the
      ' current one (for example Nothing to Nothing), so the reference becomes marked as assigned.
      If ((Object.Equals(previousValue, value) = False) OrElse (Me._InvoiceMethod.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        If ((previousValue Is Nothing) = False) Then
          ' The reference is cleared before removing this invoice from the old parent's
          ' collection, so that collection's detach callback sees the link already gone and
          ' doesn't loop back into this setter.
          Me._InvoiceMethod.Entity = Nothing
          previousValue.PurchaseInvoices.Remove(Me)
        End If
        Me._InvoiceMethod.Entity = value
        If ((value Is Nothing) = False) Then
          value.PurchaseInvoices.Add(Me)
          ' Writes the field rather than the InvoiceMethodNumber property, because the property
          ' would throw now that the reference has a value.
          Me._InvoiceMethodNumber = value.InvoiceMethodNumber
        Else
          ' Clearing the parent writes 0 into the non-nullable key, since CType(Nothing, Integer)
          ' is 0.
          Me._InvoiceMethodNumber = CType(Nothing, Integer)
        End If
        Me.SendPropertyChanged("InvoiceMethod")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Same pattern as InvoiceMethod. Setting the parent to Nothing leaves PaymentTermNumber at 0,
  ''' which DoSavingOperations treats as "no payment term" and replaces the due date in the barcode
  ''' with Date.MinValue.
  ''' </summary>
  <AssociationAttribute(Name:="PaymentTerm_PurchaseInvoice", Storage:="_PaymentTerm", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber", IsForeignKey:=True)>
  Public Property PaymentTerm() As PaymentTerm
    Get
      Return Me._PaymentTerm.Entity
    End Get
    Set
      Dim previousValue As PaymentTerm = Me._PaymentTerm.Entity
      If ((Object.Equals(previousValue, value) = False) OrElse (Me._PaymentTerm.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        If ((previousValue Is Nothing) = False) Then
          Me._PaymentTerm.Entity = Nothing
          previousValue.PurchaseInvoices.Remove(Me)
        End If
        Me._PaymentTerm.Entity = value
        If ((value Is Nothing) = False) Then
          value.PurchaseInvoices.Add(Me)
          Me._PaymentTermNumber = value.PaymentTermNumber
        Else
          Me._PaymentTermNumber = CType(Nothing, Integer)
        End If
        Me.SendPropertyChanged("PaymentTerm")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Same pattern as the other two parents, but the key is nullable, so an invoice may belong to no
  ''' checking list at all.
  ''' </summary>
  <AssociationAttribute(Name:="CheckingList_PurchaseInvoice", Storage:="_CheckingList", ThisKey:="CheckingListID", OtherKey:="CheckingListID", IsForeignKey:=True, DeleteRule:="SET NULL")>
  Public Property CheckingList() As CheckingList
    Get
      Return Me._CheckingList.Entity
    End Get
    Set
      Dim previousValue As CheckingList = Me._CheckingList.Entity
      If ((Object.Equals(previousValue, value) = False) OrElse (Me._CheckingList.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        If ((previousValue Is Nothing) = False) Then
          Me._CheckingList.Entity = Nothing
          previousValue.PurchaseInvoices.Remove(Me)
        End If
        Me._CheckingList.Entity = value
        If ((value Is Nothing) = False) Then
          value.PurchaseInvoices.Add(Me)
          Me._CheckingListID = value.CheckingListID
        Else
          ' Unlike the other two parents, clearing this one stores Nothing, not 0, because
          ' CheckingListID is Nullable(Of Integer).
          Me._CheckingListID = CType(Nothing, Nullable(Of Integer))
        End If
        Me.SendPropertyChanged("CheckingList")
      End If
    End Set
  End Property

  Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  ''' <summary>
  ''' Raised before every column write, and before any row is attached or detached, so the LINQ to
  ''' SQL change tracker can capture the original values.
  ''' </summary>
  Protected Overridable Sub SendPropertyChanging()
    If ((Me.PropertyChangingEvent Is Nothing) = False) Then
      RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End If
  End Sub

  ''' <summary>
  ''' A new args object is created per call because each carries the name of the property that
  ''' changed.
  ''' </summary>
  Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
    If ((Me.PropertyChangedEvent Is Nothing) = False) Then
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End If
  End Sub

  ''' <summary>
  ''' Called when a row is added to PurchaseInvoiceRows. Setting the row's PurchaseInvoice makes the
  ''' row point back to this invoice.
  ''' </summary>
  Private Sub attach_PurchaseInvoiceRows(ByVal entity As PurchaseInvoiceRow)
    Me.SendPropertyChanging()
    entity.PurchaseInvoice = Me
  End Sub

  ''' <summary>
  ''' Called when a row leaves PurchaseInvoiceRows. Clearing the back-reference unlinks the row from
  ''' this invoice.
  ''' </summary>
  Private Sub detach_PurchaseInvoiceRows(ByVal entity As PurchaseInvoiceRow)
    Me.SendPropertyChanging()
    entity.PurchaseInvoice = Nothing
  End Sub

#Region " Collection functions "
  ''' <summary>
  ''' Returns a deferred query. Nothing is read from the database until the caller enumerates or
  ''' filters it further.
  ''' </summary>
  Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of PurchaseInvoice)
    Return From i In oDataContext.PurchaseInvoices Select i
  End Function
  ''' <summary>
  ''' Yields every stored invoice number in ascending order.
  ''' </summary>
  Public Shared Function GetAllPurchaseInvoiceNumbers(ByRef oDataContext As DatabaseDataContext) As IEnumerable(Of Integer)
    Return From i In oDataContext.PurchaseInvoices Select i.PurchaseInvoiceNumber Order By PurchaseInvoiceNumber
  End Function
  ''' <summary>
  ''' Returns the matching invoice, or Nothing when no row has that number.
  ''' </summary>
  Public Shared Function GetRecordByPurchaseInvoiceNumber(ByRef oDataContext As DatabaseDataContext, iPurchaseInvoiceNumber As Integer) As PurchaseInvoice
    Return (From i In oDataContext.PurchaseInvoices Select i Where i.PurchaseInvoiceNumber = iPurchaseInvoiceNumber).FirstOrDefault
  End Function
  ''' <summary>
  ''' List.Contains is translated into an SQL IN clause. An empty list yields no invoices.
  ''' </summary>
  Public Shared Function GetRecordsByPurchaseInvoiceNumbers(ByRef oDataContext As DatabaseDataContext, lstPurchaseInvoiceNumbers As List(Of Integer)) As IQueryable(Of PurchaseInvoice)
    Return From i In oDataContext.PurchaseInvoices Select i Where lstPurchaseInvoiceNumbers.Contains(i.PurchaseInvoiceNumber)
  End Function
  ''' <summary>
  ''' Runs raw SQL because spaces are stripped from the stored columns on the database side before
  ''' comparing. The argument must therefore be passed without spaces. Both the plain reference and
  ''' its RF form are checked, and the first match or Nothing is returned.
  ''' </summary>
  Public Shared Function GetRecordByPurchaseInvoiceReference(ByRef oDataContext As DatabaseDataContext, strPurchaseInvoiceReference As String) As PurchaseInvoice
    ' {0} is passed by ExecuteQuery as a command parameter, not spliced into the SQL text.
    Return oDataContext.ExecuteQuery(Of PurchaseInvoice)("SELECT * FROM PurchaseInvoices WHERE REPLACE(PurchaseInvoicereference,' ','')={0} or REPLACE(PurchaseInvoicereferencev5,' ','')={0}", strPurchaseInvoiceReference).FirstOrDefault
  End Function
  ''' <summary>
  ''' Builds a payment reference from a digit string. The string is left-padded to 19 digits and
  ''' given a weighted check digit. The result is split into groups of five from the right, and
  ''' leading zeros and spaces are dropped. Example: seed "123456" gives sum 89 and check digit 1,
  ''' and is returned as "12 34561". A non-digit character, such as a minus sign, makes CInt throw.
  ''' </summary>
  Public Shared Function GenerateNewPurchaseInvoiceReferenceNumber(strSeed As String) As String
    Dim [iS] As Integer
    Dim iTmp As Integer
    Dim iI As Integer
    Dim iA As Integer
    Dim iC As Integer
    Dim [iN] As Integer
    Dim iCheckCount As Integer
    Dim iX As Integer
    Dim strWeights As String
    [iS] = 0
    ' Seeds longer than 19 digits keep only their last 19 characters. Shorter ones are padded with
    ' zeros, so each digit always lines up with a fixed weight position.
    strSeed = Right("0000000000000000000" & strSeed, 19)
    ' The weights line up by position. Read from the rightmost seed digit leftward, they are 7, 3,
    ' 1 repeating.
    strWeights = "7137137137137137137"
    iA = Len(strSeed)
    Do While iA > 0
      ' Example: for seed "123", the last three positions hold 1, 2 and 3 with weights 1, 3 and 7,
      ' so the sum is 1 + 6 + 21 = 28.
      [iS] = [iS] + CInt(Mid(strSeed, iA, 1)) * CInt(Mid(strWeights, iA, 1))
      iA = iA - 1
    Loop
    ' Distance from the sum up to the next multiple of ten. For sum 28: Int(38 / 10) * 10 - 28 =
    ' 30 - 28 = 2, so "123" becomes "1232".
    [iN] = CInt((Int(([iS] + 10) / 10) * 10) - [iS])
    ' A sum that is already a multiple of ten gives a distance of 10 above. For example, sum 20
    ' gives Int(30 / 10) * 10 - 20 = 10, and the check digit becomes 0.
    If [iN] = 10 Then [iN] = 0
    ' The string is now always 20 characters: 19 seed digits plus the check digit.
    strSeed = strSeed & CStr([iN])
    ' Kirjoitetaan laskunumero 5 merkin ryhmiin
    iA = Len(strSeed)
    Dim strTmp As String
    strTmp = ""
    iCheckCount = 0
    ' Walks from the right and prepends a space before every sixth character. The 20 characters
    ' therefore always form four groups of five, for example "00000 00000 00012 34561".
    Do While iA > 0
      iCheckCount = iCheckCount + 1
      If iCheckCount = 6 Then
        strTmp = " " & strTmp
        iCheckCount = 1
      End If
      strTmp = Mid(strSeed, iA, 1) & strTmp
      iA = iA - 1
    Loop
    strSeed = strTmp
    iA = 0
    ' Cuts the string at the first character that is neither "0" nor a space, then sets iA past
    ' the end to stop the loop. An all-zero result, such as from invoice number 0, never finds a
    ' cut point and is returned as the full grouped string of zeros.
    Do While iA < Len(strSeed)
      iA = iA + 1
      If Not (Mid(strSeed, iA, 1) = "0") And Not (Mid(strSeed, iA, 1) = " ") Then
        strSeed = Mid(strSeed, iA, Len(strSeed) - (iA - 1))
        iA = Len(strSeed) + 1
      End If
    Loop
    Return strSeed
  End Function
#End Region

#Region " Related object value calculations "
  ''' <summary>
  ''' Runs from the PurchaseInvoiceNumber setter, so the reference always follows the current
  ''' number.
  ''' </summary>
  Private Sub OnPurchaseInvoiceNumberChanged()
    Me.PurchaseInvoiceReference = GenerateNewPurchaseInvoiceReferenceNumber(Me.PurchaseInvoiceNumber.ToString)
  End Sub
  ''' <summary>
  ''' Rows are recalculated before this invoice, so that cObjectCalculator.CalculateParent sees
  ''' their updated values. A row is told it was called from a related object, so it doesn't recurse
  ''' back into this invoice.
  ''' </summary>
  Public Overrides Sub Recalculate(Optional bCalledFromRelatedObject As Boolean = False)
    Call MyBase.Recalculate(bCalledFromRelatedObject)
    ' When a row triggers this call with True, the rows are skipped to avoid the parent-row-parent
    ' cycle. Only the base class step and the parent calculation run.
    If bCalledFromRelatedObject = False Then
      Dim oPurchaseInvoiceRow As PurchaseInvoiceRow
      For Each oPurchaseInvoiceRow In PurchaseInvoiceRows
        Call oPurchaseInvoiceRow.Recalculate(True)
      Next
    End If
    Call cObjectCalculator.CalculateParent(Me)
  End Sub
  ''' <summary>
  ''' Recalculates on every call, whatever the change action, and the action argument is not
  ''' inspected.
  ''' </summary>
  Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
    Call Recalculate()
  End Sub

  ''' <summary>
  ''' Refreshes the fields derived from the invoice number, total and due date, and clears the edit
  ''' lock fields. All of this happens in memory; nothing is submitted here.
  ''' </summary>
  Public Sub DoSavingOperations(ByRef oDataContext As Data.Linq.DataContext)
    'Tässä lasketaan sellaiset asiat, joiden pitää olla laskettuna automaattisesti kun tulostetaan laskua
    Dim oPaymentTerm As PaymentTerm
    ' Clears EditDateTime and EditUser on this instance, so submitting the saved invoice also
    ' releases the soft lock taken by StartEditing.
    EndEditing()
    Dim strCompanyDefaultBankAccount As String
    strCompanyDefaultBankAccount = ""
    Dim oCompany As Company
    ' With no default company, the bank account stays an empty string and is passed that way into
    ' the barcode conversion.
    oCompany = Company._DefaultCompany(oDataContext)
    If (oCompany IsNot Nothing) Then
      strCompanyDefaultBankAccount = oCompany.BankAccountIBAN
    End If

    ' The reference is regenerated first, because both conversions below are derived from it.
    Me.PurchaseInvoiceReference = GenerateNewPurchaseInvoiceReferenceNumber(Me.PurchaseInvoiceNumber.ToString)

    ' Without a payment term (key 0), Date.MinValue is passed instead of the due date.
    If Me.PaymentTermNumber <> 0 Then
      Me.PurchaseInvoiceVirtualBarcodeVersion5 = Conversions.ConvertRfBankcode(strCompanyDefaultBankAccount, CType(Me.PurchaseInvoiceSumWithTaxes, Double), Conversions.ConvertRfInvoiceReference(Me.PurchaseInvoiceReference), Me.PurchaseInvoiceDueDate)
    Else
      Me.PurchaseInvoiceVirtualBarcodeVersion5 = Conversions.ConvertRfBankcode(strCompanyDefaultBankAccount, CType(Me.PurchaseInvoiceSumWithTaxes, Double), Conversions.ConvertRfInvoiceReference(Me.PurchaseInvoiceReference), Date.MinValue)
    End If
    Me.PurchaseInvoiceReferenceV5 = Conversions.ConvertRfInvoiceReference(Me.PurchaseInvoiceReference)
    ' Must follow the virtual barcode assignment, because it encodes that string.
    Me.PurchaseInvoiceBarcodeCode128 = CommonLib.BarcodeConverter.StringToBarcodeCode128(Me.PurchaseInvoiceVirtualBarcodeVersion5)

  End Sub
  ''' <summary>
  ''' The DirectCast selects the DataContext overload. Without it, the call would resolve to this
  ''' more specific overload again and recurse without end.
  ''' </summary>
  Public Sub DoSavingOperations(ByRef oDataContext As DatabaseDataContext)
    Call DoSavingOperations(DirectCast(oDataContext, Data.Linq.DataContext))
  End Sub
#End Region


  ''' <summary>
  ''' Returns the highest stored invoice number, and CreateNewPurchaseInvoice adds one to get the
  ''' next number.
  ''' </summary>
  Public Shared Function GetMaxPurchaseInvoiceNumber(ByRef oDataContext As System.Data.Linq.DataContext) As Integer
    'For generating new unique invoicenumber
    Dim iMax As Integer
    ' Casting to Integer? makes Max return Nothing on an empty table instead of throwing. That
    ' value is then handed to ConvInt with 0. DirectCast throws InvalidCastException unless the
    ' context is a DatabaseDataContext.
    iMax = CommonLib.Conversions.ConvInt((From i In DirectCast(oDataContext, DatabaseDataContext).PurchaseInvoices Select CType(i.PurchaseInvoiceNumber, Integer?)).Max, 0)
    Dim iAutogeneratedMax As Integer
    iAutogeneratedMax = 0
    If iAutogeneratedMax < 0 Then iAutogeneratedMax = 0
    If iMax < iAutogeneratedMax Then iMax = iAutogeneratedMax
    Return iMax
  End Function
  ''' <summary>
  ''' Builds a new invoice with defaults. Unless bDoNotGetNumber is True, it also numbers the
  ''' invoice and queues it for insert. With True, the number stays 0 and the object is not attached
  ''' to the context. Duplicate passes True for imported copies.
  ''' </summary>
  Public Shared Function CreateNewPurchaseInvoice(ByRef oDataContext As Data.Linq.DataContext, bPricesIncludeTax As Boolean, Optional bDoNotGetNumber As Boolean = False) As PurchaseInvoice
    Dim oNewPurchaseInvoice As PurchaseInvoice
    oNewPurchaseInvoice = New PurchaseInvoice
    ' Set before the defaults; SetDefaultNewPurchaseInvoiceValues doesn't touch this flag.
    oNewPurchaseInvoice.PricesIncludeTax = bPricesIncludeTax
    SetDefaultNewPurchaseInvoiceValues(oNewPurchaseInvoice, oDataContext)
    If bDoNotGetNumber = False Then
      ' Setting the number also generates PurchaseInvoiceReference through the property setter.
      ' Example: with a current maximum of 41, the new invoice gets 42 and reference "424".
      oNewPurchaseInvoice.PurchaseInvoiceNumber = GetMaxPurchaseInvoiceNumber(oDataContext) + 1
      cBaseLinq.Insert(oDataContext, oNewPurchaseInvoice)
    End If
    Return oNewPurchaseInvoice
  End Function
  ''' <summary>
  ''' Fills dates, GUID, payment term, invoice method and the initial state. Setting failures are
  ''' swallowed, so those fields keep their earlier values.
  ''' </summary>
  Public Shared Sub SetDefaultNewPurchaseInvoiceValues(ByRef oNewPurchaseInvoice As PurchaseInvoice, ByRef oDataContext As Data.Linq.DataContext)
    oNewPurchaseInvoice.PurchaseInvoiceDate = Now
    ' A seven-day due date is the fallback, kept whenever the configured payment term can't be
    ' read or found.
    oNewPurchaseInvoice.PurchaseInvoiceDueDate = Now.AddDays(7)
    oNewPurchaseInvoice.PurchaseInvoiceGUID = Guid.NewGuid

    ' Any exception here, including a foreign key exception from PaymentTermNumber when a
    ' PaymentTerm entity is already attached, is swallowed. The due date then stays at seven days.
    Try
      oNewPurchaseInvoice.PaymentTermNumber = SettingManager.PaymentTermNumber
      Dim oPaymentTerm As PaymentTerm
      oPaymentTerm = DatabaseLib.PaymentTerm.GetRecordByPaymentTermNumber(oDataContext, oNewPurchaseInvoice.PaymentTermNumber)
      If (oPaymentTerm IsNot Nothing) Then
        ' Example: a payment term with PaymentTermDays 14 moves the due date from now plus 7 days
        ' to now plus 14 days.
        oNewPurchaseInvoice.PurchaseInvoiceDueDate = Now.AddDays(oPaymentTerm.PaymentTermDays)
      End If
    Catch ex As Exception

    End Try
    ' On failure, InvoiceMethodNumber keeps its previous value, 0 on a fresh invoice.
    Try
      oNewPurchaseInvoice.InvoiceMethodNumber = SettingManager.InvoiceMethodNumber
    Catch ex As Exception

    End Try
    ' Called last, so the state flag is set after every other default.
    oNewPurchaseInvoice.SetDefaultStates()
  End Sub
  ''' <summary>
  ''' Only raises NotReady; it never clears the other state flags.
  ''' </summary>
  Private Sub SetDefaultStates()
    PurchaseInvoiceStateNotReady = True
  End Sub

  ''' <summary>
  ''' Only the invoice-customer role copies name, address, number and VAT fields. For the delivery
  ''' and order roles, only the payment term is copied. Both branches reach
  ''' SetPurchaseInvoiceCustomer only for InvoiceCustomer; the flag just picks which customer fields
  ''' are read. A Nothing customer changes nothing.
  ''' </summary>
  Public Sub SetCustomer(oCustomer As Customer, eCustomerType As Customer.eCustomerRole, Optional bHasPurchaseInvoiceInformations As Boolean = False)
    If (oCustomer Is Nothing = False) Then
      If bHasPurchaseInvoiceInformations = True And eCustomerType = Customer.eCustomerRole.InvoiceCustomer Then
        Call SetPurchaseInvoiceCustomer(oCustomer, bHasPurchaseInvoiceInformations)
      Else
        Select Case eCustomerType
          Case Customer.eCustomerRole.InvoiceCustomer
            Call SetPurchaseInvoiceCustomer(oCustomer, bHasPurchaseInvoiceInformations)
        End Select
      End If
      ' A customer payment term of 0 leaves the invoice's current term. A non-zero one goes
      ' through the PaymentTermNumber setter, which throws if a PaymentTerm entity is already
      ' attached.
      If (oCustomer.PaymentTermNumber <> 0) Then
        Me.PaymentTermNumber = oCustomer.PaymentTermNumber
      End If
    End If
  End Sub
  ''' <summary>
  ''' Looks up the customer in the given context and applies it for the role. The customer's own,
  ''' not invoice-specific, fields are always used. An unknown number leaves the invoice unchanged.
  ''' </summary>
  Public Sub SetCustomerNumber(iCustomerNumber As Integer, eCustomerType As Customer.eCustomerRole, oDataContext As DatabaseDataContext)
    Dim oCustomer As Customer
    oCustomer = Customer.GetRecordByCustomerNumber(oDataContext, iCustomerNumber)
    If (oCustomer Is Nothing = False) Then
      Select Case eCustomerType
        Case Customer.eCustomerRole.InvoiceCustomer
          Call SetCustomer(oCustomer, Customer.eCustomerRole.InvoiceCustomer, False)
        Case Customer.eCustomerRole.DeliveryCustomer
          Call SetCustomer(oCustomer, Customer.eCustomerRole.DeliveryCustomer, False)
        Case Customer.eCustomerRole.OrderCustomer
          Call SetCustomer(oCustomer, Customer.eCustomerRole.OrderCustomer, False)
      End Select
    End If
  End Sub
  ''' <summary>
  ''' With the flag set, the separate invoice-address fields of the customer are copied; otherwise
  ''' the ordinary customer fields are. The number and VAT number are copied in both cases.
  ''' </summary>
  Private Sub SetPurchaseInvoiceCustomer(oCustomer As Customer, bHasPurchaseInvoiceInformations As Boolean)
    If bHasPurchaseInvoiceInformations = True Then
      Me.PurchaseInvoiceCustomerAddress1 = oCustomer.InvoiceCustomerAddress1
      Me.PurchaseInvoiceCustomerAddress2 = oCustomer.InvoiceCustomerAddress2
      Me.PurchaseInvoiceCustomerContact = oCustomer.InvoiceCustomerContact
      Me.PurchaseInvoiceCustomerName1 = oCustomer.InvoiceCustomerName1
      Me.PurchaseInvoiceCustomerName2 = oCustomer.InvoiceCustomerName2
    Else
      Me.PurchaseInvoiceCustomerAddress1 = oCustomer.CustomerAddress1
      Me.PurchaseInvoiceCustomerAddress2 = oCustomer.CustomerAddress2
      Me.PurchaseInvoiceCustomerContact = oCustomer.CustomerContact
      Me.PurchaseInvoiceCustomerName1 = oCustomer.CustomerName1
      Me.PurchaseInvoiceCustomerName2 = oCustomer.CustomerName2
    End If

    Me.PurchaseInvoiceCustomerNumber = oCustomer.CustomerNumber
    Me.PurchaseInvoiceCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
  End Sub
  ''' <summary>
  ''' Creates a new invoice, copies the source's values and rows into it, re-applies defaults and
  ''' recalculates. An import copy (bCopyingFromImport) is neither numbered nor inserted, and keeps
  ''' the copied dates, GUID and states. A credit note copy gets a Finnish note line naming the
  ''' source invoice number. The amounts are copied as they are.
  ''' </summary>
  Public Shared Function Duplicate(oSourcePurchaseInvoice As PurchaseInvoice, ByRef oDataContext As DatabaseDataContext, Optional bCopyAsCreditNote As Boolean = False, Optional bCopyingFromImport As Boolean = False) As PurchaseInvoice
    Dim oPurchaseInvoice As PurchaseInvoice
    ' bCopyingFromImport is passed as bDoNotGetNumber, so only a non-import copy receives a fresh
    ' number and is inserted.
    oPurchaseInvoice = CreateNewPurchaseInvoice(oDataContext, oSourcePurchaseInvoice.PricesIncludeTax, bCopyingFromImport)
    Dim iCurrentNumber As Integer
    ' The new number is captured before CopyProperties and written back at the end, so whatever
    ' the copy puts into PurchaseInvoiceNumber is replaced by this value.
    iCurrentNumber = oPurchaseInvoice.PurchaseInvoiceNumber
    oSourcePurchaseInvoice.CopyProperties(oDataContext, oPurchaseInvoice, False)
    ' For ordinary copies, the defaults run again after the copy. This gives a new GUID, today's
    ' date and a due date from the configured term, overwriting the copied values.
    If bCopyingFromImport = False Then SetDefaultNewPurchaseInvoiceValues(oPurchaseInvoice, oDataContext)
    ' Restores the source's payment term after the defaults may have replaced it. This setter
    ' throws if a PaymentTerm entity is attached.
    oPurchaseInvoice.PaymentTermNumber = oSourcePurchaseInvoice.PaymentTermNumber
    If bCopyingFromImport = False Then oPurchaseInvoice.SetDefaultStates()
    ' Writing the number back also regenerates the reference, so the copy never keeps the source's
    ' reference unless the numbers coincide.
    oPurchaseInvoice.PurchaseInvoiceNumber = iCurrentNumber
    ' Rows that came along with the copy are dropped so that only the freshly built copies below
    ' belong to the new invoice.
    oPurchaseInvoice.PurchaseInvoiceRows.Clear()
    If bCopyAsCreditNote = True Then
      Dim strNotes As String
      strNotes = "Hyvityslasku laskulle numero " & CStr(oSourcePurchaseInvoice.PurchaseInvoiceNumber)
      ' Visual Basic's = treats Nothing as equal to "", so empty or Nothing notes both get only
      ' the credit note line. Otherwise a blank line separates it from the copied notes.
      If (Not oPurchaseInvoice.PurchaseInvoiceNotes = "") Then
        strNotes = strNotes & vbCrLf & vbCrLf & oPurchaseInvoice.PurchaseInvoiceNotes
      End If
      oPurchaseInvoice.PurchaseInvoiceNotes = strNotes
    End If
    Dim oPurchaseInvoiceRow As PurchaseInvoiceRow
    Dim oNewPurchaseInvoiceRow As PurchaseInvoiceRow
    ' Each source row is copied into a new row object rather than moved, so the source invoice
    ' keeps its rows.
    For Each oPurchaseInvoiceRow In oSourcePurchaseInvoice.PurchaseInvoiceRows
      oNewPurchaseInvoiceRow = New PurchaseInvoiceRow
      oPurchaseInvoiceRow.CopyProperties(oDataContext, oNewPurchaseInvoiceRow, False)
      ' Adding to the set runs attach_PurchaseInvoiceRows, which points the new row at the copy.
      oPurchaseInvoice.PurchaseInvoiceRows.Add(oNewPurchaseInvoiceRow)
    Next
    ' False makes the rows recalculate first, so the copy's totals are built from the new rows.
    oPurchaseInvoice.Recalculate(False)
    Return oPurchaseInvoice
  End Function


#Region " Editing Locks "
  ''' <summary>
  ''' Takes the soft lock. It reads the stored row in a separate data context, refuses if
  ''' EditDateTime is already set (unless bOverride), and otherwise stamps time and user in the
  ''' database and on this instance. It returns False when the invoice isn't in the database yet or
  ''' is locked by someone.
  ''' </summary>
  Public Overrides Function StartEditing(Optional bOverride As Boolean = False) As Boolean
    Dim oDataContext As DatabaseDataContext
    ' A separate context is used so the lock is written at once, without submitting unrelated
    ' pending changes held by this object's own context.
    oDataContext = DatabaseDataContext.GetDatacontext("")

    Dim oObj As PurchaseInvoice
    oObj = (From o In oDataContext.PurchaseInvoices Where o.PurchaseInvoiceNumber = Me.PurchaseInvoiceNumber).FirstOrDefault
    If (oObj Is Nothing = False) Then
      Dim dEditDateTime As Date?
      dEditDateTime = oObj.EditDateTime
      ' Only the presence of a timestamp is checked, not its age or user. A lock that is never
      ' released blocks everyone, including the same user, until someone overrides.
      If dEditDateTime.HasValue = False Or bOverride = True Then
        oObj.EditDateTime = Now
        oObj.EditUser = My.User.Name
        ' The lock becomes visible to other users at this point.
        oDataContext.SubmitChanges()
        ' Mirrored onto this instance so the lock survives when this object is later submitted.
        ' Now is read again, so the stored and in-memory times can differ slightly.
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
  ''' <summary>
  ''' Clears the lock only in memory. It takes effect in the database when this instance is
  ''' submitted, which DoSavingOperations prepares by calling this.
  ''' </summary>
  Public Sub EndEditing()
    Me.EditDateTime = Nothing
    Me.EditUser = Nothing
  End Sub
  ''' <summary>
  ''' Returns the stored state of this invoice from a new data context, not tracked by the caller's
  ''' context, or Nothing if the number isn't in the database.
  ''' </summary>
  Public Function GetFreshObject() As PurchaseInvoice
    Dim oDataContext As DatabaseDataContext
    oDataContext = DatabaseDataContext.GetDatacontext("")
    Dim oObj As PurchaseInvoice
    oObj = (From o In oDataContext.PurchaseInvoices Where o.PurchaseInvoiceNumber = Me.PurchaseInvoiceNumber).FirstOrDefault
    If (oObj Is Nothing = False) Then
      Return oObj
    Else
      Return Nothing
    End If
  End Function

#End Region

#Region " EInvoicing "
  ''' <summary>
  ''' Copies the customer's ten e-invoice fields onto the invoice through the property setters, so
  ''' each change is tracked. A Nothing argument raises NullReferenceException.
  ''' </summary>
  Public Shared Sub SetCustomerEPurchaseInvoiceInformations(oPurchaseInvoice As PurchaseInvoice, oCustomer As Customer)
    oPurchaseInvoice.CustomerEInvoiceName = oCustomer.CustomerEInvoiceName
    oPurchaseInvoice.CustomerEInvoiceStreetAddress = oCustomer.CustomerEInvoiceStreetAddress
    oPurchaseInvoice.CustomerEInvoicePostalCode = oCustomer.CustomerEInvoicePostalCode
    oPurchaseInvoice.CustomerEInvoiceCity = oCustomer.CustomerEInvoiceCity
    oPurchaseInvoice.CustomerEInvoiceVatRegistrationNumber = oCustomer.CustomerEInvoiceVatRegistrationNumber
    oPurchaseInvoice.CustomerEInvoiceOVT = oCustomer.CustomerEInvoiceOVT
    oPurchaseInvoice.CustomerEInvoiceOperator = oCustomer.CustomerEInvoiceOperator
    oPurchaseInvoice.CustomerEInvoiceBankAccountBankName = oCustomer.CustomerEInvoiceBankAccountBankName
    oPurchaseInvoice.CustomerEInvoiceBankAccountIBAN = oCustomer.CustomerEInvoiceBankAccountIBAN
    oPurchaseInvoice.CustomerEInvoiceBankAccountBic = oCustomer.CustomerEInvoiceBankAccountBic
  End Sub
#End Region

End Class
