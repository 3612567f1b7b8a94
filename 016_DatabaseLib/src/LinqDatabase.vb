Imports System.Data.Linq
Imports System.Data.Linq.Mapping

Partial Public Class DatabaseDataContext
    Inherits Global.System.Data.Linq.DataContext

    ''' <summary>
    ''' Built once and shared by every context; reads the Table, Column and Association
    ''' attributes.
    ''' </summary>
    Private Shared mappingSource As MappingSource = New AttributeMappingSource()


End Class

Partial Class Account
    Inherits BaseLinqLib.cBaseLinq

End Class
