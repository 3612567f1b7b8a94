' A base form for importing XML files: the user picks a folder, and each file matching FileFilter
' at its top level goes to the injected GeneralImporter, which reads them on its own
' BackgroundWorker. Progress and completion events from that worker drive the progress bar, the
' insert and update counts, an optional preview dialog, and finally the overridable ImportFinished
' hook, where a derived form does the saving. GeneralImporter must be assigned before an import
' starts. The completion path uses the importer's own data context, not the DataContext property.
Imports CommonLib.Common
Imports CommonLib.Conversions
Imports TranslationLib.Utils
Imports BaseLinqLib.Utils
Imports BaseLinqLib
Imports DatabaseLib
Imports System.IO
Imports ControlLib

Public Class fBaseImportXML
    Inherits fBaseForm

#Region "Constructor"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Properties"

    Private m_oDataContext As DatabaseDataContext
    Private m_oGeneralImporter As iGeneralImporterXML

    Public Property DataContext() As DatabaseDataContext
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
        Get
            Return m_oDataContext
        End Get
    End Property

    Public Property GeneralImporter() As iGeneralImporterXML
        Set(value As iGeneralImporterXML)
            m_oGeneralImporter = value
        End Set
        Get
            Return m_oGeneralImporter
        End Get
    End Property


    ''' <summary>
    ''' Replaced by the importer's result list when a run completes successfully, so the list it
    ''' holds is the result of the last run.
    ''' </summary>
    Private m_lstImportedObjects As New List(Of Object)
    Public Property ImportedObjects() As List(Of Object)
        Set(value As List(Of Object))
            m_lstImportedObjects = value
        End Set
        Get
            Return m_lstImportedObjects
        End Get
    End Property

    Private m_bSaveResults As Boolean = True
    Public Property SaveResults() As Boolean

        Set(value As Boolean)
            m_bSaveResults = value
        End Set
        Get
            Return m_bSaveResults
        End Get

    End Property
