' A dialog for choosing a SQL Server instance name. It lists the instances found on load, and the
' user can either pick one or type a name. Picking from the list copies the name into the text
' box. OK returns whatever the text box then holds through SQLServerInstance, while Cancel returns
' "".
Imports CommonLib

Public Class fSelectSQLServer
    Inherits Base.fBaseForm

#Region " Sisäiset muuttujat "

    Private m_strSQLServerInstance As String

#End Region

#Region " Lomakkeen ominaisuudet "

    ''' <summary>
    ''' Valittu SQLServer-palvelimen nimi
    ''' </summary>
    Public Property SQLServerInstance() As String
        Get
            Return Me.m_strSQLServerInstance
        End Get
        Set(ByVal value As String)
            Me.m_strSQLServerInstance = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Konstruktori
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#Region " Lomakkeen kontrolliobjektit "

#Region " Lomake ladattu "

    ''' <summary>
    ''' Lomake ladattu. Etsitään tietokantapalvelimet.
    ''' </summary>
    Private Sub fSelectSQLServer_Load(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' If enumeration throws, the error is swallowed and the list stays empty, but a name
            ' can still be typed by hand.
            Dim listSQLServerInstances As List(Of String) = DatabaseLib.DatabaseController.GetSQLServerInstances()
            ' Binding a non-empty list selects its first entry, which raises SelectedIndexChanged
            ' and prefills the text box.
            Me.cmbSQLServerInstances.DataSource = listSQLServerInstances
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Valintapainikkeiden tapaamisrutiinit "

    ''' <summary>
    ''' Valittu SQLServer-palvelimen nimi.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btnCancel.Click

        ' The name is cleared so a cancelled dialog never hands back an earlier selection.
        Me.SQLServerInstance = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Palautetaan SQLServer-palvelimen nimi DialogResult:ssa.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btnOK.Click

        ' The name is read from the text box rather than the list, so a typed or edited name
        ' overrides the selection.
        Me.SQLServerInstance = Me.txtSQLServerInstance.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

#End Region

#End Region

#Region " SQLServer-palvelin valittu "

    Private Sub cmbSQLServerInstances_SelectedIndexChanged(ByVal sender As System.Object, _
                                                           ByVal e As System.EventArgs) Handles cmbSQLServerInstances.SelectedIndexChanged

        ' SelectedValue is converted with ConvStr, with "" given as the fallback argument.
        Me.SQLServerInstance = ConvStr(Me.cmbSQLServerInstances.SelectedValue, "")

        Me.txtSQLServerInstance.Text = Me.SQLServerInstance

    End Sub

#End Region

End Class
