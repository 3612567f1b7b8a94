''' <summary>
''' Plain data holder for one invoice row: every setter stores its value as given, with no range,
''' format or cross-field check. Unset strings and quantity objects are Nothing, Decimal amounts and
''' percents are 0, the four currency fields start as EUR and RowFreeTexts starts as an empty list.
''' </summary>
Public Class cFinvoiceRow

#Region "Declarations"
    'Finvoice_RowType
    'ConstraintCheckType
    Private m_strRowSubIdentifier As String
    'ConstraintCheckType
    Private m_strArticleIdentifier As String
    'ConstraintCheckType
    Private m_strArticleGroupIdentifier As String
    'BaseStringType
    Private m_strArticleName As String
    'BaseStringType(Field_BT zero)
    Private m_strArticleInfoUrlText As String
    'ConstraintCheckType
    Private m_strBuyerArticleIdentifier As String
    'ConstraintCheckType
    Private m_strEanCode As String
    'ConstraintCheckType
    Private m_strRowRegistrationNumberIdentifier As String
    'ConstraintCheckType
    Private m_strSerialNumberIdentifier As String
    'BaseStringEnumerationType
    Private m_strRowActionCode As String
    'Finvoice_OfferedQuantityType
    Private m_oOfferedQuantity As cOfferedQuantity
    'Finvoice_DeliveredQuantityType
    Private m_oDeliveredQuantity As cDeliveredQuantity
    'Finvoice_OrderedQuantityType
    Private m_oOrderedQuantity As cOrderedQuantity
    'DecimalType 
    Private m_decUnitPriceAmount As Decimal
    'BaseStringType
    Private m_strUnitPriceAmount_AmountCurrencyIDentifier As String = "EUR"
    'CodeType
    Private m_strUnitPriceAmount_UnitPriceUnitCode As String
    'ConstraintCheckType(Field_BT zero)
    Private m_strRowAgreementIdentifier As String
    'HashTextType
    Private m_strRowShortProposedAccountIdentifier As String
    'HashTextType
    Private m_strRowNormalProposedAccountIdentifier As String
    'ConstraintCheckType
    Private m_strRowSellerAccountText As String
    'BaseStringType(Field_BT zero)
    Private m_lstRowFreeTexts As List(Of String) = New List(Of String)
    'PercentType
    Private m_decRowDiscountPercent As Decimal
    'PercentType
    Private m_decRowVatRatePercent As Decimal
    'ConstraintCheckType
    Private m_strRowVatCode As String
    'DecimalType
    Private m_decRowVatAmount As Decimal
    'BaseStringType
    Private m_strRowVatAmount_AmountCurrencyIdentifier As String = "EUR"
    'DecimalType
    Private m_decRowVatExcludedAmount As Decimal
    'BaseStringType
    Private m_strRowVatExcludedAmount_AmountCurrencyIdentifier As String = "EUR"
    'DecimalType
    Private m_decRowAmount As Decimal
    'BaseStringType
    Private m_strRowAmount_AmountCurrencyIdentifier As String = "EUR"

#End Region

#Region "Properties"
    ''' <summary>
    ''' Human-friendly article row subidentifier for the purposes of grouping subitems to one single row. 
    ''' If not in use, can be omitted or used with default value 0.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowSubIdentifier() As String
        Get
            Return m_strRowSubIdentifier
        End Get
        Set(ByVal Value As String)
            ' Starts as Nothing; the default of 0 named in the summary is not applied
            ' automatically.
            m_strRowSubIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Human-friendly article identifier informing of the row subject and forming part of the underlying business transaction process. 
    ''' No machine processing logic is attached to this element.
    ''' </summary>
    ''' <returns></returns>
    Public Property ArticleIdentifier() As String
        Get
            Return m_strArticleIdentifier
        End Get
        Set(ByVal Value As String)
            m_strArticleIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Article Groups are to be used if the sender wants to separate the Invoice rows into groups which are then forming an own part in the invoice.
    ''' </summary>
    ''' <returns></returns>
    Public Property ArticleGroupIdentifier() As String
        Get
            Return m_strArticleGroupIdentifier
        End Get
        Set(ByVal Value As String)
            m_strArticleGroupIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Human-friendly article name forming part of the underlying business transaction process. 
    ''' No machine processing logic is attached to this element.
    ''' </summary>
    ''' <returns></returns>
    Public Property ArticleName() As String
        Get
            Return m_strArticleName
        End Get
        Set(ByVal Value As String)
            m_strArticleName = Value
        End Set
    End Property


    ''' <summary>
    ''' Reference URL for the location of additional information
    ''' </summary>
    ''' <returns></returns>
    Public Property ArticleInfoUrlText() As String
        Get
            Return m_strArticleInfoUrlText
        End Get
        Set(ByVal Value As String)
            ' Any string is accepted; the text is not parsed or checked as a URL.
            m_strArticleInfoUrlText = Value
        End Set
    End Property

    ''' <summary>
    ''' Buyer Article Identifier is used for informing buyer's own identfier 
    ''' such as product code that the buyer is using in his own system for invoice row's subject.
    ''' This should be structured to product code field to be advantageous for buyer system
    ''' </summary>
    ''' <returns></returns>
    Public Property BuyerArticleIdentifier() As String
        Get
            Return m_strBuyerArticleIdentifier
        End Get
        Set(ByVal Value As String)
            m_strBuyerArticleIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' EAN is company code used for looking up company catalogues of international goods and service providers 
    ''' for particular products and services procurement against which the EAI item is created and invoiced.
    ''' </summary>
    ''' <returns></returns>
    Public Property EanCode() As String
        Get
            Return m_strEanCode
        End Get
        Set(ByVal Value As String)
            ' Stored as given; no length or check-digit test is made on the code.
            m_strEanCode = Value
        End Set
    End Property

    ''' <summary>
    ''' This identifier can advantageously be used when recording various kind of asset articles and services to invoice rows fields.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowRegistrationNumberIdentifier() As String
        Get
            Return m_strRowRegistrationNumberIdentifier
        End Get
        Set(ByVal Value As String)
            m_strRowRegistrationNumberIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Can be used for device serial nr, Ip For service specific bar codes etc
    ''' </summary>
    ''' <returns></returns>
    Public Property SerialNumberIdentifier() As String
        Get
            Return m_strSerialNumberIdentifier
        End Get
        Set(ByVal Value As String)
            m_strSerialNumberIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' If not used add default value  1.101
    ''' Defines the change order action to perform on the row [1.101]
    ''' </summary>
    ''' <returns></returns>
    Public Property RowActionCode() As String
        Get
            Return m_strRowActionCode
        End Get
        Set(ByVal Value As String)
            ' The field starts as Nothing; no default action code is filled in when it is left
            ' unset.
            m_strRowActionCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Only items that have been offered by seller, not necessarily ordered or delivered. 
    ''' This field is used in Offer, Order, Delivery note and Invoice. This quantity is purely informatory and has no further consequene to the invoicing.
    ''' </summary>
    ''' <returns></returns>
    Public Property OfferedQuantity() As cOfferedQuantity
        Get
            ' Nothing until assigned, unlike RowFreeTexts, so callers must test for Nothing before
            ' reading OfferedQuantity.OfferedQuantity or its unit code.
            Return m_oOfferedQuantity
        End Get
        Set(ByVal Value As cOfferedQuantity)
            ' Stores the reference, so later changes to the same cOfferedQuantity object show up
            ' in this row; two rows given one object share it.
            m_oOfferedQuantity = Value
        End Set
    End Property

    ''' <summary>
    ''' Delivered quantity can be used in Delivery note and in Invoice which has to be equal or smaller than ordered quantity.
    ''' </summary>
    ''' <returns></returns>
    Public Property DeliveredQuantity() As cDeliveredQuantity
        Get
            ' The rule that delivered must not exceed ordered is not checked here; the two objects
            ' are set independently and either may be Nothing.
            Return m_oDeliveredQuantity
        End Get
        Set(ByVal Value As cDeliveredQuantity)
            m_oDeliveredQuantity = Value
        End Set
    End Property

    ''' <summary>
    ''' Ordered quantity is used in orders. This quantity has to be real positive number, e.g. not 0. Invoice items, which are not originating from an order must not have an ordered quantity.
    ''' </summary>
    ''' <returns></returns>
    Public Property OrderedQuantity() As cOrderedQuantity
        Get
            ' Nothing until assigned. Leaving it Nothing is how a row that did not come from an
            ' order carries no ordered quantity; a zero or negative quantity is not rejected here.
            Return m_oOrderedQuantity
        End Get
        Set(ByVal Value As cOrderedQuantity)
            m_oOrderedQuantity = Value
        End Set
    End Property

    ''' <summary>
    ''' Unit price with currency. Decimals are always separated with decimal POINT ’.’ 
    ''' No thousand separators can be used. Maximum 12 decimals can be used to provide an adequate precision.
    ''' </summary>
    ''' <returns></returns>
    Public Property UnitPriceAmount() As Decimal
        Get
            Return m_decUnitPriceAmount
        End Get
        Set(ByVal Value As Decimal)
            ' The value is kept at full Decimal precision, which allows more than 12 decimals; no
            ' rounding happens on assignment.
            m_decUnitPriceAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' currency for the item's unit price
    ''' </summary>
    ''' <returns></returns>
    Public Property UnitPriceAmount_AmountCurrencyIdentifier() As String
        Get
            Return m_strUnitPriceAmount_AmountCurrencyIDentifier
        End Get
        Set(ByVal Value As String)
            ' Each of the four currency fields is separate: changing this one leaves the VAT,
            ' VAT-excluded and row amount currencies at EUR unless they are set too. Assigning
            ' Nothing removes the EUR default.
            m_strUnitPriceAmount_AmountCurrencyIDentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Code for unit in which the item unit price has been evaluated, e.g. litre, kilogram, item, piece etc.
    ''' </summary>
    ''' <returns></returns>
    Public Property UnitPriceAmount_UnitPriceUnitCode() As String
        Get
            ' Independent of the unit codes in the quantity objects; nothing keeps the price unit
            ' and the quantity units the same.
            Return m_strUnitPriceAmount_UnitPriceUnitCode
        End Get
        Set(ByVal Value As String)
            m_strUnitPriceAmount_UnitPriceUnitCode = Value
        End Set
    End Property


    ''' <summary>
    ''' It is possible to make references for individual rows to OrderAgreementIdentifier messages shared between buyer and seller.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowAgreementIdentifier() As String
        Get
            Return m_strRowAgreementIdentifier
        End Get
        Set(ByVal Value As String)
            m_strRowAgreementIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' In case buyer has informed default defining accounts for an invoice row, 
    ''' these accounts has to be informed as follows: For Operative and Restricted use there can be 
    ''' informed a normal account identifier with intended invoice row usage code defining allowed usage 
    ''' purpose of the account number. This element has a function as defined in OrderAgreementMessage 
    ''' service to Order data exchange, where buyer can identify allowed usages for the accounts where 
    ''' payments from seller has to be routed.
    ''' Short form of account identifier for intended use. 
    ''' c For Seller Invoice and Credit Note recipients can refer to the earlier same information given 
    ''' by Buyer and depending on their payment processing system setting decide if the reference should 
    ''' be included in invoice rows where the row content is targetted to Restricted or Operative budget, 
    ''' or to similar accounting target which is targetted for a restricted or default buyer’s internal default use.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowShortProposedAccountIdentifier() As String
        Get
            Return m_strRowShortProposedAccountIdentifier
        End Get
        Set(ByVal Value As String)
            m_strRowShortProposedAccountIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Normal form of account identifier for intended use. 
    ''' For Seller invoice and Credit Note recipient, refer to the earlier same information given by 
    ''' Buyer and depending on their payment processing system setting decide if the reference could 
    ''' always be included to the invoice to inform the starting point of balance items for any given 
    ''' payment settings whether being targeted to Restricted, Operative or Investing. Typically these 
    ''' cases are driven by convention and this advise actually defines that the seller usage of the 
    ''' information shall independent on the technical solutions at the buyer side.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowNormalProposedAccountIdentifier() As String
        Get
            Return m_strRowNormalProposedAccountIdentifier
        End Get
        Set(ByVal Value As String)
            m_strRowNormalProposedAccountIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Account Text is the complete text form of a Buyer's balance sheet cost center, cost object and 
    ''' other information necessary to identify the ledger account. Buyer can declare also the aggregated 
    ''' ledger account with this elements, by asking the BT Info in the AccountText field and adding a value 
    ''' w/o a hyphen.  Typical buyer’s ledger information is referred from the informal seller’s invoice row 
    ''' to formal Account Text ( with Info Hiden preformat in row Seller Account Text element.
    ''' Especially for larger enterprises the aim is to utilise automated ledger and cost allocation code 
    ''' procedures and the sselection of ledger target should not fall a manual operation like information 
    ''' encoding or instruction process from employee to an Order or invoice furnishing or its processing. 
    ''' Invoice and receipt completeness and correctness can not depend any selection made by humans.
    ''' If the code is rectified automatically the prechecking may need e.g. invoice original version to 
    ''' tell the original buyer's selection and also the corrected selection with version 2 and might need 
    ''' also the older allocated account with version 3 if the accounts should be settled back or even 
    ''' invoice can be complete wrong example of a label on a bottle and should be named again.  Some buyer 
    ''' enterprise might repeat this process for many instances and make an cost effective decision to use 
    ''' resources against multi version allocation history default process
    ''' </summary>
    ''' <returns></returns>
    Public Property RowSellerAccountText() As String
        Get
            Return m_strRowSellerAccountText
        End Get
        Set(ByVal Value As String)
            m_strRowSellerAccountText = Value
        End Set
    End Property

    ''' <summary>
    ''' These text field is used when the row information has to be sent as text in this element. This field should not be used for important information for the recipient when that information is important for the further processing by the recipient. For instance discounts or invoice received dates should be sent as separate strutured data fields for this
    ''' </summary>
    ''' <returns></returns>
    Public Property RowFreeTexts() As List(Of String)
        Get
            ' Returns the live list, so Add or Clear through this property changes the row
            ' directly. When no texts were given it is an empty list, not Nothing, until a setter
            ' replaces it.
            Return m_lstRowFreeTexts
        End Get
        Set(ByVal Value As List(Of String))
            ' The setter accepts Nothing and stores the caller's list itself, not a copy. After
            ' RowFreeTexts = Nothing, any caller that loops over or adds to the getter's result
            ' gets a NullReferenceException, which the default empty list otherwise prevents.
            m_lstRowFreeTexts = Value
        End Set
    End Property

    ''' <summary>
    ''' Discount percent informs individual row based percent discount amount. In Invoice and Credit note this value has always been calculated already to the UnitPrice + VatExcludedAmount fields. This value might be used to inform Discount percentages that has been included to the invoice before discount and vat charges have been flied to the row total.
    ''' 
    ''' Choice-structure finvoice does not inform seller row discounts, surcharge and shipping costs procedures. Respective amounts to be announced are fractions or multiples of
    ''' * Unit price or
    ''' * Vat rate or
    ''' * a discount minus or surcharge plus amount 
    '''   of Unit price or Unit price + vat rates. 
    ''' Where percents are used as a basis of the pricing either for the unit price or vat withdraw, the respective seller – buyer agreement has to be available with additional term definitions. 
    ''' Thus it is recommended that either process absolute values only or to use Complete-invoice format for delivering the exact legal and commercial print level information content.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowDiscountPercent() As Decimal
        Get
            Return m_decRowDiscountPercent
        End Get
        Set(ByVal Value As Decimal)
            ' Informative only in this class: no amount is reduced by this percent. 0 is both the
            ' default and a real "no discount", so an unset discount cannot be told apart from a
            ' zero one.
            m_decRowDiscountPercent = Value
        End Set
    End Property

    ''' <summary>
    '''Row Vat Rate represents the current Vat rate, email.doc Chapter 16.3.2. In different countries Vat information is requested between 0 and 2 decimals. Different rate percents should be entered to different invoice rows.
    ''' Zero Vat Rate allowed only if Vat code is different from ‘Standard’ and if information on alternative reporting is given in RowFreeText element.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowVatRatePercent() As Decimal
        Get
            Return m_decRowVatRatePercent
        End Get
        Set(ByVal Value As Decimal)
            ' 0 is also the default, so a row whose rate was never set looks like a zero-rate row.
            ' The pairing of a zero rate with a non-standard RowVatCode and a free text is not
            ' checked here.
            m_decRowVatRatePercent = Value
        End Set
    End Property

    ''' <summary>
    ''' This element shall be used whenever the VAT information is not standard. In this case it shall be coded according to order and invoice system code standards, Zero VAT shall not be used but if needed including a free text describing the situation should be included in the invoice. R . 2.1.69 In delitioty of VAT status also Vat status code shall be used
    ''' </summary>
    ''' <returns></returns>
    Public Property RowVatCode() As String
        Get
            Return m_strRowVatCode
        End Get
        Set(ByVal Value As String)
            ' Free string with no link to RowVatRatePercent; setting a code does not change the
            ' rate or any amount.
            m_strRowVatCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Row VAT - amount specifies the amount of the row VAT.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowVatAmount() As Decimal
        Get
            Return m_decRowVatAmount
        End Get
        Set(ByVal Value As Decimal)
            ' Not computed from RowVatRatePercent and RowVatExcludedAmount; each amount is set
            ' separately.
            m_decRowVatAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Currency that RowVatAmount is expressed.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowVatAmount_AmountCurrencyIdentifier() As String
        Get
            Return m_strRowVatAmount_AmountCurrencyIdentifier
        End Get
        Set(ByVal Value As String)
            m_strRowVatAmount_AmountCurrencyIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Tax Excluded Amount, or net amount of the row tax excluded amount before discount. Equals to amount 
    ''' sale - delivery - service, before discount charge, after all charges excluding vat and after any row
    ''' amount round errors compensations
    ''' </summary>
    ''' <returns></returns>
    Public Property RowVatExcludedAmount() As Decimal
        Get
            Return m_decRowVatExcludedAmount
        End Get
        Set(ByVal Value As Decimal)
            ' Stored as given; RowDiscountPercent is not applied to it and nothing recalculates it
            ' when the unit price or quantities change.
            m_decRowVatExcludedAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Currency that RowVatExcludedAmount is expressed.
    ''' </summary>
    ''' <returns></returns>
    Public Property RowVatExcludedAmount_AmountCurrencyIdentifier() As String
        Get
            Return m_strRowVatExcludedAmount_AmountCurrencyIdentifier
        End Get
        Set(ByVal Value As String)
            m_strRowVatExcludedAmount_AmountCurrencyIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Tax included Amount, or gross amount of the row including all surcharges, discount and VAT amount. Sale - delivery - service=before discount charge, after all charges including vat and after any row amount round errors compensations
    ''' </summary>
    ''' <returns></returns>
    Public Property RowAmount() As Decimal
        Get
            Return m_decRowAmount
        End Get
        Set(ByVal Value As Decimal)
            ' RowAmount is not derived from RowVatExcludedAmount and RowVatAmount; changing either
            ' of those leaves this value as it was, so the caller keeps the three consistent. For
            ' example, 100.00 net with 24.00 VAT needs RowAmount set to 124.00 by hand.
            m_decRowAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Currency that RowAmount is expressed
    ''' </summary>
    ''' <returns></returns>
    Public Property RowAmount_AmountCurrencyIdentifier() As String
        Get
            Return m_strRowAmount_AmountCurrencyIdentifier
        End Get
        Set(ByVal Value As String)
            m_strRowAmount_AmountCurrencyIdentifier = Value
        End Set
    End Property
    ''' <summary>
    ''' Classes to match Finvoice Choice section presentation
    ''' </summary>
    Public Class cOfferedQuantity
        ''' <summary>
        ''' Holds a Decimal despite the str prefix, so an unset offered quantity reads as 0.
        ''' </summary>
        Private m_decOfferedQuantity As Decimal
        Private m_strOfferedQuantity_QuantityUnitCode As String
        Property OfferedQuantity() As Decimal
            Get
                Return m_decOfferedQuantity
            End Get
            Set(ByVal Value As Decimal)
                m_decOfferedQuantity = Value
            End Set
        End Property
        ''' <summary>
        ''' The property name is part of the public surface as spelled; renaming it breaks every
        ''' caller that refers to it.
        ''' </summary>
        Property OfferedQuantity_QuanitityUnitCode() As String
            Get
                Return m_strOfferedQuantity_QuantityUnitCode
            End Get
            Set(ByVal Value As String)
                m_strOfferedQuantity_QuantityUnitCode = Value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Same shape as cOfferedQuantity: a Decimal quantity defaulting to 0 and a unit code
    ''' defaulting to Nothing, with no check that the unit code matches
    ''' UnitPriceAmount_UnitPriceUnitCode.
    ''' </summary>
    Public Class cDeliveredQuantity
        Private m_decDeliveredQuantity As Decimal
        Private m_strDeliveredQuantity_QuantityUnitCode As String
        Property DeliveredQuantity() As Decimal
            Get
                Return m_decDeliveredQuantity
            End Get
            Set(ByVal Value As Decimal)
                m_decDeliveredQuantity = Value
            End Set
        End Property
        Property DeliveredQuantity_QuanitityUnitCode() As String
            Get
                Return m_strDeliveredQuantity_QuantityUnitCode
            End Get
            Set(ByVal Value As String)
                m_strDeliveredQuantity_QuantityUnitCode = Value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Same shape as the other two quantity classes; its positive, non-zero rule is not enforced by
    ''' the setter.
    ''' </summary>
    Public Class cOrderedQuantity
        Private m_decOrderedQuantity As Decimal
        Private m_strOrderedQuantity_QuantityUnitCode As String
        Property OrderedQuantity() As Decimal
            Get
                Return m_decOrderedQuantity
            End Get
            Set(ByVal Value As Decimal)
                m_decOrderedQuantity = Value
            End Set
        End Property
        Property OrderedQuantity_QuanitityUnitCode() As String
            Get
                Return m_strOrderedQuantity_QuantityUnitCode
            End Get
            Set(ByVal Value As String)
                m_strOrderedQuantity_QuantityUnitCode = Value
            End Set
        End Property

    End Class

#End Region

End Class
