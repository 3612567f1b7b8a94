''' <summary>
''' Form built on Base.fBaseForm where clicking Button1 closes the form.
''' </summary>
Public Class fCustomerTasks
    Inherits Base.fBaseForm
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Sulkee formin
        Me.Close()
    End Sub
End Class
