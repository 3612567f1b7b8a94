''' <summary>
''' Date-choice dialog. On load it sets both month calendars to the current date. On OK it stores
''' the first calendar's selection start and the second calendar's selection end in the nullable
''' properties, then sets DialogResult to OK.
''' </summary>
Public Class fChooseDate
    Inherits Base.fBaseForm

    Public Property StartDate As Date? = Nothing

    Public Property EndDate As Date?

    Private Sub fChooseDateRange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        mcStart.SetDate(Now())
        mcEnd.SetDate(Now())

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.StartDate = mcStart.SelectionRange.Start
        Me.EndDate = mcEnd.SelectionRange.End
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub
End Class
