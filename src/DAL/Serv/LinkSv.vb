' Data access for Link rows. The Delete override removes a link's EGMLink rows through EGMLinkSv
' before deleting the link itself. The other methods look up links by EGM parent, or load them
' with their EGMLink, EGM and site rows joined.
Namespace Serv
Public Class LinkSv
    Inherits BaseService(Of OBJ.Link)
    Private Shared _inst As LinkSv
    Private prop As OBJ.Link.lProp = OBJ.Link.Prop

    Public Shared ReadOnly Property Inst As LinkSv
        Get
            If _inst Is Nothing Then
                _inst = New LinkSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Set-based delete of every link whose parent is egm; it does not pass through the Delete
    ''' override below.
    ''' </summary>
    Public Sub DeletFromEGM(egm As OBJ.EGM)
        Dim jn = GetNewJoin()
        jn.Where(prop.EGM_Parent, egm)
        PerformActionQuery(jn.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Delete)
    End Sub
    Public Function ZHasOneFromEGM(egm As OBJ.EGM) As Boolean

        Dim jn = GetNewJoin()
        jn.Where(prop.EGM_Parent, egm)
        ' Loads every matching row just to test whether the count is above zero.
        Return GetListFromQuery(jn.GetMe).Count > 0
    End Function
    Public Function ZGetwithegmSite() As List(Of OBJ.Link)
        Dim jn = GetNewJoin()
        ' Two join chains (Link to EGMLink to EGM, and Link to EGM to Site) are inner joins, so a
        ' link missing any step is dropped.
        jn.InnerJoin(prop.EGMLink_List).InnerJoin(OBJ.EGMLink.Prop.EGM_Parent)
        jn.InnerJoin(prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.Site_Parent)

        Return GetListFromQuery(jn.GetMe)
    End Function
    Public Function ZGetwithouterEGM() As List(Of OBJ.Link)
        Dim jn = GetNewJoin()
        ' Outer joins keep links that have no matching EGM or site.
        jn.OuterJoin(OBJ.EGMLink.Prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.Site_Parent)


        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Function ZGetwithouterEGMSiteid(siteid As Integer) As List(Of OBJ.Link)
        Dim jn = GetNewJoin()
        jn.OuterJoin(OBJ.EGMLink.Prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.Site_Parent).Where(prop.PrimaryKey, siteid)
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Function ZGetLink(egm As OBJ.EGM) As OBJ.Link
        Dim jn = GetNewJoin()
        jn.Where(prop.EGM_Parent, egm)

        ' Returns the single row GetOne yields for this EGM.
        Return GetOne(jn.GetMe)
    End Function

    Public Overrides Function Delete(lnk As OBJ.Link) As Boolean
        ' The EGMLink children go first, before the base delete removes the link.
        EGMLinkSv.Inst.DeleteFromLink(lnk)
        Return MyBase.Delete(lnk)
    End Function

    Public Function ZGetLinks(egm As OBJ.EGM) As List(Of OBJ.Link)
        Dim jn = GetNewJoin()
        jn.Where(prop.EGM_Parent, egm)
        Return GetListFromQuery(jn.GetMe)
    End Function

End Class
End Namespace
