Imports DAL.OBJ
Imports SQLLib.SqlObject

Namespace Serv
Public Class MachineGroupSv
    Inherits BaseService(Of MachineGroup)

    ''' <summary>
    ''' Single shared instance handed out by Inst.
    ''' </summary>
    Private Shared _inst As MachineGroupSv
    Private prop As MachineGroup.lProp

    ''' <summary>
    ''' Always returns a group. If no default group of this type exists for the site, one is created
    ''' and saved with only site, type and the default flag set.
    ''' </summary>
    Public Function MI_GetDefaultForSite(
                            [site] As Site,
                            mtype As NMPApp.MachineTypes) As MachineGroup

        Dim mg As MachineGroup = Nothing
        Dim sql = GetNewJoin()
        sql.Where(prop.IsDefault, True)
        sql.Where(prop.Site_Parent, [site])
        sql.Where(prop.MachineType, mtype)
        mg = GetOne(sql.GetMe)

        If mg Is Nothing Then
            mg = New MachineGroup
            mg.Site_Parent = [site]
            mg.MachineType = mtype
            mg.IsDefault = True
            SaveObject(mg)
        End If

        Return mg

    End Function


    Public Shared ReadOnly Property Inst As MachineGroupSv
        Get
            If _inst Is Nothing Then _inst = New MachineGroupSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = MachineGroup.Prop
    End Sub


    ''' <summary>
    ''' Returns a group of the type for the site whether or not it is the default.
    ''' </summary>
    Public Function GetfromSiteType(
                    site As Site,
                    mchtype As NMPApp.MachineTypes) As MachineGroup

        Dim sql = GetNewJoin()
        sql.Where(prop.Site_Parent, site)
        sql.Where(prop.MachineType, mchtype)
        Return GetOne(sql.GetMe)

    End Function

    Public Function SampleFunction() As List(Of MachineGroup)

        Dim sql = GetNewJoin()

        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Raw SQL fragments name the GroupName column directly instead of going through prop.
    ''' </summary>
    Public Function GetNullNames() As List(Of MachineGroup)

        Dim sql = GetNewJoin()
        sql.Where("GroupName is null")
        Return GetListFromQuery(sql.GetMe)

    End Function


    Public Function GetDefaultNonNullNames() As List(Of MachineGroup)

        Dim sql = GetNewJoin()
        sql.Where("GroupName is not null")
        sql.Where(prop.IsDefault, True)
        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Ensures the site has groups of types 1, 2 and 3. Any existing group of the site counts
    ''' toward the check, default or not, so only missing types are created.
    ''' </summary>
    Public Sub ZBuildDefaultForNewSite(site As Site)

        Dim lst As List(Of MachineGroup) = zGetDefualtMGForSite(site)
        If lst Is Nothing Then lst = New List(Of MachineGroup)
        BuildDefaultgroups(lst, site)

    End Sub

    ''' <summary>
    ''' Returns every group of the site, not only the default ones.
    ''' </summary>
    Public Function zGetDefualtMGForSite(site As Site)
        Dim sql = GetNewJoin()
        sql.Where(prop.Site_Parent, site)
        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Falls back in three steps: the default group of the type, then any group of the type, then a
    ''' new saved group. The new group's name is the GetStartorfirstword(10) prefix followed by the
    ''' enum member name with no space, and it is not flagged default.
    ''' </summary>
    Public Function ZGetDefaultMachineGroup(
                        site As Site,
                        mtype As NMPApp.MachineTypes) As MachineGroup

        Dim sql = GetNewJoin()
        sql.InnerJoin(MachineGroup.Prop.Site_Parent).Where(Site.Prop.PrimaryKey, site.PrimaryKey)
        sql.Where(MachineGroup.Prop.IsDefault, True)
        sql.Where(MachineGroup.Prop.MachineType, mtype)

        Dim mg = GetOne(sql.GetMe)
        If mg Is Nothing Then

            Dim sql2 = GetNewJoin()
            sql2.InnerJoin(MachineGroup.Prop.Site_Parent).Where(Site.Prop.PrimaryKey, site.PrimaryKey)
            sql2.Where(MachineGroup.Prop.MachineType, mtype)
            mg = GetOne(sql2.GetMe)
            If mg Is Nothing Then
                mg = New MachineGroup
                mg.MachineType = mtype
                mg.Site_Parent = [site]
                mg.Name = site.SiteName.GetStartorfirstword(10) & mtype.ToString
                SaveObject(mg)
            End If

        End If

        Return mg

    End Function

    ''' <summary>
    ''' All default groups, with their site joined.
    ''' </summary>
    Public Function ZBuildGetDefaultGroups() As List(Of MachineGroup)

        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.Site_Parent)
        sql.Where(prop.IsDefault, True)
        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Linear scan; an empty list gives False.
    ''' </summary>
    Private Function ContainsType(
                mt As NMPApp.MachineTypes,
                lst As List(Of MachineGroup)) As Boolean
        For Each mg In lst
            If mg.MachineType = mt Then
                Return True
            End If
        Next
        Return False

    End Function


    ''' <summary>
    ''' Each group created here is added to lst as well as saved. After the call, lst holds a group
    ''' of each of the three types.
    ''' </summary>
    Private Sub BuildDefaultgroups(
                    lst As List(Of MachineGroup),
                    Site As Site)

        ' The shortened site name is computed once and used as the prefix for all three names, for
        ' example prefix followed by " EGM".
        Dim sn = Site.SiteName.GetStartorfirstword(10)
        If Not ContainsType(NMPApp.MachineTypes.EGM, lst) Then
            Dim mg As New MachineGroup
            mg.Name = sn & " EGM"
            mg.MachineType = NMPApp.MachineTypes.EGM
            mg.IsDefault = True
            mg.Site_Parent = Site
            lst.Add(mg)
            SaveObject(mg)
        End If

        If Not ContainsType(NMPApp.MachineTypes.MGTM, lst) Then
            Dim mg As New MachineGroup
            mg.Name = sn & " MGTM"
            mg.MachineType = NMPApp.MachineTypes.MGTM
            mg.IsDefault = True
            mg.Site_Parent = Site
            lst.Add(mg)
            SaveObject(mg)

        End If

        If Not ContainsType(NMPApp.MachineTypes.LinkedController, lst) Then
            Dim mg As New MachineGroup
            mg.Name = sn & " Link Controller"
            mg.MachineType = NMPApp.MachineTypes.LinkedController
            mg.IsDefault = True
            mg.Site_Parent = Site
            lst.Add(mg)
            SaveObject(mg)

        End If

    End Sub


    Public Function ZGetSiteMGS(site As Site) As List(Of MachineGroup)
        Dim sql = GetNewJoin()
        sql.Where(prop.Site_Parent, site)
        Return GetListFromQuery(sql.GetMe)
    End Function


    ''' <summary>
    ''' Returns every group with its site joined, ordered by site name.
    ''' </summary>
    Public Function ZGetBysiteNamewithParent() As List(Of MachineGroup)
        Dim sql = GetNewJoin
        sql.InnerJoin(prop.Site_Parent).
            OrderAscending(Site.Prop.SiteName)
        Return GetListFromQuery(sql.GetMe)
    End Function


    ''' <summary>
    ''' Returns non-default groups that have a site row.
    ''' </summary>
    Public Function ZGetNonDefault() As List(Of MachineGroup)

        Dim sql = GetNewJoin()
        sql.Where(prop.IsDefault, False)
        sql.InnerJoin(prop.Site_Parent)
        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Deletes all groups of the site. Sitesv.Delete calls it after the site row is deleted.
    ''' </summary>
    Public Sub ZDeleteFromSite(site As Site)

        Dim sql = GetNewJoin()
        sql.Where(prop.Site_Parent, site)
        PerformActionQuery(sql.GetMe, JoinInfo.queryTypes.Delete)

    End Sub


    ''' <summary>
    ''' Same filter as ZGetSiteMGS, but ordered by GroupName.
    ''' </summary>
    Public Function ZGetFromSite(site As Site) As List(Of MachineGroup)
        Dim sql = GetNewJoin()
        sql.Where(prop.Site_Parent, site)
        sql.OrderAscending(prop.GroupName)
        Return GetListFromQuery(sql.GetMe)
    End Function


End Class
End Namespace
