' A Windows Forms window that lists invoices that can be sent as e-invoices, and sends the ones
' the user ticks through the Apix client. Load refreshes the data context, sets up the grid and
' looks up the default company. The search button fills the grid, and the price and send buttons
' then work on the invoices whose SendInvoice flag is set. For each invoice, sending builds a
' Finvoice XML and a PDF in its own temporary folder, zips that folder and uploads the zip. The
' stamp balance and price properties write straight to their labels, so setting them refreshes the
' display.
Imports DatabaseLib
Imports CommonLib
Imports FinvoiceLib
Imports System.IO

Public Class fApixSendInvoices

    Public Property DataContext As DatabaseDataContext
    ''' <summary>Lasku lista</summary>
    Public Property Invoices As New SortableBindingList(Of Invoice)
    ''' <summary>Nykyinen yritys</summary>
    Public Property CurrentCompany As Company
    ''' <summary>
    ''' The setter keeps m_dStampCount and lblStampAmount in step, so code should assign this
    ''' property rather than the field.
    ''' </summary>
    Public Property StampCount As Decimal
        Get
            Return m_dStampCount
        End Get
        Set(ByVal value As Decimal)
            m_dStampCount = value
            Me.lblStampAmount.Text = "Verkkopostimerkkejä: " & m_dStampCount
        End Set
    End Property
    ''' <summary>
    ''' The value comes from the Decimal price returned by CheckSendPrice, converted in
    ''' btnCheckPrice_Click. Assigning it also rewrites lblSendPrice.
    ''' </summary>
    Public Property SendPrice As Double
        Get
            Return m_dSendPrice
        End Get
        Set(ByVal value As Double)
            m_dSendPrice = value
            Me.lblSendPrice.Text = "Lähetyksen hinta: " & m_dSendPrice & " verkkopostimerkkiä"
        End Set
    End Property

    Private m_dStampCount As Decimal
    Private m_dSendPrice As Double

    ''' <summary>
    ''' The context is stored before InitializeComponent, but the Load handler replaces it with a
    ''' recreated one, so the form works on that new context.
    ''' </summary>
    Public Sub New(ByRef oDataContext As DatabaseDataContext)
        Me.DataContext = oDataContext

        Me.InitializeComponent()
    End Sub

    ''' <summary>Initoi ikkuna</summary>
    Private Sub fPayments_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        'Päivitetään kontextit
        Me.DataContext = Me.DataContext.RecreateDatacontext(False)

        'Alustetaan taulukot
        ControlLib.DatagridViewController.SetSendableInvoicesDataGridView(Me.grdInvoices)

        'Haetaan yritys
        Me.CurrentCompany = Company.GetDefaultCompany(Me.DataContext)
    End Sub


#Region "Binding"

    ''' <summary>Suorittaa ikkunan datojen sidonnat</summary>
    Public Sub Bind()
        ' Bind only delegates to BindInvoices, which loads a new list and makes it the grid's
        ' source. Any SendInvoice ticks on the old list are lost on rebinding.
        Me.BindInvoices()
    End Sub

    ''' <summary>Suorittaa laskujen sidonnat</summary>
    Public Sub BindInvoices()
        'Haetaan laskut
        Me.Invoices = New SortableBindingList(Of Invoice)(Invoice.GetAllEInvoiceSendableRecords(Me.DataContext).ToList)

        'Bindataan laskut
        Me.grdInvoices.DataSource = Me.Invoices
    End Sub

#End Region

    ''' <summary>
    ''' The Finally block puts the cursor back even when the query fails.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            Me.Bind()
        Catch ex As Exception
            MsgBox("Virhe tietojen haussa: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnUpdateStamps_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdateStamps.Click
        Me.Cursor = Cursors.WaitCursor

        ' The client is switched to production mode before any balance query is made from this
        ' form.
        ApixLib.ApixClient.SetServiceMode(ApixLib.ApixClient.eServiceMode.Production)

        Try
            ' A company that is not Apix-activated leaves StampCount and its label as they were.
            ' If CurrentCompany is Nothing, the exception is caught and shown by the handler
            ' below.
            If Me.CurrentCompany.IsApixActivated() Then
                Me.StampCount = UpdateStampCount(Me.CurrentCompany)
            End If
        Catch ex As Exception
            MsgBox("Virhe verkkopostimerkkisaldon päivittämisessä: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Turns a Nothing balance from GetSaldo into an exception, so the caller shows an error
    ''' instead of writing a blank or zero into the label.
    ''' </summary>
    Private Function UpdateStampCount(oCompany As Company) As Decimal
        'Haetaan saldo Apixin palvelusta
        Dim dStampAmount = ApixLib.ApixClient.GetSaldo(oCompany.CompanyApixUniqueCompanyID)

        If dStampAmount IsNot Nothing Then
            Return dStampAmount
        Else
            Throw New Exception("Apix-rajapinta ei palauttanut saldoa")
        End If

    End Function

    Private Sub btnBuyStamps_Click(sender As System.Object, e As System.EventArgs) Handles btnBuyStamps.Click
        ' If opening fails, the message includes the address so the user can open it by hand.
        Dim strPaymentAddress As String = ApixLib.ApixClient.WebshopAddress

        'Yritetään avata osoite
        Try
            OpenWithDefaultProgram(strPaymentAddress)
        Catch ex As Exception
            MsgBox("Virhe osoitteen " & strPaymentAddress & " avaamisessa. Avaa osoite selaimellasi. " & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same WebshopAddress as btnBuyStamps_Click, with the same fallback message.
    ''' </summary>
    Private Sub btnApixHistory_Click(sender As System.Object, e As System.EventArgs) Handles btnApixHistory.Click
        Dim strPaymentAddress As String = ApixLib.ApixClient.WebshopAddress

        'Yritetään avata osoite
        Try
            OpenWithDefaultProgram(strPaymentAddress)
        Catch ex As Exception
            MsgBox("Virhe osoitteen " & strPaymentAddress & " avaamisessa. Avaa osoite selaimellasi. " & vbNewLine & ex.Message)
        End Try
    End Sub

