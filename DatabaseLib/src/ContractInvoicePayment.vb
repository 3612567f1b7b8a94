' Maps one row of the invoice payments table for LINQ to SQL and raises change events before and
' after every column edit, so a data context can track and save the entity. The InvoiceNumber
' column and the ContractInvoice association describe the same link and are kept in step by their
' setters. The nested ImportedInvoicePayment holds one payment read from a fixed-width bank text
' file, matched to an invoice by its reference number. A caller can inspect InvoiceFound,
' ImportAccepted and InvoiceSumOpenAfter, then call ConvertToInvoicePayment to get an entity ready
' for insertion. A shared query returns an invoice's payments filtered by the penalty flag.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib
Imports CommonLib

<Table(Name:="dbo.ContractInvoicePayments")>
Public Class ContractInvoicePayment
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name is reused for every PropertyChanging event,
    ''' so raising it allocates nothing and never says which property changes.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _InvoicePaymentNumber As Integer
    Private _InvoiceNumber As Integer
    Private _InvoicePaymentDate As Date
    Private _InvoicePaymentSum As Decimal
    Private _BankAccountNumber As String
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    Private _EditDateTime As Nullable(Of Date)
    Private _EditUser As String
    Private _InvoicePaymentIsInvoicePenalty As Boolean
    ''' <summary>
    ''' Holds the related invoice for deferred loading. Whether it has been loaded or assigned
    ''' decides whether InvoiceNumber may still be set directly.
    ''' </summary>
    Private _ContractInvoice As EntityRef(Of ContractInvoice)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        MyBase.New()
        ' EntityRef is a structure, so this resets it to an empty reference with
        ' HasLoadedOrAssignedValue False, which leaves InvoiceNumber writable until an invoice is
        ' assigned.
        Me._ContractInvoice = CType(Nothing, EntityRef(Of ContractInvoice))
        OnCreated()
    End Sub

    Private Sub OnCreated()
        ' Goes through the property setter, so a new payment raises change events and starts with
        ' the current local date and time as its payment date.
        InvoicePaymentDate = Now
    End Sub

    ''' <summary>
    ''' The key is an identity column, so the value is produced by the database and read back into
    ''' this field after the insert.
    ''' </summary>
    <Column(Storage:="_InvoicePaymentNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePaymentNumber() As Integer
        Get
            Return Me._InvoicePaymentNumber
        End Get
        Set(value As Integer)
            If ((Me._InvoicePaymentNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePaymentNumber = value
                Me.SendPropertyChanged("InvoicePaymentNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceNumber() As Integer
        Get
            Return Me._InvoiceNumber
        End Get
        Set(value As Integer)
            If ((Me._InvoiceNumber = value) = False) Then
                ' Once the invoice reference holds an entity, the key may only change through the
                ' ContractInvoice property. Otherwise the column and the association could point
                ' at different invoices.
                If Me._ContractInvoice.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoicePaymentDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePaymentDate() As Date
        Get
            Return Me._InvoicePaymentDate
        End Get
        Set(value As Date)
            If ((Me._InvoicePaymentDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePaymentDate = value
                Me.SendPropertyChanged("InvoicePaymentDate")
            End If
        End Set
    End Property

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

    <Column(Storage:="_BankAccountNumber", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property BankAccountNumber() As String
        Get
            Return Me._BankAccountNumber
        End Get
        Set(value As String)
            If (String.Equals(Me._BankAccountNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._BankAccountNumber = value
                Me.SendPropertyChanged("BankAccountNumber")
            End If
        End Set
    End Property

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
            ' Nullable Equals treats two empty values as equal, so setting Nothing over Nothing
            ' raises no events.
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

    <Column(Storage:="_InvoicePaymentIsInvoicePenalty", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoicePaymentIsInvoicePenalty() As Boolean
        Get
            Return Me._InvoicePaymentIsInvoicePenalty
        End Get
        Set(value As Boolean)
            If ((Me._InvoicePaymentIsInvoicePenalty = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePaymentIsInvoicePenalty = value
                Me.SendPropertyChanged("InvoicePaymentIsInvoicePenalty")
            End If
        End Set
    End Property

    <Association(Name:="ContractInvoice_ContractInvoicePayment", Storage:="_ContractInvoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property ContractInvoice() As ContractInvoice
        Get
            Return Me._ContractInvoice.Entity
        End Get
        Set(value As ContractInvoice)
            Dim previousValue As ContractInvoice = Me._ContractInvoice.Entity
            ' The body also runs when the reference was never loaded or assigned, so even
            ' assigning Nothing marks it as assigned and locks InvoiceNumber from then on.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._ContractInvoice.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    ' The entity is cleared before leaving the old invoice's collection, so any
                    ' re-entrant set of this property during Remove finds nothing left to detach.
                    Me._ContractInvoice.Entity = Nothing
                    previousValue.ContractInvoicePayments.Remove(Me)
                End If
                Me._ContractInvoice.Entity = value
                If ((value Is Nothing) = False) Then
                    value.ContractInvoicePayments.Add(Me)
                    ' Written to the field rather than the property, because the InvoiceNumber
                    ' setter would throw now that the reference has a value. No separate
                    ' InvoiceNumber change event is raised.
                    Me._InvoiceNumber = value.InvoiceNumber
                Else
                    ' With no invoice the key drops to the Integer default of 0.
                    Me._InvoiceNumber = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("ContractInvoice")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#Region "Class ImportedInvoicePayment"
    ''' <summary>
    ''' Holds one imported payment and the invoice it matched. It is not mapped to a table and
    ''' raises no change events.
    ''' </summary>
    Public Class ImportedInvoicePayment
        Public Property Invoice As ContractInvoice
            Get
                Return Me.m_oInvoice
            End Get
            Set(ByVal value As ContractInvoice)
                Me.m_oInvoice = value
            End Set
        End Property

        Public ReadOnly Property InvoiceNumber As Integer
            Get
                ' The read-only invoice properties pass the invoice's value through. Without an
                ' invoice, Return Nothing yields the type's default: 0 for numbers, the minimum
                ' Date, or Nothing for strings.
                If Me.Invoice IsNot Nothing Then
                    Return Me.Invoice.InvoiceNumber
                End If
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InvoiceDate As Date
            Get
                If Me.Invoice IsNot Nothing Then
                    Return Me.Invoice.InvoiceDate
                End If
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InvoiceDueDate As Date
            Get
                If Me.Invoice IsNot Nothing Then
                    Return Me.Invoice.InvoiceDueDate
                End If
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InvoiceCustomerName1 As String
            Get
                If Me.Invoice IsNot Nothing Then
                    Return Me.Invoice.InvoiceCustomerName1
                End If
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InvoiceSumWithTaxes As Decimal
            Get
                If Me.Invoice IsNot Nothing Then
                    Return Me.Invoice.InvoiceSumWithTaxes
                End If
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InvoicePaymentSum As Decimal
            Get
                If Me.Invoice IsNot Nothing Then
                    Return Me.Invoice.InvoicePaymentSum
                End If
                Return Nothing
            End Get
        End Property

        Public Property InvoicePaymentBankAccountNumber As String
            Get
                Return Me.m_strInvoicePaymentBankAccountNumber
            End Get
            Set(value As String)
                Me.m_strInvoicePaymentBankAccountNumber = value
            End Set
        End Property

        Public ReadOnly Property InvoiceSumOpen As Decimal
            Get
                If Me.Invoice IsNot Nothing Then
                    Return Me.Invoice.InvoiceSumOpen
                End If
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InvoiceFound As Boolean
            Get
                ' True exactly when the reference lookup found an invoice. ConvertToInvoicePayment
                ' needs this to be True.
                Return (Me.Invoice IsNot Nothing)
            End Get
        End Property

        Public Property PaymentAmount As Decimal
            Get
                Return Me.m_dPaymentAmount
            End Get
            Set(value As Decimal)
                Me.m_dPaymentAmount = value
            End Set
        End Property

        Public Property PayerName As String
            Get
                Return Me.m_strPayerName
            End Get

            Set(value As String)
                Me.m_strPayerName = value

            End Set
        End Property

        Public Property PaymentDate As Date
            Get
                Return Me.m_dtPaymentDate
            End Get
            Set(value As Date)
                Me.m_dtPaymentDate = value
            End Set
        End Property

        Public Property ImportAccepted As Boolean
            Get
                Return Me.m_bImportAccepted
            End Get
            Set(value As Boolean)
                ' Acceptance can be switched on only while an invoice is attached. A True with no
                ' invoice is ignored silently, while False is always stored.
                If Me.Invoice IsNot Nothing AndAlso value = True Then
                    Me.m_bImportAccepted = value

                ElseIf value = False Then
                    Me.m_bImportAccepted = value
                End If

            End Set
        End Property

        Public ReadOnly Property InvoiceSumOpenAfter As Decimal
            Get
                If Me.Invoice IsNot Nothing Then
                    ' The amount still open once this payment is applied. For example, 150.00 open
                    ' minus a 40.00 payment gives 110.00, and an overpayment gives a negative
                    ' result.
                    Return Me.InvoiceSumOpen - Me.PaymentAmount
                End If
                Return Nothing
            End Get
        End Property

        Public Property ImportedInvoiceReference As String
            Get
                Return Me.m_strImportedInvoiceReference
            End Get
            Set(value As String)
                ' A numeric reference is truncated by Int and rewritten, which drops leading
                ' zeros, so "00012345" is stored as "12345". A non-numeric value is stored
                ' unchanged.
                If IsNumeric(value) Then
                    Me.m_strImportedInvoiceReference = Int(CDec(value)).ToString
                Else
                    Me.m_strImportedInvoiceReference = value
                End If


            End Set
        End Property

        Private m_oInvoice As ContractInvoice
        Private m_strInvoicePaymentBankAccountNumber As String
        Private m_dPaymentAmount As Decimal
        Private m_strPayerName As String
        Private m_dtPaymentDate As Date
        ''' <summary>
        ''' Starts as True, so a payment counts as accepted until the import finds no matching
        ''' invoice.
        ''' </summary>
        Private m_bImportAccepted As Boolean = True
        Private m_strImportedInvoiceReference As String

        Public Shared Function ImportFromTextFile(ByVal oDataContext As DatabaseDataContext, ByVal strTextFileLocation As String) As List(Of ImportedInvoicePayment)
            'tämän metodin avulla haetaan aineistosta maksun vastaantottajaan liittyvät tiedot. mikäli maksuaineisto on esim. XML tiedosto, tulee tähän luoda uusi metodi
            'oman metodin avulla sen kautta tuleva aineisto kooitaan yhteen listaan, joka palautetaan tästä rajapinnalla, jolloin se voi olla vaikka toinen rajapinta
            Dim oCompany As Company = Company.GetDefaultCompany(DatabaseDataContext.GetDatacontext(""))

            ' Rows are read in order and one entry is returned for each kept row, matched or not,
            ' so the caller sees the whole file.
            Dim oReturnArray As New List(Of ImportedInvoicePayment)
            Dim strRows() As String
            Dim strUsedArray As New List(Of String)
            Dim bExists As Boolean
            ' A missing file throws FileNotFoundException carrying the path instead of returning
            ' an empty list.
            bExists = My.Computer.FileSystem.FileExists(strTextFileLocation)
            If bExists Then
                Dim strFileString As String
                Dim strRow As String
                Dim strPhysicalPayerAccountNumber As String
                Dim strPaymentDateText As String

                strFileString = My.Computer.FileSystem.ReadAllText(strTextFileLocation)
                ' Rows are split on both CR and LF. The empty rows left between the two characters
                ' of CRLF line endings are ignored by the length check.
                strRows = ConvStr(strFileString, "").Split(New Char() {CChar(vbCr), CChar(vbLf)})
                For Each strRow In strRows
                    strRow = strRow.Trim
                    ' Only trimmed rows of at least 80 characters that begin with "3" count as
                    ' payment records. All other rows are dropped before parsing.
                    If strRow.Length >= 80 Then
                        If strRow(0) = "3" Then
                            strUsedArray.Add(strRow)
                        End If
                    End If
                Next
                For Each strUsedRow In strUsedArray
                    Dim oInvoicePayment As New ImportedInvoicePayment
                    ' Fields are read by fixed position: characters 1 to 14, the date at 15 to 20,
                    ' the reference at 43 to 62, the payer name at 63 to 74 and the amount at 77
                    ' to 86.
                    strPhysicalPayerAccountNumber = strUsedRow.Substring(1, 14)
                    strPaymentDateText = strUsedRow.Substring(15, 6)
                    Dim strReferenceNumberText As String
                    strReferenceNumberText = strUsedRow.Substring(43, 20)

                    Dim strPayerName As String
                    ' The 12-character payer name is not trimmed, so shorter names keep their
                    ' trailing spaces.
                    strPayerName = strUsedRow.Substring(63, 12)
                    Dim strPaymentAmountText As String


                    strPaymentAmountText = strUsedRow.Substring(77, 10)

                    Dim iPaymentEuros As Integer
                    ' The first eight digits of the amount field are whole euros and the last two
                    ' are cents. For example, "0000012345" gives 123 plus 45/100, which is 123.45.
                    iPaymentEuros = ConvInt(strPaymentAmountText.Substring(0, 8), CInt(0))
                    Dim dPaymentCents As Decimal
                    dPaymentCents = ConvDec(ConvInt(strPaymentAmountText.Substring(8, 2), 0) / 100, 0)
                    Dim dPaymentTotal As Decimal
                    dPaymentTotal = ConvDec(iPaymentEuros, 0) + dPaymentCents

                    oInvoicePayment.PayerName = strPayerName
                    oInvoicePayment.PaymentAmount = dPaymentTotal

                    ' The date must be exactly two digits each for year, month and day. Any other
                    ' text makes ParseExact throw, and that stops the whole import.
                    oInvoicePayment.PaymentDate = Date.ParseExact(strPaymentDateText, "yyMMdd", Globalization.CultureInfo.InvariantCulture)

                    ' The receiving account is not read from the file. Every payment gets the
                    ' default company's bank account number.
                    oInvoicePayment.InvoicePaymentBankAccountNumber = oCompany.BankAccountNumber
                    Dim iLastBegin As Integer = 0
                    Dim iIterator As Integer = 0

                    ' Finds the index of the first non-zero character so the zero padding can be
                    ' cut off. If the field is all zeros, the index stays 0 and the text is kept
                    ' whole.
                    For Each cLetter As Char In strReferenceNumberText
                        If cLetter <> "0" Then
                            iLastBegin = iIterator
                            Exit For
                        End If
                        iIterator += 1
                    Next
                    ' For example, "00000000000000012345" becomes "12345", the form passed to the
                    ' invoice lookup.
                    strReferenceNumberText = strReferenceNumberText.Substring(iLastBegin, strReferenceNumberText.Length - iLastBegin)
                    oInvoicePayment.ImportedInvoiceReference = strReferenceNumberText

                    oInvoicePayment.Invoice = ContractInvoice.GetRecordByInvoiceReference(oDataContext, strReferenceNumberText)
                    If oInvoicePayment.Invoice Is Nothing Then
                        ' Written to the field directly, because the ImportAccepted setter would
                        ' ignore nothing but True values when no invoice is attached. An unmatched
                        ' payment is still added to the result so it can be shown.
                        oInvoicePayment.m_bImportAccepted = False
                    End If
                    oReturnArray.Add(oInvoicePayment)

                Next
            Else
                Throw New IO.FileNotFoundException("Tiedostoa ei löydy", strTextFileLocation)
            End If

            Return oReturnArray
        End Function
        Public Shared Function ImportFromXMLFile(ByVal oDataContext As DatabaseDataContext, ByVal strXMLFileLocation As String) As List(Of ImportedInvoicePayment)
            Dim oReturnArray As New List(Of ImportedInvoicePayment)

            Dim ns As XNamespace = ""

            Dim el0 As XName = ns + "QuatevelShopXML"
            Dim el1 As XName = ns + "SalesOrders"
            Dim el1b As XName = ns + "SalesOrder"

            Dim doc As XDocument
            Dim root As XElement
            Dim salesorder As XElement
            Dim salesorderrow As XElement
            ' Walks the elements nested three levels deep under the named root element. The loop
            ' body adds no entries to the result.
            doc = XDocument.Load(strXMLFileLocation)
            For Each root In doc.Elements(el0)
                For Each salesorder In root.Elements(el1)
                    For Each salesorderrow In salesorder.Elements(el1b)

                    Next
                Next
            Next
            Return oReturnArray
        End Function

        ''' <summary>
        ''' Builds a new unsaved entity from the import. Invoice must not be Nothing, or reading its
        ''' InvoiceNumber throws NullReferenceException, so check InvoiceFound first.
        ''' </summary>
        Public Function ConvertToInvoicePayment() As ContractInvoicePayment
            Dim oInvoicePayment As New ContractInvoicePayment
            ' The key must be set before the association. In the reverse order the InvoiceNumber
            ' setter would throw ForeignKeyReferenceAlreadyHasValueException.
            oInvoicePayment.InvoiceNumber = Me.Invoice.InvoiceNumber
            oInvoicePayment.InvoicePaymentDate = Me.PaymentDate
            oInvoicePayment.InvoicePaymentSum = Me.PaymentAmount
            oInvoicePayment.BankAccountNumber = Me.InvoicePaymentBankAccountNumber
            ' Assigning the invoice also adds the new payment to that invoice's payments
            ' collection and sets the key again to the same number.
            oInvoicePayment.ContractInvoice = Me.Invoice
            Return oInvoicePayment
        End Function


    End Class
#End Region

    ''' <summary>
    ''' The query runs over the invoice's own payment collection and is deferred, so it shows the
    ''' collection as it is when enumerated. Payments come back with the same penalty flag as the
    ''' one given.
    ''' </summary>
    Public Shared Function GetInvoicePaymentsOfInvoice(ByRef oInvoice As ContractInvoice, ByVal bInvoicePaymentIsInvoicePenalty As Boolean) As IEnumerable(Of ContractInvoicePayment)
        Return (From i In oInvoice.ContractInvoicePayments
                Where i.InvoicePaymentIsInvoicePenalty = bInvoicePaymentIsInvoicePenalty)

    End Function


End Class
