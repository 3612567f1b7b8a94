' A print form that works on a data context recreated from the caller's, after casting it to
' DatabaseLib.DatabaseDataContext.
Partial Public Class fPrintReport
    Inherits BaseCrystal.fBasePrintFormCrw


    Public Sub New(ByRef oDataContext As System.Data.Linq.DataContext)
        InitializeComponent()
        Me.DataContext = CType(oDataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(False)
    End Sub


    Private Sub fPrintReport_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

End Class
