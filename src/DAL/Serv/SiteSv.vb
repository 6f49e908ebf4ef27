Imports DAL.OBJ
Imports NMPApp
Imports SQLLib.SqlObject

Namespace Serv
Public Class Sitesv
    Inherits BaseService(Of Site)

    ''' <summary>
    ''' Single shared instance handed out by Inst.
    ''' </summary>
    Private Shared _inst As Sitesv
    Private prop As Site.lProp
    ''' <summary>
    ''' Caches the site list for HasMultipleSites. It is filled on the first read and not refreshed
    ''' afterwards.
    ''' </summary>
    Private _siteList As List(Of Site)

    ''' <summary>
    ''' Same query as ZGetByVenueid.
    ''' </summary>
    Public Function MI_GetForVenueid(venueid As String) As Site

        Dim sql = GetNewJoin()
        sql.Where(Site.Prop.VenueId, venueid)
        Return GetOne(sql.GetMe)


    End Function

    Public Shared ReadOnly Property Inst As Sitesv
        Get
            If _inst Is Nothing Then _inst = New Sitesv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = Site.Prop
    End Sub


    ''' <summary>
    ''' Returns the sites whose primary key is in lstpk.
    ''' </summary>
    Public Function GetsiteList(lstpk As List(Of Integer)) As List(Of Site)

        Dim sql = GetNewJoin()
        sql.WhereIn(prop.PrimaryKey, lstpk)
        Return GetListFromQuery(sql.GetMe)

    End Function

    ''' <summary>
    ''' True when any site has a TicketingImport other than nuthin.
    ''' </summary>
    Public Function HasTicketingImports() As Boolean

        Dim sql = GetNewJoin()
        sql.WhereNotEqual(prop.TicketingImport, Tickets.TicketImportTypes.nuthin)
        If GetListFromQuery(sql.GetMe).Count > 0 Then Return True
        Return False

    End Function

    ''' <summary>
    ''' Returns the first site with a non-empty CherryCheckVenueId. Failing that, it returns the
    ''' first site, or Nothing when there are no sites. A Nothing venue id compares equal to "" in
    ''' VB.
    ''' </summary>
    Public Function ZGetCherryCheckSite() As Site
        Dim sql = GetNewJoin()
        Dim liste = GetListFromQuery(sql.GetMe)
        For Each st In liste
            If st.CherryCheckVenueId <> "" Then
                Return st
            End If
        Next

        If liste.Count > 0 Then
            Return liste(0)
        End If

        Return Nothing
    End Function
    Public Function SitesByname() As List(Of Site)
        Dim sql = GetNewJoin()
        sql.OrderAscending(prop.SiteName)
        Return GetListFromQuery(sql.GetMe)
    End Function

    ''' <summary>
    ''' Counts the sites as they were at first read, because _siteList is loaded once and kept.
    ''' </summary>
    Public ReadOnly Property HasMultipleSites As Boolean
        Get
            If _siteList Is Nothing Then _siteList = Inst.Getall
            Return _siteList.Count > 1
        End Get
    End Property

    Public Function SampleFunction() As List(Of Site)

        Dim sql = GetNewJoin()
        Return GetListFromQuery(sql.GetMe)
    End Function

    ''' <summary>
    ''' Refuses deletion while EGMSv reports EGMs for the site, returning the reason through serr.
    ''' </summary>
    Public Function AllowDelete(site As Site, ByRef serr As String) As Boolean
        If EGMSv.Inst.ZHasSite(site) Then
            serr = "There are EGMs associated with this site you must delete them first"
            Return False
        End If
        Return True


    End Function

    Public Overrides Function SaveObject(obj As Site) As Boolean

        Dim ret As Boolean

        If obj.IsNew Then
            ret = MyBase.SaveObject(obj)
        Else
            ret = MyBase.SaveObject(obj)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Deletes the site and then its machine groups. The returned value reflects only the site
    ''' delete.
    ''' </summary>
    Public Overrides Function Delete(site As Site) As Boolean

        Dim ret As Boolean = MyBase.Delete(site)
        MachineGroupSv.Inst.ZDeleteFromSite(site)
        Return ret

    End Function

    Public Function ZGetByVenueid(venueid As String) As Site

        Dim sql = GetNewJoin()
        sql.Where(prop.VenueId, venueid)
        Return GetOne(sql.GetMe)

    End Function

End Class

End Namespace
