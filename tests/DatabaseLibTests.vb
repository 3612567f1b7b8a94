Imports System.Data.SqlClient
Imports DatabaseLib
Imports Xunit

Public Class DatabaseLibTests

    ' The program reads numbers in the Finnish format (Conversions.ConvDec turns "." into ","),
    ' so it runs under the Finnish culture, and so do these tests.
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fi-FI")
    End Sub

    Private Shared Function NewRow(dPrice As Decimal, dAmount As Decimal, dTax As Decimal) As InvoiceRow
        Dim oRow As New InvoiceRow
        oRow.InvoiceRowPrice = dPrice
        oRow.InvoiceRowAmount = dAmount
        oRow.InvoiceRowTaxPercentage = dTax
        Return oRow
    End Function

    <Fact>
    Public Sub SavingAnInvoiceSetsReferenceBarcodeTotalsAndTaxes()
        Dim oCompany As New Company With {.BankAccountIBAN = "FI21 1234 5600 0007 85"}
        Company._DefaultCompany(Nothing) = oCompany
        Dim oInvoice As New Invoice With {.InvoiceNumber = 1234, .PaymentTermNumber = 1, .InvoiceDueDate = #3/15/2024#}
        oInvoice.InvoiceRows.Add(NewRow(50D, 2D, 24D))
        oInvoice.InvoiceRows.Add(NewRow(10D, 1D, 0D))

        Dim oDataContext As System.Data.Linq.DataContext = Nothing
        oInvoice.DoSavingOperations(oDataContext)

        Assert.Equal("12344", oInvoice.InvoiceReference)
        Assert.Equal("RF08 1234 4", oInvoice.InvoiceReferenceV5)
        Assert.Equal(110D, oInvoice.InvoiceSumWithoutTaxes)
        Assert.Equal(24D, oInvoice.InvoiceSumTax)
        Assert.Equal(134D, oInvoice.InvoiceSumWithTaxes)
        ' A row at 0 % gives no tax line.
        Dim oTax As InvoiceTax = Assert.Single(oInvoice.InvoiceTaxes)
        Assert.Equal(24D, oTax.InvoiceTaxPercentage)
        Assert.Equal(24D, oTax.InvoiceTaxSum)
        Assert.Equal("5" & "2112345600000785" & "00013400" & "08" & "000000000000000012344" & "240315", oInvoice.InvoiceVirtualBarcodeVersion5)
    End Sub

    <Fact>
    Public Sub ReferenceNumberCheckDigitTenBecomesZeroAndLongNumbersAreGroupedByFive()
        Assert.Equal("550", Invoice.GenerateNewInvoiceReferenceNumber("55"))
        Assert.Equal("1 23456 78907", Invoice.GenerateNewInvoiceReferenceNumber("1234567890"))
    End Sub

    <Fact>
    Public Sub PricesWithTaxAreSplitAfterDiscountAndRoundingGoesIntoTheGrossTotalOnly()
        Dim oInvoice As New Invoice With {.PricesIncludeTax = True, .InvoiceRounding = 0.4D}
        Dim oRow As InvoiceRow = NewRow(12.4D, 10D, 24D)
        oRow.InvoiceRowDiscountPercentage = 10D
        oInvoice.InvoiceRows.Add(oRow)

        oInvoice.Recalculate()

        Assert.Equal(12.4D, oRow.InvoiceRowDiscountAmount.Value)
        Assert.Equal(90D, oRow.InvoiceRowSumWithoutTax)
        Assert.Equal(21.6D, oRow.InvoiceRowTaxSum)
        Assert.Equal(111.6D, oRow.InvoiceRowSumWithTax)
        Assert.Equal(21.6D, oInvoice.InvoiceSumTax)
        Assert.Equal(112D, oInvoice.InvoiceSumWithTaxes)
    End Sub

    <Fact>
    Public Sub PaymentsCompleteTheInvoiceOnTheLatestDateOnlyWhenTheyCoverIt()
        Dim oInvoice As New Invoice With {.InvoiceNumber = 7}
        oInvoice.InvoiceRows.Add(NewRow(100D, 1D, 24D))
        Dim oDataContext As DatabaseDataContext = Nothing

        Invoice.DoInvoicePayment(oInvoice, "FI2112345600000785", #1/10/2024#, 100D, 0D, 0D, oDataContext)
        Assert.Equal(100D, oInvoice.InvoicePaymentSum)
        Assert.Null(oInvoice.InvoicePaymentCompleteDate)

        Invoice.DoInvoicePayment(oInvoice, "FI2112345600000785", #1/20/2024#, 24D, 0D, 0D, oDataContext)
        Assert.Equal(#1/20/2024#, oInvoice.InvoicePaymentCompleteDate.Value)
    End Sub

    <Fact>
    Public Sub TruncateLongStringsCutsToTheColumnLengthAndLeavesMaxColumnsWhole()
        Dim strLong As New String("x"c, 5000)
        Dim oInvoice As New Invoice With {.InvoiceCustomerName1 = New String("a"c, 60), .InvoiceOurReference = "short", .InvoiceNotes = strLong}

        DatabaseDataContext.TruncateLongStrings(oInvoice)

        Assert.Equal(New String("a"c, 50), oInvoice.InvoiceCustomerName1)
        Assert.Equal("short", oInvoice.InvoiceOurReference)
        Assert.Equal(strLong, oInvoice.InvoiceNotes)
    End Sub

    <Fact>
    Public Sub ScriptIsSplitIntoBatchesOnGoLines()
        Dim strFile As String = IO.Path.GetTempFileName()
        Try
            IO.File.WriteAllText(strFile, "CREATE TABLE a (x int)" & vbCrLf & "GO" & vbCrLf & "INSERT INTO a VALUES (1)" & vbCrLf & "go" & vbCrLf)
            Assert.Equal({"CREATE TABLE a (x int)", vbCrLf & "INSERT INTO a VALUES (1)", vbCrLf}, DatabaseController.GetCommandsFromScript(strFile))
        Finally
            IO.File.Delete(strFile)
        End Try
        Assert.Empty(DatabaseController.GetCommandsFromScript(strFile))
    End Sub

    <Fact>
    Public Sub ConnectionStringIsReadBySqlClientWithSqlLoginOrWindowsLogin()
        Dim oSqlLogin As New SqlConnectionStringBuilder(DatabaseController.CreateDatabaseConnectionString("127.0.0.1,1433", "Perhonen", "sa", "secret"))
        Assert.Equal("127.0.0.1,1433", oSqlLogin.DataSource)
        Assert.Equal("Perhonen", oSqlLogin.InitialCatalog)
        Assert.False(oSqlLogin.IntegratedSecurity)
        Assert.Equal("sa", oSqlLogin.UserID)
        Assert.Equal("secret", oSqlLogin.Password)
        Assert.Equal(20, oSqlLogin.ConnectTimeout)

        Dim oWindowsLogin As New SqlConnectionStringBuilder(DatabaseController.CreateDatabaseConnectionString("srv", "", "ignored", ""))
        Assert.True(oWindowsLogin.IntegratedSecurity)
        Assert.Equal("", oWindowsLogin.UserID)
        Assert.Equal("", oWindowsLogin.InitialCatalog)
    End Sub

    <Fact>
    Public Sub SalesOrderIsWrittenAsErpXmlWithItsRows()
        Dim oOrder As New SalesOrder With {.SalesOrderNumber = 12, .DeliveryCustomerNumber = 501, .DeliveryCustomerName1 = "Oy Toimitus Ab",
                                           .SellerNumber = 3, .PaymentTermNumber = 2, .SalesOrderDate = #5/2/2024#, .SalesOrderDeliveryDate = #5/9/2024#}
        Dim oRow As New SalesOrderRow With {.ProductCode = "P-1", .ProductName = "Ruuvi", .SalesOrderRowUnit = "kpl", .SalesOrderRowAmount = 3D, .SalesOrderRowPrice = 1.5D}
        oOrder.SalesOrderRows.Add(oRow)
        Dim oDataContext As DatabaseDataContext = Nothing

        Dim oDocument = LemonLib.cSalesOrderDocument.CreateDocument(New List(Of LemonLib.cSalesOrderDocument) From {oOrder.ConvertToLemonsoftXMLObject(oDataContext)})

        Dim oXmlOrder = oDocument.Root.Elements("SalesOrder").Single
        ' Without an invoice customer the delivery customer is the customer.
        Assert.Equal("501", oXmlOrder.Element("Sales_order_customer_number").Value)
        Assert.Equal("Oy Toimitus Ab", oXmlOrder.Element("Sales_order_delivery_customer_name1").Value)
        Assert.Equal("3", oXmlOrder.Element("Person_seller_number").Value)
        Assert.Equal("2024-05-09", oXmlOrder.Element("Sales_order_delivery_date").Value)
        Dim oXmlRow = oXmlOrder.Element("SalesOrderRows").Elements("SalesOrderRow").Single
        Assert.Equal("1", oXmlRow.Element("Row_position").Value)
        Assert.Equal("P-1", oXmlRow.Element("ProductCode").Value)
        Assert.Equal("3", oXmlRow.Element("RowAmount").Value)
        Assert.Equal("1.5", oXmlRow.Element("Row_unit_price").Value)
    End Sub

End Class
