Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.Schema
Imports FinvoiceLib.cFinvoiceClasses.cInvoiceDetails
Imports FinvoiceLib.cFinvoiceClasses.cSellerInformationDetails
Imports CommonLib.Conversions
Imports FinvoiceLib.cFinvoiceClasses

''' <summary>
''' Shared-only helpers that build a Finvoice document and its SOAP envelope from a cFinvoice,
''' validate the document, and format values for it. The only state is ValidationErrors.
''' </summary>
Public Class cFinvoiceDocument

#Region "Declarations"
    ''' <summary>
    ''' Holds the messages from the most recent ValidateDocument call only. It is one list for the
    ''' whole process, filled by LogValidationError.
    ''' </summary>
    Public Shared Property ValidationErrors As List(Of String) = New List(Of String)
#End Region

#Region "Finvoice"

    ''' <summary>
    ''' Builds the whole invoice in one VB XML literal, so the element order in the output is
    ''' exactly the order written below, and each call returns a new document. Names, street and
    ''' town names, post codes, contact data and row article fields pass through CutText with a
    ''' limit of 35, or 70 for e-mail addresses and 100 for ArticleName; all other strings go in
    ''' uncut. Invoice totals, VAT figures, row amounts, unit prices, quantities and the instructed
    ''' payment amount pass through FormatDecimal, so they carry a decimal comma. Each list gives
    ''' one element per item in its enumeration order, and an empty list adds none.
    ''' </summary>
    Public Shared Function FillDocument(oFinvoice As cFinvoice) As XDocument
        ' Each optional block is written as If(x IsNot Nothing, <element>, Nothing), and an
        ' embedded Nothing adds no node, so the whole block is left out. Some objects have no such
        ' guard and must be set, or building throws: SellerPartyDetails,
        ' SellerCommunicationDetails, BuyerPartyDetails, InvoiceDetails, EpiDetails and its
        ' sub-objects, and every list passed to Select. Scalar fields that are Nothing still
        ' produce their element, left empty. OriginalInvoiceNumber is the only element dropped
        ' when its text is empty. InvoiceTypeText is upper-cased with the current culture's rules.
        ' EpiReference gets a space appended before Trim, so a Nothing still yields a string and
        ' surrounding whitespace is dropped. Dates are written as yyyyMMdd to match their
        ' Format="CCYYMMDD" attribute. ValidateDocument checks the element order here against
        ' Finvoice13.xsd, so moving a block can make validation fail.
        Dim oDocument As XDocument = <?xml version="1.0" encoding="ISO-8859-15"?>
                                     <?xml-stylesheet type='text/xsl' href='Finvoice.xsl'?>
                                     <Finvoice xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" xmlns:xsd="http://www.w3.org/2001/XMLSchema" xsi:noNamespaceSchemaLocation="Finvoice.xsd" Version="1.3">
                                         <%= If(oFinvoice.MessageTransmissionDetails IsNot Nothing,
                                             <MessageTransmissionDetails>
                                                 <MessageSenderDetails>
                                                     <FromIdentifier><%= oFinvoice.MessageTransmissionDetails.MessageSenderDetails.FromIdentifier %></FromIdentifier>
                                                     <FromIntermediator><%= oFinvoice.MessageTransmissionDetails.MessageSenderDetails.FromIntermediator %></FromIntermediator>
                                                 </MessageSenderDetails>
                                                 <MessageReceiverDetails>
                                                     <ToIdentifier><%= oFinvoice.MessageTransmissionDetails.MessageReceiverDetails.ToIdentifier %></ToIdentifier>
                                                     <ToIntermediator><%= oFinvoice.MessageTransmissionDetails.MessageReceiverDetails.ToIntermediator %></ToIntermediator>
                                                 </MessageReceiverDetails>
                                                 <MessageDetails>
                                                     <MessageIdentifier><%= oFinvoice.MessageTransmissionDetails.MessageDetails.MessageIdentifier %></MessageIdentifier>
                                                     <MessageTimeStamp><%= ConvertToXMLTimeStamp(oFinvoice.MessageTransmissionDetails.MessageDetails.MessageTimeStamp) %></MessageTimeStamp>
                                                     <RefToMessageIdentifier><%= oFinvoice.MessageTransmissionDetails.MessageDetails.RefToMessageIdentifier %></RefToMessageIdentifier>
                                                 </MessageDetails>
                                             </MessageTransmissionDetails>, Nothing) %>
                                         <SellerPartyDetails>
                                             <SellerPartyIdentifier><%= oFinvoice.SellerPartyDetails.SellerPartyIdentifier %></SellerPartyIdentifier>
                                             <SellerPartyIdentifierUrlText><%= oFinvoice.SellerPartyDetails.SellerPartyIdentifierUrlText %></SellerPartyIdentifierUrlText>
                                             <SellerOrganisationName><%= CutText(oFinvoice.SellerPartyDetails.SellerOrganisationName, 35) %></SellerOrganisationName>
                                             <SellerOrganisationDepartment><%= oFinvoice.SellerPartyDetails.SellerOrganisationDepartment %></SellerOrganisationDepartment>
                                             <SellerOrganisationTaxCode><%= oFinvoice.SellerPartyDetails.SellerOrganisationTaxCode %></SellerOrganisationTaxCode>
                                             <SellerOrganisationTaxCodeUrlText><%= oFinvoice.SellerPartyDetails.SellerOrganisationTaxCodeUrlText %></SellerOrganisationTaxCodeUrlText>
                                             <%= If(oFinvoice.SellerPartyDetails.SellerPostalAddressDetails IsNot Nothing,
                                                 <SellerPostalAddressDetails>
                                                     <SellerStreetName><%= CutText(oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.SellerStreetName, 35) %></SellerStreetName>
                                                     <SellerTownName><%= CutText(oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.SellerTownName, 35) %></SellerTownName>
                                                     <SellerPostCodeIdentifier><%= CutText(oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.SellerPostCodeIdentifier, 35) %></SellerPostCodeIdentifier>
                                                     <CountryCode><%= oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.CountryCode %></CountryCode>
                                                     <CountryName><%= oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.CountryName %></CountryName>
                                                     <SellerPostOfficeBoxIdentifier><%= oFinvoice.SellerPartyDetails.SellerPostalAddressDetails.SellerPostOfficeBoxIdentifier %></SellerPostOfficeBoxIdentifier>
                                                 </SellerPostalAddressDetails>, Nothing) %>
                                         </SellerPartyDetails>
                                         <SellerOrganisationUnitNumber><%= oFinvoice.SellerOrganisationUnitNumber %></SellerOrganisationUnitNumber>
                                         <SellerSiteCode><%= oFinvoice.SellerSiteCode %></SellerSiteCode>
                                         <SellerContactPersonName><%= CutText(oFinvoice.SellerContactPersonName, 35) %></SellerContactPersonName>
                                         <SellerCommunicationDetails>
                                             <SellerPhoneNumberIdentifier><%= CutText(oFinvoice.SellerCommunicationDetails.SellerPhoneNumberIdentifier, 35) %></SellerPhoneNumberIdentifier>
                                             <SellerEmailaddressIdentifier><%= CutText(oFinvoice.SellerCommunicationDetails.SellerEmailaddressIdentifier, 70) %></SellerEmailaddressIdentifier>
                                         </SellerCommunicationDetails>
                                         <%= If(oFinvoice.SellerInformationDetails IsNot Nothing,
                                             <SellerInformationDetails>
                                                 <SellerPhoneNumber><%= oFinvoice.SellerInformationDetails.SellerPhoneNumber %></SellerPhoneNumber>
                                                 <SellerFaxNumber><%= oFinvoice.SellerInformationDetails.SellerFaxNumber %></SellerFaxNumber>
                                                 <SellerCommonEmailaddressIdentifier><%= oFinvoice.SellerInformationDetails.SellerCommonEmailaddressIdentifier %></SellerCommonEmailaddressIdentifier>
                                                 <SellerWebaddressIdentifier><%= oFinvoice.SellerInformationDetails.SellerWebaddressIdentifier %></SellerWebaddressIdentifier>
                                                 <SellerFreeText><%= oFinvoice.SellerInformationDetails.SellerFreeText %></SellerFreeText>
                                                 <%= oFinvoice.SellerInformationDetails.SellerAccountDetails.Select(Function(oSellerAccountDetail) _
                                                                                                                         <SellerAccountDetails>
                                                                                                                             <SellerAccountID IdentificationSchemeName="IBAN"><%= oSellerAccountDetail.SellerAccountID %></SellerAccountID>
                                                                                                                             <SellerBic IdentificationSchemeName="BIC"><%= oSellerAccountDetail.SellerBic %></SellerBic>
                                                                                                                         </SellerAccountDetails>) %>
                                                 <%= oFinvoice.SellerInformationDetails.InvoiceRecipientDetails.Select(Function(oInvoiceRecipientDetail) _
                                                                                                                            <InvoiceRecipientDetails>
                                                                                                                                <InvoiceRecipientAddress><%= oInvoiceRecipientDetail.InvoiceRecipientAddress %></InvoiceRecipientAddress>
                                                                                                                                <InvoiceRecipientIntermediatorAddress><%= oInvoiceRecipientDetail.InvoiceRecipientIntermediatorAddress %></InvoiceRecipientIntermediatorAddress>
                                                                                                                            </InvoiceRecipientDetails>) %>
                                             </SellerInformationDetails>, Nothing) %>
                                         <%= If(oFinvoice.InvoiceSenderPartyDetails IsNot Nothing,
                                             <InvoiceSenderPartyDetails>
                                                 <InvoiceSenderPartyIdentifier><%= oFinvoice.InvoiceSenderPartyDetails.InvoiceSenderPartyIdentifier %></InvoiceSenderPartyIdentifier>
                                                 <InvoiceSenderOrganisationName><%= oFinvoice.InvoiceSenderPartyDetails.InvoiceSenderOrganisationName %></InvoiceSenderOrganisationName>
                                                 <InvoiceSenderOrganisationTaxCode><%= oFinvoice.InvoiceSenderPartyDetails.InvoiceSenderOrganisationTaxCode %></InvoiceSenderOrganisationTaxCode>
                                             </InvoiceSenderPartyDetails>, Nothing) %>
                                         <%= If(oFinvoice.InvoiceRecipientPartyDetails IsNot Nothing,
                                             <InvoiceRecipientPartyDetails>
                                                 <InvoiceRecipientPartyIdentifier><%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientPartyIdentifier %></InvoiceRecipientPartyIdentifier>
                                                 <%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientOrganisationNames.Select(Function(oInvoiceRecipientOrganisationName) _
                                                                                                                                          <InvoiceRecipientOrganisationName><%= oInvoiceRecipientOrganisationName %></InvoiceRecipientOrganisationName>) %>
                                                 <InvoiceRecipientOrganisationTaxCode><%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientOrganisationTaxCode %></InvoiceRecipientOrganisationTaxCode>
                                                 <%= If(oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientPostalAddressDetails IsNot Nothing,
                                                     <InvoiceRecipientPostalAddressDetails>
                                                         <InvoiceRecipientStreetName><%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientPostalAddressDetails.InvoiceRecipientStreetName %></InvoiceRecipientStreetName>
                                                         <InvoiceRecipientTownName><%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientPostalAddressDetails.InvoiceRecipientTownName %></InvoiceRecipientTownName>
                                                         <InvoiceRecipientPostCodeIdentifier><%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientPostalAddressDetails.InvoiceRecipientPostCodeIdentifier %></InvoiceRecipientPostCodeIdentifier>
                                                         <CountryCode><%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientPostalAddressDetails.CountryCode %></CountryCode>
                                                         <CountryName><%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientPostalAddressDetails.CountryName %></CountryName>
                                                         <InvoiceRecipientPostOfficeBoxIdentifier><%= oFinvoice.InvoiceRecipientPartyDetails.InvoiceRecipientPostalAddressDetails.InvoiceRecipientPostOfficeBoxIdentifier %></InvoiceRecipientPostOfficeBoxIdentifier>
                                                     </InvoiceRecipientPostalAddressDetails>, Nothing) %>
                                             </InvoiceRecipientPartyDetails>, Nothing) %>
                                         <InvoiceRecipientOrganisationUnitNumber><%= oFinvoice.InvoiceRecipientOrganisationUnitNumber %></InvoiceRecipientOrganisationUnitNumber>
                                         <InvoiceRecipientSiteCode><%= oFinvoice.InvoiceRecipientSiteCode %></InvoiceRecipientSiteCode>
                                         <InvoiceRecipientContactPersonName><%= oFinvoice.InvoiceRecipientContactPersonName %></InvoiceRecipientContactPersonName>
                                         <InvoiceRecipientContactPersonFunction><%= oFinvoice.InvoiceRecipientContactPersonFunction %></InvoiceRecipientContactPersonFunction>
                                         <InvoiceRecipientContactPersonDepartment><%= oFinvoice.InvoiceRecipientContactPersonDepartment %></InvoiceRecipientContactPersonDepartment>
                                         <InvoiceRecipientLanguageCode><%= oFinvoice.InvoiceRecipientLanguageCode %></InvoiceRecipientLanguageCode>
                                         <BuyerPartyDetails>
                                             <BuyerPartyIdentifier><%= oFinvoice.BuyerPartyDetails.BuyerPartyIdentifier %></BuyerPartyIdentifier>
                                             <BuyerOrganisationName><%= CutText(oFinvoice.BuyerPartyDetails.BuyerOrganisationName, 35) %></BuyerOrganisationName>
                                             <BuyerOrganisationDepartment><%= oFinvoice.BuyerPartyDetails.BuyerOrganisationDepartment %></BuyerOrganisationDepartment>
                                             <BuyerOrganisationTaxCode><%= oFinvoice.BuyerPartyDetails.BuyerOrganisationTaxCode %></BuyerOrganisationTaxCode>
                                             <%= If(oFinvoice.BuyerPartyDetails.BuyerPostalAddressDetails IsNot Nothing,
                                                 <BuyerPostalAddressDetails>
                                                     <BuyerStreetName><%= CutText(oFinvoice.BuyerPartyDetails.BuyerPostalAddressDetails.BuyerStreetName, 35) %></BuyerStreetName>
                                                     <BuyerTownName><%= CutText(oFinvoice.BuyerPartyDetails.BuyerPostalAddressDetails.BuyerTownName, 35) %></BuyerTownName>
                                                     <BuyerPostCodeIdentifier><%= CutText(oFinvoice.BuyerPartyDetails.BuyerPostalAddressDetails.BuyerPostCodeIdentifier, 35) %></BuyerPostCodeIdentifier>
                                                     <CountryCode><%= oFinvoice.BuyerPartyDetails.BuyerPostalAddressDetails.CountryCode %></CountryCode>
                                                     <CountryName><%= oFinvoice.BuyerPartyDetails.BuyerPostalAddressDetails.CountryName %></CountryName>
                                                     <BuyerPostOfficeBoxIdentifier><%= oFinvoice.BuyerPartyDetails.BuyerPostalAddressDetails.BuyerPostOfficeBoxIdentifier %></BuyerPostOfficeBoxIdentifier>
                                                 </BuyerPostalAddressDetails>, Nothing) %>
                                         </BuyerPartyDetails>
                                         <BuyerOrganisationUnitNumber><%= oFinvoice.BuyerOrganisationUnitNumber %></BuyerOrganisationUnitNumber>
                                         <BuyerSiteCode><%= oFinvoice.BuyerSiteCode %></BuyerSiteCode>
                                         <BuyerContactPersonName><%= CutText(oFinvoice.BuyerContactPersonName, 35) %></BuyerContactPersonName>
                                         <%= If(oFinvoice.BuyerCommunicationDetails IsNot Nothing,
                                             <BuyerCommunicationDetails>
                                                 <BuyerPhoneNumberIdentifier><%= CutText(oFinvoice.BuyerCommunicationDetails.BuyerPhoneNumberIdentifier, 35) %></BuyerPhoneNumberIdentifier>
                                                 <BuyerEmailaddressIdentifier><%= CutText(oFinvoice.BuyerCommunicationDetails.BuyerEmailaddressIdentifier, 70) %></BuyerEmailaddressIdentifier>
                                             </BuyerCommunicationDetails>, Nothing) %>
                                         <InvoiceDetails>
                                             <InvoiceTypeCode CodeListAgencyIdentifier="SPY"><%= oFinvoice.InvoiceDetails.InvoiceTypeCode %></InvoiceTypeCode>
                                             <InvoiceTypeText><%= ConvStr(oFinvoice.InvoiceDetails.InvoiceTypeText, "").ToUpper() %></InvoiceTypeText>
                                             <OriginCode><%= oFinvoice.InvoiceDetails.OriginCode %></OriginCode>
                                             <OriginText><%= oFinvoice.InvoiceDetails.OriginText %></OriginText>
                                             <InvoiceNumber><%= oFinvoice.InvoiceDetails.InvoiceNumber %></InvoiceNumber>
                                             <InvoiceDate Format="CCYYMMDD"><%= oFinvoice.InvoiceDetails.InvoiceDate.ToString("yyyyMMdd") %></InvoiceDate>
                                             <%= If(ConvStr(oFinvoice.InvoiceDetails.OriginalInvoiceNumber, "").Length <> 0,
                                                 <OriginalInvoiceNumber><%= oFinvoice.InvoiceDetails.OriginalInvoiceNumber %></OriginalInvoiceNumber>, Nothing) %>
                                             <SellerReferenceIdentifier><%= oFinvoice.InvoiceDetails.SellerReferenceIdentifier %></SellerReferenceIdentifier>
                                             <SellerReferenceIdentifierUrlText><%= oFinvoice.InvoiceDetails.SellerReferenceIdentifierUrlText %></SellerReferenceIdentifierUrlText>
                                             <BuyersSellerIdentifier><%= oFinvoice.InvoiceDetails.BuyersSellerIdentifier %></BuyersSellerIdentifier>
                                             <SellersBuyerIdentifier><%= oFinvoice.InvoiceDetails.SellersBuyerIdentifier %></SellersBuyerIdentifier>
                                             <OrderIdentifier><%= oFinvoice.InvoiceDetails.OrderIdentifier %></OrderIdentifier>
                                             <OrderIdentifierUrlText><%= oFinvoice.InvoiceDetails.OrderIdentifierUrlText %></OrderIdentifierUrlText>
                                             <OrderDate Format="CCYYMMDD"><%= oFinvoice.InvoiceDetails.OrderDate.ToString("yyyyMMdd") %></OrderDate>
                                             <OrderConfirmationDate Format="CCYYMMDD"><%= oFinvoice.InvoiceDetails.OrderConfirmationDate.ToString("yyyyMMdd") %></OrderConfirmationDate>
                                             <AgreementIdentifier><%= oFinvoice.InvoiceDetails.AgreementIdentifier %></AgreementIdentifier>
                                             <AgreementDate Format="CCYYMMDD"><%= oFinvoice.InvoiceDetails.AgreementDate.ToString("yyyyMMdd") %></AgreementDate>
                                             <BuyerReferenceIdentifier><%= oFinvoice.InvoiceDetails.BuyerReferenceIdentifier %></BuyerReferenceIdentifier>
                                             <ProjectReferenceIdentifier><%= oFinvoice.InvoiceDetails.ProjectReferenceIdentifier %></ProjectReferenceIdentifier>
                                             <InvoiceTotalVatExcludedAmount AmountCurrencyIdentifier=<%= oFinvoice.InvoiceDetails.InvoiceTotalVatExcludedAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oFinvoice.InvoiceDetails.InvoiceTotalVatExcludedAmount) %></InvoiceTotalVatExcludedAmount>
                                             <InvoiceTotalVatAmount AmountCurrencyIdentifier=<%= oFinvoice.InvoiceDetails.InvoiceTotalVatAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oFinvoice.InvoiceDetails.InvoiceTotalVatAmount) %></InvoiceTotalVatAmount>
                                             <InvoiceTotalVatIncludedAmount AmountCurrencyIdentifier=<%= oFinvoice.InvoiceDetails.InvoiceTotalVatIncludedAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oFinvoice.InvoiceDetails.InvoiceTotalVatIncludedAmount) %></InvoiceTotalVatIncludedAmount>
                                             <ShortProposedAccountIdentifier><%= oFinvoice.InvoiceDetails.ShortProposedAccountIdentifier %></ShortProposedAccountIdentifier>
                                             <NormalProposedAccountIdentifier><%= oFinvoice.InvoiceDetails.NormalProposedAccountIdentifier %></NormalProposedAccountIdentifier>
                                             <ProposedAccountText><%= oFinvoice.InvoiceDetails.ProposedAccountText %></ProposedAccountText>
                                             <AccountDimensionText><%= oFinvoice.InvoiceDetails.AccountDimensionText %></AccountDimensionText>
                                             <SellerAccountText><%= oFinvoice.InvoiceDetails.SellerAccountText %></SellerAccountText>
                                             <%= oFinvoice.InvoiceDetails.VatSpecificationDetails.Select(Function(oVatSpecificationDetail) _
                                                                                                              <VatSpecificationDetails>
                                                                                                                  <VatBaseAmount AmountCurrencyIdentifier=<%= oVatSpecificationDetail.VatBaseAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oVatSpecificationDetail.VatBaseAmount) %></VatBaseAmount>
                                                                                                                  <VatRatePercent><%= FormatDecimal(oVatSpecificationDetail.VatRatePercent) %></VatRatePercent>
                                                                                                                  <VatCode><%= oVatSpecificationDetail.VatCode %></VatCode>
                                                                                                                  <VatRateAmount AmountCurrencyIdentifier=<%= oVatSpecificationDetail.VatRateAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oVatSpecificationDetail.VatRateAmount) %></VatRateAmount>
                                                                                                                  <VatFreeText><%= oVatSpecificationDetail.VatFreeText %></VatFreeText>
                                                                                                              </VatSpecificationDetails>) %>
                                             <InvoiceFreeText><%= oFinvoice.InvoiceDetails.InvoiceFreeText %></InvoiceFreeText>
                                             <InvoiceVatFreeText><%= oFinvoice.InvoiceDetails.InvoiceVatFreeText %></InvoiceVatFreeText>
                                             <%= oFinvoice.InvoiceDetails.PaymentTermsDetails.Select(Function(oPaymentTermsDetail) _
                                                                                                          <PaymentTermsDetails>
                                                                                                              <PaymentTermsFreeText><%= oPaymentTermsDetail.PaymentTermsFreeText %></PaymentTermsFreeText>
                                                                                                              <InvoiceDueDate Format="CCYYMMDD"><%= oPaymentTermsDetail.InvoiceDueDate.ToString("yyyyMMdd") %></InvoiceDueDate>
                                                                                                              <PaymentOverDueFineDetails>
                                                                                                                  <%= oPaymentTermsDetail.PaymentOverDueFineDetails.PaymentOverDueFineFreeTexts.Select(Function(strPaymentOverDueFineFreeText) _
                                                                                                                                                                                                           <PaymentOverDueFineFreeText><%= strPaymentOverDueFineFreeText %></PaymentOverDueFineFreeText>) %>
                                                                                                                  <PaymentOverDueFinePercent><%= oPaymentTermsDetail.PaymentOverDueFineDetails.PaymentOverDueFinePercent %></PaymentOverDueFinePercent>
                                                                                                              </PaymentOverDueFineDetails>
                                                                                                          </PaymentTermsDetails>) %>
                                         </InvoiceDetails>
                                         <%= If(oFinvoice.PaymentStatusDetails IsNot Nothing,
                                             <PaymentStatusDetails>
                                                 <PaymentStatusCode><%= oFinvoice.PaymentStatusDetails.PaymentStatusCode %></PaymentStatusCode>
                                                 <PaymentMethodText><%= oFinvoice.PaymentStatusDetails.PaymentMethodText %></PaymentMethodText>
                                             </PaymentStatusDetails>, Nothing) %>
                                         <VirtualBankBarcode><%= oFinvoice.VirtualBankBarCode %></VirtualBankBarcode>
                                         <%= oFinvoice.InvoiceRows.Select(Function(oinvoiceRow) _
                                                                               <InvoiceRow>
                                                                                   <RowSubIdentifier><%= oinvoiceRow.RowSubIdentifier %></RowSubIdentifier>
                                                                                   <ArticleIdentifier><%= CutText(oinvoiceRow.ArticleIdentifier, 35) %></ArticleIdentifier>
                                                                                   <ArticleGroupIdentifier><%= CutText(oinvoiceRow.ArticleGroupIdentifier, 35) %></ArticleGroupIdentifier>
                                                                                   <ArticleName><%= CutText(oinvoiceRow.ArticleName, 100) %></ArticleName>
                                                                                   <ArticleInfoUrlText><%= oinvoiceRow.ArticleInfoUrlText %></ArticleInfoUrlText>
                                                                                   <BuyerArticleIdentifier><%= oinvoiceRow.BuyerArticleIdentifier %></BuyerArticleIdentifier>
                                                                                   <EanCode><%= oinvoiceRow.EanCode %></EanCode>
                                                                                   <RowRegistrationNumberIdentifier><%= oinvoiceRow.RowRegistrationNumberIdentifier %></RowRegistrationNumberIdentifier>
                                                                                   <SerialNumberIdentifier><%= oinvoiceRow.SerialNumberIdentifier %></SerialNumberIdentifier>
                                                                                   <RowActionCode><%= oinvoiceRow.RowActionCode %></RowActionCode>
                                                                                   <%= If(oinvoiceRow.OfferedQuantity IsNot Nothing,
                                                                                       <OfferedQuantity QuantityUnitCode=<%= oinvoiceRow.OfferedQuantity.OfferedQuantity_QuanitityUnitCode %>><%= FormatDecimal(oinvoiceRow.OfferedQuantity.OfferedQuantity) %></OfferedQuantity>, Nothing) %>
                                                                                   <%= If(oinvoiceRow.DeliveredQuantity IsNot Nothing,
                                                                                       <DeliveredQuantity QuantityUnitCode=<%= oinvoiceRow.DeliveredQuantity.DeliveredQuantity_QuanitityUnitCode %>><%= FormatDecimal(oinvoiceRow.DeliveredQuantity.DeliveredQuantity) %></DeliveredQuantity>, Nothing) %>
                                                                                   <%= If(oinvoiceRow.OrderedQuantity IsNot Nothing,
                                                                                       <OrderedQuantity QuantityUnitCode=<%= oinvoiceRow.OrderedQuantity.OrderedQuantity_QuanitityUnitCode %>><%= FormatDecimal(oinvoiceRow.OrderedQuantity.OrderedQuantity) %></OrderedQuantity>, Nothing) %>
                                                                                   <UnitPriceAmount AmountCurrencyIdentifier=<%= oinvoiceRow.UnitPriceAmount_AmountCurrencyIdentifier %> UnitPriceUnitCode=<%= oinvoiceRow.UnitPriceAmount_UnitPriceUnitCode %>><%= FormatDecimal(oinvoiceRow.UnitPriceAmount) %></UnitPriceAmount>
                                                                                   <RowAgreementIdentifier><%= oinvoiceRow.RowAgreementIdentifier %></RowAgreementIdentifier>
                                                                                   <RowShortProposedAccountIdentifier><%= oinvoiceRow.RowShortProposedAccountIdentifier %></RowShortProposedAccountIdentifier>
                                                                                   <RowNormalProposedAccountIdentifier><%= oinvoiceRow.RowNormalProposedAccountIdentifier %></RowNormalProposedAccountIdentifier>
                                                                                   <RowSellerAccountText><%= oinvoiceRow.RowSellerAccountText %></RowSellerAccountText>
                                                                                   <%= oinvoiceRow.RowFreeTexts.Select(Function(strRowFreeText) _
                                                                                                                           <RowFreeText><%= strRowFreeText %></RowFreeText>) %>
                                                                                   <RowDiscountPercent><%= FormatDecimal(oinvoiceRow.RowDiscountPercent) %></RowDiscountPercent>
                                                                                   <RowVatRatePercent><%= FormatDecimal(oinvoiceRow.RowVatRatePercent) %></RowVatRatePercent>
                                                                                   <RowVatCode><%= oinvoiceRow.RowVatCode %></RowVatCode>
                                                                                   <RowVatAmount AmountCurrencyIdentifier=<%= oinvoiceRow.RowVatAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oinvoiceRow.RowVatAmount) %></RowVatAmount>
                                                                                   <RowVatExcludedAmount AmountCurrencyIdentifier=<%= oinvoiceRow.RowVatExcludedAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oinvoiceRow.RowVatExcludedAmount) %></RowVatExcludedAmount>
                                                                                   <RowAmount AmountCurrencyIdentifier=<%= oinvoiceRow.RowAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oinvoiceRow.RowAmount) %></RowAmount>
                                                                               </InvoiceRow>) %>
                                         <EpiDetails>
                                             <EpiIdentificationDetails>
                                                 <EpiDate Format="CCYYMMDD"><%= oFinvoice.EpiDetails.EpiIdentificationDetails.EpiDate.ToString("yyyyMMdd") %></EpiDate>
                                                 <EpiReference><%= (ConvStr(oFinvoice.EpiDetails.EpiIdentificationDetails.EpiReference, "") & " ").Trim() %></EpiReference>
                                                 <EpiUrl><%= oFinvoice.EpiDetails.EpiIdentificationDetails.EpiUrl %></EpiUrl>
                                                 <EpiEmail><%= oFinvoice.EpiDetails.EpiIdentificationDetails.EpiEmail %></EpiEmail>
                                                 <EpiOrderInfo><%= oFinvoice.EpiDetails.EpiIdentificationDetails.EpiOrderInfo %></EpiOrderInfo>
                                             </EpiIdentificationDetails>
                                             <EpiPartyDetails>
                                                 <EpiBfiPartyDetails>
                                                     <EpiBfiIdentifier IdentificationSchemeName="BIC"><%= oFinvoice.EpiDetails.EpiPartyDetails.EpiBfiPartyDetails.EpiBfiIdentifier %></EpiBfiIdentifier>
                                                 </EpiBfiPartyDetails>
                                                 <EpiBeneficiaryPartyDetails>
                                                     <EpiNameAddressDetails><%= oFinvoice.EpiDetails.EpiPartyDetails.EpiBeneficiaryPartyDetails.EpiNameAddressDetails %></EpiNameAddressDetails>
                                                     <EpiBei><%= oFinvoice.EpiDetails.EpiPartyDetails.EpiBeneficiaryPartyDetails.EpiBei %></EpiBei>
                                                     <EpiAccountID IdentificationSchemeName="IBAN"><%= oFinvoice.EpiDetails.EpiPartyDetails.EpiBeneficiaryPartyDetails.EpiAccountID %></EpiAccountID>
                                                 </EpiBeneficiaryPartyDetails>
                                             </EpiPartyDetails>
                                             <EpiPaymentInstructionDetails>
                                                 <EpiPaymentInstructionId><%= oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiPaymentInstructionID %></EpiPaymentInstructionId>
                                                 <EpiInstructionCode><%= oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiInstructionCode %></EpiInstructionCode>
                                                 <EpiRemittanceInfoIdentifier IdentificationSchemeName=<%= oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiRemittanceInfoIdentifier_IdentificationSchemeName %>><%= oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiRemittanceInfoIdentifier %></EpiRemittanceInfoIdentifier>
                                                 <EpiInstructedAmount AmountCurrencyIdentifier=<%= oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiInstructedAmount_AmountCurrencyIdentifier %>><%= FormatDecimal(oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiInstructedAmount) %></EpiInstructedAmount>
                                                 <EpiCharge ChargeOption="SHA"><%= oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiCharge %></EpiCharge>
                                                 <EpiDateOptionDate Format="CCYYMMDD"><%= oFinvoice.EpiDetails.EpiPaymentInstructionDetails.EpiDateOptionDate.ToString("yyyyMMdd") %></EpiDateOptionDate>
                                             </EpiPaymentInstructionDetails>
                                         </EpiDetails>
                                         <%= oFinvoice.InvoiceUrlNameTexts.Select(Function(strInvoiceUrlNameText) _
                                                                                       <InvoiceUrlNameText><%= strInvoiceUrlNameText %></InvoiceUrlNameText>) %>
                                         <StorageUrlText><%= oFinvoice.StorageUrlText %></StorageUrlText>
                                         <LayOutIdentifier><%= oFinvoice.LayoutIdentifier %></LayOutIdentifier>
                                     </Finvoice>
        ' Assigning to the function name sets the return value. The document comes back
        ' unvalidated and unsaved. ValidateDocument checks it against the schema, and
        ' AttachApixFileUrl can add attachment links to it afterwards. Building it neither reads
        ' nor writes ValidationErrors.
        FillDocument = oDocument
    End Function

    ''' <summary>
    ''' Builds the ebXML SOAP envelope that goes with a FillDocument result. It reads only the four
    ''' party identifiers and InvoiceDetails.InvoiceNumber, so InvoiceDetails must be set.
    ''' </summary>
    Public Shared Function GetSoapHeader(oFinvoice As cFinvoice) As XElement
        ' Each direction carries two parties that are told apart only by eb:Role: Sender or
        ' Receiver first, then Intermediator. InvoiceDetails.InvoiceNumber serves as both
        ' eb:MessageId and the manifest reference's xlink:href, so the two always hold the same
        ' value. mustUnderstand="1" obliges the receiver to process the MessageHeader or reject
        ' the message. The Body holds only the manifest; the invoice document is not part of this
        ' element.
        Dim oEnvelope As XElement = <SOAP-ENV:Envelope xmlns:SOAP-ENV="http://schemas.xmlsoap.org/soap/envelope/" xmlns:xlink="http://www.w3.org/1999/xlink" xmlns:eb="http://www.oasis-open.org/committees/ebxml-msg/schema/msg-header-2_0.xsd">
                                        <SOAP-ENV:Header>
                                            <eb:MessageHeader xmlns:eb="http://www.oasis-open.org/committees/ebxml-msg/schema/msg-header-2_0.xsd" SOAP-ENV:mustUnderstand="1">
                                                <eb:From>
                                                    <eb:PartyId><%= oFinvoice.YritysVerkkolaskutunnus %></eb:PartyId>
                                                    <eb:Role>Sender</eb:Role>
                                                </eb:From>
                                                <eb:From>
                                                    <eb:PartyId><%= oFinvoice.YritysVerkkolaskuOperaattori %></eb:PartyId>
                                                    <eb:Role>Intermediator</eb:Role>
                                                </eb:From>
                                                <eb:To>
                                                    <eb:PartyId><%= oFinvoice.AsiakasVerkkolaskutunnus %></eb:PartyId>
                                                    <eb:Role>Receiver</eb:Role>
                                                </eb:To>
                                                <eb:To>
                                                    <eb:PartyId><%= oFinvoice.AsiakasVerkkolaskuOperaattori %></eb:PartyId>
                                                    <eb:Role>Intermediator</eb:Role>
                                                </eb:To>
                                                <eb:CPAId>yoursandmycpa</eb:CPAId>
                                                <eb:ConversationId>nnnnn</eb:ConversationId>
                                                <eb:Service>Routing</eb:Service>
                                                <eb:Action>ProcessInvoice</eb:Action>
                                                <eb:MessageData>
                                                    <eb:MessageId><%= oFinvoice.InvoiceDetails.InvoiceNumber %></eb:MessageId>
                                                    <eb:Timestamp><%= ConvertDateToIsoDateString(Now) %></eb:Timestamp>
                                                    <eb:RefToMessageId/>
                                                </eb:MessageData>
                                            </eb:MessageHeader>
                                        </SOAP-ENV:Header>
                                        <SOAP-ENV:Body>
                                            <eb:Manifest eb:id="Manifest" eb:version="2.0">
                                                <eb:Reference eb:id="Finvoice" xlink:href=<%= oFinvoice.InvoiceDetails.InvoiceNumber %>>
                                                    <eb:schema eb:location="http://www.pankkiyhdistys.fi/verkkolasku/finvoice/finvoice.xsd" eb:version="2.0"/>
                                                </eb:Reference>
                                            </eb:Manifest>
                                        </SOAP-ENV:Body>
                                    </SOAP-ENV:Envelope>
        ' The envelope is a separate element from the FillDocument result, so the caller decides
        ' how the two are packaged together. eb:CPAId, eb:ConversationId, eb:Service and eb:Action
        ' are fixed texts that no field of oFinvoice changes. eb:Timestamp is read from the clock
        ' on each call, so two envelopes for the same invoice differ in that element.
        ' eb:RefToMessageId is always written empty.
        Return oEnvelope
    End Function

    ''' <summary>
    ''' Appends an InvoiceUrlNameText and InvoiceUrlText pair as the last children of the root,
    ''' after LayOutIdentifier, and each call adds one more pair. The document is modified in place;
    ''' the parameter itself is never reassigned.
    ''' </summary>
    Public Shared Sub AttachApixFileUrl(ByRef oFinvoiceDocument As XDocument, strUrlName As String, strFileName As String)
        ' The root FillDocument builds has no default namespace, so looking it up by the plain
        ' name "Finvoice" finds it. A document whose root is in a namespace or has another name
        ' goes to the Else branch.
        Dim oFinvoiceElement As XElement = oFinvoiceDocument.Element("Finvoice")
        ' Both variables are assigned only in the found branch. The Else branch throws, so neither
        ' is ever read unset.
        Dim oInvoiceUrlNameText As XElement, oInvoiceUrlAddress As XElement
        If oFinvoiceElement IsNot Nothing Then
            ' Both new elements are complete before either is added. Setting XElement.Value to
            ' Nothing throws ArgumentNullException, so a Nothing strUrlName fails here while the
            ' document is still untouched. The text is stored raw and escaped only when the
            ' document is written, so names containing & or < are accepted.
            oInvoiceUrlNameText = New XElement("InvoiceUrlNameText")
            oInvoiceUrlNameText.Value = strUrlName
            ' The name element uses the same name as the InvoiceUrlNameText elements that
            ' FillDocument writes from InvoiceUrlNameTexts, and the address goes into a separate
            ' InvoiceUrlText element.
            oInvoiceUrlAddress = New XElement("InvoiceUrlText")
            oInvoiceUrlAddress.Value = "file://" & strFileName
            ' Add places each element after the current last child. The name therefore always
            ' comes before its address, and pairs from repeated calls follow one another in call
            ' order.
            oFinvoiceElement.Add(oInvoiceUrlNameText)
            oFinvoiceElement.Add(oInvoiceUrlAddress)
        Else
            ' Thrown before anything is added, so a failed call leaves the document unchanged.
            Throw New Exception("Finvoice-element not found")
        End If
    End Sub

    ''' <summary>
    ''' Public so that callers can format amounts exactly as FillDocument does. The result always
    ''' has a comma and two decimals, so 0 becomes "0,00".
    ''' </summary>
    Public Shared Function FormatDecimal(decValue As Decimal) As String
        ' The "0.00" format always gives two decimals and no thousands separator, and values with
        ' more decimals are rounded to two. The separator ToString writes depends on the current
        ' culture. A point is swapped for a comma, and a comma from a culture that already uses
        ' one stays as it is, so both cases give a comma. For example, 1234.5 becomes "1234,50"
        ' and -3 becomes "-3,00".
        Dim strValue = decValue.ToString("0.00").Replace(".", ",")
        ' Assigning to the function name sets the return value. strValue is never Nothing, because
        ' Decimal.ToString always returns text.
        FormatDecimal = strValue
    End Function

    ''' <summary>
    ''' Validate Finvoice against the Schema definition
    ''' </summary>
    ''' <param name="oDocument">The XmlDocument Object that is validated</param>
    Public Shared Function ValidateDocument(oDocument As XDocument) As Boolean
        ' ValidationErrors is Shared, so each call replaces the previous run's messages; read them
        ' before validating another document. Calls on several threads at once write into the same
        ' list.
        ValidationErrors.Clear()

        ' A new schema set is built on every call, so the schema file is read again each time and
        ' nothing is cached between calls. A change to the file on disk takes effect on the next
        ' call.
        Dim oSchemas As XmlSchemaSet = New XmlSchemaSet()
        ' The empty target namespace matches the root FillDocument builds, which has no default
        ' namespace. The relative path is resolved against the process's current directory. A
        ' missing or unreadable schema file throws here, after the error list has already been
        ' cleared.
        oSchemas.Add("", "FinvoiceSchemas\Finvoice13.xsd")
        ' Because a handler is passed, Validate reports problems to LogValidationError instead of
        ' throwing. Warnings arrive there as well as errors, so a warning alone makes this
        ' function return False.
        oDocument.Validate(oSchemas, AddressOf LogValidationError)

        ' The count holds only messages from this call, because the list was cleared at the start.
        ' One warning or error is enough to return False. The messages stay in ValidationErrors
        ' for the caller to read.
        If ValidationErrors.Count > 0 Then
            Return False
        Else
            ' Reached only when LogValidationError was never called during Validate.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Records every message whatever its severity, and ValidateDocument counts each one as a
    ''' failure.
    ''' </summary>
    Public Shared Sub LogValidationError(sender As Object, e As ValidationEventArgs)
        ' Only e.Message is kept. e.Severity and the exception with its line position are dropped,
        ' so afterwards the list cannot tell a warning from an error. The list is a plain List(Of
        ' String) with no locking around Add.
        ValidationErrors.Add(e.Message)
    End Sub
