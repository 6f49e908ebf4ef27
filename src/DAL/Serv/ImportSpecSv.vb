' Queries ImportSpec rows through the single Inst instance, either as one spec loaded with its
' column list or as every spec joined to its columns.
Namespace Serv
Public Class ImportSpecSv
    Inherits BaseService(Of OBJ.ImportSpec)
    Private Shared _inst As ImportSpecSv
    Private prop As OBJ.ImportSpec.lProp = OBJ.ImportSpec.Prop

    Public Shared ReadOnly Property Inst As ImportSpecSv
        Get
            If _inst Is Nothing Then
                _inst = New ImportSpecSv
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
    End Sub


    Public Function SampleFunction() As List(Of OBJ.ImportSpec)
        Dim jn = GetNewJoin()
        Return GetListFromQuery(jn.GetMe)
    End Function

    ''' <summary>
    ''' The outer join means a spec with no columns is still returned, with an empty child list.
    ''' </summary>
    Public Function GetOnewithChildren(Of T As {New, OBJ.ImportSpec})(spec As OBJ.ImportSpec) As T
        Dim jn = GetNewJoin(Of T)()
        jn.Where(prop.PrimaryKey, spec.PrimaryKey)
        jn.OuterJoin(prop.ImportCol_List)
        Return GetOne(jn.GetMe)
    End Function

    ''' <summary>
    ''' The inner join returns only specs with at least one column; there is no other filter.
    ''' </summary>
    Public Function GetChildren(Of T As {New, OBJ.ImportSpec})() As List(Of T)
        Dim jn = GetNewJoin(Of T)()
        jn.InnerJoin(prop.ImportCol_List)
        Return GetListFromQuery(jn.GetMe)
    End Function
End Class
End Namespace
