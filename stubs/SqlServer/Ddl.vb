' Stand-in for SQL Server: DDL (CREATE/ALTER/DROP of tables, views, indexes, procedures and functions) into PostgreSQL.
Public Module Ddl
    Private ReadOnly ColumnAttributes As String() = {"NOT", "NULL", "CONSTRAINT", "PRIMARY", "UNIQUE", "REFERENCES", "CHECK", "IDENTITY",
        "COLLATE", "FOREIGN", "DEFAULT", "ROWGUIDCOL", "SPARSE", "FILESTREAM"}

    Public Sub Run(scope As BatchScope, st As Stmt)
        Dim t = st.Toks
        Dim verb = t(0).Upper
        Dim i = 1
        If t(i).Is_("OR") Then i += 2   ' CREATE OR ALTER
        Dim alter = verb = "ALTER" OrElse i = 3
        While t(i).Is_("UNIQUE", "CLUSTERED", "NONCLUSTERED")
            i += 1
        End While
        Dim what = t(i).Upper
        Dim tr = scope.Translator(t)
        Select Case verb & " " & what
            Case "CREATE TABLE" : scope.SendDdl(CreateTable(tr, t, i + 1), scope.Names)
            Case "ALTER TABLE" : scope.SendDdl(AlterTable(tr, t, i + 1), scope.Names)
            Case "CREATE INDEX" : scope.SendDdl(CreateIndex(tr, t, i + 1), scope.Names)
            Case "CREATE VIEW", "ALTER VIEW"
                Dim asAt = tr.Find(i + 1, t.Count, "AS")
                Dim head = tr.Range(i + 1, asAt).Replace("WITH RECURSIVE ""schemabinding""", "")
                Dim e = t.Count
                If t.Count > 3 AndAlso t(e - 1).Is_("OPTION") AndAlso t(e - 2).Is_("CHECK") Then e -= 3
                ' ALTER VIEW becomes a drop and a create, so the DROP fails while other views
                ' depend on this one, since PostgreSQL refuses without CASCADE; SQL Server's ALTER
                ' VIEW keeps the view and its dependants.
                If alter Then scope.SendDdl("DROP VIEW IF EXISTS " & tr.Range(i + 1, i + 2 + If(t(i + 2).Text = ".", 2, 0)), New Dictionary(Of String, String))
                scope.SendDdl("CREATE VIEW " & head & " AS " & tr.Range(asAt + 1, e), scope.Names)
            Case "CREATE PROC", "CREATE PROCEDURE", "CREATE FUNCTION", "ALTER PROC", "ALTER PROCEDURE", "ALTER FUNCTION"
                Procedural.Create(scope, t, i)
            Case "CREATE SCHEMA" : scope.SendDdl("CREATE SCHEMA IF NOT EXISTS " & tr.Range(i + 1, i + 2), scope.Names)
            Case "DROP TABLE", "DROP VIEW", "DROP PROC", "DROP PROCEDURE", "DROP FUNCTION", "DROP SCHEMA"
                Dim kind = If(what.StartsWith("PROC"), "FUNCTION", what)
                scope.SendDdl("DROP " & kind & " " & tr.Range(i + 1, t.Count), New Dictionary(Of String, String))
            Case "DROP INDEX"
                Dim onAt = tr.Find(i + 1, t.Count, "ON")
                Dim ix As String
                If onAt > 0 Then
                    ix = IndexName(tr, t, onAt + 1, t.Count, t(onAt - 1).Value)
                Else
                    ix = IndexName(tr, t, i + 1, t.Count - 2, t(t.Count - 1).Value)
                End If
                ' IF EXISTS is always added, so dropping a missing index succeeds silently, while
                ' SQL Server's DROP INDEX without IF EXISTS fails with error 3701.
                scope.SendDdl("DROP INDEX IF EXISTS " & ix, New Dictionary(Of String, String))
            Case Else
                ' Any other CREATE, ALTER or DROP, such as ALTER INDEX or CREATE TYPE, also
                ' reports success without effect, where SQL Server would carry it out.
                scope.SendDdl("SELECT 1 WHERE false", New Dictionary(Of String, String)) ' triggers, users, logins: nothing to do here
        End Select
    End Sub

    ''' <summary>Index names are per table in T-SQL and per schema in PostgreSQL: "table_index" in the table's schema.</summary>
    Private Function IndexName(tr As Tsql, t As List(Of Token), a As Integer, b As Integer, ix As String) As String
        Dim schema = If(b - a >= 3 AndAlso t(a + 1).Text = ".", tr.Name(t(a).Value) & ".", "")
        Return schema & tr.Name(t(b - 1).Value & "_" & ix)
    End Function

    Private Function CreateTable(tr As Tsql, t As List(Of Token), a As Integer) As String
        Dim open = a
        While t(open).Text <> "(" : open += 1 : End While
        Dim close = tr.Close(open)
        Dim items = tr.Split(open + 1, close).Select(Function(p) Item(tr, t, p.A, p.B)).ToList()
        Return "CREATE TABLE " & tr.Range(a, open) & " (" & String.Join(", ", items) & ")"
    End Function

    Private Function IsConstraint(x As Token) As Boolean
        Return x.Is_("CONSTRAINT", "PRIMARY", "FOREIGN", "UNIQUE", "CHECK")
    End Function

    Private Function Item(tr As Tsql, t As List(Of Token), a As Integer, b As Integer) As String
        Return If(IsConstraint(t(a)), Constraint(tr, t, a, b), Column(tr, t, a, b))
    End Function

    ''' <summary>A table constraint without the parts PostgreSQL has no use for (CLUSTERED, ASC, ON filegroup, ...).</summary>
    Private Function Constraint(tr As Tsql, t As List(Of Token), a As Integer, b As Integer) As String
        Dim sb As New StringBuilder
        Dim i = a
        Dim s = a
        While i < b
            Dim x = t(i)
            Dim skip = 0
            If x.Is_("CLUSTERED", "NONCLUSTERED", "ASC", "DESC") Then
                skip = 1
            ElseIf x.Is_("ON") AndAlso Not (i + 1 < b AndAlso t(i + 1).Is_("DELETE", "UPDATE")) Then
                skip = 2
            ElseIf x.Is_("NOT") AndAlso i + 1 < b AndAlso t(i + 1).Is_("FOR") Then
                skip = 3
            ElseIf x.Is_("WITH") AndAlso i + 1 < b AndAlso t(i + 1).Text = "(" Then
                skip = tr.Close(i + 1) + 1 - i
            End If
            If skip > 0 Then
                sb.Append(" " & tr.Range(s, i))
                i += skip
                s = i
            Else
                i += 1
            End If
        End While
        sb.Append(" " & tr.Range(s, b))
        Return sb.ToString().Trim()
    End Function

    ''' <summary>A column definition: T-SQL type, IDENTITY, DEFAULT, inline keys.</summary>
    Private Function Column(tr As Tsql, t As List(Of Token), a As Integer, b As Integer) As String
        Dim sb As New StringBuilder(tr.Name(t(a).Value))
        Dim i = a + 1
        If i < b AndAlso t(i).Is_("AS") Then Throw New TdsError(102, "Computed columns are not supported.")
        Dim te = i + 1
        If te < b AndAlso t(te).Text = "(" Then te = tr.Close(te) + 1
        Dim ty = tr.PgType(i, te)
        sb.Append(" " & ty)
        i = te
        While i < b
            Dim x = t(i)
            Dim nextAttr = If(x.Is_("DEFAULT"), i + 2, i + 1)
            While nextAttr < b AndAlso Not ColumnAttributes.Contains(t(nextAttr).Upper)
                If t(nextAttr).Text = "(" Then nextAttr = tr.Close(nextAttr)
                nextAttr += 1
            End While
            Select Case x.Upper
                Case "IDENTITY"
                    Dim seed = "1", inc = "1"
                    If i + 1 < b AndAlso t(i + 1).Text = "(" Then
                        Dim ps = tr.Split(i + 2, tr.Close(i + 1))
                        seed = tr.Range(ps(0).A, ps(0).B)
                        If ps.Count > 1 Then inc = tr.Range(ps(1).A, ps(1).B)
                    End If
                    ' BY DEFAULT lets an INSERT give an explicit value at any time, while SQL
                    ' Server rejects one (error 544) unless SET IDENTITY_INSERT is ON for the
                    ' table.
                    sb.Append(" GENERATED BY DEFAULT AS IDENTITY (START WITH " & seed & " INCREMENT BY " & inc & ")")
                ' A column COLLATE is dropped, so the column sorts and compares by the database's
                ' collation, not the one SQL Server would use for it.
                Case "COLLATE", "ROWGUIDCOL", "SPARSE", "FILESTREAM"
                Case "NOT"
                    If i + 1 < b AndAlso t(i + 1).Is_("FOR") Then
                        nextAttr = i + 3
                    Else
                        sb.Append(" NOT NULL")
                        nextAttr = i + 2
                    End If
                Case "PRIMARY", "UNIQUE", "REFERENCES", "FOREIGN"
                    sb.Append(" " & Constraint(tr, t, i, b))
                    nextAttr = b
                Case "DEFAULT"
                    ' a bit default such as 0 is stored as a boolean, so that a dump restores without help
                    Dim d = tr.Range(i + 1, nextAttr)
                    sb.Append(" DEFAULT " & If(ty = "boolean", "CAST(" & d & " AS boolean)", d))
                Case Else
                    sb.Append(" " & tr.Range(i, nextAttr))
            End Select
            i = nextAttr
        End While
        Return sb.ToString()
    End Function

    Private Function AlterTable(tr As Tsql, t As List(Of Token), a As Integer) As String
        Dim i = a
        While i < t.Count AndAlso Not t(i).Is_("ADD", "DROP", "ALTER", "CHECK", "NOCHECK", "WITH")
            i += 1
        End While
        Dim name = tr.Range(a, i)
        If t(i).Is_("WITH") Then i += 2
        Select Case t(i).Upper
            Case "ADD"
                Dim parts = tr.Split(i + 1, t.Count).Select(Function(p) "ADD " & Item(tr, t, p.A, p.B))
                Return "ALTER TABLE " & name & " " & String.Join(", ", parts)
            Case "ALTER"
                Dim c = i + 2
                Dim col = tr.Name(t(c).Value)
                Dim te = c + 2
                If te < t.Count AndAlso t(te).Text = "(" Then te = tr.Close(te) + 1
                Dim ty = tr.PgType(c + 1, te)
                Dim sql = "ALTER TABLE " & name & " ALTER COLUMN " & col & " TYPE " & ty & " USING " & col & "::" & ty
                If te < t.Count AndAlso t(te).Is_("NOT") Then sql &= ", ALTER COLUMN " & col & " SET NOT NULL"
                If te < t.Count AndAlso t(te).Is_("NULL") Then sql &= ", ALTER COLUMN " & col & " DROP NOT NULL"
                Return sql
            Case "DROP"
                Dim parts = tr.Split(i + 1, t.Count).Select(Function(p) "DROP " & If(t(p.A).Is_("CONSTRAINT", "COLUMN"), "", "COLUMN ") & tr.Range(p.A, p.B))
                Return "ALTER TABLE " & name & " " & String.Join(", ", parts)
            Case Else ' CHECK / NOCHECK CONSTRAINT: constraints are always checked here
                Return "SELECT 1 WHERE false"
        End Select
    End Function

    Private Function CreateIndex(tr As Tsql, t As List(Of Token), a As Integer) As String
        Dim onAt = tr.Find(a, t.Count, "ON")
        Dim open = onAt + 1
        While t(open).Text <> "(" : open += 1 : End While
        Dim close = tr.Close(open)
        Dim unique = t.Take(a).Any(Function(x) x.Is_("UNIQUE"))
        Dim cols = tr.Split(open + 1, close).Select(Function(p) tr.Range(p.A, p.B))
        Dim sql = "CREATE " & If(unique, "UNIQUE ", "") & "INDEX " & tr.Name(t(open - 1).Value & "_" & t(a).Value) & " ON " &
            tr.Range(onAt + 1, open) & " (" & String.Join(", ", cols) & ")"
        Dim rest = close + 1
        If rest < t.Count AndAlso t(rest).Is_("INCLUDE") Then
            Dim c2 = tr.Close(rest + 1)
            sql &= " INCLUDE " & tr.Range(rest + 1, c2 + 1)
            rest = c2 + 1
        End If
        If rest < t.Count AndAlso t(rest).Is_("WHERE") Then
            Dim e = rest + 1
            While e < t.Count AndAlso Not t(e).Is_("WITH", "ON") : e += 1 : End While
            sql &= " " & tr.Range(rest, e)
        End If
        Return sql
    End Function
End Module
