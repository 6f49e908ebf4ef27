Imports System.Text

Namespace Bytes

    ''' <summary>
    ''' A growing byte buffer. Strings go in and out one byte a character (Latin-1), so control
    ''' bytes such as ETX keep their value and string indexes are byte indexes.
    ''' </summary>
    Public Class ByteAppender
        Protected Shared ReadOnly Enc As Encoding = Encoding.GetEncoding(28591)

        Protected _buff As Byte() = New Byte() {}

        Public Sub New()
        End Sub

        Public Sub New(str As String)
            If str IsNot Nothing Then _buff = Enc.GetBytes(str)
        End Sub

        Public Sub New(buff As Byte())
            If buff IsNot Nothing Then _buff = CType(buff.Clone(), Byte())
        End Sub

        Public Property Buff As Byte()
            Get
                Return _buff
            End Get
            Set(value As Byte())
                _buff = If(value, New Byte() {})
            End Set
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Return _buff.Length
            End Get
        End Property

        Public Overridable Sub Append(ba As ByteAppender)
            If ba IsNot Nothing Then Append(ba._buff)
        End Sub

        Public Sub Append(bytes As Byte())
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return
            Dim n = _buff.Length
            Array.Resize(_buff, n + bytes.Length)
            Array.Copy(bytes, 0, _buff, n, bytes.Length)
        End Sub

        Public Sub Append(b As Byte)
            Append(New Byte() {b})
        End Sub

        Public Sub Append(str As String)
            If str IsNot Nothing Then Append(Enc.GetBytes(str))
        End Sub

        ''' <summary>
        ''' Sets the length, cutting the end or adding zero bytes.
        ''' </summary>
        Public Sub Resize(newlength As Integer)
            Array.Resize(_buff, newlength)
        End Sub

        Public Function IndexOf(b As Byte) As Integer
            Return Array.IndexOf(_buff, b)
        End Function

        ''' <summary>
        ''' Takes the first count bytes out of this buffer and returns them.
        ''' </summary>
        Public Function RemoveStart1(count As Integer) As ByteAppender
            Return RemoveStart1(Of ByteAppender)(count)
        End Function

        Public Function RemoveStart1(Of t As {ByteAppender, New})(count As Integer) As t
            count = Math.Max(0, Math.Min(count, _buff.Length))
            Dim ret As New t
            ret._buff = GetBuffAt(0, count)
            _buff = GetBuffAt(count, _buff.Length - count)
            Return ret
        End Function

        Public Function GetBuffAt(pos As Integer, count As Integer) As Byte()
            Dim ret(count - 1) As Byte
            Array.Copy(_buff, pos, ret, 0, count)
            Return ret
        End Function

        Public Function GetStringAt(pos As Integer, count As Integer) As String
            Return Enc.GetString(_buff, pos, count)
        End Function

        Public ReadOnly Property GetString As String
            Get
                Return Enc.GetString(_buff)
            End Get
        End Property

        ''' <summary>
        ''' The text without its zero bytes.
        ''' </summary>
        Public ReadOnly Property GetstringNoZeros As String
            Get
                Return Enc.GetString(_buff.Where(Function(b) b <> 0).ToArray())
            End Get
        End Property

        ''' <summary>
        ''' The text written as a C++ literal: printable characters as they are, the others as
        ''' \r, \n, \t or \xHH; with ballhex every byte as \xHH.
        ''' </summary>
        Public Function GetCPlusPlusString(ballhex As Boolean) As String
            Dim sb As New StringBuilder
            For Each b In _buff
                If ballhex Then
                    sb.Append("\x").Append(b.ToString("X2"))
                ElseIf b = 13 Then
                    sb.Append("\r")
                ElseIf b = 10 Then
                    sb.Append("\n")
                ElseIf b = 9 Then
                    sb.Append("\t")
                ElseIf b = 92 Then
                    sb.Append("\\")
                ElseIf b < 32 OrElse b > 126 Then
                    sb.Append("\x").Append(b.ToString("X2"))
                Else
                    sb.Append(ChrW(b))
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' The byte values in decimal, separated by spaces.
        ''' </summary>
        Public Function GetAscivalString() As String
            Return String.Join(" ", _buff.Select(Function(b) b.ToString()))
        End Function

        ''' <summary>
        ''' One appender a line (split on LF, a CR before it dropped); empty lines are left out.
        ''' </summary>
        Public Function SplitByLineFeed() As List(Of ByteAppender)
            Dim lst As New List(Of ByteAppender)
            Dim start = 0
            For i = 0 To _buff.Length
                If i = _buff.Length OrElse _buff(i) = 10 Then
                    Dim len = i - start
                    If len > 0 AndAlso _buff(start + len - 1) = 13 Then len -= 1
                    If len > 0 Then lst.Add(New ByteAppender(GetBuffAt(start, len)))
                    start = i + 1
                End If
            Next
            Return lst
        End Function

        Public Function Clone() As ByteAppender
            Return New ByteAppender(_buff)
        End Function
    End Class

    ''' <summary>
    ''' Names the byte that ends each message.
    ''' </summary>
    Public Class EndByteSplitter
        Public ReadOnly Property EndByte As Byte

        Public Sub New(endbyte As Byte)
            Me.EndByte = endbyte
        End Sub
    End Class

End Namespace
