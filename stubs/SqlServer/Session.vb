' Stand-in for SQL Server: one client connection (PRELOGIN, LOGIN7, SQL batches, RPC, transaction requests).
Imports System.Net.Sockets
Imports Npgsql

Partial Public Class Session
    Public Shared Login As String = "sa"
    Public Shared Password As String = ""
    Private Shared _nextSpid As Integer = 51

    Private ReadOnly _client As TcpClient
    Private ReadOnly _io As TdsStream
    Public ReadOnly Spid As Integer
    Public Pg As NpgsqlConnection
    Public Tx As NpgsqlTransaction
    Public Database As String = "master"
    Private _loginDb As String = "master"
    Private _user As String = ""
    Public NoCount As Boolean
    Private ReadOnly _txId As Byte() = New Byte(7) {}

    Public Sub New(c As TcpClient)
        _client = c
        _io = New TdsStream(c.GetStream())
        Spid = Threading.Interlocked.Increment(_nextSpid)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim m = _io.ReadMessage()
                If m Is Nothing Then Exit Do
                If (m.Status And &H18) <> 0 Then ResetConnection()
                Select Case m.Type
                    Case 18 : PreLogin()
                    Case 16 : If Not DoLogin(m.Data) Then Exit Do
                    Case 1 : Reply(Sub(w) SqlBatch(m.Data, w))
                    Case 3 : Reply(Sub(w) Rpc(m.Data, w))
                    Case 14 : Reply(Sub(w) TransactionRequest(m.Data, w))
                    Case 6
                        Dim w As New TdsWriter
                        w.Done(&HFD, TdsWriter.DoneAttn, 0, 0)
                        _io.WriteMessage(4, w.Finish())
                    Case Else
                        Throw New IOException("unexpected TDS message type " & m.Type)
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("session " & Spid & ": " & ex.ToString())
        Finally
            Try
                Tx?.Rollback()
            Catch
            End Try
            Pg?.Dispose()
            _client.Close()
        End Try
    End Sub

    ''' <summary>Runs a request and sends its tokens; an error that escapes becomes an ERROR token.</summary>
    Private Sub Reply(work As Action(Of TdsWriter))
        Dim w As New TdsWriter
        Try
            work(w)
        Catch ex As Exception
            WriteError(w, ex)
            w.Done(&HFD, TdsWriter.DoneError, 0, 0)
        End Try
        _io.WriteMessage(4, w.Finish())
    End Sub

    Public Sub WriteError(w As TdsWriter, ex As Exception)
        Dim pe = TryCast(ex, PostgresException)
        Dim te = TryCast(ex, TdsError)
        If te IsNot Nothing Then
            w.Message(True, te.Number, te.Severity, te.Message)
        ElseIf pe IsNot Nothing Then
            ' Every PostgreSQL error gets severity 16 here, while SQL Server errors carry their
            ' own severity.
            w.Message(True, ErrorNumber(pe.SqlState), 16, pe.MessageText)
        Else
            If TypeOf ex IsNot NpgsqlException Then Console.Error.WriteLine("session " & Spid & ": " & ex.ToString())
            w.Message(True, 50000, 16, ex.Message)
        End If
    End Sub

    ''' <summary>The SQL Server error number closest to a PostgreSQL SQLSTATE.</summary>
    Private Shared Function ErrorNumber(state As String) As Integer
        Select Case state
            Case "23505" : Return 2627   ' unique/primary key violation
            Case "23503" : Return 547    ' foreign key
            Case "23502" : Return 515    ' NOT NULL
            Case "23514" : Return 547    ' check
            Case "42P01" : Return 208    ' invalid object name
            Case "42703" : Return 207    ' invalid column name
            Case "42883" : Return 2812   ' function/procedure not found
            Case "42P07", "42710", "42723" : Return 2714 ' already exists
            Case "42601" : Return 102    ' syntax
            Case "22012" : Return 8134   ' divide by zero
            Case "22001" : Return 8152   ' string data would be truncated
            Case "22003" : Return 8115   ' arithmetic overflow
            Case "22P02", "22007", "22008" : Return 245 ' conversion failed
            Case "40P01" : Return 1205   ' deadlock
            Case Else : Return 50000
        End Select
    End Function

    Private Sub PreLogin()
        Dim opts As New List(Of (Id As Byte, Data As Byte()))
        opts.Add((0, New Byte() {10, 50, &H9, &HC4, 0, 0}))   ' version 10.50.2500
        opts.Add((1, New Byte() {2}))                          ' encryption not supported
        opts.Add((2, New Byte() {0}))
        opts.Add((3, New Byte() {}))
        opts.Add((4, New Byte() {0}))
        Dim w As New TdsWriter
        Dim offset = opts.Count * 5 + 1
        For Each o In opts
            w.U8(o.Id) : w.U8(offset >> 8) : w.U8(offset) : w.U8(o.Data.Length >> 8) : w.U8(o.Data.Length)
            offset += o.Data.Length
        Next
        w.U8(&HFF)
        For Each o In opts
            w.Raw(o.Data)
        Next
        _io.WriteMessage(4, w.ToArray())
    End Sub

    Private Function DoLogin(d As Byte()) As Boolean
        Dim r As New TdsReader(d)
        Dim field = Function(off As Integer) As String
                        Dim o = BitConverter.ToUInt16(d, off), n = BitConverter.ToUInt16(d, off + 2)
                        Return Encoding.Unicode.GetString(d, o, n * 2)
                    End Function
        Dim tdsVersion = BitConverter.ToUInt32(d, 4)
        Dim packetSize = BitConverter.ToInt32(d, 8)
        _user = field(40)
        Dim pwd = DecodePassword(d, BitConverter.ToUInt16(d, 44), BitConverter.ToUInt16(d, 46))
        Dim db = field(68)
        Dim w As New TdsWriter
        ' Only the single configured login is accepted in this stub, whereas SQL Server checks the
        ' name against its own set of logins.
        If Not String.Equals(_user, Login, StringComparison.OrdinalIgnoreCase) OrElse pwd <> Password Then
            w.Message(True, 18456, 14, "Login failed for user '" & _user & "'.")
            w.Done(&HFD, TdsWriter.DoneError, 0, 0)
            _io.WriteMessage(4, w.Finish())
            Return False
        End If
        If db = "" Then db = "master"
        Try
            Pg = Backend.Open(db, _user)
        Catch ex As Exception
            w.Message(True, 4060, 11, "Cannot open database """ & db & """ requested by the login. The login failed.")
            w.Message(True, 18456, 14, "Login failed for user '" & _user & "'.")
            w.Done(&HFD, TdsWriter.DoneError, 0, 0)
            _io.WriteMessage(4, w.Finish())
            Return False
        End Try
        Database = db
        _loginDb = db
        If packetSize < 512 OrElse packetSize > 32767 Then packetSize = 4096
        w.EnvChange(1, db, "master")
        w.Message(False, 5701, 0, "Changed database context to '" & db & "'.")
        w.EnvChange(2, "us_english", "")
        w.EnvChangeBytes(7, TdsWriter.Collation, New Byte() {})
        w.EnvChange(4, packetSize.ToString(), "4096")
        w.LoginAck(If(tdsVersion >= &H74000004UI, &H74000004UI, If(tdsVersion >= &H730B0003UI, &H730B0003UI, tdsVersion)))
        w.Done(&HFD, 0, 0, 0)
        _io.WriteMessage(4, w.Finish())
        _io.PacketSize = packetSize
        Return True
    End Function

    Private Shared Function DecodePassword(d As Byte(), off As Integer, n As Integer) As String
        Dim b(n * 2 - 1) As Byte
        For i = 0 To b.Length - 1
            Dim x = d(off + i) Xor &HA5
            b(i) = CByte(((x And &HF) << 4) Or (x >> 4))
        Next
        Return Encoding.Unicode.GetString(b)
    End Function

    ''' <summary>A pooled connection being reused: its transaction ends and it goes back to its login database.</summary>
    Private Sub ResetConnection()
        If Tx IsNot Nothing Then
            Try
                Tx.Rollback()
            Catch
            End Try
            Tx = Nothing
        End If
        _tranCount = 0
        NoCount = False
        If Not String.Equals(Database, _loginDb, StringComparison.OrdinalIgnoreCase) Then UseDatabase(_loginDb, Nothing)
    End Sub

    ''' <summary>A new PostgreSQL connection to the current database (the old one was ended, e.g. by a RESTORE).</summary>
    Public Sub Reconnect()
        Dim old = Pg
        Pg = Backend.Open(Database, _user)
        Try
            old.Dispose()
        Catch
        End Try
    End Sub

    Public Sub UseDatabase(db As String, w As TdsWriter)
        If Tx IsNot Nothing Then Throw New TdsError(226, "USE statement not allowed within multi-statement transaction.")
        Dim c = Backend.Open(db, _user)
        Pg.Dispose()
        Pg = c
        Dim old = Database
        Database = db
        If w IsNot Nothing Then
            w.EnvChange(1, db, old)
            w.Message(False, 5701, 0, "Changed database context to '" & db & "'.")
        End If
    End Sub

    ' ---- transactions: the TDS transaction manager requests and BEGIN TRAN / COMMIT / ROLLBACK in batches ----
    Private _tranCount As Integer
    Private _nextTx As Long = 1

    Public ReadOnly Property TranCount As Integer
        Get
            Return _tranCount
        End Get
    End Property

    Public Sub BeginTran(w As TdsWriter)
        _tranCount += 1
        If _tranCount > 1 Then Return
        Tx = Pg.BeginTransaction()
        BitConverter.GetBytes(Threading.Interlocked.Increment(_nextTx) + CLng(Spid) << 32).CopyTo(_txId, 0)
        w.EnvChangeBytes(8, _txId, New Byte() {})
    End Sub

    Public Sub EndTran(commit As Boolean, w As TdsWriter)
        If Tx Is Nothing Then
            If commit Then Throw New TdsError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
            Throw New TdsError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        End If
        If commit AndAlso _tranCount > 1 Then
            _tranCount -= 1
            Return
        End If
        _tranCount = 0
        Dim t = Tx
        Tx = Nothing
        If commit Then t.Commit() Else t.Rollback()
        t.Dispose()
        w.EnvChangeBytes(If(commit, 9, 10), New Byte() {}, _txId)
    End Sub

    Private Sub TransactionRequest(d As Byte(), w As TdsWriter)
        Dim r As New TdsReader(d)
        r.SkipAllHeaders()
        Dim type = r.U16()
        Select Case type
            Case 5 ' TM_BEGIN_XACT
                BeginTran(w)
            Case 7, 8 ' TM_COMMIT_XACT, TM_ROLLBACK_XACT
                r.BVarChar()
                Dim beginAgain = Not r.AtEnd AndAlso r.U8() <> 0
                EndTran(type = 7, w)
                If beginAgain Then BeginTran(w)
            Case 9 ' TM_SAVE_XACT
                If Tx Is Nothing Then Throw New TdsError(628, "Cannot issue SAVE TRANSACTION when there is no active transaction.")
                Tx.Save("sp_" & r.BVarChar())
            Case Else
                ' Requests other than begin, commit, rollback and save, such as DTC enlistment or
                ' promotion, are refused here, while SQL Server handles them.
                Throw New TdsError(8501, "Distributed transactions are not supported.")
        End Select
        w.Done(&HFD, 0, 0, 0)
    End Sub

    ' ---- requests ----
    Private Sub SqlBatch(d As Byte(), w As TdsWriter)
        Dim r As New TdsReader(d)
        r.SkipAllHeaders()
        Dim text = Encoding.Unicode.GetString(d, r.Pos, d.Length - r.Pos)
        Dim scope As New BatchScope(Me, w, False)
        scope.RunText(text)
    End Sub

    Private Sub Rpc(d As Byte(), w As TdsWriter)
        Dim r As New TdsReader(d)
        r.SkipAllHeaders()
        While Not r.AtEnd
            Dim nameLen = r.U16()
            Dim proc As String
            If nameLen = &HFFFF Then
                Dim id = r.U16()
                ' Of the numbered system procedures only sp_executesql is handled; others such as
                ' sp_prepare and sp_execute end in error 2812 in RunRpc, while SQL Server runs
                ' them.
                proc = If(id = 10, "sp_executesql", "#" & id)
            Else
                proc = r.Chars(nameLen)
            End If
            r.U16()
            Dim ps As New List(Of Variable)
            While Not r.AtEnd AndAlso r.Data(r.Pos) <> &HFF AndAlso r.Data(r.Pos) <> &H80
                Dim v As New Variable With {.Name = r.BVarChar()}
                v.Output = (r.U8() And 1) <> 0
                Dim t = TdsType.Read(r)
                v.Value = t.ReadValue(r)
                v.SetType(t.SqlName() & If(t.IsText AndAlso (t.MaxLen = &HFFFF OrElse t.MaxLen > 8000), "(max)", ""))
                v.Ordinal = ps.Count
                ps.Add(v)
            End While
            If Not r.AtEnd Then r.U8()
            RunRpc(proc, ps, w)
        End While
    End Sub

    Private Sub RunRpc(proc As String, ps As List(Of Variable), w As TdsWriter)
        Dim scope As New BatchScope(Me, w, True)
        Dim status = 0
        If proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            If ps.Count = 0 Then Throw New TdsError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.")
            Dim decl = If(ps.Count > 1, Convert.ToString(ps(1).Value), "")
            Dim types = Variable.ParseDeclarations(decl)
            For Each p In ps.Skip(2)
                Dim ty As String = Nothing
                If types.TryGetValue(p.Name, ty) Then p.SetType(ty)
                scope.Vars(p.Name) = p
            Next
            scope.RunText(Convert.ToString(ps(0).Value))
        ElseIf proc.StartsWith("#") Then
            Throw New TdsError(2812, "System procedure " & proc & " is not supported.")
        Else
            Dim call_ As New StringBuilder("EXEC @__status = " & proc)
            For Each p In ps
                scope.Vars(p.Name) = p
                call_.Append(If(p.Ordinal = 0, " ", ", ") & p.Name & " = " & p.Name)
            Next
            scope.Vars("@__status") = New Variable With {.Name = "@__status", .Value = 0}
            scope.Vars("@__status").SetType("int")
            scope.RunText(call_.ToString())
            status = Convert.ToInt32(If(scope.Vars("@__status").Value, 0))
        End If
        w.ReturnStatus(status)
        For Each p In ps.Where(Function(x) x.Output)
            w.ReturnValue(p.Ordinal, p.Name, p.Column(), p.Value)
        Next
        w.Done(&HFE, 0, 0, 0)
    End Sub
End Class
