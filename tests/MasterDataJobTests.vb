Imports System.Windows.Forms
Imports DatabaseLib
Imports Perhonen
Imports Xunit

' The master-data jobs: customers, members, products and product groups, through the forms the
' main window opens. They run against the SQL Server stand-in and need a display (xvfb-run).
Public Class MasterDataJobTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fi-FI")
    End Sub

    ''' <summary>Clicks the toolbar button or menu item of that name, as the user does.</summary>
    Private Shared Sub Click(oForm As Form, strName As String)
        Dim lstItems As New List(Of ToolStripItem)
        Dim oAdd As Action(Of ToolStripItemCollection) = Nothing
        oAdd = Sub(items)
                   For Each oItem As ToolStripItem In items
                       lstItems.Add(oItem)
                       If TypeOf oItem Is ToolStripDropDownItem Then oAdd(CType(oItem, ToolStripDropDownItem).DropDownItems)
                   Next
               End Sub
        For Each oStrip As ToolStrip In AllControls(oForm).OfType(Of ToolStrip)()
            oAdd(oStrip.Items)
        Next
        lstItems.First(Function(i) i.Name = strName).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function AllControls(oParent As Control) As IEnumerable(Of Control)
        Return oParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Runs the action; the first dialog of type T that it shows is handed to oAnswer (T = Form: an InputBox).</summary>
    Private Shared Sub OnDialog(Of T As Form)(oAnswer As Action(Of T), oAction As Action)
        Dim bAnswered As Boolean = False
        Using oTimer As New Timer With {.Interval = 50}
            AddHandler oTimer.Tick,
                Sub()
                    Dim oDialog As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso (GetType(T) IsNot GetType(Form) OrElse f.GetType Is GetType(Form)))
                    If Not bAnswered AndAlso oDialog IsNot Nothing Then
                        bAnswered = True
                        oAnswer(oDialog)
                    End If
                End Sub
            oTimer.Start()
            oAction()
        End Using
        Assert.True(bAnswered, GetType(T).Name & " was not shown")
    End Sub

    ''' <summary>Answers the InputBox that the action opens with the text.</summary>
    Private Shared Sub AnswerInputBox(strAnswer As String, oAction As Action)
        OnDialog(Of Form)(Sub(f)
                              f.Controls.OfType(Of TextBox).Single.Text = strAnswer
                              CType(f.AcceptButton, Button).PerformClick()
                          End Sub, oAction)
    End Sub

    ''' <summary>Types the text into the form's text box of that name, as the user does (the field has the focus).</summary>
    Private Shared Sub Type(oForm As Control, strName As String, strText As String)
        Dim txt As TextBox = FindControl(Of TextBox)(oForm, strName)
        txt.Focus()
        txt.Text = strText
    End Sub

    ''' <summary>Clicks the form's button of that name, as the user does (the button takes the focus).</summary>
    Private Shared Sub Press(oForm As Control, strName As String)
        Dim btn As Button = FindControl(Of Button)(oForm, strName)
        btn.Focus()
        btn.PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Fresh() As DatabaseDataContext
        Return DatabaseDataContext.GetDatacontext("")
    End Function

    Private Shared Function NewCustomer(strName As String) As Customer
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        oCustomer.CustomerName1 = strName
        dc.SubmitChanges()
        Return oCustomer
    End Function

    ''' <summary>An fCustomer shown on the given customer.</summary>
    Private Shared Function ShowCustomer(iNumber As Integer) As fCustomer
        Dim oForm As New fCustomer
        oForm.Show()
        oForm.Keylist.ScrollToValue(iNumber)
        Application.DoEvents()
        Assert.Equal(iNumber, CType(oForm.DataboundObject, Customer).CustomerNumber)
        Return oForm
    End Function

    <Fact>
    Public Sub CustomerIsCreatedEditedUnderALockAndDeleted()
        TestDatabase.SharedContext()
        Dim iNumber As Integer
        Using oForm As New fCustomer
            oForm.Show()
            Click(oForm, "btnNew")
            iNumber = CType(oForm.DataboundObject, Customer).CustomerNumber
            FindControl(Of TextBox)(oForm, "txtCustomerName1").Text = "Uusi Asiakas Oy"
            Click(oForm, "btnSave")
            Assert.Equal("Uusi Asiakas Oy", Customer.GetRecordByCustomerNumber(Fresh(), iNumber).CustomerName1)

            ' Editing locks the customer: a second window is told who holds it and stays in view.
            Click(oForm, "btnEdit")
            Assert.NotNull(Customer.GetRecordByCustomerNumber(Fresh(), iNumber).EditUser)
            Using oOther As fCustomer = ShowCustomer(iNumber)
                OnDialog(Of fEditConflict)(Sub(f) Press(f, "btnCancel"), Sub() Click(oOther, "btnEdit"))
                Assert.Equal(Base.fBaseMainForm.enmFormMode.View, oOther.FormMode)
            End Using
            Type(oForm, "txtCustomerName1", "Muutettu Oy")
            Click(oForm, "btnSave")
            Dim oSaved As Customer = Customer.GetRecordByCustomerNumber(Fresh(), iNumber)
            Assert.Equal("Muutettu Oy", oSaved.CustomerName1)
            Assert.Null(oSaved.EditUser)

            TestDatabase.AnswerMessageBoxes(Function()
                                                Click(oForm, "btnDelete")
                                                Return True
                                            End Function, DialogResult.OK)
            Assert.Null(Customer.GetRecordByCustomerNumber(Fresh(), iNumber))
        End Using
    End Sub

    <Fact>
    Public Sub TickedCustomerPropertiesAreSavedWithTheCustomer()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        If DatabaseLib.Properties.GetRecordByPropertyNumber(dc, 9101) Is Nothing Then
            dc.GetTable(Of DatabaseLib.Properties).InsertOnSubmit(New DatabaseLib.Properties With {.PropertyNumber = 9101, .PropertyDescription = "Kanta-asiakas", .PropertyShowInCustomer = True})
            dc.SubmitChanges()
        End If
        Dim oCustomer As Customer = NewCustomer("Ominaisuus Oy")
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Click(oForm, "btnEdit")
            Dim chklst As CheckedListBox = FindControl(Of CheckedListBox)(oForm, "chklstCustomerProperties")
            chklst.SetItemChecked(chklst.Items.IndexOf(chklst.Items.Cast(Of v_CustomerProperty).Single(Function(p) p.PropertyNumber = 9101)), True)
            Click(oForm, "btnSave")
        End Using
        Assert.True(v_CustomerProperty.GetAllRecordsByCUSTOMERID(Fresh(), oCustomer.CustomerNumber).Single(Function(p) p.PropertyNumber = 9101).PropertyIsSelected)
    End Sub

    <Fact>
    Public Sub CustomerSearchAndListShowTheCustomersFound()
        Dim strName As String = "Hakutesti " & Now.Ticks
        Dim oCustomer As Customer = NewCustomer(strName)
        Using oForm As New fCustomer
            oForm.Show()
            OnDialog(Of fSearchCustomer)(Sub(f)
                                             AllControls(f).OfType(Of TextBox).Single(Function(t) TypeOf t.Tag Is SearchFormCondition AndAlso CType(t.Tag, SearchFormCondition).SearchFormConditionLabelText = "Nimi").Text = strName
                                             Press(f, "btnOK")
                                         End Sub, Sub() Click(oForm, "btnSearch"))
            Assert.Equal(oCustomer.CustomerNumber, CType(oForm.DataboundObject, Customer).CustomerNumber)

            Click(oForm, "btnList")
            Using oList As fListCustomer = Application.OpenForms.OfType(Of fListCustomer).Single
                Assert.Equal({oCustomer.CustomerNumber}, oList.Objects.Select(Function(c) c.CustomerNumber).ToArray)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CustomerNumberIsChangedToAFreeNumberOnly()
        Dim oCustomer As Customer = NewCustomer("Numero Oy")
        Dim oTaken As Customer = NewCustomer("Varattu Oy")
        Dim iNew As Integer = oTaken.CustomerNumber + 1000
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            TestDatabase.AnswerMessageBoxes(Function()
                                                AnswerInputBox(CStr(oTaken.CustomerNumber), Sub() Click(oForm, "mnuChangeCustomerNumber"))
                                                Return True
                                            End Function)
            Assert.Equal("Numero Oy", Customer.GetRecordByCustomerNumber(Fresh(), oCustomer.CustomerNumber).CustomerName1)

            AnswerInputBox(CStr(iNew), Sub() Click(oForm, "mnuChangeCustomerNumber"))
            Assert.Equal(iNew, CType(oForm.DataboundObject, Customer).CustomerNumber)
        End Using
        Assert.Equal("Numero Oy", Customer.GetRecordByCustomerNumber(Fresh(), iNew).CustomerName1)
        Assert.Null(Customer.GetRecordByCustomerNumber(Fresh(), oCustomer.CustomerNumber))
    End Sub

    <Fact>
    Public Sub CustomerEInvoiceDataIsPrefilledAndSavedWithTheCustomer()
        Dim oCustomer As Customer = NewCustomer("Verkkolasku Oy")
        Using oForm As fCustomer = ShowCustomer(oCustomer.CustomerNumber)
            Click(oForm, "btnEdit")
            OnDialog(Of fCustomerEInvoiceSettings)(Sub(f)
                                                       Assert.Equal("Verkkolasku Oy", FindControl(Of TextBox)(f, "txtCustomerName").Text)
                                                       Type(f, "TextBox2", "003712345678")
                                                       Press(f, "btnSave")
                                                   End Sub, Sub() Press(oForm, "btnEInvoiceInformation"))
            Click(oForm, "btnSave")
        End Using
        Dim oSaved As Customer = Customer.GetRecordByCustomerNumber(Fresh(), oCustomer.CustomerNumber)
        Assert.Equal("Verkkolasku Oy", oSaved.CustomerEInvoiceName)
        Assert.Equal("003712345678", oSaved.CustomerEInvoiceOVT)
    End Sub

End Class
