' Provides one data-access service per stored entity (jackpot levels, link-machine records,
' machine groups, sites and last-meter joins), each built on BaseService and reached through a
' lazily created shared instance. Every query starts from GetNewJoin, has filters, joins and
' ordering added to that join object or to child joins returned by InnerJoin/OuterJoin, and is
' then run through GetOne, GetListFromQuery or PerformActionQuery. Child joins stay attached to
' the root join, so filters placed on them narrow the root query. Services call one another: site
' deletion clears the site's machine groups, and the delete check asks EGMSv whether any EGMs
' still use the site.
Namespace Serv


''' <summary>
''' Queries jackpot level rows, each tied to a parent EGM, and navigates from them to the EGM, its
''' machine group and that group's site.
''' </summary>
Public Class EGMJackpotLevelSv
    Inherits BaseService(Of OBJ.EGMJackpotLevel)
    Private Shared _inst As EGMJackpotLevelSv
    ''' <summary>
    ''' Holds the column descriptors for jackpot levels, so filters can be built without repeating
    ''' OBJ.EGMJackpotLevel.Prop.
    ''' </summary>
    Dim prop As OBJ.EGMJackpotLevel.lProp = OBJ.EGMJackpotLevel.Prop
    ''' <summary>
    ''' Finds the level with the given name that belongs to the given controller EGM; both
    ''' conditions must hold.
    ''' </summary>
    Public Function MI_GetFromEgmandlevelName(egmcontroller As OBJ.EGM, levelName As String) As OBJ.EGMJackpotLevel
        Dim mysql = Me.GetNewJoin
        mysql.Where(prop.EGM_Parent, egmcontroller)
        mysql.Where(OBJ.EGMJackpotLevel.Prop.LevelName, levelName)
        Return MyBase.GetOne(mysql.GetMe)
    End Function


    ''' <summary>
    ''' The instance is created on first read and then reused; the private constructor makes this
    ''' property the only way to obtain the service.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As EGMJackpotLevelSv
        Get
            If _inst Is Nothing Then _inst = New EGMJackpotLevelSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns a single level with its parent EGM loaded; because the join is inner, levels without
    ''' a matching EGM are never returned.
    ''' </summary>
    Public Function GetOnewithParent() As OBJ.EGMJackpotLevel
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.InnerJoin(prop.EGM_Parent)
        Return MyBase.GetOne(mysql.GetMe)
    End Function

    ''' <summary>
    ''' Removes every level row belonging to the EGM in one delete statement.
    ''' </summary>
    Public Sub DeletFromEGM(egm As OBJ.EGM)
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Myjoin.Where(prop.EGM_Parent, egm)
        MyBase.PerformActionQuery(Myjoin.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Delete)
        Myjoin = Nothing
    End Sub
    Public Function GetJackpotsControllerlevels() As List(Of OBJ.EGMJackpotLevel)
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' The chained inner joins keep only levels whose EGM sits in a machine group of type
        ' LinkedController.
        Myjoin.InnerJoin(prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).Where(OBJ.MachineGroup.Prop.MachineType, NMPApp.MachineTypes.LinkedController)
        Return MyBase.GetListFromQuery(Myjoin.GetMe)


    End Function
    ''' <summary>
    ''' With biscontroller False, returns levels on EGMs with a null GameType in groups that are not
    ''' LinkedController; with True, returns levels on EGMs with a non-null LinkName in
    ''' LinkedController groups; both are ordered by EGM key.
    ''' </summary>
    Public Function ZGetUnlinked(biscontroller As Boolean) As List(Of OBJ.EGMJackpotLevel)
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Dim egmjoin As SQLLib.SqlObject.JoinInfo = Myjoin.InnerJoin(prop.EGM_Parent)
        If Not biscontroller Then
            egmjoin.Where(OBJ.EGM.Prop.GameType & " is null")
        Else
            egmjoin.Where(OBJ.EGM.Prop.LinkName & " is not null")
        End If

        egmjoin.OrderAscending(OBJ.EGM.Prop.PrimaryKey)
        ' The machine-group join hangs off the EGM join, so the type test below applies to the
        ' EGM's own group.
        egmjoin.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)

        If Not biscontroller Then
            egmjoin.WhereNotEqual(OBJ.MachineGroup.Prop.MachineType, NMPApp.MachineTypes.LinkedController)
        Else
            egmjoin.Where(OBJ.MachineGroup.Prop.MachineType, NMPApp.MachineTypes.LinkedController)
        End If
        ' Clears only the local reference; the filters already sit in the query held by Myjoin.
        egmjoin = Nothing

        Return MyBase.GetListFromQuery(Myjoin.GetMe)
    End Function
    Public Function ZGetParentsWithMax() As List(Of OBJ.EGMJackpotLevel)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Keeps levels whose MaxJackpot differs from -1, then loads each one's EGM, group and
        ' site, sorted by EGM electronic id.
        mysql.WhereNotEqual(prop.MaxJackpot, -1)
        Dim EGMJoin As SQLLib.SqlObject.JoinInfo = mysql.InnerJoin(prop.EGM_Parent)
        EGMJoin.OrderAscending(OBJ.EGM.Prop.egmElectronicId)
        EGMJoin.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)
        Return MyBase.GetListFromQuery(mysql.GetMe())
    End Function
    ''' <summary>
    ''' Matches levels by level number, EGM game type and site; all three must hold, the site being
    ''' reached through the EGM's machine group.
    ''' </summary>
    Public Function ZGetBylevelGameTypeSite(site As DAL.OBJ.Site, gametype As String, level As Integer) As List(Of OBJ.EGMJackpotLevel)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.JackpotLevel, level)
        Dim EGMJoin = mysql.InnerJoin(prop.EGM_Parent)
        EGMJoin.Where(OBJ.EGM.Prop.GameType, gametype)
        EGMJoin.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).Where(OBJ.MachineGroup.Prop.Site_Parent, site)
        Return MyBase.GetListFromQuery(mysql.GetMe())
    End Function
    Public Function GetControlllersMachineGroupSite() As List(Of OBJ.EGMJackpotLevel)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Outer joins load EGM, group and site where they exist, and the machine-type filter
        ' applied to the group limits rows to LinkedController groups.
        Dim egmJoin = mysql.OuterJoin(prop.EGM_Parent)
        egmJoin.OrderAscending(OBJ.EGM.Prop.egmElectronicId)
        Dim mg = egmJoin.OuterJoin(OBJ.EGM.Prop.MachineGroup_Parent)
        mg.Where(OBJ.MachineGroup.Prop.MachineType, NMPApp.MachineTypes.LinkedController)
        mg.OuterJoin(OBJ.MachineGroup.Prop.Site_Parent)
        Return MyBase.GetListFromQuery(mysql.GetMe())
    End Function

    ''' <summary>
    ''' Uses outer joins all the way, so levels are returned together with whatever EGM, group and
    ''' site can be found for them.
    ''' </summary>
    Public Function GetAllEGMMachineGroupSite() As List(Of OBJ.EGMJackpotLevel)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.OuterJoin(prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.MachineGroup_Parent).OuterJoin(OBJ.MachineGroup.Prop.Site_Parent)
        Return MyBase.GetListFromQuery(mysql.GetMe())
    End Function

    ''' <summary>
    ''' Looks the EGM up by primary key through a join, whereas Getlevel below matches the EGM
    ''' object directly; both return one row for the level number.
    ''' </summary>
    Public Function Getatlevel(egmid As Integer, level As Integer) As OBJ.EGMJackpotLevel
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.InnerJoin(prop.EGM_Parent).Where(OBJ.EGM.Prop.PrimaryKey, egmid)
        mysql.Where(prop.JackpotLevel, level)
        Return MyBase.GetOne(mysql.GetMe())
    End Function

    Public Function Getlevel(egm As DAL.OBJ.EGM, level As Integer) As OBJ.EGMJackpotLevel
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.EGM_Parent, egm)
        mysql.Where(prop.JackpotLevel, level)
        Return MyBase.GetOne(mysql.GetMe())
    End Function


  ''' <summary>
  ''' Returns the EGM's levels except the one with the given number, for example levels 1 and 3 when
  ''' level is 2.
  ''' </summary>
  Public Function ZGetOtherlevels(egm As DAL.OBJ.EGM, level As Integer) As List(Of OBJ.EGMJackpotLevel)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.EGM_Parent, egm)
        mysql.WhereNotEqual(prop.JackpotLevel, level)
        Return MyBase.GetListFromQuery(mysql.GetMe())
    End Function

    ''' <summary>
    ''' Extends the join handed in by the base class: the parent EGM is inner-joined and results are
    ''' sorted by its MachineID, so levels without an EGM are left out.
    ''' </summary>
    Protected Overrides Sub AddToGetAll(sqldata As SQLLib.SqlObject.JoinInfo)
        sqldata.InnerJoin(prop.EGM_Parent).OrderAscending(OBJ.EGM.Prop.MachineID)
    End Sub
    Public Function ZFromegm(egm As OBJ.EGM) As List(Of OBJ.EGMJackpotLevel)
        Dim sql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sql.Where(prop.EGM_Parent, egm)
        Return MyBase.GetListFromQuery(sql.GetMe())

    End Function
    ''' <summary>
    ''' Loads every level of the EGM and reports True when at least one exists.
    ''' </summary>
    Public Function ZHasOneFromEGM(egm As OBJ.EGM) As Boolean
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.EGM_Parent, egm)
        Return MyBase.GetListFromQuery(mysql.GetMe()).Count > 0
    End Function

