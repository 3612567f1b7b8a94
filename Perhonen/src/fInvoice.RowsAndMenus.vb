' Handles the invoice form's row grid, customer entry, and a menu of invoice tasks, most of which
' open another dialog with the form's DataContext. Row deletions from the grid's button column and
' from the Delete key both go through DeleteRow. DeleteRow takes the row out of the context and
' the bound invoice, then recalculates and rebinds. Several handlers reload the key list after a
' dialog closes so records changed there become visible, and some first replace or clear the
' DataContext. Bound controls set from code push their value to the source with WriteValue before
' any step that reads the bound object.
Imports DatabaseLib
Imports System.ComponentModel
Imports BaseLinqLib
Imports System.Data.Linq
Imports Base
Imports CommonLib
Imports System.IO
Imports System.Windows.Forms
Imports CollectionWindowsLib
Imports CollectionIOLib
Imports ConversionLib
Imports CrystalDecisions.CrystalReports.Engine
Imports ControlLib

Partial Public Class fInvoice
    Inherits Base.fBaseMainForm

#Region "Private members"
    Private m_lstChildSalesOrderForms As New List(Of fSalesOrder)
#End Region

#Region "New and public stuff"

    ''' <summary>
    ''' The context is stored before the designer setup runs. mnuRowImport is a field initializer,
    ''' so it already exists here and can be attached to the functions menu after
    ''' InitializeComponent.
    ''' </summary>
    Public Sub New(ByVal oDataContext As DatabaseDataContext)
        DataContext = oDataContext

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mnuFunctions.DropDownItems.Add(mnuRowImport)

    End Sub
#End Region

#Region "Event handling"


    ''' <summary>
    ''' Enter opens the customer chooser for the order-customer role, using the typed name as the
    ''' search text, but only outside Browse mode. Every other key leaves through Exit Sub with
    ''' Handled still false, so typing works normally. Only the Enter that opened the chooser is
    ''' marked handled.
    ''' </summary>
    Private Sub txtOrderCustomerName1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderCustomerName1.KeyPress
        Dim frmChooseCustomer As fChooseCustomer
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) And FormMode <> enmFormMode.Browse Then
            frmChooseCustomer = New fChooseCustomer(DataboundObject, DataContext)
            frmChooseCustomer.Choose("ORDERCUSTOMER", txtOrderCustomerName1.Text)
        Else
            Exit Sub
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Reloads the key list so invoice records changed elsewhere appear in it.
    ''' </summary>
    Private Sub SalesOrderFormUpdated()
        RefreshKeyList()
    End Sub

    ''' <summary>
    ''' Index -1 means a header cell and the new-row placeholder has no invoice row, so both are
    ''' ignored. The column test compares exact types, so only DataGridViewDeleteButtonColumn itself
    ''' qualifies. A disabled button cell does nothing even when clicked.
    ''' </summary>
    Private Sub grdRows_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdRows.CellClick
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not grdRows.Rows(e.RowIndex).IsNewRow Then
            If grdRows.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
                Dim cell As DataGridViewDeleteButtonCell = grdRows.Rows(e.RowIndex).Cells(e.ColumnIndex)
                If cell.Enabled Then
                    If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        DeleteRow(e.RowIndex)
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' A grid row with no DataBoundItem skips the removal. A bound row is queued for deletion in
    ''' the context and also removed from the invoice's collection, so totals and the grid stop
    ''' counting it before any save.
    ''' </summary>
    Private Sub DeleteRow(iRowIndex As Integer)
        Dim oInvoice As Invoice
        Try
            If grdRows.Rows(iRowIndex).DataBoundItem IsNot Nothing Then
                Dim oRow As InvoiceRow = CType(grdRows.Rows(iRowIndex).DataBoundItem, InvoiceRow)
                DataContext.InvoiceRows.DeleteOnSubmit(oRow)
                DataboundObject.InvoiceRows.Remove(oRow)
            End If
        Catch ex As Exception
            MsgBox("Virhe rivin poistossa: " & ex.Message)
        End Try
        oInvoice = DataboundObject
        oInvoice.Recalculate(False)
        BindData(oInvoice)
    End Sub

    ''' <summary>
    ''' Cancel is set on both branches, so the grid never removes the row itself. When the user
    ''' confirms, DeleteRow does the removal and rebinds the grid from the invoice.
    ''' </summary>
    Private Sub grdRows_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles grdRows.UserDeletingRow
        If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            DeleteRow(e.Row.Index)
            e.Cancel = True
        Else
            e.Cancel = True
        End If
    End Sub


    ' The row import's menu item is not in the designer; the constructor puts it under Toiminnot.
    Friend WithEvents mnuRowImport As New ToolStripMenuItem With {.Name = "mnuRowImport", .Text = "CSV-sisäänluku..."}

    ''' <summary>
    ''' The import dialog works on the form's context. The key list is reloaded afterwards so any
    ''' invoices it created can be selected.
    ''' </summary>
    Private Sub mnuRowImport_Click(sender As Object, e As EventArgs) Handles mnuRowImport.Click
        Dim frmRowImport = New fRowImport(DataContext)
        frmRowImport.ShowDialog()
        RefreshKeyList()
    End Sub
    ''' <summary>
    ''' Mass invoicing gets a new context from RecreateDatacontext(False) and opens without
    ''' blocking, with this form as its DialogParentForm. Its edits therefore do not go through this
    ''' form's context.
    ''' </summary>
    Private Sub mnuMassInvoicing_Click(sender As Object, e As EventArgs) Handles mnuMassInvoicing.Click
        Dim frmMassInvoicing As New fMassInvoicing(DataContext.RecreateDatacontext(False))
        frmMassInvoicing.DialogParentForm = Me
        frmMassInvoicing.Show()
    End Sub

    ''' <summary>
    ''' Without a bound invoice there is nothing to convert, so the handler returns at once.
    ''' </summary>
    Private Sub mnuElectronicInvoice_Click(sender As Object, e As EventArgs) Handles mnuElectronicInvoice.Click
        If DataboundObject Is Nothing Then
            Exit Sub
        Else
            Dim i = New fMakeEInvoice(CType(DataboundObject, Invoice), DataContext)
            i.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Opens the e-invoice settings for the bound invoice and does nothing when no record is bound.
    ''' </summary>
    Private Sub btnEInvoiceInformation_Click(sender As Object, e As EventArgs) Handles btnEInvoiceInformation.Click
        If DataboundObject Is Nothing Then
            Exit Sub
        Else
            Dim fInvoiceEInvoiceSettings As New fInvoiceEInvoiceSettings(CType(DataboundObject, Invoice), DataContext)
            fInvoiceEInvoiceSettings.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The input box starts with the current number. An empty answer or the same number changes
    ''' nothing. Any input that ConvInt turns into zero or less is rejected. For example, with
    ''' invoice 1005 and input 1010, a fresh context is asked whether 1010 exists. If it does not,
    ''' ChangeInvoiceNumber renumbers the invoice through the form's context.
    ''' </summary>
    Private Sub mnuChangeInvoiceNumber_Click(sender As Object, e As EventArgs) Handles mnuChangeInvoiceNumber.Click
        Dim blnSucces = False
        Dim NewInvoiceNumber As Integer = -1, oInvoice As Invoice

        If DataboundObject IsNot Nothing Then
            If TypeOf DataboundObject Is Invoice Then
                oInvoice = DataboundObject
                Dim strInput As String = InputBox("Syötä uusi laskunumero laskulle " & oInvoice.InvoiceNumber, "Laskunumeron vaihtaminen", ConvStr(ConvInt(oInvoice.InvoiceNumber)))
                NewInvoiceNumber = ConvInt(strInput)
                If strInput <> "" And NewInvoiceNumber <> oInvoice.InvoiceNumber Then
                    If NewInvoiceNumber > 0 Then
                        ' The lookup uses a newly created context, so the check sees the stored
                        ' rows rather than entities cached in the form's context.
                        Dim oInvoicew As Invoice = Invoice.GetRecordByInvoiceNumber(DataContext.RecreateDatacontext, NewInvoiceNumber)
                        If oInvoicew Is Nothing Then
                            Invoice.ChangeInvoiceNumber(DataContext, oInvoice.InvoiceNumber, NewInvoiceNumber)
                            blnSucces = True
                        Else
                            MsgBox("Laskunumero " & ConvStr(NewInvoiceNumber) & " on jo käytössä")
                        End If
                    Else
                        MsgBox("Epäkelpo laskunumero: " & strInput)
                    End If
                End If
            End If
        End If
        If blnSucces Then
            'Jotta uusi laskunumero näkyy, tuhotaan DataContextin sisäinen cache ja pyydetään sitä kaivamaan
            'kanta, jossa uusi laskunumero on, varsinaisessa kannassa.
            DataContext.ClearContextCache()

            RefreshKeyList()
            ' After the reload, the list is scrolled to the new number so the renamed invoice
            ' stays selected.
            Keylist.ScrollToValue(NewInvoiceNumber)
        End If

    End Sub

    ''' <summary>
    ''' The invoice search dialog receives the key list and runs first. The base search handler
    ''' still runs after the dialog closes.
    ''' </summary>
    Protected Overrides Sub btnSearch_Click(sender As Object, e As EventArgs)
        Dim oSearchForm As New fSearchInvoice(DataContext, Keylist)
        oSearchForm.ShowDialog()
        MyBase.btnSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The receipt can be printed only when the invoice's method number is 4. Any other value shows
    ''' the message instead.
    ''' </summary>
    Private Sub mnuPrintReceipt_Click(sender As Object, e As EventArgs) Handles mnuPrintReceipt.Click
        Dim oInvoice As Invoice = DataboundObject
        If oInvoice IsNot Nothing Then
            If oInvoice.InvoiceMethodNumber <> 4 Then
                MsgBox("Voit tulostaa käteiskuitin vasta sitten kun olet vaihtanut laskun laskutustavaksi käteinen.")
            Else
                ' The receipt form is given the number text box's contents, not a value read from
                ' the bound object.
                Dim frm As New fPrintReceipt(txtNumber.Text, DataContext)
                frm.ShowDialog()
            End If
        End If
    End Sub

    Private Sub mnuPrintMemberInvoice_Click(sender As Object, e As EventArgs) Handles mnuPrintMemberInvoice.Click
        ' Like the receipt, the member invoice printout is keyed by the text in the number box,
        ' and it opens even when no record is bound.
        Dim frm As New fPrintMemberInvoice(txtNumber.Text, DataContext)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' After the payment import, the form's context is replaced with a new one before the key list
    ''' is reloaded, so later reads go through the new context.
    ''' </summary>
    Private Sub mnuImportInvoicePayments_Click(sender As Object, e As EventArgs) Handles mnuImportInvoicePayments.Click
        Dim frmImportPayments As New fImportInvoicePayments(DataContext)
        frmImportPayments.ShowDialog()

        DataContext = DataContext.RecreateDatacontext(False)

        RefreshKeyList()

    End Sub

    ''' <summary>
    ''' Asks whether to register a customer or a member, then fills a new Customer with the name and
    ''' address fields of the role given. Each branch sets its own type number (0 or 1) and opens
    ''' the matching form in create-for-selection mode. Only when that form returns OK with a record
    ''' is it set on the invoice for the role. The due date check then runs. Any other chooser
    ''' result leaves the invoice unchanged.
    ''' </summary>
    Public Sub AddCustomerFromFormValues(eCustomerRole As Customer.eCustomerRole)

        Dim f As New fCustomerOrMember
        If f.ShowDialog = DialogResult.OK Then
            Dim oCustomer As New Customer
            'Kun asiakas rekisteröidään laskulla näkyvän asiakastiedon perusteella, 
            'tehdään asiakkaasta oletuskontakti
            Select Case eCustomerRole
                Case Customer.eCustomerRole.InvoiceCustomer
                    oCustomer.CustomerAddress1 = txtInvoiceCustomerAddress1.Text
                    oCustomer.CustomerAddress2 = txtInvoiceCustomerAddress2.Text
                    oCustomer.CustomerName1 = txtInvoiceCustomerName1.Text
                    oCustomer.CustomerName2 = txtInvoiceCustomerName2.Text
                Case Customer.eCustomerRole.DeliveryCustomer
                    oCustomer.CustomerAddress1 = txtDeliveryCustomerAddress1.Text
                    oCustomer.CustomerAddress2 = txtDeliveryCustomerAddress2.Text
                    oCustomer.CustomerName1 = txtDeliveryCustomerName1.Text
                    oCustomer.CustomerName2 = txtDeliveryCustomerName2.Text
                Case Customer.eCustomerRole.OrderCustomer
                    oCustomer.CustomerAddress1 = txtOrderCustomerAddress1.Text
                    oCustomer.CustomerAddress2 = txtOrderCustomerAddress2.Text
                    oCustomer.CustomerName1 = txtOrderCustomerName1.Text
                    oCustomer.CustomerName2 = txtOrderCustomerName2.Text
            End Select

            ' A role not listed in the Select Case leaves the name and address empty, but the
            ' record form still opens.
            If f.CustomerType = Customer.eCustomerType.Customer Then
                Dim t As New fCustomer
                oCustomer.CustomerTypeNumber = 0
                t.SetFormModeToCreateNewRecordForSelection(oCustomer)
                If t.ShowDialog = DialogResult.OK Then
                    If Not t.DataboundObject Is Nothing Then
                        fChooseCustomer.SetInvoiceCustomer(CType(DataboundObject, Invoice), CType(t.DataboundObject, Customer), eCustomerRole)
                        DueDateNeedsChanging()
                    End If
                End If
            ElseIf f.CustomerType = Customer.eCustomerType.Member Then
                Dim t As New fMember
                oCustomer.CustomerTypeNumber = 1
                t.SetFormModeToCreateNewRecordForSelection(oCustomer)
                If t.ShowDialog = DialogResult.OK Then
                    If Not t.DataboundObject Is Nothing Then
                        fChooseCustomer.SetInvoiceCustomer(CType(DataboundObject, Invoice), CType(t.DataboundObject, Customer), eCustomerRole)
                        DueDateNeedsChanging()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The add button always registers the invoice customer. Other roles reach
    ''' AddCustomerFromFormValues only by calling it with their role.
    ''' </summary>
    Private Sub btnAddCustomer_Click(sender As Object, e As EventArgs) Handles btnAddCustomer.Click
        AddCustomerFromFormValues(Customer.eCustomerRole.InvoiceCustomer)
    End Sub

    ''' <summary>
    ''' Loads every Setting row from the context and passes the list to ReadSettings.
    ''' </summary>
    Private Sub TestToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim lstSettings As List(Of Setting) = Setting.GetAllRecords(DataContext).ToList
        Setting.ReadSettings(lstSettings)
    End Sub

    ''' <summary>
    ''' Writes the current settings back through the form's context.
    ''' </summary>
    Private Sub TallennaAsetuksettestiToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Setting.SaveSettingsToDatabase(DataContext)
    End Sub

    ''' <summary>
    ''' The print dialog is filled with report set "1" before it is shown.
    ''' </summary>
    Private Sub mnuPrintReport_Click(sender As Object, e As EventArgs) Handles mnuPrintReport.Click
        Dim frmPrintTest As New fPrintReport(CType(DataContext, DatabaseDataContext))
        frmPrintTest.AddReports("1")
        frmPrintTest.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies a chosen .rpt file's bytes into a new Report record, along with its summary metadata
    ''' when the report has any. The record is inserted and submitted, read back by file name,
    ''' written out as a file and loaded again into a ReportDocument.
    ''' </summary>
    Private Sub ReportTest()
        Dim oFileDialog As New OpenFileDialog

        oFileDialog.Title = "Valitse Crystal Reports-raportti"
        oFileDialog.Filter = "*.rpt|*.rpt"
        oFileDialog.DefaultExt = ".rpt"
        If oFileDialog.ShowDialog = DialogResult.OK Then
            Dim byteImage() As Byte
            byteImage = File.ReadAllBytes(oFileDialog.FileName)
            Dim strFileName As String = System.IO.Path.GetFileName(oFileDialog.FileName)
            Dim oReportO As DatabaseLib.Report = DatabaseLib.Report.CreateNew
            Dim oRDesigner As ReportDocument
            Dim oProperties As PropertyDescriptorCollection
            oReportO.ReportName = strFileName
            oReportO.ReportDescriptionShort = strFileName
            oReportO.ReportBinary = byteImage
            oRDesigner = New ReportDocument()
            oRDesigner.Load(oFileDialog.FileName)

            Dim oSummaryInfo As SummaryInfo = oRDesigner.SummaryInfo
            If Not oSummaryInfo Is Nothing Then
                oReportO.ReportAuthor = oSummaryInfo.ReportAuthor
                oReportO.ReportKeyWords = oSummaryInfo.KeywordsInReport
                oReportO.ReportComments = oSummaryInfo.ReportComments
                oReportO.ReportTitle = oSummaryInfo.ReportTitle
                oReportO.ReportSubject = oSummaryInfo.ReportSubject
            End If
            oReportO.ReportTemplate = Nothing
            oProperties = TypeDescriptor.GetProperties(oRDesigner)
            DataContext.Reports.InsertOnSubmit(oReportO)
            DataContext.SubmitChanges()
            ' The lookup is by ReportName, which was set to the bare file name. If two stored
            ' reports share a file name, the lookup decides which one is read back.
            Dim oDataReport As DatabaseLib.Report = DatabaseLib.Report.GetReportByFileName(oReportO.ReportName, DataContext)
            File.WriteAllBytes("c:\test.rpt", oDataReport.ReportBinary.ToArray)
            Dim oCRD As ReportDocument = New ReportDocument
            oCRD.Load("c:\test.rpt")
        End If
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs)
        ' Reloads the bound invoice from the data source.
        RefreshDataboundObject()
    End Sub
    Private Sub mnuApixRegistration_Click(sender As Object, e As EventArgs) Handles mnuApixRegistration.Click
        Dim fRegistration As New fApixRegistration(DataContext)
        fRegistration.ShowDialog()
    End Sub

    ''' <summary>
    ''' Activation is checked through a new context. If the company is not activated, registration
    ''' opens. The context and company are then created again, because registration may have changed
    ''' the stored company. The send dialog opens only if the company now reports activation,
    ''' otherwise a message explains that registration is required.
    ''' </summary>
    Private Sub LaskujenLähetysToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaskujenLähetysToolStripMenuItem.Click
        Dim oDataContext As DatabaseDataContext = DataContext.RecreateDatacontext
        Dim oCompany As Company = Company.GetDefaultCompany(oDataContext)
        If Not oCompany.IsApixActivated Then
            Dim fRegistration As New fApixRegistration(oDataContext)
            fRegistration.ShowDialog()
        End If
        oDataContext = oDataContext.RecreateDatacontext()
        oCompany = Company.GetDefaultCompany(oDataContext)
        If oCompany.IsApixActivated Then
            ' The send dialog receives the form's own context, not the one used for the activation
            ' checks.
            Dim fSendFiles As New fApixSendInvoices(DataContext)
            fSendFiles.ShowDialog()
        Else
            MsgBox("Apix-palvelu tarvitsee toimiakseen rekisteröitymisen ja aktivoinnin")
        End If
    End Sub


    ''' <summary>
    ''' The reminder form is keyed by the bound invoice's number and does nothing when no record is
    ''' bound.
    ''' </summary>
    Private Sub mnuPrintPaymentReminder_Click(sender As Object, e As EventArgs) Handles mnuPrintPaymentReminder.Click
        Dim oInvoice As Invoice = DataboundObject
        If oInvoice IsNot Nothing Then
            Dim n As Integer = oInvoice.InvoiceNumber
            Dim f As New fPrintInvoiceReminder(n, DataContext)
            f.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Sets the method to 4 if it is anything else. A failure at that step is ignored, so the
    ''' payment dialog still opens. On OK the payments are performed, the form is saved through
    ''' btnSave_Click and the receipt is printed, in that order. Any error in the outer block shows
    ''' a single message.
    ''' </summary>
    Private Sub btnPrintReceipt_Click(sender As Object, e As EventArgs) Handles btnPrintReceipt.Click
        Try
            If DataboundObject IsNot Nothing Then
                Dim oInvoice As Invoice = DataboundObject
                Try
                    If oInvoice.InvoiceMethodNumber <> 4 Then
                        comInvoiceMethod.SelectedValue = 4
                        ' Written at once, as the payment and the save follow before the combo is left.
                        comInvoiceMethod.DataBindings(0).WriteValue()
                    End If
                Catch ex As Exception

                End Try
                Dim f As New fPaymentMethodSelection(CType(DataboundObject, Invoice), DataContext)
                If f.ShowDialog = DialogResult.OK Then
                    f.PerformInvoicePayments()
                    btnSave_Click(sender, e)
                    Dim frm As New fPrintReceipt(txtNumber.Text, DataContext)
                    frm.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MsgBox("Virhe käteiskuitin tulostuksessa: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each change of the check box is written straight to the bound object instead of waiting for
    ''' the control to be validated.
    ''' </summary>
    Private Sub chkInvoiceStateSent_CheckedChanged(sender As Object, e As EventArgs) Handles chkInvoiceStateSent.CheckedChanged
        For Each bind As Binding In chkInvoiceStateSent.DataBindings
            bind.WriteValue()
        Next
    End Sub

    ''' <summary>
    ''' An invoice already in collection only triggers a warning, and the collection form still
    ''' opens. The flag is set and submitted only when the form reports SentToCollection. The check
    ''' box is then redrawn.
    ''' </summary>
    Private Sub mnuPrintCollection_Click(sender As Object, e As EventArgs) Handles mnuPrintCollection.Click

        If DataboundObject IsNot Nothing Then
            Dim oInvoice As Invoice = DataboundObject
            If oInvoice.InvoiceStateInCollection Then
                MsgBox("Huomio: Tämä lasku on jo lähetetty perintään aiemmin")
            End If
            Dim frm As New fCollection(oInvoice.InvoiceNumber, DataContext)
            frm.ShowDialog()
            If frm.SentToCollection Then
                oInvoice.InvoiceStateInCollection = True
                DataContext.SubmitChanges()
                chkInvoiceStateInCollection.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The importer gets its own context from GetDatacontext, while the dialog gets the form's.
    ''' With SaveResults off, a successful import moves the form to the last record through
    ''' btnLast_Click.
    ''' </summary>
    Private Sub LaskujenTuontitestiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaskujenTuontitestiToolStripMenuItem.Click
        Dim i As GeneralImporterXML(Of Invoice) = New GeneralImporterXML(Of Invoice)(DatabaseLib.DatabaseDataContext.GetDatacontext(""))
        Dim f As New fImportInvoicesXML(DataContext, i)
        f.SaveResults = False
        If f.ShowDialog = DialogResult.OK Then
            MsgBox("Tuotu laskujen tiedot onnistuneesti")
            btnLast_Click(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' A double click in the notes box opens the note picker, the same as the link below.
    ''' </summary>
    Private Sub txtInvoiceNotes_MouseDoubleClick(sender As Object, e As EventArgs) Handles txtInvoiceNotes.MouseDoubleClick
        ChooseCustomNote()
    End Sub

    ''' <summary>
    ''' Works only in BrowseEdit mode. Paste inserts at the caret, replacing any selected text, so
    ''' the note is not always appended at the end. A line break is added first unless the box is
    ''' empty. The binding is written at once because the text was changed from code.
    ''' </summary>
    Private Sub ChooseCustomNote()
        If FormMode = enmFormMode.BrowseEdit Then
            Dim f As New fCustomNotes(CustomNote.eCustomNoteTarget.Invoice, CType(DataContext, DatabaseDataContext))
            If f.ShowDialog() = DialogResult.OK Then
                If txtInvoiceNotes.Text <> "" Then
                    txtInvoiceNotes.Paste(vbCrLf & f.SelectedText)
                Else
                    txtInvoiceNotes.Paste(f.SelectedText)
                End If
                txtInvoiceNotes.DataBindings(0).WriteValue()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The link opens the same note picker, subject to the same BrowseEdit check.
    ''' </summary>
    Private Sub lnkInvoiceNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkInvoiceNote.LinkClicked
        ChooseCustomNote()
    End Sub
    ''' <summary>
    ''' Opens the invoice e-mail dialog with the "INVOICE" key.
    ''' </summary>
    Private Sub mnuPrintInvoicesToEmail_Click(sender As Object, e As EventArgs) Handles mnuPrintInvoicesToEmail.Click
        Dim f As New fInvoicesToEmail(DataContext, "INVOICE")
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the same dialog with the same key as the e-mail menu item above.
    ''' </summary>
    Private Sub mnuMultipleElectronicInvoices_Click(sender As Object, e As EventArgs) Handles mnuMultipleElectronicInvoices.Click
        Dim f As New fInvoicesToEmail(DataContext, "INVOICE")
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closing goes through the form's normal Close, so any closing handlers of the base form still
    ''' run.
    ''' </summary>
    Private Sub mnuClose_Click(sender As Object, e As EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

#End Region

End Class
