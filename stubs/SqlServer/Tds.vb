' Stand-in for SQL Server: TDS (Tabular Data Stream) packets, request parsing helpers and response tokens.
' Only what System.Data.SqlClient sends and reads is carried (TDS 7.4, no encryption).
Imports System.Numerics

Public Class TdsMessage
    Public Type As Byte
    Public Status As Byte
    Public Data As Byte()
End Class

''' <summary>Reads whole messages (one or more packets) and writes responses split into packets.</summary>
Public Class TdsStream
    Private ReadOnly _s As Stream
    Public PacketSize As Integer = 4096

    Public Sub New(s As Stream)
        _s = s
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = _s.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    ''' <summary>The next message, or Nothing when the client has gone.</summary>
    Public Function ReadMessage() As TdsMessage
        Dim m As New TdsMessage
        Dim data As New MemoryStream
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            m.Type = h(0)
            m.Status = m.Status Or (h(1) And CByte(&HFE))
            Dim len = (CInt(h(2)) << 8) Or h(3)
            Dim body = ReadExact(len - 8)
            If body Is Nothing Then Return Nothing
            data.Write(body, 0, body.Length)
            If (h(1) And 1) <> 0 Then Exit Do
        Loop
        m.Data = data.ToArray()
        Return m
    End Function

    Public Sub WriteMessage(type As Byte, data As Byte())
        Dim max = PacketSize - 8
        Dim pos = 0
        Dim id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim p(n + 7) As Byte
            p(0) = type
            p(1) = If(last, CByte(1), CByte(0))
            p(2) = CByte((n + 8) >> 8)
            p(3) = CByte((n + 8) And &HFF)
            ' The SPID bytes 4 and 5 and the window byte 7 always stay zero in this stub, whereas
            ' SQL Server puts its session id in bytes 4 and 5.
            p(6) = id
            Buffer.BlockCopy(data, pos, p, 8, n)
            _s.Write(p, 0, p.Length)
            pos += n
            id = CByte((id + 1) And &HFF)
            If last Then Exit Do
        Loop
        _s.Flush()
    End Sub
End Class

