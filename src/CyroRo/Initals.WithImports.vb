' Builds a short member tag from the first letter of each space-separated word of the member name,
' then a hyphen and the member id. For example, "Ann Lee" with id 42 gives "AL-42".
Imports DAL
Imports NMPApp

Public Class Initals
    Shared Function GetInitials(ms As MemSess.IMemberSessionEx) As String
        Dim ar As String() = ms.MemberName.Split(" "c)
        Dim res As String = ""
        For Each a In ar
            ' Empty pieces from repeated spaces are skipped.
            If a.Length > 0 Then
                res &= a(0)
            End If
        Next
        Return res & "-" & ms.MemberId
    End Function
End Class
