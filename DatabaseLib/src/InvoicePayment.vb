' Maps rows of dbo.InvoicePayments to LINQ to SQL entities and stages payments read from bank
' files before they become such rows. Each column setter acts only when the value really changes:
' it raises PropertyChanging, stores the field, then raises PropertyChanged, and the DataContext
' uses this to track edits. The Invoice association keeps InvoiceNumber and the parent invoice's
' InvoicePayments collection in step with the assigned entity. The nested ImportedInvoicePayment
' parses fixed-width payment lines into staging records and matches each one to an invoice by
' reference. ConvertToInvoicePayment then turns a matched record into a new InvoicePayment
' attached to that invoice.
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports System.Data.Linq
Imports CommonLib.Conversions

<System.Data.Linq.Mapping.Table(Name:="dbo.InvoicePayments")> _
Public Class InvoicePayment
  Inherits BaseLinqLib.cBaseLinq
  Implements System.ComponentModel.INotifyPropertyChanging
  Implements System.ComponentModel.INotifyPropertyChanged

#Region "Private Fields"

  Private _InvoicePaymentNumber As Integer
  Private _InvoiceNumber As Integer
  Private _InvoicePaymentDate As Date
  Private _InvoicePaymentSum As Decimal
  Private _BankAccountNumber As String
  Private _CreatedDateTime As Date
  Private _CreatedUser As String
  Private _EditDateTime As System.Nullable(Of Date)
  Private _EditUser As String
  Private _InvoicePaymentIsInvoicePenalty As Boolean
  ''' <summary>
  ''' Holds the parent invoice, loaded lazily or assigned. Once it has a loaded or assigned value,
  ''' the InvoiceNumber setter refuses changes.
  ''' </summary>
  Private _Invoice As EntityRef(Of Invoice)