''' <summary>Little-endian reader over a request's bytes.</summary>
Public Class TdsReader
    Public ReadOnly Data As Byte()
    Public Pos As Integer

    Public Sub New(d As Byte(), Optional start As Integer = 0)
        Data = d
        Pos = start
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= Data.Length
        End Get
    End Property

    Public Function U8() As Byte
        Pos += 1
        Return Data(Pos - 1)
    End Function

    Public Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(Data, Pos - 2)
    End Function

    Public Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(Data, Pos - 4)
    End Function

    Public Function U32() As UInteger
        Pos += 4
        Return BitConverter.ToUInt32(Data, Pos - 4)
    End Function

    Public Function I64() As Long
        Pos += 8
        Return BitConverter.ToInt64(Data, Pos - 8)
    End Function

    Public Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Buffer.BlockCopy(Data, Pos, b, 0, n)
        Pos += n
        Return b
    End Function

    Public Function Chars(n As Integer) As String
        Dim s = Encoding.Unicode.GetString(Data, Pos, n * 2)
        Pos += n * 2
        Return s
    End Function

    Public Function BVarChar() As String
        Return Chars(U8())
    End Function

    Public Function UsVarChar() As String
        Return Chars(U16())
    End Function

    ''' <summary>Skips the ALL_HEADERS block at the start of a batch, RPC or transaction request.</summary>
    Public Sub SkipAllHeaders()
        Dim total = BitConverter.ToInt32(Data, Pos)
        If total >= 4 AndAlso total <= Data.Length - Pos Then Pos += total
    End Sub

    ''' <summary>A partly-length-prefixed (PLP) value: Nothing for NULL.</summary>
    Public Function Plp() As Byte()
        Dim total = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(Data, Pos, n)
            Pos += n
        Loop
        Return ms.ToArray()
    End Function
End Class

''' <summary>The TYPE_INFO of a parameter the client sends.</summary>
Public Class TdsType
    Public Id As Byte
    Public MaxLen As Integer
    Public Precision As Byte
    Public Scale As Byte

    Private Shared ReadOnly Epoch1900 As New DateTime(1900, 1, 1)

    Public Shared Function Read(r As TdsReader) As TdsType
        Dim t As New TdsType With {.Id = r.U8()}
        Select Case t.Id
            Case &H1F, &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F
                t.MaxLen = FixedLength(t.Id)
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F, &H2F, &H27, &H2D, &H25
                t.MaxLen = r.U8()
            Case &H37, &H3F, &H6A, &H6C
                t.MaxLen = r.U8()
                t.Precision = r.U8()
                t.Scale = r.U8()
            Case &H28
            Case &H29, &H2A, &H2B
                t.Scale = r.U8()
            Case &HA5, &HAD
                t.MaxLen = r.U16()
            Case &HA7, &HAF, &HE7, &HEF
                t.MaxLen = r.U16()
                r.Bytes(5)
            Case &H23, &H63
                t.MaxLen = r.I32()
                r.Bytes(5)
            Case &H22
                t.MaxLen = r.I32()
            Case &HF1
                If r.U8() <> 0 Then
                    r.BVarChar() : r.BVarChar() : r.UsVarChar()
                End If
                t.MaxLen = &HFFFF
            Case Else
                Throw New NotSupportedException("parameter type 0x" & t.Id.ToString("X2") & " is not supported")
        End Select
        Return t
    End Function

    Private Shared Function FixedLength(id As Byte) As Integer
        Select Case id
            Case &H1F : Return 0
            Case &H30, &H32 : Return 1
            Case &H34 : Return 2
            Case &H38, &H3A, &H3B, &H7A : Return 4
            Case Else : Return 8
        End Select
    End Function

    ''' <summary>True for variable-length character and binary types sent as PLP (the MAX types and xml).</summary>
    Public ReadOnly Property IsPlp As Boolean
        Get
            Return (Id = &HA5 OrElse Id = &HA7 OrElse Id = &HE7 OrElse Id = &HF1) AndAlso MaxLen = &HFFFF
        End Get
    End Property

    Public ReadOnly Property IsText As Boolean
        Get
            Select Case Id
                Case &H2F, &H27, &HA7, &HAF, &HE7, &HEF, &H23, &H63, &HF1 : Return True
            End Select
            Return False
        End Get
    End Property

    Private ReadOnly Property IsUnicode As Boolean
        Get
            Return Id = &HE7 OrElse Id = &HEF OrElse Id = &H63 OrElse Id = &HF1
        End Get
    End Property

    ''' <summary>Reads the value: Nothing for NULL, else Integer/Long/Boolean/Decimal/Double/DateTime/TimeSpan/Guid/String/Byte().</summary>
    Public Function ReadValue(r As TdsReader) As Object
        Dim raw As Byte()
        Select Case Id
            Case &H1F : Return Nothing
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F
                raw = r.Bytes(MaxLen)
                Return Decode(Id, raw)
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF, &HF1
                If IsPlp Then
                    raw = r.Plp()
                Else
                    Dim n = r.U16()
                    raw = If(n = &HFFFF, Nothing, r.Bytes(n))
                End If
            Case &H23, &H63, &H22
                Dim n = r.I32()
                raw = If(n = -1, Nothing, r.Bytes(n))
            Case Else
                Dim n = r.U8()
                raw = If(n = 0 AndAlso Id <> &H2F AndAlso Id <> &H27 AndAlso Id <> &H2D AndAlso Id <> &H25, Nothing, r.Bytes(n))
        End Select
        If raw Is Nothing Then Return Nothing
        If IsText Then Return If(IsUnicode, Encoding.Unicode.GetString(raw), Encoding.GetEncoding(1252).GetString(raw))
        Select Case Id
            Case &HA5, &HAD, &H22, &H2D, &H25 : Return raw
            Case &H26 ' INTN
                Return Decode(If(raw.Length = 1, &H30, If(raw.Length = 2, &H34, If(raw.Length = 4, &H38, &H7F))), raw)
            Case &H68 : Return raw(0) <> 0
            Case &H6D : Return If(raw.Length = 4, CDbl(BitConverter.ToSingle(raw, 0)), BitConverter.ToDouble(raw, 0))
            Case &H6E : Return Decode(If(raw.Length = 4, &H7A, &H3C), raw)
            Case &H6F : Return Decode(If(raw.Length = 4, &H3A, &H3D), raw)
            Case &H24 : Return New Guid(raw)
            Case &H37, &H3F, &H6A, &H6C
                Dim mag As New BigInteger(raw.Skip(1).Concat({CByte(0)}).ToArray())
                Dim d = CDec(mag) / CDec(Math.Pow(10, Scale))
                Return If(raw(0) = 0, -d, d)
            Case &H28 : Return DateTime.MinValue.AddDays(Int3(raw, 0))
            Case &H29 : Return TimeSpan.FromTicks(TimeUnits(raw, raw.Length) * CLng(Math.Pow(10, 7 - Scale)))
            Case &H2A, &H2B
                Dim tl = raw.Length - If(Id = &H2B, 5, 3)
                Dim tm = TimeUnits(raw, tl) * CLng(Math.Pow(10, 7 - Scale))
                Dim dt = DateTime.MinValue.AddDays(Int3(raw, tl)).AddTicks(tm)
                If Id = &H2B Then dt = dt.AddMinutes(BitConverter.ToInt16(raw, tl + 3))
                Return dt
        End Select
        Throw New NotSupportedException("parameter type 0x" & Id.ToString("X2"))
    End Function

    Private Shared Function Int3(b As Byte(), o As Integer) As Integer
        Return b(o) Or (CInt(b(o + 1)) << 8) Or (CInt(b(o + 2)) << 16)
    End Function

    Private Shared Function TimeUnits(b As Byte(), n As Integer) As Long
        Dim v As Long = 0
        For i = n - 1 To 0 Step -1
            v = (v << 8) Or b(i)
        Next
        Return v
    End Function

    Private Shared Function Decode(id As Integer, raw As Byte()) As Object
        Select Case id
            Case &H30 : Return CInt(raw(0))
            Case &H32 : Return raw(0) <> 0
            Case &H34 : Return CInt(BitConverter.ToInt16(raw, 0))
            Case &H38 : Return BitConverter.ToInt32(raw, 0)
            Case &H7F : Return BitConverter.ToInt64(raw, 0)
            Case &H3B : Return CDbl(BitConverter.ToSingle(raw, 0))
            Case &H3E : Return BitConverter.ToDouble(raw, 0)
            Case &H7A : Return CDec(BitConverter.ToInt32(raw, 0)) / 10000D
            Case &H3C
                Dim v = (CLng(BitConverter.ToInt32(raw, 0)) << 32) Or BitConverter.ToUInt32(raw, 4)
                Return CDec(v) / 10000D
            Case &H3A : Return Epoch1900.AddDays(BitConverter.ToUInt16(raw, 0)).AddMinutes(BitConverter.ToUInt16(raw, 2))
            Case &H3D
                Return Epoch1900.AddDays(BitConverter.ToInt32(raw, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(raw, 4) * 10 / 3.0))
        End Select
        Return Nothing
    End Function

    ''' <summary>The SQL Server type name (for parameters whose declaration is not given).</summary>
    Public Function SqlName() As String
        Select Case Id
            Case &H30 : Return "tinyint"
            Case &H32, &H68 : Return "bit"
            Case &H34 : Return "smallint"
            Case &H38 : Return "int"
            Case &H7F : Return "bigint"
            Case &H26 : Return If(MaxLen = 1, "tinyint", If(MaxLen = 2, "smallint", If(MaxLen = 4, "int", "bigint")))
            Case &H3B : Return "real"
            Case &H3E : Return "float"
            Case &H6D : Return If(MaxLen = 4, "real", "float")
            Case &H3C, &H7A, &H6E : Return "money"
            Case &H3A, &H3D, &H6F : Return "datetime"
            Case &H37, &H3F, &H6A, &H6C : Return "decimal(" & Precision & "," & Scale & ")"
            Case &H28 : Return "date"
            Case &H29 : Return "time"
            Case &H2A : Return "datetime2"
            Case &H2B : Return "datetimeoffset"
            Case &H24 : Return "uniqueidentifier"
            Case &HA5, &HAD, &H22, &H2D, &H25 : Return "varbinary"
            Case Else : Return "nvarchar"
        End Select
    End Function
End Class

''' <summary>The kinds of result columns sent back, as SQL Server would type them.</summary>
Public Enum ColKind
    Int1
    Int2
    Int4
    Int8
    Bit
    Dec
    Float4
    Float8
    DateTime
    DateOnly
    TimeOnly
    DateTime2
    Guid
    NVarChar
    VarBinary
