''' <summary>
''' Lets the user load incoming invoice payments from files in one of three formats, review them in
''' a grid, and record the accepted ones against their invoices. Each import helper builds a new
''' ImportableInvoicePayments list, stamps every row with the bank account typed in txtAccount, and
''' calls Bind to show it. Selecting a row reloads that row's invoice and lists its existing
''' payments in the second grid. Rows are colored by the open sum left after the payment, and the
''' import button inserts accepted rows on the shared DataContext and submits them in one call.
''' </summary>
Public Class fImportInvoicePayments

#Region "Public properties"
    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    ''' <summary>
    ''' Holds the path of the file being read, so the error message in btnSelectFiles_Click can name
    ''' the file that failed.
    ''' </summary>
    Private m_strCurrentImportFile As String = ""
    Public Property DataContext As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    ''' <summary>
    ''' Rows shown in the imported grid. The import helpers replace this list rather than add to it,
    ''' so choosing new files drops any rows that were not yet imported.
    ''' </summary>
    Public Property ImportableInvoicePayments As New CommonLib.SortableBindingList(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment)
#End Region

    Public Sub New(ByVal oDataContext As DatabaseLib.DatabaseDataContext)
        Me.DataContext = oDataContext
        InitializeComponent()
    End Sub

    Private Sub fPayments_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Replaces the context given to the constructor before any grid is bound, so all lookups
        ' and inserts on this form use the recreated context.
        DataContext = DataContext.RecreateDatacontext(False)

        ControlLib.DatagridViewController.SetInvoicePaymentsDatagridView(grdPayments)
        ControlLib.DatagridViewController.SetImportedInvoicePaymentsDataGridView(grdImportedInvoicePayments)
        ' Colors each row after it is painted, using the open sum of the bound payment.
        AddHandler Me.grdImportedInvoicePayments.RowPostPaint, New DataGridViewRowPostPaintEventHandler(AddressOf DeadlineHighlightHandler)

        Me.Bind()

        ' Defaults to index 0, the domestic reference payment format, when no format is selected.
        If Me.cmbImportFormat.SelectedIndex < 0 Then
            Me.cmbImportFormat.SelectedIndex = 0
        End If
    End Sub

    Private Sub Recalculate()

    End Sub

    Public Sub Bind()
        Me.BindImportedInvoices()
    End Sub

    Public Sub BindImportedInvoices()
        ' Remembers the selected row so the same position stays selected after rebinding.
        Dim intSelectedIndex As Integer = 0

        If grdImportedInvoicePayments.SelectedRows.Count > 0 Then
            intSelectedIndex = grdImportedInvoicePayments.SelectedRows(0).Index
        End If

        ' The payments grid is cleared here and filled again by
        ' grdImportedInvoicePayments_SelectionChanged when a row is selected.
        grdPayments.DataSource = Nothing
        grdImportedInvoicePayments.DataSource = ImportableInvoicePayments

        If grdImportedInvoicePayments.Rows.Count > 0 Then
            ' Clamps the saved index to the new row count. For example, if row 5 was selected and
            ' the new list has 3 rows, row 2 is selected.
            If grdImportedInvoicePayments.Rows.Count <= intSelectedIndex Then
                intSelectedIndex = grdImportedInvoicePayments.Rows.Count - 1
            End If

            grdImportedInvoicePayments.ClearSelection()
            grdImportedInvoicePayments.Rows(intSelectedIndex).Selected = True
        End If

        grdImportedInvoicePayments.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
    End Sub

    Private Sub btnAcceptPayment_Click(sender As Object, e As EventArgs) Handles btnImportPayments.Click
        ' Only rows that are still accepted and have a matched invoice are converted. Rejected
        ' rows stay unsaved.
        For Each oImportedInvoicePayment As DatabaseLib.InvoicePayment.ImportedInvoicePayment In Me.ImportableInvoicePayments
            If oImportedInvoicePayment.ImportAccepted And oImportedInvoicePayment.Invoice IsNot Nothing Then
                Dim oInvoicePayment As DatabaseLib.InvoicePayment = oImportedInvoicePayment.ConvertToInvoicePayment

                Me.DataContext.InvoicePayments.InsertOnSubmit(oInvoicePayment)
                ' Updates the invoice totals before the submit, so the invoice changes are saved
                ' together with the new payments.
                oInvoicePayment.Invoice.Recalculate(False)
            End If
        Next

        ' One SubmitChanges saves every inserted payment and every recalculated invoice together.
        Me.DataContext.SubmitChanges()

        MsgBox("Valittu maksuviiteaineisto suoritettu onnistuneesti")
        ' Empties the list so the same rows cannot be imported a second time.
        Me.ImportableInvoicePayments.Clear()
    End Sub

    Private Sub fOpenInvoicePayments_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves any changes still pending on the context when the form closes.
        Me.DataContext.SubmitChanges()

        Me.OnChildFormUpdated()
    End Sub

    Private Sub btnSelectFiles_Click(sender As Object, e As EventArgs) Handles btnSelectFiles.Click
        Dim strFilename As String = ""
        ' Cleared before each import so an error never reports a file from an earlier run. The
        ' index 1 path does not set it, so errors there show no file name.
        m_strCurrentImportFile = ""
        Dim iImportFormat As Integer = Me.cmbImportFormat.SelectedIndex

        Try
            Select Case iImportFormat
                Case 0  'Kotimainen viitemaksuaineisto
                    ImportDomesticPaymentData()

                Case 1  'ImportSolveza
                    Me.ImportSolvezaCSVFiles()

                Case 2
                    Me.ImportTITOFiles()

                ' An unknown format index does nothing.
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            ' Any exception from the chosen import stops the whole import and is shown with the
            ' file that was being read at the time.
            strFilename = m_strCurrentImportFile
            MsgBox("Virhe tietojen lukemisessa: Tiedosto: " & strFilename & vbNewLine & ex.Message)
        End Try
    End Sub

    Public Sub BindPayments(oInvoice As DatabaseLib.Invoice)
        ' A missing invoice or a missing payment collection clears the grid.
        If oInvoice Is Nothing OrElse oInvoice.InvoicePayments Is Nothing Then
            Me.grdPayments.DataSource = Nothing
        Else
            Dim olstPayments As CommonLib.SortableBindingList(Of DatabaseLib.InvoicePayment)
            ' The invoice's payments are copied into a sortable list so the grid can sort them.
            olstPayments = New CommonLib.SortableBindingList(Of DatabaseLib.InvoicePayment)(oInvoice.InvoicePayments.ToList)
            grdPayments.DataSource = olstPayments
        End If
    End Sub

    Private Sub grdImportedInvoicePayments_SelectionChanged(sender As Object, e As EventArgs) Handles grdImportedInvoicePayments.SelectionChanged
        Try
            ' Checks the bound item's type before the cast, so new or unbound rows simply clear
            ' the payments grid.
            If grdImportedInvoicePayments.SelectedRows.Count > 0 AndAlso TypeOf (grdImportedInvoicePayments.SelectedRows(0).DataBoundItem) Is DatabaseLib.InvoicePayment.ImportedInvoicePayment Then
                Dim oImportedInvoicePayment As DatabaseLib.InvoicePayment.ImportedInvoicePayment = grdImportedInvoicePayments.SelectedRows(0).DataBoundItem

                If oImportedInvoicePayment IsNot Nothing AndAlso oImportedInvoicePayment.Invoice IsNot Nothing Then
                    Dim oInvoice As DatabaseLib.Invoice

                    ' Loads the invoice again by its number through this form's context instead of
                    ' using the row's own Invoice reference.
                    oInvoice = DatabaseLib.Invoice.GetRecordByInvoiceNumber(Me.DataContext, oImportedInvoicePayment.InvoiceNumber)

                    BindPayments(oInvoice)
                Else
                    BindPayments(Nothing)
                End If
            Else
                BindPayments(Nothing)
            End If
        Catch ex As Exception
            ' On any error the payments grid is cleared before the message is shown.
            BindPayments(Nothing)
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub DeadlineHighlightHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        Dim ogrdYourDataGridview As System.Windows.Forms.DataGridView = sender
        If ogrdYourDataGridview.RowCount > 0 Then
            If (e.RowIndex <= ogrdYourDataGridview.RowCount - 1) Then
                Dim orowYourRow As DataGridViewRow = ogrdYourDataGridview.Rows(e.RowIndex)
                If (Not orowYourRow.DataBoundItem Is Nothing) AndAlso TypeOf (orowYourRow.DataBoundItem) Is DatabaseLib.InvoicePayment.ImportedInvoicePayment Then
                    Dim oImportedInvoicePayment As DatabaseLib.InvoicePayment.ImportedInvoicePayment = DirectCast(orowYourRow.DataBoundItem, DatabaseLib.InvoicePayment.ImportedInvoicePayment)
                    ' A sum of zero means the payment exactly settles the invoice. A negative sum
                    ' means overpayment and gets yellow. A positive sum means an amount is still
                    ' owed and gets red. For example, an open sum of 100 and a payment of 60
                    ' leaves 40, so the row is red.
                    If oImportedInvoicePayment.InvoiceSumOpenAfter = 0 Then
                        '' no highlight 
                        orowYourRow.DefaultCellStyle.BackColor = System.Drawing.Color.White
                    ElseIf oImportedInvoicePayment.InvoiceSumOpenAfter < 0 Then
                        orowYourRow.DefaultCellStyle.BackColor = System.Drawing.Color.LightYellow
                    ElseIf oImportedInvoicePayment.InvoiceSumOpenAfter > 0 Then
                        orowYourRow.DefaultCellStyle.BackColor = System.Drawing.Color.PaleVioletRed
                    End If
                End If
            End If
        End If
    End Sub

