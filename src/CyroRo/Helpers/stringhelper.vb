' Offers two string utilities. An instance filter keeps only printable non-space ASCII characters.
' A shared splitter separates a string at the last occurrence of a character and returns a
' BeforeAfterString pair.
Namespace Helpers

Public Class stringhelper
    Private _str As String

    Public Sub New(str As String)
        _str = str
    End Sub

    Public Function RemoveNonAscii() As String
        Dim ch As Char
        Dim result As String = ""
        For n As Int32 = 0 To _str.Length - 1
            ch = _str(n)
            ' Codes 33 to 126 are kept, so spaces, control characters and all non-ASCII characters
            ' are dropped.
            If AscW(ch) >= 33 AndAlso AscW(ch) < 127 Then
                result += ch
            End If
        Next
        Return result
    End Function

    Public Shared Function GetbeforeandAfterFinal(_str As String, cr As Char) As BeforeAfterString
        Dim ret As New BeforeAfterString
        ' For a.b.c split on a dot, before is a.b and after is c; with no separator, before is the
        ' whole string and after stays empty.
        Dim arr() As String = _str.Split(cr)
        If arr.Count > 1 Then
            For n As Int32 = 0 To arr.Count - 2
                If n > 0 Then
                    ret.before += cr
                End If
                ret.before += arr(n)
            Next
            ret.after = arr(arr.Count - 1)
        Else
            ret.before = _str
        End If
        Return ret
    End Function

    Public Class BeforeAfterString
        Public before As String
        Public after As String

        Public Sub New()
            before = ""
            after = ""
        End Sub

        Public ReadOnly Property HasBoth As String
            Get
                ' Returns the text True or False rather than a Boolean.
                Return CStr(before <> String.Empty And after <> String.Empty)
            End Get
        End Property
    End Class

End Class

End Namespace
