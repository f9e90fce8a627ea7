' SQL Server stand-in: the TDS 7.4 wire format (packets, the tokens the server sends, the values the
' client sends) as System.Data.SqlClient speaks it.
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Globalization

''' <summary>
''' Frames and parses the TDS messages exchanged with a SqlClient connection. TdsWire splits
''' outgoing bytes into packets and joins incoming packets on the socket. TdsOut assembles reply
''' tokens, and TdsColumn fills them with column metadata and row values. TdsIn walks the client's
''' request bytes, reading a TYPE_INFO and then a value into a TdsValue that names its SQL type.
''' </summary>
Public Module TdsConst
    Public Const PRELOGIN As Byte = &H12, LOGIN7 As Byte = &H10, SQLBATCH As Byte = &H1, RPC As Byte = &H3
    Public Const ATTENTION As Byte = &H6, BULKLOAD As Byte = &H7, TRANSMGR As Byte = &HE, REPLY As Byte = &H4
    Public Const DONE_MORE As Integer = &H1, DONE_ERROR As Integer = &H2, DONE_COUNT As Integer = &H10, DONE_ATTN As Integer = &H20
    Public Const TOK_DONE As Byte = &HFD, TOK_DONEPROC As Byte = &HFE, TOK_DONEINPROC As Byte = &HFF
    ' SQL_Latin1_General_CP1_CI_AS: LCID 1033, ignore case/kana/width, sort id 52 (code page 1252).
    Public ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Public ReadOnly Latin1 As Encoding = Encoding.GetEncoding(1252)
    Public ReadOnly Epoch1900 As New DateTime(1900, 1, 1)
    ' SQL Server keeps a NUL character in a string and gives it back as sent (a Char Nothing in a VarChar
    ' parameter); PostgreSQL's text holds none, so here it is kept as U+FFFF, which no text holds.
    Public Const KeptNul As Char = ChrW(&HFFFF)
End Module

