' Form for editing the default page footer's print settings, including its logo image. The
' constructor swaps the caller's data context for the one returned by RecreateDatacontext, and the
' Load handler binds the form's controls to the default PageFooter and shows its logo if that file
' exists. The logo buttons change the footer's LogoFilename and copy the chosen image to the
' location that GetLogoFileLocation derives from it. Changes reach the database only through
' SubmitChanges in Save and Close; plain Close does not submit.
Imports Base
Imports DatabaseLib
Imports CommonLib
Imports ControlLib
Imports System.Data.Linq

Public Class fPrintingSettings
    Inherits Base.fBaseForm

    Private m_oDataContext As DataContext
    Public Property DataContext() As DataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Sub New(ByRef oDataContext As DataContext)
        ' The cast throws if the passed context is not a DatabaseDataContext; every later query
        ' and submit in this form goes through the recreated context.
        Me.DataContext = CType(oDataContext, DatabaseDataContext).RecreateDatacontext(False)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
    End Sub

    Private Sub btnSaveAndClose_Click( _
      ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles btnSaveAndClose.Click

        ' This is the only place that submits, so edits made through the logo buttons are saved
        ' only here.
        Me.DataContext.SubmitChanges()
        Me.Close()

    End Sub

    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        MyBase.BindData(oDatabaseObject)

        Me.DatabindControls(Me.Controls, Me.DataContext, oDatabaseObject)
    End Sub

    Private Sub fPrintingSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no default footer the form stays unbound and no logo is loaded.
        Dim oPageFooter As PageFooter = PageFooter.GetDefaultPageFooter(Me.DataContext)

        If oPageFooter IsNot Nothing Then
            Me.BindData(oPageFooter)

            Dim strLogoFileLocation As String = PageFooter.GetLogoFileLocation(oPageFooter)
            Try
                If IO.File.Exists(strLogoFileLocation) Then
                    LoadImage(strLogoFileLocation)
                End If
            Catch ex As Exception
                MsgBox("Ongelma kuvan lataamisessa kohteesta: " & strLogoFileLocation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The stream is closed in Finally so the file handle is released even when decoding the image
    ''' fails.
    ''' </summary>
    Private Sub LoadImage(ByVal strLogoFileLocation As String)
        Dim fs As New IO.FileStream(strLogoFileLocation, IO.FileMode.Open, IO.FileAccess.Read)
        Try
            Me.picLogo.Image = Image.FromStream(fs)
        Finally
            fs.Close()
        End Try
        Me.picLogo.Refresh()
    End Sub

    Private Sub btnClose_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub picLogo_Click(sender As Object, e As EventArgs) Handles picLogo.Click
        ' Passes Nothing because btnLogo_Click never reads its sender or event arguments.
        btnLogo_Click(Nothing, Nothing)
    End Sub

    Private Sub btnLogo_Click(sender As Object, e As EventArgs) Handles btnLogo.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Multiselect = False
            ofd.Filter = "BMP (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|GIF (*.gif)|*.gif"

            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Assumes the form is bound to a PageFooter.
                Dim oPageFooter As PageFooter = Me.DataboundObject
                Dim strFilename As String
                Dim strOldFilename As String = oPageFooter.LogoFilename
                ' Only the file name is kept, so a chosen "logo.jpg" from any folder maps to the
                ' same stored location.
                oPageFooter.LogoFilename = IO.Path.GetFileName(ConvStr(ofd.FileName, ""))

                strFilename = oPageFooter.LogoFilename
                Dim strSavedLogoFileLocation As String = PageFooter.GetLogoFileLocation(oPageFooter)
                Dim bFileExists As Boolean = My.Computer.FileSystem.FileExists(strSavedLogoFileLocation)
                ' On a failed copy the old name is restored before rethrowing to the outer
                ' handler. Declining the overwrite keeps the new name and shows the already stored
                ' file.
                Try
                    If bFileExists Then
                        If MsgBox("Logotiedosto " & strFilename & " on jo tallennettu ohjelmaan. Korvataanko aiempi versio?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            My.Computer.FileSystem.CopyFile(ofd.FileName, strSavedLogoFileLocation, True)
                        End If
                    Else
                        My.Computer.FileSystem.CopyFile(ofd.FileName, strSavedLogoFileLocation)
                    End If
                Catch
                    oPageFooter.LogoFilename = strOldFilename
                    Throw
                End Try

                LoadImage(strSavedLogoFileLocation)

            End If
        Catch ex As Exception
            MsgBox("Virhe tiedoston avaamisessa tai tallentamisessa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnRemoveLogo_Click(sender As Object, e As EventArgs) Handles btnRemoveLogo.Click
        Dim oPageFooter As PageFooter = Me.DataboundObject
        ' Only the name is cleared; the stored image file stays on disk.
        oPageFooter.LogoFilename = ""
        Me.picLogo.Image = Nothing
    End Sub
End Class
