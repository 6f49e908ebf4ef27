' Cuts complete messages off the front of the inherited byte buffer _ba. Each RemoveMessages
' loops: it finds the next end marker, removes everything up to and including it, keeps the piece
' if it is at least _minlength long, and repeats until no marker remains. A trailing partial
' message therefore stays buffered for a later call. Pieces that are too short or start badly are
' removed and lost. The classes differ in how the markers are found.
Imports CR
Imports CR.Bytes
Namespace Splitters
    ''' <summary>
    ''' Only the last character of EndChars and the first character of StartChars are used, each as
    ''' a single byte.
    ''' </summary>
    Public Class StartEndCharSplitter
        Inherits Splitterbase
        Private _EndChars As String
        Private _StartChars As String
        Sub New(ByVal EndChars As String, ByVal StartChars As String, Optional minlength As Integer = 2) 'char is never greater than 255
            _EndChars = EndChars
            _StartChars = StartChars
            _minlength = minlength
        End Sub

        Protected ReadOnly Property EndCharacterByte As Byte
            Get
                ' An empty _EndChars throws here, because the index becomes -1.
                Return CByte(Asc(_EndChars(_EndChars.Length - 1)))
            End Get
        End Property
        Protected ReadOnly Property StartingCharacterByte As Byte
            Get
                Return CByte(Asc(_StartChars(0)))
            End Get
        End Property
        Public Overrides Function RemoveMessages() As System.Collections.Generic.List(Of ByteAppender)
            Dim lstev As New List(Of ByteAppender)
            Dim bChar = EndCharacterByte
            Dim itm As ByteAppender
            Do
                ' Example with start "[" and end "]" on "[ab]x": the end is at 3, so 4 bytes
                ' "[ab]" are removed and kept. "x" has no end byte and waits.
                Dim intFoundAt = _ba.indexOf(bChar)
                If intFoundAt > -1 Then
                    itm = _ba.RemoveStart1(intFoundAt + 1)
                    ' The start byte must be the very first byte. A piece such as "zz]" is removed
                    ' and discarded.
                    If itm.IndexOf(StartingCharacterByte) = 0 Then
                        If itm.Length >= _minlength Then
                            lstev.Add(itm)
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
            Return lstev
        End Function

    End Class
    Public Class EndCharSplitter
        Inherits Splitterbase
        Private _EndCharacterByte As Byte
        ''' <summary>
        ''' minlength counts the end byte too, so the default of 2 means at least one byte before
        ''' the terminator.
        ''' </summary>
        Sub New(ByVal EndCharacterByte As Byte, Optional minlength As Integer = 2) 'char is never greater than 255
            _EndCharacterByte = EndCharacterByte
            _minlength = minlength
        End Sub

        Public Overrides Function RemoveMessages() As System.Collections.Generic.List(Of ByteAppender)
            Dim lstev As New List(Of ByteAppender)
            Dim itm As ByteAppender
            Do
                Dim intFoundAt = _ba.indexOf(_EndCharacterByte)
                If intFoundAt > -1 Then
                    ' Example with end ";" on "ab;;c": "ab;" (length 3) is kept, ";" (length 1) is
                    ' dropped, and "c" waits.
                    itm = _ba.RemoveStart1(intFoundAt + 1)
                    If itm.Length >= _minlength Then
                        lstev.Add(itm)
                    End If
                Else
                    Exit Do
                End If
            Loop
            Return lstev
        End Function

        ''' <summary>
        ''' Same loop, but RemoveStart1(Of t) builds each piece as t, so callers get the typed
        ''' subclass.
        ''' </summary>
        Public Overloads Function RemoveMessages(Of t As {New, ByteAppender})() As List(Of t)
            Dim lstev As New List(Of t)
            Dim itm As ByteAppender
            Do
                Dim intFoundAt = _ba.indexOf(_EndCharacterByte)
                If intFoundAt > -1 Then
                    itm = _ba.RemoveStart1(Of t)(intFoundAt + 1)
                    If itm.Length >= _minlength Then
                        lstev.Add(CType(itm, t))
                    End If
                Else
                    Exit Do
                End If
            Loop
            Return lstev
        End Function

    End Class
    Public Class EndStringSplitter
        Inherits Splitterbase
        Private _EndChars As String

        ''' <summary>
        ''' The new marker applies from the next RemoveMessages call, including to bytes already
        ''' buffered.
        ''' </summary>
        Public Sub SetEndChars(EndChars As String)
            _EndChars = EndChars
        End Sub
        Sub New(ByVal EndChars As String, Optional minlength As Integer = 2) 'char is never greater than 255
            _EndChars = EndChars
            _minlength = minlength
        End Sub

        Public Overrides Function RemoveMessages() As System.Collections.Generic.List(Of ByteAppender)
            Dim lstev As New List(Of ByteAppender)
            Dim itm As ByteAppender
            Do
                ' The index found in the text from GetString is used directly as a byte count, so
                ' positions in the text and in the bytes must line up.
                Dim intFoundAt = _ba.GetString.IndexOf(_EndChars)
                If intFoundAt > -1 Then
                    ' Example with end "END" on "abcEND": the match is at 3, and 3 + 3 = 6 bytes
                    ' are removed, including the whole marker.
                    itm = _ba.RemoveStart1(intFoundAt + _EndChars.Length)
                    If itm.Length >= _minlength Then
                        lstev.Add(itm)
                    End If
                Else
                    Exit Do
                End If
            Loop
            Return lstev
        End Function

    End Class
    Public Class StartEndStringSplitter
        Inherits Splitterbase

        Private _EndChars As String
        Private _startChars As String
        Sub New(ByVal EndChars As String, ByVal StartChars As String, Optional minlength As Integer = 2) 'char is never greater than 255
            _EndChars = EndChars
            _startChars = StartChars
            _minlength = minlength
        End Sub

        Public Overrides Function RemoveMessages() As System.Collections.Generic.List(Of ByteAppender)
            Dim lstev As New List(Of ByteAppender)
            Dim intFoundAt As Integer
            Dim sMessages As String = ""
            Do
                ' The text is read again on every pass because each branch below removes bytes
                ' from the buffer.
                sMessages = _ba.GetString
                intFoundAt = sMessages.IndexOf(_EndChars)
                If intFoundAt > -1 Then



                    Dim intEndAt As Integer = intFoundAt
                    ' Once an end marker is present, bytes before the start marker are dropped,
                    ' and a message runs from the start marker through the end marker.
                    intFoundAt = sMessages.IndexOf(_startChars)
                    ' Example with start "<" and end ">" on "xx<a>": the first pass drops "xx",
                    ' and the next pass keeps "<a>". For "a>b<", 3 bytes are dropped, including
                    ' that end marker, leaving "<".
                    If intFoundAt > 0 Then
                        _ba.RemoveStart1(intFoundAt)
                    ElseIf intFoundAt = 0 Then

                        Dim itm As ByteAppender = _ba.RemoveStart1(intEndAt + _EndChars.Length)
                        If itm.Length >= _minlength Then
                            lstev.Add(itm)
                        End If

                    Else

                        ' No start marker exists in the buffered text, so everything through the
                        ' end marker is discarded.
                        _ba.RemoveStart1(intEndAt + _EndChars.Length)
                    End If

                Else
                    Exit Do
                End If
            Loop
            Return lstev
        End Function

    End Class
End Namespace
