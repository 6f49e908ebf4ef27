''' <summary>
''' String extension helpers that find a marker with IndexOf and then cut, replace or pad around it.
''' Each method works on its own input and shares no state, and most return the input unchanged or
''' an empty string when a marker is missing.
''' </summary>
Module StrExtensions
    <Runtime.CompilerServices.Extension()>
    Public Function CSVListInt(ByVal sprop As String) As List(Of Integer)
        Dim res As New List(Of Integer)

        ' A Nothing input gives an empty list. Parts that are not numeric are skipped, so "4,a,7"
        ' gives 4 and 7.
        If sprop Is Nothing Then Return res

        Dim arr As String() = sprop.Split(",")
        For Each str As String In arr
            If IsNumeric(str) Then
                res.Add(CInt(str))
            End If
        Next

        Return res
    End Function


    <System.Runtime.CompilerServices.Extension()>
    Public Function RemoveFromUptoIncluding(ByVal mystr As String, strFrom As String, strUptoIncluding As String) As String

        Dim ifound As Integer = mystr.IndexOf(strFrom)
        If ifound > -1 Then
            ' The end search starts after strFrom, so strFrom itself is kept: "a[b]c" with "[" and
            ' "]" gives "a[c".
            ifound += strFrom.Length
            Dim iLastText As Integer = mystr.IndexOf(strUptoIncluding, ifound)
            If iLastText > -1 Then
                iLastText += strUptoIncluding.Length
                Return mystr.Substring(0, ifound) + mystr.Substring(iLastText)
            End If
        End If

        Return mystr

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function Removetofirst(ByVal mystr As String, search As String) As String

        Dim ifound As Integer = mystr.IndexOf(search)
        If ifound > -1 Then
            ' Only one character past the start of the match is skipped, so "key=val" with "="
            ' gives "val".
            Return mystr.Substring(ifound + 1)
        End If

        Return mystr

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetNextWord(ByVal mystr As String, search As String) As String

        Dim ifound As Integer = mystr.IndexOf(search)
        If ifound > -1 Then
            ' The word starts after the first space at or after the match start. For "id 42 x"
            ' with "id", that space is at 2, so the word starts at 3.
            ifound = mystr.IndexOf(" ", ifound)
            If ifound = -1 Then Return ""
            ifound += 1
            ' This finds that same space again, so the next call finds the space that ends the
            ' word. For "id 42 x" that is 5, giving "42". With no later space, the word runs to
            ' the end of the string.
            Dim iLast As Integer = mystr.IndexOf(" ", ifound - 1)
            If iLast > -1 Then
                If iLast > -1 Then
                    iLast = mystr.IndexOf(" ", iLast + 1)
                End If

                If iLast = -1 Then iLast = mystr.Length
                Return mystr.Substring(ifound, iLast - ifound)
            End If
        End If

        Return ""

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function ReplacenextWord(ByVal mystr As String, search As String, substitute As String) As String

        Dim ifound As Integer = mystr.IndexOf(search)
        If ifound > -1 Then
            ifound = mystr.IndexOf(" ", ifound)
            If ifound = -1 Then Return mystr
            ifound += 1
            ' The positions are worked out as in GetNextWord. "id 42 x" with "id" and "7" gives
            ' "id 7 x".
            Dim iLast As Integer = mystr.IndexOf(" ", ifound - 1)
            If iLast > -1 Then
                If iLast > -1 Then
                    iLast = mystr.IndexOf(" ", iLast + 1)
                End If

                If iLast = -1 Then iLast = mystr.Length
                Dim value As String = mystr.Substring(ifound, iLast - ifound)
                Return mystr.Substring(0, ifound) + substitute + mystr.Substring(iLast)
            End If

        End If


        Return mystr

    End Function


    <System.Runtime.CompilerServices.Extension()>
    Public Function CutPad(ByVal aString As String, ByVal maxsize As Integer) As String
        If aString.Length > maxsize Then Return aString.Substring(0, maxsize)
        ' Short strings are right-aligned with spaces, so "abc" with 5 gives "  abc". Long strings
        ' are cut, so "abcdef" with 4 gives "abcd".
        If aString.Length < maxsize Then Return aString.PadLeft(maxsize)
        Return aString
    End Function
    <Runtime.CompilerServices.Extension()>
    Public Sub Print(ByVal aString As String)

        Console.WriteLine(aString)

    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Function FindBetween(ByVal aString As String, chrfrom As Char, chrto As Char) As String
        Dim iStart = aString.IndexOf(chrfrom)
        If iStart > -1 Then
            iStart += 1
            aString = aString.Substring(iStart, aString.Length - iStart)
            ' The end character is searched for only after the start character, so "x(ab)y" gives
            ' "ab".
            iStart = aString.IndexOf(chrto)
            If iStart > -1 Then
                Return aString.Substring(0, iStart)
            End If
        End If
        Return ""
    End Function
    <Runtime.CompilerServices.Extension()>
    Public Function GetStartorfirstword(ByVal astring As String, len As String) As Object
        Dim idxSpace = astring.IndexOf(" ")
        If idxSpace > -1 Then
            ' len is converted to a number here. "ab cdef" with "5" gives "ab", and "abcdefg" with
            ' "3" gives "abc".
            If idxSpace < len Then Return astring.Substring(0, idxSpace)
            If len < astring.Length Then Return astring.Substring(0, len)
        Else
            If len < astring.Length Then Return astring.Substring(0, len)
        End If


        Return astring
    End Function
    Public Sub test()

        Dim str1 = FindBetween("PLAYER'S CHOICE CLASS (1.CF002)", "(", ")")


    End Sub


End Module
