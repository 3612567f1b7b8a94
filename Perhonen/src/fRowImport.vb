' Reads a CSV file, turns it into worktime rows in the imported grid, groups the rows the user has
' chosen into combined rows, and turns the combined rows chosen for invoicing into rows of one new
' invoice saved through the data context. The toolbar buttons enforce that order: a successful
' read enables combining, and combining enables invoice creation. A new read disables both again.
' ImportedRows and CombinedRows are the lists bound to the two grids, and invoice creation removes
' rows from CombinedRows as it saves them.
Imports DatabaseLib
Imports ConversionLib
Imports CommonLib
Imports Base
Public Class fRowImport
    Inherits fBaseForm

    Private m_oDataContext As DatabaseDataContext
    ''' <summary>
    ''' Set by the constructor; invoice creation uses it both to create the invoice and to submit
    ''' each new row.
    ''' </summary>
    Public Property DataContext() As DatabaseDataContext
        Get
            If m_oDataContext Is Nothing Then Return Nothing
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    ''' <summary>
    ''' Replaced with a fresh list on every successful read and bound to the imported grid.
    ''' </summary>
    Private m_lstImportedRows As New SortableBindingList(Of cWorktimeRow)

    Public Property ImportedRows() As SortableBindingList(Of cWorktimeRow)
        Get
            Return m_lstImportedRows
        End Get
        Set(value As SortableBindingList(Of cWorktimeRow))
            m_lstImportedRows = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt on each combine; rows leave it one by one as they are written to an invoice.
    ''' </summary>
    Private m_lstCombinedRows As New SortableBindingList(Of cWorktimeRow)

    Public Property CombinedRows() As SortableBindingList(Of cWorktimeRow)
        Get
            Return m_lstCombinedRows
        End Get
        Set(value As SortableBindingList(Of cWorktimeRow))
            m_lstCombinedRows = value
        End Set
    End Property

    Public Sub New(ByVal oDataContext As DatabaseDataContext)
        InitializeComponent()

        DataContext = oDataContext

        ' Only the columns defined on the grids appear; properties of cWorktimeRow are not added
        ' automatically.
        grdImportedRows.AutoGenerateColumns = False
        grdCombinedRows.AutoGenerateColumns = False

        ' Both actions stay off until a file has been read, so combining cannot run on an empty
        ' grid.
        tsbutCombineRows.Enabled = False
        tsbutCreateInvoice.Enabled = False

    End Sub


    Private Sub btnBrowseFile_Click(sender As Object, e As EventArgs) Handles btnBrowseFile.Click

        Dim oFileOpen As New OpenFileDialog
        oFileOpen.DefaultExt = ".csv"

        ' Any failure while deriving the folder from the typed text is ignored, and the dialog
        ' then opens in its default folder.
        Try
            If txtFileLocation.Text <> "" Then
                Dim oFolderExists As Boolean = My.Computer.FileSystem.DirectoryExists(txtFileLocation.Text)
                oFileOpen.InitialDirectory = System.IO.Path.GetDirectoryName(txtFileLocation.Text)
            End If
        Catch ex As Exception
        End Try

        oFileOpen.Multiselect = False

        If oFileOpen.ShowDialog() = DialogResult.OK Then
            txtFileLocation.Text = oFileOpen.FileName
        End If

    End Sub

    Private Sub btnReadFile_Click(sender As Object, e As EventArgs) Handles btnReadFile.Click

        Dim bFileExists As Boolean

        Dim sText As String = ""

        bFileExists = My.Computer.FileSystem.FileExists(txtFileLocation.Text)

        ' Disabled before reading so that a missing or unparsable file leaves both later steps
        ' unavailable.
        tsbutCombineRows.Enabled = False
        tsbutCreateInvoice.Enabled = False

        Try
            If bFileExists = True Then
                sText = My.Computer.FileSystem.ReadAllText(txtFileLocation.Text)
                ' Parsing takes two steps: the raw text is first rewritten by
                ' ConvertFromToggleDetailedReport, and only the result is split into rows.
                Dim sTextToParse As String = cCSVConverter.ConvertFromToggleDetailedReport(sText)
                Dim oKPWorkingTimeRows As List(Of cWorktimeRow) = cCSVConverter.ConvertKPCSVToWorktimeRows(sTextToParse)
                ImportedRows = New SortableBindingList(Of cWorktimeRow)(oKPWorkingTimeRows)
                grdImportedRows.DataSource = ImportedRows
                tsbutCombineRows.Enabled = True

            Else
                MsgBox("Tiedostoa " & txtFileLocation.Text & " ei löydy")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub

    Private Sub tsbutCombineRows_Click(sender As Object, e As EventArgs) Handles tsbutCombineRows.Click

        ' Commits a pending cell edit, such as a ticked box, so that Chosen matches what the grid
        ' shows.
        grdImportedRows.EndEdit()
        If Not grdImportedRows.DataSource Is Nothing Then
            Dim oDataSourceRows As SortableBindingList(Of cWorktimeRow) = CType(grdImportedRows.DataSource, SortableBindingList(Of cWorktimeRow))
            oDataSourceRows = New SortableBindingList(Of cWorktimeRow)((From r As cWorktimeRow In oDataSourceRows Where r.Chosen = True).ToList())

            ' Dated rows are grouped by customer, project and calendar day, with the time of day
            ' dropped. Two rows for the same customer and project on one day, of 2.0 and 1.5
            ' hours, become one row of 3.5 hours with their descriptions joined by spaces. Sorting
            ' before grouping keeps groups and descriptions in date order. The new rows get no
            ' StartDate.
            Dim lstCombinedRowsWithDate As List(Of cWorktimeRow) = (From r In oDataSourceRows
                                                  Where r.StartDate.HasValue
                                                  Order By r.StartDate
                                                  Group r By Customer = r.Customer,
                                                 Project = r.Project,
                                                 [Date] = r.StartDate.Value.Date Into Group
                                                  Select
                                                 New cWorktimeRow With
                                                 {
                                                    .Customer = Customer,
                                                    .Project = Project,
                                                    .DurationHours = Group.Sum(Function(r) r.DurationHours),
                                                    .Description = String.Join(" ", Group.Select(Function(r) r.Description).ToArray())
                                                 }).ToList()

            ' Undated rows are grouped by customer and project alone, so a row without a date
            ' never merges with a dated one.
            Dim lstCombinedRows As List(Of cWorktimeRow) = (From r In oDataSourceRows
                                      Where r.StartDate.HasValue = False
                                      Order By r.StartDate
                                      Group r By Customer = r.Customer,
                                     Project = r.Project Into Group
                                      Select
                                     New cWorktimeRow With
                                     {
                                        .Customer = Customer,
                                        .Project = Project,
                                        .DurationHours = Group.Sum(Function(r) r.DurationHours),
                                        .Description = String.Join(" ", Group.Select(Function(r) r.Description).ToArray())
                                     }).ToList()

            ' Per-day groups come first in the combined grid, followed by the undated groups.
            Dim lstCombinedRowsCombined As New List(Of cWorktimeRow)
            lstCombinedRowsCombined.AddRange(lstCombinedRowsWithDate)
            lstCombinedRowsCombined.AddRange(lstCombinedRows)

            Dim oCombinedRows As New SortableBindingList(Of cWorktimeRow)(lstCombinedRowsCombined)
            CombinedRows = oCombinedRows

            grdCombinedRows.DataSource = CombinedRows

            tsbutCreateInvoice.Enabled = True

        Else
            MsgBox("Tiedostoa ei ole luettu sisään")
        End If

    End Sub

    Private Sub btnCreateInvoice_Click(sender As Object, e As EventArgs) Handles tsbutCreateInvoice.Click

        ' Commits a pending edit so that ChosenForInvoice reflects the grid.
        grdCombinedRows.EndEdit()
        Try

            If Not grdImportedRows.DataSource Is Nothing Then
                Dim oDataSourceRows As SortableBindingList(Of cWorktimeRow) = CType(grdCombinedRows.DataSource, SortableBindingList(Of cWorktimeRow))
                ' The chosen rows are copied into a new list, so removing them from CombinedRows
                ' inside the loop does not change the list being iterated.
                oDataSourceRows = New SortableBindingList(Of cWorktimeRow)((From r As cWorktimeRow In oDataSourceRows Where r.ChosenForInvoice = True).ToList())

                ' All chosen rows go onto this one invoice; whether prices include tax comes from
                ' the settings.
                Dim oInvoice As Invoice = Invoice.CreateNewInvoice(DataContext, SettingManager.PricesIncludeTax, False)

                For Each oRow As cWorktimeRow In oDataSourceRows

                    Dim oInvoiceRow As New InvoiceRow
                    oInvoiceRow.ProductCode = ""
                    oInvoiceRow.ProductName = "Ohjelmointi"
                    oInvoiceRow.InvoiceRowInfo = oRow.Description
                    ' The amount is the row's hours converted by ConvDec with 0 as its second
                    ' argument. The price is left at 0.
                    oInvoiceRow.InvoiceRowAmount = Conversions.ConvDec(oRow.DurationHours, 0)
                    oInvoiceRow.InvoiceRowPrice = 0

                    ' Linking the row to the invoice adds it to the context. Changes are submitted
                    ' once per row, so if a later row fails, the rows before it are already saved
                    ' and gone from CombinedRows.
                    oInvoiceRow.Invoice = oInvoice
                    DataContext.SubmitChanges()
                    CombinedRows.Remove(oRow)
                Next

            Else
                MsgBox("Rivejä ei ole koostettu")
            End If

        Catch ex As Exception
            MsgBox("Ongelma laskun muodostuksessa: " & ex.Message & vbNewLine & ex.ToString())
        End Try

        'Refresh
        grdCombinedRows.DataSource = Nothing
        ' Clearing and rebinding the data source makes the grid redraw without the rows that were
        ' just removed.
        grdCombinedRows.DataSource = CombinedRows

    End Sub

End Class