#Region "Send prices"

    ''' <summary>
    ''' Only ticked invoices are priced. An empty selection shows a message and leaves SendPrice as
    ''' it was.
    ''' </summary>
    Private Sub btnCheckPrice_Click(sender As System.Object, e As System.EventArgs) Handles btnCheckPrice.Click
        Try
            'Haetaan Lasku listasta valitut laskut
            Dim lstSelectedInvoices = (From i In Me.Invoices Where i.SendInvoice Select i).ToList

            If lstSelectedInvoices.Count > 0 Then
                'Tarkistetaan hintatiedot
                Me.SendPrice = Convert.ToDouble(CheckSendPrice(lstSelectedInvoices))
            Else
                MsgBox("Laskuja ei ole valittuna lähetettäväksi")
            End If
        Catch ex As Exception
            MsgBox("Virhe hinnan tarkistamisessa Apixin palvelusta: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes one pricing request for all sender/receiver pairs. The pair list is empty only for an
    ''' empty input, because every invoice falls into some group. In that case it shows a message
    ''' and returns 0.
    ''' </summary>
    Private Function CheckSendPrice(ByVal lstSelectedInvoices As List(Of Invoice)) As Decimal
        Dim lstPricingInfoPairs = GetPricingInfoPairs(lstSelectedInvoices)

        'Haetaan hintatiedot vain kerran
        If lstPricingInfoPairs.Count > 0 Then
            ' A Nothing price becomes an exception, so btnCheckPrice_Click reports it rather than
            ' showing a zero price.
            Dim oPrice = ApixLib.ApixClient.PricingInfo(Me.CurrentCompany.CompanyApixTransferId, Me.CurrentCompany.CompanyApixTransferKey, lstPricingInfoPairs)
            If oPrice IsNot Nothing Then
                Return oPrice
            Else
                Throw New Exception("Apix-rajapinta ei palauttanut hintaa")
            End If
        Else
            MsgBox("Lähetettäviä laskuja ei ole yhtään kappaletta. Laskuilla täytyy olla laskutusasiakkaan verkkolaskutiedot asetettuna")
        End If


        Return 0
    End Function


    ''' <summary>
    ''' Groups invoices by their sender and receiver e-invoice addresses and sums their letter
    ''' pages. For example, with one sender, two invoices to customer A with 1 and 2 pages and one
    ''' to customer B with 3 pages, the result is two pairs: A with 3 pages and B with 3 pages.
    ''' </summary>
    Private Function GetPricingInfoPairs(ByVal lstSelectedInvoices As List(Of Invoice)) As List(Of ApixLib.ApixClient.PricingInfoPair)
        Dim lstPricingInfoPairs As New List(Of ApixLib.ApixClient.PricingInfoPair)

        'Haetaan hinta tiedot, grouping mahdollistaa monien laskujen samanaikaisen lähettämisen
        For Each oPricingInfoObject In _
            (From i In lstSelectedInvoices
             Group By GetCustomerEInvoiceAddress = i.GetCustomerEInvoiceAddress(), GetOurEInvoiceAddress = i.GetOurEInvoiceAddress() Into Group
             Select GetOurEInvoiceAddress, GetCustomerEInvoiceAddress, Count = Group.Count(), LetterPages = Group.Sum(Function(v) v.LetterPages))


            Dim oPricingInfoPair As New ApixLib.ApixClient.PricingInfoPair
            oPricingInfoPair.SenderID = oPricingInfoObject.GetOurEInvoiceAddress
            oPricingInfoPair.ReceiverID = oPricingInfoObject.GetCustomerEInvoiceAddress
            ' Every pair is priced as the Invoice message type.
            oPricingInfoPair.MessageType = ApixLib.ApixClient.eMessageType.Invoice
            oPricingInfoPair.LetterPages = oPricingInfoObject.LetterPages

            lstPricingInfoPairs.Add(oPricingInfoPair)
        Next

        Return lstPricingInfoPairs
    End Function

#End Region


    ''' <summary>
    ''' Per-invoice errors are reported inside SendInvoices. This handler only catches errors from
    ''' the selection step or from setting up the temporary folder.
    ''' </summary>
    Private Sub btnSend_Click(sender As System.Object, e As System.EventArgs) Handles btnSend.Click

        Try
            'Haetaan Lasku listasta valitut laskut
            Dim lstSelectedInvoices = (From i In Me.Invoices Where i.SendInvoice Select i).ToList

            'Lähetetään laskut
            If lstSelectedInvoices.Count > 0 Then
                SendInvoices(lstSelectedInvoices)
            Else
                MsgBox("Laskuja ei ole valittuna lähetettäväksi")
            End If
        Catch ex As Exception
            MsgBox("Virhe lähettämisessä Apixin palvelusta: " & ex.Message)
        End Try
    End Sub

    Private Sub SendInvoices(ByVal lstSelectedInvoices As List(Of Invoice))
        ' The root folder name comes from the temp path and the current time to the minute. Two
        ' sends started in the same minute resolve to the same folder, and the existence check
        ' lets it be reused.
        Dim lid As String = IO.Path.GetTempPath & "KP" & Now.ToString("ddMMyyyHHmm") & "\"
        Dim blnDirectoryExists = My.Computer.FileSystem.DirectoryExists(lid)
        If Not blnDirectoryExists Then
            My.Computer.FileSystem.CreateDirectory(lid)
        End If

        ' The Finally block deletes the whole root folder recursively once the loop ends,
        ' including after failures. Zips and PDFs therefore exist only while their invoice is
        ' being sent.
        Try
            'Laskut
            For Each oInvoice As Invoice In lstSelectedInvoices
                ' An invoice that fails is reported with a message, and the loop carries on with
                ' the next one.
                Try

                    'Luodaan laskukohtainen väliaikaiskansio
                    Dim strInvoiceFolder As String = lid & oInvoice.InvoiceNumber & "\"
                    ' Each invoice gets its own subfolder, named by its invoice number, because
                    ' ConvertToFinvoiceZip zips the entire target folder. A shared folder would
                    ' mix several invoices into one zip.
                    blnDirectoryExists = My.Computer.FileSystem.DirectoryExists(strInvoiceFolder)
                    If Not blnDirectoryExists Then
                        My.Computer.FileSystem.CreateDirectory(strInvoiceFolder)
                    End If

                    'Laskut pakataan zippiin
                    Dim strZipFilePath As String = ""
                    ' Throws if the Finvoice fails validation or the PDF cannot be made; the catch
                    ' below reports that invoice and the loop continues.
                    strZipFilePath = ConvertToFinvoiceZip(oInvoice, Me.DataContext, strInvoiceFolder)

                    'Lähetetään zip
                    ApixLib.ApixClient.SendInvoiceZip(Me.CurrentCompany.CompanyApixTransferId, Me.CurrentCompany.CompanyApixTransferKey, strZipFilePath)

                Catch ex As Exception
                    MsgBox("Virhe laskun " & oInvoice.InvoiceNumber & " lähettämisessä: " & ex.Message)
                End Try
            Next

        Catch ex As Exception
        Finally

            'Poistetaan lid
            System.IO.Directory.Delete(lid, True)

        End Try

    End Sub


    ''' <summary>
    ''' The target path is joined to file names without a separator, so it must end with one. For
    ''' invoice 1234 in folder X\1234\, the files are X\1234\finvoice_1234.pdf, .xml and .zip.
    ''' Validation runs first, so an invalid invoice throws before any file is written.
    ''' </summary>
    Public Shared Function ConvertToFinvoiceZip(ByVal oInvoice As Invoice, ByRef oDataContext As DatabaseDataContext, ByVal strTargetFolderPath As String) As String
        'Paketoidaan laskut zip tiedoksi

        '1. Luodaan xml
        Dim oFinvoice As cFinvoice = cConverter.ConvertToFinvoice(oInvoice, oDataContext)
        ' The XDocument is built from the cFinvoice object and is changed later in place, when the
        ' PDF reference is attached.
        Dim xmlDoc As System.Xml.Linq.XDocument = cFinvoiceDocument.FillDocument(oFinvoice)

        '2. Varmistetaan onko xml validi
        cFinvoiceDocument.ValidateDocument(xmlDoc)

        '3. Haetaan mahdolliset virheet
        Dim strErrorMsg As String = ""
        ' The errors read after ValidateDocument are joined one per line. Any error at all stops
        ' the conversion with an exception.
        For Each strVariable As String In cFinvoiceDocument.ValidationErrors
            strErrorMsg &= strVariable & vbNewLine
        Next
        If strErrorMsg <> "" Then
            Throw New Exception("Finvoice-aineisto ei ole validi: " & vbNewLine & strErrorMsg)
        End If

        '4. PDF tiedoston luominen 
        Dim strPdfFilePath As String = strTargetFolderPath & "finvoice_" & oInvoice.InvoiceNumber & ".pdf"
        ' The PDF must exist before the XML is saved. The reference added next holds only the file
        ' name, which matches the name it gets in a zip of this same folder.
        PrintInvoice(oInvoice.InvoiceNumber, strPdfFilePath, oDataContext)

        '5. PDF yhdistäminen tiedoston loppuun
        cFinvoiceDocument.AttachApixFileUrl(xmlDoc, "APIX_PDFFILE", System.IO.Path.GetFileName(strPdfFilePath))

        '6. Xml tiedoston kirjoittaminen
        Dim strXmlFilePath As String = strTargetFolderPath & "finvoice_" & oInvoice.InvoiceNumber & ".xml"
        ' The XML is saved after the attachment reference is added, so the written file includes
        ' it.
        xmlDoc.Save(strXmlFilePath)

        '7. Zip-paketin luominen
        Dim strZipFilePath As String = strTargetFolderPath & "finvoice_" & oInvoice.InvoiceNumber & ".zip"
        ' The zip holds the folder's contents, which are the PDF and the XML created above.
        Zip.ZipFolder(strTargetFolderPath, strZipFilePath)

        Return strZipFilePath
    End Function


    ''' <summary>Tulostetaan lasku</summary>
    ''' <param name="iInvoiceNumber">Mitä numeroita tulostetaan</param>
    Private Shared Sub PrintInvoice(ByVal iInvoiceNumber As Integer, ByVal strFileLocation As String, ByRef oDataContext As DatabaseDataContext)
        Try

            ' The invoice number goes to the print form as a string, both in the constructor and
            ' in txtNumbers. Using disposes the form after printing. PreparePrintToFile is called
            ' before PrintToFile writes the PDF to strFileLocation.
            Using fPrint As New fPrintInvoice(CommonLib.Conversions.ConvStr(iInvoiceNumber, ""), oDataContext)
            fPrint.AddReport("Lasku", New Report.invoice)
            fPrint.txtNumbers.Text = CommonLib.Conversions.ConvStr(iInvoiceNumber, "")

            'Tulostaminen
            fPrint.PreparePrintToFile()
            fPrint.PrintToFile(strFileLocation)
            End Using

        Catch ex As Exception
            ' Any printing error is rethrown with a prefix naming the invoice-image step, and only
            ' the original message is kept.
            Throw New Exception("Virhe laskunkuvan luonnissa: " & ex.Message)
        End Try
    End Sub

End Class
