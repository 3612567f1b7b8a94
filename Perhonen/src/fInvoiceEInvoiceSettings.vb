Imports DatabaseLib
Imports Base
Imports CommonLib.Conversions

Public Class fInvoiceEInvoiceSettings
    Inherits Base.fBaseForm

    ''' <summary>
    ''' Invoice whose e-invoice fields the form's controls are bound to; the handlers copy customer
    ''' and company e-invoice details into it.
    ''' </summary>
    Private m_oInvoice As Invoice
    ''' <summary>
    ''' Context for this form's lookups and for saving customer changes made from it. It is created
    ''' in the constructor.
    ''' </summary>
    Private m_oDataContext As DatabaseDataContext
    Public Property Invoice() As Invoice
        Get
            Return m_oInvoice
        End Get
        Set(ByVal value As Invoice)
            m_oInvoice = value
        End Set
    End Property
    Public Property DataContext() As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property


    ''' <summary>
    ''' The passed context must be a DatabaseDataContext or the CType cast throws. The form keeps
    ''' the context returned by RecreateDatacontext, not the one passed in.
    ''' </summary>
    Public Sub New(ByRef oInvoice As Invoice, ByRef oDataContext As System.Data.Linq.DataContext)
        Invoice = oInvoice
        DataContext = CType(oDataContext, DatabaseDataContext).RecreateDatacontext
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Does nothing without an invoice. Controls are bound first because blankness is judged from
    ''' the bound text boxes, then blank customer and company e-invoice fields are filled from
    ''' defaults.
    ''' </summary>
    Private Sub fCompanySettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Invoice Is Nothing Then

            BindData(Invoice)

            If ConvStr(txtCustomerEInvoiceName.Text) = "" Then

                ' Customer defaults need the invoicing customer number; without it the customer
                ' fields stay blank.
                If Invoice.InvoiceCustomerNumber.HasValue Then
                    'oletusarvo invoicingcustomerin mukaan
                    Dim oCustomer As Customer
                    oCustomer = Customer.GetRecordByCustomerNumber(DataContext, Invoice.InvoiceCustomerNumber)
                    Invoice.SetCustomerEInvoiceInformations(Invoice, oCustomer)
                End If

            End If

            ' asetetaan oletusverkkolaskuoperaattori jos tieto puuttuu
            If ConvStr(txtCompanyEInvoiceName.Text) = "" Then
                Dim oCompanyEInvoice As CompanyEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(DataContext)
                ' When no default company e-invoice record exists, the company fields are left
                ' unchanged.
                If Not oCompanyEInvoice Is Nothing Then
                    Invoice.SetCompanyEInvoiceInformations(Invoice, oCompanyEInvoice, Company.GetDefaultCompany(DataContext))
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Base binding runs first; then every control in the form is bound to the given object through
    ''' DataContext.
    ''' </summary>
    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        MyBase.BindData(oDatabaseObject)
        DatabindControls(Me.Controls, DataContext, oDatabaseObject)
    End Sub

    ''' <summary>
    ''' Save writes nothing itself and only closes the form, so the result is whatever is already
    ''' held in the bound invoice.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        btnClose_Click(Nothing, Nothing)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows a message when the invoice has no customer number or the customer is not found. Any
    ''' exception is shown with its message and full text.
    ''' </summary>
    Private Sub btnCustomerEInvoiceInformation_Click(sender As Object, e As EventArgs) Handles btnCustomerEInvoiceInformation.Click
        Try

            If Invoice.InvoiceCustomerNumber.HasValue Then
                Dim oCustomer As Customer = Customer.GetRecordByCustomerNumber(DataContext, Invoice.InvoiceCustomerNumber)


                If Not oCustomer Is Nothing Then

                    Using oCustomerEInvoiceSettings As New fCustomerEInvoiceSettings(oCustomer, DataContext)
                        If oCustomerEInvoiceSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' Customer edits are submitted before being copied to the invoice, so
                            ' only settings confirmed with OK reach it.
                            DataContext.SubmitChanges()
                            Invoice.SetCustomerEInvoiceInformations(Invoice, oCustomer)
                        End If
                    End Using
                Else
                    MsgBox("Asiakasta " & Invoice.InvoiceCustomerNumber & " ei löytynyt")
                End If
            Else
                MsgBox("Laskulla ei ole laskutusasiakkaan numeroa")
            End If
        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.ToString)
        End Try
    End Sub

    Private Sub btnCompanyEInvoiceInformation_Click(sender As Object, e As EventArgs) Handles btnCompanyEInvoiceInformation.Click
        ' On OK, the default company e-invoice record is read through a new context from
        ' RecreateDatacontext rather than the form's own. It is then copied to the invoice
        ' together with the default company.
        Using oCompanyEInvoiceSettings As New fCompanyEInvoiceSettings(DataContext)
            If oCompanyEInvoiceSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' yrityksen verkkolaskutiedot
                Dim oCurrentDataContext As DatabaseDataContext = DataContext.RecreateDatacontext()
                Dim oCompanyEInvoice As CompanyEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(oCurrentDataContext)

                If Not oCompanyEInvoice Is Nothing Then
                    Invoice.SetCompanyEInvoiceInformations(Invoice, oCompanyEInvoice, Company.GetDefaultCompany(DataContext))
                End If
            End If
        End Using
    End Sub
End Class
