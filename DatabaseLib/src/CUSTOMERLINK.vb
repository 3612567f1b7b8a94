' Supplies deferred LINQ to SQL queries that filter the CustomerLinks table either by customer
' number or by customer group ID.
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.Runtime.CompilerServices
Imports System.Data.Linq

Partial Public Class CUSTOMERLINK
    Inherits BaseLinqLib.cBaseLinq

#Region "Shared Functions"
    Public Shared Function GetRecordsByCustomerNumber(ByRef oDataContext As DatabaseDataContext, ByVal iCustomerNumber As Integer) As IQueryable(Of CUSTOMERLINK)
        Return From c In oDataContext.CustomerLinks Where c.CustomerNumber = iCustomerNumber
    End Function

    Public Shared Function GetRecordsByCustomerGroupID(ByRef oDataContext As DatabaseDataContext, ByVal iCustomerGroupID As Integer?) As IQueryable(Of CUSTOMERLINK)
        ' The query runs only when the caller enumerates it.
        Return From c In oDataContext.CustomerLinks Where c.CustomerGroupID = iCustomerGroupID
    End Function
#End Region

End Class
