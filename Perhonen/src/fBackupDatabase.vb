Imports Base
Imports DatabaseLib
Imports CommonLib.Conversions
Public Class fBackupDatabase
    Inherits fBaseForm

#Region " #PROPERTIES# "

    Private m_oDataContext As DatabaseDataContext
    Public Property DataContext As DatabaseDataContext
        Get
            If m_oDataContext Is Nothing Then
                Return Nothing
            Else
                Return m_oDataContext
            End If
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

#End Region

#Region " #BULD IN# "

    ''' <summary>
    ''' Skipataan käyttöliittymän kautta tulevat kysymykset ja tehdään nopea varmuuskopio
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateBackupAutomatically()

        ' The handler reports success or failure in a message box, so this path still waits for
        ' the user to close that box. Close here also covers the failure path, where the handler
        ' leaves the form open.
        btnCreateBackup_Click(Me, Nothing)

        Me.Close()

    End Sub

#End Region

#Region " #EVENTS# "

    ''' <summary>
    ''' Initialisoidaan luokka.
    ''' </summary>
    ''' <param name="oDataContext"></param>
    ''' <remarks></remarks>
    Public Sub New(oDataContext As DatabaseDataContext)

        ' This call is required by the designer.
        InitializeComponent()

        Me.DataContext = oDataContext

    End Sub

    ''' <summary>
    ''' Tehdään varmuuskopio tietokannasta
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCreateBackup_Click(sender As Object, e As EventArgs) Handles btnCreateBackup.Click

        ' Only the file name is passed. The directory box is just shown and used in the success
        ' message.
        Dim strFileLocation As String = ConvStr(Me.txtFileName.Text, "")

        Try

            Me.Cursor = Cursors.WaitCursor

            CreateBackup(DataContext, strFileLocation)

            MsgBox("Varmuuskopio luotu onnistuneesti: " & txtDirectory.Text & Me.txtFileName.Text)

            'Suljetaan formi
            Me.Close()

        Catch ex As Exception

            Me.Cursor = Cursors.Default

            ' On failure the form stays open so the user can change the name and try again.
            MsgBox("Virhe varmuuskopion luonnissa: " & ex.Message)

        End Try

    End Sub

    Private Sub fBackupDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This path is on the server, so it may not exist on the machine running this form.
        txtDirectory.Text = DatabaseController.GetServerBackupDirectory.ToString()

        'Asetetaan oletustiedostonimeksi nykyhetki
        txtFileName.Text = DataContext.Connection.Database & " " & Now().ToString("yyyy_MM_dd_HHmmss") & ".bak"

    End Sub

    ''' <summary>
    ''' Avataan tiedostoselain josta valitaan tiedosto johon varmuuskopio tallennetaan
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBrowseFile_Click(sender As Object, e As EventArgs)

        Dim dlgFileBrowser As New OpenFileDialog()

        dlgFileBrowser.Filter = "Backup files (*.bak)|*.bak"
        dlgFileBrowser.DefaultExt = ".bak"

        Try

            If Me.txtFileName.Text <> "" Then

                If My.Computer.FileSystem.DirectoryExists(Me.txtFileName.Text) Then
                    dlgFileBrowser.InitialDirectory = IO.Path.GetDirectoryName(Me.txtFileName.Text)
                Else
                    MsgBox("Hakemistopolkua ei löydy.")
                    Exit Sub
                End If

            End If

        Catch ex As Exception
        End Try

        If dlgFileBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtFileName.Text = dlgFileBrowser.FileName
        End If

    End Sub

#Region " #SUBS AND FUNCTIONS# "

    ''' <summary>
    ''' Funktio tekee varmuuskopion tietokannasta 
    ''' Suoritus kestää tietokannan koosta riippuen muutamia minuutteja.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CreateBackup(oDataContext As DatabaseDataContext, ByVal strFileLocation As String)

        ' Shared so a backup can be made without showing this form.
        DatabaseController.CreateBackup(oDataContext, strFileLocation)

    End Sub

    Private Sub btnChooseDirectory_Click(sender As Object, e As EventArgs)

        Dim ofDiag As New OpenFileDialog

        ofDiag.ShowDialog()

        MsgBox(ofDiag.FileName)

    End Sub

    Private Sub btnOpenDirectory_Click(sender As Object, e As EventArgs) Handles btnOpenDirectory.Click

        ' The folder exists locally only when the form runs on the server itself. It opens in
        ' the file manager.
        If IO.Directory.Exists(Me.txtDirectory.Text) Then

            OpenWithDefaultProgram(Me.txtDirectory.Text)

        Else

            MsgBox("Hakemistoa ei löydy tästä koneesta. Se on merkki siitä, että tietokanta/ varmuuskopiot eivät sijaitse tässä koneessa. Mene palvelimelle, käynnistä siellä oleva Solveza ja kokeile uudestaan.")

        End If

    End Sub

#End Region

#End Region

End Class
