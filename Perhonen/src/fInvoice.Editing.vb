' Runs the toolbar actions and field events of an invoice form that works on a LINQ to SQL
' DataContext and on the invoice held in DataboundObject. Most actions let the base form change
' its mode or state, then update the invoice, the Keylist of invoice numbers and the row grid.
' BindData binds the controls and rebuilds the row grid, and RefreshDataboundObject reloads the
' invoice from the database, keeping local changes, before it calls BindData. Editing is wrapped
' in the invoice's StartEditing and EndEditing calls, and a conflict dialog appears when
' StartEditing fails. Payment term and invoice date changes lead to DueDateNeedsChanging, which
' the m_bBinding flag blocks while BindData runs.
Imports DatabaseLib
Imports CommonLib
Imports CollectionExceptionLib
Imports BaseLinqLib
Imports Base
Imports System.Data.Linq

Partial Public Class fInvoice
    Inherits Base.fBaseMainForm

    ''' <summary>
    ''' Enters edit mode only for a bound Invoice. When StartEditing returns False, the invoice is
    ''' reloaded and the user decides in a conflict dialog whether to take over editing. On every
    ''' path that reaches the base handler, the invoice is refreshed first, so the form edits
    ''' current database values.
    ''' </summary>
    Protected Overrides Sub btnEdit_Click(sender As Object, e As EventArgs)
        Dim oInvoice As Invoice

        If IsNothing(Me.DataboundObject) OrElse TypeOf (Me.DataboundObject) IsNot Invoice Then Exit Sub

        oInvoice = CType(Me.DataboundObject, Invoice)

        If oInvoice.InvoiceStateSent Then
            ' A sent invoice needs an explicit Yes; both No and Cancel fall into the Else branch
            ' and abort.
            If MsgBox("Lasku on jo lähetetty. Haluatko silti muokata laskua?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If
        End If

        If Not oInvoice.StartEditing Then
            'yhtäaikainen muokkausmahdollisuus

            oInvoice = oInvoice.GetFreshObject
            ' If the fresh object cannot be loaded, nothing happens and the form stays out of edit
            ' mode.
            If Not IsNothing(oInvoice) Then

                ' The dialog is built from the reloaded invoice, so it shows the EditUser and
                ' EditDateTime stored in the database, not the ones cached in the context.
                Dim f As New fEditConflict(oInvoice.EditUser, oInvoice.EditDateTime)
                If f.ShowDialog = DialogResult.OK Then
                    ' Passing True takes the edit state over after the user confirms with OK.
                    oInvoice.StartEditing(True)

                    Me.RefreshDataboundObject()
                    MyBase.btnEdit_Click(sender, e)
                End If
                ' The dialog is disposed whatever its result, because a form shown with ShowDialog
                ' is not disposed when it closes.
                f.Dispose()
            End If

            ' Leaving here keeps the refresh and the base call below from running a second time
            ' after the conflict path.
            Exit Sub
        End If

        Me.RefreshDataboundObject()
        MyBase.btnEdit_Click(sender, e)


    End Sub
    ''' <summary>
    ''' The invoice is created before the base handler runs, so its InvoiceNumber is known when the
    ''' number is inserted into the Keylist and scrolled to; BindData then shows the new record.
    ''' </summary>
    Protected Overrides Sub btnNew_Click(sender As Object, e As EventArgs)
        Dim oInvoice As Invoice

        oInvoice = Invoice.CreateNewInvoice(DataContext, SettingManager.PricesIncludeTax)

        MyBase.btnNew_Click(sender, e)


        Keylist.InsertValue(oInvoice.InvoiceNumber)
        Keylist.ScrollToValue(oInvoice.InvoiceNumber)

        Me.BindData(oInvoice)

    End Sub


    Protected Overrides Sub btnNext_Click(sender As Object, e As EventArgs)
        MyBase.btnNext_Click(sender, e)
    End Sub
    Protected Overrides Sub btnPrevious_Click(sender As Object, e As EventArgs)

        MyBase.btnPrevious_Click(sender, e)


    End Sub

    ' Set while a record is being shown: the date picker's ValueChanged then runs while
    ' DataboundObject still names the previous invoice.
    Private m_bBinding As Boolean

    ''' <summary>
    ''' m_bBinding is True only while DatabindControls runs. Value-change events that fire during
    ''' binding therefore skip DueDateNeedsChanging, which would otherwise use the previous invoice.
    ''' </summary>
    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        Dim oForm As fInvoice = Me

        m_bBinding = True
        oForm.DatabindControls(oForm.Controls, DataContext, oDatabaseObject)
        m_bBinding = False

        If Not IsNothing(Me.DataboundObject) Then
            Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)

            ' The grid source is set to Nothing before a new SortableBindingList over InvoiceRows
            ' is attached, so the grid drops its old list and columns are rebuilt for the current
            ' invoice.
            grdRows.DataSource = Nothing
            grdRows.DataSource = New SortableBindingList(Of InvoiceRow)(oInvoice.InvoiceRows)
            grdRows.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' EndEditing runs before the base save so the cleared edit state is part of that save.
    ''' DoSavingOperations then runs, and a second SubmitChanges writes whatever that step changed.
    ''' </summary>
    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        MyBase.FixToolstripFocus()

        If IsNothing(Me.DataboundObject) Then Exit Sub


        Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)

        oInvoice.EndEditing()


        MyBase.btnSave_Click(sender, e)

        If Not IsNothing(oInvoice) Then

            oInvoice.DoSavingOperations(DataContext)
            DataContext.SubmitChanges()
        End If


    End Sub
    ''' <summary>
    ''' AndAlso makes DeleteConfirmation run only when an Invoice is bound. The number is copied
    ''' before the delete because DataboundObject is cleared and the Keylist removal still needs the
    ''' key.
    ''' </summary>
    Public Overrides Sub btnDelete_Click(sender As Object, e As EventArgs)
        If Not IsNothing(Me.DataboundObject) AndAlso TypeOf (Me.DataboundObject) Is Invoice AndAlso Me.DeleteConfirmation Then

            Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)
            Dim nInvoiceNumber As Integer = oInvoice.InvoiceNumber

            cBaseLinq.Delete(DataContext, oInvoice)
            Me.DataboundObject = Nothing
            Keylist.RemoveValue(nInvoiceNumber)

            MyBase.btnDelete_Click(sender, e)
        End If
    End Sub
    Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)
        ' A pending insert of an Invoice in the change set means a new record is being undone, so
        ' the Keylist entry at the last index is removed.
        If cBaseLinq.ChangeSetContainsInsert(Of Invoice)(DataContext) Then
            Keylist.RemoveIndex(Keylist.GetLastIndex)
        End If
        grdRows.CommitEdit(DataGridViewDataErrorContexts.Commit) 'tällä estetään monta kertaa tallentamisen peruminen

        MyBase.btnUndo_Click(sender, e)

        Dim oInvoice As Invoice = CType(DataboundObject, Invoice)

        If Not IsNothing(oInvoice) Then
            'peruutetaan vain tuoteriviä lisättäessä tapahtuneet muutokset tuoterivilistaan

            grdRows.DataSource = Nothing

            ' The rows are rebuilt from the DataContext query for this invoice number. Rows added
            ' in memory during editing are dropped, and the grid, detached just above, does not
            ' react while the list is emptied.
            oInvoice.InvoiceRows.Clear()
            oInvoice.InvoiceRows.AddRange((From x As InvoiceRow In CType(DataContext, DatabaseDataContext).InvoiceRows
                                           Where x.InvoiceNumber = oInvoice.InvoiceNumber))

        End If
        ' Runs even when no invoice is bound, and then binds the controls to nothing.
        BindData(oInvoice)

        ' Undo does not go through btnSave_Click, so the edit state is ended and submitted here.
        If TypeOf DataboundObject Is Invoice Then
            CType(Me.DataboundObject, Invoice).EndEditing()
            DataContext.SubmitChanges()
        End If

    End Sub

    ''' <summary>
    ''' Copies the bound invoice after confirmation and the copy dialog. In credit-note mode, two
    ''' payments are recorded, both with the account text from the dialog and today's date: one
    ''' settles what is left open on the old invoice, and one settles the open sum of the new copy.
    ''' Every exception, including the one thrown when no open-invoice row is found, goes to
    ''' ExceptionHandler under one message.
    ''' </summary>
    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)
        Try
            Dim oNewInvoice As Invoice


            If NewCopyConfirmation() Then
                Dim f As New fCopyNewInvoice

                If f.ShowDialog = DialogResult.OK Then

                    If TypeOf DataboundObject Is Invoice Then
                        Dim oOldInvoice As Invoice

                        oOldInvoice = CType(Me.DataboundObject, Invoice)

                        ' The third argument chooses whether the duplicate is made as a credit
                        ' note.
                        oNewInvoice = Invoice.Duplicate(oOldInvoice, CType(DataContext, DatabaseDataContext), f.CopyAsCreditNote)

                        MyBase.btnNewCopy_Click(sender, e)
                        If f.CopyAsCreditNote Then

                            'lisätään laskuun maksutapahtuma ja hyvityslaskuun maksutapahtuma
                            Dim oOpenInvoice As v_openinvoice = v_openinvoice.GetRecordByInvoiceNumber(CType(DataContext, DatabaseDataContext), oOldInvoice.InvoiceNumber)

                            ' The open-invoice view row is looked up by the old invoice number;
                            ' without it the payment sums cannot be formed.
                            If Not IsNothing(oOpenInvoice) Then

                                'maksun summaksi laitetaan avoinna ennen lykkäysmaksuja ja rivimaksuja
                                Dim nSumAmount As Decimal = Conversions.ConvDec(oOpenInvoice.InvoiceSumOpenWithOutInvoicePenalties)

                                'maksun lykkäysmaksu ja rivimaksu määrät otetaan laskun avoina olevista luotuna, koska
                                'hyvityslaskusta ei voi pyytää lykkäys yms maksua
                                Dim nSumPenalty As Decimal = InvoicePenalty.GetRemainingPenaltyTotalsForInvoice(oOldInvoice, InvoicePenalty.eInvoicePenaltyType.PENALTY)

                                ' Example: open without penalties 100.00, remaining penalty 5.00
                                ' and remaining penalty rows 2.00 give one payment on the old
                                ' invoice of 100.00, 5.00 and 2.00. The new invoice gets a payment
                                ' of its InvoiceSumOpen with both penalty amounts 0.
                                Dim nSumPenaltyRows As Decimal = InvoicePenalty.GetRemainingPenaltyTotalsForInvoice(oOldInvoice, InvoicePenalty.eInvoicePenaltyType.PENALTYROW)


                                '******hyvityslaskun maksu*******
                                Invoice.DoInvoicePayment(oOldInvoice, f.txtAccount.Text, Now.Date, nSumAmount, nSumPenalty, nSumPenaltyRows, CType(DataContext, DatabaseDataContext))
                                '******************************

                                '******uusi lasku - ja siihen hyvityslaskua vastaava maksu*******
                                Invoice.DoInvoicePayment(oNewInvoice, f.txtAccount.Text, Now.Date, oNewInvoice.InvoiceSumOpen, 0, 0, CType(DataContext, DatabaseDataContext))
                                '******************************

                                MyBase.btnNewCopy_Click(sender, e)
                            Else
                                Throw New Exception("Laskun suoritustietojen haku epäonnistui")
                            End If

                        End If

                        ' Keylist and binding are updated the same way as in btnNew_Click, so the
                        ' copy becomes the current record.
                        Keylist.InsertValue(oNewInvoice.InvoiceNumber)
                        Keylist.ScrollToValue(oNewInvoice.InvoiceNumber)

                        Me.BindData(oNewInvoice)

                        ' Sets the due date from the selected payment term and the newly bound
                        ' invoice date; this has effect only in Edit mode.
                        DueDateNeedsChanging()
                    End If


                End If
            End If

        Catch ex As Exception
            ExceptionHandler.ShowError(ex, "Virhe laskun kopioinnissa")
        End Try


    End Sub

    Public Overrides Sub btnList_Click(sender As Object, e As EventArgs)
        ' The list form is created on first use and kept until disposed; it is given the same
        ' Keylist and DataContext as this form.
        If IsNothing(ListForm) OrElse ListForm.IsDisposed Then
            Dim f As New fListInvoice(Keylist, DataContext)
            ListForm = f
        End If
        MyBase.btnList_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The product chooser works directly on the bound invoice and context; the refresh then brings
    ''' any added rows into the grid through BindData.
    ''' </summary>
    Private Sub btnInsertProduct_Click(sender As Object, e As EventArgs) Handles btnInsertProduct.Click
        Me.FixToolstripFocus()
        Dim f As New fChooseProduct(Me.DataboundObject, DataContext)
        f.Choose("PRODUCT", "")

        Me.RefreshDataboundObject()
    End Sub

    'callback, kun asiakaslistalla tehdään muutoksia
    Public Sub CustomersFormUpdated()
        ' Clearing the cache makes the next reads come from the database. Child sales order forms
        ' and the current record are then reloaded so changed customer data appears.
        CType(DataContext, DatabaseDataContext).ClearContextCache()
        Me.UpdateChildSalesOrderForms()
        Me.MyKeyListIndexChanged()
    End Sub

    ''' <summary>
    ''' Does the same as CustomersFormUpdated, after changes in the product list.
    ''' </summary>
    Public Sub ProductsFormUpdated()
        CType(DataContext, DatabaseDataContext).ClearContextCache()
        Me.UpdateChildSalesOrderForms()
        Me.MyKeyListIndexChanged()
    End Sub

    Private Sub UpdateChildSalesOrderForms()
        'tyhjennetään datacontext cache koska avaamalla tilauslistalta tilaus tällä formilla ja kun 
        'siellä on tehty muutoksia asiakkaan tietoihin ennen sen tallentamista, niin linq olettaa 
        'tietokannan olevan sama kuin kontekstin ja tietokannan sijaan näyttää kontekstin sisällön
        For Each oChildForm As fSalesOrder In ChildSalesOrderForms

            ' Entries that are Nothing or disposed are skipped; they stay in the list.
            If Not IsNothing(oChildForm) AndAlso Not oChildForm.IsDisposed Then
                CType(oChildForm.DataContext, DatabaseDataContext).ClearContextCache()
                oChildForm.MyKeyListIndexChanged()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike the delivery and order buttons, this one also updates e-invoice data and the due date
    ''' through UserChoseInvoiceCustomer before refreshing.
    ''' </summary>
    Private Sub btnInvoiceCustomer_Click(sender As Object, e As EventArgs) Handles btnInvoiceCustomer.Click

        Dim f As New fChooseCustomer(Me.DataboundObject, DataContext)
        f.Choose("INVOICECUSTOMER", "")
        UserChoseInvoiceCustomer()

        Me.RefreshDataboundObject()

    End Sub

    Private Sub btnDeliveryCustomer_Click(sender As Object, e As EventArgs) Handles btnDeliveryCustomer.Click

        Dim f As New fChooseCustomer(Me.DataboundObject, DataContext)
        f.Choose("DELIVERYCUSTOMER", "")

        Me.RefreshDataboundObject()

    End Sub

    Private Sub btnOrderCustomer_Click(sender As Object, e As EventArgs) Handles btnOrderCustomer.Click

        Dim f As New fChooseCustomer(Me.DataboundObject, DataContext)
        f.Choose("ORDERCUSTOMER", "")

        Me.RefreshDataboundObject()

    End Sub
    Public Sub RefreshDataboundObject()
        If IsNothing(Me.DataboundObject) Then Exit Sub

        Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)
        ' KeepChanges overwrites only properties the user has not changed, so edits in progress
        ' survive the reload.
        DataContext.Refresh(RefreshMode.KeepChanges, oInvoice)
        BindData(oInvoice)
        UpdateDataBindings()
    End Sub
    ''' <summary>
    ''' This works only in Edit mode, and not while a record is being shown. If the combo value does
    ''' not convert, the term number becomes 0, and if no term matches, neither the invoice nor the
    ''' due date changes.
    ''' </summary>
    Public Sub DueDateNeedsChanging()
        If Me.FormMode = enmFormMode.Edit AndAlso Not m_bBinding Then

            'oninko laskun eräpäivää muutettava?
            Dim nPaymentTermNumber As Integer = Conversions.ConvInt(comPaymentTerm.SelectedValue, 0)

            'mikä on laskunsaajan maksuehto
            Dim oPaymentTerm As PaymentTerm = (From p As PaymentTerm In CType(DataContext, DatabaseDataContext).PaymentTerms
                   Where p.PaymentTermNumber = nPaymentTermNumber).FirstOrDefault

            If Not IsNothing(oPaymentTerm) Then
                'laskun maksuehto
                If Not IsNothing(Me.DataboundObject) AndAlso TypeOf (Me.DataboundObject) Is Invoice Then
                    Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)
                    oInvoice.PaymentTermNumber = nPaymentTermNumber
                End If

                comPaymentTerm.Focus()

                'pakotettava bindingsource updatoitumaan, jotta laskun erÃ¤pÄivÄ-kontrollin arvoa saadaan muutettua taustalla
                dtInvoiceDueDate.Value = dtInvoiceDate.Value.AddDays(oPaymentTerm.PaymentTermDays)
                ' Example: a payment term of 14 days sets the due date 14 days after the invoice
                ' date. The picker is set in code, so WriteValue pushes the value into the bound
                ' invoice property right away.
                For Each oBinding As Windows.Forms.Binding In dtInvoiceDueDate.DataBindings

                    oBinding.WriteValue()

                Next

            End If
        End If
    End Sub
    ''' <summary>
    ''' SelectionChangeCommitted fires for a user's selection but not when binding sets the value,
    ''' so loading a record does not change its due date.
    ''' </summary>
    Private Sub comPaymentTerm_SelectedValueChanged(sender As Object, e As EventArgs) Handles comPaymentTerm.SelectionChangeCommitted
        DueDateNeedsChanging()
    End Sub
    ''' <summary>
    ''' The bindings are written first so the new invoice date is already on the invoice when the
    ''' due date is derived from it.
    ''' </summary>
    Private Sub dtInvoiceDate_SelectedValueChanged(sender As Object, e As EventArgs) Handles dtInvoiceDate.ValueChanged
        'touch all bindings that way current value is written immediately in field 
        'if not, changing form will eat the latest keypress

        For Each oBinding As Windows.Forms.Binding In dtInvoiceDate.DataBindings

            oBinding.WriteValue()

        Next
        DueDateNeedsChanging()
    End Sub
    Private Sub mnuPayments_Click(sender As Object, e As EventArgs) Handles mnuPayments.Click
        If IsNothing(Me.DataboundObject) Then Exit Sub

        Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)

        ' The payments dialog is modal; its ChildFormUpdated event reloads the invoice's payments
        ' through InvoicePaymentsFormUpdated.
        Dim f As New fInvoicePayments(oInvoice, DataContext)
        AddHandler f.ChildFormUpdated, AddressOf InvoicePaymentsFormUpdated
        f.ShowDialog()
    End Sub
    Private Sub InvoicePaymentsFormUpdated()
        If IsNothing(Me.DataboundObject) Then Exit Sub


        'kun muutoksia oli tehty rivilistalla ja tallennettu sen päivitys ennen kuin oli päivittänyt lomakkeen sisällön
        'eli kutsunut InvoiceRowsFormUpdated,
        'ja lomake ei ole uusi, rivit lisätään laskun riveihin sen sijaan että tyhjennettäisiin lista ensin, ja näin saadaan
        'duplikaattirivit. Tämä siksi että kun valitaan kopioitu tai valmis lasku ja palataan list formille, lomakkeen lasku
        'lista on tyhjä ja avattaessa lomake datacontextin laskun riveistä haetaan rivit

        Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)


        ' The payment list is rebuilt from the context query for this invoice number instead of
        ' being appended to, then Recalculate runs before the refresh shows the new totals.
        oInvoice.InvoicePayments.Clear()

        oInvoice.InvoicePayments.AddRange((From p As InvoicePayment In CType(DataContext, DatabaseDataContext).InvoicePayments _
                                               Where p.InvoiceNumber = oInvoice.InvoiceNumber))

        oInvoice.Recalculate()

        Me.RefreshDataboundObject()

    End Sub

    Private Sub mnuPrintOpenInvoices_Click(sender As Object, e As EventArgs) Handles mnuPrintOpenInvoices.Click
        Dim f As New fPrintOpenInvoices(DataContext)
        f.Show()
    End Sub
    Private Sub mnuPrintPayments_Click(sender As Object, e As EventArgs) Handles mnuPrintPayments.Click
        Dim f As New fPrintInvoicePayments(DataContext)
        f.Show()
    End Sub
    Private Sub mnuPaymentRegistration_Click(sender As Object, e As EventArgs) Handles mnuPaymentRegistration.Click
        If IsNothing(Me.DataboundObject) Then Exit Sub

        Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)

        Dim f As New fOpenInvoicePayments(oInvoice, DataContext)

        AddHandler f.ChildFormUpdated, AddressOf OpenInvoicePaymentsFormUpdated
        f.ShowDialog()

    End Sub
    Private Sub OpenInvoicePaymentsFormUpdated()
        If IsNothing(Me.DataboundObject) Then Exit Sub

        'lisätty kontekstin päivitys tänne, koska refresh data bound object ei päivitä tämän laskun luottoraja sarakkeita näytöltä,
        'jotka tulevat view:stä v_openinvoice eli ne päivittyvät vain kun kutsutaan DataContext.Refresh(RefreshMode.StoreChanges, oView) 
        'joka tapahtuu kun kontextin taulu palautetaan tietokannasta, eli jos laskun allaolevalle menulle aktivoidaan uusi kontexti mikä ei 
        'päivitä laskua
        Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)
        ' The form switches to a recreated DataContext, and MyKeyListIndexChanged loads the
        ' current record into it, so values coming from v_openinvoice are read again.
        Me.DataContext = CType(DataContext, DatabaseDataContext).RecreateDatacontext(False)

        Me.MyKeyListIndexChanged()


    End Sub

    Private Sub mnuPrintInvoiceDiary_Click(sender As Object, e As EventArgs) Handles mnuPrintInvoiceDiary.Click
        Dim f As New fPrintInvoiceDiary(DataContext)
        f.Show()
    End Sub
    Protected Overrides Sub EnableControls(ByVal oControl As Control, ByVal bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)
        ' The menus are enabled exactly when the editing controls are not, so menu functions are
        ' only available outside editing.
        mnuFunctions.Enabled = Not bEnabled
        mnuPrint.Enabled = Not bEnabled
        mnuShow.Enabled = Not bEnabled

        btnInvoiceCustomer.Enabled = bEnabled
        btnDeliveryCustomer.Enabled = bEnabled
        btnInsertProduct.Enabled = bEnabled
        ' The receipt button stays enabled in both states.
        btnPrintReceipt.Enabled = True
    End Sub
    Private Sub UserChoseInvoiceCustomer()


        If Not IsNothing(Me.DataboundObject) Then

            Dim oInvoice As Invoice = CType(Me.DataboundObject, Invoice)

            ' E-invoice data is copied only when an invoice customer number is set; the customer
            ' record is read from the same context.
            If oInvoice.InvoiceCustomerNumber.HasValue Then

                'laskun eifoorvarmuuden tied halutaan laskun saajasta
                Dim oInvoiceCustomer As Customer = Customer.GetRecordByCustomerNumber(CType(DataContext, DatabaseDataContext), oInvoice.InvoiceCustomerNumber.Value)

                Invoice.SetCustomerEInvoiceInformations(oInvoice, oInvoiceCustomer)
            End If
        End If

        ' The due date is recalculated even when no invoice is bound; in that case only the picker
        ' changes.
        DueDateNeedsChanging()

    End Sub
    Private Sub txtInvoiceCustomerNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInvoiceCustomerNumber.KeyPress
        ' Enter in any form mode except None opens the chooser with the typed text as search
        ' value; e.Handled keeps the key from reaching the text box.
        If e.KeyChar = Chr(Keys.Enter) And FormMode <> enmFormMode.None Then

            Dim f As New fChooseCustomer(Me.DataboundObject, DataContext)
            f.Choose("INVOICECUSTOMER", txtInvoiceCustomerNumber.Text)
            ' Only the two invoice customer fields call UserChoseInvoiceCustomer after choosing.
            UserChoseInvoiceCustomer()
            e.Handled = True
        End If
    End Sub
    Private Sub txtInvoiceCustomerName1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInvoiceCustomerName1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And FormMode <> enmFormMode.None Then

            Dim f As New fChooseCustomer(Me.DataboundObject, DataContext)
            f.Choose("INVOICECUSTOMER", txtInvoiceCustomerName1.Text)
            UserChoseInvoiceCustomer()
            e.Handled = True
        End If
    End Sub
    Private Sub txtDeliveryCustomerNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeliveryCustomerNumber.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And FormMode <> enmFormMode.None Then

            Dim f As New fChooseCustomer(Me.DataboundObject, DataContext)
            ' Delivery customer fields only open the chooser; they do not update e-invoice data or
            ' the due date.
            f.Choose("DELIVERYCUSTOMER", txtDeliveryCustomerNumber.Text)
            e.Handled = True
        End If
    End Sub
    Private Sub txtDeliveryCustomerName1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeliveryCustomerName1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And FormMode <> enmFormMode.None Then

            Dim f As New fChooseCustomer(Me.DataboundObject, DataContext)
            f.Choose("DELIVERYCUSTOMER", txtDeliveryCustomerName1.Text)
            e.Handled = True
        End If
    End Sub
    Private Sub txtOrderCustomerNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOrderCustomerNumber.KeyPress
        If e.KeyChar = Chr(Keys.Enter) And FormMode <> enmFormMode.None Then

            Dim f As New fChooseCustomer(Me.DataboundObject, DataContext)
            ' Order customer fields behave like the delivery customer fields.
            f.Choose("ORDERCUSTOMER", txtOrderCustomerNumber.Text)
            e.Handled = True
        End If
    End Sub

End Class
