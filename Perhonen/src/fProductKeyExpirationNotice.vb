' Shows the current product key with its expiration date and lets the user either open the license
' upgrade dialog or cancel.
Imports CommonLib

Public Class fProductKeyExpirationNotice
    Inherits Base.fBaseForm

    Private Sub fLicenseUpgrade_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim expirationDate As DateTime?
        Dim expirationDateStr As String = ""

        expirationDate = ActivationManager.GetProductKeyExpirationDate()

        ' With no expiration date, the label stays empty rather than showing a default date.
        If expirationDate.HasValue Then
            expirationDateStr = expirationDate.Value.ToString("dd.MM.yyyy")
        End If

        txtProductKey.Text = ActivationManager.ProductKey
        lblProductKeyExpirationDate.Text = expirationDateStr
    End Sub

    Private Sub btnOrderLicense_Click(sender As Object, e As EventArgs) Handles btnOrderLicense.Click
        Dim form As New fLicenseUpgrade

        ' The upgrade dialog's result is passed on as this form's result, which also closes this
        ' form when it is shown modally.
        DialogResult = form.ShowDialog()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
