' Stand-in for SQL Server: CREATE PROCEDURE / CREATE FUNCTION into PL/pgSQL (procedures are functions returning
' their RETURN value; parameters keep their names as v_<name>, so callers pass them by name), inline table-valued
' functions into SQL functions returning TABLE.
Imports Npgsql

Public Class Procedural
    Inherits SqlScope
    Private ReadOnly _decls As New List(Of String)
    Private ReadOnly _sb As New StringBuilder
    Private _isProc As Boolean
    Private _usesRowCount As Boolean
    Private _loop As Integer

    Public Shared Function VarName(n As String) As String
        Return "v_" & n.TrimStart("@"c).ToLowerInvariant()
    End Function

    Public Overrides Function Var(name As String) As String
        Return VarName(name)
    End Function

    Public Overrides Function SysVar(name As String) As String
        Select Case name
            Case "@@ROWCOUNT" : _usesRowCount = True : Return "tds_rowcount"
            Case "@@IDENTITY" : Return "tds_scope_identity()"
            ' @@TRANCOUNT is always 1 in this stub, while SQL Server reports the caller's actual
            ' transaction nesting level, which can also be 0.
            Case "@@TRANCOUNT" : Return "1"
            Case "@@DATEFIRST" : Return "7"
            ' @@ERROR and @@OPTIONS are fixed at 0 here, whereas SQL Server gives the last
            ' statement's error number and the session's SET option bits.
            Case "@@ERROR", "@@OPTIONS" : Return "0"
            Case "@@SPID" : Return "pg_backend_pid()"
            Case Else : Return "NULL"
        End Select
    End Function

    ''' <summary>CREATE/ALTER PROCEDURE|FUNCTION; i is the index of PROCEDURE/FUNCTION in t.</summary>
    Public Shared Sub Create(scope As BatchScope, t As List(Of Token), i As Integer)
        Dim p As New Procedural With {._isProc = t(i).Upper.StartsWith("PROC")}
        Dim alter = t(0).Is_("ALTER") OrElse t(1).Is_("OR")
        Dim tr As New Tsql(t, p)
        Dim nameEnd = i + 2
        While nameEnd < t.Count AndAlso t(nameEnd).Text = "." : nameEnd += 2 : End While
        Dim name = tr.Range(i + 1, nameEnd)
        ' parameters: up to AS (procedures) or RETURNS (functions)
        Dim a = nameEnd, b = tr.Find(a, t.Count, If(p._isProc, "AS", "RETURNS"))
        If b < 0 Then Throw New TdsError(102, "Incorrect syntax near '" & t(t.Count - 1).Text & "'.", 15)
        Dim headEnd = b
        If a < b AndAlso t(a).Text = "(" AndAlso tr.Close(a) = b - 1 Then a += 1 : b -= 1
        Dim withAt = tr.Find(a, b, "WITH")
        Dim pars As New List(Of (Name As String, Type As String, Pg As String))
        For Each x In tr.Split(a, If(withAt >= 0, withAt, b))
            Dim e = x.B
            ' OUTPUT and READONLY are dropped, so the generated parameter is input only and no
            ' value flows back to the caller, unlike SQL Server output parameters.
            While t(e - 1).Is_("OUTPUT", "OUT", "READONLY") : e -= 1 : End While
            Dim eq = tr.Find(x.A, e, "=")
            Dim ty = x.A + 1
            If t(ty).Is_("AS") Then ty += 1
            Dim v As New Variable
            v.SetType(String.Join("", t.Skip(ty).Take(If(eq < 0, e, eq) - ty).Select(Function(z) z.Text)))
            pars.Add((t(x.A).Value, v.TsqlType, v.PgType))
            If eq >= 0 Then pars(pars.Count - 1) = (t(x.A).Value, v.TsqlType, v.PgType & " DEFAULT " & tr.Range(eq + 1, e))
        Next
        Dim header = name & "(" & String.Join(", ", pars.Select(Function(z) VarName(z.Name) & " " & z.Pg)) & ")"
        Dim sql As String
        If p._isProc Then
            Dim body = headEnd + 1
            sql = "CREATE FUNCTION " & header & " RETURNS integer LANGUAGE plpgsql AS $tds$" & p.Body(t, body, t.Count) & "$tds$"
        Else
            Dim r = headEnd + 1
            Dim asAt = tr.Find(r, t.Count, "AS")
            If t(r).Is_("TABLE") Then
                Dim retAt = tr.Find(asAt + 1, t.Count, "RETURN")
                Dim sel = tr.Range(retAt + 1, t.Count)
                sql = "CREATE FUNCTION " & header & " RETURNS TABLE (" & Describe(scope, t, retAt + 1, pars) & ") LANGUAGE sql STABLE AS $tds$" & sel & "$tds$"
            ElseIf t(r).Kind = TokKind.Var Then
                Throw New TdsError(102, "Multi-statement table-valued functions are not supported.")
            Else
                Dim te = r + 1
                If te < t.Count AndAlso t(te).Text = "(" Then te = tr.Close(te) + 1
                Dim retType = tr.PgType(r, te)
                sql = "CREATE FUNCTION " & header & " RETURNS " & retType & " LANGUAGE plpgsql AS $tds$" & p.Body(t, asAt + 1, t.Count) & "$tds$"
            End If
        End If
        If alter Then scope.SendDdl("DROP FUNCTION IF EXISTS " & name, New Dictionary(Of String, String))
        scope.SendDdl(sql, p.Names)
    End Sub

    ''' <summary>The result columns of an inline table-valued function, found by describing its SELECT.</summary>
    Private Shared Function Describe(scope As BatchScope, t As List(Of Token), a As Integer, pars As List(Of (Name As String, Type As String, Pg As String))) As String
        Dim body = t.GetRange(a, t.Count - a)
        Dim tr = scope.Translator(body)
        For Each x In pars
            Dim v As New Variable With {.Name = x.Name}
            v.SetType(x.Type)
            scope.Vars(x.Name) = v
        Next
        Dim sql = tr.All()
        Dim cols As New List(Of String)
        Using cmd As New NpgsqlCommand(sql, scope.S.Pg, scope.S.Tx)
            cmd.Parameters.AddRange(scope.Params.ToArray())
            Using rd = cmd.ExecuteReader(Data.CommandBehavior.SchemaOnly)
                For i = 0 To rd.FieldCount - 1
                    Dim ty = rd.GetDataTypeName(i)
                    If ty = "unknown" Then ty = "text"
                    cols.Add(Backend.QuoteId(rd.GetName(i)) & " " & ty)
                Next
            End Using
        End Using
        For Each x In pars
            scope.Vars.Remove(x.Name)
        Next
        scope.Params = New List(Of NpgsqlParameter)
        Return String.Join(", ", cols)
    End Function

    ''' <summary>The PL/pgSQL block for the T-SQL statements in [a, b).</summary>
    Private Function Body(t As List(Of Token), a As Integer, b As Integer) As String
        Dim stmts = Parser.ParseTokens(t.GetRange(a, b - a))
        For Each s In stmts
            Statement(s)
        Next
        If _isProc Then _sb.AppendLine("RETURN 0;")
        Dim d As New StringBuilder(vbLf & "DECLARE" & vbLf & "tds_rowcount bigint := 0;" & vbLf & "tds_r record;" & vbLf)
        For Each x In _decls
            d.AppendLine(x)
        Next
        Return d.ToString() & "BEGIN" & vbLf & _sb.ToString() & "END" & vbLf
    End Function

    Private Sub Line(s As String)
        _sb.AppendLine(s)
    End Sub

    Private Sub Statements(list As List(Of Stmt))
        For Each s In list
            Statement(s)
        Next
    End Sub

    Private Sub Statement(st As Stmt)
        Dim t = st.Toks
        Dim tr = If(t Is Nothing, Nothing, New Tsql(t, Me))
        Select Case st.Kind
            Case "BLOCK" : Statements(st.Body)
            Case "IF"
                Line("IF " & tr.All() & " THEN")
                Statements(st.Body)
                If st.ElseBody IsNot Nothing Then
                    Line("ELSE")
                    Statements(st.ElseBody)
                End If
                Line("END IF;")
            Case "WHILE"
                Line("WHILE " & tr.All() & " LOOP")
                _loop += 1
                Statements(st.Body)
                _loop -= 1
                Line("END LOOP;")
            Case "TRY"
                Line("BEGIN")
                Statements(st.Body)
                Line("EXCEPTION WHEN OTHERS THEN")
                If st.ElseBody IsNot Nothing Then Statements(st.ElseBody)
                Line("NULL;")
                Line("END;")
            Case "BREAK" : Line("EXIT;")
            Case "CONTINUE" : Line("CONTINUE;")
            Case "RETURN"
                Dim e = If(t.Count > 1, tr.Range(1, t.Count), "")
                Line("RETURN " & If(e = "", If(_isProc, "0", "NULL"), If(_isProc, "COALESCE((" & e & ")::integer, 0)", e)) & ";")
            Case "DECLARE"
                For Each p In tr.Split(1, t.Count)
                    Dim a = p.A + 1
                    If t(a).Is_("AS") Then a += 1
                    ' Table variables and cursors are refused here, though SQL Server allows both
                    ' in procedures.
                    If t(a).Is_("TABLE", "CURSOR") Then Throw New TdsError(102, "Table variables and cursors are not supported.")
                    Dim eq = tr.Find(a, p.B, "=")
                    Dim v As New Variable
                    v.SetType(String.Join("", t.Skip(a).Take(If(eq < 0, p.B, eq) - a).Select(Function(x) x.Text)))
                    _decls.Add(VarName(t(p.A).Value) & " " & v.PgType & ";")
                    If eq >= 0 Then Line(VarName(t(p.A).Value) & " := (" & tr.Range(eq + 1, p.B) & ");")
                Next
            Case "SET"
                ' SET of anything but a variable, such as SET NOCOUNT ON, is silently dropped
                ' here, whereas SQL Server applies the option.
                If t.Count > 2 AndAlso t(1).Kind = TokKind.Var Then
                    Dim v = VarName(t(1).Value)
                    Dim op = t(2).Text
                    Line(v & " := " & If(op.Length = 2, v & " " & op(0) & " ", "") & "(" & tr.Range(3, t.Count) & ");")
                End If
            Case "SELECT"
                If t.Count > 2 AndAlso t(1).Kind = TokKind.Var AndAlso t(2).Text = "=" Then
                    SelectAssign(t, tr)
                Else
                    ' A plain SELECT runs with PERFORM, so its rows are discarded; in SQL Server a
                    ' SELECT inside a procedure sends a result set to the client.
                    Line("PERFORM " & tr.All().Substring(6) & ";")
                    RowCountLine()
                End If
            Case "INSERT", "UPDATE", "DELETE", "WITH", "TRUNCATE", "MERGE"
                Line(tr.All() & ";")
                RowCountLine()
            Case "EXEC", "EXECUTE"
                Dim i = 1
                Dim target As String = Nothing
                If t(1).Kind = TokKind.Var AndAlso t(2).Text = "=" Then target = VarName(t(1).Value) : i = 3
                Dim ns = i
                While i + 1 < t.Count AndAlso t(i + 1).Text = "." : i += 2 : End While
                Dim args As New List(Of String)
                If i + 1 < t.Count Then
                    For Each p In tr.Split(i + 1, t.Count)
                        Dim e = p.B
                        If t(e - 1).Is_("OUTPUT", "OUT") Then e -= 1
                        If t(p.A).Kind = TokKind.Var AndAlso t(p.A + 1).Text = "=" Then
                            args.Add(VarName(t(p.A).Value) & " => " & tr.Range(p.A + 2, e))
                        Else
                            args.Add(tr.Range(p.A, e))
                        End If
                    Next
                End If
                Dim callText = tr.Range(ns, i + 1) & "(" & String.Join(", ", args) & ")"
                Line(If(target Is Nothing, "PERFORM " & callText, target & " := " & callText) & ";")
            Case "PRINT" : Line("RAISE NOTICE '%', " & tr.Range(1, t.Count) & ";")
            Case "RAISERROR", "THROW"
                Dim a = If(t(1).Text = "(", 2, 1)
                Dim ps = tr.Split(a, If(a = 2, tr.Close(1), t.Count))
                ' Error number, severity and state are ignored here, so RAISERROR with severity 10
                ' or less still aborts, whereas SQL Server treats it as an informational message.
                Dim msg = If(t(0).Is_("THROW"), ps(1), ps(0))
                Line("RAISE EXCEPTION '%', " & tr.Range(msg.A, msg.B) & ";")
            ' These are skipped in this stub, while SQL Server runs transaction control, USE and
            ' permission statements inside a procedure.
            Case "BEGIN", "COMMIT", "ROLLBACK", "SAVE", "USE", "GRANT", "DENY"
                ' transactions belong to the caller; nothing to do inside a function
            Case Else
                Throw New TdsError(102, "Statement " & st.Kind & " is not supported in a procedure here.")
        End Select
    End Sub

    Private Sub RowCountLine()
        Line("GET DIAGNOSTICS tds_rowcount = ROW_COUNT;")
    End Sub

    ''' <summary>SELECT @a = x, @b = y FROM ...: the last row's values; the variables keep theirs when there is no row.</summary>
    Private Sub SelectAssign(t As List(Of Token), tr As Tsql)
        Dim from = tr.Find(1, t.Count, "FROM")
        Dim listEnd = If(from < 0, tr.Find(1, t.Count, "WHERE", "ORDER", "GROUP"), from)
        If listEnd < 0 Then listEnd = t.Count
        Dim items As New List(Of String)
        Dim assigns As New List(Of String)
        For Each p In tr.Split(1, listEnd)
            items.Add("(" & tr.Range(p.A + 2, p.B) & ") AS c" & items.Count)
            assigns.Add(VarName(t(p.A).Value) & " := tds_r.c" & assigns.Count & ";")
        Next
        Line("tds_rowcount := 0;")
        Line("FOR tds_r IN SELECT " & String.Join(", ", items) & " " & tr.Range(listEnd, t.Count) & " LOOP")
        For Each a In assigns
            Line(a)
        Next
        Line("tds_rowcount := tds_rowcount + 1;")
        Line("END LOOP;")
    End Sub
End Class
