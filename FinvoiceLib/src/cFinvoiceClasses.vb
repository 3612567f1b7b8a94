''' <summary>
''' Holds the data of an electronic invoice as a tree of mutable objects. The tree covers message
''' routing, seller, invoice sender, recipient, buyer, the invoice header with its VAT rows and
''' payment terms, payment status, specification text and payment instruction sections. Each
''' property gets and sets one private field with no validation or conversion. One read-only
''' property derives text from the seller's VAT flag. Most child objects and lists are created with
''' their parent so callers can fill nested values directly, but a few start as Nothing. Scheme,
''' currency and date-format labels sit beside their values as default strings that nothing here
''' applies.
''' </summary>
Public Class cFinvoiceClasses

    ''' <summary>
    ''' Groups the routing data of one message: the sending side, the receiving side and the
    ''' message's own identity. All three parts are created with the parent, so
    ''' x.MessageSenderDetails.FromIdentifier = ... works on a fresh instance without a Nothing
    ''' check. Assigning a part through its setter replaces the whole object. Any reference still
    ''' held to the old part keeps its values but is no longer reachable from this parent.
    ''' </summary>
    Public Class cMessageTransmissionDetails
        ''' <summary>
        ''' Created eagerly so the getter returns a usable object from construction. It becomes
        ''' Nothing only if a caller assigns Nothing through the setter.
        ''' </summary>
        Private m_oMessageSenderDetails As New cMessageSenderDetails
        Private m_oMessageReceiverDetails As New cMessageReceiverDetails
        Private m_oMessageDetails As New cMessageDetails

        ''' <summary>
        ''' Returns the stored instance itself rather than a copy, so writes through the returned
        ''' object change this parent's data directly.
        ''' </summary>
        Property MessageSenderDetails As cMessageSenderDetails
            Get
                Return m_oMessageSenderDetails
            End Get
            Set(value As cMessageSenderDetails)
                ' No check is made here, so Nothing is accepted. After that, reading any sender
                ' member through this property throws a NullReferenceException.
                m_oMessageSenderDetails = value
            End Set
        End Property
        Property MessageReceiverDetails As cMessageReceiverDetails
            Get
                Return m_oMessageReceiverDetails
            End Get
            Set(value As cMessageReceiverDetails)
                m_oMessageReceiverDetails = value
            End Set
        End Property
        Property MessageDetails As cMessageDetails
            Get
                Return m_oMessageDetails
            End Get
            Set(value As cMessageDetails)
                m_oMessageDetails = value
            End Set
        End Property


        ''' <summary>
        ''' Identifies the sending side by two strings. Both start as Nothing and stay so until set,
        ''' so consumers must tell an unset value from an empty string themselves.
        ''' </summary>
        Public Class cMessageSenderDetails
            Private m_strFromIdentifier As String
            Private m_strFromIntermediator As String

            Property FromIdentifier As String
                Get
                    Return m_strFromIdentifier
                End Get
                Set(value As String)
                    m_strFromIdentifier = value
                End Set
            End Property
            ''' <summary>
            ''' Independent of FromIdentifier: either may be set without the other, and neither is
            ''' checked for format or length.
            ''' </summary>
            Property FromIntermediator As String
                Get
                    Return m_strFromIntermediator
                End Get
                Set(value As String)
                    m_strFromIntermediator = value
                End Set
            End Property
        End Class
        ''' <summary>
        ''' Mirrors the sender class for the receiving side. It is a separate type, so a sender
        ''' object cannot be assigned where a receiver is expected even though the two have the same
        ''' shape.
        ''' </summary>
        Public Class cMessageReceiverDetails
            Private m_strToIdentifier As String
            Private m_strToIntermediator As String

            Property ToIdentifier As String
                Get
                    Return m_strToIdentifier
                End Get
                Set(value As String)
                    m_strToIdentifier = value
                End Set
            End Property
            Property ToIntermediator As String
                Get
                    Return m_strToIntermediator
                End Get
                Set(value As String)
                    m_strToIntermediator = value
                End Set
            End Property
        End Class
        ''' <summary>
        ''' Carries the message's own identifier and timestamp, plus an identifier that refers to
        ''' another message. All three are stored as given.
        ''' </summary>
        Public Class cMessageDetails
            Private m_strMessageIdentifier As String
            ''' <summary>
            ''' Date is a value type, so this is never Nothing. An unset timestamp reads as
            ''' Date.MinValue (midnight, 1 January of year 1), which is the only sign that no value
            ''' was assigned.
            ''' </summary>
            Private m_dtMessageTimeStamp As Date
            Private m_strRefToMessageIdentifier As String

            Property MessageIdentifier As String
                Get
                    Return m_strMessageIdentifier
                End Get
                Set(value As String)
                    m_strMessageIdentifier = value
                End Set
            End Property
            Property MessageTimeStamp As Date
                Get
                    Return m_dtMessageTimeStamp
                End Get
                Set(value As Date)
                    m_dtMessageTimeStamp = value
                End Set
            End Property
            ''' <summary>
            ''' Stored without comparison to MessageIdentifier, so the reference may equal the
            ''' message's own identifier or name a message that does not exist.
            ''' </summary>
            Property RefToMessageIdentifier As String
                Get
                    Return m_strRefToMessageIdentifier
                End Get
                Set(value As String)
                    m_strRefToMessageIdentifier = value
                End Set
            End Property
        End Class
    End Class

    ''' <summary>
    ''' Describes the selling party: an identifier, names, a tax code and a postal address. The
    ''' identifier and the tax code each have a parallel UrlText string. Each pair consists of
    ''' separate fields, so setting one member never fills or clears the other.
    ''' </summary>
    Public Class cSellerPartyDetails
        Private m_strSellerPartyIdentifier As String
        ''' <summary>
        ''' Kept beside SellerPartyIdentifier as its own string. No code derives one from the other
        ''' or checks that both are set.
        ''' </summary>
        Private m_strSellerPartyIdentifierUrlText As String
        Private m_strSellerOrganisationName As String
        Private m_strSellerOrganisationDepartment As String
        Private m_strSellerOrganisationTaxCode As String
        Private m_strSellerOrganisationTaxCodeUrlText As String
        ''' <summary>
        ''' Created with the seller so address fields can be set at once. Unlike the recipient's
        ''' address, it does not start as Nothing.
        ''' </summary>
        Private m_oSellerPostalAddressDetails As New cSellerPostalAddressDetails

        Property SellerPartyIdentifier As String
            Get
                Return m_strSellerPartyIdentifier
            End Get
            Set(value As String)
                m_strSellerPartyIdentifier = value
            End Set
        End Property
        Property SellerPartyIdentifierUrlText As String
            Get
                Return m_strSellerPartyIdentifierUrlText
            End Get
            Set(value As String)
                m_strSellerPartyIdentifierUrlText = value
            End Set
        End Property
        Property SellerOrganisationName As String
            Get
                Return m_strSellerOrganisationName
            End Get
            Set(value As String)
                m_strSellerOrganisationName = value
            End Set
        End Property
        Property SellerOrganisationDepartment As String
            Get
                Return m_strSellerOrganisationDepartment
            End Get
            Set(value As String)
                m_strSellerOrganisationDepartment = value
            End Set
        End Property
        Property SellerOrganisationTaxCode As String
            Get
                Return m_strSellerOrganisationTaxCode
            End Get
            Set(value As String)
                m_strSellerOrganisationTaxCode = value
            End Set
        End Property
        Property SellerOrganisationTaxCodeUrlText As String
            Get
                Return m_strSellerOrganisationTaxCodeUrlText
            End Get
            Set(value As String)
                m_strSellerOrganisationTaxCodeUrlText = value
            End Set
        End Property
        ''' <summary>
        ''' The getter hands out the stored object and the setter swaps it for any instance,
        ''' including one already held by another seller. In that case both sellers share one
        ''' address object, and a change through either shows in both.
        ''' </summary>
        Property SellerPostalAddressDetails As cSellerPostalAddressDetails
            Get
                Return m_oSellerPostalAddressDetails
            End Get
            Set(value As cSellerPostalAddressDetails)
                m_oSellerPostalAddressDetails = value
            End Set
        End Property

        ''' <summary>
        ''' Postal address for the seller. Street, town, post code and box carry a Seller prefix,
        ''' while CountryCode and CountryName do not; the buyer and recipient address classes follow
        ''' the same pattern. There is no shared base type, so an address cannot be moved between
        ''' parties without copying it field by field.
        ''' </summary>
        Public Class cSellerPostalAddressDetails
            Private m_strSellerStreetName As String
            Private m_strSellerTownName As String
            Private m_strSellerPostCodeIdentifier As String
            Private m_strCountryCode As String
            Private m_strCountryName As String
            Private m_strSellerPostOfficeBoxIdentifier As String

            Property SellerStreetName As String
                Get
                    Return m_strSellerStreetName
                End Get
                Set(value As String)
                    m_strSellerStreetName = value
                End Set
            End Property
            Property SellerTownName As String
                Get
                    Return m_strSellerTownName
                End Get
                Set(value As String)
                    m_strSellerTownName = value
                End Set
            End Property
            Property SellerPostCodeIdentifier As String
                Get
                    Return m_strSellerPostCodeIdentifier
                End Get
                Set(value As String)
                    m_strSellerPostCodeIdentifier = value
                End Set
            End Property
            Property CountryCode As String
                Get
                    Return m_strCountryCode
                End Get
                Set(value As String)
                    m_strCountryCode = value
                End Set
            End Property
            Property CountryName As String
                Get
                    Return m_strCountryName
                End Get
                Set(value As String)
                    m_strCountryName = value
                End Set
            End Property
            Property SellerPostOfficeBoxIdentifier As String
                Get
                    Return m_strSellerPostOfficeBoxIdentifier
                End Get
                Set(value As String)
                    m_strSellerPostOfficeBoxIdentifier = value
                End Set
            End Property
        End Class
    End Class
    ''' <summary>
    ''' Contact channels for the seller, held apart from cSellerPartyDetails. Nothing in this class
    ''' ties an instance to a particular seller object, so the caller keeps the two together.
    ''' </summary>
    Public Class cSellerCommunicationDetails
        Private m_strSellerPhoneNumberIdentifier As String
        Private m_strSellerEmailaddressIdentifier As String


        Property SellerPhoneNumberIdentifier As String
            Get
                Return m_strSellerPhoneNumberIdentifier
            End Get
            Set(value As String)
                m_strSellerPhoneNumberIdentifier = value
            End Set
        End Property
        Property SellerEmailaddressIdentifier As String
            Get
                Return m_strSellerEmailaddressIdentifier
            End Get
            Set(value As String)
                m_strSellerEmailaddressIdentifier = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Collects further seller data: a VAT registration flag and date, general contact strings,
    ''' free text, and two lists of bank accounts and recipient addresses. Both lists are created
    ''' empty with the object, so callers add entries through the getters. List(Of T) keeps
    ''' insertion order, and no duplicate or count checks are made.
    ''' </summary>
    Public Class cSellerInformationDetails
        ''' <summary>
        ''' Defaults to False, so a new object reports no VAT registration and an empty
        ''' SellerVatRegistrationText until the flag is set.
        ''' </summary>
        Private m_bSellerVatRegistration As Boolean
        ''' <summary>
        ''' Stored independently of the flag, so clearing the flag leaves the date unchanged. An
        ''' unset date reads as Date.MinValue.
        ''' </summary>
        Private m_dtSellerVatRegistrationDate As Date
        ''' <summary>
        ''' These phone, fax, e-mail and web strings are separate from cSellerCommunicationDetails.
        ''' No code copies values between the two classes, so a value wanted in both must be set in
        ''' both.
        ''' </summary>
        Private m_strSellerPhoneNumber As String
        Private m_strSellerFaxNumber As String
        Private m_strSellerCommonEmailaddressIdentifier As String
        Private m_strSellerWebaddressIdentifier As String
        Private m_strSellerFreeText As String
        ''' <summary>
        ''' Created empty and shared by reference. The getter returns this same list, so Add calls
        ''' on the returned list change this object.
        ''' </summary>
        Private m_lstSellerAccountDetails As New List(Of cSellerAccountDetails)
        Private m_lstInvoiceRecipientDetails As New List(Of cInvoiceRecipientDetails)

        Property SellerVatRegistration As Boolean
            Get
                Return m_bSellerVatRegistration
            End Get
            Set(value As Boolean)
                m_bSellerVatRegistration = value
            End Set
        End Property
        ''' <summary>
        ''' Computed on every read and never stored. False yields an empty string and True yields
        ''' "Alv.Rek". It reads through the SellerVatRegistration property rather than the field,
        ''' and it ignores SellerVatRegistrationDate, so a True flag with an unset date still yields
        ''' the text.
        ''' </summary>
        Public ReadOnly Property SellerVatRegistrationText As String
            Get
                Return If(Not SellerVatRegistration, "", "Alv.Rek")
            End Get
        End Property
        Property SellerVatRegistrationDate As Date
            Get
                Return m_dtSellerVatRegistrationDate
            End Get
            Set(value As Date)
                m_dtSellerVatRegistrationDate = value
            End Set
        End Property
        Property SellerPhoneNumber As String
            Get
                Return m_strSellerPhoneNumber
            End Get
            Set(value As String)
                m_strSellerPhoneNumber = value
            End Set
        End Property
        Property SellerFaxNumber As String
            Get
                Return m_strSellerFaxNumber
            End Get
            Set(value As String)
                m_strSellerFaxNumber = value
            End Set
        End Property
        Property SellerCommonEmailaddressIdentifier As String
            Get
                Return m_strSellerCommonEmailaddressIdentifier
            End Get
            Set(value As String)
                m_strSellerCommonEmailaddressIdentifier = value
            End Set
        End Property
        Property SellerWebaddressIdentifier As String
            Get
                Return m_strSellerWebaddressIdentifier
            End Get
            Set(value As String)
                m_strSellerWebaddressIdentifier = value
            End Set
        End Property
        Property SellerFreeText As String
            Get
                Return m_strSellerFreeText
            End Get
            Set(value As String)
                m_strSellerFreeText = value
            End Set
        End Property
        Property SellerAccountDetails As List(Of cSellerAccountDetails)
            Get
                Return m_lstSellerAccountDetails
            End Get
            Set(value As List(Of cSellerAccountDetails))
                ' Replaces the list instance, so earlier references now point at a list detached
                ' from this object. Nothing is accepted, after which callers that Add without
                ' checking will throw.
                m_lstSellerAccountDetails = value
            End Set
        End Property
        ''' <summary>
        ''' Recipient address pairs keep insertion order, and identical pairs may be added more than
        ''' once.
        ''' </summary>
        Property InvoiceRecipientDetails As List(Of cInvoiceRecipientDetails)
            Get
                Return m_lstInvoiceRecipientDetails
            End Get
            Set(value As List(Of cInvoiceRecipientDetails))
                m_lstInvoiceRecipientDetails = value
            End Set
        End Property
        ''' <summary>
        ''' One bank account entry. The scheme labels default to "IBAN" and "BIC" per instance and
        ''' are plain strings, so nothing checks that SellerAccountID or SellerBic follows the named
        ''' scheme.
        ''' </summary>
        Public Class cSellerAccountDetails
            Private m_strSellerAccountID As String
            ''' <summary>
            ''' An instance field with an initialiser, so each new entry starts with this label, and
            ''' changing it on one entry leaves the others unchanged.
            ''' </summary>
            Private m_strSellerAccountID_IdentificationScheme As String = "IBAN"
            Private m_strSellerBic As String
            Private m_strSellerBic_IdentificationScheme As String = "BIC"

            Property SellerAccountID As String
                Get
                    Return m_strSellerAccountID
                End Get
                Set(value As String)
                    m_strSellerAccountID = value
                End Set
            End Property
            Property SellerAccountID_IdentificationScheme As String
                Get
                    Return m_strSellerAccountID_IdentificationScheme
                End Get
                Set(value As String)
                    m_strSellerAccountID_IdentificationScheme = value
                End Set
            End Property
            Property SellerBic As String
                Get
                    Return m_strSellerBic
                End Get
                Set(value As String)
                    m_strSellerBic = value
                End Set
            End Property
            Property SellerBic_IdentificationScheme As String
                Get
                    Return m_strSellerBic_IdentificationScheme
                End Get
                Set(value As String)
                    m_strSellerBic_IdentificationScheme = value
                End Set
            End Property
        End Class
        ''' <summary>
        ''' One recipient address pair. Both strings start as Nothing, and no format rules are
        ''' applied to them here.
        ''' </summary>
        Public Class cInvoiceRecipientDetails
            Private m_strInvoiceRecipientAddress As String
            Private m_strInvoiceRecipientIntermediatorAddress As String

            Property InvoiceRecipientAddress As String
                Get
                    Return m_strInvoiceRecipientAddress
                End Get
                Set(value As String)
                    m_strInvoiceRecipientAddress = value
                End Set
            End Property
            Property InvoiceRecipientIntermediatorAddress As String
                Get
                    Return m_strInvoiceRecipientIntermediatorAddress
                End Get
                Set(value As String)
                    m_strInvoiceRecipientIntermediatorAddress = value
                End Set
            End Property
        End Class
    End Class

    ''' <summary>
    ''' Identifies a party that sends the invoice, kept separate from the seller. It has only an
    ''' identifier, a name and a tax code, and nothing requires these to match or differ from the
    ''' seller data.
    ''' </summary>
    Public Class cInvoiceSenderPartyDetails
        Private m_strInvoiceSenderPartyIdentifier As String
        Private m_strInvoiceSenderOrganisationName As String
        Private m_strInvoiceSenderOrganisationTaxCode As String

        Property InvoiceSenderPartyIdentifier As String
            Get
                Return m_strInvoiceSenderPartyIdentifier
            End Get
            Set(value As String)
                m_strInvoiceSenderPartyIdentifier = value
            End Set
        End Property
        Property InvoiceSenderOrganisationName As String
            Get
                Return m_strInvoiceSenderOrganisationName
            End Get
            Set(value As String)
                m_strInvoiceSenderOrganisationName = value
            End Set
        End Property
        Property InvoiceSenderOrganisationTaxCode As String
            Get
                Return m_strInvoiceSenderOrganisationTaxCode
            End Get
            Set(value As String)
                m_strInvoiceSenderOrganisationTaxCode = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Describes the invoice recipient. Organisation names are a list, so several name lines can be
    ''' kept in order. Unlike the seller's and buyer's addresses, the postal address is not created
    ''' with the object.
    ''' </summary>
    Public Class cInvoiceRecipientPartyDetails
        Private m_strInvoiceRecipientPartyIdentifier As String
        ''' <summary>
        ''' Created empty. Callers add name lines in order through the getter, and duplicate or
        ''' empty strings are not rejected.
        ''' </summary>
        Private m_lstInvoiceRecipientOrganisationNames As New List(Of String)
        Private m_strInvoiceRecipientOrganisationTaxCode As String
        ''' <summary>
        ''' Not initialised, so it is Nothing on a new object. Reading
        ''' InvoiceRecipientPostalAddressDetails.InvoiceRecipientTownName before assigning a
        ''' cInvoiceRecipientPostalAddressDetails throws a NullReferenceException.
        ''' </summary>
        Private m_oInvoiceRecipientPostalAddressDetails As cInvoiceRecipientPostalAddressDetails

        Property InvoiceRecipientPartyIdentifier As String
            Get
                Return m_strInvoiceRecipientPartyIdentifier
            End Get
            Set(value As String)
                m_strInvoiceRecipientPartyIdentifier = value
            End Set
        End Property
        ''' <summary>
        ''' Replacing the list through the setter drops the previously held names from this object.
        ''' The old list stays intact for any code still holding it.
        ''' </summary>
        Property InvoiceRecipientOrganisationNames As List(Of String)
            Get
                Return m_lstInvoiceRecipientOrganisationNames
            End Get
            Set(value As List(Of String))
                m_lstInvoiceRecipientOrganisationNames = value
            End Set
        End Property
        Property InvoiceRecipientOrganisationTaxCode As String
            Get
                Return m_strInvoiceRecipientOrganisationTaxCode
            End Get
            Set(value As String)
                m_strInvoiceRecipientOrganisationTaxCode = value
            End Set
        End Property
        ''' <summary>
        ''' Returns Nothing until a caller assigns an address, so callers must check for Nothing or
        ''' assign an address before reaching into it.
        ''' </summary>
        Property InvoiceRecipientPostalAddressDetails As cInvoiceRecipientPostalAddressDetails
            Get
                Return m_oInvoiceRecipientPostalAddressDetails
            End Get
            Set(value As cInvoiceRecipientPostalAddressDetails)
                m_oInvoiceRecipientPostalAddressDetails = value
            End Set
        End Property

        ''' <summary>
        ''' Same layout as the seller and buyer address classes but a distinct type, so instances
        ''' are not interchangeable with them.
        ''' </summary>
        Public Class cInvoiceRecipientPostalAddressDetails
            Private m_strInvoiceRecipientStreetName As String
            Private m_strInvoiceRecipientTownName As String
            Private m_strInvoiceRecipientPostCodeIdentifier As String
            Private m_strCountryCode As String
            Private m_strCountryName As String
            Private m_strInvoiceRecipientPostOfficeBoxIdentifier As String

            Property InvoiceRecipientStreetName As String
                Get
                    Return m_strInvoiceRecipientStreetName
                End Get
                Set(value As String)
                    m_strInvoiceRecipientStreetName = value
                End Set
            End Property
            Property InvoiceRecipientTownName As String
                Get
                    Return m_strInvoiceRecipientTownName
                End Get
                Set(value As String)
                    m_strInvoiceRecipientTownName = value
                End Set
            End Property
            Property InvoiceRecipientPostCodeIdentifier As String
                Get
                    Return m_strInvoiceRecipientPostCodeIdentifier
                End Get
                Set(value As String)
                    m_strInvoiceRecipientPostCodeIdentifier = value
                End Set
            End Property
            Property CountryCode As String
                Get
                    Return m_strCountryCode
                End Get
                Set(value As String)
                    m_strCountryCode = value
                End Set
            End Property
            Property CountryName As String
                Get
                    Return m_strCountryName
                End Get
                Set(value As String)
                    m_strCountryName = value
                End Set
            End Property
            Property InvoiceRecipientPostOfficeBoxIdentifier As String
                Get
                    Return m_strInvoiceRecipientPostOfficeBoxIdentifier
                End Get
                Set(value As String)
                    m_strInvoiceRecipientPostOfficeBoxIdentifier = value
                End Set
            End Property
        End Class
    End Class

    ''' <summary>
    ''' Describes the buying party with an identifier, name, department, tax code and an address
    ''' that is created with the object.
    ''' </summary>
    Public Class cBuyerPartyDetails
        Private m_strBuyerPartyIdentifier As String
        Private m_strBuyerOrganisationName As String
        Private m_strBuyerOrganisationDepartment As String
        Private m_strBuyerOrganisationTaxCode As String
        Private m_oBuyerPostalAddressDetails As New cBuyerPostalAddressDetails

        Property BuyerPartyIdentifier As String
            Get
                Return m_strBuyerPartyIdentifier
            End Get
            Set(value As String)
                m_strBuyerPartyIdentifier = value
            End Set
        End Property
        Property BuyerOrganisationName As String
            Get
                Return m_strBuyerOrganisationName
            End Get
            Set(value As String)
                m_strBuyerOrganisationName = value
            End Set
        End Property
        Property BuyerOrganisationDepartment As String
            Get
                Return m_strBuyerOrganisationDepartment
            End Get
            Set(value As String)
                m_strBuyerOrganisationDepartment = value
            End Set
        End Property
        Property BuyerOrganisationTaxCode As String
            Get
                Return m_strBuyerOrganisationTaxCode
            End Get
            Set(value As String)
                m_strBuyerOrganisationTaxCode = value
            End Set
        End Property
        ''' <summary>
        ''' Same reference behaviour as the seller's address: the getter returns the stored object
        ''' and the setter swaps it, so one address object assigned to two buyers is shared between
        ''' them.
        ''' </summary>
        Property BuyerPostalAddressDetails As cBuyerPostalAddressDetails
            Get
                Return m_oBuyerPostalAddressDetails
            End Get
            Set(value As cBuyerPostalAddressDetails)
                m_oBuyerPostalAddressDetails = value
            End Set
        End Property

        ''' <summary>
        ''' Buyer address. As in the other two address classes, CountryCode and CountryName carry no
        ''' party prefix.
        ''' </summary>
        Public Class cBuyerPostalAddressDetails
            Private m_strBuyerStreetName As String
            Private m_strBuyerTownName As String
            Private m_strBuyerPostCodeIdentifier As String
            Private m_strCountryCode As String
            Private m_strCountryName As String
            Private m_strBuyerPostOfficeBoxIdentifier As String

            Property BuyerStreetName As String
                Get
                    Return m_strBuyerStreetName
                End Get
                Set(value As String)
                    m_strBuyerStreetName = value
                End Set
            End Property
            Property BuyerTownName As String
                Get
                    Return m_strBuyerTownName
                End Get
                Set(value As String)
                    m_strBuyerTownName = value
                End Set
            End Property
            Property BuyerPostCodeIdentifier As String
                Get
                    Return m_strBuyerPostCodeIdentifier
                End Get
                Set(value As String)
                    m_strBuyerPostCodeIdentifier = value
                End Set
            End Property
            Property CountryCode As String
                Get
                    Return m_strCountryCode
                End Get
                Set(value As String)
                    m_strCountryCode = value
                End Set
            End Property
            Property CountryName As String
                Get
                    Return m_strCountryName
                End Get
                Set(value As String)
                    m_strCountryName = value
                End Set
            End Property
            Property BuyerPostOfficeBoxIdentifier As String
                Get
                    Return m_strBuyerPostOfficeBoxIdentifier
                End Get
                Set(value As String)
                    m_strBuyerPostOfficeBoxIdentifier = value
                End Set
            End Property
        End Class
    End Class
    ''' <summary>
    ''' Buyer contact channels, kept in a class separate from cBuyerPartyDetails and linked to no
    ''' buyer object here.
    ''' </summary>
    Public Class cBuyerCommunicationDetails
        Private m_strBuyerPhoneNumberIdentifier As String
        Private m_strBuyerEmailaddressIdentifier As String

        Property BuyerPhoneNumberIdentifier As String
            Get
                Return m_strBuyerPhoneNumberIdentifier
            End Get
            Set(value As String)
                m_strBuyerPhoneNumberIdentifier = value
            End Set
        End Property
        Property BuyerEmailaddressIdentifier As String
            Get
                Return m_strBuyerEmailaddressIdentifier
            End Get
            Set(value As String)
                m_strBuyerEmailaddressIdentifier = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the invoice header: type and origin codes, numbers, references, order and agreement
    ''' dates, totals, account hints, free texts, VAT rows and payment terms. Each date has a
    ''' companion _Format string and each total a companion currency string, all with per-instance
    ''' defaults. The class stores these side by side and never formats a date, converts a currency
    ''' or adds up amounts.
    ''' </summary>
    Public Class cInvoiceDetails
        Private m_strInvoiceTypeCode As String
        ''' <summary>
        ''' Defaults to "SPY" as the code list label for InvoiceTypeCode. The code itself starts as
        ''' Nothing, so a new object carries the label with no code.
        ''' </summary>
        Private m_strInvoiceTypeCode_CodeListAgencyIdentifier As String = "SPY"
        Private m_strInvoiceTypeText As String
        Private m_strOriginCode As String
        Private m_strOriginText As String
        Private m_strInvoiceNumber As String
        ''' <summary>
        ''' Unset dates in this class read as Date.MinValue because Date is a value type. The
        ''' _Format field next to each date is a separate string and does not change when the date
        ''' does.
        ''' </summary>
        Private m_dtInvoiceDate As Date
        ''' <summary>
        ''' Format label stored with InvoiceDate. No code in this class reads it or uses it to turn
        ''' the Date into text, so changing it alters only the stored label.
        ''' </summary>
        Private m_strInvoiceDate_Format As String = "CCYYMMDD"
        ''' <summary>
        ''' Separate from InvoiceNumber. Nothing ties whether it is set to the value of
        ''' InvoiceTypeCode.
        ''' </summary>
        Private m_strOriginalInvoiceNumber As String
        Private m_strSellerReferenceIdentifier As String
        Private m_strSellerReferenceIdentifierUrlText As String
        Private m_strBuyersSellerIdentifier As String
        Private m_strSellersBuyerIdentifier As String
        Private m_strOrderIdentifier As String
        Private m_strOrderIdentifierUrlText As String
        Private m_dtOrderDate As Date
        Private m_strOrderDate_Format As String = "CCYYMMDD"
        Private m_dtOrderConfirmationDate As Date
        Private m_strOrderConfirmationDate_Format As String = "CCYYMMDD"
        Private m_strAgreementIdentifier As String
        Private m_dtAgreementDate As Date
        Private m_strAgreementDate_Format As String = "CCYYMMDD"
        Private m_strBuyerReferenceIdentifier As String
        Private m_strProjectReferenceIdentifier As String
        ''' <summary>
        ''' The three totals are independent Decimal fields starting at 0, and nothing keeps the
        ''' included amount equal to excluded plus VAT. For example, setting the excluded total to
        ''' 100 and the VAT total to 24 leaves the included total at 0 until 124 is set separately.
        ''' </summary>
        Private m_decInvoiceTotalVatExcludedAmount As Decimal
        ''' <summary>
        ''' Each total carries its own currency label, all defaulting to "EUR". Changing one, for
        ''' example the VAT-excluded label, leaves the other two at "EUR", so callers must change
        ''' all three to keep them consistent.
        ''' </summary>
        Private m_strInvoiceTotalVatExcludedAmount_AmountCurrencyIdentifier As String = "EUR"
        Private m_decInvoiceTotalVatAmount As Decimal
        Private m_strInvoiceTotalVatAmount_AmountCurrencyIdentifier As String = "EUR"
        Private m_decInvoiceTotalVatIncludedAmount As Decimal
        Private m_strInvoiceTotalVatIncludedAmount_AmountCurrencyIdentifier As String = "EUR"
        ''' <summary>
        ''' The short and normal account identifiers are two independent strings. Setting one
        ''' neither fills nor clears the other.
        ''' </summary>
        Private m_strShortProposedAccountIdentifier As String
        Private m_strNormalProposedAccountIdentifier As String
        Private m_strProposedAccountText As String
        Private m_strAccountDimensionText As String
        Private m_strSellerAccountText As String
        ''' <summary>
        ''' Created empty. Rows are added through the getter and kept in insertion order. Their
        ''' amounts are not summed into the invoice totals, so rows with base amounts of 60 and 40
        ''' leave InvoiceTotalVatExcludedAmount at whatever was assigned.
        ''' </summary>
        Private m_lstVatSpecificationDetails As New List(Of cVatSpecificationDetails)
        Private m_strInvoiceFreeText As String
        Private m_strInvoiceVatFreeText As String
        ''' <summary>
        ''' Created empty like the VAT rows. Each entry brings its own term text, due date and
        ''' overdue-fine object, and no limit is placed on how many entries are kept.
        ''' </summary>
        Private m_lstPaymentTermsDetails As New List(Of cPaymentTermsDetails)

        ''' <summary>
        ''' The type code and type text are stored separately. No lookup fills the text from the
        ''' code or the code from the text.
        ''' </summary>
        Property InvoiceTypeCode As String
            Get
                Return m_strInvoiceTypeCode
            End Get
            Set(value As String)
                m_strInvoiceTypeCode = value
            End Set
        End Property
        Property InvoiceTypeCode_CodeListAgencyIdentifier As String
            Get
                Return m_strInvoiceTypeCode_CodeListAgencyIdentifier
            End Get
            Set(value As String)
                m_strInvoiceTypeCode_CodeListAgencyIdentifier = value
            End Set
        End Property
        Property InvoiceTypeText As String
            Get
                Return m_strInvoiceTypeText
            End Get
            Set(value As String)
                m_strInvoiceTypeText = value
            End Set
        End Property
        ''' <summary>
        ''' OriginCode and OriginText are independent strings, and neither is derived from the
        ''' other.
        ''' </summary>
        Property OriginCode As String
            Get
                Return m_strOriginCode
            End Get
            Set(value As String)
                m_strOriginCode = value
            End Set
        End Property
        Property OriginText As String
            Get
                Return m_strOriginText
            End Get
            Set(value As String)
                m_strOriginText = value
            End Set
        End Property
        Property InvoiceNumber As String
            Get
                Return m_strInvoiceNumber
            End Get
            Set(value As String)
                m_strInvoiceNumber = value
            End Set
        End Property
        Property InvoiceDate As Date
            Get
                Return m_dtInvoiceDate
            End Get
            Set(value As Date)
                m_dtInvoiceDate = value
            End Set
        End Property
        Property InvoiceDate_Format As String
            Get
                Return m_strInvoiceDate_Format
            End Get
            Set(value As String)
                m_strInvoiceDate_Format = value
            End Set
        End Property
        Property OriginalInvoiceNumber As String
            Get
                Return m_strOriginalInvoiceNumber
            End Get
            Set(value As String)
                m_strOriginalInvoiceNumber = value
            End Set
        End Property
        Property SellerReferenceIdentifier As String
            Get
                Return m_strSellerReferenceIdentifier
            End Get
            Set(value As String)
                m_strSellerReferenceIdentifier = value
            End Set
        End Property
        Property SellerReferenceIdentifierUrlText As String
            Get
                Return m_strSellerReferenceIdentifierUrlText
            End Get
            Set(value As String)
                m_strSellerReferenceIdentifierUrlText = value
            End Set
        End Property
        Property BuyersSellerIdentifier As String
            Get
                Return m_strBuyersSellerIdentifier
            End Get
            Set(value As String)
                m_strBuyersSellerIdentifier = value
            End Set
        End Property
        Property SellersBuyerIdentifier As String
            Get
                Return m_strSellersBuyerIdentifier
            End Get
            Set(value As String)
                m_strSellersBuyerIdentifier = value
            End Set
        End Property
        ''' <summary>
        ''' The order identifier and its UrlText companion are set separately, as with the seller
        ''' reference pair above.
        ''' </summary>
        Property OrderIdentifier As String
            Get
                Return m_strOrderIdentifier
            End Get
            Set(value As String)
                m_strOrderIdentifier = value
            End Set
        End Property
        Property OrderIdentifierUrlText As String
            Get
                Return m_strOrderIdentifierUrlText
            End Get
            Set(value As String)
                m_strOrderIdentifierUrlText = value
            End Set
        End Property
        Property OrderDate As Date
            Get
                Return m_dtOrderDate
            End Get
            Set(value As Date)
                m_dtOrderDate = value
            End Set
        End Property
        Property OrderDate_Format As String
            Get
                Return m_strOrderDate_Format
            End Get
            Set(value As String)
                m_strOrderDate_Format = value
            End Set
        End Property
        Property OrderConfirmationDate As Date
            Get
                Return m_dtOrderConfirmationDate
            End Get
            Set(value As Date)
                m_dtOrderConfirmationDate = value
            End Set
        End Property
        Property OrderConfirmationDate_Format As String
            Get
                Return m_strOrderConfirmationDate_Format
            End Get
            Set(value As String)
                m_strOrderConfirmationDate_Format = value
            End Set
        End Property
        ''' <summary>
        ''' The agreement identifier and agreement date are independent. A date may be set without
        ''' an identifier and the reverse.
        ''' </summary>
        Property AgreementIdentifier As String
            Get
                Return m_strAgreementIdentifier
            End Get
            Set(value As String)
                m_strAgreementIdentifier = value
            End Set
        End Property
        Property AgreementDate As Date
            Get
                Return m_dtAgreementDate
            End Get
            Set(value As Date)
                m_dtAgreementDate = value
            End Set
        End Property
        Property AgreementDate_Format As String
            Get
                Return m_strAgreementDate_Format
            End Get
            Set(value As String)
                m_strAgreementDate_Format = value
            End Set
        End Property
        Property BuyerReferenceIdentifier As String
            Get
                Return m_strBuyerReferenceIdentifier
            End Get
            Set(value As String)
                m_strBuyerReferenceIdentifier = value
            End Set
        End Property
        Property ProjectReferenceIdentifier As String
            Get
                Return m_strProjectReferenceIdentifier
            End Get
            Set(value As String)
                m_strProjectReferenceIdentifier = value
            End Set
        End Property
        ''' <summary>
        ''' Stored as Decimal, so a value such as 0.1 is held exactly. No rounding to a fixed number
        ''' of decimal places is applied here.
        ''' </summary>
        Property InvoiceTotalVatExcludedAmount As Decimal
            Get
                Return m_decInvoiceTotalVatExcludedAmount
            End Get
            Set(value As Decimal)
                m_decInvoiceTotalVatExcludedAmount = value
            End Set
        End Property
        Property InvoiceTotalVatExcludedAmount_AmountCurrencyIdentifier As String
            Get
                Return m_strInvoiceTotalVatExcludedAmount_AmountCurrencyIdentifier
            End Get
            Set(value As String)
                m_strInvoiceTotalVatExcludedAmount_AmountCurrencyIdentifier = value
            End Set
        End Property
        ''' <summary>
        ''' Not derived from the VAT rows: with rows whose VatRateAmount values are 24 and 10, this
        ''' still reads 0 unless 34 is assigned directly.
        ''' </summary>
        Property InvoiceTotalVatAmount As Decimal
            Get
                Return m_decInvoiceTotalVatAmount
            End Get
            Set(value As Decimal)
                m_decInvoiceTotalVatAmount = value
            End Set
        End Property
        Property InvoiceTotalVatAmount_AmountCurrencyIdentifier As String
            Get
                Return m_strInvoiceTotalVatAmount_AmountCurrencyIdentifier
            End Get
            Set(value As String)
                m_strInvoiceTotalVatAmount_AmountCurrencyIdentifier = value
            End Set
        End Property
        Property InvoiceTotalVatIncludedAmount As Decimal
            Get
                Return m_decInvoiceTotalVatIncludedAmount
            End Get
            Set(value As Decimal)
                m_decInvoiceTotalVatIncludedAmount = value
            End Set
        End Property
        Property InvoiceTotalVatIncludedAmount_AmountCurrencyIdentifier As String
            Get
                Return m_strInvoiceTotalVatIncludedAmount_AmountCurrencyIdentifier
            End Get
            Set(value As String)
                m_strInvoiceTotalVatIncludedAmount_AmountCurrencyIdentifier = value
            End Set
        End Property
        Property ShortProposedAccountIdentifier As String
            Get
                Return m_strShortProposedAccountIdentifier
            End Get
            Set(value As String)
                m_strShortProposedAccountIdentifier = value
            End Set
        End Property
        Property NormalProposedAccountIdentifier As String
            Get
                Return m_strNormalProposedAccountIdentifier
            End Get
            Set(value As String)
                m_strNormalProposedAccountIdentifier = value
            End Set
        End Property
        Property ProposedAccountText As String
            Get
                Return m_strProposedAccountText
            End Get
            Set(value As String)
                m_strProposedAccountText = value
            End Set
        End Property
        Property AccountDimensionText As String
            Get
                Return m_strAccountDimensionText
            End Get
            Set(value As String)
                m_strAccountDimensionText = value
            End Set
        End Property
        Property SellerAccountText As String
            Get
                Return m_strSellerAccountText
            End Get
            Set(value As String)
                m_strSellerAccountText = value
            End Set
        End Property
        Property VatSpecificationDetails As List(Of cVatSpecificationDetails)
            Get
                Return m_lstVatSpecificationDetails
            End Get
            Set(value As List(Of cVatSpecificationDetails))
                m_lstVatSpecificationDetails = value
            End Set
        End Property
        ''' <summary>
        ''' Invoice-level free text, separate from InvoiceVatFreeText and from each VAT row's
        ''' VatFreeText. Nothing here merges them.
        ''' </summary>
        Property InvoiceFreeText As String
            Get
                Return m_strInvoiceFreeText
            End Get
            Set(value As String)
                m_strInvoiceFreeText = value
            End Set
        End Property
        Property InvoiceVatFreeText As String
            Get
                Return m_strInvoiceVatFreeText
            End Get
            Set(value As String)
                m_strInvoiceVatFreeText = value
            End Set
        End Property
        Property PaymentTermsDetails As List(Of cPaymentTermsDetails)
            Get
                Return m_lstPaymentTermsDetails
            End Get
            Set(value As List(Of cPaymentTermsDetails))
                ' Accepts Nothing, after which the getter returns Nothing and Add calls through it
                ' will throw.
                m_lstPaymentTermsDetails = value
            End Set
        End Property

        ''' <summary>
        ''' One VAT breakdown row: base amount, rate percent, VAT code, VAT amount and free text.
        ''' The rate and the amounts are independent Decimals with no computation between them. A
        ''' row with base 200 and rate 24 keeps VatRateAmount at 0 until 48 is assigned.
        ''' </summary>
        Public Class cVatSpecificationDetails
            Private m_decVatBaseAmount As Decimal
            ''' <summary>
            ''' The base amount and the VAT amount each carry their own currency label defaulting to
            ''' "EUR". These labels are not linked to each other or to the invoice totals' labels.
            ''' </summary>
            Private m_strVatBaseAmount_AmountCurrencyIdentifier As String = "EUR"
            ''' <summary>
            ''' Holds a Decimal even though its prefix differs from the other amount fields.
            ''' Fractional rates such as 25.5 are stored exactly, and no range check stops negative
            ''' values or values above 100.
            ''' </summary>
            Private m_dVatRatePercent As Decimal
            ''' <summary>
            ''' Independent of VatRatePercent. Nothing checks that a code fits a rate, so any code
            ''' is accepted with a rate of 0.
            ''' </summary>
            Private m_strVatCode As String
            Private m_decVatRateAmount As Decimal
            Private m_strVatRateAmount_AmountCurrencyIdentifier As String = "EUR"
            Private m_strVatFreeText As String

            Property VatBaseAmount As Decimal
                Get
                    Return m_decVatBaseAmount
                End Get
                Set(value As Decimal)
                    m_decVatBaseAmount = value
                End Set
            End Property
            Property VatBaseAmount_AmountCurrencyIdentifier As String
                Get
                    Return m_strVatBaseAmount_AmountCurrencyIdentifier
                End Get
                Set(value As String)
                    m_strVatBaseAmount_AmountCurrencyIdentifier = value
                End Set
            End Property
            Property VatRatePercent As Decimal
                Get
                    Return m_dVatRatePercent
                End Get
                Set(value As Decimal)
                    m_dVatRatePercent = value
                End Set
            End Property
            Property VatCode As String
                Get
                    Return m_strVatCode
                End Get
                Set(value As String)
                    m_strVatCode = value
                End Set
            End Property
            Property VatRateAmount As Decimal
                Get
                    Return m_decVatRateAmount
                End Get
                Set(value As Decimal)
                    m_decVatRateAmount = value
                End Set
            End Property
            Property VatRateAmount_AmountCurrencyIdentifier As String
                Get
                    Return m_strVatRateAmount_AmountCurrencyIdentifier
                End Get
                Set(value As String)
                    m_strVatRateAmount_AmountCurrencyIdentifier = value
                End Set
            End Property
            Property VatFreeText As String
                Get
                    Return m_strVatFreeText
                End Get
                Set(value As String)
                    m_strVatFreeText = value
                End Set
            End Property
        End Class
        ''' <summary>
        ''' One payment term entry. Each instance creates its own overdue-fine object, so fine
        ''' details set on one term never appear on another.
        ''' </summary>
        Public Class cPaymentTermsDetails
            Private m_strPaymentTermsFreeText As String
            ''' <summary>
            ''' An unset due date reads as Date.MinValue. Its format label defaults separately, to
            ''' the same "CCYYMMDD" string the invoice dates use.
            ''' </summary>
            Private m_dtInvoiceDueDate As Date
            Private m_strInvoiceDueDate_Format As String = "CCYYMMDD"
            ''' <summary>
            ''' Created with the term, so fine percentages and amounts can be set directly. The
            ''' free-text list inside the fine object, by contrast, starts as Nothing.
            ''' </summary>
            Private m_oPaymentOverDueFineDetails As New cPaymentOverDueFineDetails

            Property PaymentTermsFreeText As String
                Get
                    Return m_strPaymentTermsFreeText
                End Get
                Set(value As String)
                    m_strPaymentTermsFreeText = value
                End Set
            End Property
            Property InvoiceDueDate As Date
                Get
                    Return m_dtInvoiceDueDate
                End Get
                Set(value As Date)
                    m_dtInvoiceDueDate = value
                End Set
            End Property
            Property InvoiceDueDate_Format As String
                Get
                    Return m_strInvoiceDueDate_Format
                End Get
                Set(value As String)
                    m_strInvoiceDueDate_Format = value
                End Set
            End Property
            Property PaymentOverDueFineDetails As cPaymentOverDueFineDetails
                Get
                    Return m_oPaymentOverDueFineDetails
                End Get
                Set(value As cPaymentOverDueFineDetails)
                    m_oPaymentOverDueFineDetails = value
                End Set
            End Property

            ''' <summary>
            ''' Overdue-fine terms: free-text lines, a percent, and a fixed amount with its currency
            ''' label. The percent and the fixed amount are independent Decimals starting at 0, and
            ''' nothing here chooses between them or combines them.
            ''' </summary>
            Public Class cPaymentOverDueFineDetails
                ''' <summary>
                ''' Not initialised, so PaymentOverDueFineFreeTexts is Nothing on a new object. A
                ''' caller must assign a List(Of String) before adding lines, unlike the
                ''' organisation-name and specification lists, which start empty.
                ''' </summary>
                Private m_lstPaymentOverDueFineFreeTexts As List(Of String)
                Private m_decPaymentOverDueFinePercent As Decimal
                Private m_decPaymentOverDueFixedAmount As Decimal
                ''' <summary>
                ''' Defaults to "EUR" per instance. It labels only the fixed amount, since the
                ''' percent has no companion currency field.
                ''' </summary>
                Private m_strPaymentOverDueFixedAmount_AmountCurrencyIdentifier As String = "EUR"

                Property PaymentOverDueFineFreeTexts As List(Of String)
                    Get
                        Return m_lstPaymentOverDueFineFreeTexts
                    End Get
                    Set(value As List(Of String))
                        m_lstPaymentOverDueFineFreeTexts = value
                    End Set
                End Property
                ''' <summary>
                ''' The percent has no range check. Its default of 0 is also a valid stored value,
                ''' so an unset percent cannot be told apart from an explicit 0.
                ''' </summary>
                Property PaymentOverDueFinePercent As Decimal
                    Get
                        Return m_decPaymentOverDueFinePercent
                    End Get
                    Set(value As Decimal)
                        m_decPaymentOverDueFinePercent = value
                    End Set
                End Property
                Property PaymentOverDueFixedAmount As Decimal
                    Get
                        Return m_decPaymentOverDueFixedAmount
                    End Get
                    Set(value As Decimal)
                        m_decPaymentOverDueFixedAmount = value
                    End Set
                End Property
                Property PaymentOverDueFixedAmount_AmountCurrencyIdentifier As String
                    Get
                        Return m_strPaymentOverDueFixedAmount_AmountCurrencyIdentifier
                    End Get
                    Set(value As String)
                        m_strPaymentOverDueFixedAmount_AmountCurrencyIdentifier = value
                    End Set
                End Property
            End Class
        End Class
    End Class
    ''' <summary>
    ''' Payment status held as a code and a method text. Both start as Nothing, and no list of
    ''' allowed codes is enforced.
    ''' </summary>
    Public Class cPaymentStatusDetails
        Private m_strPaymentStatusCode As String
        Private m_strPaymentMethodText As String

        Property PaymentStatusCode As String
            Get
                Return m_strPaymentStatusCode
            End Get
            Set(value As String)
                m_strPaymentStatusCode = value
            End Set
        End Property
        Property PaymentMethodText As String
            Get
                Return m_strPaymentMethodText
            End Get
            Set(value As String)
                m_strPaymentMethodText = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Wraps free-text specification lines in a list created empty. Lines keep insertion order and
    ''' may repeat.
    ''' </summary>
    Public Class cSpecificationDetails
        Private m_lstSpecificationFreeTexts As New List(Of String)

        Property SpecificationFreeTexts As List(Of String)
            Get
                Return m_lstSpecificationFreeTexts
            End Get
            Set(value As List(Of String))
                m_lstSpecificationFreeTexts = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Groups payment instruction data into identification, party and instruction parts. All three
    ''' are created with the parent, so each nested value can be set straight away. As in the other
    ''' sections, replacing a part through its setter swaps the whole object.
    ''' </summary>
    Public Class cEpiDetails
        Private m_oEpiIdentificationDetails As New cEpiIdentificationDetails
        Private m_oEpiPartyDetails As New cEpiPartyDetails
        Private m_oEpiPaymentInstructionDetails As New cEpiPaymentInstructionDetails

        ''' <summary>
        ''' Returns the live part, so EpiIdentificationDetails.EpiReference = ... writes into this
        ''' object without any reassignment.
        ''' </summary>
        Property EpiIdentificationDetails As cEpiIdentificationDetails
            Get
                Return m_oEpiIdentificationDetails
            End Get
            Set(value As cEpiIdentificationDetails)
                m_oEpiIdentificationDetails = value
            End Set
        End Property
        Property EpiPartyDetails As cEpiPartyDetails
            Get
                Return m_oEpiPartyDetails
            End Get
            Set(value As cEpiPartyDetails)
                m_oEpiPartyDetails = value
            End Set
        End Property
        Property EpiPaymentInstructionDetails As cEpiPaymentInstructionDetails
            Get
                Return m_oEpiPaymentInstructionDetails
            End Get
            Set(value As cEpiPaymentInstructionDetails)
                m_oEpiPaymentInstructionDetails = value
            End Set
        End Property

        ''' <summary>
        ''' Identification part of the payment instruction: a date with its format label, a
        ''' reference, a URL string, an e-mail string and order info lines. All of these are stored
        ''' as given.
        ''' </summary>
        Public Class cEpiIdentificationDetails
            Private m_dtEpiDate As Date
            ''' <summary>
            ''' Defaults to the same format label as the invoice dates. It is only stored and is not
            ''' used to format EpiDate here.
            ''' </summary>
            Private m_strEpiDate_Format As String = "CCYYMMDD"
            Private m_strEpiReference As String
            Private m_strEpiUrl As String
            Private m_strEpiEmail As String
            ''' <summary>
            ''' Not initialised, so EpiOrderInfo is Nothing until a list is assigned. Callers must
            ''' create the list before adding lines.
            ''' </summary>
            Private m_lstEpiOrderInfo As List(Of String)

            Property EpiDate As Date
                Get
                    Return m_dtEpiDate
                End Get
                Set(value As Date)
                    m_dtEpiDate = value
                End Set
            End Property
            Property EpiDate_Format As String
                Get
                    Return m_strEpiDate_Format
                End Get
                Set(value As String)
                    m_strEpiDate_Format = value
                End Set
            End Property
            Property EpiReference As String
                Get
                    Return m_strEpiReference
                End Get
                Set(value As String)
                    m_strEpiReference = value
                End Set
            End Property
            Property EpiUrl As String
                Get
                    Return m_strEpiUrl
                End Get
                Set(value As String)
                    m_strEpiUrl = value
                End Set
            End Property
            Property EpiEmail As String
                Get
                    Return m_strEpiEmail
                End Get
                Set(value As String)
                    m_strEpiEmail = value
                End Set
            End Property
            Property EpiOrderInfo As List(Of String)
                Get
                    Return m_lstEpiOrderInfo
                End Get
                Set(value As List(Of String))
                    m_lstEpiOrderInfo = value
                End Set
            End Property
        End Class
        ''' <summary>
        ''' Holds the two party parts of the payment instruction. Both are created with it, so
        ''' identifiers and account data can be set without extra construction.
        ''' </summary>
        Public Class cEpiPartyDetails
            Private m_oEpiBfiPartyDetails As New cEpiBfiPartyDetails
            Private m_oEpiBeneficiaryPartyDetails As New cEpiBeneficiaryPartyDetails

            Property EpiBfiPartyDetails As cEpiBfiPartyDetails
                Get
                    Return m_oEpiBfiPartyDetails
                End Get
                Set(value As cEpiBfiPartyDetails)
                    m_oEpiBfiPartyDetails = value
                End Set
            End Property
            Property EpiBeneficiaryPartyDetails As cEpiBeneficiaryPartyDetails
                Get
                    Return m_oEpiBeneficiaryPartyDetails
                End Get
                Set(value As cEpiBeneficiaryPartyDetails)
                    m_oEpiBeneficiaryPartyDetails = value
                End Set
            End Property

            ''' <summary>
            ''' An identifier with a scheme label that defaults to "BIC". This class names the label
            ''' with an _IdentificationSchemeName suffix, while cSellerAccountDetails uses
            ''' _IdentificationScheme for the same kind of label, so code mapping between the two
            ''' must use both names.
            ''' </summary>
            Public Class cEpiBfiPartyDetails
                Private m_strEpiBfiIdentifier As String
                Private m_strEpiBfiIdentifier_IdentificationSchemeName As String = "BIC"

                Property EpiBfiIdentifier As String
                    Get
                        Return m_strEpiBfiIdentifier
                    End Get
                    Set(value As String)
                        m_strEpiBfiIdentifier = value
                    End Set
                End Property
                Property EpiBfiIdentifier_IdentificationSchemeName As String
                    Get
                        Return m_strEpiBfiIdentifier_IdentificationSchemeName
                    End Get
                    Set(value As String)
                        m_strEpiBfiIdentifier_IdentificationSchemeName = value
                    End Set
                End Property
            End Class
            ''' <summary>
            ''' Beneficiary data: name and address as one string, an identifier, and an account
            ''' whose scheme label defaults to "BBAN" rather than the "IBAN" used for seller
            ''' accounts. Nothing converts or checks an account against either label.
            ''' </summary>
            Public Class cEpiBeneficiaryPartyDetails
                ''' <summary>
                ''' A single string rather than separate name and address fields, so any line
                ''' structure inside it is up to the caller.
                ''' </summary>
                Private m_strEpiNameAddressDetails As String
                Private m_strEpiBei As String
                Private m_strEpiAccountID As String
                Private m_strEpiAccountID_IdentificationSchemeName As String = "BBAN"

                Property EpiNameAddressDetails As String
                    Get
                        Return m_strEpiNameAddressDetails
                    End Get
                    Set(value As String)
                        m_strEpiNameAddressDetails = value
                    End Set
                End Property
                Property EpiBei As String
                    Get
                        Return m_strEpiBei
                    End Get
                    Set(value As String)
                        m_strEpiBei = value
                    End Set
                End Property
                ''' <summary>
                ''' Stored exactly as given. Its scheme label stays "BBAN" unless it is changed
                ''' separately, whatever form the account string takes.
                ''' </summary>
                Property EpiAccountID As String
                    Get
                        Return m_strEpiAccountID
                    End Get
                    Set(value As String)
                        m_strEpiAccountID = value
                    End Set
                End Property
                Property EpiAccountID_IdentificationSchemeName As String
                    Get
                        Return m_strEpiAccountID_IdentificationSchemeName
                    End Get
                    Set(value As String)
                        m_strEpiAccountID_IdentificationSchemeName = value
                    End Set
                End Property
            End Class
        End Class
        ''' <summary>
        ''' Payment instruction values: an ID and an instruction code, a remittance reference with
        ''' its scheme label, an instructed amount with its currency, a charge with its option, and
        ''' a date with its format label.
        ''' </summary>
        Public Class cEpiPaymentInstructionDetails
            Private m_strEpiPaymentInstructionID As String
            Private m_strEpiInstructionCode As String
            Private m_strEpiRemittanceInfoIdentifier As String
            ''' <summary>
            ''' Starts as Nothing with no default, unlike most label fields in these classes, so a
            ''' caller has to set it alongside EpiRemittanceInfoIdentifier.
            ''' </summary>
            Private m_strEpiRemittanceInfoIdentifier_IdentificationSchemeName As String
            ''' <summary>
            ''' An independent Decimal starting at 0. It is not taken from
            ''' InvoiceTotalVatIncludedAmount or any other total, so callers copy the amount in
            ''' themselves, for example setting both to 124.
            ''' </summary>
            Private m_decEpiInstructedAmount As Decimal
            Private m_strEpiInstructedAmount_AmountCurrencyIdentifier As String = "EUR"
            Private m_strEpiCharge As String
            ''' <summary>
            ''' Defaults to "SHA" as a label beside EpiCharge. EpiCharge itself starts as Nothing,
            ''' and the two are stored separately.
            ''' </summary>
            Private m_strEpiCharge_ChargeOption As String = "SHA"
            Private m_dtEpiDateOptionDate As Date
            ''' <summary>
            ''' Has no default, unlike the other date format labels that start as "CCYYMMDD", so it
            ''' is Nothing until set. The date beside it reads as Date.MinValue while unset.
            ''' </summary>
            Private m_strEpiDateOptionDate_Format As String

            Property EpiPaymentInstructionID As String
                Get
                    Return m_strEpiPaymentInstructionID
                End Get
                Set(value As String)
                    m_strEpiPaymentInstructionID = value
                End Set
            End Property
            Property EpiInstructionCode As String
                Get
                    Return m_strEpiInstructionCode
                End Get
                Set(value As String)
                    m_strEpiInstructionCode = value
                End Set
            End Property
            Property EpiRemittanceInfoIdentifier As String
                Get
                    Return m_strEpiRemittanceInfoIdentifier
                End Get
                Set(value As String)
                    m_strEpiRemittanceInfoIdentifier = value
                End Set
            End Property
            Property EpiRemittanceInfoIdentifier_IdentificationSchemeName As String
                Get
                    Return m_strEpiRemittanceInfoIdentifier_IdentificationSchemeName
                End Get
                Set(value As String)
                    m_strEpiRemittanceInfoIdentifier_IdentificationSchemeName = value
                End Set
            End Property
            Property EpiInstructedAmount As Decimal
                Get
                    Return m_decEpiInstructedAmount
                End Get
                Set(value As Decimal)
                    m_decEpiInstructedAmount = value
                End Set
            End Property
            Property EpiInstructedAmount_AmountCurrencyIdentifier As String
                Get
                    Return m_strEpiInstructedAmount_AmountCurrencyIdentifier
                End Get
                Set(value As String)
                    m_strEpiInstructedAmount_AmountCurrencyIdentifier = value
                End Set
            End Property
            Property EpiCharge As String
                Get
                    Return m_strEpiCharge
                End Get
                Set(value As String)
                    m_strEpiCharge = value
                End Set
            End Property
            Property EpiCharge_ChargeOption As String
                Get
                    Return m_strEpiCharge_ChargeOption
                End Get
                Set(value As String)
                    m_strEpiCharge_ChargeOption = value
                End Set
            End Property
            Property EpiDateOptionDate As Date
                Get
                    Return m_dtEpiDateOptionDate
                End Get
                Set(value As Date)
                    m_dtEpiDateOptionDate = value
                End Set
            End Property
            Property EpiDateOptionDate_Format As String
                Get
                    Return m_strEpiDateOptionDate_Format
                End Get
                Set(value As String)
                    m_strEpiDateOptionDate_Format = value
                End Set
            End Property
        End Class
    End Class
End Class
