''' <summary>
''' A member's name and id, both held as text.
''' </summary>
Public Interface IMemberInfo

    Property MemberName As String
    Property MemberId As String
End Interface
