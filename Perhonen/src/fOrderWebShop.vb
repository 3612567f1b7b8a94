' Collects invoice details and sends a payment request for the current product key to the
' registration web service. On load, empty invoice fields are prefilled from a registration form's
' stored values, and the label shows the key and any paid-until date. On order, the fields are
' joined and sent through CallSendPaymentRequest, then the request date is saved.
Imports CommonLib
Imports Perhonen.RegistrationService


Public Class fOrderWebShop
    Private Sub fLicenseUpgrade_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Prefill runs only when the first name is empty. A NewUser registration form is created
        ' just to load saved values; the postal code comes from its txtPostalcode box.
        If txtInvoiceFirstName.Text = "" Then
            Dim ffUserRegistration As New fUserRegistration(fUserRegistration.eRegistrationMode.NewUser)
            ffUserRegistration.LoadFormValues(e)
            txtInvoiceAddress.Text = ffUserRegistration.txtInvoiceAddress.Text
            txtInvoiceCity.Text = ffUserRegistration.txtInvoiceCity.Text
            txtInvoiceCompany.Text = ffUserRegistration.txtInvoiceCompany.Text
            txtInvoiceFirstName.Text = ffUserRegistration.txtInvoiceFirstName.Text
            txtInvoiceLastName.Text = ffUserRegistration.txtInvoiceLastName.Text
            txtInvoicePostalCode.Text = ffUserRegistration.txtPostalcode.Text
        End If

        Dim strExpiration As String = ""
        Dim dtExpiration As Date? = ActivationManager.GetProductKeyExpirationDate()
        ' Without an expiration date the label ends with the key and ". " only.
        If dtExpiration.HasValue = True Then
            strExpiration = "Maksettu " & dtExpiration.Value.ToString("dd.MM.yyyy") & " asti"
        End If
        lblCurrentProductKey.Text = "Nykyinen tuoteavain: " & ActivationManager.ProductKey & ". " & strExpiration
    End Sub

    Private Sub btnOrderLicense_Click(sender As Object, e As EventArgs) Handles btnOrderWebShop.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim strPaidRegistration As String
            Dim strFeedback As String
            ' Six fields are joined with ";" in a fixed order, so an empty company gives
            ' "A;B;;Street 1;00100;City".
            strPaidRegistration = fUserRegistration.FormatParameter(txtInvoiceFirstName.Text) & ";" &
            fUserRegistration.FormatParameter(txtInvoiceLastName.Text) & ";" &
            fUserRegistration.FormatParameter(txtInvoiceCompany.Text) & ";" &
            fUserRegistration.FormatParameter(txtInvoiceAddress.Text) & ";" &
            fUserRegistration.FormatParameter(txtInvoicePostalCode.Text) & ";" &
            fUserRegistration.FormatParameter(txtInvoiceCity.Text)
            strFeedback = ConvStr(CallSendPaymentRequest(ActivationManager.ProductKey, strPaidRegistration), "")
            Me.Cursor = Cursors.Default
            ' A non-empty service reply is shown as feedback; an empty reply counts as success.
            If strFeedback <> "" Then
                MsgBox(strFeedback)
            Else
                MsgBox("Pyyntö vastaanotettu onnistuneesti")
            End If
            ' The date is saved after any reply, but an exception skips it and leaves DialogResult
            ' unset, so the dialog stays open.
            ActivationManager.LastPaymentRequestDate = Now.ToString("yyyy-MM-dd")
            ActivationManager.WriteSettings()
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Virhe tilauksen vastaanottamisessa: " & ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Public Shared Function CallSendPaymentRequest(ByVal strProductKey As System.String, ByVal strPaidRegistration As System.String) As System.String
        ' A new client is built per call from the "ServiceSoap" endpoint configuration.
        Dim client As RegistrationService.ServiceSoapClient = New RegistrationService.ServiceSoapClient("ServiceSoap")

        Return client.SendPaymentRequest(strProductKey, strPaidRegistration)
    End Function

End Class
