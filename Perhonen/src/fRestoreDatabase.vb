' Restores the database from a chosen backup file. When the form loads, it fills in the server's
' backup folder and opens the file picker straight away. The picker stores the folder and the file
' name in two text boxes. The restore button joins those two texts into one path and asks for
' confirmation. It then passes the path and the form's data context to the restore routine, and
' the whole application exits once the restore succeeds.
Imports System.IO
Imports CommonLib.Conversions

Public Class fRestoreDatabase
    Inherits Base.fBaseForm
    Private m_oDataContext As DatabaseLib.DatabaseDataContext

    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            If m_oDataContext Is Nothing Then Return Nothing

            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Sub New(ByVal oDataContext As DatabaseLib.DatabaseDataContext)
        InitializeComponent()
        DataContext = oDataContext
    End Sub
    Private Sub fBackupDatabase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDirectory.Text = DatabaseLib.DatabaseController.GetServerBackupDirectory.ToString
        ' Calling the click handler directly opens the picker as soon as the form appears, so the
        ' user chooses a backup without clicking first.
        btnChooseBackupFile_Click(Me, Nothing)
    End Sub

    Private Sub btnRestoreBackup_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreBackup.Click
        ' Plain concatenation works only when txtDirectory ends with a path separator; the folder
        ' the picker writes back keeps its trailing separator.
        Dim sFile As String = ConvStr(txtDirectory.Text & txtFileName.Text, "")
        Try
            Me.Cursor = Cursors.WaitCursor
            ' AndAlso short-circuits, so RestoreBackup runs only after the user answers Yes; a No
            ' or a False result leaves the form open.
            If MsgBox( _
                "Haluatko TODELLAKIN palauttaa tietokannan varmuuskopiosta? " & _
                "Avoinna olevan tietokannan tiedot häviävät ja varmuuskopiossa olevat tiedot tulevat näkyviin. " & _
                "Tietokantaa ei saa käyttää palauttamisen aikana.", vbCritical + vbYesNo) = vbYes _
                AndAlso DatabaseLib.DatabaseController.RestoreBackup(Me.DataContext, sFile) Then

                MsgBox("Tietokanta palautettu varmuuskopiosta onnistuneesti. " & _
                       "Ohjelma sulkeutuu automaattisesti. Käynnistä ohjelma uudelleen.")
                Me.Close()
                ' The program exits right after a restore, and the message above tells the user to
                ' start it again.
                Application.Exit()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox("Virhe tietokannan palauttamisessa: " & ex.Message)
            Me.Cursor = Cursors.Default
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnChooseBackupFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseBackupFile.Click
        Dim ofFile As New OpenFileDialog
        ofFile.Filter = "Backup files (*.bak)|*.bak"
        ofFile.DefaultExt = ".bak"
        If System.IO.Directory.Exists(txtDirectory.Text) Then
            ' GetDirectoryName returns the folder itself when the text ends with a separator, and
            ' returns its parent otherwise.
            ofFile.InitialDirectory = Path.GetDirectoryName(txtDirectory.Text)
            If ofFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' SafeFileName holds only the name, so txtDirectory is set to the folder the file
                ' was picked from.
                txtDirectory.Text = ofFile.FileName.Substring(0, ofFile.FileName.Length - ofFile.SafeFileName.Length)
                txtFileName.Text = ofFile.SafeFileName
            End If
        Else
            MsgBox("Hakemistoa ei löydy tästä koneesta. Se on merkki siitä, että tietokanta ja varmuuskopiot sijaitsevat toisella koneella (palvelimella). Käynnistä Solveza palvelimelta ja kokeile tietokannan palauttamista sitä kautta.")
            ' The file name box gets a placeholder so the user can type the name by hand.
            txtFileName.Text = "<kirjoita tiedoston nimi tähän>"
        End If
        ofFile.Dispose()
    End Sub
End Class
