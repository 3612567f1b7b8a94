' Lets the user edit the company's e-invoice settings and whether the company is VAT obligated.
' The form works on its own data context, created in the constructor from the caller's context. On
' load it binds the stored default e-invoice record. If no record exists, it binds a new unsaved
' one filled from the default company's data. Save either keeps the bound record or swaps it for a
' new record when the name changed, then submits everything in one SubmitChanges call.
Imports DatabaseLib
Imports CommonLib
Imports BaseLinqLib
Public Class fCompanyEInvoiceSettings
    Inherits Base.fBaseForm

    Private m_oDataContext As System.Data.Linq.DataContext
    Property DataContext() As System.Data.Linq.DataContext
        Get
            Return Me.m_oDataContext
        End Get
        Set(value As System.Data.Linq.DataContext)
            Me.m_oDataContext = value
        End Set
    End Property

    Private m_oCompany As Company
    Property Company() As Company
        Get
            Return Me.m_oCompany
        End Get
        Set(value As Company)
            Me.m_oCompany = value
        End Set
    End Property

    ''' <summary>
    ''' The caller's context is not used directly; DirectCast throws InvalidCastException if it is
    ''' not a DatabaseDataContext.
    ''' </summary>
    Sub New(ByRef oDataContext As System.Data.Linq.DataContext)

        ' All changes, including the insert, delete and VAT flag in btnSave_Click, are tracked and
        ' submitted through this recreated context.
        Me.DataContext = DirectCast(oDataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub fCompanySettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oEInvoice As CompanyEInvoice
        Dim oCompany As Company

        oEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(Me.DataContext)
        If oEInvoice Is Nothing Then
            ' Jos ei vielä ole EInvoice-asetuksia niin kopioidaan ne yrityksen perustiedoista.
            oEInvoice = New CompanyEInvoice
            ' The new object is not inserted here, so it only reaches the database if the save
            ' path inserts it.
            oCompany = Company.GetDefaultCompany(Me.DataContext)
            ' Kopioidaan tiedot tilin oletustiedoista.
            oEInvoice.CompanyEInvoiceName = oCompany.CompanyName
            oEInvoice.CompanyEInvoiceBankAccountBankName = oCompany.BankAccountBankName
            oEInvoice.CompanyEInvoiceBankAccountBic = oCompany.BankAccountBic
            oEInvoice.CompanyEInvoiceBankAccountIBAN = oCompany.BankAccountIBAN
            oEInvoice.CompanyEInvoiceStreetAddress = oCompany.CompanyAddress1
            ' City and postal code are both parsed out of the company's second address line.
            oEInvoice.CompanyEInvoiceCity = Conversions.GetTownNameFromAddress(oCompany.CompanyAddress2)
            oEInvoice.CompanyEInvoicePostalCode = Conversions.GetPostalCodeFromAddress(oCompany.CompanyAddress2)
            oEInvoice.CompanyEInvoiceVatRegistrationNumber = oCompany.CompanyVatRegistrationNumber

            Me.BindData(oEInvoice)
        Else
            Me.BindData(oEInvoice)
        End If

    End Sub

    Overloads Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        MyBase.BindData(oDatabaseObject)

        Me.DatabindControls(Me.Controls, Me.DataContext, oDatabaseObject)
        ' The default company is reloaded on every bind, and btnSave_Click depends on it for the
        ' VAT flag, so a bind must happen before saving.
        Me.Company = Company.GetDefaultCompany(Me.DataContext)
        Me.chkCompanyVatObligated.Checked = Me.Company.CompanyVatObligated
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim oOldCompanyEInvoice As CompanyEInvoice
        Dim oCompanyEInvoice As CompanyEInvoice
        Dim oNewCompanyEInvoice As CompanyEInvoice

        If Me.DataboundObject IsNot Nothing Then
            If TypeOf Me.DataboundObject Is CompanyEInvoice Then
                Dim oDataContext As System.Data.Linq.DataContext
                ' The previously stored record is read through a second recreated context rather
                ' than Me.DataContext, so the comparison is against what that context loads, not
                ' the object being edited.
                oDataContext = (DirectCast(Me.DataContext, DatabaseDataContext)).RecreateDatacontext(False)
                oOldCompanyEInvoice = CompanyEInvoice.GetDefaultCompanyEInvoice(oDataContext)
                If oOldCompanyEInvoice Is Nothing Then
                    ' With nothing stored, the old name is Nothing, so any non-empty entered name
                    ' compares as different and takes the insert path; an empty entered name
                    ' equals Nothing in VB string comparison and goes to the Else branch.
                    oOldCompanyEInvoice = New CompanyEInvoice
                End If
                oCompanyEInvoice = DirectCast(Me.DataboundObject, CompanyEInvoice)

                If oOldCompanyEInvoice.CompanyEInvoiceName <> oCompanyEInvoice.CompanyEInvoiceName Then
                    ' Jos yrityksen nimi muuttuu niin pitää tehdä uuden yrityksen tiedot
                    oNewCompanyEInvoice = New CompanyEInvoice
                    ' The new name comes straight from the text box, while every other field is
                    ' copied from the bound object.
                    oNewCompanyEInvoice.CompanyEInvoiceName = Me.txtCompanyName.Text
                    oNewCompanyEInvoice.CompanyEInvoiceStreetAddress = oCompanyEInvoice.CompanyEInvoiceStreetAddress
                    oNewCompanyEInvoice.CompanyEInvoicePostalCode = oCompanyEInvoice.CompanyEInvoicePostalCode
                    oNewCompanyEInvoice.CompanyEInvoiceCity = oCompanyEInvoice.CompanyEInvoiceCity
                    oNewCompanyEInvoice.CompanyEInvoiceVatRegistrationNumber = oCompanyEInvoice.CompanyEInvoiceVatRegistrationNumber
                    oNewCompanyEInvoice.CompanyEInvoiceOVT = oCompanyEInvoice.CompanyEInvoiceOVT
                    oNewCompanyEInvoice.CompanyEInvoiceOperator = oCompanyEInvoice.CompanyEInvoiceOperator
                    oNewCompanyEInvoice.CompanyEInvoiceBankAccountBankName = oCompanyEInvoice.CompanyEInvoiceBankAccountBankName
                    oNewCompanyEInvoice.CompanyEInvoiceBankAccountIBAN = oCompanyEInvoice.CompanyEInvoiceBankAccountIBAN
                    oNewCompanyEInvoice.CompanyEInvoiceBankAccountBic = oCompanyEInvoice.CompanyEInvoiceBankAccountBic
                    oNewCompanyEInvoice.CompanyEInvoicePhoneNumber = oCompanyEInvoice.CompanyEInvoicePhoneNumber
                    oNewCompanyEInvoice.CompanyEInvoiceEmailAddress = oCompanyEInvoice.CompanyEInvoiceEmailAddress


                    ' Insert and delete are only queued here; nothing reaches the database until
                    ' SubmitChanges below.
                    cBaseLinq.Insert(Me.DataContext, oNewCompanyEInvoice)
                    Try
                        cBaseLinq.Delete(Me.DataContext, oCompanyEInvoice)
                    Catch ex As Exception

                    End Try
                    ' The default accessor for this context is pointed at the replacement, so
                    ' later lookups through it return the new record instead of the one queued for
                    ' deletion.
                    CompanyEInvoice._DefaultCompanyEInvoice(Me.DataContext) = oNewCompanyEInvoice
                Else
                    CompanyEInvoice._DefaultCompanyEInvoice(Me.DataContext) = DirectCast(Me.DataboundObject, CompanyEInvoice)
                End If

            End If
        End If

        Me.Company.CompanyVatObligated = Me.chkCompanyVatObligated.Checked
        ' If SubmitChanges throws, DialogResult is never set and the dialog stays open.
        Me.DataContext.SubmitChanges()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' No SubmitChanges happens on this path, so edits tracked by the form's context are not
        ' saved.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
