' Shared LINQ lookups over the PaymentTerms table: each method casts the supplied context to
' DatabaseDataContext and queries it, returning either a deferred query or a single row.
Imports System.Data.Linq
Partial Public Class PaymentTerm
    Inherits BaseLinqLib.cBaseLinq

    Public Shared Function GetAllRecords(ByRef oDataContext As DataContext) As System.Linq.IQueryable(Of PaymentTerm)
        ' The cast fails at run time if the context is not a DatabaseDataContext.
        Dim oTable = CType(oDataContext, DatabaseDataContext).PaymentTerms
        Dim oRecords = From p In oTable
                       Select p
        ' The query is deferred and runs only when it is enumerated.
        Return oRecords
    End Function

    Public Shared Function GetRecordByPaymentTermNumber(ByRef oDataContext As DataContext, ByVal iPaymentTermNumber As Integer) As PaymentTerm
        Dim oTable = CType(oDataContext, DatabaseDataContext).PaymentTerms
        Dim oRecords = From p In oTable
                       Where p.PaymentTermNumber = iPaymentTermNumber
                       Select p
        Return oRecords.FirstOrDefault
    End Function

    Public Shared Function GetDefaultPaymentTerm(ByRef oDataContext As System.Data.Linq.DataContext) As PaymentTerm
        Dim oTable = CType(oDataContext, DatabaseDataContext).PaymentTerms
        Dim oRecords = From p In oTable
                       Order By p.PaymentTermNumber
                       Select p
        ' The lowest PaymentTermNumber is treated as the default, so terms 3, 1 and 7 yield term
        ' 1. An empty table yields Nothing.
        Return oRecords.FirstOrDefault
    End Function


End Class