''' <summary>One TDS message: its type, the status of its first packet, its bytes.</summary>
Public Class TdsMessage
    Public Type As Byte
    Public Status As Byte
    Public Data As Byte()
End Class

''' <summary>Reads and writes whole TDS messages on a socket.</summary>
Public Class TdsWire
    Private ReadOnly s As NetworkStream
    Public PacketSize As Integer = 4096

    Public Sub New(stream As NetworkStream)
        s = stream
    End Sub

    Private Function ReadExact(buf As Byte(), count As Integer) As Boolean
        Dim got = 0
        While got < count
            Dim n = s.Read(buf, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ''' <summary>The next message, or Nothing when the client has gone.</summary>
    Public Function Read() As TdsMessage
        Dim ms As New MemoryStream
        Dim header(7) As Byte
        Dim m As New TdsMessage
        Dim first = True
        Do
            If Not ReadExact(header, 8) Then Return Nothing
            Dim len = header(2) * 256 + header(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadExact(body, len - 8) Then Return Nothing
            If first Then m.Type = header(0) : m.Status = header(1) : first = False
            ms.Write(body, 0, len - 8)
            If (header(1) And 1) = 1 Then Exit Do
        Loop
        m.Data = ms.ToArray
        Return m
    End Function

    Public Sub Write(type As Byte, data As Byte())
        Dim pos = 0, id As Byte = 1
        Dim room = PacketSize - 8
        Do
            Dim n = Math.Min(room, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim p(n + 7) As Byte
            ' Header bytes 4-5 (the session id) and byte 7 (the window) stay zero, whereas SQL
            ' Server puts its session id in bytes 4-5.
            p(0) = type : p(1) = If(last, CByte(1), CByte(0))
            p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And &HFF)
            p(6) = id : id = CByte((id + 1) And &HFF)
            Buffer.BlockCopy(data, pos, p, 8, n)
            s.Write(p, 0, p.Length)
            pos += n
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class

''' <summary>A reply being built, token by token.</summary>
Public Class TdsOut
    Public ReadOnly Buf As New MemoryStream

    Public Sub B(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub
    Public Sub I32(v As Integer)
        Buf.Write(BitConverter.GetBytes(v), 0, 4)
    End Sub
    Public Sub I64(v As Long)
        Buf.Write(BitConverter.GetBytes(v), 0, 8)
    End Sub
    Public Sub Bytes(v As Byte())
        Buf.Write(v, 0, v.Length)
    End Sub
    ''' <summary>String with a one-byte length in characters.</summary>
    Public Sub BVarchar(v As String)
        v = If(v, "")
        If v.Length > 255 Then v = v.Substring(0, 255)
        B(v.Length) : Bytes(Encoding.Unicode.GetBytes(v))
    End Sub
    ''' <summary>String with a two-byte length in characters.</summary>
    Public Sub UsVarchar(v As String)
        v = If(v, "")
        U16(v.Length) : Bytes(Encoding.Unicode.GetBytes(v))
    End Sub

    Public Sub Done(token As Byte, status As Integer, curcmd As Integer, count As Long)
        B(token) : U16(status) : U16(curcmd) : I64(count)
    End Sub

    Public Sub Message(isError As Boolean, number As Integer, cls As Integer, text As String)
        Dim t As New TdsOut
        t.I32(number) : t.B(1) : t.B(cls) : t.UsVarchar(text) : t.BVarchar("127.0.0.1") : t.BVarchar("") : t.I32(1)
        B(If(isError, &HAA, &HAB)) : U16(CInt(t.Buf.Length)) : Bytes(t.Buf.ToArray)
    End Sub

    ''' <summary>ENVCHANGE with string values (database, language, packet size).</summary>
    Public Sub EnvString(type As Integer, newValue As String, oldValue As String)
        Dim t As New TdsOut
        t.B(type) : t.BVarchar(newValue) : t.BVarchar(oldValue)
        B(&HE3) : U16(CInt(t.Buf.Length)) : Bytes(t.Buf.ToArray)
    End Sub

    ''' <summary>ENVCHANGE with binary values (collation, transactions, reset acknowledgement).</summary>
    Public Sub EnvBinary(type As Integer, newValue As Byte(), oldValue As Byte())
        B(&HE3) : U16(3 + newValue.Length + oldValue.Length)
        B(type) : B(newValue.Length) : Bytes(newValue) : B(oldValue.Length) : Bytes(oldValue)
    End Sub

    Public Function ToArray() As Byte()
        Return Buf.ToArray
    End Function
End Class

''' <summary>A column of a result set as TDS describes it, and how its values are written.</summary>
Public Class TdsColumn
    Public Name As String
    Public Type As Byte
    Public Size As Integer
    Public Precision As Integer
    Public Scale As Integer
    Public Flags As Integer = &H9

    Public Sub WriteMeta(o As TdsOut)
        o.I32(0) : o.U16(Flags) : o.B(Type)
        Select Case Type
            Case &H26, &H68, &H6D, &H6F, &H24 : o.B(Size)
            Case &H6C : o.B(Size) : o.B(Precision) : o.B(Scale)
            Case &H28
            Case &H29, &H2A : o.B(Scale)
            ' Every character column is described with the one fixed collation, whereas SQL Server
            ' sends the column's own collation.
            Case &HE7 : o.U16(Size) : o.Bytes(Collation)
            Case &HA5 : o.U16(Size)
        End Select
        o.BVarchar(Name)
    End Sub

    Public Sub WriteValue(o As TdsOut, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case Type
            Case &H26
                If isNull Then o.B(0) : Return
                o.B(Size)
                Dim l = Convert.ToInt64(v)
                For k = 0 To Size - 1
                    o.B(CInt((l >> (8 * k)) And &HFF))
                Next
            Case &H68
                If isNull Then o.B(0) Else o.B(1) : o.B(If(CBool(v), 1, 0))
            Case &H6D
                If isNull Then o.B(0) : Return
                o.B(Size)
                If Size = 4 Then o.Bytes(BitConverter.GetBytes(Convert.ToSingle(v))) Else o.Bytes(BitConverter.GetBytes(Convert.ToDouble(v)))
            Case &H6C
                If isNull Then o.B(0) : Return
                Dim d = Math.Round(Convert.ToDecimal(v), Scale, MidpointRounding.AwayFromZero)
                Dim mag = BigInteger.Parse(Math.Abs(d).ToString("F" & Scale, CultureInfo.InvariantCulture).Replace(".", ""))
                Dim raw = mag.ToByteArray
                o.B(Size) : o.B(If(d < 0, 0, 1))
                For k = 0 To Size - 2
                    o.B(If(k < raw.Length, raw(k), 0))
                Next
            Case &H6F
                If isNull Then o.B(0) : Return
                Dim dt = CDate(v)
                o.B(8)
                o.I32(CInt((dt.Date - Epoch1900).TotalDays))
                o.I32(CInt(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3)))
            Case &H28
                If isNull Then o.B(0) : Return
                o.B(3) : WriteDays(o, CDate(v))
            Case &H2A
                If isNull Then o.B(0) : Return
                Dim dt = CDate(v)
                o.B(8) : WriteTime(o, dt.TimeOfDay) : WriteDays(o, dt)
            Case &H29
                If isNull Then o.B(0) : Return
                o.B(5) : WriteTime(o, CType(v, TimeSpan))
            Case &H24
                If isNull Then o.B(0) : Return
                o.B(16) : o.Bytes(CType(v, Guid).ToByteArray)
            Case &HE7, &HA5
                Dim data As Byte() = Nothing
                If Not isNull Then data = If(Type = &HA5, CType(v, Byte()), Encoding.Unicode.GetBytes(TextOf(v)))
                If Size <> &HFFFF Then
                    If data Is Nothing Then o.U16(&HFFFF) Else o.U16(data.Length) : o.Bytes(data)
                ElseIf data Is Nothing Then
                    o.I64(-1)
                Else
                    o.I64(data.Length)
                    If data.Length > 0 Then o.I32(data.Length) : o.Bytes(data)
                    o.I32(0)
                End If
        End Select
    End Sub

    Public Shared Function TextOf(v As Object) As String
        ' A U+FFFF that the client really sent also becomes NUL here, whereas SQL Server returns
        ' that character unchanged.
        If TypeOf v Is String Then Return CStr(v).Replace(KeptNul, ChrW(0))
        If TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
        Return v.ToString
    End Function

    Private Shared Sub WriteDays(o As TdsOut, dt As DateTime)
        Dim days = CInt((dt.Date - DateTime.MinValue).TotalDays)
        o.B(days) : o.B(days >> 8) : o.B(days >> 16)
    End Sub

    Private Shared Sub WriteTime(o As TdsOut, ts As TimeSpan)
        Dim ticks = ts.Ticks
        For k = 0 To 4
            o.B(CInt((ticks >> (8 * k)) And &HFF))
        Next
    End Sub
End Class

''' <summary>A value that the client sent (RPC parameter or bulk-load cell) with its SQL Server type.</summary>
Public Class TdsValue
    Public Name As String
    Public Value As Object
    ''' <summary>int, bigint, smallint, decimal, float, real, bit, datetime, date, time, string, binary, guid.</summary>
    Public Kind As String
End Class

''' <summary>Reads the client's bytes: login, RPC parameters, bulk rows.</summary>
Public Class TdsIn
    Public ReadOnly D As Byte()
    Public P As Integer

    Public Sub New(data As Byte(), Optional pos As Integer = 0)
        D = data : P = pos
    End Sub

    Public Function B() As Integer
        P += 1 : Return D(P - 1)
    End Function
    Public Function U16() As Integer
        P += 2 : Return D(P - 2) Or (CInt(D(P - 1)) << 8)
    End Function
    Public Function I32() As Integer
        P += 4 : Return BitConverter.ToInt32(D, P - 4)
    End Function
    Public Function I64() As Long
        P += 8 : Return BitConverter.ToInt64(D, P - 8)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Buffer.BlockCopy(D, P, r, 0, n)
        P += n
        Return r
    End Function
    Public Function Ucs2(chars As Integer) As String
        Dim s = Encoding.Unicode.GetString(D, P, chars * 2)
        P += chars * 2
        Return s
    End Function
    Public Function BVarchar() As String
        Return Ucs2(B())
    End Function
    Public ReadOnly Property AtEnd As Boolean
        Get
            Return P >= D.Length
        End Get
    End Property

    ''' <summary>Skips ALL_HEADERS at the start of a batch, RPC or transaction request.</summary>
    Public Sub SkipAllHeaders()
        ' Only the total length is read. The transaction descriptor in these headers, which SQL
        ' Server uses to tie a request to a transaction, is ignored.
        If D.Length >= 4 Then
            Dim total = BitConverter.ToInt32(D, 0)
            If total >= 4 AndAlso total <= D.Length Then P = total
        End If
    End Sub

    ''' <summary>TYPE_INFO of a parameter or bulk column.</summary>
    Public Function TypeInfo() As TdsColumn
        Dim c As New TdsColumn With {.Type = CByte(B())}
        Select Case c.Type
            Case &H30 : c.Size = 1
            Case &H32 : c.Size = 1
            Case &H34 : c.Size = 2
            Case &H38, &H3A, &H3B, &H7A : c.Size = 4
            Case &H3C, &H3D, &H3E, &H7F : c.Size = 8
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24, &H25, &H27, &H2D, &H2F : c.Size = B()
            Case &H6A, &H6C, &H37, &H3F : c.Size = B() : c.Precision = B() : c.Scale = B()
            Case &H28
            Case &H29, &H2A, &H2B : c.Scale = B()
            Case &HA5, &HAD : c.Size = U16()
            ' The five collation bytes are skipped, so varchar data is later decoded as code page
            ' 1252 whatever collation the client named, unlike SQL Server.
            Case &HA7, &HAF, &HE7, &HEF : c.Size = U16() : P += 5
            Case &H22 : c.Size = I32()
            Case &H23, &H63 : c.Size = I32() : P += 5
            Case &HF1 : If B() <> 0 Then BVarchar() : BVarchar() : Ucs2(U16())
            ' Any other type byte throws, including sql_variant (0x62), which SQL Server accepts
            ' as a parameter type.
            Case Else : Throw New NotSupportedException("TDS type 0x" & Hex(c.Type) & " is not supported by the stand-in")
        End Select
        Return c
    End Function

    Private Function Plp() As Byte()
        Dim total = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(D, P, n) : P += n
        Loop
        Return ms.ToArray
    End Function

    ''' <summary>A value of the type that TypeInfo read.</summary>
    Public Function Value(c As TdsColumn) As TdsValue
        Dim v As New TdsValue
        Dim len As Integer
        Select Case c.Type
            Case &H30, &H32, &H34, &H38, &H7F, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A : len = c.Size
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24, &H6A, &H6C, &H37, &H3F, &H28, &H29, &H2A, &H2B, &H25, &H27, &H2D, &H2F
                len = B()
                If len = 0 Then v.Value = DBNull.Value : v.Kind = KindOf(c, 0) : Return v
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF, &HF1
                Dim data As Byte()
                If c.Size = &HFFFF OrElse c.Type = &HF1 Then
                    data = Plp()
                Else
                    len = U16()
                    data = If(len = &HFFFF, Nothing, Take(len))
                End If
                Return Chars(c, data)
            Case &H22, &H23, &H63
                ' text, ntext, image parameters: a four-byte length, -1 for NULL.
                len = I32()
                Return Chars(c, If(len = -1, Nothing, Take(len)))
        End Select
        v.Kind = KindOf(c, len)
        Dim st = P
        Select Case c.Type
            Case &H30, &H32, &H34, &H38, &H7F, &H26, &H68
                Dim l As Long
                Select Case len
                    Case 1 : l = D(P)
                    Case 2 : l = BitConverter.ToInt16(D, P)
                    Case 4 : l = BitConverter.ToInt32(D, P)
                    Case Else : l = BitConverter.ToInt64(D, P)
                End Select
                If c.Type = &H32 OrElse c.Type = &H68 Then
                    v.Value = l <> 0
                ElseIf len = 8 Then
                    v.Value = l
                ElseIf len = 4 Then
                    v.Value = CInt(l)
                Else
                    v.Value = CShort(l)
                End If
            Case &H3B, &H3E, &H6D
                v.Value = If(len = 4, CDbl(BitConverter.ToSingle(D, P)), BitConverter.ToDouble(D, P))
            Case &H3C, &H7A, &H6E
                If len = 4 Then
                    v.Value = BitConverter.ToInt32(D, P) / 10000D
                Else
                    v.Value = ((CLng(BitConverter.ToInt32(D, P)) << 32) Or BitConverter.ToUInt32(D, P + 4)) / 10000D
                End If
            Case &H3A, &H3D, &H6F
                If len = 4 Then
                    v.Value = Epoch1900.AddDays(BitConverter.ToUInt16(D, P)).AddMinutes(BitConverter.ToUInt16(D, P + 2))
                Else
                    v.Value = Epoch1900.AddDays(BitConverter.ToInt32(D, P)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(D, P + 4) / 0.3))
                End If
            Case &H6A, &H6C, &H37, &H3F
                Dim mag As New BigInteger(D.Skip(P + 1).Take(len - 1).Concat({CByte(0)}).ToArray)
                Dim dv = CDec(mag) / CDec(Math.Pow(10, c.Scale))
                v.Value = If(D(P) = 0, -dv, dv)
            Case &H28
                v.Value = DateTime.MinValue.AddDays(D(P) Or (CInt(D(P + 1)) << 8) Or (CInt(D(P + 2)) << 16))
            Case &H29, &H2A, &H2B
                Dim tl = len - If(c.Type = &H29, 0, If(c.Type = &H2A, 3, 5))
                Dim ticks As Long = 0
                For k = tl - 1 To 0 Step -1
                    ticks = (ticks << 8) Or D(P + k)
                Next
                ticks *= CLng(Math.Pow(10, 7 - c.Scale))
                If c.Type = &H29 Then
                    v.Value = New TimeSpan(ticks)
                Else
                    Dim dd = D(P + tl) Or (CInt(D(P + tl + 1)) << 8) Or (CInt(D(P + tl + 2)) << 16)
                    Dim dt = DateTime.MinValue.AddDays(dd).AddTicks(ticks)
                    ' The offset is applied and then dropped, and the value is reported as
                    ' datetime, whereas SQL Server's datetimeoffset keeps the offset.
                    If c.Type = &H2B Then dt = dt.AddMinutes(BitConverter.ToInt16(D, P + tl + 3)).ToLocalTime
                    v.Value = dt
                End If
            Case &H24
                v.Value = New Guid(Take(16)) : P = st
            Case &H25, &H2D
                v.Value = D.Skip(P).Take(len).ToArray
            Case &H27, &H2F
                v.Value = Latin1.GetString(D, P, len)
        End Select
        P = st + len
        Return v
    End Function

    Private Function Chars(c As TdsColumn, data As Byte()) As TdsValue
        Dim v As New TdsValue With {.Kind = If(c.Type = &HA5 OrElse c.Type = &HAD OrElse c.Type = &H22, "binary", "string")}
        If data Is Nothing Then
            v.Value = DBNull.Value
        ElseIf v.Kind = "binary" Then
            v.Value = data
        ElseIf c.Type = &HE7 OrElse c.Type = &HEF OrElse c.Type = &H63 OrElse c.Type = &HF1 Then
            v.Value = Encoding.Unicode.GetString(data)
        Else
            v.Value = Latin1.GetString(data)
        End If
        If v.Kind = "string" AndAlso data IsNot Nothing Then v.Value = CStr(v.Value).Replace(ChrW(0), KeptNul)
        Return v
    End Function

    Private Shared Function KindOf(c As TdsColumn, len As Integer) As String
        Select Case c.Type
            Case &H30, &H34, &H26
                Select Case If(len = 0, c.Size, len)
                    Case 8 : Return "bigint"
                    Case 4 : Return "int"
                    Case Else : Return "smallint"
                End Select
            Case &H38 : Return "int"
            Case &H7F : Return "bigint"
            Case &H32, &H68 : Return "bit"
            Case &H3B : Return "real"
            Case &H3E : Return "float"
            Case &H6D : Return If(c.Size = 4, "real", "float")
            Case &H3C, &H7A, &H6E, &H6A, &H6C, &H37, &H3F : Return "decimal"
            Case &H3A, &H3D, &H6F, &H2A, &H2B : Return "datetime"
            Case &H28 : Return "date"
            Case &H29 : Return "time"
            Case &H24 : Return "guid"
            Case &H25, &H2D : Return "binary"
        End Select
        Return "string"
    End Function
End Class
