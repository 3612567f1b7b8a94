' Windows Forms dialog for editing one import format: how CSV headers map to database fields, plus
' a list of default values for database fields. The constructor stores a context derived from the
' caller's context. It then re-reads the format by ID through that context, and the Load handler
' fills both grids from it. Grid edits, and the inserts and deletes from the default-value
' buttons, act on that form-level context. Save then submits them in one SubmitChanges call.
Imports System.Windows.Forms
Imports DatabaseLib
Imports CommonLib
Imports ControlLib
Imports System.Data.SqlClient
Imports System.Linq

Public Class fEditImportFormat
    Inherits fBaseForm

    ''' <summary>
    ''' Set in the constructor and used for every read, InsertOnSubmit, DeleteOnSubmit and
    ''' SubmitChanges in this form.
    ''' </summary>
    Private m_oDataContext As DatabaseDataContext
    ''' <summary>
    ''' Starts as an empty list, but the constructor replaces it with the caller's list.
    ''' </summary>
    Private m_lstCSVHeaders As New List(Of String)
    Private m_oImportFormat As ImportFormat
    Private m_oGeneralImporter As iGeneralImporter

    Public Property DataContext() As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Property CSVHeaders() As List(Of String)
        Get
            Return m_lstCSVHeaders
        End Get
        Set(ByVal value As List(Of String))
            m_lstCSVHeaders = value
        End Set
    End Property

    Public Property TargetImportFormat() As ImportFormat
        Get
            Return m_oImportFormat
        End Get
        Set(ByVal value As ImportFormat)
            m_oImportFormat = value
        End Set
    End Property

    Public Property GeneralImporter() As iGeneralImporter
        Get
            Return m_oGeneralImporter
        End Get
        Set(ByVal value As iGeneralImporter)
            m_oGeneralImporter = value
        End Set
    End Property

    Private Sub fBaseEditImportFormat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer sets neither GeneralImporter nor TargetImportFormat, and both grid loaders
        ' dereference them, so loading is skipped in design mode.
        If Me.DesignMode Then Exit Sub
        LoadImportFieldsGrid()
        LoadImportFormatDefaultValues()
    End Sub

    Public Sub New(ByRef oImportFormat As ImportFormat, lstCSVHeaders As List(Of String), ByRef oGeneralImporter As iGeneralImporter, ByRef oDataContext As DatabaseDataContext)
        InitializeComponent()

        ' This must run before the format lookup below, because the format is read through this
        ' context.
        DataContext = oDataContext.RecreateDatacontext(False)

        CSVHeaders = lstCSVHeaders
        ' Only ImportFormatID is taken from the passed object; the entity edited is the one
        ' fetched by that ID through this form's context.
        Me.TargetImportFormat = ImportFormat.GetImportFormatImportFormatID(Me.DataContext, oImportFormat.ImportFormatID)
        Me.GeneralImporter = oGeneralImporter

    End Sub

    Public Sub LoadImportFieldsGrid()
        grdImportFormatFields.AutoGenerateColumns = False
        grdImportFormatFields.Columns.Clear()

        'CSV-otsikko col
        Dim clmCSVColumnName As New DataGridViewComboBoxColumn()
        clmCSVColumnName.HeaderText = "CSV-otsikko"
        clmCSVColumnName.DataPropertyName = "ImportFormatFieldDataSourceHeaderName"
        clmCSVColumnName.SortMode = DataGridViewColumnSortMode.Automatic
        clmCSVColumnName.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        clmCSVColumnName.FillWeight = 200

        ' The leading empty entry lets a row have no CSV header selected. For example, headers
        ' {"Name","Age"} give the choices "", "Name", "Age".
        Dim lstImportFormatFieldDataSourceHeaderNames As New List(Of String)
        lstImportFormatFieldDataSourceHeaderNames.Add("")
        lstImportFormatFieldDataSourceHeaderNames.AddRange(Me.CSVHeaders)

        clmCSVColumnName.DataSource = lstImportFormatFieldDataSourceHeaderNames

        'Tietokantakenttä
        Dim clmDatabaseField As New DataGridViewComboBoxColumn()
        clmDatabaseField.HeaderText = "Tietokantakenttä"
        clmDatabaseField.ValueMember = "Name"
        clmDatabaseField.DisplayMember = "Name"
        clmDatabaseField.DataPropertyName = "ImportFormatFieldName"

        clmDatabaseField.SortMode = DataGridViewColumnSortMode.Automatic
        clmDatabaseField.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        clmDatabaseField.FillWeight = 200
        ' Both the stored value and the displayed text come from the Name property of each item
        ' that GetDatabaseFields returns.
        clmDatabaseField.DataSource = Me.GeneralImporter.GetDatabaseFields

        'Käytössä
        Dim clmIsEnabled As New DataGridViewCheckBoxColumn()
        clmIsEnabled.HeaderText = "Käytössä"
        clmIsEnabled.DataPropertyName = "ImportFormatFieldIsEnabled"
        clmIsEnabled.SortMode = DataGridViewColumnSortMode.Automatic

        ' When the format is Nothing, the grid gets no DataSource but still receives the three
        ' columns.
        If Me.TargetImportFormat IsNot Nothing Then
            With Me.TargetImportFormat
                ' A format with no saved fields gets one proposed row per CSV header, with no
                ' database field chosen. Three headers give three rows, bound as a separate list
                ' rather than the format's own collection.
                If .ImportFormatFields.Count = 0 Then
                    Dim lstImportFormatFields As New List(Of ImportFormatField)
                    For Each strCSVHeader As String In Me.CSVHeaders
                        Dim oImportFormatField As New ImportFormatField
                        oImportFormatField.ImportFormatFieldName = Nothing
                        oImportFormatField.ImportFormatFieldDataSourceHeaderName = strCSVHeader
                        oImportFormatField.ImportFormat = Me.TargetImportFormat
                        lstImportFormatFields.Add(oImportFormatField)
                    Next
                    grdImportFormatFields.DataSource = lstImportFormatFields
                Else
                    grdImportFormatFields.DataSource = .ImportFormatFields
                End If
            End With
        End If

        ' AutoGenerateColumns is off, so only these three columns appear, matched to the bound
        ' items through their DataPropertyName.
        grdImportFormatFields.Columns.AddRange(
            clmCSVColumnName, clmDatabaseField, clmIsEnabled
        )

    End Sub

    Public Sub LoadImportFormatDefaultValues()
        grdImportFormatDefaultValues.AutoGenerateColumns = False
        grdImportFormatDefaultValues.Columns.Clear()

        'Tietokantakenttä
        Dim clmDatabaseField As New DataGridViewComboBoxColumn()
        clmDatabaseField.HeaderText = "Tietokantakenttä"
        clmDatabaseField.ValueMember = "Name"
        clmDatabaseField.DisplayMember = "Name"
        clmDatabaseField.DataPropertyName = "ImportFormatDefaultValueFieldName"

        clmDatabaseField.SortMode = DataGridViewColumnSortMode.Automatic
        clmDatabaseField.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        clmDatabaseField.FillWeight = 200
        clmDatabaseField.DataSource = Me.GeneralImporter.GetDatabaseFields

        'Valuemember col
        Dim clmValueMember As New DataGridViewTextBoxColumn()
        clmValueMember.HeaderText = "Oletusarvo"
        clmValueMember.DataPropertyName = "ImportFormatDefaultValueValue"
        clmValueMember.SortMode = DataGridViewColumnSortMode.Automatic
        clmValueMember.Width = 100

        'Käytössä
        Dim clmIsEnabled As New DataGridViewCheckBoxColumn()
        clmIsEnabled.HeaderText = "Käytössä"
        clmIsEnabled.DataPropertyName = "ImportFormatDefaultValueIsEnabled"
        clmIsEnabled.SortMode = DataGridViewColumnSortMode.Automatic

        ' Each call binds a freshly built binding list, so default values added to or removed from
        ' the collection show only after this method runs again.
        grdImportFormatDefaultValues.DataSource = TargetImportFormat.ImportFormatDefaultValues.GetNewBindingList

        grdImportFormatDefaultValues.Columns.AddRange(
            clmDatabaseField, clmValueMember, clmIsEnabled
        )

    End Sub

    ''' <summary>
    ''' A combo cell whose bound value is missing from its list raises ArgumentException. This
    ''' happens, for example, with a saved header that the current CSV lacks. The cell then shows an
    ''' error text naming that header instead of throwing. Other exception types keep the default
    ''' handling.
    ''' </summary>
    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles grdImportFormatFields.DataError
        If TypeOf e.Exception Is ArgumentException Then
            Dim dgvSender As DataGridView = CType(sender, DataGridView)
            Dim strMissingHeader As String = ConvStr(dgvSender.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "")
            dgvSender.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "Otsikkoa '" & strMissingHeader & "' ei löydy"
            e.ThrowException = False
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try

            'Tallenna vain ensimmäinen taso
            Me.DataContext.SubmitChanges()

            ' OK is set only after SubmitChanges returns. If it throws, the message box shows and
            ' the dialog stays open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MsgBox("Virhe tallennuksessa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnAddDefaultValue_Click(sender As Object, e As EventArgs) Handles btnAddDefaultValue.Click
        Try
            ' The new row starts enabled and linked to the target format. InsertOnSubmit queues it
            ' in this form's context until Save.
            Dim oImportFormatDefaultValue As New ImportFormatDefaultValue
            oImportFormatDefaultValue.ImportFormatDefaultValueIsEnabled = True
            oImportFormatDefaultValue.ImportFormat = Me.TargetImportFormat
            Me.DataContext.ImportFormatDefaultValues.InsertOnSubmit(oImportFormatDefaultValue)
            ' The grid is rebuilt so the new row appears.
            LoadImportFormatDefaultValues()
        Catch ex As Exception
            MsgBox("Virhe oletusarvon lisäämisessä: " & ex.Message)
        End Try
    End Sub

    Private Sub btnDeleteDefaultValue_Click(sender As Object, e As EventArgs) Handles btnDeleteDefaultValue.Click
        Try
            ' Only the row of the first selected cell is deleted. With no selection, nothing
            ' happens.
            If Me.grdImportFormatDefaultValues.SelectedCells.Count > 0 Then
                Dim oImportFormatDefaultValue As ImportFormatDefaultValue = CType(Me.grdImportFormatDefaultValues.SelectedCells(0).OwningRow.DataBoundItem, ImportFormatDefaultValue)
                ' The deletion is queued in the context and the item is removed from the format's
                ' collection, so the rebuilt grid no longer lists it. It leaves the database only
                ' when Save calls SubmitChanges.
                Me.DataContext.ImportFormatDefaultValues.DeleteOnSubmit(oImportFormatDefaultValue)
                Me.TargetImportFormat.ImportFormatDefaultValues.Remove(oImportFormatDefaultValue)
                LoadImportFormatDefaultValues()
            End If
        Catch ex As Exception
            MsgBox("Virhe oletusarvon poistamisessa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' No SubmitChanges runs on this path, so queued inserts, deletes and grid edits are not
        ' written.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