#End Region
  Public Sub New()
    MyBase.New
    Me._Invoice = New EntityRef(Of Invoice)
    ' Runs after the EntityRef exists, so the defaults set in OnCreated go through the normal
    ' change-notifying setters.
    Me.OnCreated
  End Sub

  ''' <summary>
  ''' This is an identity primary key. AutoSync OnInsert makes LINQ to SQL read the generated number
  ''' back into this property after the row is inserted, so it stays 0 on a new object until then.
  ''' </summary>
  <System.Data.Linq.Mapping.Column(Storage:="_InvoicePaymentNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)> _
  Public Property InvoicePaymentNumber() As Integer
    Get
      Return Me._InvoicePaymentNumber
    End Get
    Set
      If ((Me._InvoicePaymentNumber = Value)  _
            = false) Then
        Me.SendPropertyChanging
        Me._InvoicePaymentNumber = Value
        Me.SendPropertyChanged("InvoicePaymentNumber")
      End If
    End Set
  End Property

  <System.Data.Linq.Mapping.Column(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
  Public Property InvoiceNumber() As Integer
    Get
      Return Me._InvoiceNumber
    End Get
    Set
      If ((Me._InvoiceNumber = Value)  _
            = false) Then
        ' After the Invoice reference has been loaded or assigned, the foreign key may only change
        ' by assigning Invoice. That setter writes _InvoiceNumber directly and so never reaches
        ' this check.
        If Me._Invoice.HasLoadedOrAssignedValue Then
          Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
        End If
        Me.SendPropertyChanging
        Me._InvoiceNumber = Value
        Me.SendPropertyChanged("InvoiceNumber")
      End If
    End Set
  End Property

  <System.Data.Linq.Mapping.Column(Storage:="_InvoicePaymentDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
  Public Property InvoicePaymentDate() As Date
    Get
      Return Me._InvoicePaymentDate
    End Get
    Set
      ' DateTime.Compare compares ticks only, so two values that differ only in Kind count as
      ' equal and raise no events.
      If (DateTime.Compare(Me._InvoicePaymentDate, Value) <> 0) Then
        Me.SendPropertyChanging
        Me._InvoicePaymentDate = Value
        Me.SendPropertyChanged("InvoicePaymentDate")
      End If
    End Set
  End Property

  <System.Data.Linq.Mapping.Column(Storage:="_InvoicePaymentSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
  Public Property InvoicePaymentSum() As Decimal
    Get
      Return Me._InvoicePaymentSum
    End Get
    Set
      ' Decimal.Compare ignores scale, so replacing 1.0 with 1.00 raises no change events and
      ' leaves the field unchanged.
      If (Decimal.Compare(Me._InvoicePaymentSum, Value) <> 0) Then
        Me.SendPropertyChanging
        Me._InvoicePaymentSum = Value
        Me.SendPropertyChanged("InvoicePaymentSum")
      End If
    End Set
  End Property

  <System.Data.Linq.Mapping.Column(Storage:="_BankAccountNumber", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
  Public Property BankAccountNumber() As String
    Get
      Return Me._BankAccountNumber
    End Get
    Set
      ' The shared String.Equals accepts Nothing on either side, so changing from Nothing to
      ' Nothing raises nothing, while changing Nothing to an empty string counts as a change.
      If (String.Equals(Me._BankAccountNumber, Value) = false) Then
        Me.SendPropertyChanging
        Me._BankAccountNumber = Value
        Me.SendPropertyChanged("BankAccountNumber")
      End If
    End Set
  End Property

  ''' <summary>
  ''' IsDbGenerated means LINQ to SQL leaves this column out of inserts and takes the database's
  ''' value, so a value set here before insert is not written.
  ''' </summary>
  <System.Data.Linq.Mapping.Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)> _
  Public Property CreatedDateTime() As Date
    Get
      Return Me._CreatedDateTime
    End Get
    Set
      If (DateTime.Compare(Me._CreatedDateTime, Value) <> 0) Then
        Me.SendPropertyChanging
        Me._CreatedDateTime = Value
        Me.SendPropertyChanged("CreatedDateTime")
      End If
    End Set
  End Property

  ''' <summary>
  ''' This is generated by the database in the same way as CreatedDateTime, so the insert does not
  ''' supply it.
  ''' </summary>
  <System.Data.Linq.Mapping.Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=false, IsDbGenerated:=true, UpdateCheck:=UpdateCheck.Never)> _
  Public Property CreatedUser() As String
    Get
      Return Me._CreatedUser
    End Get
    Set
      If (String.Equals(Me._CreatedUser, Value) = false) Then
        Me.SendPropertyChanging
        Me._CreatedUser = Value
        Me.SendPropertyChanged("CreatedUser")
      End If
    End Set
  End Property

  <System.Data.Linq.Mapping.Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
  Public Property EditDateTime() As System.Nullable(Of Date)
    Get
      Return Me._EditDateTime
    End Get
    Set
      ' Nullable.Equals treats two empty values as equal, and an empty value and a date as
      ' different.
      If (Me._EditDateTime.Equals(Value) = false) Then
        Me.SendPropertyChanging
        Me._EditDateTime = Value
        Me.SendPropertyChanged("EditDateTime")
      End If
    End Set
  End Property

  <System.Data.Linq.Mapping.Column(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
  Public Property EditUser() As String
    Get
      Return Me._EditUser
    End Get
    Set
      If (String.Equals(Me._EditUser, Value) = false) Then
        Me.SendPropertyChanging
        Me._EditUser = Value
        Me.SendPropertyChanged("EditUser")
      End If
    End Set
  End Property

  <System.Data.Linq.Mapping.Column(Storage:="_InvoicePaymentIsInvoicePenalty", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
  Public Property InvoicePaymentIsInvoicePenalty() As Boolean
    Get
      Return Me._InvoicePaymentIsInvoicePenalty
    End Get
    Set
      If ((Me._InvoicePaymentIsInvoicePenalty = Value)  _
            = false) Then
        Me.SendPropertyChanging
        Me._InvoicePaymentIsInvoicePenalty = Value
        Me.SendPropertyChanged("InvoicePaymentIsInvoicePenalty")
      End If
    End Set
  End Property

  ''' <summary>
  ''' With DeleteOnNull set, a payment whose Invoice is set to Nothing is scheduled for deletion on
  ''' SubmitChanges rather than left orphaned. DeleteRule only describes the database cascade.
  ''' </summary>
  <System.Data.Linq.Mapping.Association(Name:="Invoice_InvoicePayment", Storage:="_Invoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=true, DeleteRule:="CASCADE", DeleteOnNull:=true)> _
  Public Property Invoice() As Invoice
    Get
      Return Me._Invoice.Entity
    End Get
    Set
      Dim previousValue As Invoice = Me._Invoice.Entity
      ' The second condition lets the first assignment go through even when it equals the current
      ' empty entity, for example assigning Nothing before anything was loaded.
      If ((Object.Equals(previousValue, Value)  _
            = false)  _
            OrElse (Me._Invoice.HasLoadedOrAssignedValue = false)) Then
        Me.SendPropertyChanging
        ' The reference is cleared before the payment leaves the old invoice's InvoicePayments, so
        ' the old parent and this payment are detached in both directions before the new link is
        ' made.
        If (Not (previousValue) Is Nothing) Then
          Me._Invoice.Entity = Nothing
          previousValue.InvoicePayments.Remove(Me)
        End If
        Me._Invoice.Entity = Value
        If (Not (Value) Is Nothing) Then
          Value.InvoicePayments.Add(Me)
          ' The key is copied from the entity, so assigning an invoice whose number is 42 sets
          ' InvoiceNumber to 42. Clearing the invoice resets it to 0 without going through the
          ' guarded InvoiceNumber setter.
          Me._InvoiceNumber = Value.InvoiceNumber
        Else
          Me._InvoiceNumber = CType(Nothing, Integer)
        End If
        Me.SendPropertyChanged("Invoice")
      End If
    End Set
  End Property

  Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

  Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

  ''' <summary>
  ''' One argument object with an empty property name is shared by all instances. Listeners of
  ''' PropertyChanging are told that something will change but not which property.
  ''' </summary>
  Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

  Protected Overridable Sub SendPropertyChanging()
    ' Events are raised only when a handler is attached, and PropertyChangingEvent is the event's
    ' backing delegate.
    If ((Not (Me.PropertyChangingEvent) Is Nothing) _
          = true) Then
      RaiseEvent PropertyChanging(Me, InvoicePayment.emptyChangingEventArgs)
    End If
  End Sub

  Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
    If ((Not (Me.PropertyChangedEvent) Is Nothing) _
          = true) Then
      RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End If
  End Sub

  Private Sub OnCreated()
    ' Every new payment starts dated with the current moment. The Date column type keeps only the
    ' calendar date when the row is stored.
    Me.InvoicePaymentDate = Now
  End Sub

  ''' <summary>
  ''' The Where clause filters the invoice's already loaded or lazily loaded payments in memory. The
  ''' query is deferred, so it reads the collection when enumerated, not when this returns.
  ''' </summary>
  Public Shared Function GetInvoicePaymentsOfInvoice(ByRef oInvoice As Invoice, bInvoicePaymentIsInvoicePenalty As Boolean) As IEnumerable(Of InvoicePayment)
    Return (From i In oInvoice.InvoicePayments Where i.InvoicePaymentIsInvoicePenalty = bInvoicePaymentIsInvoicePenalty)
  End Function

  ''' <summary>
  ''' Staging record for one payment line from a bank file. Its invoice-derived read-only properties
  ''' fall back to the type's default when no invoice was matched.
  ''' </summary>
  Public Class ImportedInvoicePayment
    Private m_oInvoice As Invoice
    Private m_strInvoicePaymentBankAccountNumber As String
    Private m_dPaymentAmount As Decimal
    Private m_strPayerName As String
    Private m_dtPaymentDate As Date
    Private m_bImportAccepted As Boolean = True
    Private m_strImportedInvoiceReference As String

    Public Property Invoice As Invoice
      Get
        Return m_oInvoice
      End Get
      Set(value As Invoice)
        m_oInvoice = value
      End Set
    End Property

    Public ReadOnly Property InvoiceNumber As Integer
      Get
        If Me.Invoice IsNot Nothing Then
          Return Me.Invoice.InvoiceNumber
        Else
          ' Nothing converted to Integer is 0, so an unmatched record reports invoice number 0.
          Return Nothing
        End If
      End Get
    End Property

    Public ReadOnly Property InvoiceDate As Date
      Get
        If Me.Invoice IsNot Nothing Then
          Return Me.Invoice.InvoiceDate
        Else
          ' For a Date, Nothing becomes Date.MinValue, which is the first of January of year 1.
          Return Nothing
        End If
      End Get
    End Property

    Public ReadOnly Property InvoiceDueDate As Date
      Get
        If Me.Invoice IsNot Nothing Then
          Return Me.Invoice.InvoiceDueDate
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public ReadOnly Property InvoiceCustomerName1 As String
      Get
        If Me.Invoice IsNot Nothing Then
          Return Me.Invoice.InvoiceCustomerName1
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public ReadOnly Property InvoiceSumWithTaxes As Decimal
      Get
        If Me.Invoice IsNot Nothing Then
          Return Me.Invoice.InvoiceSumWithTaxes
        Else
          ' For a Decimal, Nothing becomes 0, and the same holds for the other sum properties
          ' below.
          Return Nothing
        End If
      End Get
    End Property

    Public ReadOnly Property InvoicePaymentSum As Decimal
      Get
        If Me.Invoice IsNot Nothing Then
          Return Me.Invoice.InvoicePaymentSum
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Property InvoicePaymentBankAccountNumber As String
      Get
        Return m_strInvoicePaymentBankAccountNumber
      End Get
      Set(value As String)
        m_strInvoicePaymentBankAccountNumber = value
      End Set
    End Property

    Public ReadOnly Property InvoiceSumOpen As Decimal
      Get
        If Me.Invoice IsNot Nothing Then
          Return Me.Invoice.InvoiceSumOpen
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public ReadOnly Property InvoiceFound As Boolean
      Get
        Return (Me.Invoice IsNot Nothing)
      End Get
    End Property

    Public Property PaymentAmount As Decimal
      Get
        Return m_dPaymentAmount
      End Get
      Set(value As Decimal)
        m_dPaymentAmount = value
      End Set
    End Property

    Public Property PayerName As String
      Get
        Return m_strPayerName
      End Get
      Set(value As String)
        m_strPayerName = value
      End Set
    End Property

    Public Property PaymentDate As Date
      Get
        Return m_dtPaymentDate
      End Get
      Set(value As Date)
        m_dtPaymentDate = value
      End Set
    End Property

    Public Property ImportAccepted As Boolean
      Get
        Return m_bImportAccepted
      End Get
      Set(value As Boolean)
        ' True is stored only when an invoice is matched, and False is always stored, so a record
        ' without an invoice cannot be marked accepted through this property.
        If Me.Invoice Is Nothing = False AndAlso value = True Then
          m_bImportAccepted = value
        ElseIf value = False Then
          m_bImportAccepted = value
        End If
      End Set
    End Property

    Public ReadOnly Property InvoiceSumOpenAfter As Decimal
      Get
        If Me.Invoice IsNot Nothing Then
          ' With 100.00 open and a payment of 30.00 this gives 70.00. An overpayment gives a
          ' negative value.
          Return Me.InvoiceSumOpen - Me.PaymentAmount
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Property ImportedInvoiceReference As String
      Get
        Return m_strImportedInvoiceReference
      End Get
      Set(value As String)
        ' Numeric text is normalised through Decimal and Int, so "00012345" is stored as "12345"
        ' and any fractional part is dropped. Other text is kept with every apostrophe removed.
        If IsNumeric(value) Then
          m_strImportedInvoiceReference = Int(CDec(value)).ToString
        Else
          m_strImportedInvoiceReference = Replace(value, "'", "")
        End If
      End Set
    End Property

    Public Shared Function ImportDomesticPaymentFromTextFile(oDataContext As DatabaseDataContext,
                                                             strTextFileLocation As String) As List(Of ImportedInvoicePayment)
      ' The company whose bank account is stamped on each record is fetched through a context from
      ' DatabaseDataContext.GetDatacontext, not through oDataContext.
      Dim oCompany As Company = Company.GetDefaultCompany(DatabaseDataContext.GetDatacontext(""))
      Dim lstImportedPaymentRecords As New List(Of ImportedInvoicePayment)
      Dim lstDomesticPaymentRecordsToImport As New List(Of String)
      Dim strFileContents As String
      Dim arrLines() As String
      If My.Computer.FileSystem.FileExists(strTextFileLocation) Then
        strFileContents = My.Computer.FileSystem.ReadAllText(strTextFileLocation)
        ' Lines are split on both CR and LF. The empty pieces left between the two characters of
        ' a CRLF pair are skipped by the length check below.
        arrLines = ConvStr(strFileContents).Split(New Char() {CChar(vbCr), CChar(vbLf)})
        For Each strLine As String In arrLines
          strLine = strLine.Trim
          ' Only lines whose first character is "3" and that are at least 80 characters long after
          ' trimming count as payment records. Every other line is ignored.
          If strLine.Length >= 80 AndAlso strLine.Chars(0) = "3" Then
            lstDomesticPaymentRecordsToImport.Add(strLine)
          End If
        Next
        For Each strPaymentLine As String In lstDomesticPaymentRecordsToImport
          Dim oResult As New ImportedInvoicePayment
          Dim strPhysicalPayerAccountNumber As String
          Dim strPaymentDateText As String
          Dim strReferenceNumberText As String
          Dim strPaymentAmountText As String
          Dim dPaymentAmountInteger As Integer
          Dim dPaymentAmountDecimals As Decimal
          Dim dPaymentAmountTotal As Decimal
          Dim strPayerName As String
          ' The fixed columns are zero-based: characters 1 to 14, then 15 to 20 for the yyMMdd
          ' date, and 43 to 62 for the reference.
          strPhysicalPayerAccountNumber = strPaymentLine.Substring(1, 14)
          strPaymentDateText = strPaymentLine.Substring(15, 6)
          strReferenceNumberText = strPaymentLine.Substring(43, 20)
          Dim intZeroSearch As Integer = 0
          Dim intIndex As Integer = 0
          ' Finds the first character that is not "0". If every character is "0", intZeroSearch
          ' stays 0 and the text is kept whole. For example "00000000000012345678" becomes
          ' "12345678".
          For Each chr As Char In strReferenceNumberText
            If chr <> "0" Then
              intZeroSearch = intIndex
              Exit For
            End If
            intIndex = intIndex + 1
          Next
          strReferenceNumberText = strReferenceNumberText.Substring(intZeroSearch, strReferenceNumberText.Length - intZeroSearch)
          oResult.ImportedInvoiceReference = strReferenceNumberText
          strPayerName = strPaymentLine.Substring(63, 12)
          strPaymentAmountText = strPaymentLine.Substring(77, 10)
          ' The ten-character amount field is eight whole-unit digits followed by two cent digits.
          ' For "0000012345", ConvInt of "00000123" gives 123 and ConvInt of "45" divided by 100
          ' gives 0.45, for a total of 123.45.
          dPaymentAmountInteger = ConvInt(strPaymentAmountText.Substring(0, 8))
          dPaymentAmountDecimals = ConvDec(ConvInt(strPaymentAmountText.Substring(8, 2)) / 100)
          dPaymentAmountTotal = ConvDec(dPaymentAmountInteger) + dPaymentAmountDecimals
          oResult.PayerName = strPayerName
          oResult.PaymentAmount = dPaymentAmountTotal
          ' ParseExact with the invariant culture needs exactly six digits in yyMMdd order. An
          ' invalid date throws FormatException, which ends the whole import without returning any
          ' records.
          oResult.PaymentDate = Date.ParseExact(strPaymentDateText, "yyMMdd", System.Globalization.CultureInfo.InvariantCulture)
          ' The account recorded is the company's own account from its default record, not the
          ' payer's account.
          oResult.InvoicePaymentBankAccountNumber = oCompany.BankAccountNumber
          ' The lookup uses the zero-stripped reference text itself, not the normalised
          ' ImportedInvoiceReference.
          oResult.Invoice = Invoice.GetRecordByInvoiceReference(oDataContext, strReferenceNumberText)
          If oResult.Invoice Is Nothing Then
            ' The field is set directly because the record starts accepted by default. Unmatched
            ' records stay in the result so a caller can show them.
            oResult.m_bImportAccepted = False
          End If
          lstImportedPaymentRecords.Add(oResult)
        Next
      Else
        Throw New IO.FileNotFoundException("Tiedostoa ei löydy", strTextFileLocation)
      End If
      Return lstImportedPaymentRecords
    End Function

    Public Shared Function ImportFromXMLFile(oDataContext As DatabaseDataContext,
                                             strXMLFileLocation As String) As List(Of ImportedInvoicePayment)
      Dim lstPayments As New List(Of ImportedInvoicePayment)
      Dim oXMLDoc As System.Xml.Linq.XDocument
      Dim nsDefault As System.Xml.Linq.XNamespace = ""
      Dim elemRoot, elemSalesOrders, elemSalesOrder As System.Xml.Linq.XElement
      Dim rootElemName As System.Xml.Linq.XName = nsDefault + "QuatevelShopXML"
      Dim tagSalesOrders As System.Xml.Linq.XName = nsDefault + "SalesOrders"
      Dim tagSalesOrder As System.Xml.Linq.XName = nsDefault + "SalesOrder"
      oXMLDoc = System.Xml.Linq.XDocument.Load(strXMLFileLocation)
      For Each elemRoot In oXMLDoc.Elements(rootElemName)
        For Each elemSalesOrders In elemRoot.Elements(tagSalesOrders)
          For Each elemSalesOrder In elemSalesOrders.Elements(tagSalesOrder)
          Next
        Next
      Next
      Return lstPayments
    End Function

    Public Shared Function ImportTITOFile(oDataContext As DatabaseDataContext,
                                          strTextFileLocation As String) As List(Of ImportedInvoicePayment)
      Dim oCompany As Company = Company.GetDefaultCompany(DatabaseDataContext.GetDatacontext(""))
      Dim lstImportedPaymentRecords As New List(Of ImportedInvoicePayment)
      Dim lstTITOPaymentRecordsToImport As New List(Of String)
      Dim strFileContents As String
      Dim arrLines() As String
      If My.Computer.FileSystem.FileExists(strTextFileLocation) Then
        strFileContents = My.Computer.FileSystem.ReadAllText(strTextFileLocation)
        arrLines = ConvStr(strFileContents).Split(New Char() {CChar(vbCr), CChar(vbLf)})
        Dim lstPrefixes As New List(Of String)
        ' The prefix list allows more record types to be accepted by adding entries. Currently
        ' only lines starting with "T10" that are at least 80 characters long are taken.
        lstPrefixes.Add("T10")
        For Each strLine As String In arrLines
          strLine = strLine.Trim
          If strLine.Length >= 80 Then
            For Each strPrefix As String In lstPrefixes
              If strLine.StartsWith(strPrefix) Then
                lstTITOPaymentRecordsToImport.Add(strLine)
              End If
            Next
          End If
        Next
        For Each strPaymentLine As String In lstTITOPaymentRecordsToImport
          Dim oResult As New ImportedInvoicePayment
          Dim strPaymentDateText As String
          Dim strReferenceNumberText As String
          Dim strSumCents, strSumAmountText As String
          Dim dPaymentAmountInteger As Integer
          Dim dPaymentAmountDecimals As Decimal
          Dim dPaymentAmountTotal As Decimal
          Dim strPayerName As String
          ' Padding to 179 characters means the reference slice from 159 to 178 never runs past
          ' the end of a shorter line. Missing columns become spaces, and Trim removes them.
          strPaymentLine = strPaymentLine.PadRight(179)
          strPaymentDateText = strPaymentLine.Substring(30, 6)
          strReferenceNumberText = strPaymentLine.Substring(159, 20).Trim
          Dim intZeroSearch As Integer = 0
          Dim intIndex As Integer = 0
          For Each chr As Char In strReferenceNumberText
            If chr <> "0" Then
              intZeroSearch = intIndex
              Exit For
            End If
            intIndex = intIndex + 1
          Next
          strReferenceNumberText = strReferenceNumberText.Substring(intZeroSearch, strReferenceNumberText.Length - intZeroSearch)
          oResult.ImportedInvoiceReference = strReferenceNumberText
          strPayerName = strPaymentLine.Substring(108, 35).Trim
          strSumAmountText = strPaymentLine.Substring(87, 19)
          ' The first character of the 19-character amount field is reused in front of the two
          ' cent digits.
          strSumCents = strSumAmountText.Substring(0, 1)
          ' With "0000000000000012345", the first 17 characters give 123 and "0" & "45" gives
          ' 45/100, so the total is 123.45.
          dPaymentAmountInteger = ConvInt(strSumAmountText.Substring(0, 17))
          dPaymentAmountDecimals = ConvDec(ConvInt(strSumCents & strSumAmountText.Substring(17, 2)) / 100)
          dPaymentAmountTotal = ConvDec(dPaymentAmountInteger) + dPaymentAmountDecimals
          oResult.PayerName = strPayerName
          oResult.PaymentAmount = dPaymentAmountTotal
          oResult.PaymentDate = Date.ParseExact(strPaymentDateText, "yyMMdd", System.Globalization.CultureInfo.InvariantCulture)
          oResult.InvoicePaymentBankAccountNumber = oCompany.BankAccountNumber
          oResult.Invoice = Invoice.GetRecordByInvoiceReference(oDataContext, strReferenceNumberText)
          If oResult.Invoice Is Nothing Then
            oResult.m_bImportAccepted = False
          End If
          lstImportedPaymentRecords.Add(oResult)
        Next
      Else
        Throw New IO.FileNotFoundException("Tiedostoa ei löydy", strTextFileLocation)
      End If
      Return lstImportedPaymentRecords
    End Function

    Public Function ConvertToInvoicePayment() As InvoicePayment
      Dim oResult As New InvoicePayment
      ' Needs a matched invoice and fails on Me.Invoice when none is set. InvoiceNumber is
      ' assigned while the new entity's Invoice reference is still empty, because its setter
      ' throws once that reference has a value.
      oResult.InvoiceNumber = Me.Invoice.InvoiceNumber
      oResult.InvoicePaymentDate = Me.PaymentDate
      oResult.InvoicePaymentSum = Me.PaymentAmount
      oResult.BankAccountNumber = Me.InvoicePaymentBankAccountNumber
      ' Assigning the invoice also adds the new payment to the invoice's InvoicePayments. The
      ' penalty flag keeps its False default, and the date set in OnCreated is replaced by the
      ' file's payment date.
      oResult.Invoice = Me.Invoice
      Return oResult
    End Function
  End Class

End Class
