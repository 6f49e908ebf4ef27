' Queries ImportCol rows through the single Inst instance; GetFromSpec returns the columns that
' belong to one import spec.
Namespace Serv
Public Class ImportColSv
    Inherits BaseService(Of OBJ.ImportCol)
    Private Shared _inst As ImportColSv
    Private prop As OBJ.ImportCol.lProp = OBJ.ImportCol.Prop

    Public Shared ReadOnly Property Inst As ImportColSv
        Get
            If _inst Is Nothing Then
                _inst = New ImportColSv
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
    End Sub

    Public Function SampleFunction() As List(Of OBJ.ImportCol)
        Dim jn = GetNewJoin()
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Function GetFromSpec(spec As OBJ.ImportSpec) As List(Of OBJ.ImportCol)
        Dim jn = GetNewJoin()
        ' The key filter is chained onto the spec-parent join and compared with spec.PrimaryKey,
        ' so spec must not be Nothing.
        jn.InnerJoin(prop.ImportSpec_Parent).Where(prop.PrimaryKey, spec.PrimaryKey)
        Return GetListFromQuery(jn.GetMe)
    End Function
End Class
End Namespace
