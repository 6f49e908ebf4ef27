' Data access for EGM records, built on BaseService with one lazily created instance reached
' through Inst. Each query method gets a join from GetNewJoin, adds joins to the machine group and
' site parents plus filters and ordering by way of prop, and hands the result of GetMe to GetOne,
' GetListFromQuery or GetHashTableFromQuery. The generic methods let callers get rows back as any
' type derived from OBJ.EGM. DeletFromallTables works with the other services' Inst singletons,
' which clear rows tied to an EGM before the EGM row itself is deleted.
Namespace Serv
Public Class EGMSv
    Inherits BaseService(Of DAL.OBJ.EGM)

#Region "Singleton"
    ''' <summary>
    ''' Set by the first read of Inst and returned by every later read; the private constructor
    ''' means no other code can make a second instance.
    ''' </summary>
    Private Shared _inst As EGMSv
    ''' <summary>
    ''' Column and join descriptors for EGM, used by every query below to name fields and parent
    ''' relations.
    ''' </summary>
    Private prop As OBJ.EGM.lProp = DAL.OBJ.EGM.Prop
    Public Shared ReadOnly Property Inst As EGMSv
        Get
            If _inst Is Nothing Then _inst = New EGMSv
            Return _inst
        End Get
    End Property
    Private Sub New()
    End Sub
