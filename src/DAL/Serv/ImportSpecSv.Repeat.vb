' Reads ImportSpec rows through a shared service instance. It can return one spec with its
' ImportCol children or all specs that have children. The generic methods return the caller's
' subtype t.
Imports SQLLib.SqlObject
Imports DAL.OBJ

Namespace Serv
Public Class ImportSpecSv
    Inherits BaseService(Of ImportSpec)
    Private Shared _inst As ImportSpecSv
#Region "Table Specific"
    Shared ReadOnly Property Inst As ImportSpecSv
        Get
            If _inst Is Nothing Then _inst = New ImportSpecSv
            Return _inst
        End Get
    End Property
    Dim prop As ImportSpec.lProp
    Private Sub New()
        prop = ImportSpec.Prop
    End Sub

    Public Function SampleFunction() As List(Of ImportSpec)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        Return GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' The outer join still returns the spec when it has no columns, so the child list can be
    ''' empty.
    ''' </summary>
    Public Function GetOnewithChildren(Of t As {New, ImportSpec})(spec As ImportSpec) As t
        Dim ji As JoinInfo(Of t)
        ji = GetNewJoin(Of t)()
        ji.Where(prop.PrimaryKey, spec.PrimaryKey)
        ji.OuterJoin(prop.ImportCol_List)
        Return GetOne(ji.GetMe)
    End Function
    ''' <summary>
    ''' The inner join returns only specs with at least one column, with their children loaded.
    ''' </summary>
    Public Function GetChildren(Of t As {New, ImportSpec})() As List(Of t)
        Dim ji As JoinInfo(Of t)
        ji = GetNewJoin(Of t)()
        ji.InnerJoin(prop.ImportCol_List)
        Return GetListFromQuery(ji.GetMe)
    End Function

#End Region
End Class

End Namespace
