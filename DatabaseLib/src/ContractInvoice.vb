Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports CommonLib
Imports BaseLinqLib
''' <summary>
''' LINQ to SQL maps this class to dbo.ContractInvoices, one instance per row keyed by
''' InvoiceNumber. Payments, rows and taxes hang off it as child sets. The contract, terms, methods,
''' seller and the Invoice it was converted into are parent references. Nothing reaches the database
''' until a DataContext holding the object runs SubmitChanges, and during that call OnValidate
''' recalculates the totals.
''' </summary>
<TableAttribute(Name:="dbo.ContractInvoices")>
Public Class ContractInvoice
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Stored as plain integers 0 to 4; Empty is 0, which is also what a variable of this enum
    ''' holds before anything is assigned.
    ''' </summary>
    Public Enum enumOurReferences
        Empty = 0
        MemberType = 1
        MemberAgeGroup = 2
        MemberTypeAndAgeGroup = 3
        MemberBirthday = 4
    End Enum

    ''' <summary>
    ''' One shared instance with an empty property name, reused by every SendPropertyChanging call
    ''' so no argument object is allocated per change; listeners therefore cannot tell which
    ''' property is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Primary key and also the join key of the payment, row and tax child sets, so every child
    ''' carries this same number in its own InvoiceNumber.
    ''' </summary>
    Private _InvoiceNumber As Integer
    Private _ContractID As Integer
    ''' <summary>
    ''' Number of the Invoice this record was converted into; it stays Nothing until
    ''' ConvertToInvoice links one, and GetRecordsForInvoicing only returns records where it has no
    ''' value.
    ''' </summary>
    Private _ContractInvoiceInvoiceNumber As Integer?
    Private _InvoiceDate As Date
    Private _PaymentTermNumber As Integer
    Private _InvoiceDueDate As Date
    Private _InvoiceYourReference As String
    Private _InvoiceOurReference As String
    Private _InvoiceMethodNumber As Integer
    Private _InvoiceReference As String
    Private _InvoiceBarcode As String
    ''' <summary>
    ''' These money totals are written through their properties by recalculation and payment code;
    ''' InvoiceSumOpen and InvoiceRequiredPaymentSum are derived from them.
    ''' </summary>
    Private _InvoiceSumWithoutTaxes As Decimal
    Private _InvoiceSumWithTaxes As Decimal
    Private _InvoiceSumTax As Decimal
    Private _InvoicePaymentSum As Decimal
    Private _InvoiceNotes As String
    Private _Printed As Boolean
    Private _Locked As Boolean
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
    ''' Together with _EditUser this is the edit mark that StartEditing sets and EndEditing clears;
    ''' any value here means the record is held for editing.
    ''' </summary>
    Private _EditDateTime As Date?
    Private _EditUser As String
    Private _SellerNumber As Integer?
    Private _InvoicePaymentCompleteDate As Date?
    Private _PricesIncludeTax As Boolean
    Private _InvoiceVirtualBarcodeVersion5 As String
    Private _InvoiceBarcodeCode128 As String
    Private _InvoiceCustomerEmail As String
    Private _InvoiceMemberNumber As Integer?
    Private _DeliveryMemberNumber As Integer?
    Private _OrderMemberNumber As Integer?
    Private _InvoiceReferenceV5 As String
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
    Private _InvoiceStateNotReady As Boolean
    Private _InvoiceStateSent As Boolean
    Private _InvoiceStatePaymentReminder As Boolean
    Private _InvoiceStateInCollection As Boolean
    ''' <summary>
    ''' Nullable: an invoice with no penalty stores Nothing rather than zero, and the derived sums
    ''' pass it through ConvDec with a 0 fallback.
    ''' </summary>
    Private _InvoicePenaltySum As Decimal?
    Private _InvoiceRounding As Decimal?
    ''' <summary>
    ''' Child collections; the constructor wires each with attach and detach handlers, so adding or
    ''' removing a child also sets or clears the child's back-reference.
    ''' </summary>
    Private _ContractInvoicePayments As EntitySet(Of ContractInvoicePayment)
    Private _ContractInvoiceRows As EntitySet(Of ContractInvoiceRow)
    Private _ContractInvoiceTaxes As EntitySet(Of ContractInvoiceTax)
    ''' <summary>
    ''' Parent references; each pairs with a foreign-key number property whose setter refuses
    ''' changes once the reference has been loaded or assigned.
    ''' </summary>
    Private _Contract As EntityRef(Of Contract)
    Private _DeliveryMethod As EntityRef(Of DELIVERYMETHOD)
    Private _DeliveryTerm As EntityRef(Of DELIVERYTERM)
    Private _InvoiceMethod As EntityRef(Of InvoiceMethod)
    Private _PaymentTerm As EntityRef(Of PaymentTerm)
    Private _Seller As EntityRef(Of Seller)
    Private _Invoice As EntityRef(Of Invoice)

    ''' <summary>
    ''' Raised by SendPropertyChanging and SendPropertyChanged; LINQ to SQL change tracking listens
    ''' to them, and this class also handles its own PropertyChanged in Invoice_PropertyChanged.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Creates a detached entity; it is only written to the database after being inserted into a
    ''' DataContext, as CreateNewInvoice does.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The attach and detach delegates run when a child is added to or removed from the set,
        ' which is what makes ContractInvoicePayments.Add link a payment to this invoice.
        Me._ContractInvoicePayments = New EntitySet(Of ContractInvoicePayment)(AddressOf Me.attach_ContractInvoicePayments, AddressOf Me.detach_ContractInvoicePayments)
        Me._ContractInvoiceRows = New EntitySet(Of ContractInvoiceRow)(AddressOf Me.attach_ContractInvoiceRows, AddressOf Me.detach_ContractInvoiceRows)
        Me._ContractInvoiceTaxes = New EntitySet(Of ContractInvoiceTax)(AddressOf Me.attach_ContractInvoiceTaxes, AddressOf Me.detach_ContractInvoiceTaxes)
        ' Empty EntityRef values mean no parent is loaded or assigned yet, so the foreign-key
        ' number setters accept new values until a parent object is set.
        Me._Contract = CType(Nothing, EntityRef(Of Contract))
        Me._DeliveryMethod = CType(Nothing, EntityRef(Of DELIVERYMETHOD))
        Me._DeliveryTerm = CType(Nothing, EntityRef(Of DELIVERYTERM))
        Me._InvoiceMethod = CType(Nothing, EntityRef(Of InvoiceMethod))
        Me._PaymentTerm = CType(Nothing, EntityRef(Of PaymentTerm))
        Me._Seller = CType(Nothing, EntityRef(Of Seller))
        Me._Invoice = CType(Nothing, EntityRef(Of Invoice))
        ' Empty hook, called last, after every collection and reference is in place.
        OnCreated()
    End Sub

    ''' <summary>
    ''' Amount still owed: total with taxes minus payments plus any penalty, rounded to cents. A
    ''' total of 124.00 with 50.00 paid and no penalty gives 74.00; with a 5.00 penalty it gives
    ''' 79.00. A negative result means more was paid than required.
    ''' </summary>
    Public ReadOnly Property InvoiceSumOpen As Decimal
        Get
            Return Decimal.Round(InvoiceSumWithTaxes - InvoicePaymentSum + ConvDec(InvoicePenaltySum, 0D), 2)
        End Get
    End Property

    ''' <summary>
    ''' What the customer must pay in all, ignoring payments already received: a total of 124.00
    ''' with a 5.00 penalty gives 129.00.
    ''' </summary>
    Public ReadOnly Property InvoiceRequiredPaymentSum As Decimal
        Get
            Return Decimal.Round(InvoiceSumWithTaxes + ConvDec(InvoicePenaltySum, 0D), 2)
        End Get
    End Property

    ''' <summary>
    ''' Not a mapped column, so this flag lives only in memory and starts False for every new or
    ''' loaded object; it is never saved.
    ''' </summary>
    Private m_bSendInvoice As Boolean = False
    Public Property SendInvoice As Boolean
        Get
            Return m_bSendInvoice
        End Get
        Set(ByVal value As Boolean)
            m_bSendInvoice = value
        End Set
    End Property

    ''' <summary>
    ''' In-memory only like SendInvoice; it defaults to one page and is never persisted.
    ''' </summary>
    Private m_iLetterPages As Integer = 1
    Public Property LetterPages As Integer
        Get
            Return m_iLetterPages
        End Get
        Set(ByVal value As Integer)
            m_iLetterPages = value
        End Set
    End Property

    ''' <summary>
    ''' Customer of the owning contract as "Name1 Name2", trimmed so a missing second name leaves no
    ''' trailing space: "North" and Nothing give "North".
    ''' </summary>
    Public ReadOnly Property ContractCustomerName As String
        Get
            ' Returns an empty string when the contract has no customer attached.
            If Contract.Customer Is Nothing Then Return ""
            Return ConvStr(Contract.Customer.CustomerName1 + " " + Contract.Customer.CustomerName2, "").Trim
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when no contract is attached, and a Nothing description also becomes "" through
    ''' ConvStr's fallback.
    ''' </summary>
    Public ReadOnly Property ContractDescription As String
        Get
            If Contract Is Nothing Then Return ""
            Return ConvStr(Contract.ContractDescription, "")
        End Get
    End Property

    ''' <summary>
    ''' True when the invoice date lies before today. The column is a SQL Date, so a loaded record
    ''' has no time of day and the comparison is by whole days.
    ''' </summary>
    Public ReadOnly Property HighlightForRed As Boolean
        Get
            Return (InvoiceDate < DateAndTime.Now.Date)
        End Get
    End Property

    ''' <summary>
    ''' True only when the invoice date is today at midnight, which is what a Date column returns;
    ''' the two highlight flags can never both be True.
    ''' </summary>
    Public ReadOnly Property HighlightForGreen As Boolean
        Get
            Return (InvoiceDate = DateAndTime.Now.Date)
        End Get
    End Property

    ''' <summary>
    ''' Identity projection over the ContractInvoices table; the query is deferred and runs when
    ''' enumerated. The context must really be a DatabaseDataContext, or DirectCast throws
    ''' InvalidCastException.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DataContext) As IQueryable(Of ContractInvoice)
        Return DirectCast(oDataContext, DatabaseDataContext).ContractInvoices.Select(Of ContractInvoice)(Function(i) i)
    End Function

    ''' <summary>
    ''' Every invoice number in ascending order; the sort runs in SQL because the query is still an
    ''' IQueryable when OrderBy is applied.
    ''' </summary>
    Public Shared Function GetAllInvoiceNumbers(ByRef oDataContext As DataContext) As IEnumerable(Of Integer)
        Dim InvoiceNumbers = DirectCast(oDataContext, DatabaseDataContext).ContractInvoices.Select(Of Integer)(Function(i) i.InvoiceNumber)
        Return InvoiceNumbers.OrderBy(Function(InvoiceNumber) InvoiceNumber)
    End Function

    ''' <summary>
    ''' Same as GetAllInvoiceNumbers but limited to one contract; an unknown ContractID yields an
    ''' empty sequence.
    ''' </summary>
    Public Shared Function GetAllInvoiceNumbersByContractID(ByRef oDataContext As DataContext, ByVal iContractID As Integer) As IEnumerable(Of Integer)
        Dim InvoiceNumbers = DirectCast(oDataContext, DatabaseDataContext).ContractInvoices.Where(Function(i) i.ContractID = iContractID).Select(Of Integer)(Function(i) i.InvoiceNumber)
        Return InvoiceNumbers.OrderBy(Function(InvoiceNumber) InvoiceNumber)
    End Function

    ''' <summary>
    ''' Returns the invoice with that primary key, or Nothing if none exists.
    ''' </summary>
    Public Shared Function GetRecordByInvoiceNumber(ByRef oDataContext As DataContext, ByVal iInvoiceNumber As Integer) As ContractInvoice
        Dim qData = From i In DirectCast(oDataContext, DatabaseDataContext).ContractInvoices Select i
        Return qData.Where(Function(i) i.InvoiceNumber = iInvoiceNumber).FirstOrDefault
    End Function

    Public Shared Function GetRecordsByInvoiceNumbers(ByRef oDataContext As DataContext, ByVal lstInvoiceNumbers As List(Of Integer)) As IQueryable(Of ContractInvoice)
        Dim qData = From i In DirectCast(oDataContext, DatabaseDataContext).ContractInvoices Select i
        ' Contains on the in-memory list is translated to a SQL IN over its values; an empty list
        ' matches no rows.
        Return qData.Where(Function(i) lstInvoiceNumbers.Contains(i.InvoiceNumber))
    End Function

    ''' <summary>
    ''' Records due to become real invoices within the next iDaysUntilInvoicing days, earliest
    ''' first. Three conditions must all hold: the contract appears in the
    ''' v_ContractInvoicesInvoicables view with DateDifference at most the limit, the invoice date
    ''' is at most that many days after today, and no Invoice has been linked yet.
    ''' </summary>
    Public Shared Function GetRecordsForInvoicing(ByVal oDataContext As DataContext, ByVal iDaysUntilInvoicing As Integer) As IQueryable(Of ContractInvoice)
        Dim qData = From i In DirectCast(oDataContext, DatabaseDataContext).ContractInvoices Select i
        ' With a limit of 7, a record dated 5 days ahead passes the date test (5 <= 7), one dated
        ' 10 days ahead fails, and any past date gives a negative difference and always passes.
        ' Today's date comes from the client clock and is sent as a value.
        Return qData.Where(Function(i) (From v In DirectCast(oDataContext, DatabaseDataContext).v_ContractInvoicesInvoicables Where v.DateDifference <= iDaysUntilInvoicing Select v.ContractID).Contains(i.ContractID) And (i.InvoiceDate - DateAndTime.Now.Date).TotalDays <= iDaysUntilInvoicing And i.ContractInvoiceInvoiceNumber.HasValue = False).OrderBy(Function(i) i.InvoiceDate)
    End Function

    ''' <summary>
    ''' Finds an invoice by payment reference regardless of the spacing stored in the row. The query
    ''' strips spaces from both reference columns before comparing, so the argument must already be
    ''' free of spaces: "1234561" matches a stored "12 34561".
    ''' </summary>
    Public Shared Function GetRecordByInvoiceReference(ByRef oDataContext As DataContext, ByVal strInvoiceReference As String) As ContractInvoice
        ' {0} is a placeholder that ExecuteQuery fills with a SQL parameter; the same value is
        ' compared against both the plain and the V5 reference columns.
        Dim strQuery = "SELECT * FROM ContractInvoices WHERE REPLACE(invoicereference,' ','')={0} or REPLACE(invoicereferencev5,' ','')={0}"
        ' Rows are materialised as ContractInvoice objects; the first match is returned, or
        ' Nothing when neither column matches.
        Return oDataContext.ExecuteQuery(Of ContractInvoice)(strQuery, strInvoiceReference).FirstOrDefault
    End Function

    ''' <summary>
    ''' Open invoices that can go out electronically: not yet fully paid and having a customer
    ''' e-invoice address. Partial payments still qualify, such as 50.00 paid on 124.00.
    ''' </summary>
    Public Shared Function GetAllEInvoiceSendableRecords(ByRef oDataContext As DataContext) As IQueryable(Of ContractInvoice)
        Dim qData = GetAllRecords(oDataContext).Select(Of ContractInvoice)(Function(i) i)

        ' The strict less-than excludes invoices paid exactly in full or overpaid, and also
        ' excludes a zero-total invoice with no payments, because 0 < 0 is false.
        qData = qData.Where(Function(i) i.InvoicePaymentSum < i.InvoiceSumWithTaxes And (i.CustomerEInvoiceOVT <> ""))
        Return qData
    End Function

    ''' <summary>
    ''' Builds a payment reference from a numeric seed: it appends a check digit, groups the digits
    ''' in fives from the right and drops leading zeros. Seed "123" gives "1232", and seed "123456"
    ''' gives "12 34561". The seed must contain only digits, because each character goes through
    ''' CInt.
    ''' </summary>
    Public Shared Function GenerateNewInvoiceReferenceNumber(ByVal strSeed As String) As String
        Dim sumsubstring, sumstring As String
        Dim i As Integer = 0
        Dim k, sum As Integer

        ' Left-pads to 19 characters so digit positions line up with the weight string; a seed
        ' longer than 19 digits keeps only its last 19.
        sumstring = Right("0000000000000000000" + strSeed, 19)
        ' Per-position weights; read from the right they run 7, 3, 1, 7, 3, 1 and so on, because
        ' the string has 19 characters and its last one is 7.
        sumsubstring = "7137137137137137137"
        k = Len(sumstring)
        ' Weighted digit sum over all 19 positions. For "…0123" it is 3×7 + 2×3 + 1×1 = 28, and
        ' the zero padding adds nothing.
        Do While k > 0
            i = i + (CInt(Mid(sumstring, k, 1)) * CInt(Mid(sumsubstring, k, 1)))
            k = k - 1
        Loop
        ' Distance from the sum up to the next multiple of ten: 28 gives 30 − 28 = 2. When the sum
        ' is already a multiple, such as 30, the formula yields 10.
        sum = CInt(Int((i + 10) / 10) * 10 - i)
        ' Folds that 10 back to 0, so the check is always a single digit.
        If sum = 10 Then sum = 0

        ' Appends the check digit, making a 20-character string such as "00000000000000001232".
        sumstring = sumstring & sum
        k = Len(sumstring)
        Dim laskunro2 As String = ""
        Dim j As Integer = 0
        ' Walks from the right and puts a space before every sixth digit, producing five-digit
        ' groups: "00000 00000 00000 01232".
        Do While k > 0
            j = j + 1
            ' j counts the digits in the current group; on reaching 6 the space is placed and the
            ' count restarts at 1 for the digit being added now.
            If j = 6 Then
                laskunro2 = " " + laskunro2
                j = 1
            End If
            laskunro2 = Mid(sumstring, k, 1) + laskunro2
            k = k - 1
        Loop
        sumstring = laskunro2
        k = 0
        ' Scans left to right for the first character that is neither a zero nor a space and cuts
        ' everything before it, so "00000 00000 00012 34561" becomes "12 34561".
        Do While k < Len(sumstring)
            k = k + 1
            If (Mid(sumstring, k, 1) <> "0") And (Mid(sumstring, k, 1) <> " ") Then
                sumstring = Mid(sumstring, k, Len(sumstring) - (k - 1))
                ' Pushing k past the new length ends the loop after the first cut, so zeros later
                ' in the string are kept.
                k = Len(sumstring) + 1
            End If
        Loop

        Return sumstring
    End Function

    ''' <summary>
    ''' Empty hook that the constructor calls last.
    ''' </summary>
    Private Sub OnCreated()

    End Sub

    ''' <summary>
    ''' Runs after InvoiceNumber changes through its property, so the reference follows the number.
    ''' LINQ to SQL fills _InvoiceNumber directly through the Storage mapping when loading, so a
    ''' load does not trigger this.
    ''' </summary>
    Private Sub OnInvoiceNumberChanged()
        ' Calls the Invoice class's GenerateNewInvoiceReferenceNumber, while DoSavingOperations
        ' calls this class's own method of the same name.
        InvoiceReference = Invoice.GenerateNewInvoiceReferenceNumber(InvoiceNumber.ToString)
    End Sub

    ''' <summary>
    ''' Recomputes this invoice. A call from outside (False) first recalculates every row and passes
    ''' True to tell each row the parent is driving. A call coming up from a row passes True and
    ''' skips the rows. In both cases cObjectCalculator.CalculateParent runs on this invoice last,
    ''' after the rows.
    ''' </summary>
    Public Overrides Sub Recalculate(Optional bCalledFromRelatedObject As Boolean = False)
        MyBase.Recalculate(bCalledFromRelatedObject)
        If bCalledFromRelatedObject = False Then
            For Each row In ContractInvoiceRows
                row.Recalculate(True)
            Next
        End If
        cObjectCalculator.CalculateParent(Me)
    End Sub

    ''' <summary>
    ''' LINQ to SQL finds this method by name and calls it for each changed invoice during
    ''' SubmitChanges, so totals are recomputed just before they are written; the action argument is
    ''' ignored.
    ''' </summary>
    Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
        Recalculate()
    End Sub

    ''' <summary>
    ''' Prepares the record for saving without submitting it. It clears the edit mark and rebuilds
    ''' the tax rows, then regenerates the payment reference and both barcode strings from the
    ''' current number, total and due date. The caller still has to call SubmitChanges.
    ''' </summary>
    Public Sub DoSavingOperations(ByRef oDataContext As DataContext)
        ' Clearing the edit mark here means a save also releases the lock set by StartEditing once
        ' the changes are submitted.
        EndEditing()
        CreateInvoiceTaxes(oDataContext)
        ' The company IBAN goes into the virtual barcode; with no default company the IBAN stays
        ' "" and the barcode is still built.
        Dim Company As Company = Company._DefaultCompany(oDataContext)
        Dim strCompanyBankAccount = ""
        If Not Company Is Nothing Then strCompanyBankAccount = Company.BankAccountIBAN
        ' Regenerated here even though the InvoiceNumber setter also does it, because a loaded
        ' record never ran that setter. The reference must exist before the lines below use it.
        InvoiceReference = GenerateNewInvoiceReferenceNumber(InvoiceNumber.ToString)
        ' A payment term number of 0 sends Date.MinValue instead of the due date to
        ' ConvertRfBankcode.
        If Not PaymentTermNumber = 0 Then
            InvoiceVirtualBarcodeVersion5 = ConvertRfBankcode(strCompanyBankAccount, InvoiceSumWithTaxes, ConvertRfInvoiceReference(InvoiceReference), InvoiceDueDate)
        Else
            InvoiceVirtualBarcodeVersion5 = ConvertRfBankcode(strCompanyBankAccount, InvoiceSumWithTaxes, ConvertRfInvoiceReference(InvoiceReference), Date.MinValue)
        End If
        ' Stores the same RF-converted reference that was embedded in the barcode, so the V5
        ' column and the barcode agree.
        InvoiceReferenceV5 = ConvertRfInvoiceReference(InvoiceReference)
        ' Must follow the virtual barcode assignment, because the Code 128 text is converted from
        ' it.
        InvoiceBarcodeCode128 = BarcodeConverter.StringToBarcodeCode128(InvoiceVirtualBarcodeVersion5)
    End Sub

    ''' <summary>
    ''' Highest invoice number in the table, or 0 when the table is empty. Selecting as Integer?
    ''' makes Max return Nothing on an empty table instead of throwing, and ConvInt turns that into
    ''' 0. A negative maximum is also raised to 0.
    ''' </summary>
    Public Overloads Shared Function GetMaxInvoiceNumber(ByRef oDataContext As DataContext) As Integer
        Dim iReturnValue As Integer = ConvInt(DirectCast(oDataContext, DatabaseDataContext).ContractInvoices.Select(Of Integer?)(Function(i) i.InvoiceNumber).Max, 0)
        Dim iMinValue = 0
        If iMinValue < 0 Then iMinValue = 0
        If iReturnValue < iMinValue Then iReturnValue = iMinValue
        Return iReturnValue
    End Function

    ''' <summary>
    ''' Creates, numbers and registers a new invoice under a contract. Flags are set first, then
    ''' defaults, then the number max + 1 (1 on an empty table, 1043 after 1042), which also
    ''' rebuilds the reference. The invoice is queued for insert and added to the contract's
    ''' invoices, but nothing is submitted here.
    ''' </summary>
    Public Shared Function CreateNewInvoice(ByRef oDataContext As DataContext, ByRef oContract As Contract, ByVal bPricesIncludeTax As Boolean) As ContractInvoice
        Dim oNewInvoice As New ContractInvoice
        oNewInvoice.PricesIncludeTax = bPricesIncludeTax
        SetDefaultNewInvoiceValues(oNewInvoice, oDataContext)
        oNewInvoice.InvoiceNumber = GetMaxInvoiceNumber(oDataContext) + 1
        ' Queues the insert on the context; adding the invoice to the contract's ContractInvoices
        ' collection on the next line is what ties the new record to that contract.
        cBaseLinq.Insert(oDataContext, oNewInvoice)
        oContract.ContractInvoices.Add(oNewInvoice)
        Return oNewInvoice
    End Function

    ''' <summary>
    ''' Fills dates, terms, methods and states for a new invoice. Each setting is read in its own
    ''' Try, so a failing one leaves its field unchanged without stopping the rest. Duplicate calls
    ''' this again on a copied invoice.
    ''' </summary>
    Public Shared Sub SetDefaultNewInvoiceValues(ByRef oNewInvoice As ContractInvoice, ByRef oDataContext As DataContext)
        ' Includes the current time of day; the Date column drops it when the record is saved and
        ' reloaded.
        oNewInvoice.InvoiceDate = DateAndTime.Now
        ' Fallback due date of seven days, kept when the payment term cannot be read or is not
        ' found.
        oNewInvoice.InvoiceDueDate = DateAndTime.Now.AddDays(7)
        Try
            ' Setting PaymentTermNumber throws ForeignKeyReferenceAlreadyHasValueException if a
            ' PaymentTerm object is already attached. The Catch below swallows that and every
            ' other error, keeping the previous value.
            oNewInvoice.PaymentTermNumber = SettingManager.PaymentTermNumber
            Dim oPaymentTerm = PaymentTerm.GetRecordByPaymentTermNumber(oDataContext, oNewInvoice.PaymentTermNumber)
            ' Replaces the fallback with the term's day count counted from now: a 14-day term
            ' gives a due date 14 days ahead.
            If Not oPaymentTerm Is Nothing Then oNewInvoice.InvoiceDueDate = DateAndTime.Now.AddDays(oPaymentTerm.PaymentTermDays)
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
        ' Zero rounding for a fresh invoice; Duplicate later clears it to Nothing instead.
        oNewInvoice.InvoiceRounding = 0
        oNewInvoice.SetDefaultStates()
    End Sub

    ''' <summary>
    ''' Initial state flags: only NotReady is set. Setting Sent to False can trigger
    ''' OnInvoiceStateSentChanged, which sets NotReady to True, so the result is the same either
    ''' way.
    ''' </summary>
    Private Sub SetDefaultStates()
        Me.InvoiceStateNotReady = True
        Me.InvoiceStateSent = False
        Me.InvoiceStatePaymentReminder = False
        Me.InvoiceStateInCollection = False
    End Sub

    ''' <summary>
    ''' Thin wrapper so callers holding the invoice can rebuild its tax rows; the work is done in
    ''' ContractInvoiceTax.CreateInvoiceTaxes.
    ''' </summary>
    Public Sub CreateInvoiceTaxes(ByRef oDatacontext As DataContext)
        ContractInvoiceTax.CreateInvoiceTaxes(oDatacontext, Me)
    End Sub

    ''' <summary>
    ''' Copies a customer's details into one of the three customer blocks; a Nothing customer
    ''' changes nothing. With bHasInvoiceInformations and the invoice role, the invoice block uses
    ''' the customer's separate invoice fields and the delivery block is filled too. Every other
    ''' combination fills only the named block.
    ''' </summary>
    Public Sub SetCustomer(ByVal oCustomer As Customer, ByVal eCustomerType As Customer.eCustomerRole, Optional ByVal bHasInvoiceInformations As Boolean = False)
        If Not oCustomer Is Nothing Then
            If bHasInvoiceInformations And eCustomerType = Customer.eCustomerRole.InvoiceCustomer Then
                Call SetInvoiceCustomer(oCustomer, bHasInvoiceInformations)
                Call SetDeliveryCustomer(oCustomer)
            Else
                ' With the invoice role but no invoice information, only the invoice block is set
                ' from the customer's ordinary fields, and the delivery block is left as it was.
                Select Case eCustomerType
                    Case Customer.eCustomerRole.InvoiceCustomer
                        Call SetInvoiceCustomer(oCustomer, bHasInvoiceInformations)
                    Case Customer.eCustomerRole.DeliveryCustomer
                        Call SetDeliveryCustomer(oCustomer)
                    Case Customer.eCustomerRole.OrderCustomer
                        OrderCustomerAddress1 = oCustomer.CustomerAddress1
                        OrderCustomerAddress2 = oCustomer.CustomerAddress2
                        OrderCustomerContact = oCustomer.CustomerContact
                        OrderCustomerName1 = oCustomer.CustomerName1
                        OrderCustomerName2 = oCustomer.CustomerName2
                        OrderCustomerNumber = oCustomer.CustomerNumber
                        OrderCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
                End Select

            End If
            ' Any role, delivery and order included, takes over the customer's payment term when
            ' it is non-zero. This assignment throws ForeignKeyReferenceAlreadyHasValueException
            ' if a PaymentTerm object is already attached.
            If Not oCustomer.PaymentTermNumber = 0 Then PaymentTermNumber = oCustomer.PaymentTermNumber
        End If
    End Sub

    ''' <summary>
    ''' Looks the customer up by number and forwards to SetCustomer with invoice information off; an
    ''' unknown number leaves the invoice unchanged. Each case passes the role it matched, so any
    ''' other role value does nothing.
    ''' </summary>
    Public Sub SetCustomerNumber(ByVal iCustomerNumber As Integer, ByVal eCustomerType As Customer.eCustomerRole, oDataContext As DatabaseDataContext)
        Dim oCustomer = Customer.GetRecordByCustomerNumber(oDataContext, iCustomerNumber)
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
    ''' Name, addresses and contact come from the customer's invoice-specific fields when the flag
    ''' is set, and from its ordinary fields otherwise. Number, VAT number and e-mail always come
    ''' from the ordinary fields.
    ''' </summary>
    Private Sub SetInvoiceCustomer(ByVal oCustomer As Customer, ByVal bHasInvoiceInformations As Boolean)
        If bHasInvoiceInformations Then
            InvoiceCustomerAddress1 = oCustomer.InvoiceCustomerAddress1
            InvoiceCustomerAddress2 = oCustomer.InvoiceCustomerAddress2
            InvoiceCustomerContact = oCustomer.InvoiceCustomerContact
            InvoiceCustomerName1 = oCustomer.InvoiceCustomerName1
            InvoiceCustomerName2 = oCustomer.InvoiceCustomerName2
        Else
            InvoiceCustomerAddress1 = oCustomer.CustomerAddress1
            InvoiceCustomerAddress2 = oCustomer.CustomerAddress2
            InvoiceCustomerContact = oCustomer.CustomerContact
            InvoiceCustomerName1 = oCustomer.CustomerName1
            InvoiceCustomerName2 = oCustomer.CustomerName2
        End If
        InvoiceCustomerNumber = oCustomer.CustomerNumber
        InvoiceCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
        InvoiceCustomerEmail = oCustomer.CustomerEmail
    End Sub

    ''' <summary>
    ''' The delivery block always uses the customer's ordinary fields and, unlike the invoice block,
    ''' takes no e-mail.
    ''' </summary>
    Private Sub SetDeliveryCustomer(ByVal oCustomer As Customer)
        DeliveryCustomerAddress1 = oCustomer.CustomerAddress1
        DeliveryCustomerAddress2 = oCustomer.CustomerAddress2
        DeliveryCustomerContact = oCustomer.CustomerContact
        DeliveryCustomerName1 = oCustomer.CustomerName1
        DeliveryCustomerName2 = oCustomer.CustomerName2
        DeliveryCustomerNumber = oCustomer.CustomerNumber
        DeliveryCustomerVatRegistrationNumber = oCustomer.CustomerVatRegistrationNumber
    End Sub
    ''' <summary>
    ''' Adds one row for a product and returns it. Defaults are amount 1 and price 0; a Nothing
    ''' discount or tax flag is passed on unchanged for SetProduct to interpret.
    ''' </summary>
    Public Function AddProduct(ByVal oProduct As Product, Optional ByVal dAmount As Decimal = 1, Optional ByVal dPrice As Decimal = 0, Optional ByVal dDiscountPercentage As Decimal? = Nothing, Optional ByVal bInvoicePricesIncludeTax As Boolean? = Nothing) As ContractInvoiceRow
        Dim oRow As New ContractInvoiceRow
        ' The row is added before SetProduct runs, so the attach handler has already set its
        ' ContractInvoice to this invoice when SetProduct fills it.
        ContractInvoiceRows.Add(oRow)
        oRow.SetProduct(oProduct, dAmount, dPrice, dDiscountPercentage, bInvoicePricesIncludeTax)
        ' Full recalculation after each row, so the totals are current when this returns.
        Me.Recalculate()
        Return oRow
    End Function

    ''' <summary>
    ''' Adds one row per product with amount 1 and price 0, which means one full invoice
    ''' recalculation per product; an empty list adds nothing.
    ''' </summary>
    Public Sub AddProducts(ByVal lstProducts As List(Of Product), Optional ByVal bInvoicePricesIncludeTax As Boolean? = Nothing)
        For Each oProduct In lstProducts
            AddProduct(oProduct, 1, 0, Nothing, bInvoicePricesIncludeTax)
        Next
    End Sub

    ''' <summary>
    ''' Copies an invoice into a new one under oContract. Header values are copied, defaults and
    ''' fresh states applied, the term and method numbers restored from the source, and each row
    ''' copied anew. Payments and taxes are not carried over. As a credit note, every row price is
    ''' negated and a note naming the source invoice number is put first.
    ''' </summary>
    Public Shared Function Duplicate(ByVal oSourceInvoice As ContractInvoice, ByRef oDataContext As DatabaseDataContext, ByRef oContract As Contract, Optional ByVal bCopyAsCreditNote As Boolean = False) As ContractInvoice
        ' Reserves the next number and registers the new invoice with the context and the contract
        ' before any copying.
        Dim oNewInvoice As ContractInvoice = CreateNewInvoice(oDataContext, oContract, oSourceInvoice.PricesIncludeTax)

        ' Kept aside and written back below, so the new invoice ends with the number
        ' CreateNewInvoice gave it whatever the property copy leaves there.
        Dim iNewInvoiceNumber As Integer = oNewInvoice.InvoiceNumber
        oSourceInvoice.CopyProperties(oDataContext, oNewInvoice, False)
        ' The copy must not point at the Invoice the source was converted into; clearing the link
        ' also makes it eligible for GetRecordsForInvoicing.
        oNewInvoice.ContractInvoiceInvoiceNumber = Nothing
        ' Resets dates to today, takes terms from settings and resets the states; the next four
        ' lines then put the source's own terms and methods back.
        SetDefaultNewInvoiceValues(oNewInvoice, oDataContext)
        oNewInvoice.PaymentTermNumber = oSourceInvoice.PaymentTermNumber
        oNewInvoice.InvoiceMethodNumber = oSourceInvoice.InvoiceMethodNumber
        oNewInvoice.DeliveryTermNumber = oSourceInvoice.DeliveryTermNumber
        oNewInvoice.DeliveryMethodNumber = oSourceInvoice.DeliveryMethodNumber
        oNewInvoice.SetDefaultStates()
        oNewInvoice.InvoiceNumber = iNewInvoiceNumber
        ' Empties the three child sets so the copy starts with no payments, taxes or rows; rows
        ' are then rebuilt from the source one by one.
        oNewInvoice.ContractInvoicePayments.Clear()
        oNewInvoice.ContractInvoiceTaxes.Clear()
        oNewInvoice.ContractInvoiceRows.Clear()
        ' Nothing here, rather than the 0 set by SetDefaultNewInvoiceValues.
        oNewInvoice.InvoiceRounding = Nothing
        If bCopyAsCreditNote Then
            ' The fixed note text ends with the source invoice number; any notes already copied
            ' follow after a blank line.
            Dim strInvoiceNotes As String = "Hyvityslasku laskulle numero " & oSourceInvoice.InvoiceNumber
            If Not oNewInvoice.InvoiceNotes = "" Then strInvoiceNotes &= vbCrLf & vbCrLf & oNewInvoice.InvoiceNotes
            oNewInvoice.InvoiceNotes = strInvoiceNotes
        End If
        For Each oSourceRow As ContractInvoiceRow In oSourceInvoice.ContractInvoiceRows
            Dim oNewRow As New ContractInvoiceRow
            oSourceRow.CopyProperties(oDataContext, oNewRow, False)
            ' Reset to 0 so the copied row does not keep the source row's number.
            oNewRow.InvoiceRowNumber = 0
            ' Only the price is negated: a source price of 25.00 becomes -25.00, so the copy's
            ' totals come out negative after Recalculate.
            If bCopyAsCreditNote Then oNewRow.InvoiceRowPrice = -oSourceRow.InvoiceRowPrice
            oNewInvoice.ContractInvoiceRows.Add(oNewRow)
        Next
        ' Totals are recomputed once all rows are in; nothing is submitted here.
        oNewInvoice.Recalculate()
        Return oNewInvoice

    End Function

    ''' <summary>
    ''' Takes an edit lock on the stored row through a separate data context. It returns True and
    ''' stamps the time and user when no lock exists or bOverride is set. It returns False when
    ''' another lock exists or the number is not yet in the database.
    ''' </summary>
    Public Overrides Function StartEditing(Optional ByVal bOverride As Boolean = False) As Boolean
        Dim oDatacontext = DatabaseDatacontext.GetDatacontext("")
        ' Read through its own context so the check sees the stored state, not this object's
        ' possibly unsaved values.
        Dim oDbObject = (From o In oDatacontext.[ContractInvoices] Where o.InvoiceNumber = Me.InvoiceNumber).FirstOrDefault
        If Not oDbObject Is Nothing Then
            Dim EditDateTime = oDbObject.EditDateTime
            ' With bOverride True, an existing lock is simply replaced.
            If Not EditDateTime.HasValue Or bOverride Then
                oDbObject.EditDateTime = DateAndTime.Now
                oDbObject.EditUser = My.User.Name
                ' Submitted at once through the separate context, so the stored lock is set
                ' independently of this object's own pending changes.
                oDatacontext.SubmitChanges()
                ' Mirrors the stamp onto this instance; the time is read again here and can differ
                ' slightly from the stored one.
                Me.EditDateTime = DateAndTime.Now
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
    ''' Clears the lock on this instance only; the cleared values reach the database when this
    ''' object's context submits, as happens after DoSavingOperations.
    ''' </summary>
    Public Sub EndEditing()
        Me.EditDateTime = Nothing
        Me.EditUser = Nothing
    End Sub

    ''' <summary>
    ''' Reloads the stored version through a new context; returns Nothing when the number is not
    ''' found, for example for an invoice not yet inserted.
    ''' </summary>
    Public Function GetFreshObject() As ContractInvoice
        Dim oDatacontext = DatabaseDatacontext.GetDatacontext("")
        Dim oDbObject = (From o In oDatacontext.[ContractInvoices] Where o.InvoiceNumber = Me.InvoiceNumber).FirstOrDefault
        If Not oDbObject Is Nothing Then Return oDbObject
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates iAmountOfCopies follow-on invoices spaced by the period, each a Duplicate of this
    ''' one with its own date and due date. It runs the saving operations on each and submits them
    ''' all at once. All dates are worked out before any invoice is created.
    ''' </summary>
    Public Function DuplicateForContractInvoicing(ByVal iAmountOfCopies As Integer, ByVal dInvoicingPeriodMonths As Decimal, ByRef oContract As Contract, ByRef oDataContext As DatabaseDataContext) As List(Of ContractInvoice)
        Dim lstContractInvoices As New List(Of ContractInvoice)
        Dim dLastInvoiceDate As Date = Me.InvoiceDate
        Dim lstDatesToInvoice As New List(Of Date)
        ' Zero or fewer copies produce an empty list, though SubmitChanges below still runs.
        If iAmountOfCopies > 0 Then
            Dim dNextInvoicingDate As Date = dLastInvoiceDate
            For i As Integer = 1 To iAmountOfCopies
                ' Each date steps from the previous one, not from the start, so three monthly
                ' copies land one, two and three months on. A fractional period of one or more
                ' becomes whole months through ConvInt. A month-end day shortened by AddMonths in
                ' a short month stays shortened for the later copies.
                If dInvoicingPeriodMonths >= 1 Then
                    dNextInvoicingDate = dNextInvoicingDate.AddMonths(ConvInt(dInvoicingPeriodMonths, 0))
                ElseIf dInvoicingPeriodMonths = 0.5 Then
                    dNextInvoicingDate = dNextInvoicingDate.AddDays(14)
                Else
                    ' Any other period, such as 0, 0.75 or a negative value, stops with an
                    ' exception on the first date, before any invoice has been created.
                    Throw New Exception("Epäkelpo laskutusväli: " & dInvoicingPeriodMonths)
                End If
                lstDatesToInvoice.Add(dNextInvoicingDate)
            Next
        End If
        For Each dInvoicingDate In lstDatesToInvoice
            Dim oNewInvoice = Duplicate(Me, oDataContext, oContract, False)
            oNewInvoice.InvoiceDate = dInvoicingDate
            ' The due date uses this source invoice's payment term days, so this invoice's
            ' PaymentTerm must be loadable.
            oNewInvoice.InvoiceDueDate = dInvoicingDate.AddDays(Me.PaymentTerm.PaymentTermDays)
            ' Reference, barcodes and taxes are prepared per copy; the due date is set first
            ' because the barcode embeds it.
            oNewInvoice.DoSavingOperations(oDataContext)
            lstContractInvoices.Add(oNewInvoice)
        Next

        ' One submit covers every copy; LINQ to SQL runs it in a single transaction, so a failure
        ' writes none of them.
        oDataContext.SubmitChanges()
        Return lstContractInvoices
    End Function


    ''' <summary>
    ''' Copies customer blocks, terms, references, notes and seller from a sales order onto an
    ''' Invoice, not a ContractInvoice. The due date first takes the order's delivery date. It is
    ''' then replaced by the target's invoice date plus the payment term's days when that can be
    ''' computed.
    ''' </summary>
    Public Shared Sub CopyFromSalesOrder(ByRef oTargetInvoice As Invoice, ByVal oSalesOrder As SalesOrder)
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
        oTargetInvoice.SellerNumber = oSalesOrder.SellerNumber

        Try
            ' With no payment term, reading PaymentTermDays throws; the empty Catch then keeps the
            ' delivery date set above as the due date.
            oTargetInvoice.InvoiceDueDate = oTargetInvoice.InvoiceDate.AddDays(oTargetInvoice.PaymentTerm.PaymentTermDays)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Handles this object's own PropertyChanged. After SellerNumber changes it reads Seller, and
    ''' if one comes back it detaches it, clears the number and attaches the same object again. That
    ''' leaves SellerNumber equal to that Seller's number and the reference marked as assigned.
    ''' </summary>
    Private Sub Invoice_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles Me.PropertyChanged
        If e.PropertyName = "SellerNumber" Then
            Dim x = Me.Seller
            If x IsNot Nothing Then
                ' The Seller setter clears _SellerNumber directly and raises "Seller", not
                ' "SellerNumber", so this handler is not re-entered.
                Me.Seller = Nothing
                ' _SellerNumber is already Nothing here, so this assignment changes nothing and
                ' never reaches the foreign-key guard.
                Me.SellerNumber = Nothing
                ' Reattaching writes x.SellerNumber back into _SellerNumber through the
                ' association setter.
                Me.Seller = x
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the customer's e-invoice fields one to one; GetAllEInvoiceSendableRecords later
    ''' relies on the OVT copied here. oCustomer must not be Nothing.
    ''' </summary>
    Public Shared Sub SetCustomerEInvoiceInformations(oInvoice As ContractInvoice, oCustomer As Customer)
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
    ''' Same copy for the sender side. Every field comes from oCompanyEInvoice except VAT
    ''' obligation, which is taken from oCompany.
    ''' </summary>
    Public Shared Sub SetCompanyEInvoiceInformations(oInvoice As ContractInvoice, oCompanyEInvoice As CompanyEInvoice, oCompany As Company)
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
    End Sub

    ''' <summary>
    ''' Renumbers an invoice through the context's ChangeInvoiceNumber, then reloads it under the
    ''' new number through the context from RecreateDatacontext. It reruns DoSavingOperations there,
    ''' so the reference and barcodes match the new number. It returns True on success and rethrows
    ''' any failure to the caller.
    ''' </summary>
    Public Shared Function ChangeInvoiceNumber(ByRef oDataContext As DatabaseDataContext, ByVal iOldInvoiceNumber As Integer, ByVal iNewInvoiceNumber As Integer) As Boolean
        Try
            oDataContext.ChangeInvoiceNumber(iOldInvoiceNumber, iNewInvoiceNumber)
            Dim oDataContext2 As DataContext = oDataContext.RecreateDatacontext(False)
            Dim oInvoice = GetRecordByInvoiceNumber(oDataContext2, iNewInvoiceNumber)
            ' If the new number is not found, nothing is regenerated and True is still returned.
            If Not oInvoice Is Nothing Then
                oInvoice.DoSavingOperations(oDataContext2)
                oDataContext2.SubmitChanges()
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs a raw SQL query for invoice numbers with a caller-built WHERE clause and ORDER BY
    ''' column, and wraps the numbers in a cKeyList in that order. Any failure returns Nothing.
    ''' </summary>
    Public Shared Function SearchForInvoices(ByVal oDataContext As DatabaseDataContext, ByVal strWhere As String, ByVal strOrderByField As String) As cKeyList(Of Integer)
        Dim lstObjects As List(Of Integer)

        Try
            Dim strQuery As String = ""
            ' A blank or whitespace-only filter drops the WHERE clause. strOrderByField is always
            ' used, so an empty one gives invalid SQL and the result is Nothing.
            If strWhere.Trim = "" Then
                strQuery = "SELECT InvoiceNumber FROM ContractInvoices" &
                           " ORDER BY " & strOrderByField
            Else
                strQuery = "SELECT InvoiceNumber FROM ContractInvoices" &
                           " WHERE " & strWhere &
                           " ORDER BY " & strOrderByField
            End If

            lstObjects = oDataContext.ExecuteQuery(Of Integer)(strQuery).ToList
            Dim oKeyList As New cKeyList(Of Integer)(lstObjects)
            Return oKeyList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces all payments with a single one covering the full total with taxes, dated now, and
    ''' sets InvoicePaymentSum to match. With a zero total, all payments are removed and
    ''' InvoicePaymentSum keeps its old value.
    ''' </summary>
    Public Sub RecreateInvoicePayments(ByRef oDataContext As DataContext)
        ' Copied to a list first, because removing from the EntitySet while enumerating it would
        ' invalidate the enumerator.
        Dim lstPayments As List(Of ContractInvoicePayment) = ContractInvoicePayments.ToList
        For Each oPayment In lstPayments
            ' Marks each payment for deletion in the context and detaches it from this invoice;
            ' the deletes run on the next SubmitChanges.
            cBaseLinq.Delete(oDataContext, oPayment)
            ContractInvoicePayments.Remove(oPayment)
        Next
        Dim dCreatePaymentValue As Decimal = InvoiceSumWithTaxes
        If Not dCreatePaymentValue = 0 Then
            Dim oPayment As New ContractInvoicePayment
            oPayment.InvoiceNumber = InvoiceNumber
            oPayment.InvoicePaymentDate = DateAndTime.Now
            oPayment.InvoicePaymentSum = dCreatePaymentValue
            ContractInvoicePayments.Add(oPayment)
            ' Keeps the stored payment total in step with the single payment just added. A 124.00
            ' total gives one 124.00 payment and an InvoicePaymentSum of 124.00, so InvoiceSumOpen
            ' becomes 0 unless there is a penalty.
            InvoicePaymentSum = dCreatePaymentValue
        End If

    End Sub

    ''' <summary>
    ''' Adds one payment row for this invoice; InvoicePaymentSum is not updated here.
    ''' </summary>
    Public Sub AddInvoicePayment(ByVal strBankAccount As String, ByVal dInvoicePaymentSum As Decimal, ByVal dtPaymentDate As Date)
        Dim oPayment As New ContractInvoicePayment
        oPayment.BankAccountNumber = strBankAccount
        oPayment.InvoiceNumber = InvoiceNumber
        oPayment.InvoicePaymentDate = dtPaymentDate
        oPayment.InvoicePaymentSum = dInvoicePaymentSum
        ContractInvoicePayments.Add(oPayment)
    End Sub

    ''' <summary>
    ''' Returns the company OVT or "". VB's &lt;&gt; treats Nothing as "", so a Nothing value also
    ''' returns "".
    ''' </summary>
    Public Function GetOurEInvoiceAddress() As String
        If CompanyEInvoiceOVT <> "" Then
            Return CompanyEInvoiceOVT
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Same for the customer side; GetAllEInvoiceSendableRecords applies the same non-empty test in
    ''' SQL.
    ''' </summary>
    Public Function GetCustomerEInvoiceAddress() As String
        If CustomerEInvoiceOVT <> "" Then
            Return CustomerEInvoiceOVT
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Keeps NotReady the inverse of Sent after each Sent change: sending clears NotReady, and
    ''' un-sending sets it.
    ''' </summary>
    Private Sub OnInvoiceStateSentChanged()
        Me.InvoiceStateNotReady = Not Me.InvoiceStateSent
    End Sub


    ''' <summary>
    ''' Turns this record into a real Invoice. It creates the invoice, links it here, marks this
    ''' record sent, copies header values and rows, recalculates the new invoice and prepares it for
    ''' saving. Nothing is submitted; the caller must call SubmitChanges.
    ''' </summary>
    Public Function ConvertToInvoice(ByRef oDataContext As DatabaseDataContext) As Invoice
        Dim oInvoice As Invoice = Invoice.CreateNewInvoice(oDataContext, Me.PricesIncludeTax, False)
        ' Linking sets ContractInvoiceInvoiceNumber to the new invoice's number, which removes
        ' this record from GetRecordsForInvoicing.
        Me.Invoice = oInvoice
        ' Through OnInvoiceStateSentChanged, this also clears InvoiceStateNotReady.
        Me.InvoiceStateSent = True
        CopyValuesToInvoice(oInvoice, oDataContext)
        ' Recalculation must follow the copy, because the rows exist on the new invoice only after
        ' CopyValuesToInvoice.
        oInvoice.Recalculate()
        oInvoice.DoSavingOperations(oDataContext)

        Return oInvoice
    End Function

    ''' <summary>
    ''' Copies sender and receiver e-invoice data, customer blocks, dates, terms, references, notes,
    ''' seller, penalty and rounding, and converts each row. Payment reference, barcodes, payments
    ''' and states are not copied.
    ''' </summary>
    Private Sub CopyValuesToInvoice(ByRef oInvoice As Invoice, ByRef oDataContext As DatabaseDataContext)
        oInvoice.CompanyEInvoiceBankAccountBankName = CompanyEInvoiceBankAccountBankName
        oInvoice.CompanyEInvoiceBankAccountBic = CompanyEInvoiceBankAccountBic
        oInvoice.CompanyEInvoiceBankAccountIBAN = CompanyEInvoiceBankAccountIBAN
        oInvoice.CompanyEInvoiceCity = CompanyEInvoiceCity
        oInvoice.CompanyEInvoiceName = CompanyEInvoiceName
        oInvoice.CompanyEInvoiceOperator = CompanyEInvoiceOperator
        oInvoice.CompanyEInvoiceOVT = CompanyEInvoiceOVT
        oInvoice.CompanyEInvoicePostalCode = CompanyEInvoicePostalCode
        oInvoice.CompanyEInvoiceStreetAddress = CompanyEInvoiceStreetAddress
        oInvoice.CompanyEInvoiceVatObligated = CompanyEInvoiceVatObligated
        oInvoice.CompanyEInvoiceVatRegistrationNumber = CompanyEInvoiceVatRegistrationNumber

        ' Each row converts itself onto the target through ConvertToInvoiceRow.
        For Each oRow As ContractInvoiceRow In ContractInvoiceRows
            oRow.ConvertToInvoiceRow(oInvoice, oDataContext)
        Next

        oInvoice.CustomerEInvoiceBankAccountBankName = CustomerEInvoiceBankAccountBankName
        oInvoice.CustomerEInvoiceBankAccountBic = CustomerEInvoiceBankAccountBic
        oInvoice.CustomerEInvoiceBankAccountIBAN = CustomerEInvoiceBankAccountIBAN
        oInvoice.CustomerEInvoiceCity = CustomerEInvoiceCity
        oInvoice.CustomerEInvoiceName = CustomerEInvoiceName
        oInvoice.CustomerEInvoiceOperator = CustomerEInvoiceOperator
        oInvoice.CustomerEInvoiceOVT = CustomerEInvoiceOVT
        oInvoice.CustomerEInvoicePostalCode = CustomerEInvoicePostalCode
        oInvoice.CustomerEInvoiceStreetAddress = CustomerEInvoiceStreetAddress
        oInvoice.CustomerEInvoiceVatRegistrationNumber = CustomerEInvoiceVatRegistrationNumber
        oInvoice.DeliveryCustomerAddress1 = DeliveryCustomerAddress1
        oInvoice.DeliveryCustomerAddress2 = DeliveryCustomerAddress2
        oInvoice.DeliveryCustomerContact = DeliveryCustomerContact
        oInvoice.DeliveryCustomerName1 = DeliveryCustomerName1
        oInvoice.DeliveryCustomerName2 = DeliveryCustomerName2
        oInvoice.DeliveryCustomerNumber = DeliveryCustomerNumber
        oInvoice.DeliveryCustomerVatRegistrationNumber = DeliveryCustomerVatRegistrationNumber
        oInvoice.DeliveryMemberNumber = DeliveryMemberNumber
        oInvoice.DeliveryMethodNumber = DeliveryMethodNumber
        oInvoice.DeliveryTermNumber = DeliveryTermNumber

        oInvoice.InvoiceCustomerAddress1 = InvoiceCustomerAddress1
        oInvoice.InvoiceCustomerAddress2 = InvoiceCustomerAddress2
        oInvoice.InvoiceCustomerContact = InvoiceCustomerContact
        oInvoice.InvoiceCustomerEmail = InvoiceCustomerEmail
        oInvoice.InvoiceCustomerName1 = InvoiceCustomerName1
        oInvoice.InvoiceCustomerName2 = InvoiceCustomerName2
        oInvoice.InvoiceCustomerNumber = InvoiceCustomerNumber
        oInvoice.InvoiceCustomerVatRegistrationNumber = InvoiceCustomerVatRegistrationNumber
        oInvoice.InvoiceDate = InvoiceDate
        oInvoice.InvoiceDueDate = InvoiceDueDate
        oInvoice.InvoiceMemberNumber = InvoiceMemberNumber
        oInvoice.InvoiceMethodNumber = InvoiceMethodNumber
        oInvoice.InvoiceNotes = InvoiceNotes
        oInvoice.InvoiceOurReference = InvoiceOurReference
        oInvoice.InvoiceYourReference = InvoiceYourReference
        oInvoice.OrderCustomerAddress1 = OrderCustomerAddress1
        oInvoice.OrderCustomerAddress2 = OrderCustomerAddress2
        oInvoice.OrderCustomerContact = OrderCustomerContact
        oInvoice.OrderCustomerName1 = OrderCustomerName1
        oInvoice.OrderCustomerName2 = OrderCustomerName2
        oInvoice.OrderCustomerNumber = OrderCustomerNumber
        oInvoice.OrderCustomerVatRegistrationNumber = OrderCustomerVatRegistrationNumber
        oInvoice.OrderMemberNumber = OrderMemberNumber
        ' Payment term and seller are passed as objects, not as numbers.
        oInvoice.PaymentTerm = PaymentTerm
        oInvoice.PricesIncludeTax = PricesIncludeTax
        oInvoice.Seller = Seller

        oInvoice.InvoicePenaltySum = InvoicePenaltySum
        oInvoice.InvoiceRounding = InvoiceRounding
    End Sub

    ''' <summary>
    ''' Primary key. UpdateCheck.Never on this and every other column keeps them out of LINQ to
    ''' SQL's concurrency checks, so updates are written without comparing original values.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNumber() As Integer
        Get
            Return Me._InvoiceNumber
        End Get
        Set(ByVal value As Integer)
            ' Only a real change raises events and rebuilds the reference; assigning the current
            ' number does nothing.
            If ((Me._InvoiceNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
                ' Called after PropertyChanged, so listeners see the new number before the
                ' reference follows.
                Me.OnInvoiceNumberChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to the owning contract.
    ''' </summary>
    <ColumnAttribute(Storage:="_ContractID", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractID() As Integer
        Get
            Return Me._ContractID
        End Get
        Set(ByVal value As Integer)
            If ((Me._ContractID = value) = False) Then
                ' Once a Contract object is loaded or assigned, the number can no longer be
                ' changed directly; assign the Contract property instead, which updates this field
                ' itself.
                If Me._Contract.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._ContractID = value
                Me.SendPropertyChanged("ContractID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Link to the Invoice this record became; Nothing means not yet converted.
    ''' </summary>
    <ColumnAttribute(Storage:="_ContractInvoiceInvoiceNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property ContractInvoiceInvoiceNumber() As Integer?
        Get
            Return Me._ContractInvoiceInvoiceNumber
        End Get
        Set(ByVal value As Integer?)
            ' Nullable Equals treats two Nothing values as equal, so clearing an already empty
            ' link raises no events.
            If (Me._ContractInvoiceInvoiceNumber.Equals(value) = False) Then
                ' Same guard as ContractID: once an Invoice is set, change the Invoice property
                ' instead.
                If Me._Invoice.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._ContractInvoiceInvoiceNumber = value
                Me.SendPropertyChanged("ContractInvoiceInvoiceNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date-only column; any time of day assigned in code is dropped on save.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceDate() As Date
        Get
            Return Me._InvoiceDate
        End Get
        Set(ByVal value As Date)
            If ((Me._InvoiceDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceDate = value
                Me.SendPropertyChanged("InvoiceDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to PaymentTerm, copied from the customer by SetCustomer when non-zero and
    ''' restored from the source by Duplicate.
    ''' </summary>
    <ColumnAttribute(Storage:="_PaymentTermNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PaymentTermNumber() As Integer
        Get
            Return Me._PaymentTermNumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._PaymentTermNumber = value) = False) Then
                ' SetDefaultNewInvoiceValues catches this exception in its Try; SetCustomer does
                ' not.
                If Me._PaymentTerm.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PaymentTermNumber = value
                Me.SendPropertyChanged("PaymentTermNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Due date; DoSavingOperations writes it into the virtual barcode unless PaymentTermNumber is
    ''' 0.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceDueDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceDueDate() As Date
        Get
            Return Me._InvoiceDueDate
        End Get
        Set(ByVal value As Date)
            If ((Me._InvoiceDueDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceDueDate = value
                Me.SendPropertyChanged("InvoiceDueDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free-text reference; the column holds at most 50 characters.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceYourReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceYourReference() As String
        Get
            Return Me._InvoiceYourReference
        End Get
        Set(ByVal value As String)
            ' String.Equals treats Nothing and "" as different, so replacing Nothing with ""
            ' counts as a change and raises both events.
            If (String.Equals(Me._InvoiceYourReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceYourReference = value
                Me.SendPropertyChanged("InvoiceYourReference")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_InvoiceOurReference", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceOurReference() As String
        Get
            Return Me._InvoiceOurReference
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceOurReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceOurReference = value
                Me.SendPropertyChanged("InvoiceOurReference")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to InvoiceMethod, guarded like the other foreign keys.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceMethodNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceMethodNumber() As Integer
        Get
            Return Me._InvoiceMethodNumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._InvoiceMethodNumber = value) = False) Then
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
    ''' NOT NULL and CanBeNull False: a record needs a reference before insert, which the
    ''' InvoiceNumber setter and DoSavingOperations provide.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceReference", DbType:="VarChar(40) NOT NULL", CanBeNull:=False, UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceReference() As String
        Get
            Return Me._InvoiceReference
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceReference = value
                Me.SendPropertyChanged("InvoiceReference")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_InvoiceBarcode", DbType:="VarChar(60)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceBarcode() As String
        Get
            Return Me._InvoiceBarcode
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceBarcode, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceBarcode = value
                Me.SendPropertyChanged("InvoiceBarcode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Money columns keep four decimal places; InvoiceSumOpen and InvoiceRequiredPaymentSum round
    ''' to two.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceSumWithoutTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceSumWithoutTaxes() As Decimal
        Get
            Return Me._InvoiceSumWithoutTaxes
        End Get
        Set(ByVal value As Decimal)
            If ((Me._InvoiceSumWithoutTaxes = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumWithoutTaxes = value
                Me.SendPropertyChanged("InvoiceSumWithoutTaxes")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Total with taxes; it feeds the open sum, the e-invoice filter and the virtual barcode.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceSumWithTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceSumWithTaxes() As Decimal
        Get
            Return Me._InvoiceSumWithTaxes
        End Get
        Set(ByVal value As Decimal)
            If ((Me._InvoiceSumWithTaxes = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumWithTaxes = value
                Me.SendPropertyChanged("InvoiceSumWithTaxes")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_InvoiceSumTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceSumTax() As Decimal
        Get
            Return Me._InvoiceSumTax
        End Get
        Set(ByVal value As Decimal)
            If ((Me._InvoiceSumTax = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumTax = value
                Me.SendPropertyChanged("InvoiceSumTax")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Payment total; compared with InvoiceSumWithTaxes by GetAllEInvoiceSendableRecords and set by
    ''' RecreateInvoicePayments.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoicePaymentSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePaymentSum() As Decimal
        Get
            Return Me._InvoicePaymentSum
        End Get
        Set(ByVal value As Decimal)
            If ((Me._InvoicePaymentSum = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePaymentSum = value
                Me.SendPropertyChanged("InvoicePaymentSum")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_InvoiceNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNotes() As String
        Get
            Return Me._InvoiceNotes
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceNotes, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceNotes = value
                Me.SendPropertyChanged("InvoiceNotes")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain flag column with no side effects in its setter.
    ''' </summary>
    <ColumnAttribute(Storage:="_Printed", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property Printed() As Boolean
        Get
            Return Me._Printed
        End Get
        Set(ByVal value As Boolean)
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
        Set(ByVal value As Boolean)
            If ((Me._Locked = value) = False) Then
                Me.SendPropertyChanging()
                Me._Locked = value
                Me.SendPropertyChanged("Locked")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Customer numbers are nullable snapshots with no association attached, so they can change
    ''' freely without a guard.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerNumber() As Integer?
        Get
            Return Me._InvoiceCustomerNumber
        End Get
        Set(ByVal value As Integer?)
            ' Nullable Equals here makes Nothing to Nothing a non-change, while Nothing to 0 is a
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceCustomerContact, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerContact = value
                Me.SendPropertyChanged("InvoiceCustomerContact")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VAT numbers are limited to 15 characters by the column.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceCustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerVatRegistrationNumber() As String
        Get
            Return Me._InvoiceCustomerVatRegistrationNumber
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceCustomerVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerVatRegistrationNumber = value
                Me.SendPropertyChanged("InvoiceCustomerVatRegistrationNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The delivery block mirrors the invoice block; SetDeliveryCustomer and CopyFromSalesOrder
    ''' fill it.
    ''' </summary>
    <ColumnAttribute(Storage:="_DeliveryCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryCustomerNumber() As Integer?
        Get
            Return Me._DeliveryCustomerNumber
        End Get
        Set(ByVal value As Integer?)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
            If (String.Equals(Me._DeliveryCustomerVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._DeliveryCustomerVatRegistrationNumber = value
                Me.SendPropertyChanged("DeliveryCustomerVatRegistrationNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The order block is filled only by the OrderCustomer branch of SetCustomer or by copying.
    ''' </summary>
    <ColumnAttribute(Storage:="_OrderCustomerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property OrderCustomerNumber() As Integer?
        Get
            Return Me._OrderCustomerNumber
        End Get
        Set(ByVal value As Integer?)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
            If (String.Equals(Me._OrderCustomerVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderCustomerVatRegistrationNumber = value
                Me.SendPropertyChanged("OrderCustomerVatRegistrationNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to DELIVERYMETHOD; the DeliveryMethod setter writes 0 here when the method is
    ''' set to Nothing.
    ''' </summary>
    <ColumnAttribute(Storage:="_DeliveryMethodNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryMethodNumber() As Integer
        Get
            Return Me._DeliveryMethodNumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._DeliveryMethodNumber = value) = False) Then
                If Me._DeliveryMethod.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._DeliveryMethodNumber = value
                Me.SendPropertyChanged("DeliveryMethodNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to DELIVERYTERM, guarded like DeliveryMethodNumber.
    ''' </summary>
    <ColumnAttribute(Storage:="_DeliveryTermNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property DeliveryTermNumber() As Integer
        Get
            Return Me._DeliveryTermNumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._DeliveryTermNumber = value) = False) Then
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
    ''' IsDbGenerated: the database supplies this value on insert and LINQ to SQL reads it back
    ''' after SubmitChanges, so a value set in code before insert is not sent.
    ''' </summary>
    <ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(ByVal value As Date)
            If ((Me._CreatedDateTime = value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also database-generated, so the creating user's value is read back from the database after
    ''' insert rather than sent from code.
    ''' </summary>
    <ColumnAttribute(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return Me._CreatedUser
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CreatedUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedUser = value
                Me.SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lock time written by StartEditing and cleared by EndEditing; StartEditing treats any value
    ''' as an existing lock.
    ''' </summary>
    <ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime() As Date?
        Get
            Return Me._EditDateTime
        End Get
        Set(ByVal value As Date?)
            If (Me._EditDateTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' User name stored with the lock, taken from My.User.Name.
    ''' </summary>
    <ColumnAttribute(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditUser() As String
        Get
            Return Me._EditUser
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._EditUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._EditUser = value
                Me.SendPropertyChanged("EditUser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable foreign key to Seller; a change here raises the PropertyChanged that
    ''' Invoice_PropertyChanged reacts to.
    ''' </summary>
    <ColumnAttribute(Storage:="_SellerNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerNumber() As Integer?
        Get
            Return Me._SellerNumber
        End Get
        Set(ByVal value As Integer?)
            If (Me._SellerNumber.Equals(value) = False) Then
                ' Once Seller is loaded or assigned, any real change throws. In
                ' Invoice_PropertyChanged the number is already Nothing when it is set, so this
                ' guard is not reached.
                If Me._Seller.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._SellerNumber = value
                Me.SendPropertyChanged("SellerNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_InvoicePaymentCompleteDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePaymentCompleteDate() As Date?
        Get
            Return Me._InvoicePaymentCompleteDate
        End Get
        Set(ByVal value As Date?)
            If (Me._InvoicePaymentCompleteDate.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePaymentCompleteDate = value
                Me.SendPropertyChanged("InvoicePaymentCompleteDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Whether row prices include tax; CreateNewInvoice sets it, and Duplicate, ConvertToInvoice
    ''' and CopyFromSalesOrder carry it over.
    ''' </summary>
    <ColumnAttribute(Storage:="_PricesIncludeTax", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PricesIncludeTax() As Boolean
        Get
            Return Me._PricesIncludeTax
        End Get
        Set(ByVal value As Boolean)
            If ((Me._PricesIncludeTax = value) = False) Then
                Me.SendPropertyChanging()
                Me._PricesIncludeTax = value
                Me.SendPropertyChanged("PricesIncludeTax")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Virtual barcode text built by DoSavingOperations from the company IBAN, the total, the RF
    ''' reference and the due date, up to 100 characters.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceVirtualBarcodeVersion5", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceVirtualBarcodeVersion5() As String
        Get
            Return Me._InvoiceVirtualBarcodeVersion5
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceVirtualBarcodeVersion5, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceVirtualBarcodeVersion5 = value
                Me.SendPropertyChanged("InvoiceVirtualBarcodeVersion5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Code 128 form of the virtual barcode, produced from it by BarcodeConverter.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceBarcodeCode128", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceBarcodeCode128() As String
        Get
            Return Me._InvoiceBarcodeCode128
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceBarcodeCode128, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceBarcodeCode128 = value
                Me.SendPropertyChanged("InvoiceBarcodeCode128")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copied from the customer's ordinary e-mail by SetInvoiceCustomer, whichever name fields are
    ''' used.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceCustomerEmail", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceCustomerEmail() As String
        Get
            Return Me._InvoiceCustomerEmail
        End Get
        Set(ByVal value As String)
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
        Set(ByVal value As Integer?)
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
        Set(ByVal value As Integer?)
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
        Set(ByVal value As Integer?)
            If (Me._OrderMemberNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderMemberNumber = value
                Me.SendPropertyChanged("OrderMemberNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RF form of InvoiceReference from ConvertRfInvoiceReference; GetRecordByInvoiceReference
    ''' searches this column too.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceReferenceV5", DbType:="VarChar(40)", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceReferenceV5() As String
        Get
            Return Me._InvoiceReferenceV5
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._InvoiceReferenceV5, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceReferenceV5 = value
                Me.SendPropertyChanged("InvoiceReferenceV5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sender e-invoice fields are filled by SetCompanyEInvoiceInformations and carried to Invoice
    ''' by CopyValuesToInvoice.
    ''' </summary>
    <ColumnAttribute(Storage:="_CompanyEInvoiceBankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceBankAccountBankName() As String
        Get
            Return Me._CompanyEInvoiceBankAccountBankName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceBankAccountBankName, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceBankAccountBankName = value
                Me.SendPropertyChanged("CompanyEInvoiceBankAccountBankName")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_CompanyEInvoiceBankAccountBic", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceBankAccountBic() As String
        Get
            Return Me._CompanyEInvoiceBankAccountBic
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceBankAccountBic, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceBankAccountBic = value
                Me.SendPropertyChanged("CompanyEInvoiceBankAccountBic")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_CompanyEInvoiceBankAccountIBAN", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceBankAccountIBAN() As String
        Get
            Return Me._CompanyEInvoiceBankAccountIBAN
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceBankAccountIBAN, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceBankAccountIBAN = value
                Me.SendPropertyChanged("CompanyEInvoiceBankAccountIBAN")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_CompanyEInvoiceVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceVatRegistrationNumber() As String
        Get
            Return Me._CompanyEInvoiceVatRegistrationNumber
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceVatRegistrationNumber = value
                Me.SendPropertyChanged("CompanyEInvoiceVatRegistrationNumber")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_CompanyEInvoiceName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceName() As String
        Get
            Return Me._CompanyEInvoiceName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceName, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceName = value
                Me.SendPropertyChanged("CompanyEInvoiceName")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_CompanyEInvoiceStreetAddress", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceStreetAddress() As String
        Get
            Return Me._CompanyEInvoiceStreetAddress
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceStreetAddress, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceStreetAddress = value
                Me.SendPropertyChanged("CompanyEInvoiceStreetAddress")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_CompanyEInvoiceCity", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceCity() As String
        Get
            Return Me._CompanyEInvoiceCity
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceCity, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceCity = value
                Me.SendPropertyChanged("CompanyEInvoiceCity")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_CompanyEInvoicePostalCode", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoicePostalCode() As String
        Get
            Return Me._CompanyEInvoicePostalCode
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoicePostalCode, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoicePostalCode = value
                Me.SendPropertyChanged("CompanyEInvoicePostalCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sender e-invoice address; GetOurEInvoiceAddress returns it, or "".
    ''' </summary>
    <ColumnAttribute(Storage:="_CompanyEInvoiceOVT", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceOVT() As String
        Get
            Return Me._CompanyEInvoiceOVT
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceOVT, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceOVT = value
                Me.SendPropertyChanged("CompanyEInvoiceOVT")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_CompanyEInvoiceOperator", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceOperator() As String
        Get
            Return Me._CompanyEInvoiceOperator
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompanyEInvoiceOperator, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceOperator = value
                Me.SendPropertyChanged("CompanyEInvoiceOperator")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Receiver e-invoice fields are filled by SetCustomerEInvoiceInformations.
    ''' </summary>
    <ColumnAttribute(Storage:="_CustomerEInvoiceBankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceBankAccountBankName() As String
        Get
            Return Me._CustomerEInvoiceBankAccountBankName
        End Get
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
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
        Set(ByVal value As String)
            If (String.Equals(Me._CustomerEInvoicePostalCode, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoicePostalCode = value
                Me.SendPropertyChanged("CustomerEInvoicePostalCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Receiver e-invoice address; a non-empty value is one of the two conditions in
    ''' GetAllEInvoiceSendableRecords.
    ''' </summary>
    <ColumnAttribute(Storage:="_CustomerEInvoiceOVT", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property CustomerEInvoiceOVT() As String
        Get
            Return Me._CustomerEInvoiceOVT
        End Get
        Set(ByVal value As String)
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
        Set(ByVal value As String)
            If (String.Equals(Me._CustomerEInvoiceOperator, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceOperator = value
                Me.SendPropertyChanged("CustomerEInvoiceOperator")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taken from the Company record rather than from the e-invoice settings.
    ''' </summary>
    <ColumnAttribute(Storage:="_CompanyEInvoiceVatObligated", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property CompanyEInvoiceVatObligated() As Boolean
        Get
            Return Me._CompanyEInvoiceVatObligated
        End Get
        Set(ByVal value As Boolean)
            If ((Me._CompanyEInvoiceVatObligated = value) = False) Then
                Me.SendPropertyChanging()
                Me._CompanyEInvoiceVatObligated = value
                Me.SendPropertyChanged("CompanyEInvoiceVatObligated")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set True for new and duplicated invoices, and flipped by changes to InvoiceStateSent.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceStateNotReady", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceStateNotReady() As Boolean
        Get
            Return Me._InvoiceStateNotReady
        End Get
        Set(ByVal value As Boolean)
            If ((Me._InvoiceStateNotReady = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceStateNotReady = value
                Me.SendPropertyChanged("InvoiceStateNotReady")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_InvoiceStateSent", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceStateSent() As Boolean
        Get
            Return Me._InvoiceStateSent
        End Get
        Set(ByVal value As Boolean)
            If ((Me._InvoiceStateSent = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceStateSent = value
                Me.SendPropertyChanged("InvoiceStateSent")
                ' Runs only on a real change and after PropertyChanged, so NotReady's own events
                ' follow those for Sent.
                Me.OnInvoiceStateSentChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reset to False by SetDefaultStates; nothing else in this class sets it.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceStatePaymentReminder", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceStatePaymentReminder() As Boolean
        Get
            Return Me._InvoiceStatePaymentReminder
        End Get
        Set(ByVal value As Boolean)
            If ((Me._InvoiceStatePaymentReminder = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceStatePaymentReminder = value
                Me.SendPropertyChanged("InvoiceStatePaymentReminder")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_InvoiceStateInCollection", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceStateInCollection() As Boolean
        Get
            Return Me._InvoiceStateInCollection
        End Get
        Set(ByVal value As Boolean)
            If ((Me._InvoiceStateInCollection = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceStateInCollection = value
                Me.SendPropertyChanged("InvoiceStateInCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Added into both derived sums, with Nothing counted as zero.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoicePenaltySum", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePenaltySum() As Decimal?
        Get
            Return Me._InvoicePenaltySum
        End Get
        Set(ByVal value As Decimal?)
            If (Me._InvoicePenaltySum.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltySum = value
                Me.SendPropertyChanged("InvoicePenaltySum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable rounding amount: 0 for new invoices, Nothing for duplicates, copied to Invoice on
    ''' conversion.
    ''' </summary>
    <ColumnAttribute(Storage:="_InvoiceRounding", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceRounding() As Decimal?
        Get
            Return Me._InvoiceRounding
        End Get
        Set(ByVal value As Decimal?)
            If (Me._InvoiceRounding.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceRounding = value
                Me.SendPropertyChanged("InvoiceRounding")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Payments joined on InvoiceNumber; the setter replaces the set's contents with the given
    ''' collection's.
    ''' </summary>
    <AssociationAttribute(Name:="ContractInvoice_ContractInvoicePayment", Storage:="_ContractInvoicePayments", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property ContractInvoicePayments() As EntitySet(Of ContractInvoicePayment)
        Get
            Return Me._ContractInvoicePayments
        End Get
        Set(ByVal value As EntitySet(Of ContractInvoicePayment))
            Me._ContractInvoicePayments.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Rows joined on InvoiceNumber; Recalculate, Duplicate and CopyValuesToInvoice walk this set.
    ''' </summary>
    <AssociationAttribute(Name:="ContractInvoice_ContractInvoiceRow", Storage:="_ContractInvoiceRows", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property ContractInvoiceRows() As EntitySet(Of ContractInvoiceRow)
        Get
            Return Me._ContractInvoiceRows
        End Get
        Set(ByVal value As EntitySet(Of ContractInvoiceRow))
            Me._ContractInvoiceRows.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Tax rows joined on InvoiceNumber; CreateInvoiceTaxes rebuilds them and Duplicate empties
    ''' them.
    ''' </summary>
    <AssociationAttribute(Name:="ContractInvoice_ContractInvoiceTax", Storage:="_ContractInvoiceTaxes", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber")>
    Public Property ContractInvoiceTaxes() As EntitySet(Of ContractInvoiceTax)
        Get
            Return Me._ContractInvoiceTaxes
        End Get
        Set(ByVal value As EntitySet(Of ContractInvoiceTax))
            Me._ContractInvoiceTaxes.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' DeleteOnNull: setting Contract to Nothing makes LINQ to SQL delete this invoice on the next
    ''' submit instead of leaving it without a contract.
    ''' </summary>
    <AssociationAttribute(Name:="Contract_ContractInvoice", Storage:="_Contract", ThisKey:="ContractID", OtherKey:="ContractID", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property Contract() As Contract
        Get
            Return Me._Contract.Entity
        End Get
        Set(ByVal value As Contract)
            Dim previousValue As Contract = Me._Contract.Entity
            ' Also runs when the same value is assigned to a reference not yet loaded, so a first
            ' assignment always goes through.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Contract.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' Removes this invoice from the old contract's collection before pointing at the
                ' new one, keeping both sides consistent.
                If ((previousValue Is Nothing) = False) Then
                    Me._Contract.Entity = Nothing
                    previousValue.ContractInvoices.Remove(Me)
                End If
                Me._Contract.Entity = value
                If ((value Is Nothing) = False) Then
                    value.ContractInvoices.Add(Me)
                    ' Writes the backing field directly, bypassing the ContractID guard that would
                    ' throw now that a Contract is assigned.
                    Me._ContractID = value.ContractID
                Else
                    ' Without a contract the key falls back to 0.
                    Me._ContractID = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("Contract")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same association pattern for the delivery method; the number becomes 0 when it is set to
    ''' Nothing.
    ''' </summary>
    <AssociationAttribute(Name:="DeliveryMethod_ContractInvoice", Storage:="_DeliveryMethod", ThisKey:="DeliveryMethodNumber", OtherKey:="DeliveryMethodNumber", IsForeignKey:=True)>
    Public Property DeliveryMethod() As DELIVERYMETHOD
        Get
            Return Me._DeliveryMethod.Entity
        End Get
        Set(ByVal value As DELIVERYMETHOD)
            Dim previousValue As DELIVERYMETHOD = Me._DeliveryMethod.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._DeliveryMethod.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._DeliveryMethod.Entity = Nothing
                    previousValue.ContractInvoices.Remove(Me)
                End If
                Me._DeliveryMethod.Entity = value
                If ((value Is Nothing) = False) Then
                    value.ContractInvoices.Add(Me)
                    Me._DeliveryMethodNumber = value.DeliveryMethodNumber
                Else
                    Me._DeliveryMethodNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("DeliveryMethod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same association pattern for the delivery term.
    ''' </summary>
    <AssociationAttribute(Name:="DeliveryTerm_ContractInvoice", Storage:="_DeliveryTerm", ThisKey:="DeliveryTermNumber", OtherKey:="DeliveryTermNumber", IsForeignKey:=True)>
    Public Property DeliveryTerm() As DELIVERYTERM
        Get
            Return Me._DeliveryTerm.Entity
        End Get
        Set(ByVal value As DELIVERYTERM)
            Dim previousValue As DELIVERYTERM = Me._DeliveryTerm.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._DeliveryTerm.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._DeliveryTerm.Entity = Nothing
                    previousValue.ContractInvoices.Remove(Me)
                End If
                Me._DeliveryTerm.Entity = value
                If ((value Is Nothing) = False) Then
                    value.ContractInvoices.Add(Me)
                    Me._DeliveryTermNumber = value.DeliveryTermNumber
                Else
                    Me._DeliveryTermNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("DeliveryTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same association pattern for the invoice method.
    ''' </summary>
    <AssociationAttribute(Name:="InvoiceMethod_ContractInvoice", Storage:="_InvoiceMethod", ThisKey:="InvoiceMethodNumber", OtherKey:="InvoiceMethodNumber", IsForeignKey:=True)>
    Public Property InvoiceMethod() As InvoiceMethod
        Get
            Return Me._InvoiceMethod.Entity
        End Get
        Set(ByVal value As InvoiceMethod)
            Dim previousValue As InvoiceMethod = Me._InvoiceMethod.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._InvoiceMethod.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._InvoiceMethod.Entity = Nothing
                    previousValue.ContractInvoices.Remove(Me)
                End If
                Me._InvoiceMethod.Entity = value
                If ((value Is Nothing) = False) Then
                    value.ContractInvoices.Add(Me)
                    Me._InvoiceMethodNumber = value.InvoiceMethodNumber
                Else
                    Me._InvoiceMethodNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("InvoiceMethod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the payment term; once one is loaded, assigning a PaymentTerm object is the
    ''' way to change the term.
    ''' </summary>
    <AssociationAttribute(Name:="PaymentTerm_ContractInvoice", Storage:="_PaymentTerm", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber", IsForeignKey:=True)>
    Public Property PaymentTerm() As PaymentTerm
        Get
            Return Me._PaymentTerm.Entity
        End Get
        Set(ByVal value As PaymentTerm)
            Dim previousValue As PaymentTerm = Me._PaymentTerm.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._PaymentTerm.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._PaymentTerm.Entity = Nothing
                    previousValue.ContractInvoices.Remove(Me)
                End If
                Me._PaymentTerm.Entity = value
                If ((value Is Nothing) = False) Then
                    value.ContractInvoices.Add(Me)
                    Me._PaymentTermNumber = value.PaymentTermNumber
                Else
                    Me._PaymentTermNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("PaymentTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Seller is optional, so clearing it stores Nothing rather than 0.
    ''' </summary>
    <AssociationAttribute(Name:="Seller_ContractInvoice", Storage:="_Seller", ThisKey:="SellerNumber", OtherKey:="SellerNumber", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property Seller() As Seller
        Get
            Return Me._Seller.Entity
        End Get
        Set(ByVal value As Seller)
            Dim previousValue As Seller = Me._Seller.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Seller.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Seller.Entity = Nothing
                    previousValue.ContractInvoices.Remove(Me)
                End If
                Me._Seller.Entity = value
                If ((value Is Nothing) = False) Then
                    value.ContractInvoices.Add(Me)
                    Me._SellerNumber = value.SellerNumber
                Else
                    Me._SellerNumber = CType(Nothing, Integer?)
                End If
                Me.SendPropertyChanged("Seller")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Links to the Invoice whose number is in ContractInvoiceInvoiceNumber; ConvertToInvoice
    ''' assigns it.
    ''' </summary>
    <AssociationAttribute(Name:="Invoice_ContractInvoice", Storage:="_Invoice", ThisKey:="ContractInvoiceInvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property Invoice() As Invoice
        Get
            Return Me._Invoice.Entity
        End Get
        Set(ByVal value As Invoice)
            Dim previousValue As Invoice = Me._Invoice.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._Invoice.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._Invoice.Entity = Nothing
                    previousValue.ContractInvoices.Remove(Me)
                End If
                Me._Invoice.Entity = value
                If ((value Is Nothing) = False) Then
                    value.ContractInvoices.Add(Me)
                    ' The Invoice's number must already be set when this is assigned, because it
                    ' is copied into the link at this moment.
                    Me._ContractInvoiceInvoiceNumber = value.InvoiceNumber
                Else
                    Me._ContractInvoiceInvoiceNumber = CType(Nothing, Integer?)
                End If
                Me.SendPropertyChanged("Invoice")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised before every column change and every child add or remove, so change tracking can
    ''' capture the original values first.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Raised after the change with the property's name; this class's own handler reacts to
    ''' "SellerNumber".
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Me.PropertyChangedEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Called by the payments set on Add: points the payment back to this invoice.
    ''' </summary>
    Private Sub attach_ContractInvoicePayments(ByVal entity As ContractInvoicePayment)
        Me.SendPropertyChanging()
        entity.ContractInvoice = Me
    End Sub

    ''' <summary>
    ''' Called by the payments set on Remove: clears the payment's parent.
    ''' </summary>
    Private Sub detach_ContractInvoicePayments(ByVal entity As ContractInvoicePayment)
        Me.SendPropertyChanging()
        entity.ContractInvoice = Nothing
    End Sub

    ''' <summary>
    ''' Row counterpart of the payment handlers, run on Add and Remove of ContractInvoiceRows.
    ''' </summary>
    Private Sub attach_ContractInvoiceRows(ByVal entity As ContractInvoiceRow)
        Me.SendPropertyChanging()
        entity.ContractInvoice = Me
    End Sub

    Private Sub detach_ContractInvoiceRows(ByVal entity As ContractInvoiceRow)
        Me.SendPropertyChanging()
        entity.ContractInvoice = Nothing
    End Sub

    ''' <summary>
    ''' Tax counterpart, run on Add and Remove of ContractInvoiceTaxes.
    ''' </summary>
    Private Sub attach_ContractInvoiceTaxes(ByVal entity As ContractInvoiceTax)
        Me.SendPropertyChanging()
        entity.ContractInvoice = Me
    End Sub

    Private Sub detach_ContractInvoiceTaxes(ByVal entity As ContractInvoiceTax)
        Me.SendPropertyChanging()
        entity.ContractInvoice = Nothing
    End Sub

End Class
