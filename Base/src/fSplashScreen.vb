Imports CommonLib
Public NotInheritable Class fSplashScreen

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the OBSOLETE_SOLVEZA distributor replaces the designer's title. DEFAULT leaves it
        ' unchanged.
        Select Case Common.Distributor

            Case Common.eDistributor.OBSOLETE_SOLVEZA
                ' An empty assembly title falls back to the assembly name without its extension.
                If My.Application.Info.Title <> "" Then
                    lblApplicationTitle.Text = My.Application.Info.Title
                Else
                    lblApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
                End If

            Case Common.eDistributor.DEFAULT

        End Select

        lblCopyright.Text = My.Application.Info.Copyright

        lblProgramStartCount.Text = CommonLib.Common.GetProgramStartCount().ToString

    End Sub

End Class
