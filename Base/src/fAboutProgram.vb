' Shows a modal about dialog: the caller's version string goes on a label before the form opens,
' and on load the distributor setting picks the background, program name and vendor link
' visibility.
Imports CommonLib.Common
Imports CommonLib


Public Class fAboutProgram
    ''' <summary>
    ''' The label is set before ShowDialog, which blocks until the form closes.
    ''' </summary>
    Public Sub OpenDialog(ByVal strVersion As String)
        lblDebloyedVersion.Text = strVersion
        ShowDialog()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub


    Private Sub fAboutProgram_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Select Case Common.Distributor
            ' This case is empty, so the designer defaults stay.
            Case Common.eDistributor.vierailija
            Case Common.eDistributor.raltavo
                Me.BackgroundImage = My.Resources.about_raltavo
                Me.lblOhjelmannimi.Text = "Raltavo Helppo Lasku"
                Me.lnkSolveza.Visible = False
        End Select

        Dim strProductKey As String = ActivationManager.ProductKey

    End Sub

    Private Sub fTietojaOhjelmasta_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    End Sub

    Private Sub lnkSolveza_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSolveza.LinkClicked
        OpenWithDefaultProgram("http://www.vendor.example")
    End Sub

    Private Sub lblOhjelmannimi_DoubleClick(sender As Object, e As EventArgs) Handles lblOhjelmannimi.DoubleClick
        ' Opens the application's path with its default program.
        OpenWithDefaultProgram(ApplicationPath())
    End Sub
End Class