#End Region
#Region "Functions"
    Public Function GetSiteParent(egm As OBJ.EGM) As OBJ.Site
    End Function


    ''' <summary>
    ''' Loads one EGM by primary key with its machine group and site joined, as type t.
    ''' </summary>
    Public Function GetwithParent(Of t As {OBJ.EGM, New})(egmid As Integer) As t
        Dim Obj = GetNewJoin(Of t)()
        Obj.InnerJoin(prop.MachineGroup_Parent)
        Obj.InnerJoin(prop.Site_Parent)
        Obj.Where(prop.PrimaryKey, egmid)
        Return GetOne(Obj.GetMe)
    End Function
    Public Function GetFromMachineId(Of t As {OBJ.EGM, New})(machineid As String) As t
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent)
        itm.Where(prop.MachineID, machineid)
        Return GetOne(itm.GetMe)
    End Function
    ''' <summary>
    ''' Each related service clears its rows for this EGM, and only then is the EGM row deleted. Any
    ''' exception stops the remaining calls and only its message is written to serr; serr is not
    ''' assigned when every call succeeds.
    ''' </summary>
    Public Sub DeletFromallTables(egm As OBJ.EGM, ByRef serr As String)
        Try

            AlertDataSv.Inst.DeletFromEGM(egm)
            EGMJackpotLevelSv.Inst.DeletFromEGM(egm)
            EGMLinkSv.Inst.DeletFromEGM(egm)
            JCLinkMachineSv.Inst.DeletFromEGM(egm)
            LastMeterValSv.Inst.DeletFromEGM(egm)
            LinkSv.Inst.DeletFromEGM(egm)
            MemberDataSv.Inst.DeletFromEGM(egm)
            MemberSessionSv.Inst.DeletFromEGM(egm)
            'pmi data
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
    ''' Matches on the site's VenueId, reached through the group-then-site join chain, and puts the
    ''' most recently updated EGMs first.
    ''' </summary>
    Public Function GetFromVenueid(Of t As {OBJ.EGM, New})(venueid As String) As List(Of t)
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)
        itm.OrderDescending(prop.updatedTime)
        Return GetListFromQuery(Of t)(itm.GetMe)
    End Function
    ''' <summary>
    ''' When a venue holds more than one EGM with this machine id, the descending updatedTime order
    ''' puts the newest match first for GetOne.
    ''' </summary>
    Public Function GetByVenueidMachineId(Of t As {OBJ.EGM, New})(venueid As String, machineid As String) As t
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)
        itm.Where(prop.MachineID, machineid)
        itm.OrderDescending(prop.updatedTime)
        Return GetOne(itm.GetMe)
    End Function
    Public Function Orderupdatedesc(Of t As {OBJ.EGM, New})() As List(Of t)
        Dim Obj = GetNewJoin(Of t)()
        Obj.OrderDescending(prop.updatedTime)
        Return GetListFromQuery(Obj.GetMe)
    End Function
    ''' <summary>
    ''' Unlike the other queries, the site join here goes through the machine group's Site_Parent
    ''' property rather than the EGM's own.
    ''' </summary>
    Public Overrides Function GetAllHashTable() As Hashtable
        Dim ds = GetNewJoin()

        ds.InnerJoin(prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)
        Return GetHashTableFromQuery(ds.GetMe)
    End Function
    ''' <summary>
    ''' Same filter and order as GetByVenueidMachineId, but with no parent joins and no venue
    ''' restriction.
    ''' </summary>
    Public Function GetEGMFromMachine(Of t As {OBJ.EGM, New})(machineid As String) As t
        Dim itm = GetNewJoin(Of t)()
        itm.Where(prop.MachineID, machineid)
        itm.OrderDescending(prop.updatedTime)
        Return GetOne(itm.GetMe)
    End Function
    Public Function GetEGMPKFromMachine(Of t As {OBJ.EGM, New})(machineid As String) As t
        Dim itm = GetNewJoin(Of t)()
        itm.Where(prop.MachineID, machineid)
        itm.OrderDescending(prop.updatedTime)
        Return GetOne(itm.GetMe)
    End Function
    ''' <summary>
    ''' Finds an EGM by machine id within the site whose IpAddress matches.
    ''' </summary>
    Public Function GetEGMFromMIdIP(Of t As {OBJ.EGM, New})(machineid As String, ipaddress As String) As t
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.IpAddress, ipaddress)
        itm.Where(prop.MachineID, machineid)
        Return GetOne(itm.GetMe)
    End Function
    Public Function GetegmFromMachineIdAndVenueid(Of t As {OBJ.EGM, New})(machineid As String, venueid As String) As t
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)
        itm.Where(prop.MachineID, machineid)
        Return GetOne(itm.GetMe)
    End Function
    ''' <summary>
    ''' Matches the electronic id rather than the machine id, within the given venue.
    ''' </summary>
    Public Function ZVenueIdGmId(Of t As {OBJ.EGM, New})(venueid As String, gmid As String) As t
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)
        itm.Where(prop.egmElectronicId, gmid)
        Return GetOne(itm.GetMe)
    End Function
    ''' <summary>
    ''' Moves every EGM pointing at mg over to newMachinegroup with a single UPDATE; for example, if
    ''' three EGMs belong to group A, after UpdateMachineGroups(A, B) all three belong to B.
    ''' </summary>
    Public Sub UpdateMachineGroups(mg As OBJ.MachineGroup, newMachinegroup As OBJ.MachineGroup)
        Dim ji = Me.GetNewJoin
        ji.Where(prop.MachineGroup_Parent, mg)
        ji.AddUpdate(prop.MachineGroup_Parent, newMachinegroup)
        Me.PerformActionQuery(ji.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Update)
        ji = Nothing
    End Sub
    Public Overloads Overrides Function SaveObject(obj As OBJ.EGM) As Boolean
        Return MyBase.SaveObject(obj)
    End Function
    ''' <summary>
    ''' Raw SQL conditions: both timestamps must be null, and EGMs of the _NonJackpot machine type
    ''' are left out.
    ''' </summary>
    Public Function ZGetnullupdatTime() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        itm.Where("updatedTime is null")
        itm.Where("LastImportFileTime is null")
        itm.WhereNotEqual(prop.MachineType, NMPApp.MachineTypes._NonJackpot)
        Return GetListFromQuery(itm.GetMe)
    End Function
    ''' <summary>
    ''' Both timestamps must be earlier than updatetime. Under SQL, a row where either one is null
    ''' fails the comparison and is left out; rows with both null are what ZGetnullupdatTime
    ''' returns.
    ''' </summary>
    Public Function ZGetBefore(updatetime As Date) As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        itm.WhereLess(prop.updatedTime, updatetime)
        itm.WhereLess(prop.LastImportFileTime, updatetime)
        itm.WhereNotEqual(prop.MachineType, NMPApp.MachineTypes._NonJackpot)
        Return GetListFromQuery(itm.GetMe)
    End Function
    Public Function ZGetInner() As Hashtable
        Dim itm = GetNewJoin()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent)
        Return GetHashTableFromQuery(itm.GetMe)
    End Function
    Public Function ZGetoneFrompk(Of t As {OBJ.EGM, New})(pk As Integer) As t
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent)
        itm.Where(prop.PrimaryKey, pk)
        itm.OrderAscending(prop.updatedTime)
        Return GetOne(itm.GetMe)
    End Function
    Public Function ZGetFromMachineId(Of t As {OBJ.EGM, New})(machineid As String) As List(Of t)
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent)
        itm.Where(prop.MachineID, machineid)
        itm.OrderAscending(prop.updatedTime)
        Return GetListFromQuery(Of t)(itm.GetMe)
    End Function
    ''' <summary>
    ''' Despite its name, no machine id filter is applied: every EGM that has both parents is
    ''' returned, in ascending updatedTime order unless Orderdesc is True.
    ''' </summary>
    Public Function ZGetByMachineIds(Of t As {OBJ.EGM, New})(Optional Orderdesc As Boolean = False) As List(Of t)
        Dim query = GetNewJoin(Of t)()
        query.InnerJoin(prop.MachineGroup_Parent)
        query.InnerJoin(prop.Site_Parent)
        If Orderdesc Then
            query.OrderDescending(prop.updatedTime)
        Else
            query.OrderAscending(prop.updatedTime)
        End If
        Return GetListFromQuery(Of t)(query.GetMe)
    End Function
    Public Function ZGetBySiteGmId(Of t As {OBJ.EGM, New})(site As OBJ.Site, gmid As String) As t
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent).Where(prop.PrimaryKey, site.PrimaryKey)
        itm.Where(prop.egmElectronicId, gmid)
        Return GetOne(itm.GetMe)
    End Function
    ''' <summary>
    ''' Selects EGMs whose MachineID is empty, whose LastImportFileTime equals 1/1/1900, and whose
    ''' HasData is null or 0, in primary key order. The outer join keeps EGMs with no machine group.
    ''' </summary>
    Public Function ZImportFileEmptydateHasDataNotSet() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        itm.OrderAscending(prop.PrimaryKey)
        itm.Where(prop.MachineID, "")
        itm.Where(prop.LastImportFileTime, #1/1/1900#)
        itm.Where("(HasData IS NULL) OR (HasData = 0)")
        itm.OuterJoin(prop.MachineGroup_Parent)
        Return GetListFromQuery(itm.GetMe)

    End Function
    ''' <summary>
    ''' Non-generic form of the generic ZGetFromMachineId above, returning base OBJ.EGM objects.
    ''' </summary>
    Public Function ZGetFromMachineId(machineid As String) As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent)
        itm.Where(prop.MachineID, machineid)
        itm.OrderAscending(prop.updatedTime)
        Return GetListFromQuery(itm.GetMe)
    End Function
    Public Function ZGetUnlinked() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        ' Condition text is built from the prop.GameType string, so that value must form a valid
        ' column reference inside the SQL.
        itm.Where(prop.GameType & " is null and tb2.MachineType <> 3")
        itm.InnerJoin(prop.MachineGroup_Parent)
        Return GetListFromQuery(itm.GetMe)
    End Function
    Public Function ZGetFromGMIDvenued(gmid As String, venueid As String) As OBJ.EGM
        Dim itm = GetNewJoin()
        itm.Where(prop.egmElectronicId, gmid)
        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent).Where(OBJ.Site.Prop.VenueId, venueid)
        Return GetOne(itm.GetMe)
    End Function
    ''' <summary>
    ''' Outer joins keep EGMs that lack a machine group or a site, unlike the inner-joined lists.
    ''' </summary>
    Public Function ZGetwithsite() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        itm.OuterJoin(prop.MachineGroup_Parent)
        itm.OuterJoin(prop.Site_Parent)
        Return GetListFromQuery(itm.GetMe)
    End Function
    ''' <summary>
    ''' The WHERE clause is carried inside the update text, so only EGMs with a null Site_ID change;
    ''' for example, ZFixSites(4) sets Site_Id to 4 on each of them.
    ''' </summary>
    Public Sub ZFixSites(Site_Id As Integer)
        Dim itm = GetNewJoin()
        itm.AddUpdate("Site_Id = " & Site_Id & " where Site_ID Is NULL")
        PerformActionQuery(itm.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Update)
        itm = Nothing
    End Sub
    ''' <summary>
    ''' Existence check: true when at least one EGM references this site.
    ''' </summary>
    Public Function ZHasSite(site As OBJ.Site) As Boolean
        Dim itm = GetNewJoin()
        itm.Where(prop.Site_Parent, site)
        Return GetOne(itm.GetMe) IsNot Nothing

    End Function
    Public Function ZGetSitesHT() As Hashtable
        Dim jn = GetNewJoin()
        jn.InnerJoin(prop.Site_Parent)
        Return GetHashTableFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' The outer join still returns the EGM when it has no site.
    ''' </summary>
    Public Function ZGetSiteparent(pk As Integer) As OBJ.EGM
        Dim itm = GetNewJoin()
        itm.OuterJoin(prop.Site_Parent)
        itm.Where(prop.PrimaryKey, pk)
        Return GetOne(itm.GetMe)
    End Function
    ''' <summary>
    ''' No filter is applied: every EGM that has both parents is returned, in electronic id order.
    ''' </summary>
    Public Function GetByElectronicid() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent)
        itm.OrderAscending(prop.egmElectronicId)
        Return GetListFromQuery(itm.GetMe)
    End Function
    ''' <summary>
    ''' sortprop is a column name given as text, defaulting to "MachineID". EGMs with an empty
    ''' MachineID are excluded.
    ''' </summary>
    Public Function GetViewbyMachineId(Of T As {OBJ.EGM, New})(Optional sortprop As String = "MachineID") As List(Of T)
        Dim itm = GetNewJoin(Of T)()
        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent)
        itm.OrderAscending(sortprop)
        itm.WhereNotEqual(prop.MachineID, "")
        Return GetListFromQuery(itm.GetMe)
    End Function
    Public Function GetViewbyGMID(Of T As {OBJ.EGM, New})() As List(Of T)
        Dim itm = GetNewJoin(Of T)()
        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent)
        itm.OrderAscending(prop.egmElectronicId)
        Return GetListFromQuery(itm.GetMe)
    End Function
    Public Function GetByMachineId() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent)
        itm.OrderAscending(prop.MachineID)
        Return GetListFromQuery(itm.GetMe)
    End Function

    Public Function GetParents(Of t As {OBJ.EGM, New})() As List(Of t)
        Dim itm = GetNewJoin(Of t)()
        itm.InnerJoin(prop.MachineGroup_Parent).InnerJoin(prop.Site_Parent)
        itm.InnerJoin(prop.Site_Parent)
        itm.OrderAscending(prop.updatedTime)
        Return GetListFromQuery(itm.GetMe)
    End Function
    ''' <summary>
    ''' Gives the query passed in by the base class inner joins to both parents, so EGMs lacking
    ''' either parent are left out of it.
    ''' </summary>
    Protected Overrides Sub AddToGetAll(sqldata As SQLLib.SqlObject.JoinInfo)
        With sqldata
            .InnerJoin(prop.MachineGroup_Parent)
            .InnerJoin(prop.Site_Parent)
        End With
    End Sub
    Public Function ZGetOuterMGParent() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()

        itm.OuterJoin(prop.MachineGroup_Parent)
        Return GetListFromQuery(itm.GetMe)
    End Function
    Public Function ZGetinnerParents() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()

        itm.InnerJoin(prop.MachineGroup_Parent)
        itm.InnerJoin(prop.Site_Parent)
        Return GetListFromQuery(itm.GetMe)
    End Function
    Public Overrides Function Getall() As List(Of OBJ.EGM)
        Return MyBase.Getall()

    End Function
    ''' <summary>
    ''' Returns an EGM of the EGMs machine type; the outer join keeps candidates that have no
    ''' machine group.
    ''' </summary>
    Public Function ZGetFirstEGMType() As OBJ.EGM
        Dim es = Me.GetNewJoin
        es.OuterJoin(prop.MachineGroup_Parent).Where(prop.MachineType, NMPApp.MachineTypes.EGMs)
        Return GetOne(es.GetMe)

    End Function
    Public Function ZGetEgmparentsOuter() As List(Of OBJ.EGM)
        Dim itm = GetNewJoin()
        itm.OuterJoin(prop.MachineGroup_Parent)
        itm.OuterJoin(prop.Site_Parent)
        Return GetListFromQuery(itm.GetMe)

    End Function
    ''' <summary>
    ''' Existence check: true when any EGM still belongs to mg.
    ''' </summary>
    Public Function ZHasMachines(mg As OBJ.MachineGroup) As Boolean
        Dim itm = GetNewJoin()
        itm.Where(prop.MachineGroup_Parent, mg)
        Return GetOne(itm.GetMe) IsNot Nothing

    End Function
    ''' <summary>
    ''' Restricts results to EGMs whose Site_Parent is the given site, with both parents joined.
    ''' </summary>
    Public Function GetFirstEGM(site As OBJ.Site) As OBJ.EGM
        Dim eqp = GetNewJoin()
        eqp.InnerJoin(prop.MachineGroup_Parent)
        eqp.Where(prop.Site_Parent, site)
        eqp.InnerJoin(prop.Site_Parent)
        Return GetOne(eqp.GetMe)
    End Function
    ''' <summary>
    ''' Scans every EGM, keeps the largest egmElectronicId converted with CLng, adds 195, and
    ''' returns the sum as text. For example, ids 100 and 1000 give "1195", and no rows give "195".
    ''' An id that CLng cannot convert throws.
    ''' </summary>
    Public Function GetUnknownEGMId(site As OBJ.Site) As String
        Dim ams = GetNewJoin()
        ams.OrderAscending(prop.egmElectronicId)
        Dim maxElectronicId As Long
        For Each es As OBJ.EGM In GetListFromQuery(ams.GetMe)
            maxElectronicId = Math.Max(maxElectronicId, CLng(es.egmElectronicId))
        Next

        maxElectronicId += 195
        Return maxElectronicId
    End Function
    ''' <summary>
    ''' Returns the EGM with the next higher primary key, or the lowest one when egm is Nothing.
    ''' Feeding each result back in walks through every EGM that has a site, one at a time.
    ''' </summary>
    Public Function zGetNextEGm(egm As OBJ.EGM) As OBJ.EGM
        Dim eqp = GetNewJoin()
        eqp.OrderAscending(prop.PrimaryKey)
        If egm IsNot Nothing Then eqp.WhereGreater(prop.PrimaryKey, egm.PrimaryKey)

        eqp.InnerJoin(prop.Site_Parent)
        Return GetOne(eqp.GetMe)

    End Function
    Public Function zGetByMachineid() As List(Of OBJ.EGM)
        Dim eqp = GetNewJoin()
        eqp.OrderAscending(prop.MachineID)
        eqp.InnerJoin(prop.Site_Parent)
        Return GetListFromQuery(eqp.GetMe)
    End Function
    ''' <summary>
    ''' Despite its name, this excludes the _NonJackpot machine type and empty machine ids, ordered
    ''' by MachineID.
    ''' </summary>
    Public Function zGetNonJackpotByMachineid() As List(Of OBJ.EGM)
        Dim eqp = GetNewJoin()
        eqp.OrderAscending(prop.MachineID)
        eqp.WhereNotEqual(prop.MachineID, "")
        eqp.WhereNotEqual(prop.MachineType, NMPApp.MachineTypes._NonJackpot)
        eqp.InnerJoin(prop.Site_Parent)
        Return GetListFromQuery(eqp.GetMe)
    End Function
    ''' <summary>
    ''' First looks for the electronic id at the site with the machine group joined in.
    ''' </summary>
    Public Function MI_GetFromSiteandGMID(site As OBJ.Site, gmid As String) As OBJ.EGM
        Dim eqp = GetNewJoin()
        eqp.Where(prop.egmElectronicId, gmid)
        eqp.InnerJoin(prop.MachineGroup_Parent).Where(prop.Site_Parent, site)


        Dim eq2 = GetOne(eqp.GetMe)
        eqp = Nothing

        ' If nothing was found, retries without the machine group join, so an EGM that has no
        ' group can still be found at the site.
        If eq2 Is Nothing Then
            Dim eqp3 = GetNewJoin()
            eqp3.Where(prop.egmElectronicId, gmid)
            eqp3.Where(prop.Site_Parent, site)
            eq2 = GetOne(eqp3.GetMe)
            eqp3 = Nothing

        End If
        Return eq2

    End Function
#End Region

End Class
End Namespace
