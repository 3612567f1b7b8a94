Imports CommonLib
Imports Xunit

Public Class CommonLibTests
    <Fact>
    Public Sub RecordSelectionFormulaJoinsRangesAndSingleNumbers()
        ' The range 1001-1005 becomes a >= and <= pair in parentheses, the single number 1010
        ' becomes an equality, and the parts are joined with OR.
        Assert.Equal("({v.n}>=1001 AND {v.n}<=1005) OR {v.n}=1010",
                     Conversions.ConvertToCrystalRecordSelectionFormula("{v.n}", "1001-1005,1010", Conversions.enmDatatypes.Numeric))
    End Sub

    <Fact>
    Public Sub SettingsFileKeepsTheSettingsAcrossAReadBack()
        SettingManager.Currency = "SEK"
        SettingManager.PenaltyInterest = "8,5 %"
        SettingManager.WriteSettingsToFile()
        ' Clearing the in-memory settings means every value checked below must come back from the
        ' file.
        SettingManager.m_oSettings.Clear()
        SettingManager.ReadSettingsFromFile()

        Assert.Equal("SEK", SettingManager.Currency)
        ' The stored text "8,5 %" is expected to read back as the percentage 8.5.
        Assert.Equal(8.5D, SettingManager.PenaltyInterestPercentage)
        ' MinimumInvoiceNumber is not set in this test, yet it is expected to be 1001 after the
        ' read-back.
        Assert.Equal(1001, SettingManager.MinimumInvoiceNumber)
    End Sub

    <Fact>
    Public Sub SendMailTellsTheCallerWhenNoServerTakesTheMail()
        ' No server takes the mail on localhost, so the send is expected to raise SmtpException or
        ' a subtype of it.
        Assert.ThrowsAny(Of Net.Mail.SmtpException)(
            Sub() cMail.SendMail("a@example.com", New List(Of String) From {"b@example.com"}, Nothing, "s", "b", Nothing, "localhost"))
    End Sub
End Class
