' Holds the data of one invoice message as a flat set of read/write properties, each backed by a
' private field with no checks, conversion or derived values. The constructor gives every detail
' object from cFinvoiceClasses and all three lists a fresh instance, while the String fields stay
' Nothing until a caller assigns them. Callers can therefore construct the object and at once
' write nested members (for example through InvoiceDetails) or add to the lists without creating
' anything first. Getters hand out the stored reference itself, so changes made through a returned
' object or list are changes to this invoice, and setters replace that shared instance outright.
Option Strict On
Option Explicit On

Imports CommonLib

''' <summary>
''' Pure data container: no method reads one property to compute another, so any consistency between
''' related fields (for example the seller strings and SellerPartyDetails) is left entirely to
''' whoever fills and reads the object.
''' </summary>
Public Class cFinvoice
    ''' <summary>
    ''' These four strings, like every String field below, get no default in New, so reading one
    ''' before it is set returns Nothing rather than an empty string.
    ''' </summary>
    Private m_strYritysVerkkolaskutunnus As String
    Private m_strYritysVerkkolaskuOperaattori As String
    Private m_strAsiakasVerkkolaskuOperaattori As String
    Private m_strAsiakasVerkkolaskutunnus As String
    ''' <summary>
    ''' Each cFinvoiceClasses field is created once in New and then only changes if its property
    ''' setter is called; the setter can also store Nothing, after which member access through the
    ''' getter would throw NullReferenceException.
    ''' </summary>
    Private m_oMessageTransmissionDetails As cFinvoiceClasses.cMessageTransmissionDetails
    Private m_oSellerPartyDetails As cFinvoiceClasses.cSellerPartyDetails
    ''' <summary>
    ''' Seller unit, site and contact strings are stored here on the invoice itself, separate from
    ''' the m_oSellerPartyDetails object, and nothing copies values between the two.
    ''' </summary>
    Private m_strSellerOrganisationUnitNumber As String
    Private m_strSellerSiteCode As String
    Private m_strSellerContactPersonName As String
    Private m_strSellerContactPersonFunction As String
    Private m_strSellerContactPersonDepartment As String
    Private m_oSellerCommunicationDetails As cFinvoiceClasses.cSellerCommunicationDetails
    Private m_oSellerInformationDetails As cFinvoiceClasses.cSellerInformationDetails
    Private m_oInvoiceSenderPartyDetails As cFinvoiceClasses.cInvoiceSenderPartyDetails
    Private m_oInvoiceRecipientPartyDetails As cFinvoiceClasses.cInvoiceRecipientPartyDetails
    ''' <summary>
    ''' Same pattern for the invoice recipient: party details in an object, unit, site, contact and
    ''' language as loose strings set independently.
    ''' </summary>
    Private m_strInvoiceRecipientOrganisationUnitNumber As String
    Private m_strInvoiceRecipientSiteCode As String
    Private m_strInvoiceRecipientContactPersonName As String
    Private m_strInvoiceRecipientContactPersonFunction As String
    Private m_strInvoiceRecipientContactPersonDepartment As String
    Private m_strInvoiceRecipientLanguageCode As String
    Private m_oBuyerPartyDetails As cFinvoiceClasses.cBuyerPartyDetails
    ''' <summary>
    ''' The buyer has fewer loose fields than seller or recipient: only unit number, site code and
    ''' contact name, with no function or department string.
    ''' </summary>
    Private m_strBuyerOrganisationUnitNumber As String
    Private m_strBuyerSiteCode As String
    Private m_strBuyerContactPersonName As String
    Private m_oBuyerCommunicationDetails As cFinvoiceClasses.cBuyerCommunicationDetails
    Private m_oInvoiceDetails As cFinvoiceClasses.cInvoiceDetails
    Private m_oPaymentStatusDetails As cFinvoiceClasses.cPaymentStatusDetails
    ''' <summary>
    ''' Kept verbatim; no length, digit or format check is done on assignment.
    ''' </summary>
    Private m_strVirtualBankBarCode As String
    ''' <summary>
    ''' Row order is exactly the order callers add or assign rows; the class never sorts, renumbers
    ''' or totals them.
    ''' </summary>
    Private m_lstInvoiceRows As List(Of cFinvoiceRow)
    Private m_oSpecificationDetails As cFinvoiceClasses.cSpecificationDetails
    Private m_oEpiDetails As cFinvoiceClasses.cEpiDetails
    ''' <summary>
    ''' Two separate string lists created empty in New; the class keeps no link between them, so
    ''' their lengths and ordering are whatever callers make them.
    ''' </summary>
    Private m_lstInvoiceUrlNameTexts As List(Of String)
    Private m_lstInvoiceUrlTexts As List(Of String)
    Private m_strStorageUrlText As String
    Private m_strLayoutIdentifier As String
    Private m_strInvoiceSegmentIdentifier As String
    Private m_strControlStampText As String
    Private m_strAcceptanceStampText As String
    Private m_strOriginalInvoiceFormat As String


    Public Property YritysVerkkolaskutunnus() As String
        Get
            ' Every getter in this class returns its field directly; for the reference-type
            ' properties that means the caller and this object share one instance.
            Return m_strYritysVerkkolaskutunnus
        End Get
        Set(ByVal value As String)
            m_strYritysVerkkolaskutunnus = value
        End Set
    End Property

    Public Property YritysVerkkolaskuOperaattori() As String
        Get
            Return m_strYritysVerkkolaskuOperaattori
        End Get
        Set(ByVal value As String)
            m_strYritysVerkkolaskuOperaattori = value
        End Set
    End Property

    Public Property AsiakasVerkkolaskuOperaattori() As String
        Get
            Return m_strAsiakasVerkkolaskuOperaattori
        End Get
        Set(ByVal value As String)
            m_strAsiakasVerkkolaskuOperaattori = value
        End Set
    End Property

    Public Property AsiakasVerkkolaskutunnus() As String
        Get
            Return m_strAsiakasVerkkolaskutunnus
        End Get
        Set(ByVal value As String)
            m_strAsiakasVerkkolaskutunnus = value
        End Set
    End Property

    Public Property MessageTransmissionDetails() As cFinvoiceClasses.cMessageTransmissionDetails
        Get
            ' Returns the instance built in New unless a setter replaced it, so code such as
            ' MessageTransmissionDetails.SomeMember = x edits this invoice directly.
            Return m_oMessageTransmissionDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cMessageTransmissionDetails)
            ' Replacing the object detaches the previous one; any reference a caller kept to the
            ' old instance no longer affects this invoice.
            m_oMessageTransmissionDetails = value
        End Set
    End Property

    Public Property SellerPartyDetails() As cFinvoiceClasses.cSellerPartyDetails
        Get
            Return m_oSellerPartyDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cSellerPartyDetails)
            m_oSellerPartyDetails = value
        End Set
    End Property

    Public Property SellerOrganisationUnitNumber() As String
        Get
            Return m_strSellerOrganisationUnitNumber
        End Get
        Set(ByVal value As String)
            m_strSellerOrganisationUnitNumber = value
        End Set
    End Property

    Public Property SellerSiteCode() As String
        Get
            Return m_strSellerSiteCode
        End Get
        Set(ByVal value As String)
            m_strSellerSiteCode = value
        End Set
    End Property

    Public Property SellerContactPersonName() As String
        Get
            Return m_strSellerContactPersonName
        End Get
        Set(ByVal value As String)
            m_strSellerContactPersonName = value
        End Set
    End Property

    Public Property SellerContactPersonFunction() As String
        Get
            Return m_strSellerContactPersonFunction
        End Get
        Set(ByVal value As String)
            m_strSellerContactPersonFunction = value
        End Set
    End Property

    Public Property SellerContactPersonDepartment() As String
        Get
            Return m_strSellerContactPersonDepartment
        End Get
        Set(ByVal value As String)
            m_strSellerContactPersonDepartment = value
        End Set
    End Property

    Public Property SellerCommunicationDetails() As cFinvoiceClasses.cSellerCommunicationDetails
        Get
            Return m_oSellerCommunicationDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cSellerCommunicationDetails)
            m_oSellerCommunicationDetails = value
        End Set
    End Property

    Public Property SellerInformationDetails() As cFinvoiceClasses.cSellerInformationDetails
        Get
            Return m_oSellerInformationDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cSellerInformationDetails)
            m_oSellerInformationDetails = value
        End Set
    End Property

    Public Property InvoiceSenderPartyDetails() As cFinvoiceClasses.cInvoiceSenderPartyDetails
        Get
            Return m_oInvoiceSenderPartyDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cInvoiceSenderPartyDetails)
            m_oInvoiceSenderPartyDetails = value
        End Set
    End Property

    Public Property InvoiceRecipientPartyDetails() As cFinvoiceClasses.cInvoiceRecipientPartyDetails
        Get
            Return m_oInvoiceRecipientPartyDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cInvoiceRecipientPartyDetails)
            m_oInvoiceRecipientPartyDetails = value
        End Set
    End Property

    Public Property InvoiceRecipientOrganisationUnitNumber() As String
        Get
            Return m_strInvoiceRecipientOrganisationUnitNumber
        End Get
        Set(ByVal value As String)
            m_strInvoiceRecipientOrganisationUnitNumber = value
        End Set
    End Property

    Public Property InvoiceRecipientSiteCode() As String
        Get
            Return m_strInvoiceRecipientSiteCode
        End Get
        Set(ByVal value As String)
            m_strInvoiceRecipientSiteCode = value
        End Set
    End Property

    Public Property InvoiceRecipientContactPersonName() As String
        Get
            Return m_strInvoiceRecipientContactPersonName
        End Get
        Set(ByVal value As String)
            m_strInvoiceRecipientContactPersonName = value
        End Set
    End Property

    Public Property InvoiceRecipientContactPersonFunction() As String
        Get
            Return m_strInvoiceRecipientContactPersonFunction
        End Get
        Set(ByVal value As String)
            m_strInvoiceRecipientContactPersonFunction = value
        End Set
    End Property

    Public Property InvoiceRecipientContactPersonDepartment() As String
        Get
            Return m_strInvoiceRecipientContactPersonDepartment
        End Get
        Set(ByVal value As String)
            m_strInvoiceRecipientContactPersonDepartment = value
        End Set
    End Property

    Public Property InvoiceRecipientLanguageCode() As String
        Get
            Return m_strInvoiceRecipientLanguageCode
        End Get
        Set(ByVal value As String)
            m_strInvoiceRecipientLanguageCode = value
        End Set
    End Property

    Public Property BuyerPartyDetails() As cFinvoiceClasses.cBuyerPartyDetails
        Get
            Return m_oBuyerPartyDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cBuyerPartyDetails)
            m_oBuyerPartyDetails = value
        End Set
    End Property

    Public Property BuyerOrganisationUnitNumber() As String
        Get
            Return m_strBuyerOrganisationUnitNumber
        End Get
        Set(ByVal value As String)
            m_strBuyerOrganisationUnitNumber = value
        End Set
    End Property

    Public Property BuyerSiteCode() As String
        Get
            Return m_strBuyerSiteCode
        End Get
        Set(ByVal value As String)
            m_strBuyerSiteCode = value
        End Set
    End Property

    Public Property BuyerContactPersonName() As String
        Get
            Return m_strBuyerContactPersonName
        End Get
        Set(ByVal value As String)
            m_strBuyerContactPersonName = value
        End Set
    End Property

    Public Property BuyerCommunicationDetails() As cFinvoiceClasses.cBuyerCommunicationDetails
        Get
            Return m_oBuyerCommunicationDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cBuyerCommunicationDetails)
            m_oBuyerCommunicationDetails = value
        End Set
    End Property

    Public Property InvoiceDetails() As cFinvoiceClasses.cInvoiceDetails
        Get
            Return m_oInvoiceDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cInvoiceDetails)
            m_oInvoiceDetails = value
        End Set
    End Property

    Public Property PaymentStatusDetails() As cFinvoiceClasses.cPaymentStatusDetails
        Get
            Return m_oPaymentStatusDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cPaymentStatusDetails)
            m_oPaymentStatusDetails = value
        End Set
    End Property

    Public Property VirtualBankBarCode() As String
        Get
            Return m_strVirtualBankBarCode
        End Get
        Set(ByVal value As String)
            m_strVirtualBankBarCode = value
        End Set
    End Property

    Public Property InvoiceRows() As List(Of cFinvoiceRow)
        Get
            ' Returns the live list, so rows are normally added through InvoiceRows.Add after
            ' construction rather than by assigning a new list.
            Return m_lstInvoiceRows
        End Get
        Set(ByVal value As List(Of cFinvoiceRow))
            ' Assigning stores the caller's list reference as is, so later changes the caller
            ' makes to that list show up here; assigning Nothing makes InvoiceRows.Add throw until
            ' a list is set again.
            m_lstInvoiceRows = value
        End Set
    End Property

    Public Property SpecificationDetails() As cFinvoiceClasses.cSpecificationDetails
        Get
            Return m_oSpecificationDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cSpecificationDetails)
            m_oSpecificationDetails = value
        End Set
    End Property

    Public Property EpiDetails() As cFinvoiceClasses.cEpiDetails
        Get
            Return m_oEpiDetails
        End Get
        Set(ByVal value As cFinvoiceClasses.cEpiDetails)
            m_oEpiDetails = value
        End Set
    End Property

    Public Property InvoiceUrlNameTexts() As List(Of String)
        Get
            ' Live list, same sharing rules as InvoiceRows; an empty list, not Nothing, is what a
            ' fresh instance returns.
            Return m_lstInvoiceUrlNameTexts
        End Get
        Set(ByVal value As List(Of String))
            m_lstInvoiceUrlNameTexts = value
        End Set
    End Property

    Public Property InvoiceUrlTexts() As List(Of String)
        Get
            Return m_lstInvoiceUrlTexts
        End Get
        Set(ByVal value As List(Of String))
            ' Replacing this list does not touch InvoiceUrlNameTexts, so the two can diverge in
            ' length after either is reassigned.
            m_lstInvoiceUrlTexts = value
        End Set
    End Property

    Public Property StorageUrlText() As String
        Get
            Return m_strStorageUrlText
        End Get
        Set(ByVal value As String)
            m_strStorageUrlText = value
        End Set
    End Property

    Public Property LayoutIdentifier() As String
        Get
            Return m_strLayoutIdentifier
        End Get
        Set(ByVal value As String)
            m_strLayoutIdentifier = value
        End Set
    End Property

    Public Property InvoiceSegmentIdentifier() As String
        Get
            Return m_strInvoiceSegmentIdentifier
        End Get
        Set(ByVal value As String)
            m_strInvoiceSegmentIdentifier = value
        End Set
    End Property

    Public Property ControlStampText() As String
        Get
            Return m_strControlStampText
        End Get
        Set(ByVal value As String)
            m_strControlStampText = value
        End Set
    End Property

    Public Property AcceptanceStampText() As String
        Get
            Return m_strAcceptanceStampText
        End Get
        Set(ByVal value As String)
            m_strAcceptanceStampText = value
        End Set
    End Property

    Public Property OriginalInvoiceFormat() As String
        Get
            Return m_strOriginalInvoiceFormat
        End Get
        Set(ByVal value As String)
            m_strOriginalInvoiceFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Builds an invoice whose nested objects and lists are ready to fill; each assignment is
    ''' independent, so their order does not matter.
    ''' </summary>
    Public Sub New()
        'Luodaan tarvittavat aliluokat
        m_oMessageTransmissionDetails = New cFinvoiceClasses.cMessageTransmissionDetails()
        ' Seller, sender, recipient and buyer detail objects are created even if a caller never
        ' uses them, so reading any of them on a new instance never yields Nothing.
        m_oSellerPartyDetails = New cFinvoiceClasses.cSellerPartyDetails()
        m_oSellerCommunicationDetails = New cFinvoiceClasses.cSellerCommunicationDetails()
        m_oSellerInformationDetails = New cFinvoiceClasses.cSellerInformationDetails()
        m_oInvoiceSenderPartyDetails = New cFinvoiceClasses.cInvoiceSenderPartyDetails()
        m_oInvoiceRecipientPartyDetails = New cFinvoiceClasses.cInvoiceRecipientPartyDetails()
        m_oBuyerPartyDetails = New cFinvoiceClasses.cBuyerPartyDetails()
        m_oBuyerCommunicationDetails = New cFinvoiceClasses.cBuyerCommunicationDetails()
        ' InvoiceDetails and PaymentStatusDetails start as new empty instances; whatever defaults
        ' their members have come from cFinvoiceClasses, not from this constructor.
        m_oInvoiceDetails = New cFinvoiceClasses.cInvoiceDetails()
        m_oPaymentStatusDetails = New cFinvoiceClasses.cPaymentStatusDetails()
        ' The rows list starts empty (Count = 0), so code iterating InvoiceRows on a new invoice
        ' simply runs zero times instead of failing.
        m_lstInvoiceRows = new List(Of cFinvoiceRow)
        m_oSpecificationDetails = New cFinvoiceClasses.cSpecificationDetails()
        ' EpiDetails is the last detail object created; only the two URL lists follow, and the
        ' remaining String fields are deliberately left unset.
        m_oEpiDetails = New cFinvoiceClasses.cEpiDetails()
        m_lstInvoiceUrlNameTexts = new List(of String)
        ' After this line the only fields that can be Nothing on a fresh instance are the String
        ' ones, for example StorageUrlText or LayoutIdentifier.
        m_lstInvoiceUrlTexts = New List(of String)
    End Sub
End Class
