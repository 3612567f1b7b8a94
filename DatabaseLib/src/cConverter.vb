' Converts a database Invoice entity, with its rows, tax lines and payment term, into a cFinvoice
' e-invoice object. It first validates the company's bank and VAT data and the customer's address,
' and throws before anything is built if a check fails. It then fills the seller, buyer, invoice
' totals, per-rate VAT specification, payment terms, invoice rows and bank payment (Epi) sections
' in that order. FormatReference zero-pads the payment reference written into the Epi section.
' Country codes, language and currency are fixed values rather than read from the invoice.
Imports FinvoiceLib
Imports FinvoiceLib.cFinvoiceClasses
Imports CommonLib.Conversions

''' <summary>
''' Holds no state; both members are Shared, so callers use the class name and need no instance.
''' </summary>
Public Class cConverter


    ''' <summary>
    ''' Builds a new cFinvoice from scratch on each call. On the first failed check it throws an
    ''' Exception whose message is in Finnish, so no partially filled object is ever returned.
    ''' Beyond oInvoice's own fields, it reads oInvoice.InvoiceTaxes, oInvoice.InvoiceRows and
    ''' oInvoice.PaymentTerm.
    ''' </summary>
    Public Shared Function ConvertToFinvoice(ByRef oInvoice As Invoice, ByRef oDataContext As System.Data.Linq.DataContext) As cFinvoice

        Dim oInvoiceRows As List(Of cFinvoiceRow)
        Dim oFinvoice As cFinvoice
        ' Company and customer values are read into locals once, so the value that passes
        ' validation is the same one written into the output later.
        Dim strCompanyEInvoiceName As String = oInvoice.CompanyEInvoiceName
        Dim strCompanyEInvoiceBankAccountIBAN As String = oInvoice.CompanyEInvoiceBankAccountIBAN
        Dim strCompanyEInvoiceBankAccountBic As String = oInvoice.CompanyEInvoiceBankAccountBic
        Dim strCompanyEInvoiceVatRegistrationNumber As String = oInvoice.CompanyEInvoiceVatRegistrationNumber
        Dim strCompanyEInvoiceStreetAddress As String = oInvoice.CompanyEInvoiceStreetAddress
        Dim strCompanyEInvoicePostalCode As String = oInvoice.CompanyEInvoicePostalCode
        Dim strCompanyEInvoiceCity As String = oInvoice.CompanyEInvoiceCity

        Dim strCustomerEInvoiceName As String = oInvoice.CustomerEInvoiceName
        Dim strCustomerEInvoiceBankAccountIBAN As String = oInvoice.CustomerEInvoiceBankAccountIBAN
        Dim strCustomerEInvoiceBankAccountBic As String = oInvoice.CustomerEInvoiceBankAccountBic
        Dim strCustomerEInvoiceVatRegistrationNumber As String = oInvoice.CustomerEInvoiceVatRegistrationNumber
        Dim strCustomerEInvoiceStreetAddress As String = oInvoice.CustomerEInvoiceStreetAddress
        Dim strCustomerEInvoicePostalCode As String = oInvoice.CustomerEInvoicePostalCode
        Dim strCustomerEInvoiceCity As String = oInvoice.CustomerEInvoiceCity

        ' Check Bank account IBAN <Pattern value="[a-zA-Z]{2}[0-9]{2}[a-zA-Z0-9]{4}[0-9]{7}([a-zA-Z0-9]?){0,16}" />
        If CommonLib.RegularExpressions.CheckFormat("[a-zA-Z]{2}[0-9]{2}[a-zA-Z0-9]{4}[0-9]{7}([a-zA-Z0-9]?){0,16}", strCompanyEInvoiceBankAccountIBAN).Count = 0 Then
            ' Reached when CheckFormat yields no entries for the company IBAN; the raw value is
            ' put in the message so the stored data can be located.
            Throw New Exception("Yrityksen IBAN-numero on epäkelvossa muodossa, arvo: " & strCompanyEInvoiceBankAccountIBAN)
        End If

        ' Check Finnish BIC-code <Pattern value="([a-zA-Z]{4}[a-zA-Z]{2}[a-zA-Z0-9]{2}([a-zA-Z0-9]{3})?)" />
        If CommonLib.RegularExpressions.CheckFormat("([a-zA-Z]{4}[a-zA-Z]{2}[a-zA-Z0-9]{2}([a-zA-Z0-9]{3})?)", strCompanyEInvoiceBankAccountBic).Count = 0 Then
            Throw New Exception("Yrityksen BIC-koodi on epäkelvossa muodossa, arvo: " & strCompanyEInvoiceBankAccountBic)
        End If
        ' Check vat registration code <Pattern value="((FI)?[0-9]{8})" />
        If CommonLib.RegularExpressions.CheckFormat("((FI)?[0-9]{8})", ConvertBusinessIdentityCodeToVAT(strCompanyEInvoiceVatRegistrationNumber)).Count = 0 Then
            ' The pattern is tested against the converted VAT form, but the message shows the
            ' identity code as stored on the invoice.
            Throw New Exception("Yrityksen Y-tunnus on epäkelvossa muodossa, arvo: " & strCompanyEInvoiceVatRegistrationNumber)
        End If
        ' Check that company name is inserted
        If ConvStr(strCompanyEInvoiceName).Length < 2 Then
            ' A name of fewer than two characters after ConvStr counts as missing.
            Throw New Exception("Yrityksen nimi puuttuu")
        End If
        ' Assert receiver street
        If ConvStr(strCustomerEInvoiceStreetAddress).Length < 2 Then
            ' Only the customer's street, city and postal code are enforced here. The customer's
            ' IBAN, BIC and VAT number pass through unchecked, and each message includes the
            ' invoice number.
            Throw New Exception("Laskun " & oInvoice.InvoiceNumber & " saajan lähiosoite puuttuu")
        End If
        ' Assert receiver city
        If ConvStr(strCustomerEInvoiceCity).Length < 2 Then
            Throw New Exception("Laskun " & oInvoice.InvoiceNumber & " saajan kaupunki puuttuu")
        End If
        ' Assert receiver postal code
        If ConvStr(strCustomerEInvoicePostalCode).Length < 2 Then
            Throw New Exception("Laskun " & oInvoice.InvoiceNumber & " saajan postiosoite puuttuu")
        End If

        ' Construct
        oFinvoice = New cFinvoice()

        ' Set OVT und operator from database
        oFinvoice.YritysVerkkolaskutunnus = oInvoice.CompanyEInvoiceOVT
        oFinvoice.YritysVerkkolaskuOperaattori = oInvoice.CompanyEInvoiceOperator
        oFinvoice.AsiakasVerkkolaskutunnus = oInvoice.CustomerEInvoiceOVT
        oFinvoice.AsiakasVerkkolaskuOperaattori = oInvoice.CustomerEInvoiceOperator

        ' Sections not produced by this conversion are set to Nothing, or to empty strings for
        ' text fields.
        oFinvoice.MessageTransmissionDetails = Nothing
        oFinvoice.SellerPartyDetails.SellerPartyIdentifier = strCompanyEInvoiceVatRegistrationNumber
        oFinvoice.SellerPartyDetails.SellerOrganisationName = strCompanyEInvoiceName
        ' The seller identifier above keeps the stored identity code, while the tax code holds the
        ' converted VAT form that was validated.
        oFinvoice.SellerPartyDetails.SellerOrganisationTaxCode = ConvertBusinessIdentityCodeToVAT(strCompanyEInvoiceVatRegistrationNumber)
        oFinvoice.SellerPartyDetails.SellerOrganisationTaxCodeUrlText = "http://europa.eu.int/comm/taxation_customs/vies/fi/vieshome.htm"
        oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.SellerStreetName = strCompanyEInvoiceStreetAddress
        oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.SellerTownName = strCompanyEInvoiceCity
        oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.SellerPostCodeIdentifier = strCompanyEInvoicePostalCode
        oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.CountryCode = "FI"
        oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.CountryName = "Suomi"
        oFinvoice.SellerContactPersonName = ""
        oFinvoice.SellerCommunicationDetails.SellerPhoneNumberIdentifier = ""
        oFinvoice.SellerCommunicationDetails.SellerEmailaddressIdentifier = ""
        oFinvoice.SellerInformationDetails.SellerVatRegistration = oInvoice.CompanyEInvoiceVatObligated
        ' Filled with the conversion time, not a stored date, so converting the same invoice twice
        ' gives different values here and in the other Now() fields.
        oFinvoice.SellerInformationDetails.SellerVatRegistrationDate = Now()
        oFinvoice.SellerInformationDetails.SellerPhoneNumber = oInvoice.CompanyEInvoicePhoneNumber
        oFinvoice.SellerInformationDetails.SellerFaxNumber = ""
        oFinvoice.SellerInformationDetails.SellerCommonEmailaddressIdentifier = oInvoice.CompanyEInvoiceEmailAddress
        oFinvoice.SellerInformationDetails.SellerWebaddressIdentifier = ""
        oFinvoice.SellerInformationDetails.SellerFreeText = ""

        With oFinvoice.SellerInformationDetails.SellerAccountDetails
            ' Exactly one seller account is added, holding the validated IBAN and BIC.
            Dim oSellerAccountDetail As New cFinvoiceClasses.cSellerInformationDetails.cSellerAccountDetails()
            oSellerAccountDetail.SellerAccountID = strCompanyEInvoiceBankAccountIBAN
            oSellerAccountDetail.SellerBic = strCompanyEInvoiceBankAccountBic
            .Add(oSellerAccountDetail)
        End With
        oFinvoice.InvoiceSenderPartyDetails = Nothing
        oFinvoice.InvoiceRecipientPartyDetails = Nothing
        oFinvoice.InvoiceRecipientLanguageCode = "FI"
        oFinvoice.BuyerPartyDetails.BuyerPartyIdentifier = strCustomerEInvoiceVatRegistrationNumber
        oFinvoice.BuyerPartyDetails.BuyerOrganisationName = strCustomerEInvoiceName
        ' The buyer's number is converted the same way as the seller's but was never validated
        ' first.
        oFinvoice.BuyerPartyDetails.BuyerOrganisationTaxCode = ConvertBusinessIdentityCodeToVAT(strCustomerEInvoiceVatRegistrationNumber)

        With oFinvoice.BuyerPartyDetails.BuyerPostalAddressDetails
            .BuyerStreetName = strCustomerEInvoiceStreetAddress
            .BuyerTownName = strCustomerEInvoiceCity
            .BuyerPostCodeIdentifier = strCustomerEInvoicePostalCode
            .CountryCode = "FI"
            .CountryName = "Suomi"
        End With
        oFinvoice.BuyerContactPersonName = oInvoice.InvoiceCustomerContact
        oFinvoice.BuyerCommunicationDetails.BuyerPhoneNumberIdentifier = ""
        oFinvoice.BuyerCommunicationDetails.BuyerEmailaddressIdentifier = ""
        ' The type code, text and origin are constants, so every output is labelled as an original
        ' invoice.
        oFinvoice.InvoiceDetails.InvoiceTypeCode = "INV01"
        oFinvoice.InvoiceDetails.InvoiceTypeText = "LASKU"
        oFinvoice.InvoiceDetails.OriginCode = "Original"
        oFinvoice.InvoiceDetails.InvoiceNumber = ConvStr(oInvoice.InvoiceNumber)
        oFinvoice.InvoiceDetails.InvoiceDate = oInvoice.InvoiceDate
        oFinvoice.InvoiceDetails.OriginalInvoiceNumber = Nothing
        oFinvoice.InvoiceDetails.SellerReferenceIdentifier = ConvStr(oInvoice.InvoiceCustomerNumber)
        oFinvoice.InvoiceDetails.BuyersSellerIdentifier = oInvoice.InvoiceYourReference
        oFinvoice.InvoiceDetails.SellersBuyerIdentifier = oInvoice.InvoiceCustomerNumber.ToString
        oFinvoice.InvoiceDetails.OrderIdentifier = ConvStr(oInvoice.InvoiceYourReference)
        oFinvoice.InvoiceDetails.OrderDate = oInvoice.InvoiceDate
        oFinvoice.InvoiceDetails.OrderConfirmationDate = Now()
        oFinvoice.InvoiceDetails.AgreementIdentifier = ""
        oFinvoice.InvoiceDetails.AgreementDate = Now()
        oFinvoice.InvoiceDetails.BuyerReferenceIdentifier = ""
        oFinvoice.InvoiceDetails.ProjectReferenceIdentifier = ""
        ' Totals are copied as stored, not recomputed from the rows, so they must already agree
        ' with the row and tax data.
        oFinvoice.InvoiceDetails.InvoiceTotalVatExcludedAmount = oInvoice.InvoiceSumWithoutTaxes
        oFinvoice.InvoiceDetails.InvoiceTotalVatAmount = oInvoice.InvoiceSumTax
        oFinvoice.InvoiceDetails.InvoiceTotalVatIncludedAmount = oInvoice.InvoiceSumWithTaxes

        ' VAT specification per tax rate
        For Each oInvoiceTax In oInvoice.InvoiceTaxes
            With oFinvoice.InvoiceDetails.VatSpecificationDetails
                Dim oVatSpecificationDetail As New cInvoiceDetails.cVatSpecificationDetails()
                ' The VAT base for a rate is the sum of row net amounts whose tax percentage
                ' equals that rate. For example, rows of 100 and 50 at 24 % and 30 at 10 % give a
                ' base of 150 for the 24 % entry. A rate with no matching rows gets 0, and two tax
                ' entries with the same percentage each get the full base.
                oVatSpecificationDetail.VatBaseAmount = oInvoice.InvoiceRows.Where(Function(r) r.InvoiceRowTaxPercentage = oInvoiceTax.InvoiceTaxPercentage).Sum(Function(r) r.InvoiceRowSumWithoutTax)
                oVatSpecificationDetail.VatBaseAmount_AmountCurrencyIdentifier = "EUR"
                oVatSpecificationDetail.VatRatePercent = oInvoiceTax.InvoiceTaxPercentage
                oVatSpecificationDetail.VatRateAmount = oInvoiceTax.InvoiceTaxSum
                oVatSpecificationDetail.VatRateAmount_AmountCurrencyIdentifier = "EUR"
                oVatSpecificationDetail.VatFreeText = ""
                .Add(oVatSpecificationDetail)
            End With
        Next

        oFinvoice.InvoiceDetails.InvoiceFreeText = oInvoice.InvoiceNotes

        With oFinvoice.InvoiceDetails.PaymentTermsDetails
            Dim oPaymentTermsDetail As New cInvoiceDetails.cPaymentTermsDetails()
            ' A missing payment term gives an empty free text instead of reading through Nothing.
            oPaymentTermsDetail.PaymentTermsFreeText = If(oInvoice.PaymentTerm Is Nothing, "", oInvoice.PaymentTerm.PaymentTermDescription)
            oPaymentTermsDetail.InvoiceDueDate = oInvoice.InvoiceDueDate
            With oPaymentTermsDetail
                ' The overdue fine section is always present, with 0 percent and 0 fixed amount.
                .PaymentOverDueFineDetails = New cInvoiceDetails.cPaymentTermsDetails.cPaymentOverDueFineDetails With {
                    .PaymentOverDueFineFreeTexts = New List(Of String),
                    .PaymentOverDueFinePercent = 0,
                    .PaymentOverDueFixedAmount = 0
                }
            End With
            .Add(oPaymentTermsDetail)
            ' .First adds one empty fine text to the first payment terms entry. That is the entry
            ' just added only when the list started empty.
            .First.PaymentOverDueFineDetails.PaymentOverDueFineFreeTexts.Add("")
        End With

        oFinvoice.PaymentStatusDetails = Nothing
        oFinvoice.VirtualBankBarCode = ""
        oInvoiceRows = New List(Of cFinvoiceRow)
        ' One cFinvoiceRow is created per source row, in source order.
        For Each oInvoiceRow In oInvoice.InvoiceRows
            Dim oFinvoiceRow As New cFinvoiceRow
            With oFinvoiceRow
                .ArticleIdentifier = oInvoiceRow.ProductCode
                .ArticleName = oInvoiceRow.ProductName
                ' Delivered and ordered quantities both take InvoiceRowAmount, and the unit code
                ' is reused for both quantities and for the unit price.
                .DeliveredQuantity = New cFinvoiceRow.cDeliveredQuantity With {
                    .DeliveredQuantity = oInvoiceRow.InvoiceRowAmount,
                    .DeliveredQuantity_QuanitityUnitCode = oInvoiceRow.InvoiceRowUnit}
                .OrderedQuantity = New cFinvoiceRow.cOrderedQuantity With {
                    .OrderedQuantity = oInvoiceRow.InvoiceRowAmount,
                    .OrderedQuantity_QuanitityUnitCode = oInvoiceRow.InvoiceRowUnit
                }
                .UnitPriceAmount = oInvoiceRow.InvoiceRowPrice
                .UnitPriceAmount_UnitPriceUnitCode = oInvoiceRow.InvoiceRowUnit
                .RowFreeTexts.Add(oInvoiceRow.InvoiceRowInfo)
                .RowVatRatePercent = oInvoiceRow.InvoiceRowTaxPercentage
                ' Without a discount value, RowDiscountPercent keeps whatever default cFinvoiceRow
                ' gives it.
                If oInvoiceRow.InvoiceRowDiscountPercentage.HasValue Then .RowDiscountPercent = ConvDec(oInvoiceRow.InvoiceRowDiscountPercentage)
                .RowVatAmount = oInvoiceRow.InvoiceRowTaxSum
                .RowVatExcludedAmount = oInvoiceRow.InvoiceRowSumWithoutTax
                .RowAmount = oInvoiceRow.InvoiceRowSumWithTax
            End With
            oInvoiceRows.Add(oFinvoiceRow)
        Next

        ' The finished list replaces the InvoiceRows collection on the cFinvoice.
        oFinvoice.InvoiceRows = oInvoiceRows
        oFinvoice.EpiDetails.EpiIdentificationDetails.EpiDate = Now()
        oFinvoice.EpiDetails.EpiIdentificationDetails.EpiReference = ""
        ' The payment section reuses the company BIC, name, identity code and IBAN validated at
        ' the top.
        oFinvoice.EpiDetails.EpiPartyDetails.EpiBfiPartyDetails.EpiBfiIdentifier = strCompanyEInvoiceBankAccountBic
        oFinvoice.EpiDetails.EpiPartyDetails.EpiBeneficiaryPartyDetails.EpiNameAddressDetails = strCompanyEInvoiceName
        oFinvoice.EpiDetails.EpiPartyDetails.EpiBeneficiaryPartyDetails.EpiBei = strCompanyEInvoiceVatRegistrationNumber
        oFinvoice.EpiDetails.EpiPartyDetails.EpiBeneficiaryPartyDetails.EpiAccountID = strCompanyEInvoiceBankAccountIBAN
        oFinvoice.EpiDetails.EpiPartyDetails.EpiBeneficiaryPartyDetails.EpiAccountID_IdentificationSchemeName = "IBAN"
        ' Spaces are removed before padding, so "1234 5" becomes "12345" and then fifteen zeros
        ' followed by 12345.
        oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiRemittanceInfoIdentifier = FormatReference(Replace(oInvoice.InvoiceReference, " ", ""))
        oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiRemittanceInfoIdentifier_IdentificationSchemeName = "SPY"
        ' The amount to pay is the VAT-included total, and the payment date is the invoice due
        ' date.
        oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiInstructedAmount = oInvoice.InvoiceSumWithTaxes
        oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiInstructedAmount_AmountCurrencyIdentifier = "EUR"
        oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiCharge = "SHA"
        oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiDateOptionDate = oInvoice.InvoiceDueDate

        oFinvoice.SpecificationDetails = Nothing
        Return oFinvoice
    End Function

    ''' <summary>
    ''' Left-pads the reference with zeros to 20 characters; for example, "1232" becomes sixteen
    ''' zeros followed by 1232. A reference already 20 or more characters long is returned
    ''' unchanged, and a Nothing argument throws because PadLeft is called on it.
    ''' </summary>
    Public Shared Function FormatReference(strReference As String) As String
        Return strReference.PadLeft(20, "0"c)
    End Function
End Class
