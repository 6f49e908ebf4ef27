''' <summary>
''' Small string helpers.
''' </summary>
Public Module CodeExtender
    ''' <summary>
    ''' The first maxlen characters of str; Nothing gives "".
    ''' </summary>
    Public Function Cut(str As String, maxlen As Integer) As String
        If str Is Nothing Then Return ""
        If str.Length <= maxlen Then Return str
        Return str.Substring(0, maxlen)
    End Function
End Module
