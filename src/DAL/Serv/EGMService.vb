' Data-access services for machine meters, per-machine PM info, temporary jackpots, EGM links,
' email settings and reports, each exposed as a lazily created singleton deriving from
' BaseService(Of T). Every method follows the same pattern: take a fresh JoinInfo from GetNewJoin,
' add conditions, joins, ordering or update assignments to it, then pass jnf.GetMe to
' GetListFromQuery, GetOne or PerformActionQuery. Each class keeps its entity's property
' descriptor in a prop field, and methods use it to name columns and relations. Joins return a
' child JoinInfo, so a Where called on that child attaches to the joined table rather than the
' root row.
Imports System.Windows.Forms
Imports SQLLib
Imports SQLLib.SqlObject
Imports DAL.OBJ
Imports NMPApp


Namespace Serv
    ''' <summary>
    ''' Service for LastMeterVal rows, which are matched to a machine through the integer EGM_ID
    ''' column and split by the WasResetVal flag.
    ''' </summary>
    Public Class LastMeterValSv
        Inherits BaseService(Of DAL.OBJ.LastMeterVal)
        Private Shared _inst As LastMeterValSv
        Private prop As OBJ.LastMeterVal.lProp = OBJ.LastMeterVal.Prop
        Public Shared ReadOnly Property Inst As LastMeterValSv
            Get
                ' Created on first access and reused for every later call; the private constructor
                ' leaves Inst as the only way to get an instance.
                If _inst Is Nothing Then _inst = New LastMeterValSv()
                Return _inst
            End Get
        End Property
        Private Sub New()

        End Sub
        ''' <summary>
        ''' Filters on EGM_ID alone, so both reset and non-reset rows for the machine are deleted;
        ''' egm must not be Nothing because its PrimaryKey is read.
        ''' </summary>
        Public Sub DeletFromEGM(ByVal egm As OBJ.EGM)
            Dim jnf = GetNewJoin
            jnf.Where(prop.EGM_ID, egm.PrimaryKey)
            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.delete)
            jnf = Nothing
        End Sub
        ''' <summary>
        ''' Keeps exactly one row in the group that shares the machine and reset flag. For example,
        ''' with egmid 5, pk 12 and isreset False, non-reset rows 10, 11 and 12 of machine 5 become
        ''' just 12, while machine 5's reset rows are untouched.
        ''' </summary>
        Public Sub DeleteAllExcept(ByVal egmid As Integer, ByVal pk As Integer, ByVal isreset As Boolean)
            Dim jnf = GetNewJoin()
            jnf.Where(prop.EGM_ID, egmid)
            jnf.Where(prop.WasResetVal, isreset)
            jnf.WhereNotEqual(prop.PrimaryKey, pk)
            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.delete)
            jnf = Nothing
        End Sub
        ''' <summary>
        ''' Sorting by EGM_ID and then by descending primary key groups each machine's rows together
        ''' with its highest key first.
        ''' </summary>
        Public Function GetResetsOrNot(ByVal breset As Boolean) As List(Of LastMeterVal)
            Dim jnf = GetNewJoin()
            jnf.Where(prop.WasResetVal, breset)
            jnf.OrderAscending(prop.EGM_ID)
            jnf.OrderDescending(prop.PrimaryKey)
            Return GetListFromQuery(jnf.GetMe)
        End Function
        ''' <summary>
        ''' Adds no condition, so the result is whatever the unfiltered base query yields.
        ''' </summary>
        Public Function SampleFunction() As List(Of OBJ.LastMeterVal)
            Dim jnf = GetNewJoin()


            Return GetListFromQuery(jnf.GetMe)
        End Function
        ''' <summary>
        ''' Returns the first row for the machine, or Nothing when it has none; no ordering is set,
        ''' so when there are several rows this code does not decide which one comes first.
        ''' </summary>
        Public Function ZgetlastVals(ByVal egm As EGM) As LastMeterVal
            Dim jnf = GetNewJoin()
            jnf.Where(prop.EGM_ID, egm.PrimaryKey)
            Dim lst = GetListFromQuery(jnf.GetMe)
            If lst.Count <> 0 Then
                Return lst(0)
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Returns all of the machine's rows ordered by WasResetVal; if the flag is stored as a
        ''' bit, non-reset rows (0) come before reset rows (1).
        ''' </summary>
        Public Function ZgetlastValsList(ByVal egm As EGM) As List(Of LastMeterVal)
            Dim jnf = GetNewJoin()
            jnf.Where(prop.EGM_ID, egm.PrimaryKey)
            jnf.OrderAscending(prop.WasResetVal)
            Return GetListFromQuery(jnf.GetMe)
        End Function

        Public Sub ZDeletelastVals(ByVal egm As EGM)
            Dim jnf = GetNewJoin()
            jnf.Where(prop.EGM_ID, egm.PrimaryKey)

            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.delete)
            jnf = Nothing
        End Sub
    End Class
    Public Class PMMachineInfoSv
        Inherits BaseService(Of OBJ.PMMachineInfo)
        Private Shared _inst As PMMachineInfoSv
        Private prop As OBJ.PMMachineInfo.lProp = OBJ.PMMachineInfo.Prop
        Public Shared ReadOnly Property Inst As PMMachineInfoSv
            Get
                If _inst Is Nothing Then _inst = New PMMachineInfoSv()
                Return _inst
            End Get
        End Property
        Private Sub New()

        End Sub
        ''' <summary>
        ''' The Where is called on the join returned for EGM_Parent, so egmid is matched in the
        ''' joined EGM's context rather than against the PM row's own key. An empty result gives
        ''' Nothing.
        ''' </summary>
        Public Function GetoneFromEGMID(ByVal egmid As Integer) As PMMachineInfo
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.InnerJoin(prop.EGM_Parent).Where(prop.PrimaryKey, egmid)
            Dim lst = GetListFromQuery(jnf.GetMe)
            If lst.Count > 0 Then
                Return lst(0)
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' With no Where, every PMMachineInfo row has its reset and meter-message counters zeroed;
        ''' the other meters stay as they are, unlike ResetAllInfo.
        ''' </summary>
        Public Sub InitallPMs()
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.AddUpdate(prop.ResetCount, 0)
            jnf.AddUpdate(prop.MeterMessageCount, 0)


            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jnf = Nothing
        End Sub
        Public Sub SettoDormant(ByVal lst As List(Of Integer))
            Dim jnf As JoinInfo = GetNewJoin()
            ' Only the rows whose primary key appears in lst are updated.
            jnf.WhereIn(prop.PrimaryKey, lst)
            jnf.AddUpdate(prop.Status, MachineStatus.Dormant)


            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jnf = Nothing
        End Sub
        Public Sub UpdateMemberdataIds(ByVal egm As EGM, ByVal memberdataid As Long, ByVal tempmedataid As Long)
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.EGM_Parent, egm)
            ' These are raw assignment strings with the column names written out instead of taken
            ' from prop; the values come from Long.ToString, so only digits and a possible minus
            ' sign go into the SQL.
            jnf.AddUpdate("MemberData_ID = " + memberdataid.ToString)

            jnf.AddUpdate("TempMemData_ID = " + tempmedataid.ToString)
            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jnf = Nothing
        End Sub
        Public Sub DeletFromEGM(ByVal egm As EGM)
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.EGM_Parent, egm)

            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.delete)
            jnf = Nothing
        End Sub
        Public Function ZGetoneWithParents(ByVal egm As EGM) As List(Of PMMachineInfo)
            Dim jnf As JoinInfo = GetNewJoin()
            ' The site and group joins below hang off jnfpm, so they join from the EGM, not from
            ' the PM row; the key filter is also applied on the EGM join.
            Dim jnfpm As JoinInfo = jnf.InnerJoin(prop.EGM_Parent)
            jnfpm.Where(prop.PrimaryKey, egm.PrimaryKey)
            jnfpm.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
            jnfpm.InnerJoin(OBJ.EGM.Prop.Site_Parent)

            Return GetListFromQuery(jnf.GetMe)
        End Function
        Public Sub UpdateMemberData(ByVal tmd As TempMemDataDirect, ByVal egm As EGM)
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.EGM_Parent, egm)
            ' Points the TempMemData relation of every PM row belonging to egm at tmd.
            jnf.AddUpdate(prop.TempMemData_Parent, tmd)

            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jnf = Nothing
        End Sub
        Public Function GetEgmParents() As List(Of PMMachineInfo)
            Dim jnf As JoinInfo = GetNewJoin()
            ' Because these are inner joins, PM rows whose EGM, machine group or site is missing
            ' drop out of the result.
            Dim jnfpm = jnf.InnerJoin(prop.EGM_Parent)
            jnfpm.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
            jnfpm.InnerJoin(OBJ.EGM.Prop.Site_Parent)

            Return GetListFromQuery(jnf.GetMe)
        End Function
        Public Function GetEgmParents(Of t As {OBJ.PMMachineInfo, New})() As List(Of t)
            ' Building the join with GetNewJoin(Of t) makes the rows come back as the derived type
            ' t; the New constraint lets them be constructed.
            Dim jnf As JoinInfo(Of t) = GetNewJoin(Of t)()
            Dim jnfpm = jnf.InnerJoin(prop.EGM_Parent)
            jnfpm.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
            jnfpm.InnerJoin(OBJ.EGM.Prop.Site_Parent)

            Return GetListFromQuery(jnf.GetMe)
        End Function

        Public Function GetEgmParentsforView() As List(Of PMMachineInfo)
            Dim jnf As JoinInfo = GetNewJoin()
            ' Outer joins keep PM rows that have no temp member data, temp member, EGM, group or
            ' site.
            jnf.OuterJoin(prop.TempMemData_Parent).OuterJoin(OBJ.TempMemData.Prop.TempMember_Parent)

            Dim jnfpm = jnf.OuterJoin(prop.EGM_Parent)
            ' Keeps machines whose updatedTime is later than the local time 24 hours before the
            ' call.
            jnfpm.WhereGreater(OBJ.EGM.Prop.updatedTime, Now.AddDays(-1))
            jnfpm.OuterJoin(OBJ.EGM.Prop.MachineGroup_Parent).OuterJoin(OBJ.MachineGroup.Prop.Site_Parent)
            ' A raw clause that relies on the root table having the alias tab0. A row passes if
            ' any meter is nonzero or it has linked temp member data. For example, a machine with
            ' only Cashable = 3 is kept, while one with all meters at zero and a null
            ' TempMemData_ID is dropped.
            jnf.Where("( FundsIn <> 0 or FundsOut <> 0 or GamesPlayed <> 0 or Turnover <> 0 or WinMeter <> 0 or tab0.TempMemData_ID is not null or Cashable <> 0 )")
            Return GetListFromQuery(jnf.GetMe)
        End Function

        ''' <summary>
        ''' No Where, so every PM row is affected: all meters are zeroed, LastTurnovers is emptied,
        ''' both counters are cleared and the status is set to Idle.
        ''' </summary>
        Public Sub ResetAllInfo()
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.AddUpdate(prop.GamesPlayed, 0)
            jnf.AddUpdate(prop.ElectronicFundsIn, 0)
            jnf.AddUpdate(prop.TicketedFundsIn, 0)
            jnf.AddUpdate(prop.FundsOut, 0)
            jnf.AddUpdate(prop.FundsIn, 0)
            jnf.AddUpdate(prop.Turnover, 0)
            jnf.AddUpdate(prop.WinMeter, 0)
            jnf.AddUpdate(prop.CValueGauge, 0)
            jnf.AddUpdate(prop.DValueGauge, 0)
            jnf.AddUpdate(prop.GameAndSAPWon, 0)
            jnf.AddUpdate(prop.LastTurnovers, "")

            jnf.AddUpdate(prop.MeterMessageCount, 0)
            jnf.AddUpdate(prop.ResetCount, 0)
            jnf.AddUpdate(prop.Status, MachineStatus.Idle)

            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jnf = Nothing
        End Sub
        Public Overrides Function SaveObject(obj As PMMachineInfo) As Boolean
            If obj IsNot Nothing Then
                Return MyBase.SaveObject(obj)
            End If
            ' Returning Nothing from a Boolean function yields False, so a null obj is reported as
            ' not saved and never reaches the base.
            Return Nothing
        End Function

        ''' <summary>
        ''' Matches on the given EGM and inner-joins it and its machine group, so a machine whose
        ''' EGM has no group drops out of the query. The t-typed row is returned as the base
        ''' PMMachineInfo type.
        ''' </summary>
        Public Function GetMachine(Of t As {OBJ.PMMachineInfo, New})(ByVal egm As OBJ.EGM) As OBJ.PMMachineInfo
            Dim jnf = GetNewJoin(Of t)()
            jnf.Where(prop.EGM_Parent, egm)
            jnf.InnerJoin(prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
            Return GetOne(jnf.GetMe)
        End Function

        ''' <summary>
        ''' Plain lookup by parent EGM, without loading the EGM or any of its parents.
        ''' </summary>
        Public Function ZGetoneMachine(ByVal egm As EGM) As PMMachineInfo
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.EGM_Parent, egm)
            Return GetOne(jnf.GetMe)
        End Function
    End Class
    Public Class TempJackpotDirectSv
        Inherits BaseService(Of OBJ.TempJackpotDirect)
        Private Shared _inst As TempJackpotDirectSv
        ''' <summary>
        ''' The prop field takes TempJackpot's descriptor even though this service is typed for
        ''' TempJackpotDirect.
        ''' </summary>
        Private prop As OBJ.TempJackpot.lProp = OBJ.TempJackpot.Prop
        Public Shared ReadOnly Property Inst As TempJackpotDirectSv
            Get
                If _inst Is Nothing Then _inst = New TempJackpotDirectSv()
                Return _inst
            End Get
        End Property
        Private Sub New()

        End Sub
        Public Function SampleFunction() As List(Of OBJ.TempJackpotDirect)
            Dim jnf = GetNewJoin()


            Return GetListFromQuery(jnf.GetMe)
        End Function
    End Class
    Public Class TempJackpotSv
        Inherits BaseService(Of OBJ.TempJackpot)
        Private Shared _inst As TempJackpotSv
        Private prop As OBJ.TempJackpot.lProp = OBJ.TempJackpot.Prop
        Public Shared ReadOnly Property Inst As TempJackpotSv
            Get
                If _inst Is Nothing Then _inst = New TempJackpotSv()
                Return _inst
            End Get
        End Property
        Private Sub New()

        End Sub
        ''' <summary>
        ''' Moves every TempJackpot row from level ejl to newparent in a single update. Declared as
        ''' a Function with no type and no Return, so it returns Nothing.
        ''' </summary>
        Public Function UpdateEjlparent(ByVal ejl As EGMJackpotLevel, ByVal newparent As EGMJackpotLevel)
            Dim jnf = GetNewJoin()
            jnf.AddUpdate(prop.EGMJackpotLevel_Parent, newparent)
            jnf.Where(prop.EGMJackpotLevel_Parent, ejl)
            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jnf = Nothing
        End Function
        Public Function SampleFunction() As List(Of OBJ.TempJackpot)
            Dim jnf = GetNewJoin()


            Return GetListFromQuery(jnf.GetMe)
        End Function

        Public Function _GetWirelyJackpots(ByVal ejlpks As String, ByVal threshold As Double, ByVal lastupdate As Date) As List(Of TempJackpot)
            ' The Double-to-Long conversion rounds the scaled value; for example, a threshold of
            ' 50.5 compares Jackpot against 5050.
            Dim iejl As Long = threshold * 100
            ' Converts the comma-separated ejlpks text into the key list used by the WhereIn on
            ' the jackpot-level join below.
            Dim lst = CR.CSV.Converter.Getlist(ejlpks)
            Dim jnfs = GetNewJoin()
            jnfs.WhereGreaterorEqual(prop.Jackpot, iejl)
            ' Strictly greater, so a reading taken exactly at lastupdate is excluded.
            jnfs.WhereGreater(prop.ReadTime, lastupdate)
            Dim jnftj = jnfs.InnerJoin(prop.EGMJackpotLevel_Parent)
            jnftj.WhereIn(prop.PrimaryKey, lst)
            ' The inner chain from level to EGM, group and site drops any jackpot whose level,
            ' machine, group or site is missing.
            jnftj.InnerJoin(OBJ.EGMJackpotLevel.Prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)

            Return GetListFromQuery(jnfs.GetMe)
        End Function


        Protected Overrides Function GetDataTableWithErr(sqldata As SqlObject.JoinInfo) As DataTable
            ' Each call opens its own connection, which the Using block disposes after the fill;
            ' if GetConnectionOpen fails, execution leaves the Using block and the function
            ' returns Nothing.
            Using con As New SqlClient.SqlConnection
                If GetConnectionOpen(con, Nothing) Then
                    Dim cmd = GetCommandwitherr(con, sqldata)
                    Dim da = New SqlClient.SqlDataAdapter(cmd)
                    Dim dt As New DataTable
                    da.Fill(dt)
                    Return dt
                End If
            End Using
        End Function
        ''' <summary>
        ''' Only defers to the base implementation, so this override is the point where this service
        ''' could change the command.
        ''' </summary>
        Protected Overrides Function GetCommandwitherr(con As SqlClient.SqlConnection, sqldata As SqlObject.JoinInfo) As SqlClient.SqlCommand
            Dim cmd = MyBase.GetCommandwitherr(con, sqldata)

            Return cmd
        End Function
    End Class
    Public Class EGMLinkSv
        Inherits BaseService(Of OBJ.EGMLink)
        Private Shared _inst As EGMLinkSv
        Private prop As OBJ.EGMLink.lProp = OBJ.EGMLink.Prop
        Public Shared ReadOnly Property Inst As EGMLinkSv
            Get
                If _inst Is Nothing Then _inst = New EGMLinkSv()
                Return _inst
            End Get
        End Property
        Private Sub New()

        End Sub
        ''' <summary>
        ''' Deletes every link row whose parent is this EGM.
        ''' </summary>
        Public Sub DeletFromEGM(ByVal egm As OBJ.EGM)
            Dim jnf = GetNewJoin
            jnf.Where(prop.EGM_Parent, egm)
            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.delete)
            jnf = Nothing
        End Sub

        ''' <summary>
        ''' Deletes all EGM links under lnk; with no declared type or Return it returns Nothing.
        ''' </summary>
        Public Function DeleteFromLink(ByVal lnk As Link)
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.Link_Parent, lnk)

            PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.delete)
            jnf = Nothing
        End Function

        Public Function SampleFunction() As List(Of OBJ.EGMLink)
            Dim jnf = GetNewJoin()


            Return GetListFromQuery(jnf.GetMe)
        End Function

        ''' <summary>
        ''' Outer joins keep link rows even when the EGM, its site, the link or the link's EGM is
        ''' missing. ZGetOuterParents builds the same query.
        ''' </summary>
        Public Function ZGetParents() As List(Of EGMLink)
            Dim jnf = GetNewJoin()
            jnf.OuterJoin(prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.Site_Parent)
            jnf.OuterJoin(prop.Link_Parent).OuterJoin(OBJ.Link.Prop.EGM_Parent)
            Return GetListFromQuery(jnf.GetMe)
        End Function
        Public Function ZGetOuterParents() As List(Of EGMLink)
            Dim jnf = GetNewJoin()
            jnf.OuterJoin(prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.Site_Parent)
            jnf.OuterJoin(prop.Link_Parent).OuterJoin(OBJ.Link.Prop.EGM_Parent)
            Return GetListFromQuery(jnf.GetMe)
        End Function
        Public Function ZGetFromEGM(ByVal egm As EGM) As List(Of OBJ.EGMLink)
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.OuterJoin(prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.Site_Parent)
            ' The Where is chained after the link's own EGM join, so egm's key is matched against
            ' the EGM reached through Link_Parent, not the EGM_Parent of the link row.
            jnf.OuterJoin(prop.Link_Parent).OuterJoin(OBJ.Link.Prop.EGM_Parent).Where(prop.PrimaryKey, egm.PrimaryKey)
            Return GetListFromQuery(jnf.GetMe)
        End Function
        ''' <summary>
        ''' Narrows to one machine and one level number and returns a single link through GetOne.
        ''' </summary>
        Public Function ZGetFromEGMLevel(ByVal egm As EGM, ByVal level As Integer) As EGMLink
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.EGM_Parent, egm)
            jnf.Where(prop.Level, level)
            Return GetOne(jnf.GetMe)
        End Function
        ''' <summary>
        ''' Adds an inner join to the parent EGM to the JoinInfo passed in, so links without an EGM
        ''' are left out of that query.
        ''' </summary>
        Protected Overrides Sub AddToGetAll(ByVal sqldata As SqlObject.JoinInfo)
            sqldata.InnerJoin(prop.EGM_Parent)
        End Sub
    End Class
    Public Class EmailSettingSv
        Inherits BaseService(Of OBJ.EmailSetting)
        Private Shared _inst As EmailSettingSv
        Private prop As OBJ.EmailSetting.lProp = OBJ.EmailSetting.Prop
        Public Shared ReadOnly Property Inst As EmailSettingSv
            Get
                If _inst Is Nothing Then _inst = New EmailSettingSv()
                Return _inst
            End Get
        End Property
        Private Sub New()

        End Sub


        Public Function SampleFunction() As List(Of OBJ.EmailSetting)
            Dim jnf = GetNewJoin()


            Return GetListFromQuery(jnf.GetMe)
        End Function

        ''' <summary>
        ''' When no row is stored, builds a setting from the NMPApp.EmailSettings defaults, with the
        ''' plain password going into DecryptedPassword. The fallback is not saved here, so every
        ''' call made while the table is empty builds a new one.
        ''' </summary>
        Public Overloads Overrides Function GetOne() As EmailSetting
            Dim et = MyBase.GetOne()
            If et Is Nothing Then
                Dim std As New NMPApp.EmailSettings
                et = New EmailSetting
                et.AddressFrom = std.AddressFrom
                et.Hostname = std.Hostname
                et.UserName = std.UserName
                et.DecryptedPassword = std.Password
                et.Port = std.Port
                et.IsGmail = std.IsGmail
            End If
            Return et
        End Function
    End Class
    Public Class EReportSv
        Inherits BaseService(Of OBJ.EReport)
        Private Shared _inst As EReportSv
        Private prop As OBJ.EReport.lProp = OBJ.EReport.Prop
        Public Shared ReadOnly Property Inst As EReportSv
            Get
                If _inst Is Nothing Then _inst = New EReportSv()
                Return _inst
            End Get
        End Property
        Private Sub New()

        End Sub
        ''' <summary>
        ''' Get-or-create: when nothing matches both types, a report is saved and returned, named
        ''' with the enum member's name (for example, ReportTypes.AMLD gives "AMLD"). Later calls
        ''' then find that row.
        ''' </summary>
        Public Function GetoneByReportTypes(ByVal rtype As NMPApp.Report.ReportTypes, ByVal atype As NMPApp.Report.ActivationTypes) As EReport
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.ERepType, rtype)
            jnf.Where(prop.ReportActivationType, atype)
            Dim rval = GetOne(jnf.GetMe)
            If rval Is Nothing Then
                rval = New EReport
                rval.ERepType = rtype
                rval.ReportActivationType = atype
                rval.Name = rtype.ToString
                Call Inst.SaveObject(rval)
            End If
            Return rval
        End Function
        ''' <summary>
        ''' Selects the AMLD_Scheduled report that uses schedule activation, with the query ordered
        ''' by name.
        ''' </summary>
        Public Function GetoneScheduledamlreport() As EReport
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.ERepType, Report.ReportTypes.AMLD_Scheduled)
            jnf.OrderAscending(prop.ERName)
            jnf.Where(prop.ReportActivationType, Report.ActivationTypes.schedule)
            Return GetOne(jnf.GetMe)

        End Function

        ''' <summary>
        ''' Returns only manually activated AMLD reports, sorted by name.
        ''' </summary>
        Public Function getamlreports() As List(Of OBJ.EReport)
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.ERepType, Report.ReportTypes.AMLD)
            jnf.OrderAscending(prop.ERName)
            jnf.Where(prop.ReportActivationType, Report.ActivationTypes.manual)
            Return GetListFromQuery(jnf.GetMe)
        End Function
        Public Function GetScheduledreports(Of t As {OBJ.EReport, New})() As List(Of t)
            Dim jnf = GetNewJoin(Of t)()
            ' Joining the enum with & inserts its underlying number into the SQL text. The clause
            ' keeps reports whose activation type differs from manual or is NULL.
            jnf.Where(prop.ReportActivationType & " <> " & Report.ActivationTypes.manual & " or ReportActivationType is NULL")

            Return GetListFromQuery(Of t)(jnf.GetMe)
        End Function


        ''' <summary>
        ''' Returns reports of one type across all activation types, sorted by name.
        ''' </summary>
        Public Function GetReportsBytype(ByVal rtype As NMPApp.Report.ReportTypes) As List(Of OBJ.EReport)
            Dim jnf As JoinInfo = GetNewJoin()
            jnf.Where(prop.ERepType, rtype)
            jnf.OrderAscending(prop.ERName)


            Return GetListFromQuery(jnf.GetMe)
        End Function
        Public Function SampleFunction() As List(Of OBJ.EReport)
            Dim jnf As JoinInfo = GetNewJoin()


            Return GetListFromQuery(jnf.GetMe)
        End Function

        Public Sub ResetalllastreportDates()
            Dim jnf As JoinInfo = GetNewJoin()
            ' With no Where, every report's LastEndDateSent is set to the same fixed early date.
            jnf.AddUpdate(prop.LastEndDateSent, New Date(1900, 1, 1))
            Me.PerformActionQuery(jnf.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jnf = Nothing
        End Sub
    End Class
End Namespace
