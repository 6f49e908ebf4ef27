''' <summary>
''' One enum value for a list or lookup: its name with spaces, its number as text, the value.
''' </summary>
Public Class EnumWrapp
    Public ReadOnly Property EnumValue As Object
    Public ReadOnly Property SpacedString As String
    Public ReadOnly Property IntString As String
    Public ReadOnly Property StrValue As String ' the number under StringWrapper.prop.Value, the ValueMember of frmImportFiles's column types

    Public Sub New(value As Object)
        EnumValue = value
        SpacedString = value.ToString().Replace("_", " ")
        IntString = Convert.ToInt64(value).ToString()
        StrValue = IntString
    End Sub
End Class

Public NotInheritable Class EnumWrapper
    ''' <summary>
    ''' Property names of EnumWrapp, for DisplayMember and ValueMember.
    ''' </summary>
    Public Class prop
        Public Const SpacedString As String = "SpacedString"
        Public Const EnumValue As String = "EnumValue"
    End Class

    Public Shared Function CreateListFromEnum(enumtype As Type) As List(Of EnumWrapp)
        Return [Enum].GetValues(enumtype).Cast(Of Object).Distinct().Select(Function(v) New EnumWrapp(v)).ToList() ' a value with aliases (NMPApp's OutputTypes, AdminLimitedUserAccess) is listed once
    End Function
End Class

''' <summary>
''' A text to show in a grid or keep in a file.
''' </summary>
Public Class StringWrapper
    Public Class prop
        Public Const Value As String = "StrValue"
    End Class

    Public Property StrValue As String

    Public Sub New()
    End Sub

    Public Sub New(str As String)
        StrValue = str
    End Sub

    Public Sub New(obj As Object)
        StrValue = If(obj Is Nothing, "", obj.ToString())
    End Sub
End Class

Namespace KV
    ''' <summary>
    ''' A key and the text shown for it.
    ''' </summary>
    Public Class EKeyValue
        Public Property Key As Integer
        Public Property Value As String

        ''' <summary>
        ''' One entry per enum value: its number and its name with spaces.
        ''' </summary>
        Public Shared Function GetEnumList(Of t)() As List(Of EKeyValue)
            Return [Enum].GetValues(GetType(t)).Cast(Of Object).Select(Function(v) New EKeyValue With {.Key = Convert.ToInt32(v), .Value = v.ToString().Replace("_", " ")}).ToList()
        End Function
    End Class
End Namespace