End Enum

Public Class TdsColumn
    Public Name As String
    Public Kind As ColKind
    Public Precision As Byte = 38
    Public Scale As Byte
    Public Max As Boolean      ' (MAX) string or binary: values sent as PLP
End Class

''' <summary>Builds a response message: tokens in a buffer, sent as one message.</summary>
Public Class TdsWriter
    Private ReadOnly _b As New MemoryStream
    Private _lastDone As Integer = -1
    Public Shared ReadOnly Collation As Byte() = {&HB, &H4, &HD0, 0, 0} ' Finnish_Swedish_CI_AS (LCID 0x040B)

    Public Sub U8(v As Integer)
        _b.WriteByte(CByte(v And &HFF))
    End Sub

    Public Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub

    Public Sub I32(v As Integer)
        _b.Write(BitConverter.GetBytes(v), 0, 4)
    End Sub

    Public Sub I64(v As Long)
        _b.Write(BitConverter.GetBytes(v), 0, 8)
    End Sub

    Public Sub Raw(b As Byte())
        _b.Write(b, 0, b.Length)
    End Sub

    Public Sub BVarChar(s As String)
        U8(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub UsVarChar(s As String)
        U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    Public ReadOnly Property Length As Long
        Get
            Return _b.Length
        End Get
    End Property

    Public Function ToArray() As Byte()
        Return _b.ToArray()
    End Function

    ''' <summary>A token whose body has a 2-byte length: body written by the action.</summary>
    Private Sub Sized(token As Integer, body As Action(Of TdsWriter))
        Dim w As New TdsWriter
        body(w)
        Dim b = w.ToArray()
        U8(token) : U16(b.Length) : Raw(b)
    End Sub

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        Sized(&HE3, Sub(w)
                        w.U8(type) : w.BVarChar(newValue) : w.BVarChar(oldValue)
                    End Sub)
    End Sub

    Public Sub EnvChangeBytes(type As Integer, newValue As Byte(), oldValue As Byte())
        Sized(&HE3, Sub(w)
                        w.U8(type)
                        w.U8(newValue.Length) : w.Raw(newValue)
                        w.U8(oldValue.Length) : w.Raw(oldValue)
                    End Sub)
    End Sub

    Public Sub LoginAck(tdsVersion As UInteger)
        Sized(&HAD, Sub(w)
                        w.U8(1)
                        w.U8(CInt(tdsVersion >> 24)) : w.U8(CInt(tdsVersion >> 16)) : w.U8(CInt(tdsVersion >> 8)) : w.U8(CInt(tdsVersion))
                        ' The program name and the version bytes are fixed here, whereas SQL
                        ' Server reports its own version.
                        w.BVarChar("Microsoft SQL Server")
                        w.U8(10) : w.U8(50) : w.U8(2500 >> 8) : w.U8(2500 And &HFF)
                    End Sub)
    End Sub

    ''' <summary>An ERROR (or INFO) token.</summary>
    Public Sub Message(isError As Boolean, number As Integer, severity As Integer, text As String, Optional proc As String = "")
        If text.Length > 4000 Then text = text.Substring(0, 4000)
        Sized(If(isError, &HAA, &HAB), Sub(w)
                                           ' State is always 1 here, the server name below is
                                           ' always localhost and the line number is always 1,
                                           ' whereas SQL Server sends the error's real state, its
                                           ' server name and the line of the failing statement.
                                           w.I32(number) : w.U8(1) : w.U8(severity)
                                           w.UsVarChar(text) : w.BVarChar("localhost") : w.BVarChar(proc) : w.I32(1)
                                       End Sub)
    End Sub

    Public Const DoneMore = &H1, DoneError = &H2, DoneInXact = &H4, DoneCount = &H10, DoneAttn = &H20

    ''' <summary>DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF); the MORE bit is cleared from the last one by Finish.</summary>
    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, rows As Long)
        U8(token)
        _lastDone = CInt(_b.Position)
        U16(status Or DoneMore) : U16(curCmd) : I64(rows)
    End Sub

    ''' <summary>Ends the response: the last DONE loses its MORE bit (a DONE is added when there is none).</summary>
    Public Function Finish() As Byte()
        If _lastDone < 0 Then Done(&HFD, 0, 0, 0)
        Dim b = _b.ToArray()
        b(_lastDone) = CByte(b(_lastDone) And Not DoneMore)
        Return b
    End Function

    Public Sub ReturnStatus(v As Integer)
        U8(&H79) : I32(v)
    End Sub

    Public Sub ColMetadata(cols As IList(Of TdsColumn))
        U8(&H81) : U16(cols.Count)
        For Each c In cols
            ' Every column goes out with user type 0 and flags 0x0001 (nullable only), whereas SQL
            ' Server sets these flags from each column's real nullability, identity and
            ' updatability.
            I32(0) : U16(&H1)
            TypeInfo(c)
            BVarChar(c.Name)
        Next
    End Sub

    Public Sub TypeInfo(c As TdsColumn)
        Select Case c.Kind
            Case ColKind.Int1 : U8(&H26) : U8(1)
            Case ColKind.Int2 : U8(&H26) : U8(2)
            Case ColKind.Int4 : U8(&H26) : U8(4)
            Case ColKind.Int8 : U8(&H26) : U8(8)
            Case ColKind.Bit : U8(&H68) : U8(1)
            Case ColKind.Dec : U8(&H6A) : U8(DecBytes(c.Precision) + 1) : U8(c.Precision) : U8(c.Scale)
            Case ColKind.Float4 : U8(&H6D) : U8(4)
            Case ColKind.Float8 : U8(&H6D) : U8(8)
            Case ColKind.DateTime : U8(&H6F) : U8(8)
            Case ColKind.DateOnly : U8(&H28)
            ' Time and datetime2 columns always declare scale 7, which matches the 5-byte time
            ' part that Value writes, whereas SQL Server sends the column's declared scale.
            Case ColKind.TimeOnly : U8(&H29) : U8(7)
            Case ColKind.DateTime2 : U8(&H2A) : U8(7)
            Case ColKind.Guid : U8(&H24) : U8(16)
            ' Non-MAX nvarchar and varbinary columns always declare 8000 bytes, not the declared
            ' column length that SQL Server sends.
            Case ColKind.NVarChar : U8(&HE7) : U16(If(c.Max, &HFFFF, 8000)) : Raw(Collation)
            Case ColKind.VarBinary : U8(&HA5) : U16(If(c.Max, &HFFFF, 8000))
        End Select
    End Sub

    Private Shared Function DecBytes(precision As Integer) As Integer
        Return If(precision <= 9, 4, If(precision <= 19, 8, If(precision <= 28, 12, 16)))
    End Function

    Public Sub Row(cols As IList(Of TdsColumn), values As Object())
        U8(&HD1)
        For i = 0 To cols.Count - 1
            Value(cols(i), values(i))
        Next
    End Sub

    Public Sub ReturnValue(ordinal As Integer, name As String, c As TdsColumn, v As Object)
        U8(&HAC) : U16(ordinal) : BVarChar(name) : U8(1) : I32(0) : U16(&H1)
        TypeInfo(c)
        Value(c, v)
    End Sub

    Public Sub Value(c As TdsColumn, v As Object)
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            Select Case c.Kind
                Case ColKind.NVarChar, ColKind.VarBinary
                    If c.Max Then I64(-1) Else U16(&HFFFF)
                Case Else : U8(0)
            End Select
            Return
        End If
        Select Case c.Kind
            Case ColKind.Int1 : U8(1) : U8(Convert.ToInt32(v))
            Case ColKind.Int2 : U8(2) : U16(Convert.ToInt32(v))
            Case ColKind.Int4 : U8(4) : I32(Convert.ToInt32(v))
            Case ColKind.Int8 : U8(8) : I64(Convert.ToInt64(v))
            Case ColKind.Bit : U8(1) : U8(If(Convert.ToBoolean(v), 1, 0))
            Case ColKind.Dec
                Dim n = DecBytes(c.Precision)
                Dim us = Unscaled(Convert.ToDecimal(v), c.Scale)
                Dim mag = BigInteger.Abs(us).ToByteArray()
                U8(n + 1) : U8(If(us.Sign < 0, 0, 1))
                For i = 0 To n - 1
                    U8(If(i < mag.Length, mag(i), 0))
                Next
            Case ColKind.Float4 : U8(4) : Raw(BitConverter.GetBytes(Convert.ToSingle(v)))
            Case ColKind.Float8 : U8(8) : Raw(BitConverter.GetBytes(Convert.ToDouble(v)))
            Case ColKind.DateTime
                Dim d = AsDateTime(v)
                Dim days = (d.Date - New DateTime(1900, 1, 1)).Days
                Dim t = CLng(Math.Round(d.TimeOfDay.Ticks * 0.3 / 10000.0))
                If t >= 25920000 Then days += 1 : t = 0
                U8(8) : I32(days) : I32(CInt(CUInt(t) And &H7FFFFFFF))
            Case ColKind.DateOnly
                U8(3) : Int3((AsDateTime(v).Date - DateTime.MinValue).Days)
            Case ColKind.TimeOnly
                Dim ts = If(TypeOf v Is TimeOnly, DirectCast(v, TimeOnly).ToTimeSpan(), If(TypeOf v Is TimeSpan, DirectCast(v, TimeSpan), AsDateTime(v).TimeOfDay))
                U8(5) : Time5(ts.Ticks)
            Case ColKind.DateTime2
                Dim d = AsDateTime(v)
                U8(8) : Time5(d.TimeOfDay.Ticks) : Int3((d.Date - DateTime.MinValue).Days)
            Case ColKind.Guid
                U8(16) : Raw(DirectCast(v, Guid).ToByteArray())
            Case ColKind.NVarChar
                Dim b = Encoding.Unicode.GetBytes(If(TypeOf v Is String, DirectCast(v, String), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
                Sized(c, b)
            Case ColKind.VarBinary
                Sized(c, DirectCast(v, Byte()))
        End Select
    End Sub

    Private Sub Sized(c As TdsColumn, b As Byte())
        If Not c.Max Then
            U16(b.Length) : Raw(b)
            Return
        End If
        I64(b.Length)
        If b.Length > 0 Then I32(b.Length) : Raw(b)
        I32(0)
    End Sub

    Private Sub Int3(v As Integer)
        U8(v) : U8(v >> 8) : U8(v >> 16)
    End Sub

    Private Sub Time5(ticks As Long)
        For i = 0 To 4
            U8(CInt((ticks >> (8 * i)) And &HFF))
        Next
    End Sub

    Private Shared Function AsDateTime(v As Object) As DateTime
        If TypeOf v Is DateOnly Then Return DirectCast(v, DateOnly).ToDateTime(TimeOnly.MinValue)
        If TypeOf v Is DateTimeOffset Then Return DirectCast(v, DateTimeOffset).LocalDateTime
        Return Convert.ToDateTime(v)
    End Function

    ''' <summary>The value times 10^scale, rounded, as an integer.</summary>
    Private Shared Function Unscaled(d As Decimal, scale As Integer) As BigInteger
        Dim bits = Decimal.GetBits(d)
        Dim m = (New BigInteger(CUInt(bits(2))) << 64) Or (New BigInteger(CUInt(bits(1))) << 32) Or New BigInteger(CUInt(bits(0)))
        Dim s0 = (bits(3) >> 16) And &HFF
        If scale >= s0 Then
            m *= BigInteger.Pow(10, scale - s0)
        Else
            Dim p = BigInteger.Pow(10, s0 - scale)
            m = (m + p / 2) / p
        End If
        Return If(bits(3) < 0, -m, m)
    End Function

    ''' <summary>The scale a column of these decimals needs (the largest scale among them).</summary>
    Public Shared Function ScaleOf(d As Decimal) As Integer
        Return (Decimal.GetBits(d)(3) >> 16) And &HFF
    End Function
End Class
