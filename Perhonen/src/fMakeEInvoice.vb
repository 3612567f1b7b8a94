' Builds a Finvoice e-invoice file from one invoice and marks the invoice sent. The constructor
' keeps the caller's invoice and opens a recreated data context for this form. Load binds the
' invoice to the controls and fills empty customer and company e-invoice fields from the customer
' record and the default company settings. The two information buttons let the user edit those
' settings and copy them back onto the invoice. Save calls MakeEinvoice, which fills any
' still-missing fields, converts and validates the document, writes it to a file and then closes
' the form.
Imports DatabaseLib
Imports ControlLib.ComboBoxController
Imports CommonLib
Imports ApixLib
Imports CollectionExceptionLib

Public Class fMakeEInvoice
    Inherits Base.fBaseForm

    Private m_oInvoice As Invoice
    Public Property Invoice As Invoice
        Get
            Return m_oInvoice
        End Get
        Set(value As Invoice)
            m_oInvoice = value
        End Set
    End Property

    Private m_oDataContext As DatabaseDataContext
    Public Property DataContext As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Sub New(ByRef oInvoice As Invoice, ByRef oDataContext As System.Data.Linq.DataContext)

        Invoice = oInvoice
        ' Database work on this form goes through its own recreated context, not the one the
        ' caller passed in.
        DataContext = CType(oDataContext, DatabaseDataContext).RecreateDatacontext(False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub fCompanySettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetPrintEInvoiceComboBox(comReport)

        ' A directory already shown in the text box is kept; only an empty one gets the user's
        ' documents folder.
        If txtDirectory.Text = "" Then
            txtDirectory.Text = CollectionWindowsLib.Directory.MyDocumentsDirectory
        End If

        If Not Invoice Is Nothing Then
            BindData(Invoice)

            ' The text boxes are read after BindData, so an empty box here means the bound invoice
            ' field is empty; filled fields are never overwritten on load.
            If ConvStr(txtCustomerEInvoiceName.Text) = "" Then
                If Invoice.InvoiceCustomerNumber IsNot Nothing Then
                    Dim oCustomer As Customer = Customer.GetRecordByCustomerNumber(DataContext, CType(Invoice.InvoiceCustomerNumber, Integer))
                    Invoice.SetCustomerEInvoiceInformations(Invoice, oCustomer)
                End If
            End If

            If ConvStr(txtCompanyEInvoiceName.Text) = "" Then
                Dim oCompanyEInvoice As CompanyEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(DataContext)
                If Not oCompanyEInvoice Is Nothing Then
                    Invoice.SetCompanyEInvoiceInformations(Invoice, oCompanyEInvoice, Company.GetDefaultCompany(DataContext))
                End If
            End If
        End If

        Me.Text = Me.Text & " - " & Invoice.InvoiceNumber & " (" & Invoice.InvoiceCustomerName1 & ")"
    End Sub


    Public Overrides Sub BindData(Optional oDatabaseObject As Object = Nothing)
        MyBase.BindData(oDatabaseObject)
        ' Binds every control in the form's control collection to the given object through this
        ' form's context.
        Me.DatabindControls(Me.Controls, DataContext, oDatabaseObject)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        MakeEinvoice()
        ' MakeEinvoice shows its own errors in a message box and does not rethrow them, so the
        ' form closes after a failed attempt as well.
        btnClose_Click(Nothing, Nothing)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnCustomerEInvoiceInformation_Click(sender As Object, e As EventArgs) Handles btnCustomerEInvoiceInformation.Click
        Try
            If Invoice.InvoiceCustomerNumber IsNot Nothing Then
                Dim oCustomer As Customer = Customer.GetRecordByCustomerNumber(DataContext, CType(Invoice.InvoiceCustomerNumber, Integer))
                If Not oCustomer Is Nothing Then
                    Dim oForm As New fCustomerEInvoiceSettings(oCustomer, DataContext)
                    If oForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Saves the customer edits made in the dialog before copying them onto the
                        ' invoice.
                        DataContext.SubmitChanges()
                        Invoice.SetCustomerEInvoiceInformations(Invoice, oCustomer)
                    End If
                    Exit Sub
                Else
                    MsgBox("Asiakasta " & Invoice.InvoiceCustomerNumber & " ei löytynyt")
                End If
            Else
                MsgBox("Laskulla ei ole laskutusasiakkaan numeroa")
            End If
        Catch oEX As Exception
            MsgBox(oEX.Message & vbCrLf & oEX.ToString)
        End Try
    End Sub

    Private Sub btnCompanyEInvoiceInformation_Click(sender As Object, e As EventArgs) Handles btnCompanyEInvoiceInformation.Click
        Dim oForm As New fCompanyEInvoiceSettings(DataContext)
        If oForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The default record is read through a recreated context, so the query does not return
            ' entities this form's context already tracks with older values.
            Dim oCompanyEInvoice As CompanyEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(DataContext.RecreateDatacontext(True))
            If Not oCompanyEInvoice Is Nothing Then
                Invoice.SetCompanyEInvoiceInformations(Invoice, oCompanyEInvoice, Company.GetDefaultCompany(DataContext))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes leading indentation from every line: everything before the first "&lt;" on a line is
    ''' dropped, so "    &lt;Row&gt;1&lt;/Row&gt;" becomes "&lt;Row&gt;1&lt;/Row&gt;". Any text
    ''' before that first "&lt;" is dropped too. Lines without "&lt;" are kept whole. Every line,
    ''' the last included, is ended with CRLF.
    ''' </summary>
    Private Function TrimDocument(strDocumentContents As String) As String

        Dim strSplit = strDocumentContents.Split(vbCrLf)

        Dim str = ""
        For Each strRown In strSplit
            Dim strRownTrimmed As String = ""
            ' Whatever CR or LF the split leaves on a piece is removed by the Replace calls, so
            ' each piece ends with exactly one CRLF.
            If strRown.Contains("<") Then
                strRownTrimmed = strRown.Substring(strRown.IndexOf("<"), strRown.Length - strRown.IndexOf("<")).Replace(vbLf, "").Replace(vbCr, "")
            Else
                strRownTrimmed = strRown.Replace(vbLf, "").Replace(vbCr, "")
            End If

            str = str & strRownTrimmed & vbCrLf
        Next

        Return str
    End Function

    Private Sub MakeEinvoice()
        ' Works on the object bound to the form's controls rather than on the Invoice property.
        Dim oInvoice As Invoice = DataboundObject
        Dim oFinvoice As FinvoiceLib.cFinvoice = Nothing
        Try
            'Tarkistetaan oletusyritystiedot
            If ConvStr(oInvoice.CompanyEInvoiceName) = "" Then
                Dim oDatacontext As System.Data.Linq.DataContext = DataContext.RecreateDatacontext(False)
                Dim oCompany As Company = Company.GetDefaultCompany(oDatacontext)
                Dim oCompanyEInvoice As CompanyEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(oDatacontext)
                ' A missing company or e-invoice setting aborts before any file is written; the
                ' outer handler shows the message.
                If oCompany Is Nothing Or oCompanyEInvoice Is Nothing Then
                    Throw New Exception("Tarkista asetuksista yrityksen yritystiedot ja verkkolaskutiedot")
                End If

                oInvoice.SetCompanyEInvoiceInformations(oInvoice, oCompanyEInvoice, oCompany)
            End If

            'Tarkistetaan asiakastiedot
            If ConvStr(oInvoice.CustomerEInvoiceName) = "" Then
                Dim oDatacontext As DatabaseDataContext = DataContext.RecreateDatacontext(False)
                If oInvoice.InvoiceCustomerNumber IsNot Nothing Then
                    Dim oCustomer As Customer = Customer.GetRecordByCustomerNumber(oDatacontext, oInvoice.InvoiceCustomerNumber)
                    oInvoice.SetCustomerEInvoiceInformations(oInvoice, oCustomer)
                End If
            End If

            oFinvoice = cConverter.ConvertToFinvoice(oInvoice, DataContext.RecreateDatacontext(False))

            Dim oXml As System.Xml.Linq.XDocument

            ' A conversion that returns Nothing writes no file and leaves the invoice unmarked,
            ' with no message.
            If Not oFinvoice Is Nothing Then
                oXml = FinvoiceLib.cFinvoiceDocument.FillDocument(oFinvoice)

                ' Validation results are read from the shared ValidationErrors collection after
                ' ValidateDocument. Any entry aborts before the file is written.
                FinvoiceLib.cFinvoiceDocument.ValidateDocument(oXml)
                Dim strErrors As String = ""
                For Each strError As String In FinvoiceLib.cFinvoiceDocument.ValidationErrors
                    strErrors = strErrors & strError & vbCrLf
                Next
                If strErrors <> "" Then
                    Throw New Exception("Finvoice-aineisto ei ole validi: " & vbCrLf & strErrors)
                End If

                Dim strFileName As String = txtDirectory.Text & "\inv_" & oInvoice.InvoiceNumber & "_" & oInvoice.InvoiceCustomerNumber & "_" & oInvoice.InvoiceDate
                ' The file goes into the chosen directory as inv_<number>_<customer
                ' number>_<date>.xml. For invoice 1001 and customer 55 this is "...\inv_1001_55_"
                ' followed by the invoice date as string concatenation renders it, then ".xml".
                Dim strFullFileName As String = txtDirectory.Text & "\inv_" & oInvoice.InvoiceNumber & "_" & oInvoice.InvoiceCustomerNumber & "_" & oInvoice.InvoiceDate & ".xml"

                Dim strSoap As String = FinvoiceLib.cFinvoiceDocument.GetSoapHeader(oFinvoice).ToString(Xml.Linq.SaveOptions.None)
                ' This declaration names the same ISO-8859-15 encoding the file is written with
                ' below.
                Dim strXmlIndenation As String = "<?xml version=""1.0"" encoding=""ISO-8859-15""?>" & vbCrLf
                Dim strFooter As String = ""

                ' The SOAP header comes first, then the XML declaration, then the Finvoice
                ' document.
                Dim strCombinedDocument As String = strSoap & vbCrLf & strXmlIndenation & strFooter & oXml.ToString(Xml.Linq.SaveOptions.None)

                strCombinedDocument = TrimDocument(strCombinedDocument)

                ' False means overwrite, so an earlier file with the same name is replaced.
                My.Computer.FileSystem.WriteAllText(strFullFileName, strCombinedDocument, False, System.Text.Encoding.GetEncoding("ISO-8859-15"))

                ' Marking is in its own handler so that a failure here is reported as "file
                ' created but not marked" and the written file stays in place.
                Try
                    oInvoice.InvoiceStateSent = True
                    ' The shown invoice is the caller's; the stored one is marked through this form's context.
                    DatabaseLib.Invoice.GetRecordByInvoiceNumber(DataContext, oInvoice.InvoiceNumber).InvoiceStateSent = True
                    DataContext.SubmitChanges()
                Catch ex As Exception
                    ExceptionHandler.ShowError(ex, "Aineisto muodostettu, mutta ongelma laskun lähetetyksi merkitsemisessä")
                End Try
            End If

        Catch ex As Exception
            MsgBox("Virhe: " & ex.Message & vbCrLf & ex.ToString)
        End Try

    End Sub

    Private Sub btnChooseDirectory_Click(sender As Object, e As EventArgs) Handles btnChooseDirectory.Click

    End Sub
End Class
