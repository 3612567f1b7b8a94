' Holds one product's catalogue, supplier, pricing and stock fields, with a nested Saldo type for
' per-code stock quantities, and writes a list of products into a QuatevelShopXML file. Callers
' fill the properties and call the shared WriteDocument, which builds the whole tree in memory and
' saves it once. Its fCreateProduct emits each product's children in a fixed order and hands
' repeated parts to small lambdas for notes, suppliers, product groups, price-list prices and
' stock rows. All lambdas assign to element variables declared once in the enclosing method, so
' each element must be added to its parent before another lambda reuses that variable.
Imports Conversions = CommonLib.Conversions

Public Class QuatevelProduct

  Private m_strCode As String
  Private m_bActive As Boolean
  Private m_strName As String
  Private m_strInfo As String
  Private m_strSearchCode As String
  Private m_lstTexts As New List(Of String)
  ''' <summary>
  ''' Unlike the other list fields, SupplierCodes starts as Nothing. It must be assigned before
  ''' WriteDocument, because the suppliers query in fCreateProduct enumerates it and throws on a
  ''' Nothing source.
  ''' </summary>
  Private m_lstSupplierCodes As List(Of String)
  Private m_strEAN As String
  Private m_strUnit As String
  Private m_strTax As String
  Private m_lstPGroups As New List(Of Integer)
  ''' <summary>
  ''' DefaultQty and Price are Doubles that LINQ to XML writes in culture-independent form, so 12.5
  ''' is always written as "12.5" whatever the machine's locale.
  ''' </summary>
  Private m_dDefaultQty As Double
  Private m_dPrice As Double
  ''' <summary>
  ''' Each NumberAndValue entry becomes one extra price element after the fixed base price: Number
  ''' goes into group and Value into value.
  ''' </summary>
  Private m_lstProductPricelists As New List(Of ConversionCommon.NumberAndValue)
  Private m_strYksikko As String
  Private m_lstSaldos As New List(Of Saldo)

  ''' <summary>
  ''' One stock row per Code. fCreateStocks writes its three Decimal quantities as the instock,
  ''' reserved and incoming children of a saldo element.
  ''' </summary>
  Public Class Saldo

    Private m_iCode As Integer
    Private m_dInStock As Decimal
    Private m_dReserved As Decimal
    Private m_dIncoming As Decimal

    Public Property Code() As Integer
      Get
        Return m_iCode
      End Get
      Set(ByVal value As Integer)
        m_iCode = value
      End Set
    End Property

    Public Property InStock() As Decimal
      Get
        Return m_dInStock
      End Get
      Set(ByVal value As Decimal)
        m_dInStock = value
      End Set
    End Property

    Public Property Reserved() As Decimal
      Get
        Return m_dReserved
      End Get
      Set(ByVal value As Decimal)
        m_dReserved = value
      End Set
    End Property

    Public Property Incoming() As Decimal
      Get
        Return m_dIncoming
      End Get
      Set(ByVal value As Decimal)
        m_dIncoming = value
      End Set
    End Property

  End Class

  Public Property Code() As String
    Get
      Return m_strCode
    End Get
    Set(ByVal value As String)
      m_strCode = value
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

  Public Property Name() As String
    Get
      Return m_strName
    End Get
    Set(ByVal value As String)
      m_strName = value
    End Set
  End Property

  Public Property Info() As String
    Get
      Return m_strInfo
    End Get
    Set(ByVal value As String)
      m_strInfo = value
    End Set
  End Property

  Public Property SearchCode() As String
    Get
      Return m_strSearchCode
    End Get
    Set(ByVal value As String)
      m_strSearchCode = value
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

  Public Property SupplierCodes() As List(Of String)
    Get
      Return m_lstSupplierCodes
    End Get
    Set(ByVal value As List(Of String))
      m_lstSupplierCodes = value
    End Set
  End Property

  Public Property EAN() As String
    Get
      Return m_strEAN
    End Get
    Set(ByVal value As String)
      m_strEAN = value
    End Set
  End Property

  Public Property Unit() As String
    Get
      Return m_strUnit
    End Get
    Set(ByVal value As String)
      m_strUnit = value
    End Set
  End Property

  Public Property Tax() As String
    Get
      Return m_strTax
    End Get
    Set(ByVal value As String)
      m_strTax = value
    End Set
  End Property

  Public Property PGroupList() As List(Of Integer)
    Get
      Return m_lstPGroups
    End Get
    Set(ByVal value As List(Of Integer))
      m_lstPGroups = value
    End Set
  End Property

  Public Property DefaultQty() As Double
    Get
      Return m_dDefaultQty
    End Get
    Set(ByVal value As Double)
      m_dDefaultQty = value
    End Set
  End Property

  Public Property Price() As Double
    Get
      Return m_dPrice
    End Get
    Set(ByVal value As Double)
      m_dPrice = value
    End Set
  End Property

  Public Property ProductPricelists() As List(Of ConversionCommon.NumberAndValue)
    Get
      Return m_lstProductPricelists
    End Get
    Set(ByVal value As List(Of ConversionCommon.NumberAndValue))
      m_lstProductPricelists = value
    End Set
  End Property

  Public Property Yksikko() As String
    Get
      Return m_strYksikko
    End Get
    Set(ByVal value As String)
      m_strYksikko = value
    End Set
  End Property

  Public Property Saldos() As List(Of Saldo)
    Get
      Return m_lstSaldos
    End Get
    Set(ByVal value As List(Of Saldo))
      m_lstSaldos = value
    End Set
  End Property

  ''' <summary>
  ''' Builds the root element with LSSite, LSTimeStamp and LSProducts children, with one product
  ''' element per list entry in list order. An empty list gives an empty LSProducts element.
  ''' </summary>
  Public Shared Sub WriteDocument(ByVal lstQuatevelProducts As List(Of QuatevelProduct),
                                  ByVal strTargetFileLocation As String)
    ' With an empty namespace, every element name is written unqualified and exactly as given.
    Dim xns As XNamespace = ""

    Dim xdoc As XElement

    ' These variables are shared by all lambdas. CodeElement, for instance, is assigned by
    ' fCreateProduct, fCreateSupplier and fCreateStocks, which is safe only because each
    ' assignment is added to its parent before the next one.
    Dim QuatevelShopXMLElement As XElement
    Dim LSSiteElement As XElement
    Dim LSTimeStampElement As XElement
    Dim LSProductsElement As XElement
    Dim ProductElement As XElement
    Dim CodeElement As XElement
    Dim ActiveElement As XElement
    Dim NameElement As XElement
    Dim InfoElement As XElement
    Dim SearchCodeElement As XElement
    Dim TextsElement As XElement
    Dim TextElement As XElement
    Dim NoteElement As XElement
    Dim SuppliersElement As XElement
    Dim SupplierElement As XElement
    Dim AltCodeElement As XElement
    Dim EANElement As XElement
    Dim UnitElement As XElement
    Dim TaxElement As XElement
    Dim Pgroupelement As XElement
    Dim DefaultQtyElement As XElement
    Dim PricesElement As XElement
    Dim PriceElement As XElement
    Dim PriceGroupElement As XElement
    Dim PriceValueElement As XElement
    Dim YksikkosElement As XElement
    Dim SaldosElement As XElement
    Dim SaldoElement As XElement
    Dim InStockElement As XElement
    Dim ReservedElement As XElement
    Dim IncomingElement As XElement
    Dim ExtraInfoElement As XElement

    ' Wraps one note string as text/note after passing it through ConversionCommon.CleanString.
    Dim fCreateText As Func(Of String, XElement) =
      Function(product_text As String) As XElement
        TextElement = New XElement(xns + "text")
        NoteElement = New XElement(xns + "note", ConversionCommon.CleanString(product_text))
        TextElement.Add(NoteElement)
        Return TextElement
      End Function

    ' Wraps each supplier code as supplier/code. By the time this runs, fCreateProduct has already
    ' added its own CodeElement, so reassigning the variable does not disturb it.
    Dim fCreateSupplier As Func(Of String, XElement) =
      Function(supplier_code As String) As XElement
        SupplierElement = New XElement(xns + "supplier")
        CodeElement = New XElement(xns + "code", supplier_code)
        SupplierElement.Add(CodeElement)
        Return SupplierElement
      End Function

    ' Emits a bare pgroup element for one group number, with no wrapper element.
    Dim fCreatePGroup As Func(Of Integer, XElement) =
      Function(pgroup As Integer) As XElement
        Pgroupelement = New XElement(xns + "pgroup", pgroup)
        Return Pgroupelement
      End Function

    ' Builds one price element. The entry's Number goes into group, and its Value goes through
    ' Conversions.ConvDec, with 0D as the second argument, before being written.
    Dim fCreatePricelistProduct As Func(Of ConversionCommon.NumberAndValue, XElement) =
      Function(pricelist_product As ConversionCommon.NumberAndValue) As XElement
        PriceElement = New XElement(xns + "price")
        PriceGroupElement = New XElement(xns + "group", pricelist_product.Number)
        PriceElement.Add(PriceGroupElement)
        PriceValueElement = New XElement(xns + "value", Conversions.ConvDec(pricelist_product.Value, 0D))
        PriceElement.Add(PriceValueElement)
        Return PriceElement
      End Function

    Dim fCreateStocks As Func(Of QuatevelProduct.Saldo, XElement) =
      Function(product_stocks As QuatevelProduct.Saldo) As XElement
        SaldoElement = New XElement(xns + "saldo")
        CodeElement = New XElement(xns + "code", product_stocks.Code)
        SaldoElement.Add(CodeElement)
        InStockElement = New XElement(xns + "instock", product_stocks.InStock)
        SaldoElement.Add(InStockElement)
        ReservedElement = New XElement(xns + "reserved", product_stocks.Reserved)
        SaldoElement.Add(ReservedElement)
        IncomingElement = New XElement(xns + "incoming", product_stocks.Incoming)
        SaldoElement.Add(IncomingElement)
        Return SaldoElement
      End Function

    Dim fCreateProduct As Func(Of QuatevelProduct, XElement) =
      Function(product As QuatevelProduct) As XElement
        ProductElement = New XElement(xns + "product")
        CodeElement = New XElement(xns + "code", product.Code)
        ProductElement.Add(CodeElement)
        ' IIf evaluates both branches and returns Object. Active is written as 1 or 0.
        ActiveElement = New XElement(xns + "active", IIf(product.Active = True, 1, 0))
        ProductElement.Add(ActiveElement)
        NameElement = New XElement(xns + "name", product.Name)
        ProductElement.Add(NameElement)
        InfoElement = New XElement(xns + "info", product.Info)
        ProductElement.Add(InfoElement)
        SearchCodeElement = New XElement(xns + "searchcode", product.SearchCode)
        ProductElement.Add(SearchCodeElement)
        ' Take 1 keeps only the first text, so an empty list gives an empty texts element.
        TextsElement = New XElement(xns + "texts", From product_text In product.Texts Select fCreateText(product_text) Take 1)
        ProductElement.Add(TextsElement)
        ' An empty SupplierCodes list gives an empty suppliers element; Nothing makes this
        ' enumeration throw.
        SuppliersElement = New XElement(xns + "suppliers", From supplier_code In product.SupplierCodes Select fCreateSupplier(supplier_code))
        ProductElement.Add(SuppliersElement)
        ' altcode is always written empty.
        AltCodeElement = New XElement(xns + "altcode")
        ProductElement.Add(AltCodeElement)
        EANElement = New XElement(xns + "ean", product.EAN)
        ProductElement.Add(EANElement)
        UnitElement = New XElement(xns + "unit", product.Unit)
        ProductElement.Add(UnitElement)
        TaxElement = New XElement(xns + "tax", product.Tax)
        ProductElement.Add(TaxElement)
        ' The pgroup elements go directly under product, between tax and defaultqty, with no
        ' wrapper. PGroupList {3, 7} adds two pgroup elements, and an empty list adds none.
        ProductElement.Add(From pgroup In product.PGroupList Select fCreatePGroup(pgroup))
        DefaultQtyElement = New XElement(xns + "defaultqty", product.DefaultQty)
        ProductElement.Add(DefaultQtyElement)
        ' prices always starts with a base price whose group is the fixed "ovh" and whose value is
        ' Price, followed by the price-list entries in order. With one list entry there are two
        ' price elements.
        PricesElement = New XElement(xns + "prices", New XElement(xns + "price", New XElement(xns + "group", "ovh"), New XElement(xns + "value", product.Price)), From pricelist_product In product.ProductPricelists Select fCreatePricelistProduct(pricelist_product))
        ProductElement.Add(PricesElement)
        ' Holds a single yksikko with the product's Unit as text and the fixed language "FIN", so
        ' Unit appears both here and in the unit element.
        YksikkosElement = New XElement(xns + "yksikkos", New XElement(xns + "yksikko", New XElement(xns + "text", product.Unit), New XElement(xns + "language", "FIN")))
        ProductElement.Add(YksikkosElement)
        ' One saldo element is written per Saldo in list order, and an empty list gives an empty
        ' saldos element.
        SaldosElement = New XElement(xns + "saldos", From product_stocks In product.Saldos Select fCreateStocks(product_stocks))
        ProductElement.Add(SaldosElement)
        ExtraInfoElement = New XElement(xns + "extrainfo")
        ProductElement.Add(ExtraInfoElement)
        Return ProductElement
      End Function

    QuatevelShopXMLElement = New XElement(xns + "QuatevelShopXML")
    LSSiteElement = New XElement(xns + "LSSite", "www.domain.suffix")
    QuatevelShopXMLElement.Add(LSSiteElement)
    ' The timestamp is the local time when the tree is built, written in XML date-time form.
    LSTimeStampElement = New XElement(xns + "LSTimeStamp", Now())
    QuatevelShopXMLElement.Add(LSTimeStampElement)
    ' The constructor enumerates this query immediately, calling fCreateProduct once per product.
    LSProductsElement = New XElement(xns + "LSProducts", From product In lstQuatevelProducts Select fCreateProduct(product))
    QuatevelShopXMLElement.Add(LSProductsElement)

    xdoc = QuatevelShopXMLElement
    ' Writes the finished tree to the path, replacing any existing file. Nothing is written if an
    ' earlier step throws.
    xdoc.Save(strTargetFileLocation)

  End Sub

End Class
