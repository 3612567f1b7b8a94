Imports ConversionLib
Imports Xunit

Public Class ConversionLibTests
    <Fact>
    Public Sub TimeTrackingReportBecomesWorkTimeRowsAsTheRowImportReadsIt()
        ' The report's columns are client, user, email, project, description, start date and
        ' duration; the first client field is quoted because it holds a comma, and the two
        ' durations use h:mm:ss and h:mm.
        Dim strReport As String = "Client,User,Email,Project,Description,Start date,Duration" & vbCrLf &
                                  """Oy Asiakas, Ab"",Maija,m@example.com,Web,Design,2026-03-04,1:30:00" & vbCrLf &
                                  "Oy Toinen Ab,Pekka,p@example.com,Web,Review,2026-03-05,0:45" & vbCrLf
        ' The report is first turned into the CSV that ConvertKPCSVToWorktimeRows reads, so both
        ' steps are tested together: 1:30:00 becomes 1.5 hours and 0:45 becomes 0.75.
        Dim lstRows As List(Of cWorktimeRow) = cCSVConverter.ConvertKPCSVToWorktimeRows(cCSVConverter.ConvertFromToggleDetailedReport(strReport))

        Assert.Equal(2, lstRows.Count)
        Assert.Equal("Oy Asiakas, Ab", lstRows(0).Customer)
        Assert.Equal("Web", lstRows(0).Project)
        Assert.Equal(1.5, lstRows(0).DurationHours)
        Assert.Equal(New Date(2026, 3, 4), lstRows(0).StartDate.Value)
        Assert.Equal("Review", lstRows(1).Description)
        Assert.Equal(0.75, lstRows(1).DurationHours)
    End Sub

    <Fact>
    Public Sub LastRowWithoutALineBreakKeepsItsDurationAndADoubledQuoteStays()
        ' Every quote is doubled in the source literal, so the CSV holds a quoted description with
        ' doubled inner quotes, and no line break follows the last duration.
        Dim strReport As String = "Client,User,Email,Project,Description,Start date,Duration" & vbCrLf &
                                  "Oy Toinen Ab,Pekka,p@example.com,Web,""Review """"v2"""""",2026-03-05,0:45"
        Dim oRow As cWorktimeRow = cCSVConverter.ConvertKPCSVToWorktimeRows(cCSVConverter.ConvertFromToggleDetailedReport(strReport)).Single
        Assert.Equal("Review ""v2""", oRow.Description)
        Assert.Equal(0.75, oRow.DurationHours)
    End Sub
End Class
