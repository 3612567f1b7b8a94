Imports CommonLib
Imports Xunit

Public Class CommonLibTests
    <Fact>
    Public Sub RecordSelectionFormulaJoinsRangesAndSingleNumbers()
        Assert.Equal("({v.n}>=1001 AND {v.n}<=1005) OR {v.n}=1010",
                     Conversions.ConvertToCrystalRecordSelectionFormula("{v.n}", "1001-1005,1010", Conversions.enmDatatypes.Numeric))
    End Sub
End Class
