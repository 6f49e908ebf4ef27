' A stand-in for Microsoft SQL Server, for running here: the TDS 7.4 wire format, only as far as the
' program's client (System.Data.SqlClient on Mono) uses it - packets, tokens and the data types.
Imports System.IO
Imports System.Text

''' <summary>Reads and writes whole TDS messages (packets joined on end-of-message).</summary>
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

    ''' <summary>One whole message; Nothing when the client has gone.</summary>
    Public Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim first = True
        Do
            Dim hdr = ReadExact(8)
            If hdr Is Nothing Then Return Nothing
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            If first Then type = hdr(0) : status = hdr(1) : first = False
            If len > 8 Then
                Dim body = ReadExact(len - 8)
                If body Is Nothing Then Return Nothing
                ms.Write(body, 0, body.Length)
            End If
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Public Sub WriteMessage(type As Byte, data As Byte())
        Dim room = PacketSize - 8
        Dim pos = 0
        Dim id As Integer = 1
        Do
            Dim n = Math.Min(room, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim p(n + 7) As Byte
            p(0) = type
            p(1) = If(last, CByte(1), CByte(0))
            p(2) = CByte(((n + 8) >> 8) And &HFF)
            p(3) = CByte((n + 8) And &HFF)
            ' Real SQL Server puts the session's SPID into bytes 4 and 5 of every packet it sends;
            ' this stub always leaves them zero.
            p(6) = CByte(id And &HFF)
            Buffer.BlockCopy(data, pos, p, 8, n)
            _s.Write(p, 0, p.Length)
            pos += n
            id += 1
            If last Then Exit Do
        Loop
        _s.Flush()
    End Sub
End Class

''' <summary>Builds the tokens of one reply (little-endian).</summary>
Public Class TdsWriter
    Public ReadOnly Buf As New MemoryStream
    Public ReadOnly W As BinaryWriter

    Public Sub New()
        W = New BinaryWriter(Buf, Encoding.Unicode)
    End Sub

    Public Sub U8(v As Integer)
        W.Write(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        W.Write(CUShort(v And &HFFFF))
    End Sub
    Public Sub I32(v As Integer)
        W.Write(v)
    End Sub
    Public Sub I64(v As Long)
        W.Write(v)
    End Sub
    Public Sub Bytes(b As Byte())
        W.Write(b)
    End Sub
    ''' <summary>B_VARCHAR: a byte of length in characters, then UTF-16.</summary>
    Public Sub BVarChar(s As String)
        s = If(s, "")
        U8(s.Length)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    ''' <summary>US_VARCHAR: two bytes of length in characters, then UTF-16.</summary>
    Public Sub UsVarChar(s As String)
        s = If(s, "")
        U16(s.Length)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    ''' <summary>Writes a token whose body starts with its own two-byte length.</summary>
    Public Sub LengthToken(token As Integer, body As Action(Of TdsWriter))
        Dim inner As New TdsWriter
        body(inner)
        Dim b = inner.Buf.ToArray()
        U8(token)
        U16(b.Length)
        Bytes(b)
    End Sub
    Public Function ToArray() As Byte()
        W.Flush()
        Return Buf.ToArray()
    End Function
End Class

''' <summary>A TDS data type (TYPE_INFO): reads and writes the type and its values.</summary>
Public Class TdsType
    Public Id As Byte
    Public MaxLen As Integer
    Public Precision As Byte
    Public Scale As Byte
    Public Collation As Byte()

    Public Shared ReadOnly DefaultCollation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    ''' <summary>
    ''' Char and text values are always encoded and decoded with code page 1252, whatever collation
    ''' bytes are in Collation, unlike SQL Server, which uses the code page of the column's
    ''' collation.
    ''' </summary>
    Private Shared ReadOnly Ansi As Encoding = GetAnsi()
    Private Shared ReadOnly Day0 As New Date(1900, 1, 1)

    Private Shared Function GetAnsi() As Encoding
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Return Encoding.GetEncoding(1252)
    End Function

    Public Sub New(id As Integer, Optional maxLen As Integer = 0)
        Me.Id = CByte(id)
        Me.MaxLen = maxLen
        If IsChar Then Collation = DefaultCollation
    End Sub

    Public ReadOnly Property IsChar As Boolean
        Get
            Return Id = &HA7 OrElse Id = &HAF OrElse Id = &HE7 OrElse Id = &HEF OrElse Id = &H23 OrElse Id = &H63
        End Get
    End Property
    Public ReadOnly Property IsUShortLen As Boolean
        Get
            Return Id = &HA5 OrElse Id = &HAD OrElse Id = &HA7 OrElse Id = &HAF OrElse Id = &HE7 OrElse Id = &HEF
        End Get
    End Property
    Public ReadOnly Property IsPlp As Boolean
        Get
            Return IsUShortLen AndAlso MaxLen = &HFFFF
        End Get
    End Property

    Private Shared Function FixedLen(id As Byte) As Integer
        Select Case id
            Case &H1F : Return 0
            Case &H30, &H32 : Return 1
            Case &H34 : Return 2
            Case &H38, &H3A, &H3B, &H7A : Return 4
            Case Else : Return 8 ' 3C 3D 3E 7F
        End Select
    End Function

    Private Shared Function IsFixed(id As Byte) As Boolean
        Select Case id
            Case &H1F, &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F : Return True
        End Select
        Return False
    End Function

    Public Shared Function Read(r As BinaryReader) As TdsType
        Dim t As New TdsType(r.ReadByte())
        Select Case t.Id
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F
                t.MaxLen = r.ReadByte()
            Case &H6A, &H6C
                t.MaxLen = r.ReadByte() : t.Precision = r.ReadByte() : t.Scale = r.ReadByte()
            Case &H28
            Case &H29, &H2A, &H2B
                t.Scale = r.ReadByte()
            Case &HA5, &HAD
                t.MaxLen = r.ReadUInt16()
            Case &HA7, &HAF, &HE7, &HEF
                t.MaxLen = r.ReadUInt16() : t.Collation = r.ReadBytes(5)
            Case &H23, &H63
                t.MaxLen = r.ReadInt32() : t.Collation = r.ReadBytes(5)
            Case &H22
                t.MaxLen = r.ReadInt32()
            Case Else
                If Not IsFixed(t.Id) Then Throw New NotSupportedException("TDS type 0x" & t.Id.ToString("X2") & " is not supported")
                t.MaxLen = FixedLen(t.Id)
        End Select
        Return t
    End Function

    Public Sub Write(w As TdsWriter)
        w.U8(Id)
        ' For text, ntext and image (0x23, 0x63, 0x22) only the type byte is written, unlike TDS,
        ' where the type byte is followed by a four-byte length, plus the collation for text and
        ' ntext.
        Select Case Id
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F
                w.U8(MaxLen)
            Case &H6A, &H6C
                w.U8(MaxLen) : w.U8(Precision) : w.U8(Scale)
            Case &H29, &H2A, &H2B
                w.U8(Scale)
            Case &HA5, &HAD
                w.U16(MaxLen)
            Case &HA7, &HAF, &HE7, &HEF
                w.U16(MaxLen) : w.Bytes(If(Collation, DefaultCollation))
        End Select
    End Sub

    ''' <summary>Reads one value of this type; DBNull for NULL.</summary>
    Public Function ReadValue(r As BinaryReader) As Object
        If IsFixed(Id) Then Return ReadFixed(r, Id, MaxLen)
        Select Case Id
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F, &H6A, &H6C, &H28, &H29, &H2A, &H2B
                Dim n As Integer = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                Select Case Id
                    Case &H24 : Return New Guid(r.ReadBytes(16))
                    Case &H26 : Return ReadFixed(r, If(n = 1, &H30, If(n = 2, &H34, If(n = 4, &H38, &H7F))), n)
                    Case &H68 : Return r.ReadByte() <> 0
                    Case &H6D : Return If(n = 4, CDbl(r.ReadSingle()), r.ReadDouble())
                    Case &H6E : Return ReadFixed(r, If(n = 4, &H7A, &H3C), n)
                    Case &H6F : Return ReadFixed(r, If(n = 4, &H3A, &H3D), n)
                    Case &H6A, &H6C
                        Dim positive = r.ReadByte() = 1
                        Dim mag = r.ReadBytes(n - 1)
                        Dim full(15) As Byte
                        Buffer.BlockCopy(mag, 0, full, 0, mag.Length)
                        Return New Decimal(BitConverter.ToInt32(full, 0), BitConverter.ToInt32(full, 4), BitConverter.ToInt32(full, 8), Not positive, Scale)
                    Case &H28 : Return New Date(1, 1, 1).AddDays(Read3(r))
                    Case &H29 : Return New TimeSpan(ReadTimeTicks(r, n))
                    Case &H2A
                        Dim ticks = ReadTimeTicks(r, n - 3)
                        Return New Date(1, 1, 1).AddDays(Read3(r)).AddTicks(ticks)
                    Case Else
                        ' A datetimeoffset value (0x2B) is read past and returned as NULL in this
                        ' stub, unlike SQL Server, which sends the date, time and offset as a real
                        ' value.
                        r.ReadBytes(n) : Return DBNull.Value
                End Select
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim data As Byte()
                If IsPlp Then
                    Dim total = r.ReadUInt64()
                    If total = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
                    Dim ms As New MemoryStream
                    Do
                        Dim c = r.ReadInt32()
                        If c = 0 Then Exit Do
                        ms.Write(r.ReadBytes(c), 0, c)
                    Loop
                    data = ms.ToArray()
                Else
                    Dim n As Integer = r.ReadUInt16()
                    If n = &HFFFF Then Return DBNull.Value
                    data = r.ReadBytes(n)
                End If
                Return Decode(data)
            Case &H22, &H23, &H63
                Dim n = r.ReadInt32()
                If n < 0 Then Return DBNull.Value
                Return Decode(r.ReadBytes(n))
        End Select
        Throw New NotSupportedException("TDS type 0x" & Id.ToString("X2"))
    End Function

    Private Function Decode(data As Byte()) As Object
        Select Case Id
            Case &HA7, &HAF, &H23 : Return Ansi.GetString(data)
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(data)
            Case Else : Return data
        End Select
    End Function

    Private Shared Function Read3(r As BinaryReader) As Integer
        Dim b = r.ReadBytes(3)
        Return b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16)
    End Function

    Private Function ReadTimeTicks(r As BinaryReader, n As Integer) As Long
        Dim b = r.ReadBytes(n)
        Dim v As Long = 0
        For i = n - 1 To 0 Step -1
            v = (v << 8) Or b(i)
        Next
        For i = Scale To 6
            v *= 10
        Next
        Return v
    End Function

    Private Shared Function ReadFixed(r As BinaryReader, id As Integer, n As Integer) As Object
        Select Case id
            Case &H1F : Return DBNull.Value
            Case &H30 : Return CInt(r.ReadByte())
            Case &H32 : Return r.ReadByte() <> 0
            Case &H34 : Return CInt(r.ReadInt16())
            Case &H38 : Return r.ReadInt32()
            Case &H7F : Return r.ReadInt64()
            Case &H3B : Return CDbl(r.ReadSingle())
            Case &H3E : Return r.ReadDouble()
            Case &H3C
                Dim hi = r.ReadInt32()
                Dim lo = r.ReadUInt32()
                Return CDec((CLng(hi) << 32) Or lo) / 10000D
            Case &H7A : Return CDec(r.ReadInt32()) / 10000D
            Case &H3A
                Dim d = r.ReadUInt16()
                Dim m = r.ReadUInt16()
                Return Day0.AddDays(d).AddMinutes(m)
            Case Else ' 3D datetime
                Dim d = r.ReadInt32()
                Dim t = r.ReadUInt32()
                Return Day0.AddDays(d).AddTicks(CLng(Math.Round(t * 10000000.0R / 300.0R)))
        End Select
    End Function

    ''' <summary>Writes one value in this type (NULL as the type writes it).</summary>
    Public Sub WriteValue(w As TdsWriter, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case Id
            Case &H30 : w.U8(CInt(v))
            Case &H32 : w.U8(If(ToBool(v), 1, 0))
            Case &H34 : w.W.Write(CShort(v))
            Case &H38 : w.I32(CInt(ToLong(v)))
            Case &H7F : w.I64(ToLong(v))
            Case &H3E : w.W.Write(Convert.ToDouble(v, Globalization.CultureInfo.InvariantCulture))
            Case &H3D : WriteDateTime(w, ToDate(v))
            Case &H26, &H68, &H6D, &H6F, &H6A, &H6C, &H24, &H6E
                If isNull Then w.U8(0) : Return
                Select Case Id
                    Case &H26
                        w.U8(MaxLen)
                        Select Case MaxLen
                            Case 1 : w.U8(CInt(ToLong(v)))
                            Case 2 : w.W.Write(CShort(ToLong(v)))
                            Case 4 : w.I32(CInt(ToLong(v)))
                            Case Else : w.I64(ToLong(v))
                        End Select
                    Case &H68 : w.U8(1) : w.U8(If(ToBool(v), 1, 0))
                    Case &H6D
                        Dim f = Convert.ToDouble(v, Globalization.CultureInfo.InvariantCulture)
                        If MaxLen = 4 Then w.U8(4) : w.W.Write(CSng(f)) Else w.U8(8) : w.W.Write(f)
                    Case &H6F : w.U8(8) : WriteDateTime(w, ToDate(v))
                    Case &H6E
                        Dim m = CLng(Decimal.Round(Convert.ToDecimal(v, Globalization.CultureInfo.InvariantCulture) * 10000D))
                        w.U8(8) : w.I32(CInt(m >> 32)) : w.W.Write(CUInt(m And &HFFFFFFFFL))
                    Case &H24 : w.U8(16) : w.Bytes(If(TypeOf v Is Guid, DirectCast(v, Guid), Guid.Parse(CStr(v))).ToByteArray())
                    Case Else ' decimal / numeric
                        Dim d = Decimal.Round(Convert.ToDecimal(v, Globalization.CultureInfo.InvariantCulture), Scale)
                        Dim scaled = Decimal.Truncate(d * CDec(Math.Pow(10, Scale)))
                        Dim bits = Decimal.GetBits(Decimal.Abs(scaled))
                        w.U8(17) : w.U8(If(scaled < 0, 0, 1))
                        w.I32(bits(0)) : w.I32(bits(1)) : w.I32(bits(2)) : w.I32(0)
                End Select
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                If isNull Then
                    If IsPlp Then w.I64(-1) Else w.U16(&HFFFF)
                    Return
                End If
                Dim data As Byte()
                Select Case Id
                    Case &HA7, &HAF : data = Ansi.GetBytes(ToStr(v))
                    Case &HE7, &HEF : data = Encoding.Unicode.GetBytes(ToStr(v))
                    Case Else : data = If(TypeOf v Is Byte(), DirectCast(v, Byte()), Encoding.UTF8.GetBytes(ToStr(v)))
                End Select
                If IsPlp Then
                    w.I64(data.Length)
                    If data.Length > 0 Then w.I32(data.Length) : w.Bytes(data)
                    w.I32(0)
                Else
                    w.U16(data.Length) : w.Bytes(data)
                End If
            Case Else
                Throw New NotSupportedException("TDS type 0x" & Id.ToString("X2") & " cannot be written")
        End Select
    End Sub

    Private Shared Sub WriteDateTime(w As TdsWriter, d As Date)
        Dim days = CInt(Math.Floor((d.Date - Day0).TotalDays))
        Dim t = CLng(Math.Round((d - d.Date).Ticks * 300.0R / 10000000.0R))
        w.I32(days) : w.W.Write(CUInt(t))
    End Sub

    ' Conversions of the values SQLite hands back.
    Public Shared Function ToLong(v As Object) As Long
        If TypeOf v Is Long Then Return DirectCast(v, Long)
        If TypeOf v Is Boolean Then Return If(DirectCast(v, Boolean), 1, 0)
        If TypeOf v Is String Then
            Dim s = DirectCast(v, String).Trim()
            Dim l As Long
            If Long.TryParse(s, l) Then Return l
            Return CLng(Math.Truncate(Double.Parse(s, Globalization.CultureInfo.InvariantCulture)))
        End If
        Return Convert.ToInt64(v)
    End Function
    Public Shared Function ToBool(v As Object) As Boolean
        If TypeOf v Is Boolean Then Return DirectCast(v, Boolean)
        If TypeOf v Is String Then
            Dim s = DirectCast(v, String).Trim()
            If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return True
            If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return False
        End If
        Return ToLong(v) <> 0
    End Function
    Public Shared Function ToDate(v As Object) As Date
        If TypeOf v Is Date Then Return DirectCast(v, Date)
        If TypeOf v Is String Then Return Date.Parse(DirectCast(v, String), Globalization.CultureInfo.InvariantCulture)
        If TypeOf v Is Double Then Return Day0.AddDays(DirectCast(v, Double))
        Return Day0.AddDays(Convert.ToDouble(v))
    End Function
    Public Shared Function ToStr(v As Object) As String
        If TypeOf v Is String Then Return DirectCast(v, String)
        If TypeOf v Is Double Then Return DirectCast(v, Double).ToString("R", Globalization.CultureInfo.InvariantCulture)
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(DirectCast(v, Byte()))
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
