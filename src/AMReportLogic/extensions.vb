' Extension helpers for file paths, SQL command printing, string slicing and time-span formatting,
' grouped in four modules that share no state.
Imports System.Runtime.CompilerServices
Imports System.IO

Module FileInfoExtensions
    <Extension()>
    Public Function NewFileName(fi As FileInfo, newfname As String) As FileInfo
        ' Keeps the folder and extension but swaps the base name; for example, C:\a\r.pdf with "x"
        ' gives C:\a\x.pdf. Nothing on disk changes.
        Dim p As String = IO.Path.Combine(fi.DirectoryName, newfname & fi.Extension)

        Return New FileInfo(p)
    End Function
    <Extension()>
    Public Function GetApplicationFile(fi As FileInfo, dirpath As String) As String
        Dim ap As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), dirpath)
        Dim d As New IO.DirectoryInfo(ap)
        ' Creating a folder that already exists does nothing. Only the path is returned; the file
        ' itself is not copied.
        d.Create()

        Return IO.Path.Combine(d.FullName, fi.Name)


    End Function
    <Extension()>
    Public Function GetAppendedirectory(fi As FileInfo, dir As String) As DirectoryInfo

        ' The subfolder is only described, not created.
        Return New IO.DirectoryInfo(IO.Path.Combine(fi.DirectoryName, dir))


    End Function


    <Extension()>
    Public Sub MoveToDirOverwrite(fi As FileInfo, dir As DirectoryInfo)
        Dim p As String = IO.Path.Combine(dir.FullName, fi.Name)
        ' Returning when source and target are the same path stops the delete below from removing
        ' the file itself.
        If String.Equals(p, fi.FullName, StringComparison.OrdinalIgnoreCase) Then Return
        ' FileInfo.MoveTo with a path alone fails if the target exists, so the old target is
        ' deleted first. After the move, fi refers to the new location.
        If File.Exists(p) Then File.Delete(p)
        fi.MoveTo(p)
    End Sub
    <Extension()>
    Public Sub CopyToDirOverwrite(fi As FileInfo, dir As DirectoryInfo)
        Dim p As String = IO.Path.Combine(dir.FullName, fi.Name)
        If String.Equals(p, fi.FullName, StringComparison.OrdinalIgnoreCase) Then Return
        If File.Exists(p) Then File.Delete(p)
        fi.CopyTo(p, True)
    End Sub
    <Extension()>
    Public Function Combine(fi As FileInfo, dir As DirectoryInfo) As FileInfo
        ' Pure path arithmetic: the same file name placed in another folder, with nothing on disk
        ' touched.
        Dim p As String = IO.Path.Combine(dir.FullName, fi.Name)

        Return New FileInfo(p)
    End Function
    <Extension()>
    Public Function Combine(fi As FileInfo, dir As String) As FileInfo
        Dim p As String = IO.Path.Combine(dir, fi.Name)

        Return New FileInfo(p)
    End Function

    <Extension()>
    Public Function NameNoExtension(fi As FileInfo) As String
        Dim ext As String = fi.Extension()
        ' Cuts the extension length off the end; "r.pdf" gives "r", and a name with no extension
        ' is returned whole.
        Return fi.Name.Remove(fi.Name.Length - (ext.Length), ext.Length)
    End Function


