Imports System.Data.Linq
Imports System.Data.Linq.Mapping

Partial Public Class DatabaseDataContext
    Inherits Global.System.Data.Linq.DataContext



End Class

Partial Class Account
    Inherits BaseLinqLib.cBaseLinq

End Class
