' Supplies shared LINQ to SQL queries over the CustomerGroups table of a DatabaseDataContext: the
' full list in name order, the IDs in that same order, and one group by ID, plus a factory for a
' new, unsaved group.
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.Runtime.CompilerServices
Imports System.Data.Linq

Partial Public Class CUSTOMERGROUP
    Inherits BaseLinqLib.cBaseLinq
#Region "Shared Functions"
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext, Optional ByVal bFilterCustomerGroups As Boolean = True) As IQueryable(Of CUSTOMERGROUP)

        ' The query is deferred, so nothing runs until the caller enumerates it.
        Return From p In oDataContext.CustomerGroups
               Order By p.CustomerGroupName

    End Function

    Public Shared Function GetAllCustomerGroupIDs(ByRef oDataContext As DatabaseDataContext, Optional ByVal bFilterCustomerGroups As Boolean = True) As IQueryable(Of Integer)
        ' --------------------------------------------------------------------------
        ' Return all the customergroupids available in the CustomerGroup tabel
        ' --------------------------------------------------------------------------
        Return From c In CUSTOMERGROUP.GetAllRecords(oDataContext, bFilterCustomerGroups) Order By c.CustomerGroupName Select c.CustomerGroupID
    End Function

    Public Shared Function GetRecordByCustomerGroupID(ByRef oDataContext As DatabaseDataContext, ByVal iCustomerGroupID As Integer) As CUSTOMERGROUP
        ' Returns Nothing when no group has that ID.
        Return (From c In oDataContext.CustomerGroups Where c.CustomerGroupID = iCustomerGroupID).FirstOrDefault()
    End Function

    Public Shared Function CreateNewCustomerGroup(ByRef oDataContext As DataContext) As CUSTOMERGROUP
        ' The new object is not attached to the context, so nothing is saved until a caller
        ' inserts it.
        Dim oCustomerGroup As New CUSTOMERGROUP()
        Return oCustomerGroup
    End Function

#End Region
End Class
