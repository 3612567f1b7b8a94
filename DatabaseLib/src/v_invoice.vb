' Looks up one v_invoice row by its InvoiceNumber through the typed context.
Imports System.Data.Linq
Partial Public Class v_invoice
    Inherits BaseLinqLib.cBaseLinq
    Public Shared Function GetRecordByv_InvoiceNumber(ByRef oDataContext As DatabaseDataContext, ByVal iv_InvoiceNumber As Integer) As v_invoice
        Dim oInvoices = From i In oDataContext.v_invoices
                        Where i.InvoiceNumber = iv_InvoiceNumber
                        Select i
        ' If no invoice matches, FirstOrDefault returns Nothing.
        Return oInvoices.FirstOrDefault
    End Function


End Class
