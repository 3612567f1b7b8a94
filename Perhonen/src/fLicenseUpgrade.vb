' Sends a paid-license request for the current product key to a SOAP registration service and
' collects the invoice details for it. On load, empty invoice fields are filled from a
' registration form's loaded values, and the label shows the key and its expiry date when one
' exists. Ordering needs an email address and sends the semicolon-joined fields. It then shows the
' service's reply, records the request date, saves settings and closes with OK.
Imports CommonLib.ActivationManager
Imports CommonLib.Conversions
Public Class fLicenseUpgrade
    Private Sub fLicenseUpgrade_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Fields are prefilled only when first name is empty, so text already entered is kept. The
        ' registration form is only created to read its values and is never shown.
        If txtInvoiceFirstName.Text = "" Then
            Dim UserRegistration As New fUserRegistration(fUserRegistration.eRegistrationMode.NewUser)
            UserRegistration.LoadFormValues(e)
            Me.txtInvoiceAddress.Text = UserRegistration.txtInvoiceAddress.Text
            Me.txtInvoiceCity.Text = UserRegistration.txtInvoiceCity.Text
            Me.txtInvoiceCompany.Text = UserRegistration.txtInvoiceCompany.Text
            Me.txtInvoiceFirstName.Text = UserRegistration.txtInvoiceFirstName.Text
            Me.txtInvoiceLastName.Text = UserRegistration.txtInvoiceLastName.Text
            Me.txtInvoicePostalCode.Text = UserRegistration.txtPostalcode.Text
        End If


        Dim licensestr As String = ""
        Dim d As Date? = CommonLib.ActivationManager.GetProductKeyExpirationDate
        ' When there is no expiry date, the label shows only the key.
        If d IsNot Nothing Then
            licensestr = "Maksettu " & d.Value.ToString("dd.MM.yyyy") & " asti"
        End If
        Me.lblCurrentProductKey.Text = "Nykyinen tuoteavain: " & ProductKey & ". " & licensestr
    End Sub

    Private Sub btnOrderLicense_Click(sender As Object, e As EventArgs) Handles btnOrderLicense.Click
        Cursor = Cursors.WaitCursor
        Try
            If txtInvoiceEmail.Text = "" Then
                Cursor = Cursors.Default
                MsgBox("Sähköposti on pakollinen tieto")
                Exit Sub
            End If
            ' The field order is fixed (first name, last name, company, address, postal code,
            ' city, email), and each value passes through FormatParameter before joining.
            Dim valuestr As String = fUserRegistration.FormatParameter(txtInvoiceFirstName.Text) & ";" &
                fUserRegistration.FormatParameter(txtInvoiceLastName.Text) & ";" &
                fUserRegistration.FormatParameter(txtInvoiceCompany.Text) & ";" &
                fUserRegistration.FormatParameter(txtInvoiceAddress.Text) & ";" &
                fUserRegistration.FormatParameter(txtInvoicePostalCode.Text) & ";" &
                fUserRegistration.FormatParameter(txtInvoiceCity.Text) & ";" &
                fUserRegistration.FormatParameter(txtInvoiceEmail.Text)
            ' A null reply becomes "" and counts as success. Any non-empty reply is shown as the
            ' service's message.
            Dim ret As String = ConvStr(CallSendPaymentRequest(ProductKey, valuestr), "")
            Cursor = Cursors.Default
            If ret <> "" Then
                MsgBox(ret)
            Else
                MsgBox("Pyyntö vastaanotettu onnistuneesti.")
            End If
            ' This runs whether or not the reply was empty. Only an exception skips saving the
            ' date.
            LastPaymentRequestDate = Now.ToString("yyyy-MM-dd")
            WriteSettings()
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox("Virhe tilauksen vastaanottamisessa: " & ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Public Shared Function CallSendPaymentRequest(ByVal strProductKey As String, ByVal strPaidRegistration As String) As String
        ' A new client is built on each call from the endpoint configuration named "ServiceSoap".
        Dim client As New RegistrationService.ServiceSoapClient("ServiceSoap")
        Return client.SendPaymentRequest(strProductKey, strPaidRegistration)
    End Function


End Class
