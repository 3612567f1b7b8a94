''' <summary>
''' Edits the default company through a form that keeps its own recreated data context. On load, the
''' default company is fetched and bound to the controls. On save, the stored name is read through a
''' separate short-lived context and compared with the edited name. A changed name means a new
''' company is built from the edited fields and inserted, the edited record is deleted, and the new
''' one becomes the default. Otherwise the edited object itself is made the default. Changes are
''' then submitted and the form closes.
''' </summary>
Public Class fCompanySettings
    Inherits Base.fBaseForm

    Public Property DataContext As System.Data.Linq.DataContext


    Public Sub New(ByRef oDataContext As System.Data.Linq.DataContext)
        ' A recreated context is kept instead of the one passed in, so edits made here are tracked
        ' apart from the caller's context until SubmitChanges.
        DataContext = CType(oDataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(False)
        InitializeComponent()
    End Sub

    Private Sub fCompanySettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim oCompany As DatabaseLib.Company
        oCompany = DatabaseLib.Company.GetDefaultCompany(DataContext)

        ' Without a default company nothing is bound, and the controls stay empty.
        If oCompany IsNot Nothing Then
            BindData(oCompany)
        End If

    End Sub

    Public Overrides Sub BindData(Optional oDatabaseObject As Object = Nothing)
        MyBase.BindData(oDatabaseObject)
        DatabindControls(Controls, DataContext, oDatabaseObject)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If TypeOf DataboundObject Is DatabaseLib.Company Then
            Dim oCompany As DatabaseLib.Company

            ' A fresh context loads its own instance of the default company, so sStoredName holds
            ' the database value rather than the edited in-memory name.
            Dim oDataContext As System.Data.Linq.DataContext = CType(DataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(False)
            Dim oDefaultCompany = DatabaseLib.Company.GetDefaultCompany(oDataContext)
            Dim sStoredName As String = oDefaultCompany.CompanyName
            oDataContext.Dispose()
            Dim oNew = CType(DataboundObject, DatabaseLib.Company)
            ' For example, stored "A" and edited "B" leads to a new row named "B" being inserted
            ' and the old row being deleted.
            If sStoredName <> oNew.CompanyName Then
                oCompany = New DatabaseLib.Company
                oCompany.BankAccountBankName = oNew.BankAccountBankName
                oCompany.BankAccountBic = oNew.BankAccountBic
                oCompany.BankAccountIBAN = oNew.BankAccountIBAN
                oCompany.BankAccountNumber = oNew.BankAccountNumber
                oCompany.CompanyAddress1 = oNew.CompanyAddress1
                oCompany.CompanyAddress2 = oNew.CompanyAddress2
                oCompany.CompanyVatRegistrationNumber = oNew.CompanyVatRegistrationNumber
                oCompany.CompanyVatObligated = oNew.CompanyVatObligated
                ' The name comes from the text box, not from oNew.
                oCompany.CompanyName = txtCompanyName.Text

                oDataContext = DataContext
                BaseLinqLib.cBaseLinq.Insert(oDataContext, oCompany)
                DataContext = oDataContext
                oDataContext = DataContext
                BaseLinqLib.cBaseLinq.Delete(oDataContext, oNew)
                DataContext = oDataContext

                DatabaseLib.Company._DefaultCompany(DataContext) = oCompany
            Else
                DatabaseLib.Company._DefaultCompany(DataContext) = CType(DataboundObject, DatabaseLib.Company)
            End If

        End If

        ' This runs even when the bound object is not a Company, submitting whatever the context
        ' is tracking.
        DataContext.SubmitChanges()

        btnClose_Click(Nothing, Nothing)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
