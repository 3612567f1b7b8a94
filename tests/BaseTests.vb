Imports System.Windows.Forms
Imports DatabaseLib
Imports Xunit

' The forms here need a display (the run is wrapped in xvfb-run).
Public Class BaseTests

    ''' <summary>
    ''' The constructor runs before every test, because xUnit creates a new instance of the class
    ''' for each one. Setting the fi-FI culture makes amounts parse and print with a comma as the
    ''' decimal separator. So 12.5D is expected to show as "12,50", and the text "2,5" reads back as
    ''' 2.5.
    ''' </summary>
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fi-FI")
    End Sub

    <Fact>
    Public Sub CustomerIsBoundToTheFormsTextBoxesAndEditsGoBack()
        Using oForm As New Base.fBaseForm
            ' The bracketed tag names the class and property to bind. txtName sits inside pnlInner
            ' rather than directly in oForm.Controls, so its binding shows that DatabindControls
            ' walks nested containers.
            Dim txtName As New TextBox With {.Tag = "[Customer.CustomerName1]"}
            ' The second bracket makes this box display-only. The checks after the edits expect
            ' CustomerNumber to stay 12 even though "99" was typed into the box.
            Dim txtNumber As New TextBox With {.Tag = "[Customer.CustomerNumber][readonly]"}
            Dim pnlInner As New Panel
            pnlInner.Controls.Add(txtName)
            oForm.Controls.Add(pnlInner)
            oForm.Controls.Add(txtNumber)
            Dim oCustomer As New Customer With {.CustomerName1 = "Acme Oy", .CustomerNumber = 12}
            ' The middle argument is Nothing in every call in this file. The third argument is the
            ' object whose properties fill the tagged controls.
            oForm.DatabindControls(oForm.Controls, Nothing, oCustomer)
            ' The Text assertions are only made after the form is shown and its pending messages
            ' are processed by DoEvents.
            oForm.Show()
            Application.DoEvents()
            Assert.Equal("Acme Oy", txtName.Text)
            Assert.Equal("12", txtNumber.Text)

            ' Leaving the fields, as the save button does, writes them back; a read-only one is
            ' only shown.
            txtName.Focus()
            txtName.Text = "Uusi Oy"
            txtNumber.Focus()
            txtNumber.Text = "99"
            ' FixToolstripFocus is called where the save button would be. The test expects the
            ' edits made so far to reach oCustomer after this call, for the editable box only.
            oForm.FixToolstripFocus()
            Application.DoEvents()
            Assert.Equal("Uusi Oy", oCustomer.CustomerName1)
            Assert.Equal(12, oCustomer.CustomerNumber)

            ' Undo puts values back on the object and resets the cached binding sources.
            oCustomer.CustomerName1 = "Palautettu Oy"
            ' The property is changed in code, not through the box, and the test expects the box
            ' to show the new value only after this call.
            oForm.UpdateDataBindings()
            Assert.Equal("Palautettu Oy", txtName.Text)

            ' The next record reuses the same bindings.
            oForm.DatabindControls(oForm.Controls, Nothing, New Customer With {.CustomerName1 = "Toinen Oy", .CustomerNumber = 13})
            Assert.Equal("Toinen Oy", txtName.Text)
            Assert.Equal("13", txtNumber.Text)
            ' Windows Forms refuses a second binding to the same control property. A count of 1
            ' after rebinding to a new Customer therefore shows that the existing binding was
            ' reused and pointed at the new object.
            Assert.Equal(1, txtName.DataBindings.Count)
        End Using
    End Sub

    <Fact>
    Public Sub BoundAmountsDatesAndChoicesConvertBothWays()
        Using oForm As New Base.fBaseForm
            Dim txtPrice As New TextBox With {.Tag = "[product.ProductPrice]"}
            ' The checks below expect this tag to give no binding at all. The price tag above
            ' still binds even though its class name is written in lower case.
            Dim txtOther As New TextBox With {.Tag = "[Product.ProductTax]"}
            oForm.Controls.Add(txtPrice)
            oForm.Controls.Add(txtOther)
            Dim oProduct As New Product With {.ProductPrice = 12.5D}
            ' This first call binds only the two product boxes. The combo and the picker are added
            ' after it, so the second call with a Customer must leave the price binding on
            ' oProduct: the later price edits still land on oProduct.
            oForm.DatabindControls(oForm.Controls, Nothing, oProduct)

            Dim cmbTerm As New ComboBox With {.Tag = "[Customer.PaymentTermNumber]"}
            ' With ShowCheckBox the picker can stand for a missing date. Unchecking it later is
            ' expected to write Nothing to the nullable property.
            Dim dtChecked As New DateTimePicker With {.Tag = "[Customer.CustomerInformationChecked]", .ShowCheckBox = True}
            oForm.Controls.Add(cmbTerm)
            oForm.Controls.Add(dtChecked)
            oForm.Show()
            Dim lstTerms As New List(Of ControlLib.ComboBoxItem)
            lstTerms.Add(New ControlLib.ComboBoxItem With {.ValueMember = 1, .DisplayMember = "14 pv"})
            lstTerms.Add(New ControlLib.ComboBoxItem With {.ValueMember = 2, .DisplayMember = "30 pv"})
            ' The items are loaded before the Customer is bound. PaymentTermNumber 2 can then
            ' match the item whose ValueMember is 2, and the combo shows that item's display text.
            ControlLib.ComboBoxController.SetComboBoxItemComboBox(cmbTerm, lstTerms)
            ' A VB date literal is always month/day/year whatever the culture, so this is January
            ' 2, 2021.
            Dim oCustomer As New Customer With {.PaymentTermNumber = 2, .CustomerInformationChecked = #1/2/2021#}
            oForm.DatabindControls(oForm.Controls, Nothing, oCustomer)
            Application.DoEvents()

            Assert.Equal("12,50", txtPrice.Text)
            Assert.Equal(0, txtOther.DataBindings.Count)
            Assert.Equal("30 pv", cmbTerm.Text)
            ' Value.Date drops any time part the picker carries, so only the day is compared.
            Assert.Equal(#1/2/2021#, dtChecked.Value.Date)

            txtPrice.Focus()
            ' Moving focus to cmbTerm validates txtPrice. Under fi-FI, "13,75" parses as 13.75 and
            ' is written to oProduct.
            txtPrice.Text = "13,75"
            cmbTerm.Focus()
            Application.DoEvents()
            Assert.Equal(13.75D, oProduct.ProductPrice)

            ' Text that is no amount is refused and keeps the field; an empty one clears the value.
            txtPrice.Focus()
            txtPrice.Text = "abc"
            cmbTerm.Focus()
            Application.DoEvents()
            ' The box still has focus, which shows that validation cancelled the focus move. The
            ' earlier value 13.75 stays on the object.
            Assert.True(txtPrice.Focused)
            Assert.Equal(13.75D, oProduct.ProductPrice)
            txtPrice.Text = ""
            cmbTerm.Focus()
            Application.DoEvents()
            ' An empty box writes Nothing, so ProductPrice holds no amount rather than 0.
            Assert.Null(oProduct.ProductPrice)

            cmbTerm.SelectedIndex = 0
            ' WriteValue pushes the current selection to the object at once, without waiting for
            ' validation. Index 0 is the item with ValueMember 1.
            cmbTerm.DataBindings(0).WriteValue()
            Assert.Equal(1, oCustomer.PaymentTermNumber)
            dtChecked.Checked = False
            ' Writing the unchecked picker sets the nullable date to Nothing rather than to the
            ' picker's displayed date.
            dtChecked.DataBindings(0).WriteValue()
            Assert.Null(oCustomer.CustomerInformationChecked)
        End Using
    End Sub

    <Fact>
    Public Sub FormKeepsSavedFieldsAndComboHistoryForTheNextTime()
        ' Both forms use the same Name, and each control's name matches its counterpart in the
        ' second form. The second form is expected to find what the first form stored. #SAVE#
        ' keeps a control's text, and #SAVEITEMS# also keeps a combo's item list.
        Using oForm As New Base.fBaseForm With {.Name = "fBaseTestsSettings"}
            oForm.Controls.Add(New TextBox With {.Name = "txtSaved", .Tag = "#SAVE#", .Text = "Muistettu"})
            Dim cmbHistory As New ComboBox With {.Name = "cmbHistory", .Tag = "#SAVE# #SAVEITEMS#"}
            cmbHistory.Items.AddRange({"A", "B"})
            oForm.Controls.Add(cmbHistory)
            oForm.Show()
            ' "B" is chosen from the items A, B. The second form expects the items in the order B,
            ' A, with the current text moved to the front, and B shown again.
            cmbHistory.Text = "B"
            ' Everything is expected to be stored by the time the first form closes, because the
            ' second form reads it when it is shown.
            oForm.Close()
        End Using

        Using oForm As New Base.fBaseForm With {.Name = "fBaseTestsSettings"}
            Dim txtSaved As New TextBox With {.Name = "txtSaved", .Tag = "#SAVE#"}
            Dim cmbHistory As New ComboBox With {.Name = "cmbHistory", .Tag = "#SAVE# #SAVEITEMS#"}
            oForm.Controls.Add(txtSaved)
            oForm.Controls.Add(cmbHistory)
            oForm.Show()
            ' txtSaved starts empty in this form, so the text can only come from what the first
            ' form stored.
            Assert.Equal("Muistettu", txtSaved.Text)
            Assert.Equal({"B", "A"}, cmbHistory.Items.Cast(Of String)())
            Assert.Equal("B", cmbHistory.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FinalizerOfAClosedDialogLaysOutNoForm()
        ' The call is made for its effect on the shared database; the returned context is not
        ' kept.
        TestDatabase.SharedContext()
        Using oMain As New Perhonen.fSolvezaMain
            oMain.Show()
            Application.DoEvents()
            Dim oSeller As Form = Nothing
            ' A seller added and deleted: the delete question is a message box that the dialog owns.
            OnDialog(Of Perhonen.fSeller)(Sub(f)
                                              ' The seller dialog is kept in oSeller so the test
                                              ' can reach it after it has been closed.
                                              oSeller = f
                                              Click(f, "btnNew")
                                              Click(f, "btnSave")
                                              TestDatabase.AnswerMessageBoxes(Function()
                                                                                  Click(f, "btnDelete")
                                                                                  Return True
                                                                              End Function, DialogResult.OK)
                                              f.Close()
                                          End Sub, Sub() Click(oMain, "mnuSellers"))

            ' The program leaves the dialog undisposed. Mono keeps it reachable until the program
            ' ends, when its finalizer runs on the finalizer's own thread, as here.
            Dim oProgramThread As Threading.Thread = Threading.Thread.CurrentThread
            Dim lstLaidOut As New List(Of String)
            For Each oForm As Form In {oMain, oSeller}
                ' Only layouts raised on a thread other than the test's own thread are recorded.
                ' Normal layout during use is ignored, so any entry means the finalizer laid out a
                ' form.
                AddHandler oForm.Layout, Sub(sender, e) If Threading.Thread.CurrentThread IsNot oProgramThread Then lstLaidOut.Add(CType(sender, Form).Name)
            Next
            ' Component.Finalize is protected, so it is reached through reflection with NonPublic
            ' and Instance. Join waits for it to finish before lstLaidOut is checked.
            Dim oFinalizer As New Threading.Thread(Sub() GetType(System.ComponentModel.Component).GetMethod("Finalize", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oSeller, Nothing))
            oFinalizer.Start()
            oFinalizer.Join()
            Assert.Empty(lstLaidOut)
        End Using
    End Sub

    <Fact>
    Public Sub XmlImportCutsTextToTheColumnLength()
        Dim oInvoice As Object = New Invoice With {.InvoiceCustomerName1 = "Vanha"}
        Dim oProperty As Reflection.PropertyInfo = GetType(Invoice).GetProperty("InvoiceCustomerName1")

        ' A 60-character value is expected to be cut to 50 characters, and the call returns True.
        Assert.True(Base.GeneralImporterXML(Of Invoice).SetValueToFieldInfo(oProperty, oInvoice, New String("x"c, 60)))
        Assert.Equal(New String("x"c, 50), CType(oInvoice, Invoice).InvoiceCustomerName1)
        ' Setting the same 50 characters that the property already holds returns False.
        Assert.False(Base.GeneralImporterXML(Of Invoice).SetValueToFieldInfo(oProperty, oInvoice, New String("x"c, 50)))
    End Sub

    <Fact>
    Public Sub XmlImportOfOneFileWithSeveralInvoicesReportsProgressUpToAHundred()
        ' Ticks in the file name keep repeated runs from reusing one temp file.
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "LASKU_" & Now.Ticks & ".xml")
        IO.File.WriteAllText(strFile, "<Laskut><Invoice><InvoiceCustomerName1>A</InvoiceCustomerName1></Invoice><Invoice><InvoiceCustomerName1>B</InvoiceCustomerName1></Invoice></Laskut>")
        Dim oImporter As New Base.GeneralImporterXML(Of Invoice)(TestDatabase.SharedContext())
        Dim lstProgress As New List(Of Integer)
        ' Two records are expected to give three reports: 0 at the start, then 1 of 2 records = 50
        ' and 2 of 2 records = 100.
        AddHandler oImporter.oBackGroundWorker.ProgressChanged, Sub(sender, e) lstProgress.Add(e.ProgressPercentage)
        Assert.Equal(2, oImporter.ReadData(New List(Of String) From {strFile}).Count)
        Assert.Equal({0, 50, 100}, lstProgress.ToArray)
    End Sub

    ''' <summary>A record without a key field, which the XML import takes when AlwaysInsertAsNew is set.</summary>
    Public Class KeylessRecord
        Implements iXMLImportable
        ''' <summary>
        ''' The import fills this property from the Note element of the same name.
        ''' </summary>
        Friend Property Note As String
        Public Function GetRowObjectType() As Type Implements iXMLImportable.GetRowObjectType
            Return Nothing
        End Function
        Public Function GetRowObjectPKFieldName() As String Implements iXMLImportable.GetRowObjectPKFieldName
            Return ""
        End Function
        ''' <summary>
        ''' Nothing is kept here; the test reads the records from the list that ReadData returns.
        ''' </summary>
        Public Sub AddImportedRow(oRowObject As Object) Implements iXMLImportable.AddImportedRow
        End Sub
    End Class

    <Fact>
    Public Sub XmlImportInsertsRecordsWithoutAKeyWhenAlwaysInsertingAsNew()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "avaimeton" & Now.Ticks & ".xml")
        IO.File.WriteAllText(strFile, "<Tiedot><KeylessRecord><Note>Eka</Note></KeylessRecord><KeylessRecord></KeylessRecord></Tiedot>")
        Dim oImporter As New Base.GeneralImporterXML(Of KeylessRecord)(TestDatabase.SharedContext()) With {.AlwaysInsertAsNew = True}
        Dim lstRecords As List(Of Object) = oImporter.ReadData(New List(Of String) From {strFile})
        ' The second element has no Note child, so its property stays Nothing. The records come
        ' back in file order.
        Assert.Equal({"Eka", Nothing}, lstRecords.Select(Function(o) CType(o, KeylessRecord).Note).ToArray)
    End Sub

    <Fact>
    Public Sub CsvImportConvertsTextToTheFieldsType()
        Dim oProduct As New Product
        ' The text "1" converts to True for a Boolean property.
        Assert.True(Base.GeneralImporter(Of Product).SetValueToFieldInfo(GetType(Product).GetProperty("PricesIncludeTax"), oProduct, "1"))
        Assert.True(oProduct.PricesIncludeTax)
        Dim oStream As New IO.MemoryStream
        ' Any class works as the generic argument. MemoryStream.Position is a Long, so "5" is
        ' expected to convert to 5L.
        Assert.True(Base.GeneralImporter(Of IO.MemoryStream).SetValueToFieldInfo(GetType(IO.MemoryStream).GetProperty("Position"), oStream, "5"))
        Assert.Equal(5L, oStream.Position)
        Dim oTimer As New Timers.Timer
        ' Timer.Interval is a Double. "2,5" reads as 2.5 only because the constructor set the
        ' fi-FI culture.
        Assert.True(Base.GeneralImporter(Of Timers.Timer).SetValueToFieldInfo(GetType(Timers.Timer).GetProperty("Interval"), oTimer, "2,5"))
        Assert.Equal(2.5, oTimer.Interval)
    End Sub

End Class
