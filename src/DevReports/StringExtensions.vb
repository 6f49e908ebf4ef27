''' <summary>
''' Extension methods that cut strings at marker characters or separators. Findafter, Removetofirst
''' and the FindBetween pair take the text after or between markers, and they differ in what they
''' return when a marker is missing. GetMaxLenSplit and SplitByString break a string into a list of
''' pieces. FindBetween is the method xrtablecellExtensions uses to pull a property name out of a
''' bracketed expression.
''' </summary>
Module StringExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Sub Print(aString As String)
        Console.WriteLine(aString)
    End Sub

    <System.Runtime.CompilerServices.Extension>
    Public Function Findafter(aString As String, chrfrom As Char) As String
        Dim i As Integer = aString.IndexOf(chrfrom)
        If i > -1 Then
            i += 1
            ' Keeps the text after the first chrfrom, so "a.b.c" with "." gives "b.c". With no
            ' chrfrom the whole string comes back.
            aString = aString.Substring(i, aString.Length - i)

        End If
        Return aString
    End Function

    ''' <summary>
    ''' this is if the value is contained Else we just want the text
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function FindBetweenorwhole(aString As String, chrfrom As Char, chrto As Char) As String
        Dim i As Integer = aString.IndexOf(chrfrom)
        If i > -1 Then
            i += 1
            aString = aString.Substring(i, aString.Length - i)
            i = aString.IndexOf(chrto)
            If i > -1 Then
                Return aString.Substring(0, i)
            End If
        End If
        ' With no chrfrom the whole string is returned. With chrfrom but no chrto the text after
        ' chrfrom is returned, so "x[abc" gives "abc".
        Return aString

    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function Removetofirst(mystr As String, search As String) As String
        Dim i As Integer = mystr.IndexOf(search)
        If i > -1 Then
            ' Drops everything up to and including the first character of the match, so
            ' "key=value" with "=" gives "value".
            Return mystr.Substring(i + 1)

        End If
        Return mystr

    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function FindBetween(aString As String, chrfrom As Char, chrto As Char, Optional returntext As Boolean = False) As String
        Dim i As Integer = aString.IndexOf(chrfrom)
        If i > -1 Then
            i += 1
            aString = aString.Substring(i, aString.Length - i)
            i = aString.IndexOf(chrto)
            If i > -1 Then
                Return aString.Substring(0, i)
            End If
        End If
        ' Makes the same cut as FindBetweenorwhole, but a missing marker gives "" unless
        ' returntext is True. So "[Name]" gives Name, and "Name" gives "".
        If returntext Then Return aString
        Return ""

    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function GetLastSplit(aString As String, Optional chr As Char = "."c) As String
        Dim strs() As String = aString.Split(chr)
        ' Split always yields at least one element, so "file.tar.gz" gives "gz" and "file" gives
        ' "file".
        Return strs(strs.Length - 1)

    End Function


    <System.Runtime.CompilerServices.Extension>
    Public Function GetMaxLenSplit(astring As String, maxlen As Integer, ch As String) As List(Of String)
        ' Only the first character of ch is used to split.
        Dim strs() As String = astring.Split(CChar(ch))
        Dim stritems As New List(Of String)

        For j As Integer = 0 To strs.Length - 1
            Dim s As String = strs(j)
            Dim ioffset As Integer = 0
            If j > 0 Then s = ch & s ''As the split removes the original character
            Dim i As Integer = s.Length
            If i > maxlen Then
                ' Each segment is chopped on its own, so no piece crosses a separator. For example
                ' "abcdefg,hi" with maxlen 3 gives abc, def, g and ",hi".
                For p As Double = 0 To Math.Floor(i / maxlen) - 1
                    stritems.Add(s.Substring(ioffset, maxlen))
                    ioffset += maxlen
                Next

                If ioffset < i Then
                    stritems.Add(s.Substring(ioffset, i - ioffset))
                End If
            Else
                stritems.Add(s)

            End If
        Next

        Return stritems
    End Function
    ''' <summary>
    ''' Split the string by a bigger string containing multiple characters
    ''' </summary>
    ''' <param name="astring"></param>
    ''' <param name="stra"></param>
    ''' <returns></returns>
    <System.Runtime.CompilerServices.Extension>
    Public Function SplitByString(astring As String, stra As String) As List(Of String)

        Dim lstresults As New List(Of String)

        Dim iPosition As Integer
        Dim iStart As Integer
        ' iPosition starts at 0, so the loop runs at least once. It stops when no further match is
        ' found or iStart passes the end.
        Do While iPosition > -1
            If (iStart > (astring.Length - 1)) Then
                Exit Do
            End If
            iPosition = astring.IndexOf(stra, iStart)
            If iPosition > -1 Then
                lstresults.Add(astring.Substring(iStart, iPosition - iStart))
                ' Pieces exclude the separator, and adjacent separators give empty pieces, so
                ' "a||b" split by "|" gives a, "" and b.
                iStart = iPosition + stra.Length
            End If
        Loop
        ''need to get the last part
        If iStart < astring.Length Then
            ' Adds the text after the last separator. A trailing separator adds nothing, so "a|"
            ' gives only a.
            lstresults.Add(astring.Substring(iStart, astring.Length - iStart))
        End If

        Return lstresults

    End Function


End Module
