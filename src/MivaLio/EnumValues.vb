''' <summary>
''' Returns the members of enum type t as a typed sequence; t must be an enum, or Enum.GetValues
''' throws.
''' </summary>
Public Class EnumValues
    Public Shared Function GetValues(Of t)() As IEnumerable(Of t)
        Return [Enum].GetValues(GetType(t))
    End Function
End Class