End Class
''' <summary>
''' Queries the link rows that tie a child EGM to a jackpot level of a controller EGM, and supports
''' a mark-and-sweep cycle driven by the LinkFound flag.
''' </summary>
Public Class JCLinkMachineSv
    Inherits BaseService(Of OBJ.JCLinkMachine)
    Private Shared _inst As JCLinkMachineSv
    Dim prop As OBJ.JCLinkMachine.lProp = OBJ.JCLinkMachine.Prop

    ''' <summary>
    ''' The update has no filter, so LinkFound becomes False on every link row.
    ''' </summary>
    Public Sub MI_SetAllNotfound()
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Myjoin.AddUpdate(prop.LinkFound, False)
        MyBase.PerformActionQuery(Myjoin.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Update)
        Myjoin = Nothing
    End Sub
    ''' <summary>
    ''' Deletes every row still flagged not found; if it runs right after MI_SetAllNotfound with no
    ''' rows marked found in between, every link is removed.
    ''' </summary>
    Public Sub MI_deleteAllNotfound()
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Myjoin.Where(prop.LinkFound, False)
        MyBase.PerformActionQuery(Myjoin.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Delete)
        Myjoin = Nothing
    End Sub
    ''' <summary>
    ''' Finds the link for a child EGM whose level has the given name and belongs to the controller
    ''' EGM; both filters sit on the joined level.
    ''' </summary>
    Public Function MI_GetFromEgmandController(egm As OBJ.EGM, egmcontroller As OBJ.EGM, levelName As String) As OBJ.JCLinkMachine
        Dim mysql = Me.GetNewJoin
        mysql.Where(prop.EGM_Parent, egm)
        Dim levelj = mysql.InnerJoin(prop.EGMJackpotLevel_Parent)
        levelj.Where(OBJ.EGMJackpotLevel.Prop.LevelName, levelName)
        levelj.Where(OBJ.EGMJackpotLevel.Prop.EGM_Parent, egmcontroller)
        Return MyBase.GetOne(mysql.GetMe)
    End Function
    ''' <summary>
    ''' Matches on the child EGM and the exact controller level object rather than on a level name.
    ''' </summary>
    Public Function Mi_GetFromControlleEJLandChildEGM(controllerejl As DAL.OBJ.EGMJackpotLevel, egmChild As DAL.OBJ.EGM) As OBJ.JCLinkMachine

        Dim mysql = Me.GetNewJoin
        mysql.Where(prop.EGM_Parent, egmChild)
        mysql.Where(prop.EGMJackpotLevel_Parent, controllerejl)

        Return MyBase.GetOne(mysql.GetMe)
    End Function
    Public Shared ReadOnly Property Inst() As JCLinkMachineSv
        Get
            If _inst Is Nothing Then _inst = New JCLinkMachineSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the same unfiltered update as MI_SetAllNotfound.
    ''' </summary>
    Public Sub SetallNotFound()
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Myjoin.AddUpdate(prop.LinkFound, False)
        MyBase.PerformActionQuery(Myjoin.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Update)
        Myjoin = Nothing
    End Sub

    ''' <summary>
    ''' Runs the same delete as MI_deleteAllNotfound.
    ''' </summary>
    Public Sub DeleteallNotFound()
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Myjoin.Where(prop.LinkFound, False)
        MyBase.PerformActionQuery(Myjoin.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Delete)
        Myjoin = Nothing
    End Sub
    ''' <summary>
    ''' Deletes the link rows whose child EGM is the given one; rows that point to levels on that
    ''' EGM are not matched here.
    ''' </summary>
    Public Sub DeletFromEGM(egm As OBJ.EGM)
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Myjoin.Where(prop.EGM_Parent, egm)
        MyBase.PerformActionQuery(Myjoin.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Delete)
        Myjoin = Nothing
    End Sub
    Public Function SampleFunction() As List(Of OBJ.JCLinkMachine)
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(Myjoin.GetMe)
    End Function
    ''' <summary>
    ''' Returns links for the given level with their child EGMs loaded, ordered by the EGM
    ''' electronic id.
    ''' </summary>
    Public Function GetFromEJL(ejl As OBJ.EGMJackpotLevel) As List(Of OBJ.JCLinkMachine)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.InnerJoin(prop.EGM_Parent).OrderAscending(OBJ.EGM.Prop.egmElectronicId)
        mysql.InnerJoin(prop.EGMJackpotLevel_Parent).Where(prop.PrimaryKey, ejl.PrimaryKey)
        Return MyBase.GetListFromQuery(mysql.GetMe)
    End Function
    Public Function GetParents() As List(Of OBJ.JCLinkMachine)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.InnerJoin(prop.EGM_Parent)
        mysql.InnerJoin(prop.EGMJackpotLevel_Parent)
        Return MyBase.GetListFromQuery(mysql.GetMe())
    End Function
    ''' <summary>
    ''' Loads each link's child EGM, its level and that level's controller EGM; every join is inner,
    ''' so links with a missing parent are dropped.
    ''' </summary>
    Public Function GetParentsParents() As List(Of OBJ.JCLinkMachine)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin

        mysql.InnerJoin(prop.EGM_Parent)
        mysql.InnerJoin(prop.EGMJackpotLevel_Parent).InnerJoin(OBJ.EGMJackpotLevel.Prop.EGM_Parent)
        Return MyBase.GetListFromQuery(mysql.GetMe())

    End Function
    ''' <summary>
    ''' Narrows that three-level load to one level number on the controller EGM with primary key
    ''' controlleregmid.
    ''' </summary>
    Public Function ZGetParentsParents(controlleregmid As Integer, level As Integer) As List(Of OBJ.JCLinkMachine)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin

        mysql.InnerJoin(prop.EGM_Parent)
        Dim ejl = mysql.InnerJoin(prop.EGMJackpotLevel_Parent)
        ejl.Where(OBJ.EGMJackpotLevel.Prop.JackpotLevel, level)
        Dim controller = ejl.InnerJoin(OBJ.EGMJackpotLevel.Prop.EGM_Parent)
        controller.Where(OBJ.EGM.Prop.PrimaryKey, controlleregmid)
        Return MyBase.GetListFromQuery(mysql.GetMe())

    End Function

