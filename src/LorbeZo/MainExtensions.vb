Imports System.Linq
Imports System.Runtime.CompilerServices

''' <summary>
''' Each routine returns the input unchanged, or an empty string, when its search text is not found.
''' </summary>
Module StrExtensions
    <Extension()> _
    Public Function GetLastandInitial(mystr As String) As String
        Dim arr As String() = mystr.Split(New [Char]() {" "c})
        If arr.Count > 1 Then
            Dim lastname As String
            lastname = arr.Last
            For i = 0 To arr.Length - 2

                If arr(i).Length > 0 Then lastname += " " + arr(i)(0)  'adds the name

            Next
            Return lastname
        End If
        Return mystr

    End Function
    <Extension()> _
    Public Function RemoveFromUptoIncluding(mystr As String, strFrom As String, strUptoIncluding As String) As String
        Dim posfrom As Integer
        Dim postoIn As Integer

        ' Both searches are case-sensitive. The end marker is looked for only after the end of
        ' strFrom, so the two markers cannot overlap.
        posfrom = mystr.IndexOf(strFrom)
        If posfrom > -1 Then
            posfrom += strFrom.Length

            postoIn = mystr.IndexOf(strUptoIncluding, posfrom)
            If postoIn > -1 Then
                postoIn += strUptoIncluding.Length
                ' strFrom itself is kept and the end marker is removed. For "a(b)c" with "(" and
                ' ")", posfrom is 2 and postoIn is 4, so the result is "a(c".
                Return mystr.Substring(0, posfrom) + mystr.Substring(postoIn)
            End If
        End If
        Return mystr
    End Function
    <Extension()> _
      Public Function Removetofirst(mystr As String, search As String) As String
        Dim pos1 As Integer

        pos1 = mystr.IndexOf(search)
        If pos1 > -1 Then
            ' Everything up to and including the first match is dropped, so "key=value" with "="
            ' gives "value".
            Return mystr.Substring(pos1 + search.Length)
        End If
        Return mystr
    End Function
    <Extension()> _
         Public Function GetNextWord(mystr As String, search As String) As String
        Dim pos1 As Integer
        Dim pos2 As Integer
        pos1 = mystr.IndexOf(search)
        If pos1 > -1 Then
            ' find next space or end of string
            pos1 = mystr.IndexOf(" ", pos1) '' first space
            pos1 += 1
            pos2 = pos1 - 1 ''' previous space, -1 when there is none
            If pos2 > -1 AndAlso pos2 > -1 Then
                pos2 = mystr.IndexOf(" ", pos2 + 1)
                If pos2 = -1 Then pos2 = mystr.Length
                ' For "size 10 red" with "size", the space is at 4, the word runs from 5 to the
                ' next space at 7, and "10" is returned. The last word runs to the end of the
                ' string.
                Return mystr.Substring(pos1, pos2 - pos1)
            End If
        End If
        Return ""
    End Function
    <Extension()> _
    Public Function ReplacenextWord(mystr As String, search As String, substitute As String) As String
        Dim pos1 As Integer
        Dim pos2 As Integer
        Dim myrem As String
        pos1 = mystr.IndexOf(search)
        If pos1 > -1 Then
            ' find next space or end of string
            pos1 = mystr.IndexOf(" ", pos1) '' first space
            pos1 += 1
            pos2 = pos1 - 1 ''' previous space, -1 when there is none
            If pos2 > -1 AndAlso pos2 > -1 Then
                pos2 = mystr.IndexOf(" ", pos2 + 1)
                If pos2 = -1 Then pos2 = mystr.Length
                myrem = mystr.Substring(pos1, pos2 - pos1)
                ' The word is located the same way as in GetNextWord, and only that word is
                ' swapped. "size 10 red" with "size" and "12" gives "size 12 red". When no space
                ' follows the match, the input comes back unchanged.
                Return mystr.Substring(0, pos1) + substitute + mystr.Substring(pos2)

            End If
        End If
        Return mystr
    End Function

    <Extension()> _
    Public Function CutPad(aString As String, maxsize As Integer) As String
        ' The result always has exactly maxsize characters. Longer text is cut on the right, and
        ' shorter text gets spaces on the left, so "ab" with 4 gives "  ab".
        If aString.Length > maxsize Then
            Return aString.Substring(0, maxsize)
        ElseIf aString.Length < maxsize Then
            Return aString.PadLeft(maxsize)
        Else 'equal
            Return aString
        End If
    End Function
    <Extension()> _
    Public Sub Print(aString As String)
        Console.WriteLine(aString)
    End Sub

    <Extension()> _
    Public Function FindBetween(aString As String, chrfrom As Char, chrto As Char, Optional returntext As Boolean = False) As String
        Dim pos1 As Integer
        Dim pos2 As Integer
        pos1 = aString.IndexOf(chrfrom)
        If pos1 > -1 Then
            pos1 += 1
            ' From here on aString holds only the text after chrfrom. With returntext set and
            ' chrto missing, that remainder is returned. If chrfrom is missing, the whole input is
            ' returned.
            aString = aString.Substring(pos1, aString.Length - pos1)
            pos2 = aString.IndexOf(chrto)
            If pos2 > -1 Then
                ' "PLAYER'S CHOICE CLASS (1.CF002)" with "(" and ")" gives "1.CF002".
                Return aString.Substring(0, pos2)
            End If
        End If
        If returntext Then Return aString
        Return ""


    End Function

    <Extension()> _
    Public Function GetStartorfirstword(astring As String, len As String)
        Dim pos As Integer
        ' The first word is returned when it is shorter than len; otherwise the first len
        ' characters are. "Grand Prix" with 8 gives "Grand", and "Championship" with 5 gives
        ' "Champ".
        pos = astring.IndexOf(" ")
        If pos > -1 Then
            If pos < len Then
                Return astring.Substring(0, pos)
            ElseIf len < astring.Length Then
                Return astring.Substring(0, len)
            Else
                Return astring
            End If
        Else
            If len < astring.Length Then
                Return astring.Substring(0, len)
            Else
                Return astring
            End If
        End If
    End Function

    Public Sub test()
        FindBetween("PLAYER'S CHOICE CLASS (1.CF002)", "(", ")")
    End Sub
End Module


Module TimeSpanextensions
    <Extension()>
    Public Function hhmmssString(ts As TimeSpan) As String
        ' Days are folded into hours, so 1 day 2 hours prints as "26:00:00".
        Dim hours As Integer = ts.Days * 24
        hours += ts.Hours
        ' The "00" format pads to at least two digits but never truncates, so 100 hours prints as
        ' "100:00:00".
        Return hours.ToString("00") & ":" & ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00")

    End Function
    <Extension()>
    Public Function mmssString(ts As TimeSpan) As String

        ' Hours and days are dropped, so 1:05:03 prints as "05:03".
        Return ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00")
    End Function

End Module

Module xrtablecellExtensions
    ''' <summary>
    ''' When the expression holds no "[", or no "]" after it, FindBetween returns an empty string.
    ''' </summary>
    <Extension()>
    Public Function PropertyName(cell As DevExpress.XtraReports.UI.XRTableCell) As String
        ' Only the first expression binding is read: "[Name]" gives "Name".
        Return StrExtensions.FindBetween(cell.ExpressionBindings(0).Expression, "[", "]")
    End Function
    <Extension()>
    Public Function GetPD(cell As DevExpress.XtraReports.UI.XRTableCell, pdcol As ComponentModel.PropertyDescriptorCollection) As ComponentModel.PropertyDescriptor
        ' Returns Nothing when the collection has no property with that name.
        Return pdcol(StrExtensions.FindBetween(cell.ExpressionBindings(0).Expression, "[", "]"))
    End Function

End Module