End Module
Module CommandExtensions
    <Extension()>
    Public Sub Print(cmd As SqlClient.SqlCommand)
        Console.WriteLine(cmd.GetsqlRaw())
    End Sub

    <Extension()>
    Public Function GetsqlRaw(cmd As SqlClient.SqlCommand) As String
        Dim sqlraw As String = cmd.CommandText
        ' Longest names are replaced first, so "@id" cannot overwrite the start of "@idx" before
        ' "@idx" itself is substituted.
        For Each param As SqlClient.SqlParameter In cmd.Parameters.Cast(Of SqlClient.SqlParameter)().OrderByDescending(Function(x) x.ParameterName.Length)
            sqlraw = sqlraw.Replace(param.ParameterName, GetValuestring(param))
        Next
        Return sqlraw
    End Function

    ''' <summary>
    ''' Dates and strings are quoted, Booleans become 1 or 0, and anything else uses ToString.
    ''' </summary>
    Private Function GetValuestring(param As SqlClient.SqlParameter) As String
        If param.Value.GetType Is GetType(Date) Then
            Return "'" & SQLDate(CType(param.Value, Date)) & "'"
        ElseIf param.Value.GetType Is GetType(String) Then
            Return "'" & param.Value & "'"

        ElseIf param.Value.GetType Is GetType(Boolean) Then
            If CType(param.Value, Boolean) = True Then
                Return 1
            Else : Return 0
            End If
        Else
            Return param.Value.ToString
        End If
    End Function

    Private Function SQLDate(ByVal sdate As Date) As String
        ' Uses a 24-hour clock with milliseconds.
        Return Format(sdate, "yyyy-MM-dd HH:mm:ss.fff")
    End Function

End Module

Module StrExtensions

    ''' <summary>
    ''' Nothing gives an empty list; pieces that are not numeric are skipped, so "1,x,3" gives 1 and
    ''' 3.
    ''' </summary>
    <Extension()> Function CSVListInt(ByVal sprop As String) As List(Of Integer)
        Dim mylist As New List(Of Integer)
        If sprop Is Nothing Then Return mylist
        For Each s As String In sprop.Split(",")
            If IsNumeric(s) Then mylist.Add(s)

        Next
        Return mylist

    End Function


    <Extension()> Function GetLastandInitial(ByVal mystr As String) As String
        ' Puts the last word first, followed by the initials of the earlier words. For example,
        ' "aa bb cc" gives "cc a b". A double space makes an empty word, which gives no
        ' initial.
        Dim wordarry = mystr.Split(" ")
        ' A string with no space is returned unchanged.
        If wordarry.Count > 1 Then
            Dim sname As String = wordarry.Last
            For i = 0 To wordarry.Length - 2
                If wordarry(i).Length > 0 Then sname = sname & " " & wordarry(i)(0)
            Next

            Return sname

        End If
        Return mystr

    End Function

    ''' <summary>
    ''' Keeps strFrom and removes what follows it up to and including strUptoIncluding. For example,
    ''' ("a[b]c", "[", "]") gives "a[c". If either marker is missing, the string is returned
    ''' unchanged.
    ''' </summary>
    <Extension()> Function RemoveFromUptoIncluding(ByVal mystr As String, ByVal strFrom As String, ByVal strUptoIncluding As String) As String
        Dim i As Integer = mystr.IndexOf(strFrom)
        If i > -1 Then
            i = i + strFrom.Length
            Dim i1 As Integer = mystr.IndexOf(strUptoIncluding, i)
            If i1 > -1 Then
                i1 = i1 + strUptoIncluding.Length
                Return mystr.Substring(0, i) & mystr.Substring(i1)
            End If
        End If
        Return mystr
    End Function

    <Extension()> Function Removetofirst(ByVal mystr As String, ByVal search As String) As String
        Dim i As Integer = mystr.IndexOf(search)
        If i > -1 Then
            ' Cuts the match and everything before it. For example, ("k=v", "=") gives "v".
            Return mystr.Substring(i + search.Length)
        End If
        Return mystr



    End Function

    ''' <summary>
    ''' Returns the word after the one containing search. For example, ("x ID 12 y", "ID") gives
    ''' "12". No match gives "".
    ''' </summary>
    <Extension()> Function GetNextWord(ByVal mystr As String, ByVal search As String) As String
        Dim i As Integer = mystr.IndexOf(search)
        If i > -1 Then
            i = mystr.IndexOf(" ", i) 'first space
            ' A match inside the last word has no following space and also gives "".
            If i = -1 Then Return ""
            i = i + 1 'next caracter after space
            Dim i1 As Integer = mystr.IndexOf(" ", i - 1)

            If i1 > -1 AndAlso i1 > -1 Then


                ' i1 first sits on the space before the word, so searching from i1 + 1 finds the
                ' word's end. With no later space the word runs to the end, so "x ID 12" gives
                ' "12".
                i1 = mystr.IndexOf(" ", i1 + 1)
                If i1 = -1 Then i1 = mystr.Length


                Return mystr.Substring(i, i1 - i)
            End If
        End If
        Return ""
    End Function

    <Extension()> Function ReplacenextWord(ByVal mystr As String, ByVal search As String, substitute As String) As String
        ' Finds the word the same way GetNextWord does and swaps it, so ("x ID 12 y", "ID", "7")
        ' gives "x ID 7 y". A match in the last word leaves the string as it was.
        Dim i As Integer = mystr.IndexOf(search)
        If i > -1 Then
            i = mystr.IndexOf(" ", i) 'first space
            If i = -1 Then Return mystr
            i = i + 1 'next caracter after space
            Dim i1 As Integer = mystr.IndexOf(" ", i - 1)

            If i1 > -1 AndAlso i1 > -1 Then


                i1 = mystr.IndexOf(" ", i1 + 1)
                If i1 = -1 Then i1 = mystr.Length


                mystr.Substring(i, i1 - i)
                Return mystr.Substring(0, i) & substitute & mystr.Substring(i1)
            End If
        End If
        Return mystr

    End Function


    ''' <summary>
    ''' Forces a fixed width: longer text is cut and shorter text is left-padded with spaces, so
    ''' ("ab", 4) gives "  ab".
    ''' </summary>
    <Extension()> Function CutPad(ByVal aString As String, maxsize As Integer) As String

        If aString.Length > maxsize Then
            Return aString.Substring(0, maxsize)
        ElseIf aString.Length < maxsize Then
            Return aString.PadLeft(maxsize)
        Else
            Return aString
        End If
    End Function

    <Extension()> Sub Print(ByVal aString As String)
        System.Console.WriteLine(aString)

    End Sub

    ''' <summary>
    ''' Returns the text between the first chrfrom and the first chrto after it, such as "1.CF002"
    ''' from the sample in test. "" is returned if either character is missing.
    ''' </summary>
    <Extension()> Function FindBetween(ByVal aString As String, chrfrom As Char, chrto As Char) As String
        Dim i As Integer = aString.IndexOf(chrfrom)
        If i > -1 Then
            i = i + 1
            aString = aString.Substring(i, aString.Length - (i))
            i = aString.IndexOf(chrto)
            If i > -1 Then
                Return aString.Substring(0, i)
            End If
        End If
        Return ""

    End Function
    ''' <summary>
    ''' len is converted to a number where it is compared and used. The first word is returned if it
    ''' is shorter than len, otherwise the first len characters: with len 3, "ab cd" gives "ab" and
    ''' "abcdef gh" gives "abc".
    ''' </summary>
    <Extension()> Public Function GetStartorfirstword(ByVal astring As String, len As String) As Object
        Dim i As Integer = astring.IndexOf(" ")
        If i > -1 Then
            If i < len Then
                Return astring.Substring(0, i)
            ElseIf len < astring.Length Then
                Return astring.Substring(0, len)
            Else
                Return astring
            End If

        ElseIf len < astring.Length Then

            Return astring.Substring(0, len)
        End If
        Return astring

    End Function

    Sub test()
        Dim x = FindBetween("PLAYER'S CHOICE CLASS (1.CF002)", "("c, ")"c)

    End Sub


End Module

Module TimeSpanextensions

    <Extension()>
    Public Function hhmmssString(ts As TimeSpan) As String
        ' Days are folded into hours, so 1 day 2 h 3 min 4 s gives "26:03:04".
        Dim hrs As Integer = ts.Days * 24
        hrs += ts.Hours
        Return (hrs.ToString("00") & _
            ":" & ts.Minutes.ToString("00") & _
            ":" & ts.Seconds.ToString("00"))

    End Function

    <Extension()>
    Public Function mmssString(ts As TimeSpan) As String


        ' Hours and days are dropped, so 1 h 5 min 7 s gives "05:07".
        Return (ts.Minutes.ToString("00") & _
            ":" & ts.Seconds.ToString("00"))

    End Function


End Module
