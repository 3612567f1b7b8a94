' A dialog for editing a customer's e-invoice details, working on the customer object and data
' context handed to the constructor. On load it binds the form's controls to that customer. When
' the e-invoice name box is still empty, it fills the e-invoice fields from the customer's general
' name, address and VAT number. Save and close only set the dialog result, and nothing here
' submits changes to the data context.
Imports System.Data.Linq
Imports DatabaseLib
Imports CommonLib

Public Class fCustomerEInvoiceSettings
    Inherits Base.fBaseForm

    Private m_oCustomer As Customer
    Private m_oDataContext As DataContext

#Region "Properties"

    Public Property Customer As Customer
        Get
            Return m_oCustomer
        End Get
        Set(value As Customer)
            m_oCustomer = value
        End Set
    End Property

    Public Property DataContext As DataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DataContext)
            m_oDataContext = value
        End Set
    End Property

#End Region

    Public Sub New(ByRef oCustomer As Customer, ByRef oDataContext As DataContext)

        MyBase.New()

        ' Both references are stored before InitializeComponent, so they are already set when the
        ' Load handler binds the controls.
        Me.Customer = oCustomer
        Me.DataContext = oDataContext
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub fCompanySettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.Customer IsNot Nothing Then
            Me.BindData(Me.Customer)
            ' The box is read after binding, so an empty value means the customer has no e-invoice
            ' name yet and the defaults are copied in.
            If Me.txtCustomerName.Text = "" Then
                Me.Customer.CustomerEInvoiceName = Me.Customer.CustomerName1
                Me.Customer.CustomerEInvoiceStreetAddress = Me.Customer.CustomerAddress1
                ' Town and postal code are both split out of the second address line by the
                ' Conversions helpers.
                Me.Customer.CustomerEInvoiceCity = Conversions.GetTownNameFromAddress(Me.Customer.CustomerAddress2)
                Me.Customer.CustomerEInvoicePostalCode = Conversions.GetPostalCodeFromAddress(Me.Customer.CustomerAddress2)
                Me.Customer.CustomerEInvoiceVatRegistrationNumber = Me.Customer.CustomerVatRegistrationNumber
            End If

        End If
    End Sub

    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)

        MyBase.BindData(oDatabaseObject)

        ' Walks the form's control collection and binds each control to the given object through
        ' the stored data context.
        Me.DatabindControls(Me.Controls, Me.DataContext, oDatabaseObject)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult on a modally shown form closes it and reports the result to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
