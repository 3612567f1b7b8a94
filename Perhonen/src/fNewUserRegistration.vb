''' <summary>
''' Presents two registration paths, new user and existing user with a key, behind an acceptance
''' checkbox. Each path opens fUserRegistration modally in the matching mode and copies the child's
''' Result into this form's Result. Only when that value is 1 does this form take the child's
''' DialogResult, which ends this form's own modal display. Otherwise this form stays open with
''' Result updated. The link opens a PDF document stored under the application path.
''' </summary>
Public Class fNewUserRegistration
    Inherits Base.fBaseForm

    Private m_iResult As Integer = 0
    Public Property Result() As Integer
        Get
            Return m_iResult
        End Get
        Set(ByVal value As Integer)
            m_iResult = value
        End Set
    End Property

    Private Sub btnNewUserRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewUserRegister.Click
        Cursor = Cursors.WaitCursor

        Dim iReturnValue As Integer = 0
        Dim oForm As New fUserRegistration(Perhonen.fUserRegistration.eRegistrationMode.NewUser)
        Dim oResult As DialogResult = oForm.ShowDialog
        iReturnValue = oForm.Result
        Cursor = Cursors.Default
        Result = iReturnValue
        If iReturnValue = 1 Then
            DialogResult = oResult
        End If

    End Sub

    Private Sub btnExistingUserRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExistingUserRegister.Click
        Cursor = Cursors.WaitCursor
        Dim iReturnValue As Integer = 0
        Dim oForm As New fUserRegistration(Perhonen.fUserRegistration.eRegistrationMode.ExistingUserWithKey)
        Dim oResult As DialogResult = oForm.ShowDialog
        iReturnValue = oForm.Result
        Cursor = Cursors.Default
        Result = iReturnValue
        If iReturnValue = 1 Then
            DialogResult = oResult
        End If
    End Sub

    Private Sub chkAccept_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAccept.CheckedChanged
        btnExistingUserRegister.Enabled = chkAccept.Checked
        btnNewUserRegister.Enabled = chkAccept.Checked

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenWithDefaultProgram(CommonLib.Common.ApplicationPath & "\documents\solveza_eula_fin.pdf")
    End Sub
End Class
