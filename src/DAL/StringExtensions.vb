''' <summary>
''' String helpers. ComparelastPart checks whether two strings end in the same len characters and
''' returns False if either is shorter than len. FindBetween returns the text after the first
''' chrfrom up to the next chrto, or an empty string when either is missing; the test call yields
''' 1.CF002. GetStartorfirstword returns the first word when the first space falls before len.
''' Otherwise it returns the first len characters, or the whole string when it is no longer than
''' len. Print writes a string to the console.
''' </summary>
Module StringExtensions
    <System.Runtime.CompilerServices.Extension()>
    Public Function ComparelastPart(aString As String, comareobj As String, len As Integer) As Boolean
        If comareobj.Length < len Then Return False
        If aString.Length < len Then Return False
        Dim s1 As String = aString.Substring(aString.Length - len)
        Dim s2 As String = comareobj.ToString.Substring(comareobj.Length - len)
        Return s1 = s2
    End Function
    Public Sub Print(aString As String)
        Console.WriteLine(aString)
    End Sub
    Public Function FindBetween(aString As String, chrfrom As Char, chrto As Char) As String
        Dim i As Integer
        Dim p1, p2 As Integer
        i = aString.IndexOf(chrfrom)
        If i > -1 Then
            p1 = i + 1
            aString = aString.Substring(p1, aString.Length - p1)
            i = aString.IndexOf(chrto)
            If i > -1 Then
                p2 = i
                FindBetween = aString.Substring(0, p2)
                Exit Function
            End If
        End If
        FindBetween = ""
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetStartorfirstword(astring As String, len As String) As Object
        Dim i As Integer
        i = astring.IndexOf(" ")
        If i > -1 Then
            If i < len Then
                Return astring.Substring(0, i)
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

    Sub test()
        FindBetween("PLAYER'S CHOICE CLASS (1.CF002)", "("c, ")"c)
    End Sub

End Module
