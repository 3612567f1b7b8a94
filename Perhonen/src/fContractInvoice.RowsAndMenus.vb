' Handles the contract invoice form's customer choosing, due date calculation, row deletion,
' payment dialogs, invoice renumbering and menu state. Most handlers follow one pattern: they open
' a dialog that works on the bound ContractInvoice through the form's DataContext, then reload the
' invoice from the context and rebind the controls. Every method shares DataboundObject, which is
' cast to ContractInvoice, and DataContext, which is cast to DatabaseDataContext.
' DueDateNeedsChanging also reads FormMode and m_bBinding. After another form or context has saved
' data, the code clears or refreshes this context before rebinding.
Imports System.IO
Imports System.Data.Linq
Imports CrystalDecisions.CrystalReports.Engine
Imports CommonLib.Conversions
Imports DatabaseLib

Partial Public Class fContractInvoice
    Inherits Base.fBaseMainForm

    ''' <summary>
    ''' Clears this form's cache first. Then each child sales order form does the same. The current
    ''' record is reloaded last through MyKeyListIndexChanged.
    ''' </summary>
    Sub ProductsFormUpdated()
        DirectCast(DataContext, DatabaseDataContext).ClearContextCache()
        UpdateChildSalesOrderForms()
        MyKeyListIndexChanged()
    End Sub

    Private Sub UpdateChildSalesOrderForms()

        ' Entries that are Nothing or already disposed are skipped but stay in
        ' ChildSalesOrderForms. Each live form clears the cache of its own DataContext property
        ' and reloads its current record.
        For Each oForm As fSalesOrder In ChildSalesOrderForms
            If (oForm IsNot Nothing AndAlso Not oForm.IsDisposed) Then
                DirectCast(oForm.DataContext, DatabaseDataContext).ClearContextCache()
                oForm.MyKeyListIndexChanged()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the invoice customer paths call UserChoseContractInvoiceCustomer, which copies
    ''' e-invoice data and recomputes the due date. The delivery and order customer buttons only
    ''' refresh. Buttons pass an empty second argument to Choose, where the key-press handlers pass
    ''' the text box contents.
    ''' </summary>
    Private Sub btnContractInvoiceCustomer_Click(sender As Object, e As EventArgs) Handles btnInvoiceCustomer.Click
        Dim f As New fChooseCustomer(DataboundObject, DataContext)
        f.Choose("ContractInvoiceCUSTOMER", "")
        UserChoseContractInvoiceCustomer()
        RefreshDataboundObject()
    End Sub

    Private Sub btnDeliveryCustomer_Click(sender As Object, e As EventArgs) Handles btnDeliveryCustomer.Click
        Dim f As New fChooseCustomer(DataboundObject, DataContext)
        f.Choose("DELIVERYCUSTOMER", "")
        RefreshDataboundObject()
    End Sub

    Private Sub btnOrderCustomer_Click(sender As Object, e As EventArgs) Handles btnOrderCustomer.Click
        Dim f As New fChooseCustomer(DataboundObject, DataContext)
        f.Choose("ORDERCUSTOMER", "")
        RefreshDataboundObject()
    End Sub

    ''' <summary>
    ''' KeepChanges reloads database values into the invoice but keeps any property the user has
    ''' changed and not yet saved. BindData and UpdateDataBindings then show the result. Nothing
    ''' happens when no record is bound.
    ''' </summary>
    Public Sub RefreshDataboundObject()
        If (DataboundObject IsNot Nothing) Then
            Dim oSalesOrder As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
            DataContext.Refresh(RefreshMode.KeepChanges, oSalesOrder)
            BindData(oSalesOrder)
            UpdateDataBindings()
        End If
    End Sub

    ''' <summary>
    ''' Runs only while editing, and not while a record is being shown. An unknown or unselected
    ''' term (converted to 0) matches no PaymentTerm and leaves the due date unchanged. With term
    ''' days 14 and invoice date 1.3., the due date becomes 15.3.
    ''' </summary>
    Public Sub DueDateNeedsChanging()
        If FormMode = enmFormMode.EditOrNewRecord AndAlso Not m_bBinding Then
            Dim iPaymentTermNumber As Integer = ConvInt(comPaymentTerm.SelectedValue, 0)
            ' FirstOrDefault gives Nothing when no PaymentTerm has this number, and that skips the
            ' whole update below.
            Dim oPaymentTerm As PaymentTerm = (From p In DirectCast(DataContext, DatabaseDataContext).PaymentTerms Where p.PaymentTermNumber = iPaymentTermNumber).FirstOrDefault
            If (oPaymentTerm IsNot Nothing) Then
                If (DataboundObject IsNot Nothing AndAlso TypeOf DataboundObject Is ContractInvoice) Then
                    Dim oContractInvoice As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
                    ' The chosen term number is written straight to the entity, so it is stored
                    ' even if the combo's own binding has not yet pushed its value.
                    oContractInvoice.PaymentTermNumber = iPaymentTermNumber
                End If
                comPaymentTerm.Focus()
                dtInvoiceDueDate.Value = dtInvoiceDate.Value.AddDays(oPaymentTerm.PaymentTermDays)
                ' A value set from code would otherwise reach the bound property only when the
                ' control validates. WriteValue stores the new due date in the entity at once.
                For Each oBinding As Binding In dtInvoiceDueDate.DataBindings
                    oBinding.WriteValue()
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user picks an item, not when binding or code
    ''' sets SelectedValue. Loading a record therefore does not rewrite its due date.
    ''' </summary>
    Private Sub comPaymentTerm_SelectedValueChanged(sender As Object, e As EventArgs) Handles comPaymentTerm.SelectionChangeCommitted
        DueDateNeedsChanging()
    End Sub

    ''' <summary>
    ''' ValueChanged also fires while a record is being bound. The WriteValue loop still runs then,
    ''' but DueDateNeedsChanging returns early because m_bBinding is set. The invoice date is stored
    ''' before the due date is derived from it.
    ''' </summary>
    Private Sub dtInvoiceDate_SelectedValueChanged(sender As Object, e As EventArgs) Handles dtInvoiceDate.ValueChanged
        For Each oBinding As Binding In dtInvoiceDate.DataBindings
            oBinding.WriteValue()
        Next
        DueDateNeedsChanging()
    End Sub

    ''' <summary>
    ''' A new dialog and handler are created on each click. ShowDialog blocks until it closes, and
    ''' the handler runs whenever the dialog raises ChildFormUpdated.
    ''' </summary>
    Private Sub mnuPayments_Click(sender As Object, e As EventArgs) Handles mnuPayments.Click
        If DataboundObject IsNot Nothing Then
            Dim f As New fContractInvoicePayments(DirectCast(DataboundObject, ContractInvoice), DataContext)
            AddHandler f.ChildFormUpdated, AddressOf ContractInvoicePaymentsFormUpdated
            f.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the invoice's payment list from this form's context, filtered by invoice number.
    ''' Recalculate(False) then runs on the fresh payments, and RefreshDataboundObject rebinds the
    ''' form. Clear runs first so that no payment appears twice after AddRange.
    ''' </summary>
    Private Sub ContractInvoicePaymentsFormUpdated()
        If DataboundObject IsNot Nothing Then
            Dim oContractInvoice As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
            oContractInvoice.ContractInvoicePayments.Clear()
            oContractInvoice.ContractInvoicePayments.AddRange((From p In DirectCast(DataContext, DatabaseDataContext).ContractInvoicePayments
                                                        Where p.InvoiceNumber = oContractInvoice.InvoiceNumber))
            ' The dialog saved through its own context: payments already read here take its values.
            DataContext.Refresh(RefreshMode.OverwriteCurrentValues, oContractInvoice.ContractInvoicePayments)
            oContractInvoice.Recalculate(False)
            RefreshDataboundObject()
        End If
    End Sub

    ''' <summary>
    ''' The form's DataContext is replaced by the one RecreateDatacontext returns before the reload,
    ''' so MyKeyListIndexChanged reads through the new context.
    ''' </summary>
    Private Sub OpenContractInvoicePaymentsFormUpdated()
        If DataboundObject IsNot Nothing Then
            Dim oContractInvoice As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
            DataContext = DirectCast(DataContext, DatabaseDataContext).RecreateDatacontext(False)
            MyKeyListIndexChanged()
        End If
    End Sub

    ''' <summary>
    ''' The base method runs first, so the settings below are applied after it. While editing
    ''' (bEnabled True), the menus and the invoice button are off and the customer and insert
    ''' buttons are on. While viewing, it is the reverse.
    ''' </summary>
    Protected Overrides Sub EnableControls(oControl As Control, bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)
        mnuProgram.Enabled = Not bEnabled
        mnuFunctions.Enabled = Not bEnabled
        mnuPrint.Enabled = Not bEnabled
        mnuShow.Enabled = Not bEnabled
        btnInvoiceCustomer.Enabled = bEnabled
        btnDeliveryCustomer.Enabled = bEnabled
        btnInsertProduct.Enabled = bEnabled
        btnInvoice.Enabled = Not bEnabled

    End Sub

    ''' <summary>
    ''' E-invoice details are copied only when an invoice customer number is set. The due date is
    ''' recomputed in every case, even with no record bound, and DueDateNeedsChanging applies its
    ''' own checks.
    ''' </summary>
    Private Sub UserChoseContractInvoiceCustomer()
        If (DataboundObject IsNot Nothing) Then
            Dim oContractInvoice As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
            If oContractInvoice.InvoiceCustomerNumber.HasValue Then
                Dim oCustomer As Customer = Customer.GetRecordByCustomerNumber(DirectCast(DataContext, DatabaseDataContext), oContractInvoice.InvoiceCustomerNumber.Value)
                ContractInvoice.SetCustomerEInvoiceInformations(oContractInvoice, oCustomer)
            End If
        End If

        DueDateNeedsChanging()
    End Sub

    Private Sub txtContractInvoiceCustomerNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInvoiceCustomerNumber.KeyPress
        ' Enter opens the chooser with the typed text unless the form is read-only. Setting
        ' e.Handled stops the text box from processing the Enter character itself.
        If ((e.KeyChar = ChrW(Keys.Enter)) And (FormMode <> enmFormMode.ReadOnly)) Then
            Dim f As New fChooseCustomer(DataboundObject, DataContext)
            f.Choose("INVOICECUSTOMERCUSTOMER", txtInvoiceCustomerNumber.Text)
            UserChoseContractInvoiceCustomer()
            e.Handled = True
        End If
    End Sub

    Private Sub txtContractInvoiceCustomerName1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInvoiceCustomerName1.KeyPress
        If ((e.KeyChar = ChrW(Keys.Enter)) And (FormMode <> enmFormMode.ReadOnly)) Then
            Dim f As New fChooseCustomer(DataboundObject, DataContext)
            f.Choose("INVOICECUSTOMER", txtInvoiceCustomerName1.Text)
            UserChoseContractInvoiceCustomer()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the invoice customer fields, the delivery and order customer fields neither copy
    ''' e-invoice data nor refresh the bound object after choosing.
    ''' </summary>
    Private Sub txtDeliveryCustomerNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeliveryCustomerNumber.KeyPress
        If ((e.KeyChar = ChrW(Keys.Enter)) And (FormMode <> enmFormMode.ReadOnly)) Then
            Dim f As New fChooseCustomer(DataboundObject, DataContext)
            f.Choose("DELIVERYCUSTOMER", txtDeliveryCustomerNumber.Text)
            e.Handled = True
        End If

    End Sub

    Private Sub txtDeliveryCustomerName1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeliveryCustomerName1.KeyPress
        If ((e.KeyChar = ChrW(Keys.Enter)) And (FormMode <> enmFormMode.ReadOnly)) Then
            Dim f As New fChooseCustomer(DataboundObject, DataContext)
            f.Choose("DELIVERYCUSTOMER", txtDeliveryCustomerName1.Text)
            e.Handled = True
        End If
    End Sub

    Private Sub txtOrderCustomerNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOrderCustomerNumber.KeyPress
        If ((e.KeyChar = ChrW(Keys.Enter)) And (FormMode <> enmFormMode.ReadOnly)) Then
            Dim f As New fChooseCustomer(DataboundObject, DataContext)
            f.Choose("ORDERCUSTOMER", txtOrderCustomerNumber.Text)
            e.Handled = True
        End If
    End Sub

    Private Sub txtOrderCustomerName1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOrderCustomerName1.KeyPress
        If ((e.KeyChar = ChrW(Keys.Enter)) And (FormMode <> enmFormMode.ReadOnly)) Then
            Dim f As New fChooseCustomer(DataboundObject, DataContext)
            f.Choose("ORDERCUSTOMER", txtOrderCustomerName1.Text)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the key list only. The bound invoice is not refreshed here.
    ''' </summary>
    Private Sub SalesOrderFormUpdated()
        RefreshKeyList()
    End Sub

    Private Sub grdRows_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdRows.CellClick
        ' Header cells report index -1 and the new-row placeholder has no bound item, so both are
        ' excluded. The column type must equal DataGridViewDeleteButtonColumn exactly, so a
        ' subclass of it does not match.
        If (e.RowIndex > -1 AndAlso e.ColumnIndex > -1) AndAlso
                Not grdRows.Rows(e.RowIndex).IsNewRow AndAlso
                grdRows.Columns(e.ColumnIndex).GetType.Equals(GetType(ControlLib.DataGridViewDeleteButtonColumn)) Then
            Dim oCell As ControlLib.DataGridViewDeleteButtonCell = DirectCast(grdRows.Rows(e.RowIndex).Cells(e.ColumnIndex), ControlLib.DataGridViewDeleteButtonCell)
            ' A disabled delete cell ignores clicks, so no confirmation is asked.
            If oCell.Enabled Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    DeleteRow(e.RowIndex)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' DeleteOnSubmit marks the row for removal at the next SubmitChanges, and Remove takes it out
    ''' of the invoice's row list at once. If either step throws, the error is shown and totals are
    ''' not recalculated. A grid row with no bound item is skipped, but totals are still
    ''' recalculated and rebound.
    ''' </summary>
    Private Sub DeleteRow(iRowIndex As Integer)
        Try
            If (grdRows.Rows(iRowIndex).DataBoundItem IsNot Nothing) Then
                Dim oRow As ContractInvoiceRow = DirectCast(grdRows.Rows(iRowIndex).DataBoundItem, ContractInvoiceRow)
                DirectCast(DataContext, DatabaseDataContext).ContractInvoiceRows.DeleteOnSubmit(oRow)
                CType(DataboundObject, ContractInvoice).ContractInvoiceRows.Remove(oRow)
            End If
        Catch ex As Exception
            CollectionExceptionLib.ExceptionHandler.ShowError(ex, "Virhe rivin poistamisessa")
            Exit Sub
        End Try
        Dim oInvoice As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
        oInvoice.Recalculate(False)
        BindData(oInvoice)
    End Sub

    ''' <summary>
    ''' Cancel is set in both branches, so the grid never removes the row itself. A confirmed delete
    ''' goes through DeleteRow, and the rebinding there updates the grid.
    ''' </summary>
    Private Sub grdRows_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdRows.UserDeletingRow
        If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            DeleteRow(e.Row.Index)
            e.Cancel = True
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The settings dialog works on the bound invoice through the same context. No refresh follows
    ''' it.
    ''' </summary>
    Private Sub btnEContractInvoiceInformation_Click(sender As Object, e As EventArgs) Handles btnEInvoiceInformation.Click
        If (DataboundObject IsNot Nothing) Then
            Dim f As New fContractInvoiceEInvoiceSettings(DirectCast(DataboundObject, ContractInvoice), DataContext)
            f.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Splits the text on CR. From each line it drops everything before the first "&lt;" and
    ''' removes CR and LF, then adds CRLF after every line, including the last. Example:
    ''' "ab&lt;x&gt;" + CR + LF + "  &lt;y&gt;" splits into "ab&lt;x&gt;" and LF + "  &lt;y&gt;";
    ''' "&lt;" sits at index 0+2 and 3, giving "&lt;x&gt;" and "&lt;y&gt;", so the result is
    ''' "&lt;x&gt;" CRLF "&lt;y&gt;" CRLF. Empty input returns a lone CRLF.
    ''' </summary>
    Private Function TrimDocument(strDocumentContents As String) As String
        Dim strDocument As String = strDocumentContents
        Dim strLines() As String = strDocument.Split(ControlChars.Cr)
        Dim strReturn As String = ""
        For Each strLine As String In strLines
            Dim strReturnLine = ""
            If strLine.Contains("<") Then
                strReturnLine = strLine.Substring(strLine.IndexOf("<"), strLine.Length - strLine.IndexOf("<")).Replace(vbLf, "").Replace(vbCr, "")
            Else
                strReturnLine = strLine.Replace(vbLf, "").Replace(vbCr, "")
            End If

            strReturn += strReturnLine & vbCrLf
        Next
        Return strReturn
    End Function

    ''' <summary>
    ''' The input box defaults to the current number, and Cancel returns "". Text that does not
    ''' convert becomes 0. Example: for invoice 1005, "abc" gives 0, which differs and is not
    ''' positive, so the invalid number message shows. Entering "1005" or cancelling does nothing.
    ''' </summary>
    Private Sub mnuChangeContractInvoiceNumber_Click(sender As Object, e As EventArgs) Handles mnuChangeInvoiceNumber.Click
        Dim bChanged As Boolean = False
        Dim iNewInvoiceNumber As Integer = -1
        If DataboundObject IsNot Nothing AndAlso TypeOf DataboundObject Is ContractInvoice Then
            Dim oSalesOrder As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
            Dim strNewInvoiceNumber As String = InputBox("Syötä uusi laskunumero laskulle " & oSalesOrder.InvoiceNumber, "Laskunumeron vaihtaminen", ConvStr(ConvInt(oSalesOrder.InvoiceNumber, 0), ""))
            iNewInvoiceNumber = ConvInt(strNewInvoiceNumber, 0)
            If strNewInvoiceNumber <> "" And iNewInvoiceNumber <> oSalesOrder.InvoiceNumber Then
                If iNewInvoiceNumber > 0 Then
                    ' The duplicate check reads through the context that RecreateDatacontext
                    ' returns rather than through the form's own context.
                    Dim oOldOrder As ContractInvoice = ContractInvoice.GetRecordByInvoiceNumber(DirectCast(DataContext, DatabaseDataContext).RecreateDatacontext(False), iNewInvoiceNumber)
                    If oOldOrder Is Nothing Then
                        ContractInvoice.ChangeInvoiceNumber(DirectCast(DataContext, DatabaseDataContext), oSalesOrder.InvoiceNumber, iNewInvoiceNumber)
                        bChanged = True
                    Else
                        MsgBox("Laskunumero " & ConvStr(iNewInvoiceNumber, "") & " on jo käytössä")
                    End If
                Else
                    MsgBox("Epäkelpo laskunumero: " & strNewInvoiceNumber)
                End If
            End If
        End If
        ' After a change, the cache is cleared and the key list reloaded before scrolling, so the
        ' new number is in the list when ScrollToValue looks for it.
        If bChanged Then
            DirectCast(DataContext, DatabaseDataContext).ClearContextCache()
            RefreshKeyList()
            DirectCast(Keylist, BaseLinqLib.cKeyList(Of Object)).ScrollToValue(iNewInvoiceNumber)
        End If
    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so a search click does not run the base implementation.
    ''' </summary>
    Protected Overrides Sub btnSearch_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Asks whether to add a customer or a member. A Customer is prefilled from the text boxes of
    ''' the given role, and fCustomer or fMember opens in create mode. On OK with a saved object,
    ''' SetContractInvoiceCustomer assigns it to the invoice in that role, and the due date is
    ''' recomputed. Cancelling either dialog leaves the invoice unchanged.
    ''' </summary>
    Public Sub AddCustomerFromFormValues(eCustomerRole As Customer.eCustomerRole)
        Dim oChooseCustomerType As New fCustomerOrMember
        If oChooseCustomerType.ShowDialog = DialogResult.OK Then

            Dim oFormValueCustomer As New Customer
            ' A role not listed here leaves the name and address fields of the prefilled customer
            ' unset.
            Select Case eCustomerRole
                Case Customer.eCustomerRole.ContractInvoiceCustomer
                    oFormValueCustomer.CustomerAddress1 = txtInvoiceCustomerAddress1.Text
                    oFormValueCustomer.CustomerAddress2 = txtInvoiceCustomerAddress2.Text
                    oFormValueCustomer.CustomerName1 = txtInvoiceCustomerName1.Text
                    oFormValueCustomer.CustomerName2 = txtInvoiceCustomerName2.Text
                Case Customer.eCustomerRole.DeliveryCustomer
                    oFormValueCustomer.CustomerAddress1 = txtDeliveryCustomerAddress1.Text
                    oFormValueCustomer.CustomerAddress2 = txtDeliveryCustomerAddress2.Text
                    oFormValueCustomer.CustomerName1 = txtDeliveryCustomerName1.Text
                    oFormValueCustomer.CustomerName2 = txtDeliveryCustomerName2.Text
                Case Customer.eCustomerRole.OrderCustomer
                    oFormValueCustomer.CustomerAddress1 = txtOrderCustomerAddress1.Text
                    oFormValueCustomer.CustomerAddress2 = txtOrderCustomerAddress2.Text
                    oFormValueCustomer.CustomerName1 = txtOrderCustomerName1.Text
                    oFormValueCustomer.CustomerName2 = txtOrderCustomerName2.Text
            End Select

            ' The chosen type is also written to CustomerTypeNumber, so the record created matches
            ' the dialog it was created in.
            If oChooseCustomerType.CustomerType = Customer.eCustomerType.Customer Then
                Dim oNewCustomer As New fCustomer
                oFormValueCustomer.CustomerTypeNumber = Customer.eCustomerType.Customer
                oNewCustomer.SetFormModeToCreateNewRecordForSelection(oFormValueCustomer)
                If oNewCustomer.ShowDialog() = DialogResult.OK Then
                    If (oNewCustomer.DataboundObject IsNot Nothing) Then
                        Dim oContractInvoice As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
                        fChooseCustomer.SetContractInvoiceCustomer(oContractInvoice, oNewCustomer.DataboundObject, eCustomerRole)
                        DueDateNeedsChanging()
                    End If
                End If
            ElseIf oChooseCustomerType.CustomerType = Customer.eCustomerType.Member Then
                Dim oNewCustomer As New fMember
                oFormValueCustomer.CustomerTypeNumber = Customer.eCustomerType.Member
                oNewCustomer.SetFormModeToCreateNewRecordForSelection(oFormValueCustomer)
                If oNewCustomer.ShowDialog() = DialogResult.OK Then
                    If (oNewCustomer.DataboundObject IsNot Nothing) Then
                        Dim oContractInvoice As ContractInvoice = DirectCast(DataboundObject, ContractInvoice)
                        fChooseCustomer.SetContractInvoiceCustomer(oContractInvoice, oNewCustomer.DataboundObject, eCustomerRole)
                        DueDateNeedsChanging()
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub btnAddCustomer_Click(sender As Object, e As EventArgs) Handles btnAddCustomer.Click
        AddCustomerFromFormValues(Customer.eCustomerRole.ContractInvoiceCustomer)
    End Sub

    Private Sub TestToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Reads every Setting record into a list and hands the list to ReadSettings.
        Dim lstSettings = Setting.GetAllRecords(DirectCast(DataContext, DatabaseDataContext)).ToList
        Setting.ReadSettings(lstSettings)
    End Sub

    Private Sub TallennaAsetuksettestiToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Stores the current settings through this form's context.
        Setting.SaveSettingsToDatabase(DirectCast(DataContext, DatabaseDataContext))
    End Sub

    Private Sub mnuPrintReport_Click(sender As Object, e As EventArgs) Handles mnuPrintReport.Click
        ' The dialog lists the reports that AddReports selects with the argument "1".
        Dim f As New fPrintReport(DirectCast(DataContext, DatabaseDataContext))
        f.AddReports("1")
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads a chosen .rpt file's bytes into a new Report record, with the file name used as both
    ''' name and short description. Summary metadata is copied from a Crystal ReportDocument loaded
    ''' from the same file. It then inserts and submits the record, reads it back by file name,
    ''' writes the stored bytes to a local file and loads that file into another ReportDocument.
    ''' </summary>
    Private Sub ReportTest()
        Dim dlg As New OpenFileDialog
        dlg.Title = "Valitse Crystal Reports-raportti"
        dlg.Filter = "*.rpt|*.rpt"
        dlg.DefaultExt = ".rpt"


        If dlg.ShowDialog() = DialogResult.OK Then
            Dim bin() As Byte = File.ReadAllBytes(dlg.FileName)
            Dim strFileName As String = Path.GetFileName(dlg.FileName)
            Dim oReport As DatabaseLib.Report = DatabaseLib.Report.CreateNew
            oReport.ReportName = strFileName
            oReport.ReportDescriptionShort = strFileName
            oReport.ReportBinary = bin
            Dim oTest As New ReportDocument
            oTest.Load(dlg.FileName)
            Dim oSummary As SummaryInfo = oTest.SummaryInfo
            ' Author, keywords, comments, title and subject are copied, and ReportTemplate is
            ' cleared, only when the report has summary info.
            If (oSummary IsNot Nothing) Then
                oReport.ReportAuthor = oSummary.ReportAuthor
                oReport.ReportKeyWords = oSummary.KeywordsInReport
                oReport.ReportComments = oSummary.ReportComments
                oReport.ReportTitle = oSummary.ReportTitle
                oReport.ReportSubject = oSummary.ReportSubject
                oReport.ReportTemplate = Nothing
            End If
            Dim oProperties = System.ComponentModel.TypeDescriptor.GetProperties(oTest)
            DirectCast(DataContext, DatabaseDataContext).Reports.InsertOnSubmit(oReport)
            DataContext.SubmitChanges()
            ' Reads the record back by the name just saved, so if other records share that file
            ' name, GetReportByFileName decides which one is returned.
            Dim oReport2 As DatabaseLib.Report = DatabaseLib.Report.GetReportByFileName(oReport.ReportName, DataContext)
            File.WriteAllBytes("c:\test.rpt", oReport2.ReportBinary.ToArray)
            Dim oReport3 As New ReportDocument
            oReport3.Load("c:\test.rpt")
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        ' Rebinds from the context, keeping unsaved edits as in RefreshDataboundObject.
        RefreshDataboundObject()
    End Sub

    Private Sub chkInvoiceStateSent_CheckedChanged(sender As Object, e As EventArgs) Handles chkInvoiceStateSent.CheckedChanged
        ' Pushes the check state into the entity on every change instead of waiting for the
        ' control to validate.
        For Each oBinding As Binding In chkInvoiceStateSent.DataBindings
            oBinding.WriteValue()
        Next
    End Sub

    ''' <summary>
    ''' Any exception from CreateInvoice is shown to the user instead of leaving the click handler.
    ''' </summary>
    Private Sub btnInvoice_Click(sender As Object, e As EventArgs) Handles btnInvoice.Click
        Try
            CreateInvoice()
        Catch ex As Exception
            CollectionExceptionLib.ExceptionHandler.ShowError(ex, "Virhe sopimuslaskun laskuttamisessa")
        End Try

    End Sub

End Class
