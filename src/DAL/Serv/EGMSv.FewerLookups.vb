' Singleton data service for EGM records. Each query method takes a fresh JoinInfo from GetNewJoin
' and adds joins to the machine group and site parents, filters and ordering. It then runs the
' query through the BaseService helpers GetOne, GetListFromQuery, GetHashTableFromQuery or
' PerformActionQuery. Generic overloads constrained to EGM with New let callers read the same rows
' as an EGM subtype. The AddToGetAll override gives the base get-all query both parent joins, and
' DeletFromallTables clears dependent rows in other services before deleting the EGM itself.
Imports SQLLib

Namespace Serv
Public Class EGMSv
    Inherits BaseService(Of OBJ.EGM)

    Private Shared _inst As EGMSv
    Dim prop As OBJ.EGM.lProp = OBJ.EGM.Prop

    ''' <summary>
    ''' Lazily creates the single instance; the private constructor leaves Inst as the only way to
    ''' get one.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As EGMSv
        Get
            If _inst Is Nothing Then
                _inst = New EGMSv
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub

    Public Function GetSiteParent(ByVal egm As OBJ.EGM) As OBJ.Site
        Dim site As OBJ.Site
        Return site

    End Function

    ''' <summary>
    ''' Because both joins are inner joins, an EGM lacking a machine group or a site is not found,
    ''' even when its MachineID matches.
    ''' </summary>
    Public Function GetFromMachineId(Of t As {OBJ.EGM, New})(ByVal machineid As String) As t
        Dim sdata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        sdata.InnerJoin(prop.MachineGroup_Parent)
        sdata.InnerJoin(prop.Site_Parent)

        sdata.Where(prop.MachineID, machineid)
        Return CType(Me.GetOne(sdata.GetMe), t)
    End Function

    ''' <summary>
    ''' Dependent rows are removed through each related service before the EGM itself, so the EGM
    ''' row goes last. The first exception stops the sequence and its message goes into serr.
    ''' Deletes already made are not undone here, and serr is left untouched on success, so callers
    ''' should clear it first.
    ''' </summary>
    Public Sub DeletFromallTables(ByVal egm As OBJ.EGM, ByRef serr As String)
        Try
            AlertDataSv.Inst.DeletFromEGM(egm)
            EGMJackpotLevelSv.Inst.DeletFromEGM(egm)
            EGMLinkSv.Inst.DeletFromEGM(egm)
            JCLinkMachineSv.Inst.DeletFromEGM(egm)
            LastMeterValSv.Inst.DeletFromEGM(egm)
            LinkSv.Inst.DeletFromEGM(egm)
            MemberDataSv.Inst.DeletFromEGM(egm)
            MemberSessionSv.Inst.DeletFromEGM(egm)
            PMMachineInfoSv.Inst.DeletFromEGM(egm)
            PMWatchDataSv.Inst.DeletFromEGM(egm)
            SessionSv.Inst.DeletFromEGM(egm)
            WGDSv.Inst.DeletFromEGM(egm)
            Inst.Delete(egm)
        Catch ex As Exception
            serr = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The VenueId filter applies to the joined site table, and the results run newest updatedTime
    ''' first.
    ''' </summary>
    Public Function GetFromVenueid(Of t As {OBJ.EGM, New})(ByVal venueid As String) As List(Of t)
        Dim sdata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        sdata.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)
        sdata.OrderDescending(prop.updatedTime)
        Return Me.GetListFromQuery(Of t)(sdata.GetMe)
    End Function

    ''' <summary>
    ''' Applies the same venue filter plus a MachineID filter, and reduces the result to a single
    ''' EGM.
    ''' </summary>
    Public Function GetByVenueidMachineId(Of t As {OBJ.EGM, New})(ByVal venueid As String, ByVal machineid As String) As t
        Dim sdata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        sdata.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)
        sdata.where(prop.MachineID, machineid)
        sdata.OrderDescending(prop.updatedTime)
        Return Me.GetOne(sdata.GetMe)
    End Function

    Public Function Orderupdatedesc(Of t As {OBJ.EGM, New})() As List(Of t)
        Dim sdata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        sdata.OrderDescending(prop.updatedTime)
        Return Me.GetListFromQuery(sdata.GetMe)
    End Function

    ''' <summary>
    ''' Unlike ZGetInner, this joins the site through the machine group's Site_Parent, so each EGM
    ''' is matched to the site of its group.
    ''' </summary>
    Public Overrides Function GetAllHashTable() As Hashtable
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.InnerJoin(prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)


        Return Me.GetHashTableFromQuery(sqlData.GetMe)
    End Function

    Public Function ZVenueIdGmId(Of T As {OBJ.EGM, New})(ByVal venueid As String, ByVal gmid As String) As T
        Dim sqlData As SqlObject.JoinInfo(Of T) = GetNewJoin(Of T)()

        sqlData.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)

        sqlData.Where(prop.egmElectronicId, gmid)

        Return Me.GetOne(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' Moves every EGM in mg to newMachinegroup with one update query, rather than loading and
    ''' saving each row.
    ''' </summary>
    Public Sub UpdateMachineGroups(ByVal mg As OBJ.MachineGroup, ByVal newMachinegroup As OBJ.MachineGroup)

        Dim sdata As SqlObject.JoinInfo = GetNewJoin()
        sdata.Where(prop.MachineGroup_Parent, mg)
        sdata.AddUpdate(prop.MachineGroup_Parent, newMachinegroup)
        Me.PerformActionQuery(sdata.GetMe, SqlObject.JoinInfo.queryTypes.update)
        sdata = Nothing

    End Sub

    Public Overrides Function SaveObject(ByVal obj As OBJ.EGM) As Boolean
        Return MyBase.SaveObject(obj)
    End Function

    ''' <summary>
    ''' Raw filters select EGMs that have neither an update time nor an import file time, skipping
    ''' the JPPort machine type.
    ''' </summary>
    Public Function ZGetnullupdatTime() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()
        sqlData.where("updatedTime is null")
        sqlData.where("LastImportFileTime is null")
        sqlData.WhereNotEqual(prop.MachineType, NMPApp.MachineTypes.JPPort)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' Both times must be earlier than updatetime. For example, a noon cutoff excludes an EGM
    ''' updated at 09:00 but imported at 13:00.
    ''' </summary>
    Public Function ZGetBefore(ByVal updatetime As Date) As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()
        sqlData.WhereLess(prop.updatedTime, updatetime)
        sqlData.WhereLess(prop.LastImportFileTime, updatetime)
        sqlData.WhereNotEqual(prop.MachineType, NMPApp.MachineTypes.JPPort)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    Public Function ZGetInner() As Hashtable
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent)

        Return Me.GetHashTableFromQuery(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' Looks up one EGM by primary key, and returns it only if it has both a machine group and a
    ''' site, because both joins are inner joins.
    ''' </summary>
    Public Function ZGetoneFrompk(Of t As {OBJ.EGM, New})(ByVal pk As Integer) As t
        Dim sqlData As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()

        sqlData.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent)

        sqlData.Where(prop.PrimaryKey, pk)
        sqlData.OrderAscending(prop.updatedTime)
        Return Me.GetOne(sqlData.GetMe)
    End Function

    Public Function ZGetFromMachineId(Of t As {OBJ.EGM, New})(ByVal machineid As String) As List(Of t)
        Dim sqlData As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()

        sqlData.InnerJoin(prop.MachineGroup_Parent)
        sqlData.InnerJoin(prop.Site_Parent)

        sqlData.Where(prop.MachineID, machineid)
        sqlData.OrderAscending(prop.updatedTime)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' No filter is applied, so every EGM with both parents comes back ordered by updatedTime,
    ''' newest first when Orderdesc is True.
    ''' </summary>
    Public Function ZGetByMachineIds(Of t As {OBJ.EGM, New})(Optional ByVal Orderdesc As Boolean = False) As List(Of t)
        Dim sqlData As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()

        sqlData.InnerJoin(prop.MachineGroup_Parent)
        sqlData.InnerJoin(prop.Site_Parent)
        If Orderdesc Then
            sqlData.OrderDescending(prop.updatedTime)
        Else
            sqlData.OrderAscending(prop.updatedTime)
        End If

        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    Public Function ZGetBySiteGmId(Of t As {OBJ.EGM, New})(ByVal site As OBJ.Site, ByVal gmid As String) As t
        Dim sqlData As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()

        sqlData.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(prop.PrimaryKey, site.PrimaryKey)

        sqlData.Where(prop.egmElectronicId, gmid)

        Return Me.GetOne(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' Selects EGMs with an empty MachineID, a LastImportFileTime equal to 1 January 1900, and
    ''' HasData null or zero. The outer join keeps EGMs without a machine group. The raw HasData
    ''' condition carries its own parentheses, so its OR stays grouped when combined with the other
    ''' filters.
    ''' </summary>
    Public Function ZImportFileEmptydateHasDataNotSet() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.OrderAscending(prop.PrimaryKey)
        sqlData.Where(prop.MachineID, "")
        sqlData.Where(prop.LastImportFileTime, #1/1/1900#)
        sqlData.Where("(HasData IS NULL) OR (HasData = 0)")
        sqlData.OuterJoin(prop.MachineGroup_Parent)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' Non-generic copy of the generic ZGetFromMachineId for callers that want plain EGM objects,
    ''' with the same joins and ascending updatedTime order.
    ''' </summary>
    Public Function ZGetFromMachineId(ByVal machineid As String) As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.InnerJoin(prop.MachineGroup_Parent)
        sqlData.InnerJoin(prop.Site_Parent)

        sqlData.Where(prop.MachineID, machineid)
        sqlData.OrderAscending(prop.updatedTime)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' Finds EGMs with no GameType whose MachineType in alias tb2 is not 3. The raw text is
    ''' appended to the column name taken from prop.GameType.
    ''' </summary>
    Public Function ZGetUnlinked() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.Where(prop.GameType + " is null and tb2.MachineType <> 3")
        sqlData.InnerJoin(prop.MachineGroup_Parent)

        Return Me.GetListFromQuery(sqlData.GetMe)

    End Function

    Public Function ZGetFromGMIDvenued(ByVal gmid As String, ByVal venueid As String) As OBJ.EGM
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.Where(prop.egmElectronicId, gmid)
        sqlData.InnerJoin(prop.MachineGroup_Parent)
        sqlData.InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)
        Return Me.GetOne(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' Outer joins keep EGMs that have no machine group or no site, so this returns every EGM with
    ''' whatever parents exist.
    ''' </summary>
    Public Function ZGetwithsite() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.OuterJoin(prop.MachineGroup_Parent)
        sqlData.OuterJoin(prop.Site_Parent)
        Return Me.GetListFromQuery(sqlData.GetMe)

    End Function

    ''' <summary>
    ''' Assigns Site_Id to every EGM whose Site_ID is null. The where clause is part of the raw
    ''' update text, and because Site_Id is an Integer, only a number is embedded.
    ''' </summary>
    Public Sub ZFixSites(ByVal Site_Id As Integer)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.AddUpdate("Site_Id = " & Site_Id & " where Site_ID Is NULL")
        Me.PerformActionQuery(sqlData.GetMe, SqlObject.JoinInfo.queryTypes.update)
        sqlData = Nothing
    End Sub

    ''' <summary>
    ''' Existence check: True when at least one EGM has the given site as its parent.
    ''' </summary>
    Public Function ZHasSite(ByVal site As OBJ.Site) As Boolean
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()
        sqlData.Where(prop.Site_Parent, site)
        Return GetOne(sqlData.GetMe) IsNot Nothing

    End Function

    ''' <summary>
    ''' Joins only the site, so an EGM without a machine group still appears as long as it has a
    ''' site.
    ''' </summary>
    Public Function ZGetSitesHT() As Hashtable
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()
        sqlData.InnerJoin(prop.Site_Parent)
        Return GetHashTableFromQuery(sqlData.GetMe)

    End Function

    ''' <summary>
    ''' The outer site join returns the EGM for pk even when that EGM has no site.
    ''' </summary>
    Public Function ZGetSiteparent(ByVal pk As Integer) As OBJ.EGM
        Dim sdata As SqlObject.JoinInfo = Me.GetNewJoin()
        sdata.OuterJoin(prop.Site_Parent)
        sdata.Where(prop.PrimaryKey, pk)
        Dim egm As OBJ.EGM = Me.GetOne(sdata.GetMe)
        Return egm
    End Function

    Public Function GetByElectronicid() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.InnerJoin(prop.MachineGroup_Parent)
        sqlData.InnerJoin(prop.Site_Parent)
        sqlData.OrderAscending(prop.egmElectronicId)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function



    Public Function GetByMachineId() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.InnerJoin(prop.MachineGroup_Parent)
        sqlData.InnerJoin(prop.Site_Parent)
        sqlData.OrderAscending(prop.MachineID)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    Public Function GetParents(Of t As {OBJ.EGM, New})() As List(Of t)
        Dim sqlData As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)
        sqlData.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent)
        sqlData.InnerJoin(prop.Site_Parent)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function


    ''' <summary>
    ''' Adds both parent joins to the base get-all query, so the rows it returns carry their machine
    ''' group and site.
    ''' </summary>
    Protected Overrides Sub AddToGetAll(ByVal sqldata As SqlObject.JoinInfo)
        With sqldata
            .InnerJoin(prop.MachineGroup_Parent)
            .InnerJoin(prop.Site_Parent)
        End With


    End Sub

    Public Function ZGetOuterMGParent() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.OuterJoin(prop.MachineGroup_Parent)
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    Public Function ZGetinnerParents() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.InnerJoin(prop.MachineGroup_Parent)
        sqlData.InnerJoin(prop.Site_Parent)
        Return Me.GetListFromQuery(sqlData.GetMe)

    End Function

    Public Overrides Function Getall() As List(Of OBJ.EGM)
        Return MyBase.Getall()
    End Function


    ''' <summary>
    ''' Returns one EGM of the jcp machine type; the outer join means it need not belong to a
    ''' machine group.
    ''' </summary>
    Public Function ZGetFirstEGMType() As OBJ.EGM
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()
        sqlData.OuterJoin(prop.MachineGroup_Parent).where(prop.MachineType, NMPApp.MachineTypes.jcp)

        Return Me.GetOne(sqlData.GetMe)
    End Function

    Public Function ZGetEgmparentsOuter() As List(Of OBJ.EGM)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()

        sqlData.OuterJoin(prop.MachineGroup_Parent)
        sqlData.OuterJoin(prop.Site_Parent)
        Return Me.GetListFromQuery(sqlData.GetMe)

    End Function

    ''' <summary>
    ''' Existence check: True when at least one EGM belongs to mg.
    ''' </summary>
    Public Function ZHasMachines(ByVal mg As OBJ.MachineGroup) As Boolean
        Dim sqldata As SqlObject.JoinInfo = GetNewJoin()
        sqldata.Where(prop.MachineGroup_Parent, mg)
        Return GetOne(sqldata.GetMe) IsNot Nothing
    End Function

    ''' <summary>
    ''' Returns one EGM whose Site_Parent is the given site and which also has a machine group.
    ''' </summary>
    Public Function GetFirstEGM(ByVal site As OBJ.Site) As OBJ.EGM
        Dim sqldata As SqlObject.JoinInfo = GetNewJoin()
        sqldata.InnerJoin(prop.MachineGroup_Parent)
        sqldata.Where(prop.Site_Parent, site)
        sqldata.InnerJoin(prop.Site_Parent)
        Return GetOne(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' Takes the largest egmElectronicId over all EGMs and adds 195: ids 100 and 250 give 445, and
    ''' no EGMs at all gives 195. Every id must convert with CLng or the conversion throws, and the
    ''' Long result is returned as a String.
    ''' </summary>
    Public Function GetUnknownEGMId(ByVal site As OBJ.Site) As String
        Dim lgm As Long
        Dim sqldata As SqlObject.JoinInfo = GetNewJoin()
        sqldata.OrderAscending(prop.egmElectronicId)
        For Each egm As OBJ.EGM In GetListFromQuery(sqldata.GetMe)
            lgm = Math.Max(lgm, CLng(egm.egmElectronicId))
        Next
        lgm += 195
        Return lgm
    End Function

    ''' <summary>
    ''' Walks EGMs in primary key order. Passing Nothing gives the first EGM with a site, and
    ''' otherwise the next one with a higher key, so feeding each result back in visits every EGM
    ''' that has a site.
    ''' </summary>
    Public Function zGetNextEGm(ByVal egm As OBJ.EGM) As OBJ.EGM
        Dim sdata As SqlObject.JoinInfo = GetNewJoin()
        sdata.OrderAscending(prop.PrimaryKey)
        If egm IsNot Nothing Then sdata.WhereGreater(prop.PrimaryKey, egm.PrimaryKey)
        sdata.InnerJoin(prop.Site_Parent)
        Return GetOne(sdata.GetMe)

    End Function

    Public Function zGetByMachineid() As List(Of OBJ.EGM)
        Dim sdata As SqlObject.JoinInfo = GetNewJoin()
        sdata.OrderAscending(prop.MachineID)
        sdata.InnerJoin(prop.Site_Parent)
        Return GetListFromQuery(sdata.GetMe)
    End Function

    ''' <summary>
    ''' Lists EGMs that have a site and a non-empty MachineID, excluding the JPPort type, ordered by
    ''' MachineID.
    ''' </summary>
    Public Function zGetNonJackpotByMachineid() As List(Of OBJ.EGM)
        Dim sdata As SqlObject.JoinInfo = GetNewJoin()
        sdata.OrderAscending(prop.MachineID)
        sdata.WhereNotEqual(prop.MachineID, "")
        sdata.WhereNotEqual(prop.MachineType, NMPApp.MachineTypes.JPPort)
        sdata.InnerJoin(prop.Site_Parent)
        Return GetListFromQuery(sdata.GetMe)
    End Function

    ''' <summary>
    ''' The first lookup goes through the machine group join. The fallback drops that join and
    ''' filters on Site_Parent directly, so an EGM with no machine group can still match.
    ''' </summary>
    Public Function MI_GetFromSiteandGMID(ByVal site As OBJ.Site, ByVal gmid As String) As OBJ.EGM
        'Acting like the imports is done on the parent objects ,Example is Sitename  not variation name
        Dim egm As OBJ.EGM
        Dim sdata As SqlObject.JoinInfo = GetNewJoin()
        sdata.Where(prop.egmElectronicId, gmid)
        sdata.InnerJoin(prop.MachineGroup_Parent).Where(prop.Site_Parent, site)
        egm = GetOne(sdata.GetMe)

        sdata = Nothing
        If egm Is Nothing Then
            sdata = GetNewJoin()
            sdata.Where(prop.egmElectronicId, gmid)
            sdata.Where(prop.Site_Parent, site)
            egm = GetOne(sdata.GetMe)
            sdata = Nothing
        End If

        Return egm
    End Function

End Class
End Namespace
