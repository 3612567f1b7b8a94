''' <summary>
''' Builds Crystal Reports record selection formula text from comma-separated value lists. An entry
''' holding a dash becomes a range test, and any other non-blank entry becomes an equality test.
''' Ranges are joined with OR and the equality tests follow, also joined with OR.
''' ConvertToCrystalRecordSelectionFormula returns that text as built. ProcessCrystalWhereClause
''' also handles dates and booleans, quotes text values, and appends the result in parentheses to a
''' formula passed by reference.
''' </summary>
Public Class cCrystalReports

    Public Shared Function ConvertToCrystalRecordSelectionFormula(strFieldName As String, strValueRanges As String, enmDatatype As ConversionCommon.enumDataType) As String
        ' Entries are neither trimmed nor quoted, so the field name and values must already be in
        ' formula syntax. For field {T.F} and "1-5,7,9" the result is ({T.F}>=1 AND {T.F}<=5) OR
        ' {T.F}=7 OR {T.F}=9.
        Dim astrTemp As String() = strValueRanges.Split(",")
        Dim strReturnValue As String = ""
        Dim astrTemp2 As String()

        Dim strOROperatorExpressions As String
        Dim strInClause As String

        '---  Try to extract 2 valuerange periods (x='1' OR z='3')
        '---  Singles (x IN ('1','2',))
        Dim strPeriodList As List(Of String) = New List(Of String)
        Dim icolSingles As List(Of String) = New List(Of String)

        For Each objValue In astrTemp
            ' Any entry with a dash is read as a range: "-5" yields nothing, and for "1-2-3" only
            ' 1 and 2 are used.
            If objValue.Contains("-") Then
                astrTemp2 = objValue.Split("-")
                If astrTemp2.Count >= 2 Then
                    If Not astrTemp2(0).Trim = "" And Not astrTemp2(1).Trim = "" Then
                        '---  Make it a Crystal record filterin compatible string and add it to the operator expressions collection.
                        Dim strValue As String = "(" & strFieldName & ">=" & astrTemp2(0) & " AND " & strFieldName & "<=" & astrTemp2(1) & ")"
                        strPeriodList.Add(strValue)
                    End If
                End If
            Else
                If Not objValue.Trim = "" Then icolSingles.Add(objValue)
            End If
        Next
        strOROperatorExpressions = String.Join(" OR ", strPeriodList)
        strInClause = ""
        strInClause = strFieldName & "=" & String.Join(" OR " & strFieldName & "=", icolSingles)

        '---  Put it all together.
        If strPeriodList.Count > 0 And icolSingles.Count > 0 Then
            strReturnValue = strOROperatorExpressions & " OR " & strInClause
        Else
            If strPeriodList.Count > 0 And icolSingles.Count = 0 Then
                strReturnValue = strOROperatorExpressions
            Else
                If strPeriodList.Count = 0 And icolSingles.Count > 0 Then
                    strReturnValue = strInClause
                End If
            End If
        End If

        '---  Return 
        Return strReturnValue
    End Function


    Public Shared Function ProcessCrystalWhereClause(strTableName As String, strFieldName As String, ByRef strRecordSelectionFormula As String, oSelectionValues As Object, Optional oSelectionValueEnd As Object = Nothing, Optional eOperator As ConversionCommon.enumSQLOperatorType = ConversionCommon.enumSQLOperatorType.AND) As String
        Dim strWhere As String = ""
        ' The braces form a field reference such as {Orders.Code}.
        Dim strTablefieldName As String = "{" & strTableName & "." & strFieldName & "}"

        ' Only String, Date and Boolean values produce a term. Any other value, including Nothing,
        ' leaves strWhere empty, and the formula is returned unchanged.
        If TypeOf oSelectionValues Is String Then

            Dim strValue = ConversionCommon.ConvStr(oSelectionValues)
            ' Apostrophes are removed before values are wrapped in apostrophes below.
            strValue = ConversionCommon.ConvStr(strValue).Replace("'", "")
            Dim astrTemp As String() = strValue.Split(",")
            Dim icolSingles As List(Of String)
            Dim astrTemp2 As String()

            Dim strOROperatorExpressions As String
            Dim strInClause As String

            '---  Try to extract 2 valuerange periods (x='1' OR z='3')
            '---  Singles (x IN ('1','2',))
            Dim strPeriodList As List(Of String) = New List(Of String)
            icolSingles = New List(Of String)
            For Each objValue In astrTemp
                If objValue.Contains("-") Then
                    astrTemp2 = objValue.Split("-")
                    If astrTemp2.Count >= 2 Then
                        If Not astrTemp2(0).Trim = "" And Not astrTemp2(1).Trim = "" Then
                            '---  Make it a Crystal record filterin compatible string and add it to the operator expressions collection.
                            Dim strResult As String = "(" & strTablefieldName & ">=" & If(IsNumeric(astrTemp2(0)), astrTemp2(0), "'" & astrTemp2(0) & "'") & " AND " & strTablefieldName & "<=" & If(IsNumeric(astrTemp2(1)), astrTemp2(1), "'" & astrTemp2(1) & "'") & ")"
                            strPeriodList.Add(strResult)
                        End If
                    End If
                Else
                    If Not objValue.Trim = "" Then
                        '---  Quote non-numeric values.
                        If IsNumeric(objValue) Then
                            icolSingles.Add(objValue)
                        Else
                            icolSingles.Add("'" & objValue & "'")
                        End If
                    End If
                End If
            Next
            strOROperatorExpressions = String.Join(" OR ", strPeriodList)
            strInClause = ""
            strInClause = strTablefieldName & "=" & String.Join(" OR " & strTablefieldName & "=", icolSingles)

            '---  Put it all together.
            If strPeriodList.Count > 0 And icolSingles.Count > 0 Then
                strWhere = strOROperatorExpressions & " OR " & strInClause
            Else
                If strPeriodList.Count > 0 And icolSingles.Count = 0 Then
                    strWhere = strOROperatorExpressions
                Else
                    If strPeriodList.Count = 0 And icolSingles.Count > 0 Then
                        strWhere = strInClause
                    End If
                End If
            End If

        Else

            If (TypeOf oSelectionValues Is Date Or TypeOf oSelectionValues Is DateTime) Then
                If Not oSelectionValues Is Nothing AndAlso Not oSelectionValueEnd Is Nothing Then
                    ' Dates are compared on DATE() of the field. With an end value the term is a
                    ' closed range; otherwise it has only a lower bound. The date text comes from
                    ' ConversionCommon.ConvDate in its Crystal form.
                    strWhere = "DATE(" & strTablefieldName & ") >= " & ConversionCommon.ConvDate(CDate(oSelectionValues), ConversionCommon.enmDateConversionTypes.Crystal) & " AND DATE(" & strTablefieldName & ") <= " & ConversionCommon.ConvDate(CDate(oSelectionValueEnd), ConversionCommon.enmDateConversionTypes.Crystal)
                ElseIf Not oSelectionValues Is Nothing Then
                    strWhere = "DATE(" & strTablefieldName & ") >= " & ConversionCommon.ConvDate(CDate(oSelectionValues), ConversionCommon.enmDateConversionTypes.Crystal)
                ElseIf Not oSelectionValueEnd Is Nothing Then
                    strWhere = "DATE(" & strTablefieldName & ") <= " & ConversionCommon.ConvDate(CDate(oSelectionValueEnd), ConversionCommon.enmDateConversionTypes.Crystal)
                End If
            End If

            If TypeOf oSelectionValues Is Boolean Then
                ' This gives, for example, {Orders.Paid}=true, with the boolean written in lower
                ' case.
                strWhere = strTablefieldName & "=" & CBool(oSelectionValues).ToString.ToLower
            End If

        End If

        If strWhere = "" Then Return strRecordSelectionFormula
        ' The new term is put in parentheses so its own ORs stay grouped when joined to the
        ' existing formula. An eOperator other than AND or OR leaves the formula unchanged, though
        ' it is still returned.
        If Not strRecordSelectionFormula = "" Then
            Select Case eOperator
                Case ConversionCommon.enumSQLOperatorType.AND
                    strRecordSelectionFormula = strRecordSelectionFormula & " AND (" & strWhere & ")"
                Case ConversionCommon.enumSQLOperatorType.OR
                    strRecordSelectionFormula = strRecordSelectionFormula & " OR (" & strWhere & ")"
            End Select
        Else
            strRecordSelectionFormula = "(" & strWhere & ")"
        End If

        ' The result is both written to the ByRef argument and returned.
        Return strRecordSelectionFormula

    End Function


End Class
