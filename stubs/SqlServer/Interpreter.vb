' Stand-in for SQL Server: runs a T-SQL batch. Control flow (IF, WHILE, BEGIN/END, TRY), variables, EXEC and the
' server statements (USE, CREATE DATABASE, BACKUP, RESTORE, transactions) are carried out here; every query and
' DML statement is translated and run by PostgreSQL, its results sent back as TDS tokens.
Imports Npgsql

''' <summary>A T-SQL variable or RPC parameter with its declared type.</summary>
Public Class Variable
    Public Name As String
    Public TsqlType As String = "sql_variant"
    Public PgType As String = "text"
    Public Value As Object
    Public Output As Boolean
    Public Ordinal As Integer

    Public Sub SetType(t As String)
        TsqlType = t.Trim().ToLowerInvariant()
        Dim m = RegularExpressions.Regex.Match(TsqlType, "^\[?(\w+)\]?\s*(\((.*)\))?")
        Dim ps = If(m.Groups(3).Success, m.Groups(3).Value.Split(","c).Select(Function(x) x.Trim()).ToList(), New List(Of String))
        PgType = Tsql.MapType(m.Groups(1).Value, ps)
    End Sub

    ''' <summary>"@p0 int, @p1 nvarchar(4000) output" → name → type.</summary>
    Public Shared Function ParseDeclarations(decl As String) As Dictionary(Of String, String)
        Dim r As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim toks = Tokenize(decl)
        Dim tr As New Tsql(toks, Nothing)
        For Each p In tr.Split(0, toks.Count)
            If p.B - p.A < 2 Then Continue For
            Dim e = p.B
            If toks(e - 1).Is_("OUTPUT", "OUT", "READONLY") Then e -= 1
            r(toks(p.A).Value) = String.Join("", toks.Skip(p.A + 1).Take(e - p.A - 1).Select(Function(x) x.Text))
        Next
        Return r
    End Function

    ''' <summary>The column description used to send the value back (RETURNVALUE).</summary>
    Public Function Column() As TdsColumn
        Dim c As New TdsColumn With {.Name = Name}
        Dim b = RegularExpressions.Regex.Match(TsqlType, "^\w+").Value
        Select Case b
            Case "tinyint" : c.Kind = ColKind.Int1
            Case "smallint" : c.Kind = ColKind.Int2
            Case "int" : c.Kind = ColKind.Int4
            Case "bigint" : c.Kind = ColKind.Int8
            Case "bit" : c.Kind = ColKind.Bit
            Case "decimal", "numeric", "money", "smallmoney"
                c.Kind = ColKind.Dec
                Dim m = RegularExpressions.Regex.Match(PgType, "\((\d+),(\d+)\)")
                c.Precision = CByte(m.Groups(1).Value) : c.Scale = CByte(m.Groups(2).Value)
            Case "float" : c.Kind = ColKind.Float8
            Case "real" : c.Kind = ColKind.Float4
            Case "datetime", "smalldatetime" : c.Kind = ColKind.DateTime
            Case "datetime2", "datetimeoffset" : c.Kind = ColKind.DateTime2
            Case "date" : c.Kind = ColKind.DateOnly
            Case "time" : c.Kind = ColKind.TimeOnly
            Case "uniqueidentifier" : c.Kind = ColKind.Guid
            Case "binary", "varbinary", "image" : c.Kind = ColKind.VarBinary : c.Max = True
            Case Else : c.Kind = ColKind.NVarChar : c.Max = True
        End Select
        Return c
    End Function
End Class

Friend Class ReturnSignal : Inherits Exception
End Class
Friend Class BreakSignal : Inherits Exception
End Class
Friend Class ContinueSignal : Inherits Exception
End Class

Partial Public Class BatchScope
    Inherits SqlScope
    Public ReadOnly S As Session
    Public ReadOnly W As TdsWriter
    Public ReadOnly InProc As Boolean
    Public ReadOnly Vars As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
    Public Params As New List(Of NpgsqlParameter)
    Public RowCount As Long
    Private _identityInsert As String
    Private _dbNames As Dictionary(Of String, String)

    Public Sub New(s As Session, w As TdsWriter, inProc As Boolean)
        Me.S = s
        Me.W = w
        Me.InProc = inProc
    End Sub

    Private ReadOnly Property DoneToken As Integer
        Get
            Return If(InProc, &HFF, &HFD)
        End Get
    End Property

    Public Overrides Function Var(name As String) As String
        Dim v As Variable = Nothing
        If Not Vars.TryGetValue(name, v) Then Throw New TdsError(137, "Must declare the scalar variable """ & name & """.", 15)
        Params.Add(ResultSet.Param(v.Value))
        Return "$" & Params.Count & "::" & v.PgType
    End Function

    Public Overrides Function SysVar(name As String) As String
        Select Case name
            Case "@@ROWCOUNT" : Return RowCount.ToString()
            Case "@@IDENTITY" : Return "tds_scope_identity()"
            ' @@DATEFIRST is always 7, @@ERROR and @@OPTIONS always 0 and @@FETCH_STATUS always -1
            ' here; in SQL Server @@DATEFIRST follows SET DATEFIRST, @@ERROR holds the last
            ' statement's error number and @@OPTIONS the session's SET options.
            Case "@@DATEFIRST" : Return "7"
            Case "@@TRANCOUNT" : Return S.TranCount.ToString()
            Case "@@SPID" : Return S.Spid.ToString()
            Case "@@ERROR", "@@OPTIONS" : Return "0"
            Case "@@FETCH_STATUS" : Return "-1"
            Case "@@MAX_PRECISION" : Return "38"
            Case "@@VERSION" : Return "'Microsoft SQL Server 2008 R2 (10.50.2500.0) - stand-in on PostgreSQL'"
            Case "@@SERVERNAME" : Return "'localhost'"
            Case "@@SERVICENAME" : Return "'MSSQLSERVER'"
            Case "@@LANGUAGE" : Return "'us_english'"
            Case Else : Throw New TdsError(137, "Unknown system variable " & name & ".", 15)
        End Select
    End Function

    Public Sub RunText(text As String)
        Try
            ExecList(Parser.Parse(text))
        Catch ex As ReturnSignal
        Finally
            If _identityInsert IsNot Nothing Then SyncIdentity()
        End Try
    End Sub

    Private Sub ExecList(list As List(Of Stmt))
        For Each st In list
            Exec(st)
        Next
    End Sub

    Private Sub Exec(st As Stmt)
        Select Case st.Kind
            Case "BLOCK" : ExecList(st.Body)
            Case "IF"
                If Condition(st.Toks) Then
                    ExecList(st.Body)
                ElseIf st.ElseBody IsNot Nothing Then
                    ExecList(st.ElseBody)
                End If
            Case "WHILE"
                While Condition(st.Toks)
                    Try
                        ExecList(st.Body)
                    Catch ex As BreakSignal
                        Exit While
                    Catch ex As ContinueSignal
                    End Try
                End While
            Case "TRY"
                Try
                    ExecList(st.Body)
                Catch ex As Exception When TypeOf ex Is TdsError OrElse TypeOf ex Is NpgsqlException
                    If st.ElseBody IsNot Nothing Then ExecList(st.ElseBody)
                End Try
            Case "BREAK" : Throw New BreakSignal
            Case "CONTINUE" : Throw New ContinueSignal
            Case "RETURN" : Throw New ReturnSignal
            Case Else : Statement(st)
        End Select
    End Sub

    ''' <summary>Translates tokens in this scope; parameters and names start afresh.</summary>
    Public Function Translator(toks As List(Of Token)) As Tsql
        Params = New List(Of NpgsqlParameter)
        Names.Clear()
        Aliases.Clear()
        Return New Tsql(toks, Me)
    End Function

    Private Function Scalar(sql As String) As Object
        Dim rs = Query(sql)
        Return If(rs.Rows.Count = 0, Nothing, rs.Rows(rs.Rows.Count - 1)(0))
    End Function

    Private Function Condition(toks As List(Of Token)) As Boolean
        Dim tr = Translator(toks)
        Return Convert.ToInt32(Scalar("SELECT CASE WHEN " & tr.All() & " THEN 1 ELSE 0 END")) = 1
    End Function

    Private Function ResultName(pgName As String) As String
        Dim n As String = Nothing
        If Aliases.TryGetValue(pgName, n) Then Return n
        If _dbNames IsNot Nothing AndAlso _dbNames.TryGetValue(pgName, n) Then Return n
        If Names.TryGetValue(pgName, n) Then Return n
        Return pgName
    End Function

    ''' <summary>Runs one PostgreSQL statement with the current parameters (a savepoint guards it inside a transaction).
    ''' Outside a transaction, a statement whose connection was ended (a RESTORE of its database) runs again on a new one.</summary>
    Private Function Run(sql As String, onResult As Action(Of NpgsqlDataReader)) As Long
        If S.Tx Is Nothing AndAlso S.Pg.FullState <> Data.ConnectionState.Open Then S.Reconnect()
        Dim ps = Params
        Params = New List(Of NpgsqlParameter)
        Try
            Return RunOnce(sql, ps, onResult)
        Catch ex As NpgsqlException When S.Tx Is Nothing AndAlso S.Pg.FullState <> Data.ConnectionState.Open
            S.Reconnect()
            Return RunOnce(sql, ps.Select(Function(p) p.Clone()).ToList(), onResult)
        End Try
    End Function

    Private Function RunOnce(sql As String, ps As List(Of NpgsqlParameter), onResult As Action(Of NpgsqlDataReader)) As Long
        _dbNames = Backend.NameMap(S.Pg)
        Dim tx = S.Tx
        If tx IsNot Nothing Then tx.Save("tds_stmt")
        Try
            Dim affected As Long
            Using cmd As New NpgsqlCommand(sql, S.Pg, tx)
                cmd.CommandTimeout = 0
                cmd.Parameters.AddRange(ps.ToArray())
                Using rd = cmd.ExecuteReader()
                    Do
                        If rd.FieldCount > 0 Then onResult(rd)
                    Loop While rd.NextResult()
                    affected = rd.RecordsAffected
                End Using
            End Using
            If tx IsNot Nothing Then tx.Release("tds_stmt")
            Return affected
        Catch ex As Exception
            If tx IsNot Nothing AndAlso S.Pg.State = Data.ConnectionState.Open Then
                Try
                    tx.Rollback("tds_stmt")
                Catch
                End Try
            End If
            Throw
        End Try
    End Function

    ''' <summary>Runs a query and returns its (last) result set, sending nothing.</summary>
    Private Function Query(sql As String) As ResultSet
        Dim rs As New ResultSet
        Run(sql, Sub(rd) rs = ResultSet.Read(rd, AddressOf ResultName))
        Return rs
    End Function

    ''' <summary>Runs a statement and sends its results and DONE token with the rows affected.</summary>
    Private Sub Send(sql As String, curCmd As Integer)
        Dim rows As Long = -1
        Dim affected = Run(sql, Sub(rd)
                                    Dim rs = ResultSet.Read(rd, AddressOf ResultName)
                                    W.ColMetadata(rs.Columns)
                                    For Each r In rs.Rows
                                        W.Row(rs.Columns, r)
                                    Next
                                    rows = rs.Rows.Count
                                    W.Done(DoneToken, If(S.NoCount, 0, TdsWriter.DoneCount), &HC1, rows)
                                End Sub)
        If rows >= 0 Then
            RowCount = rows
        ElseIf curCmd = 0 Then
            RowCount = 0
            W.Done(DoneToken, 0, 0, 0)
        Else
            RowCount = Math.Max(0, affected)
            W.Done(DoneToken, If(S.NoCount, 0, TdsWriter.DoneCount), curCmd, RowCount)
        End If
    End Sub

    ''' <summary>Runs DDL, recording the spelling of the names it defines.</summary>
    Public Sub SendDdl(sql As String, names As Dictionary(Of String, String))
        Send(sql, 0)
        Backend.RecordNames(S.Pg, S.Tx, names)
    End Sub

    Private Sub Assign(v As Variable, value As Object)
        v.Value = value
    End Sub

    Private Function GetVar(name As String) As Variable
        Dim v As Variable = Nothing
        If Not Vars.TryGetValue(name, v) Then Throw New TdsError(137, "Must declare the scalar variable """ & name & """.", 15)
        Return v
    End Function

    Private Sub Statement(st As Stmt)
        Dim t = st.Toks
        Dim k = st.Kind
        Dim second = If(t.Count > 1, t(1).Upper, "")
        Select Case k
            Case "SELECT"
                If t.Count > 2 AndAlso t(1).Kind = TokKind.Var AndAlso t(2).Text = "=" Then
                    SelectAssign(t)
                Else
                    Send(Translator(t).All(), &HC1)
                End If
            Case "INSERT" : Send(Translator(t).All(), &HC3)
            Case "UPDATE" : Send(Translator(t).All(), &HC5)
            Case "DELETE" : Send(Translator(t).All(), &HC4)
            Case "WITH", "MERGE" : Send(Translator(t).All(), &HC1)
            Case "TRUNCATE" : Send(Translator(t).All(), 0)
            Case "DECLARE" : DeclareVars(t)
            Case "SET" : SetStatement(t)
            Case "EXEC", "EXECUTE" : ExecProc(t)
            Case "USE" : S.UseDatabase(t(1).Value, W) : W.Done(DoneToken, 0, 0, 0)
            Case "BEGIN" : S.BeginTran(W) : W.Done(DoneToken, 0, 0, 0)
            Case "COMMIT", "ROLLBACK"
                ' Only commit or rollback is passed on, so ROLLBACK TRANSACTION with a savepoint
                ' name does not stop at that savepoint as it does in SQL Server.
                S.EndTran(k = "COMMIT", W)
                W.Done(DoneToken, 0, 0, 0)
            ' Outside a transaction SAVE does nothing here, where SQL Server raises error 628.
            Case "SAVE" : S.Tx?.Save("sp_" & t(2).Value)
            Case "CREATE", "ALTER", "DROP"
                If second = "DATABASE" Then
                    ' Only the name is used, so COLLATE, file and other options of CREATE DATABASE
                    ' are ignored, and DROP DATABASE takes a single name while SQL Server accepts
                    ' a comma-separated list.
                    If k = "CREATE" Then Backend.CreateDatabase(t(2).Value)
                    If k = "DROP" Then Backend.DropDatabase(t(If(t(2).Is_("IF"), 4, 2)).Value)
                    W.Done(DoneToken, 0, 0, 0)
                Else
                    Ddl.Run(Me, st)
                End If
            Case "BACKUP", "RESTORE"
                Dim f = t.FirstOrDefault(Function(x) x.Kind = TokKind.Str)
                If second <> "DATABASE" OrElse f Is Nothing Then Throw New TdsError(3013, k & " " & second & " is not supported.")
                ' Only the first string is used as the file; WITH options such as INIT,
                ' DIFFERENTIAL or MOVE are ignored, and BACKUP LOG and the other kinds are refused
                ' above.
                If k = "BACKUP" Then Backend.Backup(t(2).Value, f.Value) Else Backend.Restore(t(2).Value, f.Value)
                W.Message(False, 3014, 0, k & " DATABASE successfully processed.")
                W.Done(DoneToken, 0, 0, 0)
            Case "PRINT"
                W.Message(False, 0, 0, Convert.ToString(Scalar("SELECT CAST(" & Translator(t).Range(1, t.Count) & " AS text)")))
            Case "RAISERROR", "THROW" : RaiseError(t)
            ' These have no effect here; WAITFOR DELAY returns at once instead of waiting as in
            ' SQL Server.
            Case "GRANT", "DENY", "REVOKE", "CHECKPOINT", "DBCC", "WAITFOR"
                W.Done(DoneToken, 0, 0, 0)
            Case Else
                Throw New TdsError(102, "Incorrect syntax near '" & t(0).Text & "'.", 15)
        End Select
    End Sub

    Private Sub DeclareVars(t As List(Of Token))
        Dim tr = Translator(t)
        For Each p In tr.Split(1, t.Count)
            Dim v As New Variable With {.Name = t(p.A).Value}
            Dim a = p.A + 1
            If t(a).Is_("AS") Then a += 1
            If t(a).Is_("TABLE", "CURSOR") Then Throw New TdsError(102, "Table variables and cursors are not supported.", 15)
            Dim eq = tr.Find(a, p.B, "=")
            Dim e = If(eq < 0, p.B, eq)
            v.SetType(String.Join("", t.Skip(a).Take(e - a).Select(Function(x) x.Text)))
            Vars(v.Name) = v
            If eq >= 0 Then
                Dim x = Translator(t)
                v.Value = Scalar("SELECT CAST((" & x.Range(eq + 1, p.B) & ") AS " & v.PgType & ")")
            End If
        Next
    End Sub

    Private Sub SetStatement(t As List(Of Token))
        If t.Count > 2 AndAlso t(1).Kind = TokKind.Var Then
            Dim v = GetVar(t(1).Value)
            Dim op = t(2).Text
            Dim tr = Translator(t)
            Dim expr = tr.Range(3, t.Count)
            If op.Length = 2 Then expr = tr.Range(1, 2) & " " & op(0) & " (" & expr & ")"
            v.Value = Scalar("SELECT CAST((" & expr & ") AS " & v.PgType & ")")
            Return
        End If
        Dim optName = If(t.Count > 1, t(1).Upper, "")
        Dim onOff = t(t.Count - 1).Upper
        Select Case optName
            ' SET options other than NOCOUNT and IDENTITY_INSERT, such as XACT_ABORT or
            ' DATEFORMAT, are accepted and have no effect.
            Case "NOCOUNT" : S.NoCount = (onOff = "ON")
            Case "IDENTITY_INSERT"
                Dim tbl = Translator(t).Range(2, t.Count - 1)
                If onOff = "ON" Then
                    _identityInsert = tbl
                Else
                    _identityInsert = tbl
                    SyncIdentity()
                End If
        End Select
    End Sub

    ''' <summary>After identity values were inserted explicitly, later rows continue above the highest.</summary>
    Private Sub SyncIdentity()
        Dim tbl = _identityInsert
        _identityInsert = Nothing
        Params = New List(Of NpgsqlParameter)
        Run("SELECT tds_identity_sync(" & Tsql.Quote(tbl) & "::regclass)", Sub(rd)
                                                                      End Sub)
    End Sub

    ''' <summary>SELECT @a = x, @b = y FROM ...: the last row's values go into the variables.</summary>
    Private Sub SelectAssign(t As List(Of Token))
        Dim tr = Translator(t)
        Dim from = tr.Find(1, t.Count, "FROM")
        Dim listEnd = If(from < 0, tr.Find(1, t.Count, "WHERE", "ORDER", "GROUP", "UNION"), from)
        If listEnd < 0 Then listEnd = t.Count
        Dim targets As New List(Of Variable)
        Dim items As New List(Of String)
        For Each p In tr.Split(1, listEnd)
            If t(p.A).Kind <> TokKind.Var OrElse t(p.A + 1).Text <> "=" Then Throw New TdsError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 15)
            Dim v = GetVar(t(p.A).Value)
            targets.Add(v)
            items.Add("CAST((" & tr.Range(p.A + 2, p.B) & ") AS " & v.PgType & ")")
        Next
        Dim sql = "SELECT " & String.Join(", ", items) & " " & tr.Range(listEnd, t.Count)
        Dim rs = Query(sql)
        RowCount = rs.Rows.Count
        If rs.Rows.Count > 0 Then
            Dim last = rs.Rows(rs.Rows.Count - 1)
            For i = 0 To targets.Count - 1
                targets(i).Value = last(i)
            Next
        End If
    End Sub

    Private Sub RaiseError(t As List(Of Token))
        Dim tr = Translator(t)
        Dim a = If(t.Count > 1 AndAlso t(1).Text = "(", 2, 1)
        Dim e = If(a = 2, tr.Close(1), t.Count)
        Dim args = tr.Split(a, e)
        ' THROW with no arguments gives error 50000 here, where SQL Server, inside a CATCH block,
        ' rethrows the error that was caught.
        If args.Count = 0 Then Throw New TdsError(50000, "An error was raised.")
        Dim vals = args.Select(Function(p) Scalar("SELECT CAST(" & Translator(t).Range(p.A, p.B) & " AS text)")).ToList()
        If t(0).Upper = "THROW" Then Throw New TdsError(CInt(vals(0)), Convert.ToString(vals(1)), 16)
        Dim msg = Convert.ToString(vals(0))
        For Each x In vals.Skip(3)
            ' Each placeholder is replaced by the argument's text as it stands, so widths,
            ' precision and flags such as %5d or %.2f have no effect, unlike SQL Server's
            ' formatting.
            msg = New RegularExpressions.Regex("%[-+ #0]*\d*(\.\d+)?[a-zA-Z]+").Replace(msg, Convert.ToString(x), 1)
        Next
        Dim sev = If(vals.Count > 1, CInt(vals(1)), 16)
        ' The throw ends the rest of the batch unless a TRY catches it, whereas in SQL Server a
        ' RAISERROR of severity 11 to 18 outside TRY sends the error and the batch goes on.
        If sev > 10 Then Throw New TdsError(50000, msg, sev)
        W.Message(False, 50000, sev, msg)
    End Sub

    ''' <summary>EXEC [@ret =] proc [@name =] value [OUTPUT], ...; EXEC ('sql'); the system procedures the program calls.</summary>
    Private Sub ExecProc(t As List(Of Token))
        Dim i = 1
        Dim ret As Variable = Nothing
        If t.Count > 2 AndAlso t(1).Kind = TokKind.Var AndAlso t(2).Text = "=" Then
            ret = GetVar(t(1).Value)
            i = 3
        End If
        Dim tr = Translator(t)
        If t(i).Text = "(" Then
            Dim sqlText = Convert.ToString(Scalar("SELECT CAST(" & tr.Range(i, tr.Close(i) + 1) & " AS text)"))
            Dim inner As New BatchScope(S, W, InProc)
            inner.RunText(sqlText)
            Return
        End If
        Dim nameStart = i
        While i + 1 < t.Count AndAlso t(i + 1).Text = "."
            i += 2
        End While
        Dim proc = t(i).Value.ToLowerInvariant()
        Dim args = If(i + 1 < t.Count, tr.Split(i + 1, t.Count), New List(Of (A As Integer, B As Integer)))
        Select Case proc
            Case "sp_changedbowner", "sp_addrolemember", "sp_configure", "sp_dboption"
                W.Done(DoneToken, 0, 0, 0)
                Return
            Case "sp_executesql"
                Dim inner As New BatchScope(S, W, InProc)
                Dim vals = args.Select(Function(p) ArgValue(t, p.A, p.B)).ToList()
                If vals.Count > 2 Then
                    Dim types = Variable.ParseDeclarations(Convert.ToString(vals(1).Item2))
                    For Each kv In types
                        Dim v As New Variable With {.Name = kv.Key}
                        v.SetType(kv.Value)
                        inner.Vars(kv.Key) = v
                    Next
                    For n = 2 To vals.Count - 1
                        ' OUTPUT parameters are not copied back into the caller's variables after
                        ' the inner batch, as SQL Server would do.
                        Dim nm = If(vals(n).Item1, types.Keys.ElementAt(n - 2))
                        inner.Vars(nm).Value = vals(n).Item2
                    Next
                End If
                inner.RunText(Convert.ToString(vals(0).Item2))
                Return
        End Select
        If proc.StartsWith("sp_") OrElse proc.StartsWith("xp_") Then Throw New TdsError(2812, "Could not find stored procedure '" & proc & "'.")
        Dim sqlArgs As New List(Of String)
        For Each p In args
            Dim b = p.B
            ' OUTPUT is dropped and the value never written back, and the call's result goes only
            ' into @ret, so no rows from the procedure reach the client; SQL Server sends its
            ' result sets and sets OUTPUT variables.
            If t(b - 1).Is_("OUTPUT", "OUT") Then b -= 1
            If t(p.A).Kind = TokKind.Var AndAlso p.A + 1 < b AndAlso t(p.A + 1).Text = "=" Then
                If t(p.A + 2).Is_("DEFAULT") Then Continue For
                sqlArgs.Add(Procedural.VarName(t(p.A).Value) & " => " & tr.Range(p.A + 2, b))
            Else
                sqlArgs.Add(tr.Range(p.A, b))
            End If
        Next
        Dim r = Scalar("SELECT " & tr.Range(nameStart, i + 1) & "(" & String.Join(", ", sqlArgs) & ")")
        If ret IsNot Nothing Then ret.Value = If(r Is Nothing, 0, Convert.ToInt32(r))
    End Sub

    ''' <summary>An EXEC argument: its parameter name (or Nothing) and its value.</summary>
    Private Function ArgValue(t As List(Of Token), a As Integer, b As Integer) As Tuple(Of String, Object)
        Dim nm As String = Nothing
        If t(a).Kind = TokKind.Var AndAlso a + 1 < b AndAlso t(a + 1).Text = "=" Then nm = t(a).Value : a += 2
        If t(b - 1).Is_("OUTPUT", "OUT") Then b -= 1
        Return Tuple.Create(nm, Scalar("SELECT " & Translator(t).Range(a, b)))
    End Function
End Class
