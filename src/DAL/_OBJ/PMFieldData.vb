Imports SQLLib

Namespace OBJ
''' <summary>
''' A data field met in imported machine data, by its path; stored in table "PMFieldDatas" under
''' key "PMFieldData_ID".
''' </summary>
Public Class PMFieldData
    Inherits SqlObject

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    Public Class lProp
        Inherits PropListBase
        Public Field As String = "Field"
        Public UniquePath As String = "UniquePath"
    End Class

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "PMFieldDatas"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "PMFieldData_ID"
        End Get
    End Property

    Public Property Field As String = ""
    Public Property UniquePath As String = ""

    ''' <summary>UniquePath followed by Field; empty while UniquePath is empty.</summary>
    Public ReadOnly Property Unfield As String
        Get
            If UniquePath = "" Then Return ""
            Return UniquePath & Field
        End Get
    End Property
End Class
End Namespace