#End Region

    ''' <summary>
    ''' Skipping MyBase.OnLoad in design mode also stops the Load event, so fBaseImport_Load does
    ''' not run inside the designer.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        If DesignMode Then
            Return
        End If

        MyBase.OnLoad(e)
    End Sub

#Region "Public file filter for XML-file"
    ''' <summary>
    ''' Search pattern given to GetFiles; the default takes every .xml file at the top level of the
    ''' chosen folder.
    ''' </summary>
    Private m_strFileFilter As String = "*.xml"
    Public Property FileFilter() As String
        Set(value As String)
            m_strFileFilter = value
        End Set
        Get
            Return m_strFileFilter
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns at once in design mode, because the designer has no real file location to work with.
    ''' </summary>
    Private Sub fBaseImport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' avoids error messages when in designer mode

        If Me.DesignMode Then
            Return
        End If
        Try
            If txtFileLocation.Text <> "" Then

            End If
        Catch ex As Exception

            Try
                txtFileLocation.Text = Path.GetDirectoryName(txtFileLocation.Text)
            Catch inex As Exception
                'skip and start anew
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' The dialog opens at the current text when there is one; a path it rejects is ignored rather
    ''' than blocking the dialog.
    ''' </summary>
    Private Sub btnChooseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseFile.Click

        Dim FBD As New FolderBrowserDialog
        FBD.Description = "Valitse tuontikansio"
        Try
            If txtFileLocation.Text <> "" Then
                FBD.SelectedPath = txtFileLocation.Text
            End If

        Catch ex As Exception
            'NOP'
        End Try
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFileLocation.Text = ChkDir(FBD.SelectedPath)
        End If

    End Sub

    Public Sub StartImportingThread()

        ' Path.GetDirectoryName keeps only the directory part of the text, so "C:\data\a.xml"
        ' resolves to "C:\data".
        Dim strPath As String = ChkDir(Path.GetDirectoryName(txtFileLocation.Text))
        ' Subfolders are not searched. A missing folder throws here, and btnImport_Click shows
        ' that as a start-up error.
        Dim lFilePaths As List(Of String) = My.Computer.FileSystem.GetFiles(strPath, FileIO.SearchOption.SearchTopLevelOnly, FileFilter).ToList

        If lFilePaths.Count > 0 Then


            'Create a progress bar
            RemoveHandler GeneralImporter.GetBackgroundWorker.ProgressChanged, AddressOf oBackGroundWorker_ProgressChanged
            ' Each handler is removed before it is added, so repeated imports through the same
            ' importer keep exactly one subscription; removing a handler that is not attached does
            ' nothing.
            RemoveHandler GeneralImporter.GetBackgroundWorker.RunWorkerCompleted, AddressOf oBackGroundWorker_RunWorkerCompleted
            AddHandler GeneralImporter.GetBackgroundWorker.ProgressChanged, AddressOf oBackGroundWorker_ProgressChanged
            AddHandler GeneralImporter.GetBackgroundWorker.RunWorkerCompleted, AddressOf oBackGroundWorker_RunWorkerCompleted

            oImportProgressBar.Visible = True
            oImportProgressBar.Minimum = 0
            ' The 0–100 range matches the worker's ProgressPercentage.
            oImportProgressBar.Maximum = 100
            oImportProgressBar.Step = 1
            ' The insert and update flags are read from the checkboxes once, at start;
            ' btnImport_Click makes sure at least one is set.
            GeneralImporter.SetAllowInserts(chkAllowInsert.Checked)
            GeneralImporter.SetAllowUpdates(chkAllowUpdate.Checked)
            ' Returns immediately; the results arrive later in
            ' oBackGroundWorker_RunWorkerCompleted.
            GeneralImporter.ReadDataAsync(lFilePaths)
        Else
            Throw New Exception("Tiedostoja ei löytynyt. Kansio: """ & strPath & """ tiedostosuodatus: " & FileFilter)
        End If

    End Sub

    Private Sub oBackGroundWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)
        oImportProgressBar.Value = ConvInt(e.ProgressPercentage, 0)
    End Sub

    Private Sub oBackGroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' Only an uncancelled, error-free run whose Result is a List(Of Object) is processed; any
        ' other outcome goes straight to the error check and the cleanup below.
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso TypeOf (e.Result) Is List(Of Object) Then
            Try
                'Save items
                oImportProgressBar.Value = 100
                ImportedObjects = DirectCast(e.Result, List(Of Object))
                ' An empty result still updates the count labels, but preview and save are both
                ' skipped because they need at least one object.
                If ImportedObjects.Count = 0 Then
                    MsgBox("Ei muuttuneita/uusia tietueita", MsgBoxStyle.OkOnly, "")
                End If
                lblInsertCount.Text = "Uusia tietueita: " & GeneralImporter.GetInsertCount()
                lblUpdateCount.Text = "Muuttuneita tietueita: " & GeneralImporter.GetUpdateCount()

                Dim oDataContext As DatabaseDataContext = GeneralImporter.GetDataContext
                oDataContext.AutoTruncate()
                Dim oResult As Windows.Forms.DialogResult
                ' Defaults to True, so with preview off the import goes straight on to
                ' ImportFinished.
                Dim bReturnValue = True
                'Preview
                If chkPreviewEnabled.Checked AndAlso ImportedObjects.Count > 0 Then
                    ' The dialog is disposed after it closes, and only an OK result accepts the
                    ' import.
                    Using oPreviewObjects As New fBasePreview(ImportedObjects, GeneralImporter.GetDataContext, Nothing)
                        oResult = oPreviewObjects.ShowDialog()
                    End Using
                    If oResult = Windows.Forms.DialogResult.OK Then
                        bReturnValue = True
                    Else
                        bReturnValue = False
                    End If
                End If

                If bReturnValue AndAlso ImportedObjects.Count > 0 Then
                    Try
                        ImportFinished()
                    Catch excp As Exception
                        ' Rethrown with a prefix and caught by the outer handler, so the user sees
                        ' both message prefixes.
                        Throw New Exception("Virhe tallennuksessa: " & excp.Message)
                    End Try

                End If

                ' A rejected preview resets both counts to zero, since nothing was saved.
                If Not bReturnValue Then
                    MsgBox("Tietoja ei tallennettu", MsgBoxStyle.OkOnly, "")
                    lblInsertCount.Text = "Uusia tietueita: " & 0
                    lblUpdateCount.Text = "Muuttuneita tietueita: " & 0
                End If

            Catch ex As Exception
                MsgBox("Virhe tuonnissa: " & ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        End If

        ' A cancelled run produces no message; it only reaches the cleanup below.
        If Not e.Error Is Nothing Then
            MsgBox("Virhe tuonnissa: " & e.Error.Message, MsgBoxStyle.OkOnly, "")
        End If

        ' Runs on every completion path, so the bar and the cancel button are always hidden once
        ' the worker ends.
        oImportProgressBar.Visible = False
        btnCancelImport.Visible = False

    End Sub

    Protected Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        If chkAllowInsert.Checked Or chkAllowUpdate.Checked Then
            Try
                StartImportingThread()
                ' Shown only after the worker has started without an exception.
                btnCancelImport.Visible = True
            Catch ex As Exception
                MsgBox("Ongelma tuonnin aloittamisessa: " & ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        Else
            MsgBox("Valitse vähintään yksi operaatio sisäänluvulle")
        End If
    End Sub

    Private Sub btnCancelImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelImport.Click
        Try
            ' Only asks the importer to stop; the UI cleanup happens when the completion handler
            ' runs.
            GeneralImporter.CancelAsyncImport()
        Catch ex As Exception
            MsgBox("Virhe operaation peruuttamisessa: " & ex.Message, MsgBoxStyle.OkOnly, "")
        End Try

    End Sub

    ''' <summary>
    ''' An empty hook. It is called on completion only when the import was accepted and produced
    ''' objects; an exception here is shown to the user as a save error.
    ''' </summary>
    Protected Overridable Sub ImportFinished()
        'Pass'
    End Sub

End Class