#End Region

#Region "Utilities"
    ''' <summary>
    ''' Escapes the five XML special characters and limits the result to iMaxLength characters with
    ''' trailing spaces removed. FillDocument uses CutText instead, since XML literals escape embedded text.
    ''' </summary>
    Public Shared Function Truncate(strString As String, iMaxLength As Integer) As String
        Dim strResult As String

        ' Nothing is returned as Nothing, which an XML literal embeds as no content, so the
        ' element is written empty instead of failing.
        If strString Is Nothing Then
            Return Nothing
        End If

        ' Strings are immutable, so each Replace below returns a new string and the caller's
        ' strString is not altered.
        strResult = strString
        ' These replacements run before the cut, so the limit counts each replaced character at
        ' its entity length: "&" counts as five characters and a double quote as six.
        strResult = strResult.Replace("&", "&amp;")
        ' Replacing "&" before these lines keeps their own entities intact. If "<" were replaced
        ' first, its "&lt;" would then become "&amp;lt;". For example, "A<B" ends up as "A&lt;B".
        strResult = strResult.Replace("<", "&lt;")
        strResult = strResult.Replace(">", "&gt;")
        ' A double quote becomes "&quot;" and, on the next line, an apostrophe becomes "&apos;",
        ' so the result contains neither quote character in raw form.
        strResult = strResult.Replace("""", "&quot;")
        strResult = strResult.Replace("'", "&apos;")
        ' Padding to iMaxLength first keeps Substring from throwing on input shorter than the
        ' limit. TrimEnd then strips that padding along with any trailing spaces the caller
        ' passed. With a limit of 35, "Oy Ab " comes back as "Oy Ab", and a 40-character name
        ' keeps its first 35 characters. An empty string gives an empty string, and a negative
        ' limit throws ArgumentOutOfRangeException from PadRight.
        strResult = ConvStr(strResult, "").PadRight(iMaxLength).Substring(0, iMaxLength).TrimEnd()
        ' A non-Nothing input always gives a non-Nothing result that is at most iMaxLength
        ' characters long and has no trailing spaces. A limit of 0 gives an empty string.
        Return strResult
    End Function

    ''' <summary>
    ''' Limits plain text to iMaxLength characters with trailing spaces removed, without escaping.
    ''' </summary>
    Private Shared Function CutText(strString As String, iMaxLength As Integer) As String
        ' The Nothing check is done here instead of being left to the library function, so an
        ' unset field yields Nothing and the XML literal writes its element empty.
        If strString Is Nothing Then
            Return Nothing
        End If
        ' Fully qualified because inside this class an unqualified Truncate binds to the class's
        ' own Shared Truncate, which escapes. The qualified name selects the CommonLib.Conversions
        ' function instead.
        Return CommonLib.Conversions.Truncate(strString, iMaxLength)
    End Function

    ''' <summary>
    ''' GetSoapHeader calls this with Now and no offset, so its timestamp is local time without a
    ''' zone.
    ''' </summary>
    Public Shared Function ConvertDateToIsoDateString(dtDateTime As Date?, Optional bIncludeTimeZone As Boolean = False) As String
        ' With a Date? parameter, a plain Date argument such as Now converts to a nullable that
        ' has a value. Only an explicit Nothing reaches the empty-string branch.
        If dtDateTime.HasValue Then
            If bIncludeTimeZone Then
                ' "zzz" writes the local offset as a sign, hours and minutes, for example
                ' "+02:00". Quoting the separators keeps them as "-", "T" and ":" whatever the
                ' current culture's date and time separators are.
                Return dtDateTime.Value.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'sszzz")
            Else
                ' HH is the 24-hour clock and fractional seconds are dropped, so a time of
                ' 2:05:09.750 PM reads T14:05:09. With no offset, the text does not say which zone
                ' the time belongs to.
                Return dtDateTime.Value.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss")
            End If
        Else
            ' A missing date gives an empty string, not Nothing, so an element built from it is
            ' written empty.
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Removes spaces and tabs that sit directly between a "&gt;" and the next "&lt;", then trims
    ''' both ends of the whole text.
    ''' </summary>
    Public Shared Function RemoveWhitespace(strXmlContents As String) As String
        ' The character class holds only space and tab, so line breaks between tags stay; only the
        ' final Trim removes them, and only at the very ends. Whitespace-only element text is
        ' removed too: "<a>  </a>" becomes "<a></a>", while "<a> x </a>" is left as is.
        Dim oRegex As Regex = New Regex(">[ \t]*<")
        ' The Regex is constructed on every call, and a Nothing argument throws
        ' ArgumentNullException from Replace. For example, "<a>" followed by a tab, a space and
        ' "<b>" becomes "<a><b>". A newline followed by spaces between two tags is left unchanged,
        ' because the newline breaks the match.
        strXmlContents = oRegex.Replace(strXmlContents, "><")
        ' Trim removes every kind of leading and trailing white space, including line breaks, from
        ' the whole text. Line breaks inside the text remain.
        Return strXmlContents.Trim()

    End Function

#End Region

End Class
