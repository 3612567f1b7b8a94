' Stand-in for SQL Server: T-SQL tokenizer and statement parser (batches and procedure bodies).
Public Enum TokKind
    Word        ' keyword or plain name
    Ident       ' [name] or "name"
    Str         ' 'text' or N'text' (Value holds the text)
    Num
    Hex         ' 0x...
    Var         ' @name
    SysVar      ' @@name
    Op
End Enum

Public Class Token
    Public Kind As TokKind
    Public Text As String
    Public Value As String
    Public Upper As String

    Public Function Is_(ParamArray words As String()) As Boolean
        If Kind <> TokKind.Word AndAlso Kind <> TokKind.Op Then Return False
        Return words.Contains(Upper)
    End Function

    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TokKind.Word OrElse Kind = TokKind.Ident
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

Public Module Lexer
    Public Function Tokenize(sql As String) As List(Of Token)
        Dim r As New List(Of Token)
        Dim i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim depth = 0
                Do
                    If sql.Substring(i).StartsWith("/*") Then
                        depth += 1 : i += 2
                    ElseIf sql.Substring(i).StartsWith("*/") Then
                        depth -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While depth > 0 AndAlso i < n
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                Dim s = i
                If c <> "'"c Then i += 1
                Dim v = ReadQuoted(sql, i, "'"c)
                r.Add(New Token With {.Kind = TokKind.Str, .Text = sql.Substring(s, i - s), .Value = v})
            ElseIf c = "["c Then
                Dim s = i
                Dim v = ReadQuoted(sql, i, "]"c)
                r.Add(New Token With {.Kind = TokKind.Ident, .Text = sql.Substring(s, i - s), .Value = v, .Upper = v.ToUpperInvariant()})
            ElseIf c = """"c Then
                Dim s = i
                Dim v = ReadQuoted(sql, i, """"c)
                r.Add(New Token With {.Kind = TokKind.Ident, .Text = sql.Substring(s, i - s), .Value = v, .Upper = v.ToUpperInvariant()})
            ElseIf c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                Dim s = i
                i += 2
                While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                r.Add(New Token With {.Kind = TokKind.Hex, .Text = sql.Substring(s, i - s), .Value = sql.Substring(s + 2, i - s - 2)})
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim s = i
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse ((sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c) AndAlso i + 2 < n AndAlso Char.IsDigit(sql(i + 2)))) Then
                    i += 2
                    While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                End If
                r.Add(New Token With {.Kind = TokKind.Num, .Text = sql.Substring(s, i - s)})
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                Dim s = i
                i += 1
                If c = "@"c AndAlso i < n AndAlso sql(i) = "@"c Then i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c OrElse sql(i) = "@"c) : i += 1 : End While
                Dim w = sql.Substring(s, i - s)
                Dim k = If(w.StartsWith("@@"), TokKind.SysVar, If(w.StartsWith("@"), TokKind.Var, TokKind.Word))
                r.Add(New Token With {.Kind = k, .Text = w, .Value = w, .Upper = w.ToUpperInvariant()})
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                ' Only these pairs become one operator; %=, &=, |= and ^=, which SQL Server
                ' accepts as compound assignments, come out here as two separate Op tokens.
                Dim op = If({"<>", "!=", "<=", ">=", "!<", "!>", "+=", "-=", "*=", "/=", "::"}.Contains(two), two, c.ToString())
                i += op.Length
                r.Add(New Token With {.Kind = TokKind.Op, .Text = op, .Value = op, .Upper = op})
            End If
        End While
        Return r
    End Function

    Private Function ReadQuoted(sql As String, ByRef i As Integer, close As Char) As String
        Dim sb As New StringBuilder
        i += 1
        While i < sql.Length
            If sql(i) = close Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                    sb.Append(close) : i += 2
                Else
                    i += 1
                    Return sb.ToString()
                End If
            Else
                sb.Append(sql(i)) : i += 1
            End If
        End While
        ' A string or quoted name with no closing quote ends at the end of the text and keeps what
        ' was read, unlike SQL Server, which rejects it with an unclosed quotation mark error.
        Return sb.ToString()
    End Function
