' Stand-in for Crystal Reports: turns a report's record selection formula into a SQL WHERE clause
' with parameters, for the forms the program writes:
'   {view.column} = 1010, <>, <, <=, >, >=, 'text' or "text", true/false
'   {view.column} in [1001 to 1005], {view.column} in [1, 2, 3]
'   DATE({view.column}) >= Date(2024, 1, 31), DateTime(y, m, d, h, mi, s)
'   {view.column} LIKE '*text*' (* any text, ? one character)
'   and, or, not, parentheses
' The view or table the report reads is the one the formula's fields name (for an empty formula,
' the layout's: see ReportExport). Not the real runtime.

Imports System.Globalization
Imports System.Text

Namespace CrystalReports.Engine

    Friend Class RecordSelection
        ''' <summary>The table or view that the formula's fields name; "" when it names none.</summary>
        Public TableName As String = ""
        ''' <summary>The WHERE condition, without the word WHERE; "" for an empty formula.</summary>
        Public Condition As String = ""
        Public ReadOnly Parameters As New List(Of SqlParameter)

        Private ReadOnly m_lstTokens As New List(Of String)
        Private m_intPos As Integer
        Private ReadOnly m_strFormula As String

        Private Sub New(strFormula As String)
            m_strFormula = strFormula
        End Sub

        Public Shared Function Translate(strFormula As String) As RecordSelection
            Dim oSelection As New RecordSelection(If(strFormula, ""))
            oSelection.Tokenize()
            If oSelection.m_lstTokens.Count > 0 Then
                oSelection.Condition = oSelection.ParseOr()
                If oSelection.m_intPos < oSelection.m_lstTokens.Count Then oSelection.Fail("unexpected '" & oSelection.Peek() & "'")
            End If
            Return oSelection
        End Function

        Private Sub Fail(strWhat As String)
            Throw New FormatException("Record selection formula " & m_strFormula & ": " & strWhat)
        End Sub

        ' ---- tokens: {field}, 'text', "text", numbers, words, operators ----

        Private Sub Tokenize()
            Dim s As String = m_strFormula
            Dim i As Integer = 0
            Do While i < s.Length
                Dim c As Char = s(i)
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf c = "{"c Then
                    Dim j As Integer = s.IndexOf("}"c, i)
                    If j < 0 Then Fail("missing }")
                    m_lstTokens.Add(s.Substring(i, j - i + 1))
                    i = j + 1
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim j As Integer = i + 1
                    Do
                        If j >= s.Length Then Fail("missing closing quote")
                        If s(j) = c Then
                            If j + 1 < s.Length AndAlso s(j + 1) = c Then
                                j += 2
                                Continue Do
                            End If
                            Exit Do
                        End If
                        j += 1
                    Loop
                    m_lstTokens.Add(s.Substring(i, j - i + 1))
                    i = j + 1
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < s.Length AndAlso Char.IsDigit(s(i + 1))) Then
                    Dim j As Integer = i
                    Do While j < s.Length AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c)
                        j += 1
                    Loop
                    m_lstTokens.Add(s.Substring(i, j - i))
                    i = j
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j As Integer = i
                    Do While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse s(j) = "_"c)
                        j += 1
                    Loop
                    m_lstTokens.Add(s.Substring(i, j - i))
                    i = j
                ElseIf i + 1 < s.Length AndAlso (s.Substring(i, 2) = "<>" OrElse s.Substring(i, 2) = "<=" OrElse s.Substring(i, 2) = ">=") Then
                    m_lstTokens.Add(s.Substring(i, 2))
                    i += 2
                ElseIf "=<>()[],-".IndexOf(c) >= 0 Then
                    m_lstTokens.Add(c)
                    i += 1
                Else
                    ' Any character outside this set throws a FormatException, including + or &
                    ' for joining text; Crystal Reports formulas accept both of these.
                    Fail("unexpected character '" & c & "'")
                End If
            Loop
        End Sub

        Private Function Peek() As String
            If m_intPos < m_lstTokens.Count Then Return m_lstTokens(m_intPos)
            Return ""
        End Function

        Private Function IsNext(strToken As String) As Boolean
            Return String.Equals(Peek(), strToken, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function Take() As String
            If m_intPos >= m_lstTokens.Count Then Fail("unexpected end")
            m_intPos += 1
            Return m_lstTokens(m_intPos - 1)
        End Function

        Private Sub Expect(strToken As String)
            If Not IsNext(strToken) Then Fail("expected '" & strToken & "' instead of '" & Peek() & "'")
            m_intPos += 1
        End Sub

        ' ---- grammar ----

        Private Function ParseOr() As String
            Dim strSql As String = ParseAnd()
            Do While IsNext("or")
                m_intPos += 1
                strSql &= " OR " & ParseAnd()
            Loop
            Return strSql
        End Function

        Private Function ParseAnd() As String
            Dim strSql As String = ParseNot()
            Do While IsNext("and")
                m_intPos += 1
                strSql &= " AND " & ParseNot()
            Loop
            Return strSql
        End Function

        Private Function ParseNot() As String
            If IsNext("not") Then
                m_intPos += 1
                Return "NOT (" & ParseNot() & ")"
            End If
            If IsNext("(") Then
                m_intPos += 1
                Dim strInner As String = ParseOr()
                Expect(")")
                Return "(" & strInner & ")"
            End If
            Return ParseComparison()
        End Function

        Private Function ParseComparison() As String
            Dim strLeft As String = ParseOperand()
            Dim strOperator As String = Peek().ToLowerInvariant
            Select Case strOperator
                Case "=", "<>", "<", "<=", ">", ">="
                    m_intPos += 1
                    Return strLeft & " " & strOperator & " " & ParseOperand()
                Case "like"
                    m_intPos += 1
                    Dim strPattern As String = Take()
                    If Not (strPattern.StartsWith("'") OrElse strPattern.StartsWith("""")) Then Fail("LIKE needs a text")
                    Return strLeft & " LIKE " & AddParameter(SqlDbType.NVarChar, Unquote(strPattern).Replace("*"c, "%"c).Replace("?"c, "_"c))
                Case "in"
                    m_intPos += 1
                    Expect("[")
                    Dim strFirst As String = ParseOperand()
                    If IsNext("to") Then
                        m_intPos += 1
                        Dim strLast As String = ParseOperand()
                        Expect("]")
                        Return "(" & strLeft & " >= " & strFirst & " AND " & strLeft & " <= " & strLast & ")"
                    End If
                    Dim lstValues As New List(Of String) From {strFirst}
                    Do While IsNext(",")
                        m_intPos += 1
                        lstValues.Add(ParseOperand())
                    Loop
                    Expect("]")
                    Return strLeft & " IN (" & String.Join(", ", lstValues) & ")"
            End Select
            ' A field alone is a boolean field that must be true.
            Return strLeft & " = 1"
        End Function

        Private Function ParseOperand() As String
            Dim strToken As String = Take()
            If strToken.StartsWith("{") Then Return Column(strToken)
            If strToken.StartsWith("'") OrElse strToken.StartsWith("""") Then Return AddParameter(SqlDbType.NVarChar, Unquote(strToken))
            If strToken = "-" Then Return AddParameter(SqlDbType.Decimal, -Number(Take()))
            If Char.IsDigit(strToken(0)) OrElse strToken(0) = "."c Then
                If strToken.Contains(".") Then Return AddParameter(SqlDbType.Decimal, Number(strToken))
                Return AddParameter(SqlDbType.BigInt, CLng(Number(strToken)))
            End If
            Select Case strToken.ToLowerInvariant
                Case "true"
                    Return AddParameter(SqlDbType.Bit, True)
                Case "false"
                    Return AddParameter(SqlDbType.Bit, False)
                Case "date", "datetime"
                    Expect("(")
                    ' DATE({view.column}) is the date part of a column; Date(y, m, d) is a date.
                    If Peek().StartsWith("{") Then
                        Dim strColumn As String = Column(Take())
                        Expect(")")
                        Return "CAST(" & strColumn & " AS " & If(strToken.ToLowerInvariant = "date", "date", "datetime") & ")"
                    End If
                    Dim lstParts As New List(Of Integer)
                    Do
                        lstParts.Add(CInt(Number(Take())))
                        If Not IsNext(",") Then Exit Do
                        m_intPos += 1
                    Loop
                    Expect(")")
                    Do While lstParts.Count < 6
                        lstParts.Add(0)
                    Loop
                    If lstParts.Count > 6 Then Fail("too many parts in " & strToken)
                    Return AddParameter(SqlDbType.DateTime, New DateTime(lstParts(0), lstParts(1), lstParts(2), lstParts(3), lstParts(4), lstParts(5)))
            End Select
            ' Any other word throws a FormatException, including every formula function except
            ' Date and DateTime, which are the only ones this stub translates; Crystal Reports
            ' itself accepts many more functions in record selection formulas.
            Fail("'" & strToken & "' is not supported")
            Return ""
        End Function

        Private Function Number(strToken As String) As Decimal
            Dim decValue As Decimal
            If Not Decimal.TryParse(strToken, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, decValue) Then Fail("'" & strToken & "' is not a number")
            Return decValue
        End Function

        ''' <summary>{view.column} becomes [column]; the view becomes the report's table.</summary>
        Private Function Column(strToken As String) As String
            Dim strName As String = strToken.Substring(1, strToken.Length - 2).Trim
            Dim intDot As Integer = strName.LastIndexOf("."c)
            If intDot <= 0 Then Fail(strToken & " names no table")
            Dim strTable As String = strName.Substring(0, intDot)
            If TableName = "" Then
                TableName = strTable
            ElseIf Not String.Equals(TableName, strTable, StringComparison.OrdinalIgnoreCase) Then
                ' When a second table is named, this throws a FormatException, because this stub
                ' reads only one table; Crystal Reports itself can join several tables in a report
                ' and select on fields of each.
                Fail("it reads " & TableName & " and " & strTable & "; the stand-in reads one table")
            End If
            Return QuoteName(strName.Substring(intDot + 1))
        End Function

        Private Function AddParameter(eType As SqlDbType, oValue As Object) As String
            Dim oParameter As New SqlParameter("@p" & Parameters.Count, eType)
            oParameter.Value = oValue
            Parameters.Add(oParameter)
            Return oParameter.ParameterName
        End Function

        Private Shared Function Unquote(strLiteral As String) As String
            Dim strQuote As String = strLiteral(0)
            Return strLiteral.Substring(1, strLiteral.Length - 2).Replace(strQuote & strQuote, strQuote)
        End Function

        ''' <summary>[name], for a table or column name.</summary>
        Public Shared Function QuoteName(strName As String) As String
            Return "[" & strName.Replace("]", "]]") & "]"
        End Function
    End Class

End Namespace
