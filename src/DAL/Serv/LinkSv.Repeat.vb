' Manages Link rows through a shared service instance. It queries links by their EGM, joins
' through EGMLink and EGM to sites, and deletes links. Deleting one link first clears its EGMLink
' rows through EGMLinkSv, so dependent rows go before the link itself.
Imports SQLLib.SqlObject
Imports CR.Connections
Imports DAL.OBJ

Namespace Serv
Public Class LinkSv
    Inherits BaseService(Of Link)
    Private Shared _inst As LinkSv
#Region "Table Specific"
    Shared ReadOnly Property Inst As LinkSv
        Get
            If _inst Is Nothing Then _inst = New LinkSv
            Return _inst
        End Get
    End Property
    Dim prop As Link.lProp
    Private Sub New()
        prop = Link.Prop
    End Sub

    ''' <summary>
    ''' Bulk delete by EGM. Unlike the Delete override, it does not touch EGMLink rows.
    ''' </summary>
    Public Sub DeletFromEGM(egm As EGM)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.Where(Prop.EGM_Parent, egm)
        PerformActionQuery(ji.GetMe, JoinInfo.queryTypes.Delete)
    End Sub

    ''' <summary>
    ''' Loads the full matching list only to test whether it is empty.
    ''' </summary>
    Public Function ZHasOneFromEGM(egm As EGM) As Boolean
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.Where(prop.EGM_Parent, egm)
        Dim vlst = GetListFromQuery(ji.GetMe)
        Return vlst.Count > 0
    End Function

    ''' <summary>
    ''' Each chain extends the join one level further: through EGMLink to its EGM, and through the
    ''' link's own EGM to that EGM's site.
    ''' </summary>
    Public Function ZGetwithegmSite() As List(Of Link)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.InnerJoin(prop.EGMLink_List).InnerJoin(EGMLink.Prop.EGM_Parent)
        ji.InnerJoin(prop.EGM_Parent).InnerJoin(EGM.Prop.Site_Parent)
        Return GetListFromQuery(ji.GetMe)
    End Function
    Public Function ZGetwithouterEGM() As List(Of Link)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.OuterJoin(EGMLink.Prop.EGM_Parent).OuterJoin(EGM.Prop.Site_Parent)
        Return GetListFromQuery(ji.GetMe)
    End Function

    Public Function ZGetwithouterEGMSiteid(siteid As Integer) As List(Of Link)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.OuterJoin(EGMLink.Prop.EGM_Parent).OuterJoin(EGM.Prop.Site_Parent).Where(prop.PrimaryKey, siteid)
        Return GetListFromQuery(ji.GetMe)
    End Function
#End Region

    ''' <summary>
    ''' GetOne returns a single match even when ZGetLinks would find several for the same EGM.
    ''' </summary>
    Public Function ZGetLink(egm As EGM) As Link
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.Where(Prop.EGM_Parent, egm)
        Return GetOne(ji.GetMe)
    End Function

    ''' <summary>
    ''' Child EGMLink rows are removed before the base delete, so the link is not deleted while rows
    ''' still refer to it.
    ''' </summary>
    Public Overrides Function Delete(lnk As Link) As Boolean
        EGMLinkSv.Inst.DeleteFromLink(lnk)
        Return MyBase.Delete(lnk)
    End Function

    Public Function ZGetLinks(egm As EGM) As List(Of Link)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.Where(Prop.EGM_Parent, egm)
        Return GetListFromQuery(ji.GetMe)
    End Function

End Class


End Namespace