End Module

''' <summary>A statement of a batch or body: IF/WHILE/BLOCK/TRY carry children, the rest carry their tokens.</summary>
Public Class Stmt
    Public Kind As String       ' IF, WHILE, BLOCK, TRY, or the first word of a plain statement (SELECT, INSERT, SET, ...)
    Public Toks As List(Of Token)   ' the statement's tokens, or the condition of IF/WHILE
    Public Body As List(Of Stmt)
    Public ElseBody As List(Of Stmt)
End Class

Public Class Parser
    Private ReadOnly _t As List(Of Token)
    Private _i As Integer

    Private Shared ReadOnly Starts As New HashSet(Of String)({"SELECT", "INSERT", "UPDATE", "DELETE", "SET", "IF", "WHILE", "BEGIN",
        "DECLARE", "EXEC", "EXECUTE", "RETURN", "PRINT", "RAISERROR", "THROW", "USE", "BACKUP", "RESTORE", "TRUNCATE", "COMMIT",
        "ROLLBACK", "BREAK", "CONTINUE", "ELSE", "GRANT", "DENY", "DROP", "ALTER", "CREATE", "WITH", "END", "MERGE"})

    Public Sub New(tokens As List(Of Token))
        _t = tokens
    End Sub

    Public Shared Function Parse(sql As String) As List(Of Stmt)
        Dim p As New Parser(Tokenize(sql))
        Return p.List(False)
    End Function

    Public Shared Function ParseTokens(toks As List(Of Token)) As List(Of Stmt)
        Return New Parser(toks).List(False)
    End Function

    Private Function Peek(Optional o As Integer = 0) As Token
        Return If(_i + o < _t.Count, _t(_i + o), Nothing)
    End Function

    Private Function PeekIs(o As Integer, ParamArray w As String()) As Boolean
        Dim t = Peek(o)
        Return t IsNot Nothing AndAlso t.Is_(w)
    End Function

    Private Function List(untilEnd As Boolean) As List(Of Stmt)
        Dim r As New List(Of Stmt)
        While _i < _t.Count
            If PeekIs(0, ";") Then
                _i += 1
            ElseIf untilEnd AndAlso PeekIs(0, "END") Then
                _i += 1
                Return r
            ElseIf PeekIs(0, "END", "ELSE") Then
                Throw New TdsError(156, "Incorrect syntax near the keyword '" & Peek().Text & "'.")
            Else
                r.Add(Statement())
            End If
        End While
        If untilEnd Then Throw New TdsError(102, "Incorrect syntax: BEGIN without END.")
        Return r
    End Function

    Private Function Statement() As Stmt
        Dim t = Peek()
        If t.Is_("IF", "WHILE") Then
            _i += 1
            Dim s As New Stmt With {.Kind = t.Upper, .Toks = Collect("IF")}
            s.Body = New List(Of Stmt) From {Statement()}
            While PeekIs(0, ";") : _i += 1 : End While
            If t.Upper = "IF" AndAlso PeekIs(0, "ELSE") Then
                _i += 1
                s.ElseBody = New List(Of Stmt) From {Statement()}
            End If
            Return s
        End If
        If t.Is_("BEGIN") AndAlso PeekIs(1, "TRY") Then
            _i += 2
            Dim s As New Stmt With {.Kind = "TRY", .Body = List(True)}
            If PeekIs(0, "TRY") Then _i += 1
            ' A TRY block with no BEGIN CATCH after it is accepted and ElseBody stays Nothing,
            ' while SQL Server requires END TRY to be followed directly by a CATCH block.
            If PeekIs(0, "BEGIN") AndAlso PeekIs(1, "CATCH") Then
                _i += 2
                s.ElseBody = List(True)
                If PeekIs(0, "CATCH") Then _i += 1
            End If
            Return s
        End If
        If t.Is_("BEGIN") AndAlso Not PeekIs(1, "TRAN", "TRANSACTION", "DISTRIBUTED") Then
            _i += 1
            Return New Stmt With {.Kind = "BLOCK", .Body = List(True)}
        End If
        Dim st = _i
        If t.Is_("CREATE", "ALTER") AndAlso (PeekIs(1, "PROC", "PROCEDURE", "FUNCTION", "VIEW", "TRIGGER") OrElse PeekIs(1, "OR")) Then
            _i = _t.Count
        Else
            _i += 1
            Collect(t.Upper)
        End If
        Return New Stmt With {.Kind = If(t.Kind = TokKind.Word, t.Upper, "?"), .Toks = _t.GetRange(st, _i - st)}
    End Function

    ''' <summary>Advances over the tokens of the current statement (first word already read), returns them.</summary>
    Private Function Collect(first As String) As List(Of Token)
        Dim st = _i
        Dim depth = 0, caseDepth = 0
        Dim insertBody = False, updateSet = False, cteMain = False
        While _i < _t.Count
            Dim t = _t(_i)
            If t.Kind = TokKind.Op Then
                If t.Text = "(" Then depth += 1
                If t.Text = ")" Then depth -= 1
                If depth = 0 AndAlso t.Text = ";" Then Exit While
            ElseIf depth = 0 AndAlso t.Kind = TokKind.Word Then
                Dim u = t.Upper
                Dim prev = If(_i > 0, _t(_i - 1).Upper, "")
                If u = "CASE" Then
                    caseDepth += 1
                ElseIf u = "END" AndAlso caseDepth > 0 Then
                    caseDepth -= 1
                ElseIf caseDepth = 0 AndAlso Starts.Contains(u) Then
                    Dim starts = True
                    Select Case u
                        Case "SELECT"
                            If {"UNION", "ALL", "EXCEPT", "INTERSECT"}.Contains(prev) OrElse first = "DECLARE" Then
                                starts = False
                            ElseIf first = "INSERT" AndAlso Not insertBody Then
                                insertBody = True : starts = False
                            ElseIf first = "WITH" AndAlso Not cteMain Then
                                cteMain = True : starts = False
                            End If
                        Case "INSERT", "UPDATE", "DELETE"
                            If prev = "ON" OrElse prev = "FOR" Then
                                starts = False
                            ElseIf first = "WITH" AndAlso Not cteMain Then
                                cteMain = True : starts = False
                            End If
                        Case "SET"
                            If prev = "DELETE" OrElse prev = "UPDATE" Then
                                starts = False
                            ElseIf first = "UPDATE" AndAlso Not updateSet Then
                                updateSet = True : starts = False
                            End If
                        Case "EXEC", "EXECUTE"
                            If first = "INSERT" AndAlso Not insertBody Then insertBody = True : starts = False
                        Case "DROP", "ALTER"
                            If first = "ALTER" AndAlso (u = "DROP" OrElse PeekIs(1, "COLUMN")) Then starts = False
                        Case "WITH"
                            Dim n1 = Peek(1), n2 = Peek(2)
                            starts = n1 IsNot Nothing AndAlso n1.IsName AndAlso n2 IsNot Nothing AndAlso n2.Is_("AS", "(") AndAlso Not n1.Is_("CHECK", "NOCHECK")
                    End Select
                    If starts Then Exit While
                End If
                If u = "VALUES" Then insertBody = True
            End If
            _i += 1
        End While
        Return _t.GetRange(st, _i - st)
    End Function
End Class

''' <summary>An error sent back to the client as an ERROR token.</summary>
Public Class TdsError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Integer

    Public Sub New(number As Integer, message As String, Optional severity As Integer = 16)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class
