' Registers and activates the company's electronic sending account through ApixLib and keeps the
' result on the default company record. Load fetches that company from the shared data context,
' stores it in Company and sets the status from the saved transfer key. Activation sends the typed
' credentials and the company's VAT number to ApixClient, copies the returned transfer data onto
' the company and saves it through the same context. The help and register buttons only open
' addresses.
Imports Base
Imports DatabaseLib
Imports ApixLib
Public Class fApixRegistration

    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Private m_bActivatedSuccesfully As Boolean = False
    ''' <summary>
    ''' The setter also rewrites the status label, so Load and a successful activation refresh the
    ''' display just by assigning this property.
    ''' </summary>
    Public Property ActivatedSuccesfully() As Boolean
        Get
            Return m_bActivatedSuccesfully
        End Get
        Set(ByVal value As Boolean)
            m_bActivatedSuccesfully = value

            If (m_bActivatedSuccesfully) Then
                lblActivationStatus.Text = "Aktivoitu onnistuneesti"
            Else
                lblActivationStatus.Text = "Ei aktivoitu"
            End If
        End Set
    End Property

    Private m_oCompany As Company
    Public Property Company() As Company
        Get
            Return m_oCompany
        End Get
        Set(ByVal value As Company)
            m_oCompany = value
        End Set
    End Property

    ''' <summary>
    ''' Load reads the company from this context and activation calls SubmitChanges on it, so both
    ''' must use the same context for the edits to be saved.
    ''' </summary>
    Public Sub New(ByVal oDataContext As DatabaseLib.DatabaseDataContext)

        ' Tämä kutsu vaaditaan Windows Form -suunnittelijaa varten.
        InitializeComponent()

        ' Lisää mahdolliset InitializeComponent-kutsun jälkeen tehtävät alustukset.
        DataContext = oDataContext
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Dim strOpenAddress As String = "http://www.apix.fi/send.html"

        Try
            OpenWithDefaultProgram(strOpenAddress)
        Catch excpt As Exception
            ' On failure the message shows the address and the exception text so the user can open
            ' it by hand.
            MsgBox("Virhe osoitteen " & strOpenAddress & " avaamisessa. Avaa osoite selaimellasi. " & vbNewLine & excpt.Message)
        End Try
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click

        Dim strOpenAddress As String = ApixClient.RegistrationAddress

        Try
            OpenWithDefaultProgram(strOpenAddress)
        Catch excpt As Exception
            MsgBox("Virhe osoitteen " & strOpenAddress & " avaamisessa. Avaa osoite selaimellasi. " & vbNewLine & excpt.Message)
        End Try
    End Sub

    Private Sub btnApixActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApixActivate.Click

        Me.Cursor = Cursors.WaitCursor

        Try

            Dim bDoActivate As Boolean = True

            ' Company is set only in Load, so if it is Nothing here the exception is caught below.
            ' Only Yes goes ahead; No and Cancel both skip activation.
            If Company.IsApixActivated Then
                If MsgBox("Aktivointi on jo tehty onnistuneesti, oletko varma että haluat uudelleenaktivoida?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                    bDoActivate = True
                Else
                    bDoActivate = False
                End If
            End If

            If bDoActivate Then

                Dim strUserID As String = txtApixUserName.Text
                Dim strUserPassword As String = txtApixPassword.Text

                ' Errors from the service call or from saving are caught below, and Finally
                ' restores the cursor either way.
                ApixRetrieveTransferID(strUserID, strUserPassword)

            End If

        Catch ex As Exception
            MsgBox("Virhe aktivoinnissa: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ApixRetrieveTransferID(ByVal strUserID As String, ByVal strUserPassword As String)

        Dim oCompany As DatabaseLib.Company = Company

        ' The company's VAT number is sent as the identifier, marked with the Finnish VAT
        ' qualifier.
        Dim oTransferInf As ApixLib.TransferInformation = ApixClient.RetrieveTransferID(oCompany.CompanyVatRegistrationNumber, ApixLib.ApixClient.eIdentifierQualifier.FinnishVAT, strUserID, strUserPassword)

        ' VB's <> treats Nothing as equal to "", so a missing key or ID counts as a failure just
        ' like an empty one. UniqueCompanyID is not checked.
        If (Not oTransferInf Is Nothing) AndAlso _
           (oTransferInf.TransferKey <> "") AndAlso _
           (oTransferInf.TransferID <> "") Then

            ' The fields are changed before saving. If SubmitChanges throws, they stay changed on
            ' the object, but the status stays as it was.
            oCompany.CompanyApixUserName = strUserID
            oCompany.CompanyApixTransferId = oTransferInf.TransferID
            oCompany.CompanyApixTransferKey = oTransferInf.TransferKey
            oCompany.CompanyApixUniqueCompanyID = oTransferInf.UniqueCompanyID

            DataContext.SubmitChanges()

            ActivatedSuccesfully = True

            MsgBox("Aktivoitu onnistuneesti")
        Else

            MsgBox("Virhe: Apix-tietojen haku ei onnistunut")

        End If

    End Sub

    Private Sub fApixRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Find settings

        Dim oCompany As Company = Company.GetDefaultCompany(DataContext)

        Company = oCompany

        ' The saved transfer key alone decides the status. Only the user name is filled back in;
        ' the password never is.
        If oCompany.CompanyApixTransferKey <> "" Then
            ActivatedSuccesfully = True

            txtApixUserName.Text = oCompany.CompanyApixUserName
        Else
            ActivatedSuccesfully = False
        End If

    End Sub
End Class
