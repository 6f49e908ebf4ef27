Namespace Grid
    ''' <summary>
    ''' One enum value for a lookup: its name with spaces, and the value itself.
    ''' </summary>
    Public Class EnumDisplayValue
        Public ReadOnly Property DisplayMember As String
        Public ReadOnly Property ValueMember As Object

        Public Sub New(value As Object)
            DisplayMember = value.ToString().Replace("_", " ")
            ValueMember = value
        End Sub

        ''' <summary>
        ''' The values of evals, or every value of the enum when evals is Nothing.
        ''' </summary>
        Public Shared Function GetEnumList(stype As Type, Optional evals As IEnumerable = Nothing) As List(Of EnumDisplayValue)
            Dim lst As New List(Of EnumDisplayValue)
            For Each v In If(evals, [Enum].GetValues(stype))
                lst.Add(New EnumDisplayValue([Enum].ToObject(stype, v)))
            Next
            Return lst
        End Function
    End Class

    ''' <summary>
    ''' One enum value for a list stored as numbers: its name with spaces, and its number.
    ''' </summary>
    Public Class EnumDisplayint
        Public ReadOnly Property DisplayMember As String
        Public ReadOnly Property ValueMember As Integer

        Public Sub New(value As Object)
            DisplayMember = value.ToString().Replace("_", " ")
            ValueMember = Convert.ToInt32(value)
        End Sub

        Public Shared Function GetEnumList(stype As Type, Optional evals As IEnumerable = Nothing) As List(Of EnumDisplayint)
            Dim lst As New List(Of EnumDisplayint)
            For Each v In If(evals, [Enum].GetValues(stype))
                lst.Add(New EnumDisplayint([Enum].ToObject(stype, v)))
            Next
            Return lst
        End Function
    End Class
End Namespace
