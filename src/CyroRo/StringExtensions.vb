Imports System.Runtime.CompilerServices

''' <summary>
''' Extension helpers that filter, truncate, slice and compare strings. Each function works on its
''' input alone, and none shares state with another. Several depend on character positions found
''' with IndexOf or LastIndexOf, and a position of -1 stands for "not found".
''' </summary>
Module StringExtensions

    <Extension()>
    Function RemoveNonLetters(astring As String) As String
        Dim retstr As String
        Dim ascCode As Int32
        Dim str As String = ""

        For Each s As Char In astring.ToCharArray()
            ascCode = Asc(s)
            ' Keeps ASCII letters A–Z (65–90) and a–z (97–122) plus space (32), so "Ab-1 c"
            ' becomes "Ab c".
            If ascCode > 64 And ascCode < 91 Then
                str = str + s
            ElseIf ascCode > 96 And ascCode < 123 Then
                str = str + s
            ElseIf ascCode = 32 Then
                str = str + s
            End If
        Next
        retstr = str
        Return retstr
    End Function

    <Extension()>
    Function Cut(astring As String, len As Integer) As String
        ' Returns the first len characters and leaves shorter strings unchanged.
        If astring.Length > len Then
            Return astring.Substring(0, len)
        End If

        Return astring

    End Function

    <Extension()>
    Function GetNullorvalue(astring As String) As Object
        ' Null or empty input gives the literal text "Null", not Nothing.
        If String.IsNullOrEmpty(astring) Then Return "Null"
        Return astring
    End Function

    <Extension()>
    Function GetStartorfirstword(astring As String, len As String) As Object
        Dim firstspc As Integer

        ' len is a String that is converted to a number in each comparison; for "PLAYER CHOICE"
        ' with len "10", the space at index 6 comes first, so the result is "PLAYER".
        firstspc = astring.IndexOf(" ")
        If firstspc > -1 Then
            If firstspc < len Then
                Return astring.Substring(0, firstspc)
            ElseIf (len < astring.Length) Then
                Return astring.Substring(0, len)
            Else
                Return astring
            End If
        ElseIf (len < astring.Length) Then
            Return astring.Substring(0, len)
        Else
            Return astring
        End If
    End Function

    <Extension()>
    Function FindBetween(aString As String, chrfrom As Char, chrto As Char, Optional blastCharFrom As Boolean = False) As String
        Dim startIndex As Int32
        If blastCharFrom Then
            startIndex = aString.LastIndexOf(chrfrom)
        Else
            startIndex = aString.IndexOf(chrfrom)
        End If
        ' Gives the text after the first (or, with blastCharFrom, the last) chrfrom up to the next
        ' chrto, and "" if either character is missing.
        If startIndex > -1 Then
            startIndex += 1
            aString = aString.Substring(startIndex, aString.Length - startIndex)
            Dim endindex As Int32 = aString.IndexOf(chrto)
            If endindex > -1 Then
                Return aString.Substring(0, endindex)
            End If
        End If
        Return ""
    End Function


    <Extension()>
    Function GetLastSplit(aString As String, Optional chr As Char = "."c) As String
        ' Without a separator, Split returns a one-element array, so the whole string comes back;
        ' "a.b.c" gives "c".
        Dim arr() As String = aString.Split(chr)
        Return arr(arr.Length - 1)
    End Function

    <Extension()>
    Function ComparelastPart(aString As String, comareobj As String, len As Int32) As Boolean
        If aString = comareobj Then Return True
        ' The length is capped at comareobj's length, so "ABC123" against "XYZ123" with len 3
        ' compares "123" with "123" and returns True.
        If comareobj.Length < len Then
            len = comareobj.Length
        End If
        If aString.Length < len Then
            Return False
        End If
        Return (aString.Substring(aString.Length - len)) = (comareobj.ToString.Substring(comareobj.Length - len))
    End Function
    <Extension()>
    Function IsIPEqual(aString As String, comareobj As String) As Boolean
        If comareobj Is Nothing Then Return False
        If aString Is Nothing Then Return False
        Dim arr As String() = aString.Split("."c)
        Dim comarr As String() = comareobj.Split("."c)
        If arr.Length = comarr.Length Then
            Dim count As Int32 = 0
            For Each part As String In arr
                Dim val As Byte
                If Byte.TryParse(part, val) Then
                    Dim val2 As Byte
                    If Byte.TryParse(comarr(count), val2) Then
                        If Not val2 = val Then Return False
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
                count += 1
            Next
            Return True
        Else
            Return False
        End If
    End Function
    Sub test()
        Dim st As String
        ' Yields "1.CF002".
        st = FindBetween("PLAYER'S CHOICE CLASS (1.CF002)", "("c, ")"c)
    End Sub
End Module
