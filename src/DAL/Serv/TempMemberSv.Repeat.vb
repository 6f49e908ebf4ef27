' Data access for TempMember rows through the shared Inst instance. It reads members with their
' Site parent outer-joined and points one member's Site parent at a new site by primary key.
Imports NMPApp
Imports SQLLib
Namespace Serv
Public Class TempMemberSv
    Inherits BaseService(Of OBJ.TempMember)
    Public Shared ReadOnly Property Inst As TempMemberSv
        Get
            If _inst Is Nothing Then _inst = New TempMemberSv
            Return _inst
        End Get
    End Property
    Private Shared _inst As TempMemberSv

    Private prop As OBJ.TempMember.lProp
    Private Sub New()
        MyBase.New
        prop = OBJ.TempMember.Prop

    End Sub

    Public Function SampleFunction() As List(Of OBJ.TempMember)
        Dim join = GetNewJoin()
        Return GetListFromQuery(join.GetMe)

    End Function
    Public Function ZGetSitesOuter() As List(Of OBJ.TempMember)
        Dim join = GetNewJoin()
        ' The outer join keeps members that have no Site.
        join.OuterJoin(prop.Site_Parent)
        Return GetListFromQuery(join.GetMe)

    End Function


    Public Sub UpdateSiteId(pk As Long, site As OBJ.Site)
        Dim join = GetNewJoin()
        ' Sets the Site parent to the given site object on the row whose primary key equals pk.
        join.AddUpdate(prop.Site_Parent, site)
        join.Where(prop.PrimaryKey, pk)
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub

End Class

End Namespace
