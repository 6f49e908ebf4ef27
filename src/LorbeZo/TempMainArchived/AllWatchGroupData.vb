' Fetches watch-group data rows for reports by merging a current (temporary) table, the main table
' and the archive path inherited from ArchiveReporter. Each query method builds a Paramaters
' subclass. That object writes its filters and ordering into a JoinInfo and also supplies the
' StartEnd time window. The helper getter, a TempMainWGDAAmeter instance, runs the filters against
' the current-meter table first and then against the main table, bounding the main query by ids
' taken from the first result; the merged list then goes to the inherited query methods. Results
' usually pass through UpdateList, which attaches parent EGM data from the shared Egmdict and
' sorts by session times, and some are wrapped in FirstLastWgd. The class is a lazily created
' singleton whose Init must load site configuration before the fund searches read it.
Imports LorbeZo.ReportObjects
Imports SQLLib.Archiving
Imports SQLLib.SqlObject
Imports DAL.OBJ
Imports DAL.Serv
Imports LorbeZo.TempTables
Imports CR.DateFMT
Imports System.Math
Imports LorbeZo.SessionTotals
Imports NMPApp

Namespace TempMainArchived
Partial Public Class AllWatchGroupData
    Inherits ArchiveReporter(Of WatchGroupDataDirect, WatchGroupDataDirect)
    ''' <summary>
    ''' Column descriptors for WatchGroupDataDirect, handed to every GetNewSqldata call so each
    ''' Paramaters subclass can name the columns it filters on.
    ''' </summary>
    Private prop As WatchGroupDataDirect.lProp = WatchGroupDataDirect.Prop

    ''' <summary>
    ''' Rows whose UpdateTime lies in the requested range. DateOnlyParameters returns that range
    ''' unchanged as its window, so the getters search exactly the requested period.
    ''' </summary>
    Public Function GetBetweenDates(ReportStartDate As Date, ReportEndDate As Date) As List(Of WGD)

        Dim p As New DateOnlyParameters(ReportStartDate, ReportEndDate)
        ' The filter and the window come from the same DateOnlyParameters object, so the temp,
        ' main and archive stages all see the same dates.
        Dim lst As List(Of WGD) = RunqueryWithstartend(Of WGD)(p, p.GetExpandedHours(5))
        UpdateList(lst)
        Return WGD.UpdatesessionTimesSort(lst)
    End Function

    ''' <summary>
    ''' Rows for the given member sessions with UpdateTime between startdate and enddate. The window
    ''' passed on is the range widened by five hours each side, so 08:00–18:00 is searched as
    ''' 03:00–23:00.
    ''' </summary>
    Public Function GetFromMemberSessionList(Of g As {New, WGD})(startdate As Date, enddate As Date, lstMemsess As List(Of Long)) As List(Of g)


        ' The list is stored by reference, so the caller's member-session ids are read when the
        ' SQL filter is built.
        Dim p As New Paramaters.AllMemberDataParamaters(startdate, enddate, lstMemsess)
        Dim lst As List(Of g) = RunqueryWithstartend(Of g)(p, p.GetExpandedHours(5))
        UpdateList(lst)
        Return WGD.UpdatesessionTimesSort(lst)
    End Function

    ''' <summary>
    ''' Per-EGM variant: SEParameters adds an EGM_ID filter, and GetExpandedHours(5) turns
    ''' 08:00–18:00 into a 03:00–23:00 search window.
    ''' </summary>
    Public Function GetBetweenDates(egm As DAL.OBJ.EGM, ReportStartDate As Date, ReportEndDate As Date) As List(Of WGD)
        Dim p As New Paramaters.SEParameters(egm, ReportStartDate, ReportEndDate)
        Dim lst As List(Of WGD) = RunqueryWithstartend(Of WGD)(p, p.GetExpandedHours(5))
        UpdateList(lst)
        Return WGD.UpdatesessionTimesSort(lst)
    End Function

    ''' <summary>
    ''' Returns the first row for the EGM at or after dateafter, or Nothing when no source has one.
    ''' EGMIDParam sets Top(1), so each query stage yields at most one row.
    ''' </summary>
    Public Function FindEGM(egmid As Integer, dateafter As Date) As WGD
        Dim prm As New Paramaters.EGMIDParam(egmid, dateafter)

        ' Rows are looked for in the current table first; the main table is queried only if that
        ' finds nothing.
        Dim lst As List(Of WGD) = RunqueryandExit(Of WGD)(prm)
        If lst IsNot Nothing AndAlso lst.Count > 0 Then
            Return lst(0)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Rows from other sessions whose Funds_Out is near the given amount in the minutes up to
    ''' wgd.UpdateTime. For example, an update time of 10:00, 15 search minutes, amount 100 and
    ''' variance 5 match Funds_Out 95–105 between 09:45 and 10:00, excluding wgd's own session.
    ''' </summary>
    Public Function SearchWatchAmountFundsOut(wgd As WGD, amount As Double) As List(Of WGD)
        ' The search minutes and variance come from _scf, so Init must have loaded the site
        ' configuration first; before that, _scf is only a freshly constructed setting object.
        Dim paramaters As New Paramaters.SearchFundsOutparams(wgd.UpdateTime, amount, _scf.SearchMinutesForSimilarFunds, _scf.GetVariance(amount), wgd.Session_ID)
        ' The wider window is one hour each side of wgd.UpdateTime, which covers the minute range
        ' used in the SQL filter whenever the search minutes are 60 or fewer.
        Dim p As StartEnd = paramaters.GetExpandedHours(1)
        Dim lst As List(Of WGD) = RunqueryWithstartend(Of WGD)(paramaters, p)

        UpdateList(lst)
        ' The list comes back sorted by UpdateList, not by the query's primary-key order.
        Return lst
    End Function

    ''' <summary>
    ''' The funds-in counterpart looks forward in time. With 10:00 and 15 minutes it searches
    ''' 10:00–10:15 and matches a row if any one of Cash_In, ElectronicFundsIn or TicketedFundsIn is
    ''' within amount ± variance.
    ''' </summary>
    Public Function SearchWatchAmountFundsin(wgd As WGD, amount As Double) As List(Of WGD)
        Dim paramaters As New Paramaters.SearchFundinParams(wgd.UpdateTime, amount, _scf.SearchMinutesForSimilarFunds, _scf.GetVariance(amount), wgd.Session_ID)
        Dim p As StartEnd = paramaters.GetExpandedHours(1)
        Dim lst As List(Of WGD) = RunqueryWithstartend(Of WGD)(paramaters, p)

        UpdateList(lst)
        Return lst
    End Function

    ''' <summary>
    ''' All rows of one session, optionally restricted to one EGM, typed as t. The helper first
    ''' returns current-table rows plus main-table rows; the smallest WatchGroupData_ID among them
    ''' then bounds the inherited RunqueryById stage.
    ''' </summary>
    Public Function GetFromSessionIdOf(Of t As {New, WGD})(sessionid As Long, Optional egm As EGM = Nothing) As List(Of t)
        Dim p As New Paramaters.SesionIdParam(sessionid, egm)

        ' The result is typed as IList, so the loop below reads WatchGroupData_ID late-bound on
        ' each item.
        Dim Templst As IList = _TempandMainWGDdatagetter.RunqueryWithSessionId(Of t)(p, sessionid)

        Dim pwgd As Long
        ' When no rows were found, pwgd stays 0, and GetNewSqldata adds no primary-key bound.
        If (Templst.Count > 0) Then
            pwgd = Templst(0).WatchGroupData_ID
            For Each itm In Templst
                ' Example: ids 503, 500 and 507 give pwgd 500, so the next stage adds PrimaryKey <
                ' 500 and only older rows are asked for.
                pwgd = Min(itm.WatchGroupData_ID, pwgd)
            Next
        End If

        ' The list built so far is passed in, and the returned list replaces it.
        Templst = RunqueryById(Of t)(p.GetNewSqldata(Of t)(prop, , , pwgd), sessionid, Templst)

        ' The egm is passed on so UpdateAllParents can use it when attaching parents.
        UpdateList(Of t)(Templst, egm)
        Return Templst
    End Function


    ''' <summary>
    ''' Non-generic form of GetFromSessionIdOf. It passes 0 as the bound, so the RunqueryById stage
    ''' gets no primary-key limit.
    ''' </summary>
    Public Function GetFromSessionId(sessionid As Long, Optional egm As EGM = Nothing) As List(Of WGD)
        Dim p As New Paramaters.SesionIdParam(sessionid, egm)

        Dim tempList As IList = _TempandMainWGDdatagetter.RunqueryWithSessionId(Of WGD)(p, sessionid)

        tempList = RunqueryById(Of WGD)(p.GetNewSqldata(Of WGD)(prop, , , 0), sessionid, tempList)

        UpdateList(Of WGD)(tempList, egm)
        Return tempList
    End Function

    ''' <summary>
    ''' Rows for a funds-out alert: sessions listed in the alert's SessionPKs, up to its last
    ''' WatchGroupData_ID or, when that is zero, up to its UpdateTime. The search window is 24 hours
    ''' either side of the alert time.
    ''' </summary>
    Public Function GetFromfundsoutAlert(Of g As {New, WGD})(IPSAData As PSApp.IPSAData) As List(Of g)
        Dim p As New Paramaters.FundsoutAlertParamaters(IPSAData)
        ' FundsoutAlertParamaters builds its window from a fixed 24 hours around the alert time,
        ' so the 0 passed here does not change the range.
        Dim se As StartEnd = p.GetExpandedHours(0)
        Dim templst As List(Of g) = _TempandMainWGDdatagetter.GetBetweenDates(Of g)(p, se.StartDate, se.EndDate)
        ' A second JoinInfo, with no temp table names and no id bound, is built for the inherited
        ' Runquery stage.
        Dim data As JoinInfo = p.GetNewSqldata(Of g)(prop)
        templst = Runquery(Of g)(data, se.StartDate, se.EndDate, templst)


        UpdateList(templst)


        Return templst
    End Function

    ''' <summary>
    ''' Rows for the listed member-session keys within 24 hours either side of dt. Unlike most
    ''' fetchers here, the rows skip UpdateList, so they come back in the order the query stages
    ''' produce and without parents attached.
    ''' </summary>
    Public Function GetFromMembersesssionlist(Of g As {New, WGD})(lstpk As List(Of Long), dt As Date) As List(Of g)
        Dim p As New Paramaters.MemberSessionPKParamaters(lstpk, dt)
        Dim se As StartEnd = p.GetExpandedHours(0)
        Dim templst As List(Of g) = _TempandMainWGDdatagetter.GetBetweenDates(Of g)(p, se.StartDate, se.EndDate)
        Dim data As JoinInfo = p.GetNewSqldata(Of g)(prop)
        templst = Runquery(Of g)(data, se.StartDate, se.EndDate, templst)
        Return templst
    End Function

    ''' <summary>
    ''' Rows for a PS alert, filtered on member sessions when TempMemberSessPKS is set and otherwise
    ''' on SessionPKs. An alert with neither set yields an empty list without running any query.
    ''' </summary>
    Public Function GetFromPSAlert(Of g As {New, WGD})(IPSAData As PSApp.IPSAData) As List(Of g)
        Dim p As New Paramaters.PSAlertParamaters(IPSAData)
        If Not p.HasSessionData Then
            Return New List(Of g)
        End If
        Dim se As StartEnd = p.GetExpandedHours(0)

        Dim templst As List(Of g) = _TempandMainWGDdatagetter.GetBetweenDates(Of g)(p, se.StartDate, se.EndDate)
        Dim data As JoinInfo = p.GetNewSqldata(Of g)(prop)
        templst = Runquery(Of g)(data, se.StartDate, se.EndDate, templst)

        ' VB string equality treats Nothing as equal to "", so an unset TempMemberSessPKS also
        ' takes this branch. Rows found through member sessions are returned without parents
        ' attached or sorting.
        If IPSAData.TempMemberSessPKS = "" Then
            UpdateList(templst)
        End If

        Return templst
    End Function

    ''' <summary>
    ''' Rows of every session in the alert's SessionPkList within one day either side of its
    ''' updatedTime. They are sorted by update time and then have their grouping properties set, and
    ''' FirstLastWgd exposes the first and last rows.
    ''' </summary>
    Public Function GetFromAlert2(Of g As {New, WGD})(ad As AlertData, Optional showall As Boolean = True) As FirstLastWgd(Of g)
        Dim lst As List(Of g)
        Dim p As New ADSessionListParamaters(ad)
        Dim se As StartEnd = p.GetExpandedHours(5)
        lst = RunqueryWithstartend(Of g)(p, se)
        UpdateList(lst)
        WGD.Sortbyupdatetime(lst)
        ' Grouping runs after the sort, so it sees rows in time order.
        WGD.UpdateGroupingProperties(lst)
        Return New FirstLastWgd(Of g)(lst)
    End Function


    ''' <summary>
    ''' Rows around an alert's reset number on its EGM. With showall the range is
    ''' ResetNo−1..ResetNo+1; without it, only ResetNo itself.
    ''' </summary>
    Public Function GetFromAlert(Of g As {New, WGD})(ad As DAL.OBJ.AlertData, Optional showall As Boolean = True) As FirstLastWgd(Of g)

        Dim p As New Paramaters.ResetParamaters(ad, showall)
        Dim lst As List(Of g)
        ' A non-zero session id switches to the session route, which uses no time window at all.
        If ad.Session_ID <> 0 Then


            lst = RunqueryWithSessionId(Of g)(p, ad.Session_ID)

        Else
            ' ResetParamaters measures the window from the current time, here five hours back and
            ' forward from now, not from the alert's own time.
            Dim se As StartEnd = p.GetExpandedHours(5)
            lst = RunqueryWithstartend(Of g)(p, se)
        End If

        UpdateList(lst)

        Return New FirstLastWgd(Of g)(lst)
    End Function

    ''' <summary>
    ''' Rows whose ResetNo lies between resetstart and resetend for the EGM, searched within five
    ''' hours either side of the current time.
    ''' </summary>
    Public Function GetFromResets(Of g As {New, WGD})(resetstart As Long, resetend As Long, egm As EGM, firtsDate As DateTime, lastdate As DateTime) As List(Of g)

        Dim p As New Paramaters.ResetParamaters(egm, resetstart, resetend)
        Dim se As StartEnd = p.GetExpandedHours(5)
        Dim lst As List(Of g) = RunqueryWithstartend(Of g)(p, se)
        UpdateList(lst)


        Return lst
    End Function

    ''' <summary>
    ''' Rows for the countbefore resets up to and including resetno. For example, resetno 10 and
    ''' countbefore 3 give ResetNo 7–10, within 24 hours either side of now.
    ''' </summary>
    Public Function GetFromReset2(Of g As {New, WGD})(resetno As Long, egm As EGM, countbefore As Integer) As FirstLastWgd(Of g)

        Dim prm As New Paramaters.ResetParamaters(egm, resetno, countbefore)


        Dim se As StartEnd = prm.GetExpandedHours(24)
        Dim lst As List(Of g) = RunqueryWithstartend(Of g)(prm, se)
        UpdateList(lst)

        Return New FirstLastWgd(Of g)(lst)
    End Function

    ''' <summary>
    ''' With showall, reset 10 covers ResetNo 9–11; without it, only ResetNo 10. The window is 24
    ''' hours either side of now.
    ''' </summary>
    Public Function GetFromResets(Of g As {New, WGD})(resetno As Long, egm As EGM, showall As Boolean) As FirstLastWgd(Of g)

        Dim prm As New Paramaters.ResetParamaters(egm, resetno, showall)

        Dim se As StartEnd = prm.GetExpandedHours(24)
        Dim lst As List(Of g) = RunqueryWithstartend(Of g)(prm, se)
        UpdateList(lst)

        Return New FirstLastWgd(Of g)(lst)
    End Function

    ''' <summary>
    ''' The helper returns current-table plus main-table rows for the session. That list is then
    ''' passed with an unbounded JoinInfo to the inherited RunqueryById, whose result is returned.
    ''' </summary>
    Public Function RunqueryWithSessionId(Of g As {New, WGD})(param As Paramaters, sessionid As Long) As List(Of g)
        Dim lst As IList = _TempandMainWGDdatagetter.RunqueryWithSessionId(Of g)(param, sessionid)


        Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop)
        lst = RunqueryById(Of g)(data, sessionid, lst)
        Return lst
    End Function

    ''' <summary>
    ''' Explicit-date form: the helper merges current and main rows for the dates, then the
    ''' inherited Runquery gets the same dates and the merged list.
    ''' </summary>
    Public Function RunqueryWithstartend(Of g As {New, WGD})(param As Paramaters, startdate As DateTime, enddate As DateTime) As List(Of g)

        Dim lst As List(Of g) = _TempandMainWGDdatagetter.GetBetweenDates(Of g)(param, startdate, enddate)

        Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop)
        lst = Runquery(Of g)(data, startdate, enddate, lst)

        Return lst
    End Function

    ''' <summary>
    ''' Returns as soon as the current or main tables yield any row. Only when both are empty is the
    ''' inherited RunqueryWithexit asked, given the empty list.
    ''' </summary>
    Public Function RunqueryandExit(Of g As {New, WGD})(param As Paramaters) As List(Of g)
        Dim lst As List(Of g) = _TempandMainWGDdatagetter.Runqueryexit(Of g)(param)
        ' A null list makes lst?.Count Nothing, which If treats as False, so a null result also
        ' falls through to the next stage.
        If lst?.Count > 0 Then

            Return lst
        End If


        Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop)
        lst = RunqueryWithexit(Of g)(data, lst)

        Return lst
    End Function

    ''' <summary>
    ''' StartEnd form used by most fetchers. The helper receives the window object itself, and the
    ''' inherited Runquery receives its two dates.
    ''' </summary>
    Public Function RunqueryWithstartend(Of g As {New, WGD})(param As Paramaters, se As StartEnd) As List(Of g)


        Dim lst As List(Of g) = _TempandMainWGDdatagetter.GetBetweenDates(Of g)(param, se)
        Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop)
        lst = Runquery(Of g)(data, se.StartDate, se.EndDate, lst)

        Return lst
    End Function

    ''' <summary>
    ''' Collects rows across a chain of linked sessions starting at sessionid, using
    ''' SessionTotalBuilder. Each session's rows are read through GetFromSessionId; parents are then
    ''' attached and the rows sorted before wrapping.
    ''' </summary>
    Public Function GetMultisessionList(sessionid As Long) As FirstLastWgd(Of WGD)
        ' Nothing as the next builder makes this the head of the chain; the builder reads rows
        ' back through this instance.
        Dim sb As New SessionTotalBuilder(sessionid, Nothing, Me)

        Dim lst As List(Of WGD) = sb.GetAllWGDLIst()
        _dict.UpdateAllParents(lst)
        WGD.UpdatesessionTimesSort(lst)
        Return New FirstLastWgd(Of WGD)(lst)
    End Function

    ''' <summary>
    ''' Typed variant of GetMultisessionList. The builder is handed back through wsd so the caller
    ''' can keep using it after the rows are gathered.
    ''' </summary>
    Public Function GetMultisessionListOf(Of t As {New, WGD})(sessionid As Long, ByRef wsd As WGSessTotalBuilder(Of t)) As FirstLastWgd(Of t)
        wsd = New WGSessTotalBuilder(Of t)(sessionid, Me)
        ' GetPreviousSessions runs before GetAllWGDList, so the builder has its earlier sessions
        ' when it collects rows.
        wsd.GetPreviousSessions(0)
        Dim lst As List(Of t) = wsd.GetAllWGDList(Of t)(Nothing)
        _dict.UpdateAllParents(lst)
        WGD.UpdatesessionTimesSort(lst)
        Return New FirstLastWgd(Of t)(lst)
    End Function

    ''' <summary>
    ''' Holder for the lazily created single instance returned by Inst.
    ''' </summary>
    Private Shared _inst As AllWatchGroupData
    Public Shared ReadOnly Property Inst() As AllWatchGroupData
        Get
            ' The instance is created on first access. Its constructor does nothing, so
            ' configuration is only loaded once Init runs.
            If _inst Is Nothing Then
                _inst = New AllWatchGroupData
            End If
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Private, so Inst is the only way to get an instance.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Shared EGM dictionary used by UpdateList and the multi-session methods to attach parent data
    ''' to rows.
    ''' </summary>
    Private _dict As Egmdict = Egmdict.Inst
    ''' <summary>
    ''' Helper that runs queries on the current and main tables. It is the meter variant, so its
    ''' overrides decide how the two sources are combined.
    ''' </summary>
    Dim _TempandMainWGDdatagetter As New TempMainWGDAAmeter(Me)
    ''' <summary>
    ''' Placeholder settings object; Init replaces it with the site configuration read through
    ''' SiteConfigSettingSv.
    ''' </summary>
    Dim _scf As New DAL.OBJ.SiteConfigSetting
    ''' <summary>
    ''' Order matters: base archive setup runs first, then the helper refresh, then the site
    ''' configuration that the fund searches read, then the EGM dictionary used by every UpdateList
    ''' call.
    ''' </summary>
    Public Overrides Sub Init()
        MyBase.Init()

        _TempandMainWGDdatagetter.Init()
        _scf = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
        _dict.Init()
    End Sub

    ''' <summary>
    ''' Prefix this reporter supplies to its ArchiveReporter base.
    ''' </summary>
    Protected Overrides ReadOnly Property StartLetters As String
        Get
            Return "WGD"
        End Get
    End Property
    ''' <summary>
    ''' Archive settings, read on first use and then shared by GetArchCD and GetArchSettings, so
    ''' both return the same object.
    ''' </summary>
    Dim _reg As NMPApp.ArchiveSettings

    Protected Overrides Function GetArchCD() As CR.Connections.IConnectionData
        ' Whichever of the two overrides runs first creates and reads the settings; the other
        ' reuses them.
        If _reg Is Nothing Then
            _reg = New NMPApp.ArchiveSettings
            _reg.ReadAll()

        End If
        Return _reg
    End Function

    Protected Overrides Function GetArchSettings() As MivaLio.Archiving.IArchiveSettingsHolder
        If _reg Is Nothing Then
            _reg = New NMPApp.ArchiveSettings
            _reg.ReadAll()

        End If
        Return _reg
    End Function

    ''' <summary>
    ''' Service for the main watch-group data table that the base reporter works with.
    ''' </summary>
    Protected Overrides Function getMainService() As SQLLib.Serv.SQLService(Of WatchGroupDataDirect)
        Return WGDSv.Inst
    End Function

    ''' <summary>
    ''' Supplies this file's ArchHold as the archive holder the base class keeps in _ArchHolder.
    ''' </summary>
    Protected Overrides Function GetnewArchholder() As ArchiverBase(Of WatchGroupDataDirect, WatchGroupDataDirect).ArchHolderBase
        Return New ArchHold(Me)
    End Function

    ''' <summary>
    ''' Typed view of the base's _ArchHolder, valid because GetnewArchholder always creates an
    ''' ArchHold.
    ''' </summary>
    Private ReadOnly Property ACHolder As ArchHold
        Get
            Return CType(_ArchHolder, ArchHold)
        End Get
    End Property
    ''' <summary>
    ''' Archive table kind for this reporter.
    ''' </summary>
    Protected Overrides ReadOnly Property Archivetype As ArchivTableType
        Get
            Return ArchivTableType.WGD
        End Get
    End Property

    ''' <summary>
    ''' Post-processing shared by most fetchers: parent EGM data is attached from the shared
    ''' dictionary, then WGD.UpdatesessionTimesSort is applied and its result returned.
    ''' </summary>
    Private Function UpdateList(Of g As {New, WGD})(lst As List(Of g), Optional egm As EGM = Nothing) As List(Of g)
        _dict.UpdateAllParents(lst, egm)
        Return WGD.UpdatesessionTimesSort(lst)
    End Function


    ''' <summary>
    ''' This will make the sql text neccasary to run one of the querys need
    ''' to overide the paramaters I want to select from
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class Paramaters

        ''' <summary>
        ''' Each subclass writes its WHERE conditions, and usually a primary-key ascending order,
        ''' into data. pkname and stableName are passed on but not read by any subclass shown here.
        ''' </summary>
        Public MustOverride Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")

        ''' <summary>
        ''' Returns the time window the query stages search. Some subclasses widen by hrs, some use
        ''' fixed spans, and SesionIdParam returns Nothing.
        ''' </summary>
        Public MustOverride Function GetExpandedHours(hrs As Integer) As StartEnd

        ''' <summary>
        ''' Builds the SQL description for one query stage. An instance of g is created, its key and
        ''' table names are optionally redirected (for example to TempWGData_ID/TempWGDatas), the
        ''' subclass filters are applied, and a non-zero firstwgdId adds PrimaryKey &lt; firstwgdId.
        ''' </summary>
        Function GetNewSqldata(Of g As {New, WGD})(prop As WatchGroupDataDirect.lProp, Optional pkname As String = "", Optional stableName As String = "", Optional firstwgdId As Long = 0) As JoinInfo
            Dim gs As New g
            ' An empty name keeps g's own key or table, so the default call targets the main
            ' table.
            If pkname <> "" Then
                gs.SetPrimaryKeyName(pkname)
            End If
            If stableName <> "" Then
                gs.SetTableName(stableName)
            End If
            Dim data As JoinInfo = gs.SqlData(Of g)()
            updatesqldata(prop, data, pkname, stableName)
            ' Zero means no bound, which is what callers pass when nothing was found in the
            ' current table.
            If firstwgdId <> 0 Then

                data.WhereLess(prop.PrimaryKey, firstwgdId)

            End If


            Return data
        End Function

        ''' <summary>
        ''' Variant for a non-WGD SqlObject type: the JoinInfo comes from a WGD instance but is
        ''' typed by g, and no key or table redirection takes place.
        ''' </summary>
        Function GetNewSqldata(Of g As {New, SQLLib.SqlObject})(prop As WatchGroupDataDirect.lProp, firstwgdId As Long) As JoinInfo
            Dim g2 As New WGD()
            Dim data As JoinInfo = g2.SqlData(Of g)()
            updatesqldata(prop, data, "", "")
            If firstwgdId <> 0 Then

                data.WhereLess(prop.PrimaryKey, firstwgdId)

            End If
            Return data
        End Function
        Public Overridable ReadOnly Property Exitonfound As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Filter on a date range plus a set of member-session ids.
        ''' </summary>
        Public Class AllMemberDataParamaters
            Inherits Paramaters

            Private _startTime As DateTime
            Private _endTime As DateTime
            Private _lstMemberSessions As List(Of Long)

            Sub New(startTime As Date, endTime As Date, lstMemberSessions As List(Of Long))
                _startTime = startTime
                _endTime = endTime
                _lstMemberSessions = lstMemberSessions
            End Sub

            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")
                data.WhereGreaterorEqual(prop.UpdateTime, _startTime)
                data.WhereLessorEqual(prop.UpdateTime, _endTime)
                ' Only rows whose MemberSession_ID is in the stored list are kept, in addition to
                ' the UpdateTime range.
                data.WhereIn(prop.MemberSession_ID, _lstMemberSessions)

            End Sub

            ''' <summary>
            ''' The window is always the stored range widened by five hours each side.
            ''' </summary>
            Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
                Return New StartEnd(_startTime.AddHours(-5), _endTime.AddHours(5))

            End Function
        End Class


        ''' <summary>
        ''' Looks up one EGM's first row from a given time onward.
        ''' </summary>
        Public Class EGMIDParam
            Inherits Paramaters

            Private _egm_id As Integer
            ''' <summary>
            ''' The field starts at a fixed sentinel date; the constructor always overwrites it.
            ''' </summary>
            Dim _dateafter As DateTime = #1/1/1900#
            Sub New(egmid As Integer, dateafter As DateTime)
                _egm_id = egmid
                _dateafter = dateafter
            End Sub

            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")
                ' Top(1) limits each stage to a single row.
                data.Top(1)
                data.Where(prop.EGM_ID, _egm_id)
                data.WhereGreaterorEqual(prop.UpdateTime, _dateafter)

            End Sub


            ''' <summary>
            ''' The window is unbounded, from DateTime.MinValue to MaxValue, so date-based checks
            ''' admit every period.
            ''' </summary>
            Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
                Return New StartEnd(DateTime.MinValue, DateTime.MaxValue)

            End Function
        End Class

        ''' <summary>
        ''' Filters for a funds-out alert held in an IPSAData.
        ''' </summary>
        Public Class FundsoutAlertParamaters
            Inherits Paramaters

            Dim _psad As PSApp.IPSAData
            Public Sub New(psad As PSApp.IPSAData)
                _psad = psad

            End Sub


            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")


                With data

                    ' SessionPKs is a comma-separated string, converted to a list of longs for the
                    ' IN filter.
                    .WhereIn(prop.Session_ID, CR.CSV.Converter.Getlonglist(_psad.SessionPKs))
                    ' The id is used as a Boolean here, so any non-zero LastWatchGroupData_ID
                    ' selects the primary-key cut-off and zero falls back to the time cut-off.
                    If _psad.LastWatchGroupData_ID Then
                        .WhereLessorEqual(prop.PrimaryKey, _psad.LastWatchGroupData_ID)
                    Else
                        .WhereLessorEqual(prop.UpdateTime, _psad.UpdateTime)
                    End If
                    .OrderAscending(prop.PrimaryKey)
                End With
            End Sub


            ''' <summary>
            ''' The window is always 24 hours either side of the alert's UpdateTime.
            ''' </summary>
            Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
                Return New StartEnd(_psad.UpdateTime.AddHours(-24), _psad.UpdateTime.AddHours(24))
            End Function
        End Class

        ''' <summary>
        ''' Filters on a list of member-session keys, ordered by primary key.
        ''' </summary>
        Public Class MemberSessionPKParamaters
            Inherits Paramaters
            Private _lst As List(Of Long)

            Public WatchGroupData_ID_Prop As String = "WatchGroupData_ID"
            Private _dt As DateTime


            Public Sub New(ByVal lst As List(Of Long), ByVal dt As DateTime)

                _lst = lst
                _dt = dt

            End Sub

            Public Overrides Sub updatesqldata(ByVal prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional ByVal pkname As String = "", Optional ByVal stableName As String = "")

                With data


                    .WhereIn(prop.MemberSession_ID, _lst)

                    .OrderAscending(prop.PrimaryKey)
                End With

            End Sub


            ''' <summary>
            ''' The window is always 24 hours either side of the stored date.
            ''' </summary>
            Public Overrides Function GetExpandedHours(ByVal hrs As Integer) As StartEnd
                Dim dtst As Date = _dt.AddHours(-24)
                Return New StartEnd(dtst, _dt.AddHours(24))

            End Function

        End Class

        ''' <summary>
        ''' Filters for a PS alert. The key list is chosen once in the constructor, and
        ''' updatesqldata applies the same choice when picking the column.
        ''' </summary>
        Public Class PSAlertParamaters
            Inherits Paramaters
            Private _lst As List(Of Long)
            Private _IPSAData As PSApp.IPSAData

            Public WatchGroupData_ID_Prop As String = "WatchGroupData_ID"


            Public Sub New(IPSAData As PSApp.IPSAData)
                _IPSAData = IPSAData
                ' Member-session keys take precedence; session keys are used only when
                ' TempMemberSessPKS is null or empty.
                If UseMemberSessionpks Then
                    _lst = CR.CSV.Converter.Getlonglist(IPSAData.TempMemberSessPKS)
                Else


                    _lst = CR.CSV.Converter.Getlonglist(IPSAData.SessionPKs)
                End If
            End Sub

            ''' <summary>
            ''' True only for a non-null, non-empty TempMemberSessPKS. The constructor and
            ''' updatesqldata both read it, so they always agree.
            ''' </summary>
            Private ReadOnly Property UseMemberSessionpks As Boolean
                Get
                    If _IPSAData.TempMemberSessPKS Is Nothing Then Return False
                    Return _IPSAData.TempMemberSessPKS <> ""
                End Get
            End Property
            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")

                With data
                    ' The column matches the list chosen in the constructor: MemberSession_ID for
                    ' member-session keys, Session_ID otherwise.
                    If UseMemberSessionpks Then


                        .WhereIn(prop.MemberSession_ID, _lst)
                    Else
                        .WhereIn(prop.Session_ID, _lst)

                    End If

                    .OrderAscending(prop.PrimaryKey)
                End With

            End Sub
            ''' <summary>
            ''' True when either key string is non-empty; VB treats a Nothing string as equal to ""
            ''' here. GetFromPSAlert returns an empty list when this is False.
            ''' </summary>
            Friend ReadOnly Property HasSessionData As Boolean
                Get
                    If _IPSAData.TempMemberSessPKS <> "" Then
                        Return True
                    End If

                    If _IPSAData.SessionPKs <> "" Then
                        Return True
                    End If
                    Return False

                End Get
            End Property

            ''' <summary>
            ''' The window is always 24 hours either side of the alert's UpdateTime.
            ''' </summary>
            Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
                Dim dtst As Date = _IPSAData.UpdateTime.AddHours(-24)
                Return New StartEnd(dtst, _IPSAData.UpdateTime.AddHours(24))

            End Function

        End Class

        ''' <summary>
        ''' Filters by EGM and reset-number range. A value of -1 in EGMID means no EGM filter.
        ''' </summary>
        Public Class ResetParamaters
            Inherits Paramaters
            Public ResetStart As Long = -1
            Public ResetEnd As Long = -1

            Public EGMID As Long = -1
            Public showall As Boolean

            Sub New(egm As EGM, ResetStart As Long, ResetEnd As Long)
                EGMID = egm.PrimaryKey
                showall = True
                Me.ResetStart = ResetStart
                Me.ResetEnd = ResetEnd


            End Sub

            ''' <summary>
            ''' Range ending at resetno: resetno 10 with countbefeore 3 gives ResetStart 7 and
            ''' ResetEnd 10.
            ''' </summary>
            Sub New(egm As EGM, resetno As Long, countbefeore As Integer)
                EGMID = egm.PrimaryKey
                showall = True
                ResetStart = resetno - countbefeore
                ResetEnd = resetno

            End Sub

            ''' <summary>
            ''' With showall the range is one reset either side (10 gives 9–11); otherwise the range
            ''' is the single reset.
            ''' </summary>
            Sub New(egm As EGM, resetno As Long, showall As Boolean)
                EGMID = egm.PrimaryKey
                Me.showall = showall
                If showall Then
                    ResetStart = resetno - 1
                    ResetEnd = resetno + 1
                Else
                    ResetStart = resetno
                    ResetEnd = resetno
                End If

            End Sub

            ''' <summary>
            ''' Same rule as the previous constructor, with the EGM and reset number taken from the
            ''' alert.
            ''' </summary>
            Sub New(ad As AlertData, showall As Boolean)
                EGMID = ad.EGM_Parent.PrimaryKey
                If showall Then
                    ResetStart = ad.ResetNo - 1
                    ResetEnd = ad.ResetNo + 1
                Else
                    ResetStart = ad.ResetNo
                    ResetEnd = ad.ResetNo
                End If
                Me.showall = showall

            End Sub

            ''' <summary>
            ''' Takes a raw EGM id; passing -1 drops the EGM filter.
            ''' </summary>
            Sub New(EGMID As Long, resetStart As Long, resetEnd As Long)
                Me.EGMID = EGMID
                showall = True
                Me.ResetStart = resetStart
                Me.ResetEnd = resetEnd
            End Sub

            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")


                With data
                    If EGMID <> -1 Then

                        .Where(prop.EGM_ID, EGMID)

                    End If
                    ' Without showall only ResetStart is matched, and ResetEnd is not consulted.
                    If showall = False Then
                        .Where(prop.ResetNo, ResetStart)
                    Else
                        .WhereGreaterorEqual(prop.ResetNo, ResetStart)
                        .WhereLessorEqual(prop.ResetNo, ResetEnd)
                    End If
                    .OrderAscending(prop.PrimaryKey)
                End With
            End Sub


            ''' <summary>
            ''' The window is centred on the current time, not on any reset, so a window of 5 covers
            ''' five hours before and after now.
            ''' </summary>
            Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
                Return New StartEnd(Now.AddHours(-hrs), Now.AddHours(hrs))
            End Function
        End Class

        ''' <summary>
        ''' Funds-in search: it reuses the funds-out fields but looks forward from dt and matches
        ''' three in-columns.
        ''' </summary>
        Public Class SearchFundinParams
            Inherits SearchFundsOutparams

            Public Sub New(dt As Date, amount As Double, timeinminutes As Integer, amtPlusminus As Single, sessionid As Long)
                MyBase.New(dt, amount, timeinminutes, amtPlusminus, sessionid)

            End Sub

            ''' <summary>
            ''' Forward window starting at dt; SeParam uses it together with endTime.
            ''' </summary>
            Friend Overrides ReadOnly Property StartTime As Date
                Get
                    Return dt
                End Get
            End Property
            ''' <summary>
            ''' With dt at 10:00 and 15 minutes, the end is 10:15.
            ''' </summary>
            Friend Overrides ReadOnly Property endTime As Date
                Get
                    Return dt.AddMinutes(timeinminutes)
                End Get
            End Property

            ''' <summary>
            ''' The amount band is amount ± amtPlusminus; for example, 100 ± 5 keeps values from 95
            ''' to 105, inclusive.
            ''' </summary>
            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")
                Dim maxamt As Double = (amount + amtPlusminus)
                Dim minamt As Double = (amount - amtPlusminus)

                ' The OR across the three columns is written as raw SQL text and added with
                ' Where(valstr), so a match on any one column qualifies the row.
                Dim valstr As String = "( (Cash_In >= " & minamt & " AND Cash_In <= " & maxamt & ")"
                valstr = valstr & " OR  (ElectronicFundsIn >= " & minamt & " AND ElectronicFundsIn <= " & maxamt & ")"
                valstr = valstr & "  OR  (TicketedFundsIn >= " & minamt & " AND TicketedFundsIn <= " & maxamt & ") )"


                data.WhereLessorEqual(prop.UpdateTime, dt.AddMinutes(timeinminutes))
                data.WhereGreaterorEqual(prop.UpdateTime, dt)
                data.Where(valstr)
                ' Rows from the searching row's own session are excluded.
                data.WhereNotEqual(prop.Session_ID, sessionid)
                data.OrderAscending(prop.PrimaryKey)


            End Sub
        End Class

        ''' <summary>
        ''' Funds-out search around one row. It matches Funds_Out within a band, in a minute window
        ''' ending at dt, outside the given session.
        ''' </summary>
        Public Class SearchFundsOutparams
            Inherits Paramaters


            Protected dt As DateTime
            Protected amount As Double
            Protected timeinminutes As Integer
            Protected amtPlusminus As Single
            Protected sessionid As Long

            Sub New(dt As Date, amount As Double, timeinminutes As Integer, amtPlusminus As Single, sessionid As Long)
                Me.dt = dt
                Me.amount = amount
                Me.timeinminutes = timeinminutes
                Me.amtPlusminus = amtPlusminus
                Me.sessionid = sessionid

            End Sub

            ''' <summary>
            ''' A new date-range parameter object, built from this search's StartTime and endTime.
            ''' </summary>
            Friend Overridable ReadOnly Property SeParam As SEParameters
                Get
                    Return New SEParameters(StartTime, endTime)
                End Get
            End Property


            ''' <summary>
            ''' Backward window start: dt 10:00 with 15 minutes gives 09:45.
            ''' </summary>
            Friend Overridable ReadOnly Property StartTime As Date
                Get
                    Return dt.AddMinutes(-timeinminutes)
                End Get
            End Property

            Friend Overridable ReadOnly Property endTime As Date
                Get
                    Return dt
                End Get
            End Property

            ''' <summary>
            ''' Filters on UpdateTime from dt−minutes to dt and Funds_Out from amount−variance to
            ''' amount+variance, both inclusive.
            ''' </summary>
            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")
                data.WhereGreaterorEqual(prop.UpdateTime, dt.AddMinutes(-timeinminutes))
                data.WhereLessorEqual(prop.UpdateTime, dt)
                data.WhereGreaterorEqual(prop.Funds_Out, amount - amtPlusminus)
                data.WhereLessorEqual(prop.Funds_Out, amount + amtPlusminus)
                data.WhereNotEqual(prop.Session_ID, sessionid)
                data.OrderAscending(prop.PrimaryKey)
            End Sub


            ''' <summary>
            ''' The window is dt ± hrs; callers here pass 1.
            ''' </summary>
            Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
                Return New StartEnd(dt.AddHours(-hrs), dt.AddHours(hrs))
            End Function
        End Class

        ''' <summary>
        ''' Plain date-range filter, optionally limited to one EGM. The range itself can be widened
        ''' in place.
        ''' </summary>
        Public Class SEParameters
            Inherits Paramaters
            Public StartDate As DateTime = #1/1/1900#
            Public EndDate As DateTime = #1/1/1900#

            Public EGMID As Long = -1

            ''' <summary>
            ''' Takes the EGM's primary key, so an EGM filter is always applied.
            ''' </summary>
            Sub New(egm As EGM, startDate As DateTime, endDate As DateTime)
                Me.StartDate = startDate
                Me.EndDate = endDate
                EGMID = egm.PrimaryKey
            End Sub

            ''' <summary>
            ''' Leaves EGMID at -1, so updatesqldata adds no EGM condition.
            ''' </summary>
            Public Sub New(startDate As DateTime, endDate As DateTime)
                Me.StartDate = startDate
                Me.EndDate = endDate

            End Sub

            Public Sub New(startDate As DateTime, endDate As DateTime, EGMID As Long)
                Me.StartDate = startDate
                Me.EndDate = endDate
                Me.EGMID = EGMID
            End Sub

            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")
                With data
                    .WhereGreaterorEqual(prop.UpdateTime, StartDate)
                    .WhereLessorEqual(prop.UpdateTime, EndDate)


                    If EGMID <> -1 Then
                        .Where(prop.EGM_ID, EGMID)
                    End If

                    .OrderAscending(prop.PrimaryKey)

                End With
            End Sub

            ''' <summary>
            ''' Changes the stored range itself: 10:00–12:00 widened by 2 becomes 08:00–14:00, and
            ''' later filters use the wider range.
            ''' </summary>
            Sub Expandhours(hrs As Integer)
                StartDate = StartDate.AddHours(-hrs)
                EndDate = EndDate.AddHours(hrs)
            End Sub

            Sub Expandminutes(mins As Integer)
                StartDate = StartDate.AddMinutes(-mins)
                EndDate = EndDate.AddMinutes(mins)
            End Sub

            ''' <summary>
            ''' Unlike Expandhours, this returns a new widened window and leaves the stored range
            ''' unchanged.
            ''' </summary>
            Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
                Return New StartEnd(StartDate.AddHours(-hrs), EndDate.AddHours(hrs))
            End Function
        End Class

        ''' <summary>
        ''' Filter on one session, optionally narrowed to one EGM.
        ''' </summary>
        Public Class SesionIdParam
            Inherits Paramaters
            Dim _sessionId As Long
            Dim _egm As EGM
            Public Sub New(sessionId As Long, Optional egm As EGM = Nothing)
                _sessionId = sessionId
                _egm = egm


            End Sub

            Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")

                With data
                    .Where(prop.Session_ID, _sessionId)
                    If _egm IsNot Nothing Then
                        .Where(prop.EGM_ID, _egm.PrimaryKey)

                    End If
                    .OrderAscending(prop.PrimaryKey)

                End With
            End Sub

            ''' <summary>
            ''' Nothing means no window. The base GetTempdataFromDates(StartEnd) treats Nothing as a
            ''' reason to query the current table unconditionally.
            ''' </summary>
            Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
                Return Nothing
            End Function
        End Class

    End Class

    ''' <summary>
    ''' Plain UpdateTime range filter, with no ordering added.
    ''' </summary>
    Public Class DateOnlyParameters
        Inherits Paramaters

        Private _startTime As DateTime
        Private _endTime As DateTime

        Sub New(startTime As Date, endTime As Date)
            _startTime = startTime
            _endTime = endTime
        End Sub

        Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")
            data.WhereGreaterorEqual(prop.UpdateTime, _startTime)
            data.WhereLessorEqual(prop.UpdateTime, _endTime)
        End Sub

        ''' <summary>
        ''' The window is the stored range as given.
        ''' </summary>
        Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
            Return New StartEnd(_startTime, _endTime)
        End Function
    End Class

    ''' <summary>
    ''' Filter on the sessions listed in an alert.
    ''' </summary>
    Public Class ADSessionListParamaters
        Inherits Paramaters
        Dim _ad As DAL.OBJ.AlertData
        Sub New(ad As DAL.OBJ.AlertData)
            _ad = ad
        End Sub

        Public Overrides Sub updatesqldata(prop As WatchGroupDataDirect.lProp, data As JoinInfo, Optional pkname As String = "", Optional stableName As String = "")
            data.WhereIn(prop.Session_ID, _ad.SessionPkList)

        End Sub


        Public Overrides Function GetExpandedHours(hrs As Integer) As StartEnd
            ' The window is always one day either side of the alert's updatedTime.
            Return New StartEnd(_ad.updatedTime.AddDays(-1), _ad.updatedTime.AddDays(1))
        End Function
    End Class

    ''' <summary>
    ''' Archive holder for this reporter; it builds and checks the archive tables when initialised.
    ''' </summary>
    Private Class ArchHold
        Inherits ArchiveReporter(Of WatchGroupDataDirect, WatchGroupDataDirect).ReportArchHolder


        Sub New(parent As AllWatchGroupData)
            MyBase.New(parent)

        End Sub
        Private ReadOnly Property Parent As AllWatchGroupData
            Get
                Return CType(_parent, AllWatchGroupData)
            End Get
        End Property
        ''' <summary>
        ''' Only the archive table check runs here; the base Init is not called.
        ''' </summary>
        Public Overrides Sub Init()
            MyBase.BuildandCheckAchiveTables()

        End Sub

        ''' <summary>
        ''' Passes straight through to the base archive query.
        ''' </summary>
        Public Overrides Function Runquery(Of g As {New, SQLLib.SqlObject})(sqldata As JoinInfo, startDate As DateTime, enddate As DateTime, Optional lst As List(Of g) = Nothing) As List(Of g)

            Return MyBase.Runquery(Of g)(sqldata, startDate, enddate, lst)
        End Function
    End Class

    ''' <summary>
    ''' Mutable start/end pair passed between Paramaters and the query stages. Both fields default
    ''' to a fixed sentinel date.
    ''' </summary>
    Public Class StartEnd
        Public StartDate As DateTime = #1/1/1900#
        Public EndDate As DateTime = #1/1/1900#
        Sub New(startDate As DateTime, endDate As DateTime)
            Me.StartDate = startDate
            Me.EndDate = endDate

        End Sub

    End Class

    Partial Public Class FirstLastWgd(Of t As WGD)
        Implements IFirstLastWgd
        ''' <summary>
        ''' Rows in the order they were given. First and Last therefore depend on the sort the
        ''' caller applied.
        ''' </summary>
        Private _lst As List(Of t)

        ''' <summary>
        ''' ResetNo of the last row, or -1 for a null or empty list.
        ''' </summary>
        Public ReadOnly Property LastResetNo As Long
            Get
                If _lst?.Count > 0 Then
                    Return _lst.Last.ResetNo
                End If
                Return -1
            End Get
        End Property
        Public ReadOnly Property FirstResetNo As Long
            Get
                If _lst?.Count > 0 Then
                    Return _lst.First.ResetNo
                End If
                Return -1
            End Get
        End Property

        ''' <summary>
        ''' The wrapped list itself, exposed untyped through the interface.
        ''' </summary>
        Public ReadOnly Property Lst As IList Implements IFirstLastWgd.Lst
            Get
                Return _lst
            End Get
        End Property

        ''' <summary>The rows' session ids, each once, in list order.</summary>
        Public ReadOnly Property Sessions As List(Of Long) Implements IFirstLastWgd.Sessions
            Get
                If _lst Is Nothing Then Return New List(Of Long)
                Return _lst.Select(Function(w) w.Session_ID).Distinct().ToList()
            End Get
        End Property


        ''' <summary>
        ''' UpdateTime of the first row, or DateNotSet when the list is null or empty.
        ''' </summary>
        Public ReadOnly Property Start As Date Implements IFirstLastWgd.Start
            Get
                If _lst?.Count > 0 Then
                    Return _lst(0).UpdateTime

                End If
                Return DateNotSet

            End Get
        End Property


        ''' <summary>
        ''' UpdateTime of the last row, or DateNotSet when the list is null or empty.
        ''' </summary>
        Public ReadOnly Property EndDate As Date Implements IFirstLastWgd.EndDate
            Get
                If _lst?.Count > 0 Then
                    Return _lst.Last.UpdateTime
                End If
                Return DateNotSet
            End Get
        End Property


        ''' <summary>
        ''' True when the last row's session is one that TempTableChecker says uses the temporary
        ''' session tables.
        ''' </summary>
        Public ReadOnly Property UseTempTable As Boolean Implements IFirstLastWgd.UseTempTable
            Get
                If _lst.Count > 0 AndAlso TempTableChecker.Inst.UseTempSessions(_lst.Last.Session_ID) Then
                    Return True
                End If
                Return False
            End Get
        End Property


        ''' <summary>
        ''' First row, or Nothing when the list is null or empty.
        ''' </summary>
        Public ReadOnly Property First As WGD Implements IFirstLastWgd.First
            Get
                If _lst?.Count > 0 Then
                    Return _lst(0)
                End If
                Return Nothing

            End Get
        End Property

        ''' <summary>
        ''' Parameterless form, leaving the list unset, so the null-checked properties return their
        ''' defaults.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(lst As List(Of t))
            Me._lst = lst
        End Sub
    End Class


    ''' <summary>
    ''' Session-chain builder for the non-generic path. It resolves each session from the temp or
    ''' main session service and loads rows through the parent's GetFromSessionId.
    ''' </summary>
    Public Class SessionTotalBuilder
        Inherits AllSessionTotals
        Protected _parent As AllWatchGroupData
        Public Sub New(isess As ISession, parent As AllWatchGroupData)

            MyBase.New(isess, parent)

        End Sub

        ''' <summary>
        ''' Stores the parent after base construction so later calls to GetNewMe and lgetWGDList can
        ''' reach it.
        ''' </summary>
        Public Sub New(sessionid As Long, nextsad As AllSessionTotals, parent As AllWatchGroupData)
            MyBase.New(sessionid, nextsad, parent)
            _parent = parent
        End Sub

        ''' <summary>
        ''' Left empty, so fetching a session triggers no extra work here.
        ''' </summary>
        Protected Overrides Sub OnGetsession(sessionid As Long)

        End Sub

        Protected Overrides Sub setParent(parent As Object)
            _parent = CType(parent, AllWatchGroupData)
        End Sub


        ''' <summary>
        ''' Each earlier session gets a new builder sharing the same parent, with this builder
        ''' passed as its next link.
        ''' </summary>
        Protected Overrides Function GetNewMe(prevsessionid As Long, parent As AllSessionTotals) As AllSessionTotals
            Return New SessionTotalBuilder(prevsessionid, Me, _parent)
        End Function

        ''' <summary>
        ''' A session held in the temporary session tables is read from TempSesDirectSv; any other
        ''' session is read by key from SessionSv.
        ''' </summary>
        Protected Overrides Function lgetsession(sessionid As Long) As ISession


            If TempTableChecker.Inst.UseTempSessions(sessionid) Then
                Dim ses As ISession
                ses = TempSesDirectSv.Inst.ZGetOneBySession(sessionid)


                Return ses
            End If

            Return SessionSv.Inst.GetByPk(Of itSession)(sessionid)


        End Function


        ''' <summary>
        ''' Rows for one link of the chain come from the parent's GetFromSessionId, with no EGM
        ''' filter.
        ''' </summary>
        Protected Overrides Function lgetWGDList(sessionid As Long) As List(Of WGD)
            Return _parent.GetFromSessionId(sessionid)

        End Function
    End Class

    ''' <summary>
    ''' Typed session-chain builder on WGSessionex. The session is resolved before base
    ''' construction, and rows are loaded as t through the parent.
    ''' </summary>
    Public Class WGSessTotalBuilder(Of t As {New, WGD})
        Inherits Sessions.WGSessionex
        Protected _parent As AllWatchGroupData
        Sub New(sessionid As Long, parent As AllWatchGroupData)
            ' MyBase.New must be the first statement, so the session is fetched through a Shared
            ' helper inside that call.
            MyBase.New(getsession(sessionid))
            _parent = parent
        End Sub
        Public Sub New(session As ISession, parent As AllWatchGroupData)
            MyBase.New(session)
            _parent = parent
        End Sub

        ''' <summary>
        ''' Each session created further along the chain gets a builder of the same type t and the
        ''' same parent.
        ''' </summary>
        Protected Overrides Function GetNewMyType(session As ISession) As Sessions.WGSessionex
            Return New WGSessTotalBuilder(Of t)(session, _parent)
        End Function


        Protected Overrides Function lgetsession(sessionid As Long) As ISession

            Return getsession(sessionid)

        End Function

        ''' <summary>
        ''' Same temp-or-main choice as SessionTotalBuilder.lgetsession; it is Shared so the
        ''' constructor can call it before the base exists.
        ''' </summary>
        Protected Shared Function getsession(sessionid As Long) As ISession
            If TempTableChecker.Inst.UseTempSessions(sessionid) Then
                Return TempSesDirectSv.Inst.ZGetOneBySession(sessionid)


            End If

            Return SessionSv.Inst.GetByPk(Of itSession)(sessionid)
        End Function

        ''' <summary>
        ''' Rows for one session come from the parent's GetFromSessionIdOf(Of t), with no EGM
        ''' filter.
        ''' </summary>
        Protected Overrides Function GetWgdlist(sessionid As Long) As IList
            Return _parent.GetFromSessionIdOf(Of t)(sessionid)
        End Function
    End Class

    ''' <summary>
    ''' Reads rows from the temporary tables and then from the main table, merging them into one
    ''' list. The main query is bounded below the smallest temp WatchGroupData_ID, so it only asks
    ''' for rows older than the first temp row.
    ''' </summary>
    Public Class TempandMainWGDdatagetter

        ''' <summary>
        ''' Shared checker that decides, per session or date, whether the temporary tables hold
        ''' data; it is refreshed before each lookup.
        ''' </summary>
        Protected _ttd As TempTableChecker = TempTableChecker.Inst
        Protected _WGDSv As DAL.Serv.WGDSv = WGDSv.Inst
        Protected prop As WatchGroupDataDirect.lProp = WatchGroupDataDirect.Prop
        Protected _parent As AllWatchGroupData

        ''' <summary>
        ''' Rows from TempWGDatas for the session, only when the checker says the session uses temp
        ''' data. firstwgdId is set to their smallest WatchGroupData_ID and left unchanged when none
        ''' are found.
        ''' </summary>
        Protected Overridable Function GetTempdataFromSessionid(Of g As {New, WGD})(param As Paramaters, sessionid As Long, ByRef firstwgdId As Long) As List(Of g)
            _ttd.InitRefresh()


            Dim lst As New List(Of g)

            If _ttd.UseTempSessions(sessionid) Then
                ' The key and table name are redirected so the same Paramaters filters run against
                ' the temp table.
                Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, "TempWGData_ID", "TempWGDatas")

                lst = TempWgdDataDirectSv.Inst.GetListFromQuery(Of g)(data)
                If lst.Count > 0 Then
                    ' Example: temp ids 812, 805 and 820 leave firstwgdId at 805.
                    firstwgdId = lst(0).WatchGroupData_ID
                    For Each wgd As g In lst
                        firstwgdId = Min(wgd.WatchGroupData_ID, firstwgdId)
                    Next
                End If

            End If
            Return lst
        End Function
        ''' <summary>
        ''' Rows from TempWGDatas, only when the checker says data up to enddate is in the temp
        ''' table. firstwgdId receives their smallest WatchGroupData_ID.
        ''' </summary>
        Public Overridable Function GetTempdataFromDates(Of g As {New, WGD})(param As Paramaters, startdate As Date, enddate As Date, ByRef firstwgdId As Long) As List(Of g)
            Dim templst As New List(Of g)
            _ttd.InitRefresh()
            If _ttd IsNot Nothing AndAlso _ttd.UseTempWGD(enddate) Then

                Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, "TempWGData_ID", "TempWGDatas")
                ' If no SQL description could be built, the method logs the problem and returns
                ' the empty list instead of querying.
                If data Is Nothing Then
                    _parent.LogAlways("GetBetweenDates data was nothing ")
                    Return templst
                End If

                templst = TempWgdDataDirectSv.Inst.GetListFromQuery(Of g)(data)
                If templst IsNot Nothing AndAlso templst.Count > 0 Then
                    firstwgdId = templst(0).WatchGroupData_ID
                    For Each wgd As g In templst
                        firstwgdId = Min(wgd.WatchGroupData_ID, firstwgdId)
                    Next
                End If
            End If
            Return templst
        End Function


        ''' <summary>
        ''' Window form of the temp lookup. A Nothing window, as SesionIdParam gives, makes it query
        ''' the temp table without asking the checker.
        ''' </summary>
        Public Overridable Function GetTempdataFromDates(Of g As {New, WGD})(param As Paramaters, se As StartEnd, ByRef firstwgdId As Long) As List(Of g)
            _ttd.InitRefresh()
            Dim data As JoinInfo


            Dim templst As New List(Of g)
            ' OrElse stops se.EndDate from being read when se is Nothing.
            If se Is Nothing OrElse _ttd.UseTempWGD(se.EndDate) Then

                data = param.GetNewSqldata(Of g)(prop, "TempWGData_ID", "TempWGDatas")


                templst = TempWgdDataDirectSv.Inst.GetListFromQuery(Of g)(data)
                If templst.Count > 0 Then
                    firstwgdId = templst(0).WatchGroupData_ID
                    For Each wgd As g In templst
                        firstwgdId = Min(wgd.WatchGroupData_ID, firstwgdId)
                    Next
                End If
            End If
            Return templst
        End Function


        ''' <summary>
        ''' Temp lookup for single-result searches. It returns Nothing, not an empty list, when the
        ''' temp table has no matching rows.
        ''' </summary>
        Public Overridable Function Runtempqueryexit(Of g As {New, WGD})(param As Paramaters, ByRef firstwgdId As Long) As List(Of g)
            _ttd.InitRefresh()
            Dim templst As New List(Of g)

            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, "TempWGData_ID", "TempWGDatas")

            templst = TempWgdDataDirectSv.Inst.GetListFromQuery(Of g)(data)
            If templst.Count > 0 Then
                firstwgdId = templst(0).WatchGroupData_ID
                For Each wgd As g In templst
                    firstwgdId = Min(wgd.WatchGroupData_ID, firstwgdId)
                Next
                Return templst
            End If
            Return Nothing

        End Function


        Public Sub New(parent As AllWatchGroupData)
            _parent = parent
        End Sub

        ''' <summary>
        ''' The session's temp rows come first, then main-table rows whose primary key is below the
        ''' smallest temp WatchGroupData_ID. With no temp rows the bound is 0, and the whole session
        ''' is read from the main table.
        ''' </summary>
        Public Overridable Function RunqueryWithSessionId(Of g As {New, WGD})(param As Paramaters, sessionid As Long) As IList
            Dim firstwgdId As Long
            Dim lst As List(Of g) = GetTempdataFromSessionid(Of g)(param, sessionid, firstwgdId)

            ' The names are set explicitly to the main table, so this stage reads WatchGroupDatas
            ' even though the instance type would give the same table.
            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, "WatchGroupData_ID", "WatchGroupDatas", firstwgdId)
            Dim lst2 As IList = _WGDSv.GetListFromQuery(data)
            For Each itm As g In lst2
                lst.Add(itm)
            Next
            Return lst
        End Function


        ''' <summary>
        ''' Temp rows for the dates followed by main rows below the smallest temp id. Any exception
        ''' is logged and the rows gathered so far are returned, so a failed main query still yields
        ''' the temp rows.
        ''' </summary>
        Public Overridable Function GetBetweenDates(Of g As {New, WGD})(param As Paramaters, startdate As DateTime, enddate As DateTime) As List(Of g)

            Dim fullList As New List(Of g)
            Try
                Dim firstwgdId As Long

                fullList = GetTempdataFromDates(Of g)(param, startdate, enddate, firstwgdId)

                ' Default key and table names point this stage at the main table, bounded by the
                ' temp result.
                Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, , , firstwgdId)


                Dim lst = _WGDSv.GetListFromQuery(data.GetMe)
                For Each wgd As WGD In lst
                    fullList.Add(wgd)
                Next
                data = Nothing


            Catch ex As Exception
                _parent.LogException("GetBetweenDates ", ex)
            End Try
            Return fullList
        End Function

        ''' <summary>
        ''' Returns the temp rows when there are any. Otherwise it queries the main table, with a
        ''' bound of 0, since nothing was found, and always returns a non-null list.
        ''' </summary>
        Public Overridable Function Runqueryexit(Of g As {New, WGD})(param As Paramaters) As List(Of g)
            Dim firstwgdId As Long
            Dim templst As List(Of g) = Runtempqueryexit(Of g)(param, firstwgdId)
            Dim data As JoinInfo
            If templst IsNot Nothing AndAlso templst.Count > 0 Then

                Return templst

            Else
                If templst Is Nothing Then
                    templst = New List(Of g)
                End If
                data = param.GetNewSqldata(Of g)(prop, , , firstwgdId)
                Dim lst = _WGDSv.GetListFromQuery(data.GetMe)
                For Each wgd As WGD In lst
                    templst.Add(wgd)
                Next
                data = Nothing


                Return templst
            End If
        End Function
        ''' <summary>
        ''' Window form of GetBetweenDates. Unlike the date form it has no exception handling, so
        ''' failures reach the caller.
        ''' </summary>
        Public Overridable Function GetBetweenDates(Of g As {New, WGD})(param As Paramaters, se As StartEnd) As List(Of g)
            Dim firstwgdId As Long
            Dim tempdata As List(Of g) = GetTempdataFromDates(Of g)(param, se, firstwgdId)


            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, , , firstwgdId)


            Dim lst = _WGDSv.GetListFromQuery(data.GetMe)
            For Each wgd As WGD In lst
                tempdata.Add(wgd)
            Next


            data = Nothing

            Return tempdata
        End Function

        Public Function GetFromMemberSessions(Of g As {New, WGD})(lst As List(Of MemberSessionsDir), lastdate As DateTime) As List(Of g)

        End Function

        ''' <summary>
        ''' Re-reads the main service instance and refreshes the temp checker;
        ''' AllWatchGroupData.Init calls this.
        ''' </summary>
        Public Sub Init()
            _WGDSv = WGDSv.Inst
            _ttd.InitRefresh()
        End Sub
    End Class


    ''' <summary>
    ''' Meter variant of the getter. Its temp stage reads AACurrentMeterData instead of TempWGDatas,
    ''' flags those rows with SetIsAameter, and bounds the main query by MeterData_ID greater than
    ''' the largest meter id seen.
    ''' </summary>
    Public Class TempMainWGDAAmeter
        Inherits TempandMainWGDdatagetter


        ''' <summary>
        ''' Meter rows come first, then main rows with MeterData_ID above the largest meter id.
        ''' Exceptions are logged and the partial list is returned.
        ''' </summary>
        Public Overrides Function GetBetweenDates(Of g As {New, WGD})(param As Paramaters, startdate As DateTime, enddate As DateTime) As List(Of g)
            _ttd.InitRefresh()
            Dim fullList As New List(Of g)
            Try
                Dim firstmeterdata As Long = 0
                fullList = GetTempdataFromDates(Of g)(param, startdate, enddate, firstmeterdata)


                Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop)
                ' Example: meter ids 40 and 42 give a bound of 42, so only main rows with
                ' MeterData_ID above 42 are added. With no meter rows the main query is unbounded.
                If firstmeterdata > 0 Then
                    data.WhereGreater(WatchGroupData.Prop.MeterData_ID, firstmeterdata)
                End If

                Dim lst = _WGDSv.GetListFromQuery(data.GetMe)
                For Each wgd As WGD In lst
                    fullList.Add(wgd)
                Next
                data = Nothing


            Catch ex As Exception
                _parent.LogException("GetBetweenDates ", ex)
            End Try
            Return fullList
        End Function
        ''' <summary>
        ''' The meter table is queried on every call; unlike the base version, the dates are not
        ''' checked against the temp checker.
        ''' </summary>
        Public Overrides Function GetTempdataFromDates(Of g As {New, WGD})(param As Paramaters, startdate As Date, enddate As Date, ByRef lastmeterdataId As Long) As List(Of g)
            Dim templst As New List(Of g)

            ' Redirects the filters to the meter table, keyed by MeterData_ID.
            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, "MeterData_ID", "AACurrentMeterData")
            If data Is Nothing Then
                _parent.LogAlways("GetBetweenDates data was nothing ")
                Return templst
            End If

            templst = TempWgdDataDirectSv.Inst.GetListFromQuery(Of g)(data)
            If templst IsNot Nothing AndAlso templst.Count > 0 Then

                For Each wgd As g In templst
                    ' Each row from the meter table is flagged before being merged, so downstream
                    ' code can tell these rows apart from main-table rows.
                    wgd.SetIsAameter()
                    lastmeterdataId = Math.Max(wgd.MeterData_ID, lastmeterdataId)
                Next
            End If

            Return templst
        End Function


        ''' <summary>
        ''' Returns the meter rows when any exist. Otherwise main rows are fetched, bounded by the
        ''' meter id when it is non-zero, and a non-null list is always returned.
        ''' </summary>
        Public Overrides Function Runqueryexit(Of g As {New, WGD})(param As Paramaters) As List(Of g)
            _ttd.InitRefresh()
            Dim lastmeterdataid As Long
            Dim templst As List(Of g) = Runtempqueryexit(Of g)(param, lastmeterdataid)

            If templst IsNot Nothing AndAlso templst.Count > 0 Then

                Return templst

            End If


            If templst Is Nothing Then
                templst = New List(Of g)
            End If
            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop)

            If lastmeterdataid > 0 Then
                data.WhereGreater(WatchGroupData.Prop.MeterData_ID, lastmeterdataid)
            End If
            Dim lst = _WGDSv.GetListFromQuery(data.GetMe)
            For Each wgd As WGD In lst
                templst.Add(wgd)
            Next
            data = Nothing
            If templst Is Nothing Then
                Return New List(Of g)

            End If
            Return templst

        End Function
        ''' <summary>
        ''' Meter-table lookup for single-result searches. It returns Nothing when empty and records
        ''' the largest MeterData_ID when rows exist.
        ''' </summary>
        Public Overrides Function Runtempqueryexit(Of g As {New, WGD})(param As Paramaters, ByRef lastmeterdataid As Long) As List(Of g)
            Dim templst As New List(Of g)

            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, "MeterData_ID", "AACurrentMeterData")
            templst = TempWgdDataDirectSv.Inst.GetListFromQuery(Of g)(data)
            If templst.Count > 0 Then
                For Each wgd As g In templst
                    wgd.SetIsAameter()
                    lastmeterdataid = Math.Max(wgd.MeterData_ID, lastmeterdataid)
                Next
                Return templst

            End If
            Return Nothing

        End Function
        ''' <summary>
        ''' Session form of the meter variant: meter rows for the session, then main rows above the
        ''' largest meter id.
        ''' </summary>
        Public Overrides Function RunqueryWithSessionId(Of g As {New, WGD})(param As Paramaters, sessionid As Long) As IList
            _ttd.InitRefresh()

            Dim lastmeterdataid As Long
            Dim tempList As List(Of g) = GetTempdataFromSessionid(Of g)(param, sessionid, lastmeterdataid)
            Dim _ut As DateTime = _ttd.TimeForUsingTempData

            ' The main-table names are given explicitly, and the meter bound is added only when
            ' meter rows were found.
            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, "WatchGroupData_ID", "WatchGroupDatas")
            If lastmeterdataid > 0 Then
                data.WhereGreater(WatchGroupData.Prop.MeterData_ID, lastmeterdataid)
            End If
            Dim lst = _WGDSv.GetListFromQuery(data)
            For Each wgd As g In lst
                tempList.Add(wgd)
            Next

            Return tempList
        End Function
        ''' <summary>
        ''' Queries the meter table regardless of whether the checker marks the session as using
        ''' temp data, and flags each row found.
        ''' </summary>
        Protected Overrides Function GetTempdataFromSessionid(Of g As {New, WGD})(param As Paramaters, sessionid As Long, ByRef lastmeterdataid As Long) As List(Of g)
            Dim lst As New List(Of g)

            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop, "MeterData_ID", "AACurrentMeterData")

            lst = TempWgdDataDirectSv.Inst.GetListFromQuery(Of g)(data)
            If lst.Count > 0 Then

                For Each wgd As g In lst
                    wgd.SetIsAameter()
                    lastmeterdataid = Math.Max(wgd.MeterData_ID, lastmeterdataid)
                Next

            End If
            Return lst
        End Function


        Public Sub New(parent As AllWatchGroupData)
            MyBase.New(parent)
        End Sub

        ''' <summary>
        ''' Window form of the meter variant. The window does not limit the meter lookup; it only
        ''' reaches the filters through the Paramaters object.
        ''' </summary>
        Public Overrides Function GetBetweenDates(Of g As {New, WGD})(param As Paramaters, se As StartEnd) As List(Of g)

            _ttd.InitRefresh()

            Dim firstmeterdataid As Long
            Dim fulllst As List(Of g) = GetTempdataFromDates(Of g)(param, se, firstmeterdataid)
            Dim data As JoinInfo = param.GetNewSqldata(Of g)(prop)
            If firstmeterdataid > 0 Then
                data.WhereGreater(WatchGroupData.Prop.MeterData_ID, firstmeterdataid)
            End If


            Dim lst = _WGDSv.GetListFromQuery(data.GetMe)
            For Each wgd As WGD In lst
                fulllst.Add(wgd)
            Next
            data = Nothing

            Return fulllst
        End Function

        ''' <summary>
        ''' Queries the meter table without consulting the window or the checker. lastmeterdataid
        ''' ends up as the largest MeterData_ID among the rows.
        ''' </summary>
        Public Overrides Function GetTempdataFromDates(Of g As {New, WGD})(param As Paramaters, se As StartEnd, ByRef lastmeterdataid As Long) As List(Of g)

            Dim data As JoinInfo
            Dim lst As New List(Of g)
            data = param.GetNewSqldata(Of g)(prop, "MeterData_ID", "AACurrentMeterData")


            lst = TempWgdDataDirectSv.Inst.GetListFromQuery(Of g)(data)
            If lst.Count > 0 Then

                For Each wgd As g In lst
                    wgd.SetIsAameter()
                    lastmeterdataid = Math.Max(wgd.MeterData_ID, lastmeterdataid)
                Next

            End If
            Return lst
        End Function

    End Class

    ''' <summary>
    ''' Base-service wrapper over the TempWGDatas table. It records the temp table's starting time
    ''' and last session id, and the first row id of each query result.
    ''' </summary>
    Public Class TempWGDdatandServ
        Inherits ArchiveReporter(Of WatchGroupDataDirect, WatchGroupDataDirect).MainDBServiceData
        ''' <summary>
        ''' Row read from TempTableDataSv by InitLastTempTablecleartimeandLastId; it stays Nothing
        ''' until that method runs.
        ''' </summary>
        Private _tt As TempTableData

        ''' <summary>
        ''' Begins at a fixed sentinel date; Startdate falls back to a default while it still holds
        ''' that value.
        ''' </summary>
        Private _startTime As Date = #1/1/1900#


        Private _lastSessionId As Long = 0
        ''' <summary>
        ''' Set to the WatchGroupData_ID of the first row returned by the last GetListFromQuery.
        ''' This is the first row, not the smallest id.
        ''' </summary>
        Public firstwgdId As Long

        Sub New()
            MyBase.New(WGDSv.Inst)


        End Sub

        ''' <summary>
        ''' Sets the start time and last session id from the temp-table record. When there is no
        ''' record, or its last update time is still the sentinel, the start is today's date plus
        ''' the site opening time: an opening of 06:30 gives today at 06:30.
        ''' </summary>
        Public Sub InitLastTempTablecleartimeandLastId()


            _tt = TempTableDataSv.Inst.GetOne
            If _tt Is Nothing Then
                Dim sc As DAL.OBJ.SiteConfigSetting = SiteConfigSettingSv.Inst.ZGetSiteConfig()

                _startTime = Now.Date + sc.SiteOpeningDT.TimeOfDay


            Else
                ' StartId is derived from this value, so the next id used is one past the last
                ' session recorded.
                _lastSessionId = _tt.LastSession_ID

                ' A record that still carries the sentinel update time is treated like a missing
                ' one.
                If _tt.LastWGDUpdateTime <> #1/1/1900# Then


                    _startTime = _tt.LastWGDUpdateTime
                Else
                    Dim sc As DAL.OBJ.SiteConfigSetting = SiteConfigSettingSv.Inst.ZGetSiteConfig()

                    _startTime = Now.Date + sc.SiteOpeningDT.TimeOfDay

                End If

            End If

        End Sub

        ''' <summary>
        ''' Runs the base query unchanged and notes the first row's WatchGroupData_ID when the
        ''' result type is a WGD; other types leave firstwgdId as it was.
        ''' </summary>
        Public Overrides Function GetListFromQuery(Of g As {New, SQLLib.SqlObject})(sqldata As JoinInfo) As List(Of g)
            Dim lst As List(Of g) = MyBase.GetListFromQuery(Of g)(sqldata)

            If lst.Count > 0 Then
                Dim wgd As WGD = TryCast(lst(0), WGD)
                If wgd IsNot Nothing Then
                    firstwgdId = wgd.WatchGroupData_ID
                End If
            End If

            Return lst

        End Function

        ''' <summary>
        ''' The SQL description is always built from a WGD, whatever the caller's type.
        ''' </summary>
        Protected Overrides Function CreatenewSqldata() As JoinInfo
            Dim g As WGD


            g = New WGD
            Return g.SqlData(Of WGD)()
        End Function

        ''' <summary>
        ''' The temp table name and key name below are the same ones the getters pass to
        ''' GetNewSqldata for their temp stage.
        ''' </summary>
        Public Overrides ReadOnly Property TableName As String
            Get
                Return "TempWGDatas"
            End Get
        End Property

        Public Overrides ReadOnly Property DictionaryTableName As String
            Get
                Return "TempWGDatas"
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeName As String
            Get
                Return "TempWGData_ID"
            End Get
        End Property

        ''' <summary>
        ''' The stored start time, or today at 06:00 when InitLastTempTablecleartimeandLastId has
        ''' not replaced the sentinel.
        ''' </summary>
        Public Overrides ReadOnly Property Startdate As DateTime
            Get
                If _startTime <> #1/1/1900# Then
                    Return _startTime
                End If
                Return Now.Date.AddHours(6)
            End Get
        End Property

        ''' <summary>
        ''' One past the last session id from the temp-table record; 1 when no record was read.
        ''' </summary>
        Protected Overrides ReadOnly Property StartId As Long
            Get
                Return _lastSessionId + 1
            End Get
        End Property

        ''' <summary>
        ''' No upper id limit.
        ''' </summary>
        Public Overrides ReadOnly Property LastId As Long
            Get
                Return Long.MaxValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Untyped view of a FirstLastWgd, so callers can read the first row, the time span, the
    ''' session ids and the temp-table flag without knowing the row type.
    ''' </summary>
    Public Interface IFirstLastWgd
        ReadOnly Property Start As Date

        ReadOnly Property EndDate As Date

        ReadOnly Property Sessions As List(Of Long)

        ReadOnly Property First As WGD

        ReadOnly Property Lst As IList
        ReadOnly Property UseTempTable As Boolean
    End Interface

End Class
End Namespace
