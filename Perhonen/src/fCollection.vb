Option Explicit On

Imports Base.Enums
Imports DatabaseLib
Imports CommonLib.Conversions
Imports CommonLib.Validation


''' <summary>
''' Dialog that outputs one invoice for the collection agency and reports through SentToCollection
''' whether an output ran.
''' </summary>
Public Class fCollection

#Region " Members "
    '---------------------------------------------------------------------------------------------
    '  Private Class Variables
    '---------------------------------------------------------------------------------------------
    Private m_bSentToCollection As Boolean = False  ' Siirretään perintään kun True
#End Region

#Region " Properties "
    ''' <summary>
    ''' Backed by m_iInvoiceNumber, which the toolbar handlers also write directly.
    ''' </summary>
    Public Property InvoiceNumber() As Int32
        Get
            Return m_iInvoiceNumber
        End Get
        Set(ByVal value As Int32)
            m_iInvoiceNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False; in this class only the four toolbar handlers set it, and always to True.
    ''' </summary>
    Public Property SentToCollection() As Boolean
        Get
            Return m_bSentToCollection
        End Get
        Set(ByVal value As Boolean)
            m_bSentToCollection = value
        End Set
    End Property
#End Region

#Region " Contructor "
    '---------------------------------------------------------------------------------------------
    ' Method   : New
    ' Task     : constructs new fCollection
    ' Arguments: - iInvoiceNumber   number of the invoice
    '            - oDataContext     data context of the caller
    ' Return   : -
    '---------------------------------------------------------------------------------------------
    Protected Friend Sub New(ByVal iInvoiceNumber As Int32, ByRef oDataContext As System.Data.Linq.DataContext)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Set members to point at current data
        Me.InvoiceNumber = iInvoiceNumber

        ' Datacontext talteen. Pääohjelma InvoiceList antaa sen
        DataContext = oDataContext

    End Sub
#End Region

#Region " Form Handlers "
    Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Add reports
        AddReport("Lasku", New Report.invoice)
        ' Both invoice reports are registered on every load; the toolbar stays disabled until the
        ' terms box is checked.
        AddReport("Lasku englanniksi", New Report.invoice_eng)

        ' Toimitusehdot on vahvistettava ennen tulostusta
        ToolStrip2.Enabled = False

    End Sub
#End Region

#Region " ToolBar Handlers "
    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Preset invoice nmbers
        m_strRecordSelectionFormula = ConvStr(InvoiceNumber)
        m_iInvoiceNumber = ConvInt(InvoiceNumber)
        m_strInvoiceNumbers = ConvStr(InvoiceNumber)

        ' Call base handler
        MyBase.btnToScreen_Click(sender, e)
        ' Set only after the base handler returns, so an exception from it leaves the flag False.
        SentToCollection = True
    End Sub

    ''' <summary>
    ''' The recipient is whatever txtEmail holds at click time, which the user may have edited.
    ''' </summary>
    Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Preset invoice nmbers
        m_strRecordSelectionFormula = ConvStr(InvoiceNumber)
        m_iInvoiceNumber = ConvInt(InvoiceNumber)
        m_strInvoiceNumbers = ConvStr(InvoiceNumber)

        ' Aseta saajaksi perintätoimisto
        OverrideEmailTo = txtEmail.Text

        ' Call base handler
        MyBase.btnToEmail_Click(sender, e)
        SentToCollection = True
    End Sub

    Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Preset invoice nmbers
        m_strRecordSelectionFormula = ConvStr(InvoiceNumber)
        m_iInvoiceNumber = ConvInt(InvoiceNumber)
        m_strInvoiceNumbers = ConvStr(InvoiceNumber)

        ' Call base handler
        MyBase.btnToFile_Click(sender, e)
        SentToCollection = True
    End Sub

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Preset invoice nmbers
        m_strRecordSelectionFormula = ConvStr(InvoiceNumber)
        m_iInvoiceNumber = ConvInt(InvoiceNumber)
        m_strInvoiceNumbers = ConvStr(InvoiceNumber)

        ' Call base handler
        MyBase.btnToPrinter_Click(sender, e)
        SentToCollection = True
    End Sub
    ''' <summary>
    ''' Unlike the toolbar handlers, this sets only the selection formula; m_iInvoiceNumber and
    ''' m_strInvoiceNumbers keep their values.
    ''' </summary>
    Public Sub PreparePrintToFile()

        ' Preset invoice nmbers
        m_strRecordSelectionFormula = ConvStr(InvoiceNumber)

    End Sub
#End Region

    ''' <summary>
    ''' OpenWithDefaultProgram opens the URL in the default browser.
    ''' </summary>
    Private Sub lnkTerms_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTerms.LinkClicked

        ' Toimitusehdot (Suomen Perintätoimisto Oy)
        Dim strTermsUrl As String = "https://www.suomenpt.fi/palvelut/perintapalvelu/perintapalvelun-toimitusehdot/"

        ' Avaa selain
        OpenWithDefaultProgram(strTermsUrl)

    End Sub

    ''' <summary>
    ''' Unchecking disables the toolbar again, so output stays tied to the current confirmation.
    ''' </summary>
    Private Sub chkTermsConfirmed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTermsConfirmed.CheckedChanged

        ' Tulostus sallitaan vasta kun toimitusehdot on vahvistettu
        ToolStrip2.Enabled = chkTermsConfirmed.Checked

    End Sub
End Class
