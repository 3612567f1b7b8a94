''' <summary>
''' Holds one customer's account, billing-address and pricing fields and writes a list of such
''' customers into a single QuatevelShopXML file. Callers fill the properties, then pass the list to
''' the shared WriteDocument, which builds the whole tree in memory and saves it in one step. Inside
''' WriteDocument, fCreateCustomer turns each customer into a customer element with its children in
''' a fixed order, and it calls fCreateText for the notes. Both lambdas assign to element variables
''' declared once in the enclosing method. Every element is created in the empty namespace, so the
''' output carries no namespace declaration.
''' </summary>
Public Class QuatevelCustomer

  Private m_iRemoteUserID As Integer
  ''' <summary>
  ''' Texts starts as an empty list, so a customer with no notes still gets an empty texts element.
  ''' If it is set to Nothing, the query in fCreateCustomer throws when it is enumerated.
  ''' </summary>
  Private m_lstTexts As New List(Of String)
  Private m_iBillingAddressID As Integer
  Private m_bActive As Boolean
  Private m_strCompany As String
  Private m_strCompany2 As String
  Private m_strBillStreet As String
  Private m_strBillStreet2 As String
  Private m_strBillPostCode As String
  Private m_strBillCity As String
  Private m_strBillCountry As String
  Private m_strPhone As String
  ''' <summary>
  ''' Group is nullable. When it has no value, the group element is written empty, because a
  ''' valueless Integer? boxes to Nothing and XElement ignores Nothing content.
  ''' </summary>
  Private m_strGroup As Integer?
  Private m_strTax As String
  Private m_strPricelist As String

  Public Property RemoteUserID() As Integer
    Get
      Return m_iRemoteUserID
    End Get
    Set(ByVal value As Integer)
      m_iRemoteUserID = value
    End Set
  End Property

  Public Property Texts() As List(Of String)
    Get
      Return m_lstTexts
    End Get
    Set(ByVal value As List(Of String))
      m_lstTexts = value
    End Set
  End Property

  Public Property BillingAddressID() As Integer
    Get
      Return m_iBillingAddressID
    End Get
    Set(ByVal value As Integer)
      m_iBillingAddressID = value
    End Set
  End Property

  Public Property Active() As Boolean
    Get
      Return m_bActive
    End Get
    Set(ByVal value As Boolean)
      m_bActive = value
    End Set
  End Property

  Public Property Company() As String
    Get
      Return m_strCompany
    End Get
    Set(value As String)
      m_strCompany = value
    End Set
  End Property

  Public Property Company2() As String
    Get
      Return m_strCompany2
    End Get
    Set(value As String)
      m_strCompany2 = value
    End Set
  End Property

  Public Property BillStreet() As String
    Get
      Return m_strBillStreet
    End Get
    Set(value As String)
      m_strBillStreet = value
    End Set
  End Property

  Public Property BillStreet2() As String
    Get
      Return m_strBillStreet2
    End Get
    Set(value As String)
      m_strBillStreet2 = value
    End Set
  End Property

  Public Property BillPostCode() As String
    Get
      Return m_strBillPostCode
    End Get
    Set(value As String)
      m_strBillPostCode = value
    End Set
  End Property

  Public Property BillCity() As String
    Get
      Return m_strBillCity
    End Get
    Set(value As String)
      m_strBillCity = value
    End Set
  End Property

  Public Property BillCountry() As String
    Get
      Return m_strBillCountry
    End Get
    Set(value As String)
      m_strBillCountry = value
    End Set
  End Property

  Public Property Phone() As String
    Get
      Return m_strPhone
    End Get
    Set(value As String)
      m_strPhone = value
    End Set
  End Property

  Public Property Group() As Integer?
    Get
      Return m_strGroup
    End Get
    Set(value As Integer?)
      m_strGroup = value
    End Set
  End Property

  Public Property Tax() As String
    Get
      Return m_strTax
    End Get
    Set(value As String)
      m_strTax = value
    End Set
  End Property

  Public Property Pricelist() As String
    Get
      Return m_strPricelist
    End Get
    Set(value As String)
      m_strPricelist = value
    End Set
  End Property

  ''' <summary>
  ''' Builds the root element with LSSite, LSTimeStamp and LSCustomers children in that order.
  ''' Customers appear in list order, and an empty list gives an empty LSCustomers element.
  ''' </summary>
  Public Shared Sub WriteDocument(ByVal lstQuatevelCustomers As List(Of QuatevelCustomer),
                                  ByVal strTargetFileLocation As String)
    ' With an empty namespace, xns + "name" yields a plain local name, so names such as
    ' "bill.street" are written exactly as given.
    Dim xns As XNamespace = ""

    Dim xdoc As XElement

    ' Both lambdas share these variables through closure. Reuse is harmless only because each
    ' lambda adds every new element to its parent before the same variable is assigned again.
    Dim QuatevelShopXMLElement As XElement
    Dim LSSiteElement As XElement
    Dim LSTimeStampElement As XElement
    Dim LSCustomersElement As XElement
    Dim CustomerElement As XElement
    Dim RemoteUserIDElement As XElement
    Dim TextsElement As XElement
    Dim TextElement As XElement
    Dim NoteElement As XElement
    Dim BillingAddressIDElement As XElement
    Dim ActiveElement As XElement
    Dim CompanyElement As XElement
    Dim Company2Element As XElement
    Dim BillStreetElement As XElement
    Dim BillStreet2Element As XElement
    Dim BillPostCodeElement As XElement
    Dim BillCityElement As XElement
    Dim BillCountryElement As XElement
    Dim PhoneElement As XElement
    Dim GroupElement As XElement
    Dim TaxElement As XElement
    Dim PricelistElement As XElement
    Dim ExtraInfoElement As XElement

    ' Wraps one note string as text/note, passing it through ConversionCommon.CleanString first.
    ' Each call overwrites TextElement and NoteElement.
    Dim fCreateText As Func(Of String, XElement) =
      Function(customer_text As String) As XElement
        TextElement = New XElement(xns + "text")
        NoteElement = New XElement(xns + "note", ConversionCommon.CleanString(customer_text))
        TextElement.Add(NoteElement)
        Return TextElement
      End Function

    Dim fCreateCustomer As Func(Of QuatevelCustomer, XElement) =
      Function(customer As QuatevelCustomer) As XElement
        CustomerElement = New XElement(xns + "customer")
        RemoteUserIDElement = New XElement(xns + "remoteuserid", customer.RemoteUserID)
        CustomerElement.Add(RemoteUserIDElement)
        ' Take 1 keeps only the first note, so Texts of {"a", "b"} yields one text element built
        ' from "a", and an empty list yields an empty texts element. The query is lazy:
        ' fCreateText runs only while the XElement constructor enumerates it.
        TextsElement = New XElement(xns + "texts", From customer_text In customer.Texts Select fCreateText(customer_text) Take 1)
        CustomerElement.Add(TextsElement)
        BillingAddressIDElement = New XElement(xns + "billingaddressid", customer.BillingAddressID)
        CustomerElement.Add(BillingAddressIDElement)
        ' IIf evaluates both branches and returns Object. Active True is written as 1 and False as
        ' 0, not as true/false.
        ActiveElement = New XElement(xns + "active", IIf(customer.Active = True, 1, 0))
        CustomerElement.Add(ActiveElement)
        ' A string property that is Nothing produces an empty element rather than no element, so
        ' every customer carries the same set of children.
        CompanyElement = New XElement(xns + "company", customer.Company)
        CustomerElement.Add(CompanyElement)
        Company2Element = New XElement(xns + "company2", customer.Company2)
        CustomerElement.Add(Company2Element)
        BillStreetElement = New XElement(xns + "bill.street", customer.BillStreet)
        CustomerElement.Add(BillStreetElement)
        BillStreet2Element = New XElement(xns + "bill.street2", customer.BillStreet2)
        CustomerElement.Add(BillStreet2Element)
        BillPostCodeElement = New XElement(xns + "bill.postcode", customer.BillPostCode)
        CustomerElement.Add(BillPostCodeElement)
        BillCityElement = New XElement(xns + "bill.city", customer.BillCity)
        CustomerElement.Add(BillCityElement)
        BillCountryElement = New XElement(xns + "bill.country", customer.BillCountry)
        CustomerElement.Add(BillCountryElement)
        PhoneElement = New XElement(xns + "phone", customer.Phone)
        CustomerElement.Add(PhoneElement)
        GroupElement = New XElement(xns + "group", customer.Group)
        CustomerElement.Add(GroupElement)
        TaxElement = New XElement(xns + "tax", customer.Tax)
        CustomerElement.Add(TaxElement)
        PricelistElement = New XElement(xns + "pricelist", customer.Pricelist)
        CustomerElement.Add(PricelistElement)
        ' extrainfo is always written empty.
        ExtraInfoElement = New XElement(xns + "extrainfo")
        CustomerElement.Add(ExtraInfoElement)
        Return CustomerElement
      End Function

    QuatevelShopXMLElement = New XElement(xns + "QuatevelShopXML")
    LSSiteElement = New XElement(xns + "LSSite", "www.domain.suffix")
    QuatevelShopXMLElement.Add(LSSiteElement)
    ' Now() is local time, and LINQ to XML writes it in XML date-time form, so each file is
    ' stamped with the moment it was built.
    LSTimeStampElement = New XElement(xns + "LSTimeStamp", Now())
    QuatevelShopXMLElement.Add(LSTimeStampElement)
    ' The XElement constructor enumerates this query at once, calling fCreateCustomer once per
    ' customer in list order.
    LSCustomersElement = New XElement(xns + "LSCustomers", From customer In lstQuatevelCustomers Select fCreateCustomer(customer))
    QuatevelShopXMLElement.Add(LSCustomersElement)

    xdoc = QuatevelShopXMLElement
    ' Save writes the tree as an XML document to the given path, replacing any file already there.
    ' Until this call the tree exists only in memory, so an exception in an earlier step leaves no
    ' output from this call.
    xdoc.Save(strTargetFileLocation)

  End Sub

End Class
