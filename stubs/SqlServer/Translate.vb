' Stand-in for SQL Server: translates T-SQL expressions and statements into PostgreSQL, token by token.
' Names are folded to lower case (T-SQL names are case-insensitive); strings are citext (case-insensitive);
' the functions and operators named tds_* are created in every database by setup.sql.

''' <summary>How variables and @@ values are written in translated SQL (a batch's parameters or PL/pgSQL variables).</summary>
Public MustInherit Class SqlScope
    Public MustOverride Function Var(name As String) As String
    Public MustOverride Function SysVar(name As String) As String
    ''' <summary>Original spelling of the names met (lower case → as written), for result column names.</summary>
    Public ReadOnly Names As New Dictionary(Of String, String)
    ''' <summary>The same for the names given after AS (column aliases), which come first.</summary>
    Public ReadOnly Aliases As New Dictionary(Of String, String)
End Class

Public Class Tsql
    Private ReadOnly T As List(Of Token)
    Private ReadOnly Scope As SqlScope

    Private Shared ReadOnly Keywords As New HashSet(Of String)(("SELECT FROM WHERE AND OR NOT NULL IS IN EXISTS BETWEEN LIKE AS ON JOIN INNER LEFT " &
        "RIGHT OUTER CROSS FULL ORDER BY GROUP HAVING ASC DESC DISTINCT UNION ALL EXCEPT INTERSECT CASE WHEN THEN ELSE END INSERT INTO " &
        "VALUES UPDATE SET DELETE DEFAULT COALESCE NULLIF ANY SOME OVER PARTITION ESCAPE PRIMARY KEY FOREIGN REFERENCES CASCADE NO " &
        "ACTION CONSTRAINT UNIQUE CHECK TABLE VIEW INDEX CREATE DROP ALTER ADD COLUMN TRUNCATE ROWS RANGE UNBOUNDED PRECEDING " &
        "FOLLOWING CURRENT ROW FETCH NEXT ONLY OFFSET FIRST IF").Split(" "c))

    ''' <summary>T-SQL functions that have a tds_ twin in setup.sql (string results are citext).</summary>
    Private Shared ReadOnly TdsFunctions As New HashSet(Of String)(("LEN LEFT RIGHT SUBSTRING REPLACE CHARINDEX LTRIM RTRIM UPPER LOWER " &
        "REVERSE REPLICATE SPACE STUFF NCHAR CHAR ISNUMERIC OBJECT_ID SERVERPROPERTY YEAR MONTH DAY ROUND SUM AVG COUNT DB_NAME " &
        "GETUTCDATE SYSUTCDATETIME SUSER_SNAME SCOPE_IDENTITY ISDATE STR DATALENGTH").Split(" "c))

    Public Sub New(tokens As List(Of Token), scope As SqlScope)
        T = tokens
        Me.Scope = scope
    End Sub

    Public Shared Function Quote(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    Public Function Name(v As String, Optional isAlias As Boolean = False) As String
        Dim l = v.ToLowerInvariant()
        If Scope IsNot Nothing Then
            If Not Scope.Names.ContainsKey(l) Then Scope.Names(l) = v
            If isAlias AndAlso Not Scope.Aliases.ContainsKey(l) Then Scope.Aliases(l) = v
        End If
        Return """" & l.Replace("""", """""") & """"
    End Function

    Private Function Tok(i As Integer) As Token
        Return If(i >= 0 AndAlso i < T.Count, T(i), Nothing)
    End Function

    Private Function TokIs(i As Integer, ParamArray w As String()) As Boolean
        Dim x = Tok(i)
        Return x IsNot Nothing AndAlso x.Is_(w)
    End Function

    ''' <summary>Index of the parenthesis closing the one at i.</summary>
    Public Function Close(i As Integer) As Integer
        Dim d = 0
        For j = i To T.Count - 1
            If T(j).Kind = TokKind.Op Then
                If T(j).Text = "(" Then d += 1
                If T(j).Text = ")" Then
                    d -= 1
                    If d = 0 Then Return j
                End If
            End If
        Next
        Throw New TdsError(102, "Incorrect syntax: missing ')'.")
    End Function

    ''' <summary>The top-level comma-separated pieces of [a, b) as (start, end) pairs.</summary>
    Public Function Split(a As Integer, b As Integer) As List(Of (A As Integer, B As Integer))
        Dim r As New List(Of (A As Integer, B As Integer))
        Dim d = 0, s = a
        For j = a To b - 1
            Dim x = T(j)
            If x.Kind = TokKind.Op Then
                If x.Text = "(" Then d += 1
                If x.Text = ")" Then d -= 1
                If x.Text = "," AndAlso d = 0 Then r.Add((s, j)) : s = j + 1
            End If
        Next
        If b > s Then r.Add((s, b))
        Return r
    End Function

    ''' <summary>Index of the first word w at depth 0 in [a, b), or -1.</summary>
    Public Function Find(a As Integer, b As Integer, ParamArray w As String()) As Integer
        Dim d = 0
        For j = a To b - 1
            Dim x = T(j)
            If x.Kind = TokKind.Op AndAlso x.Text = "(" Then d += 1
            If x.Kind = TokKind.Op AndAlso x.Text = ")" Then d -= 1
            If d = 0 AndAlso x.Is_(w) Then Return j
        Next
        Return -1
    End Function

    Public Function All() As String
        Return Range(0, T.Count)
    End Function

    ''' <summary>Translates the tokens [a, b).</summary>
    Public Function Range(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder
        Dim i = a
        While i < b
            Dim x = T(i)
            Dim nx = If(i + 1 < b, T(i + 1), Nothing)
            Dim afterDot = i > a AndAlso T(i - 1).Text = "."
            Dim s As String = Nothing
            Select Case x.Kind
                Case TokKind.Str : s = Quote(x.Value)
                Case TokKind.Num : s = x.Text
                Case TokKind.Hex : s = "'\x" & x.Value & "'::bytea"
                Case TokKind.Var : s = Scope.Var(x.Value)
                Case TokKind.SysVar : s = Scope.SysVar(x.Upper)
                Case TokKind.Ident
                    ' A three-part name loses its first part here, so [db].[schema].[name]
                    ' resolves in the current database, whereas SQL Server would use the named
                    ' one.
                    If nx IsNot Nothing AndAlso nx.Text = "." AndAlso TokIs(i + 3, ".") Then i += 2 : Continue While ' db.schema.name
                    s = Name(x.Value, i > a AndAlso T(i - 1).Is_("AS"))
                Case TokKind.Op
                    Select Case x.Text
                        Case "!=" : s = "<>"
                        Case "!<" : s = ">="
                        Case "!>" : s = "<="
                        Case "^" : s = "#"
                        Case Else : s = x.Text
                    End Select
                Case TokKind.Word
                    If nx IsNot Nothing AndAlso nx.Text = "(" AndAlso Not afterDot AndAlso (Not Keywords.Contains(x.Upper) OrElse x.Is_("LEFT", "RIGHT")) Then
                        i = FunctionCall(i, sb)
                        Continue While
                    End If
                    If afterDot OrElse (nx IsNot Nothing AndAlso nx.Text = ".") Then
                        If nx IsNot Nothing AndAlso nx.Text = "." AndAlso TokIs(i + 3, ".") AndAlso Not afterDot Then i += 2 : Continue While
                        s = Name(x.Value)
                    Else
                        Dim j = Word(i, b, sb)
                        If j >= 0 Then i = j : Continue While
                        s = If(Keywords.Contains(x.Upper), x.Upper, Name(x.Value, i > a AndAlso T(i - 1).Is_("AS")))
                    End If
            End Select
            If sb.Length > 0 AndAlso Not (s = "." OrElse s = "," OrElse s = ")" OrElse sb(sb.Length - 1) = "."c OrElse sb(sb.Length - 1) = "("c) Then sb.Append(" "c)
            sb.Append(s)
            i += 1
        End While
        Return sb.ToString()
    End Function

    Private Sub Emit(sb As StringBuilder, s As String)
        If sb.Length > 0 AndAlso sb(sb.Length - 1) <> "("c AndAlso sb(sb.Length - 1) <> "."c Then sb.Append(" "c)
        sb.Append(s)
    End Sub

    ''' <summary>Keywords that need more than a copy. Returns the next index, or -1 when the word is copied as is.</summary>
    Private Function Word(i As Integer, b As Integer, sb As StringBuilder) As Integer
        Dim x = T(i)
        Select Case x.Upper
            Case "SELECT"
                Dim j = i + 1
                Dim head = "SELECT"
                If TokIs(j, "DISTINCT", "ALL") Then head &= " " & T(j).Upper : j += 1
                If Not TokIs(j, "TOP") Then
                    Emit(sb, head)
                    Return j
                End If
                j += 1
                Dim lim As String
                If TokIs(j, "(") Then
                    Dim c = Close(j)
                    lim = Range(j + 1, c)
                    j = c + 1
                Else
                    lim = Range(j, j + 1)
                    j += 1
                End If
                Dim percent = TokIs(j, "PERCENT")
                If percent Then j += 1
                If TokIs(j, "WITH") AndAlso TokIs(j + 1, "TIES") Then j += 2
                Dim e = SelectEnd(j, b)
                ' TOP n PERCENT emits no LIMIT, so every row is returned, and WITH TIES was
                ' skipped above, so tied rows are not added; SQL Server returns the requested
                ' share and the ties.
                Emit(sb, head & " " & Range(j, e) & If(percent, "", " LIMIT " & lim))
                Return e
            Case "UPDATE", "DELETE"
                If TokIs(i + 1, "TOP") AndAlso TokIs(i + 2, "(") Then
                    Emit(sb, x.Upper)
                    ' The TOP (n) of UPDATE or DELETE is dropped, so every matching row is
                    ' changed, unlike SQL Server, which stops after n rows.
                    Return Close(i + 2) + 1
                End If
            Case "INSERT"
                If Not TokIs(i + 1, "INTO") Then
                    Emit(sb, "INSERT INTO")
                    Return i + 1
                End If
            Case "COLLATE"
                ' COLLATE and its collation name are dropped, so string comparisons stay
                ' case-insensitive whatever collation SQL Server would apply.
                Return i + 2
            Case "ORDER"
                If Not TokIs(i + 1, "BY") Then Exit Select
                ' NULLs sort first in ascending order in T-SQL, last in PostgreSQL
                Dim e = OrderEnd(i + 2, b)
                Dim items = Split(i + 2, e).Select(Function(p)
                                                      Dim desc = T(p.B - 1).Is_("DESC")
                                                      Return Range(p.A, p.B) & If(desc, " NULLS LAST", " NULLS FIRST")
                                                  End Function)
                Emit(sb, "ORDER BY " & String.Join(", ", items))
                Return e
            Case "WITH"
                If TokIs(i + 1, "(") Then Return Close(i + 1) + 1
                If Tok(i + 1) IsNot Nothing AndAlso Tok(i + 1).IsName Then
                    Emit(sb, "WITH RECURSIVE")
                    Return i + 1
                End If
            Case "CROSS", "OUTER"
                If TokIs(i + 1, "APPLY") Then
                    Emit(sb, If(x.Upper = "CROSS", "CROSS JOIN LATERAL", "LEFT JOIN LATERAL"))
                    If x.Upper = "OUTER" AndAlso TokIs(i + 2, "(") Then
                        Dim c = Close(i + 2)
                        Dim e = c + 1
                        If TokIs(e, "AS") Then e += 1
                        If Tok(e) IsNot Nothing AndAlso Tok(e).IsName AndAlso Not Keywords.Contains(Tok(e).Upper) Then e += 1
                        Emit(sb, Range(i + 2, e) & " ON TRUE")
                        Return e
                    End If
                    Return i + 2
                End If
            Case "CURRENT_TIMESTAMP"
                Emit(sb, "tds_getdate()")
                Return i + 1
            Case "CURRENT_USER", "SYSTEM_USER", "SESSION_USER"
                Emit(sb, "tds_suser_sname()")
                Return i + 1
            Case "OPTION"
                If TokIs(i + 1, "(") Then Return Close(i + 1) + 1
        End Select
        Return -1
    End Function

    Private Function OrderEnd(j As Integer, b As Integer) As Integer
        Dim d = 0
        For k = j To b - 1
            Dim x = T(k)
            If x.Kind = TokKind.Op Then
                If x.Text = "(" Then d += 1
                If x.Text = ")" Then
                    d -= 1
                    If d < 0 Then Return k
                End If
                If x.Text = ";" AndAlso d = 0 Then Return k
            ElseIf d = 0 AndAlso x.Is_("UNION", "EXCEPT", "INTERSECT", "OPTION", "FOR", "OFFSET", "ROWS", "RANGE") Then
                Return k
            End If
        Next
        Return b
    End Function

    ''' <summary>Where the SELECT whose list starts at j ends: a ')' closing an outer parenthesis, UNION/EXCEPT/INTERSECT, ';' or b.</summary>
    Private Function SelectEnd(j As Integer, b As Integer) As Integer
        Dim d = 0
        For k = j To b - 1
            Dim x = T(k)
            If x.Kind = TokKind.Op Then
                If x.Text = "(" Then d += 1
                If x.Text = ")" Then
                    d -= 1
                    If d < 0 Then Return k
                End If
                If x.Text = ";" AndAlso d = 0 Then Return k
            ElseIf d = 0 AndAlso x.Is_("UNION", "EXCEPT", "INTERSECT") Then
                Return k
            End If
        Next
        Return b
    End Function

    ''' <summary>A call of a built-in function at i (name followed by '('). Returns the index after ')'.</summary>
    Private Function FunctionCall(i As Integer, sb As StringBuilder) As Integer
        Dim u = T(i).Upper
        Dim o = i + 1
        Dim c = Close(o)
        Dim args = Split(o + 1, c)
        Dim arg = Function(k As Integer) Range(args(k).A, args(k).B)
        Dim rest = Function(k As Integer) String.Join(", ", Enumerable.Range(k, Math.Max(0, args.Count - k)).Select(Function(n) arg(n)))
        Dim s As String
        Select Case u
            Case "CAST", "TRY_CAST"
                Dim asAt = Find(o + 1, c, "AS")
                ' TRY_CAST becomes a plain CAST, so a failed conversion raises an error instead of
                ' giving NULL as in SQL Server; TRY_CONVERT below does the same.
                s = "CAST(" & Range(o + 1, asAt) & " AS " & PgType(asAt + 1, c) & ")"
            Case "CONVERT", "TRY_CONVERT"
                Dim ty = PgType(args(0).A, args(0).B)
                If args.Count > 2 AndAlso ty = "citext" Then
                    s = "tds_datestr(" & arg(1) & ", " & arg(2) & ")"
                Else
                    ' Any style argument is ignored here, whereas SQL Server applies it, for
                    ' example when converting date strings.
                    s = "CAST(" & arg(1) & " AS " & ty & ")"
                End If
            Case "ISNULL" : s = "COALESCE(" & rest(0) & ")"
            Case "IIF" : s = "(CASE WHEN " & arg(0) & " THEN " & arg(1) & " ELSE " & arg(2) & " END)"
            Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME", "DATETRUNC"
                s = "tds_" & u.ToLowerInvariant() & "(" & Quote(DatePart(T(args(0).A).Value)) & If(args.Count > 1, ", " & rest(1), "") & ")"
            Case "COUNT"
                s = "tds_count(" & If(c = o + 2 AndAlso T(o + 1).Text = "*", "*", rest(0)) & ")"
            Case "COUNT_BIG" : s = "count(" & If(c = o + 2 AndAlso T(o + 1).Text = "*", "*", rest(0)) & ")"
            Case "GETDATE", "SYSDATETIME" : s = "tds_getdate()"
            Case "SUSER_NAME", "USER_NAME", "ORIGINAL_LOGIN", "SUSER_SNAME" : s = "tds_suser_sname()"
            ' IDENT_CURRENT ignores its table argument and returns the scope identity, whereas SQL
            ' Server gives the last identity for that table in any session.
            Case "SCOPE_IDENTITY", "IDENT_CURRENT" : s = "tds_scope_identity()"
            ' NEWSEQUENTIALID gives a random uuid here, so its values do not increase as in SQL
            ' Server.
            Case "NEWID", "NEWSEQUENTIALID" : s = "gen_random_uuid()"
            Case "LOG" : s = "ln(" & rest(0) & ")"
            Case "LOG10" : s = "log(" & rest(0) & ")"
            Case "CEILING" : s = "ceil(" & rest(0) & ")"
            Case "ROW_NUMBER", "RANK", "DENSE_RANK", "ABS", "FLOOR", "POWER", "SQRT", "SIGN", "EXP", "MIN", "MAX", "CONCAT", "ASCII", "UNICODE", "PI", "GREATEST", "LEAST"
                s = u.ToLowerInvariant() & "(" & rest(0) & ")"
            Case Else
                If TdsFunctions.Contains(u) Then
                    s = "tds_" & u.ToLowerInvariant() & "(" & rest(0) & ")"
                Else
                    s = Name(T(i).Value) & "(" & rest(0) & ")"
                End If
        End Select
        Emit(sb, s)
        Return c + 1
    End Function

    Public Shared Function DatePart(p As String) As String
        Select Case p.ToLowerInvariant()
            Case "yy", "yyyy", "year" : Return "year"
            Case "qq", "q", "quarter" : Return "quarter"
            Case "mm", "m", "month" : Return "month"
            Case "dy", "y", "dayofyear" : Return "dayofyear"
            Case "dd", "d", "day" : Return "day"
            Case "wk", "ww", "week" : Return "week"
            Case "dw", "w", "weekday" : Return "weekday"
            Case "hh", "hour" : Return "hour"
            Case "mi", "n", "minute" : Return "minute"
            Case "ss", "s", "second" : Return "second"
            Case "ms", "millisecond" : Return "millisecond"
            Case "mcs", "microsecond" : Return "microsecond"
            Case "ns", "nanosecond" : Return "nanosecond"
            Case Else : Return p.ToLowerInvariant()
        End Select
    End Function

    ''' <summary>The PostgreSQL type for the T-SQL type written in [a, b).</summary>
    Public Function PgType(a As Integer, b As Integer) As String
        Dim nm = T(a).Value.ToLowerInvariant()
        Dim ps As New List(Of String)
        If a + 1 < b AndAlso T(a + 1).Text = "(" Then
            For Each p In Split(a + 2, Close(a + 1))
                ps.Add(T(p.A).Text.ToLowerInvariant())
            Next
        End If
        Return MapType(nm, ps)
    End Function

    Public Shared Function MapType(nm As String, ps As List(Of String)) As String
        Dim p0 = If(ps.Count > 0 AndAlso IsNumeric(ps(0)), CInt(ps(0)), -1)
        Select Case nm
            Case "int", "integer" : Return "integer"
            Case "bigint" : Return "bigint"
            ' tinyint becomes smallint, so negative values and values above 255 are stored, where
            ' SQL Server's tinyint holds only 0 to 255.
            Case "smallint", "tinyint" : Return "smallint"
            Case "bit" : Return "boolean"
            Case "decimal", "numeric", "dec"
                Return "numeric(" & If(p0 > 0, p0, 18) & "," & If(ps.Count > 1, ps(1), "0") & ")"
            Case "money" : Return "numeric(19,4)"
            Case "smallmoney" : Return "numeric(10,4)"
            Case "float" : Return If(p0 > 0 AndAlso p0 <= 24, "real", "double precision")
            Case "real" : Return "real"
            Case "datetime" : Return "timestamp(3)"
            Case "smalldatetime" : Return "timestamp(0)"
            ' Fractional-second precision for datetime2 and time is capped at 6 and defaults to 6,
            ' while SQL Server allows and defaults to 7.
            Case "datetime2" : Return "timestamp(" & If(p0 >= 0, Math.Min(p0, 6), 6) & ")"
            Case "date" : Return "date"
            Case "time" : Return "time(" & If(p0 >= 0, Math.Min(p0, 6), 6) & ")"
            Case "datetimeoffset" : Return "timestamptz"
            Case "uniqueidentifier" : Return "uuid"
            ' Lengths are dropped: longer strings are stored without SQL Server's truncation
            ' error, and char values are not padded with spaces.
            Case "char", "nchar", "varchar", "nvarchar", "text", "ntext", "sysname", "xml" : Return "citext"
            Case "binary", "varbinary", "image", "rowversion", "timestamp" : Return "bytea"
            Case "sql_variant" : Return "text"
            Case Else : Return """" & nm & """"
        End Select
    End Function
End Class
