''' <summary>
''' This class is used to return the initials of the logged in user followed by a dash and the member id
''' </summary>
''' <remarks></remarks>
Public Class Initals
Public Shared Function GetInitials(ms As NMPApp.MemSess.IMemberSessionEx) As String

    ' Runs of spaces give empty parts, which are skipped. Example: "Ann  Lee" with member 42
    ' gives "AL-42".
    Dim arr() As String = ms.MemberName.Split(" ")
    Dim t As String = ""
    For Each a In arr
        If a.Length > 0 Then
            t += a(0)
        End If
    Next
    Return t & "-" & ms.MemberId
End Function

End Class
