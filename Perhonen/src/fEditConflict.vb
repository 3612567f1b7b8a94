''' <summary>
''' A dialog that shows which user edited a record and when. Cancel returns Cancel and the override
''' button returns OK, and the timestamp label is left unchanged when no time is given.
''' </summary>
Public Class fEditConflict
    Inherits Base.fBaseForm

    Sub New()
        InitializeComponent()
    End Sub

    Sub New(strUser As String, ByVal dtEditTimeStamp As DateTime?)
        InitializeComponent()

        lblUser.Text = strUser

        If dtEditTimeStamp.HasValue Then
            lblEditTimeStamp.Text = dtEditTimeStamp.ToString
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOverride.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
