' Shows a registration dialog that checks a SOAP registration service, collects user and optional
' invoicing details, and then either registers and activates the installation or confirms a
' product key. The Load handler tests the service first. For a user who already has a key, it runs
' the save button's logic directly; that logic chooses a path from RegistrationMode. Registration
' joins the fields into semicolon-separated strings, sends them, decrypts the reply and passes the
' customer ID and key to ActivationManager. The outcome is left in Result for the caller to read
' after the form closes.
Imports Base
Imports CommonLib

Public Class fUserRegistration
    Inherits fBaseForm

    ''' <summary>
    ''' Chooses the path btnSaveAndClose_Click takes: NewUser and ExistingUserWithoutKey both run
    ''' full registration, while ExistingUserWithKey only confirms a product key.
    ''' </summary>
    Public Enum eRegistrationMode
        NewUser
        ExistingUserWithKey
        ExistingUserWithoutKey
    End Enum

    Private m_eRegistrationMode As eRegistrationMode
    Public Property RegistrationMode() As eRegistrationMode
        Get
            Return m_eRegistrationMode
        End Get
        Set(ByVal value As eRegistrationMode)
            m_eRegistrationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Outcome code for the caller. It is set to 1 after registration or key confirmation succeeds,
    ''' 2 when the service test or registration fails, and 0 when confirming a key throws; otherwise
    ''' it stays 0.
    ''' </summary>
    Private m_iResult As Integer = 0
    Public Property Result As Integer
        Get
            Return m_iResult
        End Get
        Set(value As Integer)
            m_iResult = value
        End Set
    End Property

    ''' <summary>
    ''' The mode must be given here because the Load handler acts on it as soon as the form is
    ''' shown.
    ''' </summary>
    Public Sub New(ByVal eRegistrationMode As eRegistrationMode)
        RegistrationMode = eRegistrationMode
        InitializeComponent()
    End Sub

    Private Sub fCompanySettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts False so that an exception from the service test is handled the same way as an
        ' empty HelloWorld reply.
        Dim blnServiceOK As Boolean = False
        Try
            blnServiceOK = TestRegistrationService()

        Catch ex As Exception
            MsgBox("Rekisteröintipalveluun ei saada yhteyttä: " & vbNewLine & ex.Message)
        End Try

        ' When the service is unreachable, the form closes with Result 2 before the user can enter
        ' anything.
        If Not blnServiceOK Then
            Result = 2
            Me.Close()
        Else
            ' A known key needs no input, so the save handler is called directly with the Load
            ' event's arguments.
            If RegistrationMode = eRegistrationMode.ExistingUserWithKey Then
                'konfirmoidaan tuoteavain enempää kyselemättä
                btnSaveAndClose_Click(sender, e)
            End If
        End If

        ' This check sits outside the branch above, so the prompt depends only on the mode.
        If RegistrationMode = eRegistrationMode.ExistingUserWithoutKey Then
            MsgBox("Ohjelma on aiemmin rekisteröity näillä tiedoilla, tarkista ne ja lähetä rekisteröinti uudestaan saadaksesi tuoteavaimen")
        End If

    End Sub


    Private Sub chkPaidVersion_CheckedChanged(sender As Object, e As EventArgs) Handles chkPaidVersion.CheckedChanged
        ' The invoicing group box can be edited only for the paid version; btnCopyValues_Click and
        ' the invoice checks in FirstRegistrationAndActivation follow the same checkbox.
        GroupBox2.Enabled = chkPaidVersion.Checked
    End Sub

    ''' <summary>
    ''' Validates the form, then registers and activates in one service call. A failed check shows a
    ''' message and returns without changing Result, so the dialog stays open for correction. Any
    ''' exception after validation closes the form with Result 2.
    ''' </summary>
    Private Sub FirstRegistrationAndActivation()
        Dim strInvalidCharacter As String = "Epäkelpo merkki ;"
        'Tarkista kentät
        If txtFirstName.Text = "" Or txtLastName.Text = "" Then
            MsgBox("Nimi on pakollinen")
            Exit Sub
        End If
        ' An email counts as present only if it contains an @ sign, so "name.example" is rejected.
        If txtEmail.Text = "" Or Not Conversions.ConvStr(txtEmail.Text, "").Contains("@") Then
            MsgBox("Sähköposti on pakollinen tieto")
            Exit Sub
        End If

        ' Invoice name and postal address are required only for the paid version; invoice company
        ' and email may be left empty.
        If chkPaidVersion.Checked Then
            If txtInvoiceFirstName.Text = "" Or txtInvoiceLastName.Text = "" Then
                MsgBox("Laskutustietojen nimi on pakollinen")
                Exit Sub
            End If
            ' ELi tiedot pääsivuilta ja laskutustiedoiden muut tiedot ovat pakollisia
            If txtInvoiceAddress.Text = "" Or txtInvoicePostalCode.Text = "" Or txtInvoiceCity.Text = "" Then
                MsgBox("Laskutustietojen postiosoitetiedot ovat pakollisia")
                Exit Sub
            End If
        End If

        Try
            ' Nine fields in fixed order, the last being the hardware ID from Encryption.
            ' FormatParameter strips semicolons, so a value like "A;B" becomes "AB" and cannot
            ' shift the positions of the fields that follow.
            Dim strRegistrationString As String = FormatParameter(txtFirstName.Text) _
                & ";" & FormatParameter(txtLastName.Text) _
                & ";" & FormatParameter(txtCompany.Text) _
                & ";" & FormatParameter(txtEmail.Text) _
                & ";" & FormatParameter(txtAddress.Text) _
                & ";" & FormatParameter(txtPostalcode.Text) _
                & ";" & FormatParameter(txtCity.Text) _
                & ";" & FormatParameter(txtOtherInfo.Text) _
                & ";" & FormatParameter(Encryption.GetHardwareID())

            ' Seven invoice fields are always built, then replaced below by an empty string when
            ' the paid version is not chosen; the empty string is how a free registration is sent.
            Dim strPaidRegistrationString As String = FormatParameter(txtInvoiceFirstName.Text) _
                & ";" & FormatParameter(txtInvoiceLastName.Text) _
                & ";" & FormatParameter(txtInvoiceCompany.Text) _
                & ";" & FormatParameter(txtInvoiceAddress.Text) _
                & ";" & FormatParameter(txtInvoicePostalCode.Text) _
                & ";" & FormatParameter(txtInvoiceCity.Text) _
                & ";" & FormatParameter(txtInvoiceEmail.Text)
            If Not chkPaidVersion.Checked Then
                strPaidRegistrationString = ""
            End If

            Dim strReply As String = CallRegistrationServiceAndActivate(strRegistrationString, strPaidRegistrationString)

            ' The decrypted reply is expected as customer ID and key separated by a slash. For
            ' example, "123/ABC" gives customer ID "123" and key "ABC"; anything after a second
            ' slash is ignored.
            Dim strReplyDec As String = Encryption.DecryptString(strReply)

            ' A reply without a slash, including an empty one, goes to the Else branch and is
            ' reported as a failed registration.
            If strReplyDec.Contains("/") And strReplyDec.Split("/"c).Count > 1 Then
                'Tarkastetaan mitä saatiin ja yritetään aktivoida
                Dim aDetailList() As String = strReplyDec.Split("/"c)
                Dim strCustomerID As String
                Dim strKey As String
                strCustomerID = aDetailList(0)
                strKey = aDetailList(1)
                ' A reply like "/ABC" passes the slash test but has an empty customer ID, so it is
                ' rejected here.
                If strCustomerID = "" Or strKey = "" Then
                    Throw New Exception("Ongelma palvelimen lähettämissä aktivointitiedoissa")
                End If
                'Yritä aktivoida
                ActivationManager.Activate(strCustomerID, strKey)

                ' The success flag is written to the settings file only after Activate returns, so
                ' an exception from Activate leaves it unchanged.
                SettingManager.RegistrationSuccesful = True
                SettingManager.WriteSettingsToFile()
                Result = 1
                MsgBox("Rekisteröinti vastaanotettu onnistuneesti")
                ' Setting DialogResult closes a modally shown form; the failure paths call Close
                ' directly instead.
                Me.DialogResult = DialogResult.OK


            Else
                Throw New Exception("Rekisteröinti epäonnistui")
            End If
        Catch ex As Exception
            MsgBox("Ongelma rekisteröinnissä, yritä myöhemmin uudelleen. Jos ongelma jatkuu, voit ottaa yhteyttä meihin sähköpostitse" & vbNewLine & vbNewLine & ex.Message)
            Result = 2
            Me.Close()
        End Try
    End Sub

    Private Sub btnSaveAndClose_Click(sender As Object, e As EventArgs) Handles btnSaveAndClose.Click
        ' The default cursor is restored at the end, because both the inner and outer handlers
        ' catch their errors rather than leaving the method.
        Cursor = Cursors.WaitCursor
        Try
            Select Case RegistrationMode
                Case eRegistrationMode.NewUser
                    FirstRegistrationAndActivation()

                Case eRegistrationMode.ExistingUserWithoutKey
                    FirstRegistrationAndActivation()

                ' A failed confirmation closes the form with Result 0, which keeps it apart from
                ' the Result 2 of service or registration failures.
                Case eRegistrationMode.ExistingUserWithKey
                    Try
                        ConfirmProductKey()
                        'Mene eteen ja sulje
                        Result = 1
                        Me.Close()
                    Catch ex As Exception
                        MsgBox("Virhe rekisteröinnissä: " & ex.Message & vbNewLine & ex.ToString)
                        Result = 0
                        Me.Close()
                    End Try

            End Select



        Catch ex As Exception
            MsgBox("Virhe rekisteröinnissä: " & ex.Message & vbNewLine & ex.ToString)
        End Try

        Cursor = Cursors.Default
    End Sub



    ''' <summary>
    ''' Shared, so it can run without an instance of the form. It uses the key stored in
    ''' ActivationManager, or asks for one and stores it. A non-empty service reply is passed to
    ''' Activate together with the key. An empty reply clears the stored key and throws. A service
    ''' error is shown here and then treated as an empty reply. An empty key leads to neither
    ''' activation nor an exception.
    ''' </summary>
    Public Shared Sub ConfirmProductKey()
        Dim strProductKey As String
        'Tarkistaa ensin asetustiedoistaan löytyykö avainta
        strProductKey = ActivationManager.ProductKey
        Dim strResult As String
        If strProductKey = "" Then
            'Jos ei löydy, pyytää käyttäjältä
            strProductKey = InputBox("Syötä tuoteavaimesi", "Syötä tuoteavaimesi")
            ActivationManager.ProductKey = strProductKey
        End If
        'Jos avain on nyt olemassa, tarkista se ja vaihda se lisensiksi
        strResult = ""
        Try
            strResult = CallConfirmProductKey(strProductKey)
        Catch ex As Exception
            MsgBox("Virhe avaimen vahvistamisessa: " & ex.Message)
        End Try


        If strResult <> "" And strProductKey <> "" Then
            'Avain oli olemassa ja vahvistettu, päivittää lisenssin
            ActivationManager.Activate(strProductKey, strResult)
        Else
            'Joko palvelin ei palauttanut olemassaolevaa lisenssiä tuoteavaimelle tai tuoteavain oli annettu väärin
            If strProductKey <> "" Then
                'Täytyy tyhjentää tuoteavain
                ActivationManager.ProductKey = ""
                Throw New Exception("Tuoteavainta " & strProductKey & " ei ole rekisteröity järjestelmään")
            End If
        End If

    End Sub

    Public Shared Function FormatParameter(strString As String) As String
        ' Parametri ei saa sisältää puolipisteitä
        Dim strReturn As String = Conversions.ConvStr(strString, "")
        strReturn = strReturn.Replace(";", "")
        Return strReturn
    End Function

    ''' <summary>
    ''' Each service helper creates its own SOAP client from the endpoint configuration named
    ''' "ServiceSoap". This one registers and returns the service's Boolean without activating.
    ''' </summary>
    Public Shared Function CallRegistrationService(strRegistrationString As String, strPaidRegistrationString As String) As Boolean
        Dim objService As New RegistrationService.ServiceSoapClient("ServiceSoap")
        Return objService.Register(strRegistrationString, strPaidRegistrationString)
    End Function

    Public Shared Function CallRegistrationServiceAndActivate(strRegistrationString As String, strPaidRegistrationString As String) As String

        Dim objService As New RegistrationService.ServiceSoapClient("ServiceSoap")
        ' The reply passes through ConvStr with an empty default; the callers' empty-string and
        ' slash checks are made against that converted value.
        Dim strResult As String = Conversions.ConvStr(objService.RegisterAndActivate(strRegistrationString, strPaidRegistrationString), "")
        Return strResult

    End Function

    Public Shared Function CallConfirmProductKey(strProductKey As String) As String

        Dim objService As New RegistrationService.ServiceSoapClient("ServiceSoap")
        Dim strResult As String = Conversions.ConvStr(objService.ConfirmProductKey(strProductKey), "")
        Return strResult

    End Function

    ''' <summary>
    ''' Any non-empty HelloWorld reply counts as reachable. Exceptions are not caught here; the Load
    ''' handler shows them.
    ''' </summary>
    Public Shared Function TestRegistrationService() As Boolean

        Dim objService As New RegistrationService.ServiceSoapClient("ServiceSoap")
        Dim strResult As String = objService.HelloWorld()
        If strResult <> "" Then Return True

        Return False

    End Function

    Private Sub btnCopyValues_Click(sender As Object, e As EventArgs) Handles btnCopyValues.Click
        ' Copying happens only when the invoice fields are enabled, that is, for the paid version.
        If Not chkPaidVersion.Checked Then Exit Sub

        txtInvoiceAddress.Text = txtAddress.Text
        txtInvoiceCity.Text = txtCity.Text
        txtInvoiceCompany.Text = txtCompany.Text
        txtInvoiceEmail.Text = txtEmail.Text
        txtInvoiceFirstName.Text = txtFirstName.Text
        txtInvoiceLastName.Text = txtLastName.Text
        txtInvoicePostalCode.Text = txtPostalcode.Text
    End Sub

    Public Sub LoadFormValues(e As EventArgs)
        ' Raises the Load event again, so the service test and the mode-dependent steps of the
        ' Load handler run once more.
        Me.OnLoad(e)
    End Sub

End Class
