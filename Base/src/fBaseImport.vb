' Base dialog for importing a semicolon-delimited CSV file into the database through an
' iGeneralImporter. Choosing a file reads its first row as header names, which enables the format
' and import groups. The user then picks or creates an import format and can edit it against those
' headers. Import passes the format's enabled fields and default values to the importer, which
' runs on its background worker; the progress and completion handlers drive the progress bar, an
' optional preview, and then either a submit of the importer's data context or a DialogResult of
' OK. GeneralImporter must be set before the form loads, because OnLoad fetches the format list
' from it.
Imports System.Text
Imports ControlLib
Imports BaseLinqLib
Imports CommonLib
Imports DatabaseLib
Imports TranslationLib

Public Class fBaseImport
    Inherits fBaseForm

    ''' <summary>
    ''' Used only for creating a new import format and for the edit dialog; imported data is saved
    ''' through the importer's own data context instead.
    ''' </summary>
    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    Private m_oGeneralImporter As iGeneralImporter
    ''' <summary>
    ''' Header names from the chosen file's first row. Editing a format requires this to be
    ''' non-empty.
    ''' </summary>
    Private m_lstCSVHeaders As New List(Of String)
    ''' <summary>
    ''' Replaced with the worker's result list on each successful run.
    ''' </summary>
    Private m_lstImportedObjects As New List(Of Object)
    ''' <summary>
    ''' When False, a completed import is not submitted here; the form only sets its DialogResult to
    ''' OK.
    ''' </summary>
    Private m_bSaveResults As Boolean = True

    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return Me.m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            Me.m_oDataContext = value
        End Set
    End Property

    Public Property GeneralImporter() As iGeneralImporter
        Get
            Return Me.m_oGeneralImporter
        End Get
        Set(ByVal value As iGeneralImporter)
            Me.m_oGeneralImporter = value
        End Set
    End Property

    Public Property CSVHeaders() As List(Of String)
        Get
            Return Me.m_lstCSVHeaders
        End Get
        Set(ByVal value As List(Of String))
            Me.m_lstCSVHeaders = value
        End Set
    End Property

    ''' <summary>
    ''' Returns every field of the selected format, enabled or not, or an empty list when nothing is
    ''' selected; a new list is built on each call.
    ''' </summary>
    Public ReadOnly Property GetImportFormatFields() As List(Of DatabaseLib.ImportFormatField)
        Get
            Dim oImportFormatFields As New List(Of ImportFormatField)
            If Me.cmbImportFormats.SelectedItem IsNot Nothing Then
                oImportFormatFields = DirectCast(Me.cmbImportFormats.SelectedItem, ImportFormat).ImportFormatFields.ToList
            End If
            Return oImportFormatFields
        End Get
    End Property

    Public Property ImportedObjects() As List(Of Object)
        Get
            Return Me.m_lstImportedObjects
        End Get
        Set(ByVal value As List(Of Object))
            Me.m_lstImportedObjects = value
        End Set
    End Property

    Public Property SaveResults() As Boolean
        Get
            Return Me.m_bSaveResults
        End Get
        Set(ByVal value As Boolean)
            Me.m_bSaveResults = value
        End Set
    End Property

    ''' <summary>
    ''' The combo members are set before binding so items show by name and SelectedValue maps to
    ''' ImportFormatID. The base OnLoad runs last, so the Load handler below sees an already filled
    ''' list.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        If Me.DesignMode Then
            Exit Sub
        End If
        Me.cmbImportFormats.ValueMember = "ImportFormatID"
        Me.cmbImportFormats.DisplayMember = "ImportFormatName"
        BindImportFormats()
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Both groups stay disabled until a file with headers is bound. If binding a prefilled path
    ''' throws, the box is reduced to its folder so the file dialog can start there; if even that
    ''' fails, the text is left as it was.
    ''' </summary>
    Private Sub fBaseImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.DesignMode Then
            Exit Sub
        End If

        Me.grpImport.Enabled = False
        Me.grpImportFormats.Enabled = False
        Try
            If Me.txtFileLocation.Text <> "" Then
                BindCSVHeaders()
            End If
        Catch ex As Exception
            Try
                Me.txtFileLocation.Text = System.IO.Path.GetDirectoryName(Me.txtFileLocation.Text)
            Catch ex2 As Exception
                ' if path is invalid, just go on
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' The previous selection is restored by position, not by ID: if index 3 was selected, index 3
    ''' is reselected after rebinding. An index past the new list's end throws and is swallowed,
    ''' keeping the default selection. Callers that know the format's ID set SelectedValue
    ''' afterwards.
    ''' </summary>
    Private Sub BindImportFormats()
        Dim nIndex As Integer = 0
        If Me.cmbImportFormats.SelectedIndex >= 0 Then
            nIndex = Me.cmbImportFormats.SelectedIndex
        End If
        Me.cmbImportFormats.DataSource = Me.GeneralImporter.GetImportFormats(True)
        Try
            If nIndex > 0 Then
                Me.cmbImportFormats.SelectedIndex = nIndex
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Errors from an unusable path in the box are swallowed so the dialog still opens in its
    ''' default folder. Headers are read as soon as a file is chosen.
    ''' </summary>
    Private Sub btnChooseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseFile.Click
        Dim oOpenFileDialog As New OpenFileDialog()
        oOpenFileDialog.Title = "Valitse tuontiaineisto"
        oOpenFileDialog.Filter = "*.csv|*.csv"
        oOpenFileDialog.DefaultExt = ".csv"
        Try
            If Me.txtFileLocation.Text <> "" Then
                ' The box holds the last file, or only its folder after a failed read.
                oOpenFileDialog.InitialDirectory = If(System.IO.Directory.Exists(Me.txtFileLocation.Text), Me.txtFileLocation.Text, System.IO.Path.GetDirectoryName(Me.txtFileLocation.Text))
            End If
        Catch ex As Exception

        End Try
        If oOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFileLocation.Text = oOpenFileDialog.FileName
            BindCSVHeaders()
        End If
    End Sub

    ''' <summary>
    ''' Both groups are enabled only when the file exists and at least one non-empty header was
    ''' read; a missing file or a first row of empty cells disables both.
    ''' </summary>
    Private Sub BindCSVHeaders()
        ' Read header row of CSV
        Me.CSVHeaders = Me.ReadCSVHeaders()

        If My.Computer.FileSystem.FileExists(Me.txtFileLocation.Text) = True AndAlso Me.CSVHeaders.Count > 0 Then
            Me.grpImportFormats.Enabled = True
            Me.grpImport.Enabled = True
        Else
            Me.grpImportFormats.Enabled = False
            Me.grpImport.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reads only the first record, split on ";" in the encoding chosen by Common.GetEncoding, and
    ''' skips empty cells, so "ID;;Name" yields ID and Name. Errors are shown and swallowed, and
    ''' whatever was collected so far is returned. An empty path also lands in the catch, because
    ''' GetFullPath rejects it.
    ''' </summary>
    Public Function ReadCSVHeaders() As List(Of String)

        Dim nRowNumber As Integer = 0
        Dim lstHeaderFields As New List(Of String)
        Dim nHeaderFieldInsertIndex As Integer = 0
        Try

            Dim strCSVPath As String = System.IO.Path.GetFullPath(Me.txtFileLocation.Text)

            If My.Computer.FileSystem.FileExists(strCSVPath) = True Then

                Dim strDelimiter As String = ";"
                Dim oEncoding As Encoding = Common.GetEncoding(strCSVPath)
                Using oTextFileReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strCSVPath, oEncoding)
                    oTextFileReader.SetDelimiters(strDelimiter)

                    Dim aFields() As String
                    While Not oTextFileReader.EndOfData
                        aFields = oTextFileReader.ReadFields
                        ' On the second pass the loop exits, but only after ReadFields has already
                        ' parsed row two. A malformed second row therefore throws with nRowNumber
                        ' at 1 and is reported as row 2.
                        If nRowNumber = 0 Then

                            For Each strHeaderField As String In aFields
                                If strHeaderField <> "" Then
                                    lstHeaderFields.Add(strHeaderField)
                                    nHeaderFieldInsertIndex += 1
                                End If
                            Next

                        ElseIf nRowNumber > 0 Then
                            Exit While
                        End If
                        nRowNumber += 1
                    End While
                End Using
            Else
                MsgBox("Tiedostoa " & strCSVPath & " ei löytynyt")
            End If

        Catch ex As Exception
            MsgBox("Virhe tietojen lukemisessa rivillä " & (nRowNumber + 1).ToString & ": " & ex.Message, , "")
        End Try
        Return lstHeaderFields
    End Function


    ''' <summary>
    ''' When the 'new format' entry is selected, a name is asked for. An empty or cancelled InputBox
    ''' returns "", so nothing is created and the selection stays Nothing.
    ''' </summary>
    Private Sub btnEditImportFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditImportFormat.Click
        Dim oImportFormatSelection As ImportFormat = Nothing

        ' Jos on valittu 'Uusi tuontimuoto'
        If CType(Me.cmbImportFormats.SelectedItem, ImportFormat).IsNewSelection Then
            Dim strNewFormatName As String = InputBox("Anna nimi uudelle tuontimuodolle", "Anna nimi uudelle tuontimuodolle")
            If strNewFormatName <> "" Then
                ' Tuontimuodon lisäämistä varten luodaan uusi ImportFormat-olio
                oImportFormatSelection = ImportFormat.CreateNew(strNewFormatName, Me.GeneralImporter.GetGenericTypeName)
                ' The new format is submitted at once so it gets its ImportFormatID and appears in
                ' the rebound list, where it is then selected by that ID.
                Me.DataContext.ImportFormats.InsertOnSubmit(oImportFormatSelection)
                Me.DataContext.SubmitChanges()
                BindImportFormats()
                Try
                    If oImportFormatSelection IsNot Nothing Then
                        Me.cmbImportFormats.SelectedValue = oImportFormatSelection.ImportFormatID
                    End If
                Catch ex As Exception

                End Try
            End If
        Else
            oImportFormatSelection = CType(Me.cmbImportFormats.SelectedItem, ImportFormat)
        End If

        ' The edit dialog needs both headers and a format. After OK, the list is rebound and the
        ' same format reselected by ID so its edits show.
        If (Me.CSVHeaders.Count > 0 And oImportFormatSelection IsNot Nothing) Then
            Dim fEditImportFormat As New fEditImportFormat(oImportFormatSelection, Me.CSVHeaders, Me.GeneralImporter, Me.DataContext)
            If fEditImportFormat.ShowDialog() = Windows.Forms.DialogResult.OK Then
                BindImportFormats()
                Try
                    Me.cmbImportFormats.SelectedValue = oImportFormatSelection.ImportFormatID
                Catch ex As Exception

                End Try
            End If
        Else
            MsgBox("Valitse tiedosto, mille tuontimuotoa muokataan", , "")
        End If
    End Sub

    ''' <summary>
    ''' Only enabled fields and enabled default values of the selected format are sent. With no
    ''' enabled fields, nothing starts.
    ''' </summary>
    Public Sub StartImportingThread()
        Dim strCSVPath As String = System.IO.Path.GetFullPath(Me.txtFileLocation.Text)
        If My.Computer.FileSystem.FileExists(strCSVPath) = True Then
            Dim oImportFormatFields As List(Of ImportFormatField) = (From oField As ImportFormatField In Me.GetImportFormatFields Where oField.ImportFormatFieldIsEnabled = True).ToList
            Dim oImportFormatSelection As ImportFormat = Nothing
            Dim oDefaultValues As New List(Of ImportFormatDefaultValue)
            If Me.cmbImportFormats.SelectedItem IsNot Nothing Then
                oDefaultValues = (From oDefaultValue As ImportFormatDefaultValue In DirectCast(Me.cmbImportFormats.SelectedItem, ImportFormat).ImportFormatDefaultValues Where oDefaultValue.ImportFormatDefaultValueIsEnabled = True).ToList
            End If

            If oImportFormatFields.Count > 0 Then

                ' Each handler is removed before it is added, so repeated imports on the same
                ' worker attach it once. Removing a handler that is not attached does nothing.
                RemoveHandler Me.GeneralImporter.GetBackgroundWorker.ProgressChanged, AddressOf Me.oBackGroundWorker_ProgressChanged
                RemoveHandler Me.GeneralImporter.GetBackgroundWorker.RunWorkerCompleted, AddressOf Me.oBackGroundWorker_RunWorkerCompleted
                AddHandler Me.GeneralImporter.GetBackgroundWorker.ProgressChanged, AddressOf Me.oBackGroundWorker_ProgressChanged
                AddHandler Me.GeneralImporter.GetBackgroundWorker.RunWorkerCompleted, AddressOf Me.oBackGroundWorker_RunWorkerCompleted
                oImportProgressBar.Visible = True
                oImportProgressBar.Minimum = 0
                oImportProgressBar.Maximum = 100
                oImportProgressBar.Step = 1

                ' The insert and update flags must be set before ReadDataAsync starts the worker.
                Me.GeneralImporter.SetAllowInserts(Me.chkAllowInsert.Checked)
                Me.GeneralImporter.SetAllowUpdates(Me.chkAllowUpdate.Checked)

                Me.GeneralImporter.ReadDataAsync(strCSVPath, oImportFormatFields, oDefaultValues)
                btnCancelImport.Visible = True
            Else
                MsgBox("Tuontimuodon kenttiä ei ole määritelty", , "")
            End If
        Else
            MsgBox("Tiedostoa " & strCSVPath & " ei löytynyt", , "")
        End If
    End Sub

    ''' <summary>
    ''' The bar's range is 0 to 100, set before the worker starts.
    ''' </summary>
    Private Sub oBackGroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        oImportProgressBar.Value = Conversions.ConvInt(e.ProgressPercentage, 0)
    End Sub

    Private Sub oBackGroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Results are saved or handed back only when the worker returns a List(Of Object). Result
        ' throws when the worker failed, so the error is looked at first.
        If e.Error Is Nothing AndAlso TypeOf e.Result Is List(Of Object) Then
            Try
                oImportProgressBar.Value = 100
                ImportedObjects = DirectCast(e.Result, List(Of Object))

                ' An empty result still updates the counts, but skips both the preview and the
                ' save.
                If ImportedObjects.Count = 0 Then
                    MsgBox("Ei muuttuneita/uusia tietueita", , "")
                End If
                lblInsertCount.Text = "Uusia tietueita: " & Me.GeneralImporter.GetInsertCount
                lblUpdateCount.Text = "Muuttuneita tietueita: " & Me.GeneralImporter.GetUpdateCount

                Dim bSaveData As Boolean = True
                ' Declining the preview clears bSaveData; the counts are then reset to 0 and a
                ' not-saved message is shown.
                If Me.chkPreviewEnabled.Checked AndAlso ImportedObjects.Count > 0 Then
                    Using oPreviewDialog As New fBasePreview(ImportedObjects, Me.GeneralImporter.GetDataContext, Me.GetImportFormatFields)
                        If oPreviewDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            bSaveData = True
                        Else
                            bSaveData = False
                        End If
                    End Using
                End If

                If bSaveData AndAlso ImportedObjects.Count > 0 Then
                    Try
                        If Me.SaveResults Then
                            ' AutoTruncate runs on the importer's context immediately before
                            ' SubmitChanges.
                            Me.GeneralImporter.GetDataContext.AutoTruncate()
                            Me.GeneralImporter.GetDataContext.SubmitChanges()
                            MsgBox("Tiedot tallennettu onnistuneesti", , "")
                        Else
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        End If
                    Catch ex As Exception
                        ' The rethrown error is caught by the outer handler, so the user sees
                        ' "Virhe tuonnissa: Virhe tallennuksessa: " followed by the original
                        ' message.
                        Throw New Exception("Virhe tallennuksessa: " & ex.Message)
                    End Try

                End If
                If bSaveData = False Then
                    MsgBox("Tietoja ei tallennettu", , "")
                    lblInsertCount.Text = "Uusia tietueita: " & 0
                    lblUpdateCount.Text = "Muuttuneita tietueita: " & 0
                End If

            Catch ex As Exception
                MsgBox("Virhe tuonnissa: " & ex.Message, , "")
            End Try
        End If
        ' A worker error skips the block above and is reported here instead.
        If e.Error IsNot Nothing Then
            MsgBox("Virhe tuonnissa: " & e.Error.Message, , "")
        End If
        ' The progress bar and the cancel button are hidden whatever the outcome.
        oImportProgressBar.Visible = False
        btnCancelImport.Visible = False
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ' At least one of insert or update must be allowed before an import starts.
        If Me.chkAllowInsert.Checked Or Me.chkAllowUpdate.Checked Then
            Try
                Me.StartImportingThread()
            Catch ex As Exception
                MsgBox("Ongelma tuonnin aloittamisessa: " & ex.Message, , "")
            End Try
        Else
            MsgBox("Valitse vähintään yksi operaatio sisäänluvulle")
        End If
    End Sub

    ''' <summary>
    ''' The cancel request goes to the importer; any error it raises is shown to the user.
    ''' </summary>
    Private Sub btnCancelImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelImport.Click
        Try
            GeneralImporter.CancelAsyncImport()
        Catch ex As Exception
            MsgBox("Virhe operaation peruuttamisessa: " & ex.Message, , "")
        End Try
    End Sub
End Class
