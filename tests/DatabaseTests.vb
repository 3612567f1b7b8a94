Imports System.Data.SqlClient
Imports DatabaseLib
Imports Xunit

''' <summary>The program's data layer against the SQL Server stand-in (started by .ci/run).</summary>
Public Class DatabaseTests
    ''' <summary>
    ''' Creates the invoice with one 24 % row of amount 1 per price, and runs DoSavingOperations
    ''' before SubmitChanges so the reference and totals exist when the row is inserted.
    ''' </summary>
    Private Shared Function NewInvoice(dc As DatabaseDataContext, dtDate As Date, ParamArray aRowPrices() As Decimal) As Invoice
        Dim oInvoice As Invoice = Invoice.CreateNewInvoice(dc, False)
        oInvoice.InvoiceDate = dtDate
        For Each dPrice As Decimal In aRowPrices
            oInvoice.InvoiceRows.Add(New InvoiceRow With {.InvoiceRowPrice = dPrice, .InvoiceRowAmount = 1D, .InvoiceRowTaxPercentage = 24D})
        Next
        oInvoice.DoSavingOperations(dc)
        dc.SubmitChanges()
        Return oInvoice
    End Function

    <Fact>
    Public Sub LoginCreatesTheDatabaseFromTheScriptAndASecondLoginKeepsIt()
        ' The time-stamped name means no such database exists yet, so the first login must offer
        ' to create it from the script.
        Dim strDatabase As String = "login_" & Now.ToString("HHmmssfff")
        TestDatabase.Messages.Clear()
        Assert.True(TestDatabase.Login(strDatabase))
        Assert.Equal({"Tietokantaa ei ole olemassa, luodaanko tietokanta?"}, TestDatabase.Messages.ToArray)

        Dim dc As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        ' The company row left by the creation script carries the database version number this
        ' test pins.
        Assert.Equal(252, Company.GetDefaultCompany(dc).CompanyDatabaseVersion)
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        oCustomer.CustomerName1 = "Oy Pysyvä Ab"
        dc.SubmitChanges()

        ' A second login to the same name asks nothing more and keeps the data: the customer saved
        ' above is still there and there is a single company row.
        Assert.True(TestDatabase.Login(strDatabase))
        Assert.Single(TestDatabase.Messages)
        dc = DatabaseDataContext.GetDatacontext("")
        Assert.Equal("Oy Pysyvä Ab", dc.Customers.Single(Function(c) c.CustomerNumber = oCustomer.CustomerNumber).CustomerName1)
        Assert.Equal(1, dc.Companies.Count)
    End Sub

    <Fact>
    Public Sub ACustomerIsSavedWithItsGeneratedValuesUpdatedAndRenumbered()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oCustomer As Customer = Customer.CreateNewCustomer(dc)
        oCustomer.CustomerName1 = "Asiakas Oy"
        dc.SubmitChanges()
        Dim iNumber As Integer = oCustomer.CustomerNumber

        ' A fresh context reads the row back, so CreatedDateTime is the value the database stored,
        ' checked to lie within five minutes of now.
        dc = DatabaseDataContext.GetDatacontext("")
        oCustomer = dc.Customers.Single(Function(c) c.CustomerNumber = iNumber)
        Assert.True(Math.Abs((oCustomer.CreatedDateTime - Now).TotalMinutes) < 5)
        oCustomer.CustomerName1 = "Asiakas Oyj"
        dc.SubmitChanges()

        dc = DatabaseDataContext.GetDatacontext("")
        Assert.Equal("Asiakas Oyj", dc.Customers.Single(Function(c) c.CustomerNumber = iNumber).CustomerName1)
        ' ChangeCustomerNumber moves the customer to a number 5000 higher, and a new context finds
        ' it there with its name intact.
        dc.ChangeCustomerNumber(iNumber, iNumber + 5000)
        Assert.Equal("Asiakas Oyj", DatabaseDataContext.GetDatacontext("").Customers.Single(Function(c) c.CustomerNumber = iNumber + 5000).CustomerName1)
    End Sub

    <Fact>
    Public Sub DeletingAnInvoiceDeletesItsRowsAndADuplicateKeyRaisesSqlException()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim iNumber As Integer = NewInvoice(dc, Now.Date, 10D, 20D).InvoiceNumber

        dc = DatabaseDataContext.GetDatacontext("")
        ' Deleting through cBaseLinq.Delete and submitting also removes the invoice's rows,
        ' checked by number in a fresh context.
        BaseLinqLib.cBaseLinq.Delete(dc, Invoice.GetRecordByInvoiceNumber(dc, iNumber))
        dc.SubmitChanges()
        Assert.Empty(InvoiceRow.GetAllRecordsByInvoiceNumber(DatabaseDataContext.GetDatacontext(""), iNumber))

        Dim iExisting As Integer = NewInvoice(dc, Now.Date, 5D).InvoiceNumber
        dc = DatabaseDataContext.GetDatacontext("")
        ' A new invoice in a fresh context given a number already stored makes SubmitChanges throw
        ' the server's duplicate-key SqlException.
        Dim oDuplicate As Invoice = Invoice.CreateNewInvoice(dc, False)
        oDuplicate.InvoiceNumber = iExisting
        Dim ex As SqlException = Assert.Throws(Of SqlException)(Sub() dc.SubmitChanges())
        Assert.Contains("duplicate", ex.Message.ToLower)
    End Sub

    <Fact>
    Public Sub ChangeInvoiceNumberMovesTheRowsAndPayments()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oInvoice As Invoice = NewInvoice(dc, Now.Date, 100D)
        Invoice.DoInvoicePayment(oInvoice, "FI2112345600000785", Now.Date, 50D, 0D, 0D, dc)
        dc.SubmitChanges()
        Dim iOld As Integer = oInvoice.InvoiceNumber, iNew As Integer = iOld + 90000

        ' ChangeInvoiceNumber reports success with True; the old number then finds nothing and the
        ' row and the 50 payment hang under the new number.
        Assert.True(Invoice.ChangeInvoiceNumber(DatabaseDataContext.GetDatacontext(""), iOld, iNew))

        dc = DatabaseDataContext.GetDatacontext("")
        Assert.Null(Invoice.GetRecordByInvoiceNumber(dc, iOld))
        Dim oMoved As Invoice = Invoice.GetRecordByInvoiceNumber(dc, iNew)
        Assert.Equal(100D, Assert.Single(oMoved.InvoiceRows).InvoiceRowPrice)
        Assert.Equal(50D, Assert.Single(oMoved.InvoicePayments).InvoicePaymentSum)
    End Sub

    <Fact>
    Public Sub OpenInvoicesOnADateLeaveOutThoseNotYetMadeAndThoseAlreadyPaid()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        ' The first invoice is paid in full (100 at 24 % is 124) ten days after its date; the
        ' second is dated after the first report date.
        Dim oPaid As Invoice = NewInvoice(dc, #1/10/2020#, 100D)
        Invoice.DoInvoicePayment(oPaid, "FI2112345600000785", #1/20/2020#, 124D, 0D, 0D, dc)
        dc.SubmitChanges()
        Dim iLater As Integer = NewInvoice(dc, #2/1/2020#, 10D).InvoiceNumber

        ' Between the invoice date and the payment date the first invoice is open, and the later
        ' invoice does not exist yet on that date.
        dc.CalculateOpenInvoices(#1/15/2020#)
        Dim lstOpen As List(Of Integer) = dc.ExecuteQuery(Of Integer)("SELECT InvoiceNumber FROM dbo.v_openinvoices_report").ToList
        Assert.Contains(oPaid.InvoiceNumber, lstOpen)
        Assert.DoesNotContain(iLater, lstOpen)

        ' After the payment date the paid invoice drops out, and the later invoice, now dated
        ' before the report date, is open.
        dc.CalculateOpenInvoices(#2/15/2020#)
        lstOpen = dc.ExecuteQuery(Of Integer)("SELECT InvoiceNumber FROM dbo.v_openinvoices_report").ToList
        Assert.DoesNotContain(oPaid.InvoiceNumber, lstOpen)
        Assert.Contains(iLater, lstOpen)
    End Sub

    <Fact>
    Public Sub ProductGroupHierarchyPutsAGrandchildOnLevelTwo()
        Dim dc As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oParent As ProductGroup = ProductGroup.CreateNewProductGroup(dc, Nothing)
        dc.SubmitChanges()
        Dim oChild As ProductGroup = ProductGroup.CreateNewProductGroup(dc, Nothing)
        oChild.ParentProductGroupNumber = oParent.ProductGroupNumber
        dc.SubmitChanges()
        Dim oGrandchild As ProductGroup = ProductGroup.CreateNewProductGroup(dc, Nothing)
        oGrandchild.ParentProductGroupNumber = oChild.ProductGroupNumber
        dc.SubmitChanges()

        ' The view pairs a base group with the groups below it; the grandchild, two steps below
        ' its base, is on level 2.
        Dim oRow As v_ProductGroups_Hierarchy = DatabaseDataContext.GetDatacontext("").v_ProductGroups_Hierarchies.Single(Function(h) h.BaseProductGroupNumber = oParent.ProductGroupNumber AndAlso h.ProductGroupNumber = oGrandchild.ProductGroupNumber)
        Assert.Equal(2, oRow.ProductGroupLevel)
    End Sub
End Class