#Region "Import helpers"
    Private Sub ImportDomesticPaymentData()
        Dim ofd As New OpenFileDialog()

        ofd.Multiselect = True
        ofd.Filter = "Text (*.txt)|*.txt|Kaikki tiedostot (*.*)|*.*"

        If ofd.ShowDialog() = DialogResult.OK Then
            Dim lstFiles As List(Of String) = ofd.FileNames.ToList
            Dim lstImportedInvoicePayments As New List(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment)

            For Each strFile As String In lstFiles
                m_strCurrentImportFile = strFile
                Dim InputFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strFile)

                ' The extension check ignores case, so both .xml and .XML files are skipped with a
                ' message and are not parsed.
                If CommonLib.Conversions.ConvStr(InputFileInfo.Extension, "").ToLower() = ".xml" Then
                    MessageBox.Show("Toteuttamatta.")
                Else
                    ' Each text file is parsed against DataContext, and its rows are then stamped
                    ' with the account in txtAccount.
                    Dim lstInvoices As List(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment) = DatabaseLib.InvoicePayment.ImportedInvoicePayment.ImportDomesticPaymentFromTextFile(DataContext, strFile)
                    For Each oInvoice As DatabaseLib.InvoicePayment.ImportedInvoicePayment In lstInvoices
                        oInvoice.InvoicePaymentBankAccountNumber = Me.txtAccount.Text
                    Next
                    lstImportedInvoicePayments.AddRange(lstInvoices)
                End If
            Next

            ' A new list from all selected files replaces the old one. Bind then shows it and
            ' restores the selection.
            ImportableInvoicePayments = New CommonLib.SortableBindingList(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment)(lstImportedInvoicePayments)
            Me.Bind()
        End If
    End Sub

    Private Sub ImportSolvezaCSVFiles()
        Dim lstIgnoredHeaderTexts As New List(Of String)
        lstIgnoredHeaderTexts.Add("Invoice")
        lstIgnoredHeaderTexts.Add("InvoicePaymentNumber")

        ' The importer skips the Invoice and InvoicePaymentNumber headers and always creates new
        ' objects.
        Dim oImporter As New Base.GeneralImporter(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment)(DatabaseLib.DatabaseDataContext.GetDatacontext(""), False, lstIgnoredHeaderTexts)
        oImporter.AlwaysInsertAsNew = True
        Using oImportForm As New fImportGeneric(Me.DataContext, oImporter)
        ' With SaveResults set to False, the imported objects are returned in ImportedObjects and
        ' are not saved.
        oImportForm.SaveResults = False

        Dim lstImportedInvoicePayments As New List(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment)
        If oImportForm.ShowDialog() = DialogResult.OK Then
            If oImportForm.ImportedObjects.Count > 0 Then
                For Each oObject As Object In oImportForm.ImportedObjects
                    Dim oImportedInvoicePayment As DatabaseLib.InvoicePayment.ImportedInvoicePayment = oObject
                    oImportedInvoicePayment.InvoicePaymentBankAccountNumber = Me.txtAccount.Text
                    ' Only rows with a non-empty reference and a positive PaymentAmount are kept.
                    ' All other rows are dropped from the list.
                    If oImportedInvoicePayment.ImportedInvoiceReference <> "" And oImportedInvoicePayment.PaymentAmount > 0 Then
                        oImportedInvoicePayment.Invoice = DatabaseLib.Invoice.GetRecordByInvoiceReference(Me.DataContext, oImportedInvoicePayment.ImportedInvoiceReference)

                        ' Rows without a matched invoice, or with a payment larger than the open
                        ' sum, stay in the list but are marked not accepted. For example, an open
                        ' sum of 100 and a payment of 120 gives a rejected row. Otherwise
                        ' ImportAccepted keeps the value the importer set.
                        If oImportedInvoicePayment.Invoice Is Nothing Then
                            oImportedInvoicePayment.ImportAccepted = False
                        ElseIf oImportedInvoicePayment.InvoicePaymentSum > oImportedInvoicePayment.Invoice.InvoiceSumOpen Then
                            oImportedInvoicePayment.ImportAccepted = False
                        End If

                        lstImportedInvoicePayments.Add(oImportedInvoicePayment)
                    End If
                Next
            End If

            ' This runs only when the dialog returns OK, so cancelling leaves the current list
            ' unchanged.
            Me.ImportableInvoicePayments = New CommonLib.SortableBindingList(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment)(lstImportedInvoicePayments)
            Me.Bind()
        End If
        End Using

    End Sub

    Private Sub ImportTITOFiles()
        Dim ofd As New OpenFileDialog()

        ofd.Multiselect = True
        ofd.Filter = "TITO (TI_*.*)|TI_*.*|Kaikki tiedostot (*.*)|*.*"

        If ofd.ShowDialog() = DialogResult.OK Then
            Dim lstFiles As List(Of String) = ofd.FileNames.ToList
            Dim lstImportedInvoices As New List(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment)

            For Each strFile As String In lstFiles
                m_strCurrentImportFile = strFile
                Dim InputFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strFile)
                ' Each selected file is parsed in turn. m_strCurrentImportFile is set first, so a
                ' parse error names this file.
                Dim lstInvoices As List(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment) = DatabaseLib.InvoicePayment.ImportedInvoicePayment.ImportTITOFile(DataContext, strFile)
                For Each oInvoice As DatabaseLib.InvoicePayment.ImportedInvoicePayment In lstInvoices
                    oInvoice.InvoicePaymentBankAccountNumber = Me.txtAccount.Text
                Next
                lstImportedInvoices.AddRange(lstInvoices)
            Next

            Me.ImportableInvoicePayments = New CommonLib.SortableBindingList(Of DatabaseLib.InvoicePayment.ImportedInvoicePayment)(lstImportedInvoices)
            Me.Bind()
        End If
    End Sub
#End Region

End Class
