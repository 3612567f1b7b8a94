' Computes the money totals of invoice, contract invoice, sales order and purchase invoice
' entities and writes them back onto those entities. CalculateSumWithoutTax and CalculateTaxSum
' split one amount into net and tax for a given percentage, depending on whether the amount
' already includes tax. CalculateRow applies a row's discount and fills the row's net, tax and
' gross sums through those two functions. CalculateParent then adds up the stored row sums and the
' payments onto the header, so every row must be calculated before its parent. Amounts are rounded
' to two decimals with Decimal.Round, which sends midpoints to the even digit.
Imports System.Data.Linq
Imports BaseLinqLib
Imports CommonLib

Public Class cObjectCalculator

    ''' <summary>
    ''' With gross prices the net is total / (1 + rate / 100), so 124.00 at 24 % gives 124 / 1.24 =
    ''' 100.00. Otherwise the total already is the net and is only rounded. Banker's rounding turns
    ''' 2.345 into 2.34 and 2.355 into 2.36. A rate of -100 divides by zero and throws
    ''' DivideByZeroException.
    ''' </summary>
    Public Shared Function CalculateSumWithoutTax(ByVal dTotalSum As Decimal, ByVal dTaxPercentage As Decimal, ByVal bPricesIncludeTax As Boolean) As Decimal
        Dim dSumWithoutTax As Decimal
        dSumWithoutTax = New Decimal
        If bPricesIncludeTax Then
            dSumWithoutTax = Decimal.Round(dTotalSum / (1 + (dTaxPercentage / 100)), 2)
        Else
            dSumWithoutTax = Decimal.Round(dTotalSum, 2)
        End If
        Return dSumWithoutTax
    End Function

    Public Shared Function CalculateTaxSum(ByVal dTotalSum As Decimal, ByVal dTaxPercentage As Decimal, ByVal bPricesIncludeTax As Boolean) As Decimal
        Dim dTaxSum As Decimal
        dTaxSum = New Decimal
        If bPricesIncludeTax Then
            ' With gross prices the tax is the total minus the rounded net, so net plus tax gives
            ' back the rounded total: 124.00 − 100.00 = 24.00.
            dTaxSum = Decimal.Round(dTotalSum - cObjectCalculator.CalculateSumWithoutTax(dTotalSum, dTaxPercentage, bPricesIncludeTax), 2)
        Else
            ' With net prices the tax is the rounded net times the rate, so 27.00 at 24 % gives
            ' 6.48.
            dTaxSum = Decimal.Round(cObjectCalculator.CalculateSumWithoutTax(dTotalSum, dTaxPercentage, bPricesIncludeTax) * (dTaxPercentage / 100), 2)
        End If
        Return dTaxSum
    End Function

    ''' <summary>
    ''' Recomputes the discount, net, tax and gross sums of one InvoiceRow, ContractInvoiceRow or
    ''' SalesOrderRow in place. Nothing, other types and rows with no parent set are left unchanged,
    ''' because PricesIncludeTax is read from the parent. The ByRef parameter is never reassigned.
    ''' </summary>
    Public Shared Sub CalculateRow(ByRef oRowObject As cBaseLinq)

        If oRowObject IsNot Nothing Then
            Dim dTotalRowPrice, dTotalRowPriceAfterDiscount, dRowDiscountAmount As Decimal
            ' Select Case True runs the first Case whose TypeOf test is True, which makes it a
            ' switch on the runtime type.
            Select Case True
                Case TypeOf oRowObject Is InvoiceRow
                    Dim oInvoiceRow As InvoiceRow = DirectCast(oRowObject, InvoiceRow)
                    If oInvoiceRow.Invoice IsNot Nothing Then
                        ' Price 10.00 × amount 3 = 30.00, and a 10 % discount gives 30 − 30 × 90 /
                        ' 100 = 3.00, leaving 27.00. With net prices and 24 % tax the row gets net
                        ' 27.00, tax 6.48 and gross 33.48. The discount percentage is passed
                        ' through ConvDec with 0 as its second argument.
                        dTotalRowPrice = oInvoiceRow.InvoiceRowPrice * oInvoiceRow.InvoiceRowAmount
                        dRowDiscountAmount = (dTotalRowPrice - (dTotalRowPrice * ((100 - ConvDec(oInvoiceRow.InvoiceRowDiscountPercentage, 0)) / 100)))
                        ' A zero discount is assigned as Nothing rather than as 0.
                        If dRowDiscountAmount <> 0 Then
                            oInvoiceRow.InvoiceRowDiscountAmount = dRowDiscountAmount
                        Else
                            oInvoiceRow.InvoiceRowDiscountAmount = Nothing
                        End If
                        dTotalRowPriceAfterDiscount = dTotalRowPrice - dRowDiscountAmount

                        oInvoiceRow.InvoiceRowSumWithoutTax = CalculateSumWithoutTax(dTotalRowPriceAfterDiscount, oInvoiceRow.InvoiceRowTaxPercentage, oInvoiceRow.Invoice.PricesIncludeTax)

                        oInvoiceRow.InvoiceRowTaxSum = CalculateTaxSum(dTotalRowPriceAfterDiscount, oInvoiceRow.InvoiceRowTaxPercentage, oInvoiceRow.Invoice.PricesIncludeTax)

                        ' The gross sum is built from the two rounded parts, not from the
                        ' discounted total itself.
                        oInvoiceRow.InvoiceRowSumWithTax = Decimal.Round(oInvoiceRow.InvoiceRowSumWithoutTax + oInvoiceRow.InvoiceRowTaxSum, 2)

                    End If

                ' Same calculation as for InvoiceRow, using the ContractInvoice header's
                ' PricesIncludeTax.
                Case TypeOf oRowObject Is ContractInvoiceRow
                    Dim oInvoiceRow As ContractInvoiceRow = DirectCast(oRowObject, ContractInvoiceRow)
                    If oInvoiceRow.ContractInvoice IsNot Nothing Then
                        dTotalRowPrice = oInvoiceRow.InvoiceRowPrice * oInvoiceRow.InvoiceRowAmount
                        dRowDiscountAmount = (dTotalRowPrice - (dTotalRowPrice * ((100 - ConvDec(oInvoiceRow.InvoiceRowDiscountPercentage, 0)) / 100)))
                        If dRowDiscountAmount <> 0 Then
                            oInvoiceRow.InvoiceRowDiscountAmount = dRowDiscountAmount
                        Else
                            oInvoiceRow.InvoiceRowDiscountAmount = Nothing
                        End If
                        dTotalRowPriceAfterDiscount = dTotalRowPrice - dRowDiscountAmount

                        oInvoiceRow.InvoiceRowSumWithoutTax = CalculateSumWithoutTax(dTotalRowPriceAfterDiscount, oInvoiceRow.InvoiceRowTaxPercentage, oInvoiceRow.ContractInvoice.PricesIncludeTax)

                        oInvoiceRow.InvoiceRowTaxSum = CalculateTaxSum(dTotalRowPriceAfterDiscount, oInvoiceRow.InvoiceRowTaxPercentage, oInvoiceRow.ContractInvoice.PricesIncludeTax)

                        oInvoiceRow.InvoiceRowSumWithTax = Decimal.Round(oInvoiceRow.InvoiceRowSumWithoutTax + oInvoiceRow.InvoiceRowTaxSum, 2)
                    End If

                ' Same calculation with the SalesOrderRow columns and the SalesOrder header's
                ' PricesIncludeTax.
                Case TypeOf oRowObject Is SalesOrderRow
                    Dim oInvoiceRow As SalesOrderRow = DirectCast(oRowObject, SalesOrderRow)
                    If oInvoiceRow.SalesOrder IsNot Nothing Then
                        dTotalRowPrice = oInvoiceRow.SalesOrderRowPrice * oInvoiceRow.SalesOrderRowAmount
                        dRowDiscountAmount = (dTotalRowPrice - (dTotalRowPrice * ((100 - ConvDec(oInvoiceRow.SalesOrderRowDiscountPercentage, 0)) / 100)))
                        If dRowDiscountAmount <> 0 Then
                            oInvoiceRow.SalesOrderRowDiscountAmount = dRowDiscountAmount
                        Else
                            oInvoiceRow.SalesOrderRowDiscountAmount = Nothing
                        End If
                        dTotalRowPriceAfterDiscount = dTotalRowPrice - dRowDiscountAmount

                        oInvoiceRow.SalesOrderRowSumWithoutTax = CalculateSumWithoutTax(dTotalRowPriceAfterDiscount, oInvoiceRow.SalesOrderRowTaxPercentage, oInvoiceRow.SalesOrder.PricesIncludeTax)

                        oInvoiceRow.SalesOrderRowTaxSum = CalculateTaxSum(dTotalRowPriceAfterDiscount, oInvoiceRow.SalesOrderRowTaxPercentage, oInvoiceRow.SalesOrder.PricesIncludeTax)

                        oInvoiceRow.SalesOrderRowSumWithTax = Decimal.Round(oInvoiceRow.SalesOrderRowSumWithoutTax + oInvoiceRow.SalesOrderRowTaxSum, 2)

                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Adds up the rows, and for invoices the payments, of an Invoice, ContractInvoice, SalesOrder
    ''' or PurchaseInvoice onto its header. Nothing and unmatched types are left unchanged. Row sums
    ''' are read as stored, so CalculateRow must already have run on each row.
    ''' </summary>
    Public Shared Sub CalculateParent(ByRef oParentObject As cBaseLinq)

        If oParentObject IsNot Nothing Then
            Dim dSumWithoutTax, dSumWithTax, dPaymentSum As Decimal
            dSumWithoutTax = New Decimal
            dSumWithTax = New Decimal
            dPaymentSum = New Decimal
            Dim dtmPaymentDate, dtmCompleteDate, dtmCreditDate As Date?
            Select Case True
                Case TypeOf oParentObject Is Invoice
                    Dim oInvoice As Invoice = DirectCast(oParentObject, Invoice)
                    For Each oRow As InvoiceRow In oInvoice.InvoiceRows
                        dSumWithoutTax += oRow.InvoiceRowSumWithoutTax
                        dSumWithTax += oRow.InvoiceRowSumWithTax
                    Next

                    For Each oPayment As InvoicePayment In DirectCast(oParentObject, Invoice).InvoicePayments
                        ' Penalty payments count neither toward the paid sum nor toward the latest
                        ' payment date.
                        If oPayment.InvoicePaymentIsInvoicePenalty = False Then
                            dPaymentSum += oPayment.InvoicePaymentSum
                            ' For the first counted payment, comparing with a Nothing date does
                            ' not give True, so the Is Nothing test selects it. After that only a
                            ' later date replaces the stored one, which leaves the latest
                            ' non-penalty payment date.
                            If oPayment.InvoicePaymentDate > dtmPaymentDate OrElse dtmPaymentDate Is Nothing Then
                                dtmPaymentDate = oPayment.InvoicePaymentDate

                            End If
                        End If
                    Next


                    oInvoice.InvoicePaymentSum = Decimal.Round(dPaymentSum, 2)
                    oInvoice.InvoiceSumWithoutTaxes = Decimal.Round(dSumWithoutTax, 2)
                    oInvoice.InvoiceSumWithTaxes = Decimal.Round(dSumWithTax, 2)
                    ' Tax is taken before InvoiceRounding is added, so the rounding adjustment
                    ' goes only into the gross total. Net 100.00, gross 124.00 and rounding -0.02
                    ' give tax 24.00 and gross 123.98.
                    oInvoice.InvoiceSumTax = Decimal.Round(oInvoice.InvoiceSumWithTaxes - oInvoice.InvoiceSumWithoutTaxes, 2)

                    If oInvoice.InvoiceRounding IsNot Nothing Then
                        oInvoice.InvoiceSumWithTaxes = oInvoice.InvoiceSumWithTaxes + oInvoice.InvoiceRounding.Value
                    End If

                    ' The invoice counts as fully paid once the non-penalty payments reach the
                    ' adjusted gross total. Its complete date is then the latest payment date, and
                    ' otherwise the date is cleared. With no rows and no payments, 0 ≥ 0 passes
                    ' and the date set is Nothing.
                    If oInvoice.InvoicePaymentSum >= oInvoice.InvoiceSumWithTaxes Then
                        oInvoice.InvoicePaymentCompleteDate = dtmPaymentDate
                    Else
                        oInvoice.InvoicePaymentCompleteDate = Nothing
                    End If
                ' Same steps as for Invoice, using the ContractInvoice rows and payments.
                Case TypeOf oParentObject Is ContractInvoice
                    Dim oInvoice As ContractInvoice = DirectCast(oParentObject, ContractInvoice)
                    For Each oRow As ContractInvoiceRow In oInvoice.ContractInvoiceRows
                        dSumWithoutTax += oRow.InvoiceRowSumWithoutTax
                        dSumWithTax += oRow.InvoiceRowSumWithTax
                    Next

                    For Each oPayment As ContractInvoicePayment In DirectCast(oParentObject, ContractInvoice).ContractInvoicePayments
                        If oPayment.InvoicePaymentIsInvoicePenalty = False Then
                            dPaymentSum += oPayment.InvoicePaymentSum
                            If oPayment.InvoicePaymentDate > dtmPaymentDate OrElse dtmPaymentDate Is Nothing Then
                                dtmPaymentDate = oPayment.InvoicePaymentDate

                            End If
                        End If
                    Next

                    oInvoice.InvoicePaymentSum = Decimal.Round(dPaymentSum, 2)
                    oInvoice.InvoiceSumWithoutTaxes = Decimal.Round(dSumWithoutTax, 2)
                    oInvoice.InvoiceSumWithTaxes = Decimal.Round(dSumWithTax, 2)
                    oInvoice.InvoiceSumTax = Decimal.Round(oInvoice.InvoiceSumWithTaxes - oInvoice.InvoiceSumWithoutTaxes, 2)

                    If oInvoice.InvoiceRounding IsNot Nothing Then
                        oInvoice.InvoiceSumWithTaxes = oInvoice.InvoiceSumWithTaxes + oInvoice.InvoiceRounding.Value
                    End If

                    If oInvoice.InvoicePaymentSum >= oInvoice.InvoiceSumWithTaxes Then
                        oInvoice.InvoicePaymentCompleteDate = dtmPaymentDate
                    Else
                        oInvoice.InvoicePaymentCompleteDate = Nothing
                    End If


                Case TypeOf oParentObject Is v_invoice
                    Dim oInvoice As v_invoice = DirectCast(oParentObject, v_invoice)

                Case TypeOf oParentObject Is SalesOrder
                    Dim oInvoice As SalesOrder = DirectCast(oParentObject, SalesOrder)
                    For Each oRow As SalesOrderRow In oInvoice.SalesOrderRows
                        dSumWithoutTax += oRow.SalesOrderRowSumWithoutTax
                        dSumWithTax += oRow.SalesOrderRowSumWithTax
                    Next

                    ' No payments are read in this branch, so dPaymentSum is still 0 when it is
                    ' written to SalesOrderPaymentSum.
                    oInvoice.SalesOrderPaymentSum = Decimal.Round(dPaymentSum, 2)
                    oInvoice.SalesOrderSumWithoutTaxes = Decimal.Round(dSumWithoutTax, 2)
                    oInvoice.SalesOrderSumWithTaxes = Decimal.Round(dSumWithTax, 2)
                    oInvoice.SalesOrderSumTax = Decimal.Round(oInvoice.SalesOrderSumWithTaxes - oInvoice.SalesOrderSumWithoutTaxes, 2)

                Case TypeOf oParentObject Is PurchaseInvoice
                    Dim oInvoice As PurchaseInvoice = DirectCast(oParentObject, PurchaseInvoice)
                    For Each oRow As PurchaseInvoiceRow In oInvoice.PurchaseInvoiceRows
                        ' Both totals accumulate the same PurchaseInvoiceRowDebit values, passed
                        ' through ConvDec with 0 as its second argument.
                        dSumWithoutTax = ConvDec(oRow.PurchaseInvoiceRowDebit + dSumWithoutTax, 0)
                        dSumWithTax = ConvDec(oRow.PurchaseInvoiceRowDebit + dSumWithTax, 0)
                    Next

                    oInvoice.PurchaseInvoiceSumWithoutTaxes = Decimal.Round(dSumWithoutTax, 2)
                    oInvoice.PurchaseInvoiceSumWithTaxes = Decimal.Round(dSumWithTax, 2)
                    oInvoice.PurchaseInvoiceSumTax = Decimal.Round(oInvoice.PurchaseInvoiceSumWithTaxes - oInvoice.PurchaseInvoiceSumWithoutTaxes, 2)

            End Select
        End If

    End Sub

End Class
