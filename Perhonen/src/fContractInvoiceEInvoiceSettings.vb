' Lets the user view and fill in the customer and company e-invoicing details of one contract
' invoice. The constructor keeps the invoice and a context recreated from the caller's, and Load
' binds the form's controls to the invoice through that context. On load, blank name boxes cause
' the invoice to be filled from its billing customer or from the default company e-invoice record.
' The two information buttons open the customer or company settings dialogs and, on OK, copy the
' details back onto the invoice.
Imports DatabaseLib
Imports CommonLib.Conversions

Public Class fContractInvoiceEInvoiceSettings
    Inherits Base.fBaseForm

    Public Property ContractInvoice() As DatabaseLib.ContractInvoice
        Get
            Return Me.m_oContractInvoice
        End Get
        Set(ByVal value As DatabaseLib.ContractInvoice)
            Me.m_oContractInvoice = value
        End Set
    End Property
    Private m_oContractInvoice As DatabaseLib.ContractInvoice

    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return Me.m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            Me.m_oDataContext = value
        End Set
    End Property

    Private m_oDataContext As DatabaseLib.DatabaseDataContext

    Public Sub New(ByRef oContractInvoice As DatabaseLib.ContractInvoice, ByRef oDataContext As System.Data.Linq.DataContext)
        ContractInvoice = oContractInvoice
        ' DataContext is set before InitializeComponent, so it is ready when Load binds and
        ' queries; all later lookups use this recreated context, not the caller's.
        DataContext = DirectCast(oDataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(False)
        InitializeComponent()
    End Sub

    Private Sub fCompanySettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no invoice, nothing is bound or filled.
        If Not Me.ContractInvoice Is Nothing Then
            Me.BindData(Me.ContractInvoice)

            ' Only a blank customer e-invoice name triggers the fill, so details already on the
            ' invoice are kept.
            If ConvStr(txtCustomerEInvoiceName.Text, "") = "" Then
                If ContractInvoice.InvoiceCustomerNumber IsNot Nothing Then
                    Dim oCustomer As DatabaseLib.Customer
                    oCustomer = DatabaseLib.Customer.GetRecordByCustomerNumber(DataContext, ContractInvoice.InvoiceCustomerNumber.Value)
                    DatabaseLib.ContractInvoice.SetCustomerEInvoiceInformations(ContractInvoice, oCustomer)
                End If
            End If

            If ConvStr(txtCompanyEInvoiceName.Text, "") = "" Then
                ' If no default company e-invoice record exists, the company fields stay as they
                ' are.
                Dim oContractInvoiceCompanyEInvoice As DatabaseLib.CompanyEInvoice = DatabaseLib.CompanyEInvoice.GetDefaultCompanyEInvoice(DataContext)
                If Not oContractInvoiceCompanyEInvoice Is Nothing Then
                    DatabaseLib.ContractInvoice.SetCompanyEInvoiceInformations(ContractInvoice, oContractInvoiceCompanyEInvoice, DatabaseLib.Company.GetDefaultCompany(DataContext))
                End If
            End If
        End If
    End Sub

    Public Overrides Sub BindData(Optional oDatabaseObject As Object = Nothing)
        MyBase.BindData(oDatabaseObject)
        ' Controls are bound to the passed object, the invoice when called from Load, using this
        ' form's DataContext.
        DatabindControls(Controls, DataContext, oDatabaseObject)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Saving only closes the form, by calling btnClose_Click directly with no sender or
        ' arguments.
        btnClose_Click(Nothing, Nothing)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnCustomerEContractInvoiceInformation_Click(sender As Object, e As EventArgs) Handles btnCustomerEInvoiceInformation.Click
        Try
            If Not ContractInvoice.InvoiceCustomerNumber Is Nothing Then
                Dim oCustomer As DatabaseLib.Customer
                oCustomer = DatabaseLib.Customer.GetRecordByCustomerNumber(DataContext, ContractInvoice.InvoiceCustomerNumber.Value)
                If Not oCustomer Is Nothing Then
                    Dim oCustomerEInvoiceSettings As New fCustomerEInvoiceSettings(oCustomer, DataContext)
                    ' Changes from the customer dialog are submitted on the shared DataContext
                    ' only after OK, then copied onto the invoice; any other result leaves both
                    ' untouched.
                    If oCustomerEInvoiceSettings.ShowDialog = Windows.Forms.DialogResult.OK Then
                        DataContext.SubmitChanges()
                        DatabaseLib.ContractInvoice.SetCustomerEInvoiceInformations(ContractInvoice, oCustomer)
                    End If
                Else
                    MsgBox("Asiakasta " & ContractInvoice.InvoiceCustomerNumber.Value & " ei löytynyt")
                End If
            Else
                MsgBox("Laskulla ei ole laskutusasiakkaan numeroa")
            End If
        Catch ex As Exception
            ' Any failure in lookup, dialog or submit is shown with its message and full exception
            ' text instead of propagating.
            MsgBox(ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub

    Private Sub btnCompanyEContractInvoiceInformation_Click(sender As Object, e As EventArgs) Handles btnCompanyEInvoiceInformation.Click
        Dim oCompanyEInvoiceSettings As New fCompanyEInvoiceSettings(DataContext)
        If oCompanyEInvoiceSettings.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The default company e-invoice is read through a newly recreated context, while the
            ' default company itself is still read through DataContext.
            Dim oNewDataContext As DatabaseLib.DatabaseDataContext = DataContext.RecreateDatacontext(False)
            Dim oContractInvoiceCompanyEInvoice As DatabaseLib.CompanyEInvoice = DatabaseLib.CompanyEInvoice.GetDefaultCompanyEInvoice(oNewDataContext)
            If Not oContractInvoiceCompanyEInvoice Is Nothing Then
                DatabaseLib.ContractInvoice.SetCompanyEInvoiceInformations(ContractInvoice, oContractInvoiceCompanyEInvoice, DatabaseLib.Company.GetDefaultCompany(DataContext))
            End If
        End If
    End Sub
End Class
