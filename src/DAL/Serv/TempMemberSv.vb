' Reads and updates temporary member rows through the shared Inst instance, created on first use;
' each method builds a fresh join and runs it through the base service.
Imports DAL.OBJ
Imports SQLLib

Namespace Serv
Public Class TempMemberSv
    Inherits BaseService(Of TempMember)

    Private Shared _inst As TempMemberSv
    Public Shared ReadOnly Property Inst As TempMemberSv
        Get
            If IsNothing(_inst) Then
                _inst = New TempMemberSv()
            End If
            Return _inst
        End Get
    End Property

    Private prop As TempMember.lProp
    Private Sub New()
        prop = TempMember.Prop
    End Sub

    Public Function SampleFunction() As List(Of TempMember)
        Dim j = GetNewJoin()
        Return GetListFromQuery(Of TempMember)(j.GetMe)
    End Function

    ''' <summary>
    ''' The outer join keeps members that have no site.
    ''' </summary>
    Public Function ZGetSitesOuter() As List(Of TempMember)
        Dim j = GetNewJoin()
        j.OuterJoin(prop.Site_Parent)
        Return GetListFromQuery(Of TempMember)(j.GetMe)
    End Function

    ''' <summary>
    ''' Sets the site parent of the single member whose primary key is pk.
    ''' </summary>
    Public Sub UpdateSiteId(pk As Long, site As Site)
        Dim j = GetNewJoin()
        j.AddUpdate(prop.Site_Parent, site)
        j.Where(prop.PrimaryKey, pk)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing

    End Sub

End Class
End Namespace