End Class
''' <summary>
''' Queries machine groups per site and type, and creates default groups when a site lacks them.
''' </summary>
Public Class MachineGroupSv
    Inherits BaseService(Of OBJ.MachineGroup)
    Private Shared _inst As MachineGroupSv
    Dim prop As OBJ.MachineGroup.lProp = OBJ.MachineGroup.Prop
    ''' <summary>
    ''' Returns the site's default group of the given type, and if none exists saves and returns a
    ''' new default group; the new group is given no name.
    ''' </summary>
    Public Function MI_GetDefaultForSite(site As OBJ.Site, mtype As NMPApp.MachineTypes) As OBJ.MachineGroup
        Dim mgroup As OBJ.MachineGroup = Nothing
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.IsDefault, True)
        mysql.Where(prop.Site_Parent, site)
        mysql.Where(prop.MachineType, mtype)
        mgroup = MyBase.GetOne(mysql.GetMe)

        mysql = Nothing

        If mgroup Is Nothing Then
            mgroup = New OBJ.MachineGroup
            mgroup.Site_Parent = site
            mgroup.MachineType = mtype
            mgroup.IsDefault = True
            Me.SaveObject(mgroup)
        End If

        Return mgroup
    End Function
    Public Shared ReadOnly Property Inst() As MachineGroupSv
        Get
            If _inst Is Nothing Then _inst = New MachineGroupSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Matches on site and type only, so a non-default group can be returned.
    ''' </summary>
    Public Function GetfromSiteType(site As OBJ.Site, mchtype As NMPApp.MachineTypes) As OBJ.MachineGroup
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.Site_Parent, site)
        mysql.Where(prop.MachineType, mchtype)
        Return MyBase.GetOne(mysql.GetMe())
    End Function


    Public Function SampleFunction() As List(Of OBJ.MachineGroup)
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(Myjoin.GetMe)

    End Function
    Public Function GetNullNames() As List(Of OBJ.MachineGroup)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where("GroupName is null")
        Return MyBase.GetListFromQuery(mysql.GetMe)


    End Function
    Public Function GetDefaultNonNullNames() As List(Of OBJ.MachineGroup)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where("GroupName is not null")
        mysql.Where(prop.IsDefault, True)
        Return MyBase.GetListFromQuery(mysql.GetMe)


    End Function

    ''' <summary>
    ''' Loads every group at the site, default or not, and adds the missing standard types; a site
    ''' that already has any group of a type gets no new group of it.
    ''' </summary>
    Public Sub ZBuildDefaultForNewSite(site As OBJ.Site)
        Dim lst As List(Of OBJ.MachineGroup) = zGetDefualtMGForSite(site)
        If lst Is Nothing Then
            lst = New List(Of OBJ.MachineGroup)
        End If
        BuildDefaultgroups(lst, site)
    End Sub
    Public Function zGetDefualtMGForSite(site As OBJ.Site)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.Site_Parent, site)
        Return MyBase.GetListFromQuery(mysql.GetMe)
    End Function
    ''' <summary>
    ''' Tries in turn the site's default group of the type, then any group of the type, and only
    ''' when both miss saves a new non-default group.
    ''' </summary>
    Public Function ZGetDefaultMachineGroup(site As OBJ.Site, mtype As NMPApp.MachineTypes) As OBJ.MachineGroup

        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.InnerJoin(prop.Site_Parent).Where(prop.PrimaryKey, site.PrimaryKey)
        mysql.Where(prop.IsDefault, True)
        mysql.Where(prop.MachineType, mtype)
        Dim s = MyBase.GetOne(mysql.GetMe)
        If s Is Nothing Then
            Dim sub2 As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
            sub2.InnerJoin(prop.Site_Parent).Where(prop.PrimaryKey, site.PrimaryKey)
            sub2.Where(prop.MachineType, mtype)
            s = MyBase.GetOne(sub2.GetMe)
            If s Is Nothing Then
                s = New OBJ.MachineGroup
                s.MachineType = mtype
                s.Site_Parent = site
                ' The name is GetStartorfirstword applied to the site name followed directly by
                ' the enum name, with no space, for example the word then "EGM".
                s.Name = site.SiteName.GetStartorfirstword & mtype.ToString
                Me.SaveObject(s)
            End If
            sub2 = Nothing
        End If
        mysql = Nothing
        Return s
    End Function
    Public Function ZBuildGetDefaultGroups() As List(Of OBJ.MachineGroup)
        Dim sql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sql.InnerJoin(prop.Site_Parent)
        sql.Where(prop.IsDefault, True)
        Return MyBase.GetListFromQuery(sql.GetMe)
    End Function
    ''' <summary>
    ''' Compares only the machine type, so default and non-default groups count alike.
    ''' </summary>
    Private Function ContainsType(mt As NMPApp.MachineTypes, lst As List(Of DAL.OBJ.MachineGroup)) As Boolean
        For Each mg In lst
            If mg.MachineType = mt Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Ensures the list has an EGM, an MGTM and a LinkedController group; for a list holding only
    ''' an EGM group, it creates and saves the MGTM and Link Controller defaults.
    ''' </summary>
    Private Sub BuildDefaultgroups(lst As List(Of DAL.OBJ.MachineGroup), Site As DAL.OBJ.Site)
        ' The site name is shortened once and reused as the prefix of all three new group names.
        Dim sname As String = Site.SiteName.GetStartorfirstword()
        If Not ContainsType(NMPApp.MachineTypes.EGM, lst) Then
            Dim mg As New DAL.OBJ.MachineGroup With {.Name = sname & " EGM", .MachineType = NMPApp.MachineTypes.EGM, .IsDefault = True, .Site_Parent = Site}
            ' Each new group is also added to the list, so the caller's list shows the complete
            ' set afterwards.
            lst.Add(mg)
            Me.SaveObject(mg)
        End If
        If Not ContainsType(NMPApp.MachineTypes.MGTM, lst) Then
            Dim mg As New DAL.OBJ.MachineGroup With {.Name = sname & " MGTM", .MachineType = NMPApp.MachineTypes.MGTM, .IsDefault = True, .Site_Parent = Site}
            lst.Add(mg)
            Me.SaveObject(mg)
        End If
        If Not ContainsType(NMPApp.MachineTypes.LinkedController, lst) Then
            Dim mg As New DAL.OBJ.MachineGroup With {.Name = sname & " Link Controller", .MachineType = NMPApp.MachineTypes.LinkedController, .IsDefault = True, .Site_Parent = Site}
            lst.Add(mg)
            Me.SaveObject(mg)
        End If

    End Sub
    Public Function ZGetSiteMGS(site As OBJ.Site) As List(Of OBJ.MachineGroup)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.Site_Parent, site)
        Return MyBase.GetListFromQuery(mysql.GetMe)
    End Function
    Public Function ZGetBysite() As List(Of OBJ.MachineGroup)
        Dim sql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sql.InnerJoin(prop.Site_Parent).OrderAscending(OBJ.Site.Prop.SiteName)
        Return MyBase.GetListFromQuery(sql.GetMe)
    End Function
    Public Function ZGetNonDefault() As List(Of OBJ.MachineGroup)
        Dim sql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sql.Where(prop.IsDefault, False)
        sql.InnerJoin(prop.Site_Parent)

        Return MyBase.GetListFromQuery(sql.GetMe)
    End Function
    ''' <summary>
    ''' Deletes every group at the site in one statement; Sitesv.Delete calls this after removing
    ''' the site.
    ''' </summary>
    Public Sub ZDeleteFromSite(site As OBJ.Site)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.Site_Parent, site)
        MyBase.PerformActionQuery(mysql.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Delete)
        mysql = Nothing
    End Sub

    Public Function ZGetFromSite(site As OBJ.Site) As List(Of OBJ.MachineGroup)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(prop.Site_Parent, site)
        mysql.OrderAscending(prop.GroupName)
        Return Me.GetListFromQuery(mysql.GetMe)
    End Function

End Class

''' <summary>
''' Queries sites and guards site deletion, removing the site's machine groups along with the site.
''' </summary>
Public Class Sitesv
    Inherits BaseService(Of OBJ.Site)

    Private Shared _inst As Sitesv
    Dim prop As OBJ.Site.lProp = OBJ.Site.Prop
    ''' <summary>
    ''' Returns one site for the venue id; it builds the same query as ZGetByVenueid.
    ''' </summary>
    Public Function MI_GetForVenueid(venueid As String) As OBJ.Site
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.Where(OBJ.Site.Prop.VenueId, venueid)
        Return MyBase.GetOne(mysql.GetMe)
    End Function

    Public Shared ReadOnly Property Inst() As Sitesv
        Get
            If _inst Is Nothing Then _inst = New Sitesv
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Fetches the sites whose primary keys appear in lstpk in a single IN query.
    ''' </summary>
    Public Function GetsiteList(lstpk As List(Of Integer)) As List(Of OBJ.Site)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.WhereIn(prop.PrimaryKey, lstpk)
        Return MyBase.GetListFromQuery(mysql.GetMe)
    End Function
    ''' <summary>
    ''' True when at least one site has a ticketing import type other than None.
    ''' </summary>
    Public Function HasTicketingImports() As Boolean
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.WhereNotEqual(prop.TicketingImport, NMPApp.Tickets.TicketImportTypes.None)
        If MyBase.GetListFromQuery(mysql.GetMe).Count > 0 Then
            Return True
        End If
        mysql = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Prefers the first site with a non-empty CherryCheckVenueId, otherwise the first site; with
    ''' no sites the function reaches its end and returns Nothing.
    ''' </summary>
    Public Function ZGetCherryCheckSite() As OBJ.Site

        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Dim lst = MyBase.GetListFromQuery(mysql.GetMe)
        For Each site In lst
            ' In Visual Basic a Nothing string compares equal to "", so sites without a value are
            ' skipped too.
            If site.CherryCheckVenueId <> "" Then Return site
        Next
        If lst.Count > 0 Then

            Return lst(0)
        End If
        mysql = Nothing

    End Function
    Public Function SitesByname() As List(Of OBJ.Site)
        Dim mysql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        mysql.OrderAscending(prop.SiteName)
        Return MyBase.GetListFromQuery(mysql.GetMe)
    End Function
    ''' <summary>
    ''' Caches the full site list for HasMultipleSites.
    ''' </summary>
    Private _siteList As List(Of OBJ.Site)
    ''' <summary>
    ''' The list is loaded on the first read and never refreshed, so later reads reflect the site
    ''' count at that moment.
    ''' </summary>
    Public ReadOnly Property HasMultipleSites As Boolean
        Get
            If _siteList Is Nothing Then _siteList = Sitesv.Inst.Getall
            Return _siteList.Count > 1
        End Get
    End Property
    Public Function SampleFunction() As List(Of OBJ.Site)
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(Myjoin.GetMe)
    End Function
    ''' <summary>
    ''' Refuses deletion while any EGM refers to the site; serr is set only when False is returned.
    ''' </summary>
    Public Function AllowDelete(site As OBJ.Site, ByRef serr As String) As Boolean

        If EGMSv.Inst.ZHasSite(site) Then
            serr = "There are EGMs associated with this site you must delete them first"
            Return False
        End If
        Return True

    End Function
    ''' <summary>
    ''' New and existing sites are both saved through the base service.
    ''' </summary>
    Public Overrides Function SaveObject(obj As OBJ.Site) As Boolean
        If obj.IsNew Then
            Return MyBase.SaveObject(obj)
        Else
            Return MyBase.SaveObject(obj)
        End If

    End Function

    ''' <summary>
    ''' The site's machine groups are deleted whatever the base delete returns, and the base result
    ''' is what the caller gets.
    ''' </summary>
    Public Overrides Function Delete(site As OBJ.Site) As Boolean
        Dim f As Boolean = MyBase.Delete(site)
        MachineGroupSv.Inst.ZDeleteFromSite(site)
        Return f
    End Function
    Public Function ZGetByVenueid(venueid As String) As OBJ.Site
        Dim sql As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sql.Where(prop.VenueId, venueid)
        Return GetOne(sql.GetMe)

    End Function
End Class


''' <summary>
''' Provides the shared service for LastMeterValJoin rows, with no queries beyond the unfiltered
''' list.
''' </summary>
Public Class LastMeterValJoinSv
    Inherits BaseService(Of OBJ.LastMeterValJoin)
    Private Shared _inst As LastMeterValJoinSv
    Dim prop As OBJ.LastMeterValJoin.lProp = OBJ.LastMeterValJoin.Prop
    Public Shared ReadOnly Property Inst() As LastMeterValJoinSv
        Get
            If _inst Is Nothing Then _inst = New LastMeterValJoinSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub
    Public Function SampleFunction() As List(Of OBJ.LastMeterValJoin)
        Dim Myjoin As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(Myjoin.GetMe)
    End Function
End Class
End Namespace
