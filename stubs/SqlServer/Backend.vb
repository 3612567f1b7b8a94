' Stand-in for SQL Server: the PostgreSQL side. One T-SQL database is one PostgreSQL database;
' master, tempdb, msdb and model are one maintenance database called master.
Imports Npgsql
Imports NpgsqlTypes

Public Class Backend
    Public Shared BaseConnectionString As String
    Public Shared BackupDir As String
    Public Shared PgBin As String
    Private Shared ReadOnly Lock As New Object
    Private Shared ReadOnly Ready As New HashSet(Of String)
    Private Shared ReadOnly NameMaps As New Dictionary(Of String, Dictionary(Of String, String))

    ''' <summary>The PostgreSQL database behind a T-SQL database name.</summary>
    Public Shared Function PgName(db As String) As String
        Dim l = If(db, "").Trim().ToLowerInvariant()
        If l = "" OrElse l = "tempdb" OrElse l = "msdb" OrElse l = "model" Then Return "master"
        Return l
    End Function

    Private Shared Function ConnString(pgDb As String) As String
        Dim b As New NpgsqlConnectionStringBuilder(BaseConnectionString) With {.Database = pgDb, .SearchPath = "dbo,public"}
        b.Timeout = 30
        b.CommandTimeout = 0
        Return b.ConnectionString
    End Function

    ''' <summary>Creates the maintenance database when the cluster is new.</summary>
    Public Shared Sub Init()
        Using c As New NpgsqlConnection(ConnString("postgres"))
            c.Open()
            Using cmd As New NpgsqlCommand("SELECT 1 FROM pg_database WHERE datname = 'master'", c)
                If cmd.ExecuteScalar() Is Nothing Then Exec(c, "CREATE DATABASE master TEMPLATE template0 ENCODING 'UTF8'")
            End Using
        End Using
        Open("master", "sa").Dispose()
    End Sub

    Public Shared Sub Exec(c As NpgsqlConnection, sql As String, ParamArray args As Object())
        Using cmd As New NpgsqlCommand(sql, c)
            For Each a In args
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = a})
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function Exists(db As String) As Boolean
        Using c As New NpgsqlConnection(ConnString("postgres"))
            c.Open()
            Using cmd As New NpgsqlCommand("SELECT 1 FROM pg_database WHERE datname = $1", c)
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = PgName(db)})
                Return cmd.ExecuteScalar() IsNot Nothing
            End Using
        End Using
    End Function

    ''' <summary>Opens a connection to the database, setting it up on its first use by this process.</summary>
    Public Shared Function Open(db As String, login As String) As NpgsqlConnection
        Dim pg = PgName(db)
        Dim c As New NpgsqlConnection(ConnString(pg))
        Try
            c.Open()
        Catch ex As PostgresException When ex.SqlState = "3D000"
            Throw New TdsError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
        End Try
        SyncLock Lock
            If Not Ready.Contains(pg) Then
                Dim sql As String
                Using s = GetType(Backend).Assembly.GetManifestResourceStream("setup.sql"), r As New StreamReader(s)
                    sql = r.ReadToEnd().Replace("{{BACKUP}}", BackupDir.Replace("'", "''"))
                End Using
                Exec(c, sql)
                c.ReloadTypes()
                Ready.Add(pg)
            End If
        End SyncLock
        Exec(c, "SELECT set_config('tds.login', $1, false), set_config('tds.database', $2, false)", login, If(pg = "master", "master", db))
        Return c
    End Function

    Public Shared Sub CreateDatabase(db As String)
        Using c As New NpgsqlConnection(ConnString("postgres"))
            c.Open()
            Try
                ' Finnish sort order (Finnish_Swedish_CI_AS) where PostgreSQL has ICU
                Try
                    Exec(c, "CREATE DATABASE " & QuoteId(PgName(db)) & " TEMPLATE template0 ENCODING 'UTF8' LOCALE_PROVIDER icu ICU_LOCALE 'fi-FI'")
                Catch ex As PostgresException When ex.SqlState <> "42P04"
                    Exec(c, "CREATE DATABASE " & QuoteId(PgName(db)) & " TEMPLATE template0 ENCODING 'UTF8'")
                End Try
            Catch ex As PostgresException When ex.SqlState = "42P04"
                Throw New TdsError(1801, "Database '" & db & "' already exists. Choose a different database name.")
            End Try
        End Using
        SyncLock Lock
            Ready.Remove(PgName(db))
        End SyncLock
    End Sub

    Public Shared Sub DropDatabase(db As String)
        NpgsqlConnection.ClearAllPools()
        Using c As New NpgsqlConnection(ConnString("postgres"))
            c.Open()
            ' A missing database is passed over and its open connections are ended by FORCE; SQL
            ' Server's DROP DATABASE without IF EXISTS fails with error 3701 when the database
            ' does not exist and with error 3702 while it is in use.
            Exec(c, "DROP DATABASE IF EXISTS " & QuoteId(PgName(db)) & " WITH (FORCE)")
        End Using
        SyncLock Lock
            Ready.Remove(PgName(db))
            NameMaps.Remove(PgName(db))
        End SyncLock
    End Sub

    Public Shared Function QuoteId(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function

    ''' <summary>A backup file: a bare name is taken from the backup folder.</summary>
    Private Shared Function BackupFile(f As String) As String
        f = f.Replace("\"c, "/"c)
        Return If(Path.IsPathRooted(f), f, Path.Combine(BackupDir, f))
    End Function

    Private Shared Sub Tool(tool As String, args As String)
        Dim b As New NpgsqlConnectionStringBuilder(BaseConnectionString)
        Dim psi As New Diagnostics.ProcessStartInfo(Path.Combine(PgBin, tool)) With {.RedirectStandardError = True, .UseShellExecute = False}
        psi.ArgumentList.Add("-h") : psi.ArgumentList.Add(b.Host)
        psi.ArgumentList.Add("-p") : psi.ArgumentList.Add(b.Port.ToString())
        psi.ArgumentList.Add("-U") : psi.ArgumentList.Add(b.Username)
        For Each a In args.Split(ChrW(1))
            psi.ArgumentList.Add(a)
        Next
        If b.Password IsNot Nothing Then psi.Environment("PGPASSWORD") = b.Password
        Using p = Diagnostics.Process.Start(psi)
            Dim err = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New TdsError(3201, tool & " failed: " & err.Trim())
        End Using
    End Sub

    ''' <summary>BACKUP DATABASE ... TO DISK: a pg_dump of the database into the file.</summary>
    Public Shared Sub Backup(db As String, file As String)
        Dim f = BackupFile(file)
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        ' The file is a pg_dump custom-format archive, which SQL Server cannot read, and pg_dump
        ' -f writes over an existing file, while SQL Server's BACKUP by default (NOINIT) appends a
        ' new backup set to it.
        Tool("pg_dump", String.Join(ChrW(1), "-Fc", "-f", f, PgName(db)))
    End Sub

    ''' <summary>RESTORE DATABASE ... FROM DISK: the database is made anew from the dump.</summary>
    Public Shared Sub Restore(db As String, file As String)
        Dim f = BackupFile(file)
        If Not IO.File.Exists(f) Then Throw New TdsError(3201, "Cannot open backup device '" & file & "'. Operating system error 2(The system cannot find the file specified.).")
        ' Because msdb and model resolve to master, restoring either of them is refused too,
        ' whereas SQL Server allows RESTORE of msdb and model.
        If PgName(db) = "master" Then Throw New TdsError(3108, "To restore the master database, the server must be running in single-user mode.")
        ' Any database of that name is dropped first without a check, where SQL Server may refuse
        ' to overwrite an existing database of another name unless WITH REPLACE is given.
        DropDatabase(db)
        CreateDatabase(db)
        Tool("pg_restore", String.Join(ChrW(1), "--no-owner", "-d", PgName(db), f))
    End Sub

    ''' <summary>Original spelling of the names of tables and columns (recorded by DDL), by lower-case name.</summary>
    Public Shared Function NameMap(c As NpgsqlConnection) As Dictionary(Of String, String)
        Dim pg = c.Database
        SyncLock Lock
            Dim m As Dictionary(Of String, String) = Nothing
            If NameMaps.TryGetValue(pg, m) Then Return m
        End SyncLock
        Dim r As New Dictionary(Of String, String)
        Using cmd As New NpgsqlCommand("SELECT lname, name FROM public.tds_names", c), rd = cmd.ExecuteReader()
            While rd.Read()
                r(rd.GetString(0)) = rd.GetString(1)
            End While
        End Using
        SyncLock Lock
            NameMaps(pg) = r
        End SyncLock
        Return r
    End Function

    Public Shared Sub RecordNames(c As NpgsqlConnection, tx As NpgsqlTransaction, names As Dictionary(Of String, String))
        If names.Count = 0 Then Return
        Using cmd As New NpgsqlCommand("INSERT INTO public.tds_names SELECT * FROM unnest($1::text[], $2::text[]) " &
                                       "ON CONFLICT (lname) DO NOTHING", c, tx)
            cmd.Parameters.Add(New NpgsqlParameter With {.Value = names.Keys.ToArray()})
            cmd.Parameters.Add(New NpgsqlParameter With {.Value = names.Values.ToArray()})
            cmd.ExecuteNonQuery()
        End Using
        SyncLock Lock
            NameMaps.Remove(c.Database)
        End SyncLock
    End Sub
End Class

''' <summary>A result set read from PostgreSQL, typed as SQL Server would send it.</summary>
Public Class ResultSet
    Public Columns As New List(Of TdsColumn)
    Public Rows As New List(Of Object())

    Public Shared Function Read(rd As NpgsqlDataReader, names As Func(Of String, String)) As ResultSet
        Dim r As New ResultSet
        Dim types As New List(Of String)
        For i = 0 To rd.FieldCount - 1
            types.Add(rd.GetDataTypeName(i).ToLowerInvariant())
        Next
        While rd.Read()
            Dim v(rd.FieldCount - 1) As Object
            For i = 0 To rd.FieldCount - 1
                If rd.IsDBNull(i) Then
                    v(i) = Nothing
                ElseIf types(i) = "date" Then
                    v(i) = rd.GetFieldValue(Of DateTime)(i)
                ElseIf types(i).StartsWith("time") AndAlso Not types(i).StartsWith("timestamp") Then
                    v(i) = rd.GetFieldValue(Of TimeSpan)(i)
                Else
                    v(i) = rd.GetValue(i)
                End If
            Next
            r.Rows.Add(v)
        End While
        For i = 0 To rd.FieldCount - 1
            Dim n = rd.GetName(i)
            Dim c As New TdsColumn With {.Name = If(n = "?column?", "", names(n))}
            Dim t = types(i)
            Dim k = i
            ' Some column types here depend on the rows' values (datetime or datetime2 by year,
            ' the scale of an unconstrained numeric, max for long text or bytes), so one query can
            ' describe a column differently from run to run; SQL Server takes them from the
            ' declared types.
            Dim vals = r.Rows.Select(Function(x) x(k)).Where(Function(x) x IsNot Nothing)
            If t = "smallint" Then
                c.Kind = ColKind.Int2
            ElseIf t = "integer" OrElse t = "oid" Then
                c.Kind = ColKind.Int4
            ElseIf t = "bigint" Then
                c.Kind = ColKind.Int8
            ElseIf t = "boolean" Then
                c.Kind = ColKind.Bit
            ElseIf t.StartsWith("numeric") Then
                c.Kind = ColKind.Dec
                Dim m = RegularExpressions.Regex.Match(t, "\((\d+),(\d+)\)")
                If m.Success Then
                    c.Precision = CByte(Math.Min(38, CInt(m.Groups(1).Value)))
                    c.Scale = CByte(m.Groups(2).Value)
                Else
                    c.Scale = CByte(Math.Min(20, If(vals.Any(), vals.Max(Function(x) TdsWriter.ScaleOf(Convert.ToDecimal(x))), 0)))
                End If
            ElseIf t = "real" Then
                c.Kind = ColKind.Float4
            ElseIf t = "double precision" Then
                c.Kind = ColKind.Float8
            ElseIf t.StartsWith("timestamp") Then
                c.Kind = If(vals.Any(Function(x) Convert.ToDateTime(x).Year < 1753), ColKind.DateTime2, ColKind.DateTime)
                If t.Contains("with time zone") Then
                    For Each row In r.Rows
                        If row(k) IsNot Nothing Then row(k) = Convert.ToDateTime(row(k)).ToLocalTime()
                    Next
                End If
            ElseIf t = "date" Then
                c.Kind = ColKind.DateOnly
            ElseIf t.StartsWith("time") Then
                c.Kind = ColKind.TimeOnly
            ElseIf t = "uuid" Then
                c.Kind = ColKind.Guid
            ElseIf t = "bytea" Then
                c.Kind = ColKind.VarBinary
                c.Max = vals.Any(Function(x) DirectCast(x, Byte()).Length > 8000)
            Else
                c.Kind = ColKind.NVarChar
                For Each row In r.Rows
                    If row(k) IsNot Nothing AndAlso TypeOf row(k) IsNot String Then row(k) = PgText(row(k))
                Next
                c.Max = r.Rows.Any(Function(x) x(k) IsNot Nothing AndAlso DirectCast(x(k), String).Length > 4000)
            End If
            r.Columns.Add(c)
        Next
        Return r
    End Function

    Private Shared Function PgText(v As Object) As String
        If TypeOf v Is Array AndAlso TypeOf v IsNot Byte() Then
            Return "{" & String.Join(",", DirectCast(v, Array).Cast(Of Object)().Select(Function(x) Convert.ToString(x, Globalization.CultureInfo.InvariantCulture))) & "}"
        End If
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A positional parameter for a value of a request or a variable.</summary>
    Public Shared Function Param(v As Object) As NpgsqlParameter
        Dim p As New NpgsqlParameter
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            p.Value = DBNull.Value
            p.NpgsqlDbType = NpgsqlDbType.Unknown
            Return p
        End If
        p.Value = v
        Select Case True
            Case TypeOf v Is Integer : p.NpgsqlDbType = NpgsqlDbType.Integer
            Case TypeOf v Is Long : p.NpgsqlDbType = NpgsqlDbType.Bigint
            Case TypeOf v Is Short : p.NpgsqlDbType = NpgsqlDbType.Smallint
            Case TypeOf v Is Byte : p.Value = CShort(CByte(v)) : p.NpgsqlDbType = NpgsqlDbType.Smallint
            Case TypeOf v Is Boolean : p.NpgsqlDbType = NpgsqlDbType.Boolean
            Case TypeOf v Is Decimal : p.NpgsqlDbType = NpgsqlDbType.Numeric
            Case TypeOf v Is Double : p.NpgsqlDbType = NpgsqlDbType.Double
            Case TypeOf v Is Single : p.NpgsqlDbType = NpgsqlDbType.Real
            Case TypeOf v Is DateTime
                p.Value = DateTime.SpecifyKind(DirectCast(v, DateTime), DateTimeKind.Unspecified)
                p.NpgsqlDbType = NpgsqlDbType.Timestamp
            Case TypeOf v Is TimeSpan : p.NpgsqlDbType = NpgsqlDbType.Time
            Case TypeOf v Is Guid : p.NpgsqlDbType = NpgsqlDbType.Uuid
            Case TypeOf v Is Byte() : p.NpgsqlDbType = NpgsqlDbType.Bytea
            Case Else
                p.Value = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                p.NpgsqlDbType = NpgsqlDbType.Text
        End Select
        Return p
    End Function
End Class
