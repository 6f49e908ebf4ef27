' Loads ADL temporary sessions for the id range and time window of an EgmDictionary, and wraps
' each long session in an AllsessionHolder that holds its meter (AMC) rows.
' JoinsessionsandCreateAmlandNMAlerts then runs two passes over these holders. The first pass
' guesses which earlier session a ticket-in or ticket-out came from and rewrites long session ids
' in the alert data, the temp sessions and the alert send keeper. The dictionary is then rebuilt
' from storage, so the second pass raises AML, Ilga and non-member alerts on the joined sessions.
' AdlNMSesTotalsNew exposes AMC meter totals through the session-totals interfaces, dividing
' stored amounts by 100 for the decimal views.
Imports AMLDAL2.SQL.Objects
Imports CR
Imports CR.Extensions
Imports DAL
Imports NMPApp
Imports NMPApp.PlaySafe
Imports NMPApp.Tickets
Imports CyroRo.ServiceFuncs
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler
Imports SharedSourceDal

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass


        Partial Class EGMHolder
            ''' <summary>
            ''' What each machine collects on its own and doing Adl like processing of non cash
            ''' </summary>
            ''' <remarks></remarks>
            Partial Public Class ADLHolder

                ''' <summary>
                ''' Builds the holders keyed by long session id, then fills each holder's AmcDdict.
                ''' A meter row goes in as short-session data when its Session_ID is a key, and as
                ''' long-session data when its LongSession_ID is a key, so one row can land in both.
                ''' </summary>
                Private Shared Function GetAllsessionHolderdictByLongSId(ByVal dtfromto As MaxMinTimes, ByVal egmdict As EgmDictionary) As Dictionary(Of Long, AllsessionHolder)
                    Dim r As New Dictionary(Of Long, AllsessionHolder)
                    ' The smallest and largest EGM ids of the dictionary bound the query, so
                    ' sessions of machines between them that are not in the dictionary can also
                    ' come back; GetHolder filters those.
                    Dim ids As EgmDictionary.PartialEgmListGetter.Minmax = egmdict.PartialListGetter.MaxMinvalues
                    Dim lst = DAL.Serv.TempSesDirectSv.Inst.GetAllBetween(Of ADLTempSessionLogic)(dtfromto.FirstUpdateTime, dtfromto.MaxUpdateTime, ids.MinId, ids.MaxID)
                    egmdict.PartialListGetter.AddDatafound(lst, "TempSesDirectSv.Inst.GetAllBetween")

                    ' started begins at Date.MaxValue so the first FirstUpdate always replaces it;
                    ' lastupdate and lastread begin at Date's default minimum, so any real time is
                    ' larger.
                    Dim started As Date = Date.MaxValue
                    Dim lastupdate As Date
                    Dim lastread As Date
                    If lst IsNot Nothing Then

                        For Each tsl As ADLTempSessionLogic In lst
                            Dim egmh As EGMHolder = SI._PMMachineInfoHandler.GetHolder(tsl.EGM_ID)
                            ' A session is kept only when its machine has a holder, and only its
                            ' first row per long session id is kept; later duplicates are dropped.
                            ' The time extremes below still count every row, kept or not.
                            If egmh IsNot Nothing AndAlso Not r.ContainsKey(tsl.LongSession_ID) Then
                                r.Add(tsl.LongSession_ID, New AllsessionHolder(tsl, egmh))
                            End If
                            If started > tsl.FirstUpdate Then
                                started = tsl.FirstUpdate
                            End If
                            If tsl.LastUpdate > lastupdate Then
                                lastupdate = tsl.LastUpdate
                            End If
                            If tsl.LastReadTime > lastread Then
                                lastread = tsl.LastReadTime
                            End If
                        Next
                        ' Logs only when rows came back; an empty result stays silent and yields
                        ' an empty dictionary.
                        If lst.Count > 0 Then
                            SI.LogAlways(ids.ToString & " firsttime " & started.AusShortTime & " lasttime  " & lastupdate.AusShortTime & " last read " & lastread.AusShortTime)
                        End If
                    End If
                    ' Keys are queried in batches of 20 (see GetListListIds), so each meter-data
                    ' query gets a bounded id list.
                    Dim lstlst = GetListListIds(r)
                    For Each lst2 In lstlst

                        Dim lid As String = CSV.Converter.GetPropertyFromLongs(lst2)
                        ' Meter rows are limited to MaxUpdateTime, the same upper bound used for
                        ' the sessions.
                        Dim dictamc = DAL.OBJ.AACurrentMeterData.DB.GetDatabylongSesslist(Of AMC)(lst2, dtfromto.MaxUpdateTime)
                        For Each tsl As AMC In dictamc.Values
                            If r.ContainsKey(tsl.Session_ID) Then
                                r(tsl.Session_ID).AmcDdict.AddToShortSession(tsl)
                            End If
                            If r.ContainsKey(tsl.LongSession_ID) Then
                                r(tsl.LongSession_ID).AmcDdict.AddToLongSession(tsl)
                            End If
                        Next
                    Next
                    Return r
                End Function

                ''' <summary>
                ''' Splits the keys, in dictionary order, into lists of at most 20. A new list
                ''' starts at indexes 0, 20, 40 and so on, so 45 keys give lists of 20, 20 and 5. A
                ''' null or empty dictionary gives an empty outer list, and the caller's loop then
                ''' does nothing.
                ''' </summary>
                Private Shared Function GetListListIds(ByVal dictals As Dictionary(Of Long, AllsessionHolder)) As List(Of List(Of Long))
                    Dim r As New List(Of List(Of Long))
                    If dictals IsNot Nothing Then
                        Dim lst = dictals.Keys.ToList
                        For index As Integer = 0 To lst.Count - 1
                            If index Mod 20 = 0 Then
                                r.Add(New List(Of Long))
                            End If
                            r.Last.Add(lst(index))
                        Next
                    End If
                    Return r
                End Function

                ''' <summary>
                ''' Both passes use the same MaxMinTimes instance, so the rebuild reads the same
                ''' window as the first load.
                ''' </summary>
                Public Shared Sub JoinsessionsandCreateAmlandNMAlerts(ByVal egmdict As EgmDictionary)
                    Dim dtf As DateTime = SI.GetDate
                    Dim dtfromto As New MaxMinTimes
                    Dim dictals As Dictionary(Of Long, AllsessionHolder) = GetAllsessionHolderdictByLongSId(dtfromto, egmdict)


                    ' The holder of all loaded sessions is what the guesswork searches, so matches
                    ' can cross machines and sessions in this batch.
                    Dim tadlh As New TempADLDataHolder(dictals)


                    Dim count As Integer
                    For Each als As AllsessionHolder In dictals.Values
                        ' Machines that import no tickets take no part in the ticket matching, but
                        ' they still get alerts in the second pass.
                        If als.Egmh.TicketingImport = TicketImportTypes.ImportNoTickets Then
                            Continue For
                        End If

                        als.FindprevioussessionsByGuesswork(tadlh)
                        ' Only the first holder processed is logged, to keep the log short on
                        ' large batches.
                        If count = 0 Then
                            SI.LogPSA("FindprevioussessionsByGuesswork machine " & als.Egmh.MachineId)
                        End If
                        count += 1
                    Next
                    If dictals.Count > 0 Then
                        SI.LogPSA("Found " & dictals.Count & " sessions to process " & dtfromto.ToString & " guess count " & count.ToString)
                    End If
                    SI._ExChecker.SetStageLog("After  FindprevioussessionsByGuesswork")

                    ' Rebuilt because FindprevioussessionsByGuesswork rewrote long session ids in
                    ' storage. Without the reload, alerts would be raised on the pre-join
                    ' grouping.
                    dictals = GetAllsessionHolderdictByLongSId(dtfromto, egmdict)
                    SI.LogPSA("CreateNmandAMLAlertsAdjustPMcash dict count = " & dictals.Count)
                    Dim onecount As Integer = 0
                    ' onecount is 0 only for the first holder, and
                    ' CreateNmandAMLAlertsAdjustPMcash logs only when its count is 0.
                    For Each als As AllsessionHolder In dictals.Values
                        als.CreateNmandAMLAlertsAdjustPMcash(onecount, dtfromto)
                        onecount += 1
                    Next
                    SI._ExChecker.SetStageLog("After  GetAllsessionHolderdictByLongSId")
                    SI._ExChecker.SetStageLog("After  CreateWGDs")
                End Sub
                ''' <summary>
                ''' Represents all amcs  amls for each egm
                ''' </summary>
                ''' <remarks></remarks>
                Partial Public Class AllsessionHolder
                    ''' <summary>
                    ''' The temp session row this holder was built from; its Session_ID and
                    ''' SessionfindsComplete drive the guesswork.
                    ''' </summary>
                    Protected _sess As ADLTempSessionLogic
                    Protected _Adlh As ADLHolder

                    ''' <summary>
                    ''' Holds this session's meter rows split into short-session and long-session
                    ''' sets; filled by GetAllsessionHolderdictByLongSId after construction.
                    ''' </summary>
                    Friend AmcDdict As New DictShortLong
                    Public Const TIME_DELAY_IN_Seconds As Integer = 60

                    Public Sub CreateNonMemberalertsfortest(ByVal atype As AlertTypes)
                        Dim egm As Overriders.EGMLogic = GetEGM
                        If egm IsNot Nothing Then
                            Dim AllSesTotals = AmcDdict.GetAlltotalsNew(egm)
                            ' Test alerts are sent only for sessions with no member data, the same
                            ' rule the live path uses.
                            If AllSesTotals IsNot Nothing AndAlso AllSesTotals.MultiOrSingle.HasMemberData = False Then
                                _Adlh.PSAB.CheckNonmembertestAlertsSend(atype, AmcDdict, AllSesTotals, True)
                            End If
                        End If
                    End Sub
                    ''' <summary>
                    ''' The order of checks matters. A missing EGM ends the call, and totals updated
                    ''' after the window's MaxUpdateTime are skipped so they are not alerted on
                    ''' partial data. AML and Ilga alerts are created for any session with totals,
                    ''' but non-member alerts only when there is no member data.
                    ''' </summary>
                    Public Sub CreateNmandAMLAlertsAdjustPMcash(ByVal logcount As Integer, ByVal datefromto As MaxMinTimes)
                        Dim egm As Overriders.EGMLogic = GetEGM
                        If egm Is Nothing Then
                            SI.LogPSA("CreateNmandAMLAlertsAdjustPMcash GetEGM is Nothing")
                            Exit Sub
                        End If

                        Dim AllSesTotals = AmcDdict.GetAlltotalsNew(egm)
                        If AllSesTotals IsNot Nothing Then
                            Dim last = AllSesTotals.MultiOrSingle.LastUpdateTime
                            ' Example: MaxUpdateTime 10:00 and a last update of 10:02 gives an
                            ' early return, and no alert of either kind is raised for this holder.
                            If last > datefromto.MaxUpdateTime Then
                                SI.LogAlways("CreateNmandAMLAlertsAdjustPMcash LastUpdateTime is greater than latest time for AML update machine  " & egm.MachineID & " LastUpdateTime: " & last & " LatestTimeForAMLUpdate: " & datefromto.MaxUpdateTime.AusShortTime)
                                Exit Sub
                            End If
                        End If
                        If AllSesTotals IsNot Nothing Then
                            If logcount = 0 Then
                                SI.LogPSA("Create_AML_and_IlgaAlerts2 machine " & egm.MachineID)
                            End If

                            SI._AllAlertBuilder.Create_AML_and_IlgaAlerts2(AllSesTotals, egm)
                            If AllSesTotals.MultiOrSingle.HasMemberData = False Then
                                If logcount = 0 Then
                                    SI.LogPSA("CheckNonmemberAlertsSend machine  " & egm.MachineID)
                                End If
                                _Adlh.PSAB.CheckNonmemberAlertsSend(AmcDdict, AllSesTotals, True)
                            Else
                                If logcount = 0 Then
                                    SI.LogPSA("CreateNmandAMLAlertsAdjustPMcash ignore has member data machine  " & egm.MachineID)
                                End If
                            End If
                        Else
                            If logcount = 0 Then
                                SI.LogPSA("CreateNmandAMLAlertsAdjustPMcash AllSesTotals is Nothing machine  " & egm.MachineID)
                            End If
                        End If

                    End Sub

                    ''' <summary>
                    ''' Runs only while the session's finds are not complete. The ticket-in loop
                    ''' joins at most one row per call because both branches leave the loop after a
                    ''' match. The ticket-out loop tries every qualifying row.
                    ''' </summary>
                    Public Overridable Sub FindprevioussessionsByGuesswork(ByVal tadlh As TempADLDataHolder)
                        If _sess.SessionfindsComplete = False Then
                            For Each amc In AmcDdict.ShortSessionValues
                                ' A candidate must look like a ticket-in at this site, carry
                                ' non-cash funds in, and not yet be linked to a previous long
                                ' session or a matched funds out; rows already joined are skipped.
                                If amc.IsProbablyTicketIn(_Adlh._parent.Site_parent) AndAlso amc.GetNonCashFundinForsearch > 0 AndAlso amc.PrevLongSession_ID = 0 AndAlso amc.MatchedFundsOut_ID = 0 Then
                                    ' Passes this session's id to the search alongside the row.
                                    Dim ins As TempADLDataHolder.AMCthis = tadlh.ZSearchAllFundsOutLessthan(amc, _sess.Session_ID)
                                    If ins IsNot Nothing Then
                                        SI.LogAlways("AlertDataSv  Findprevbygesswork updating long session ids for in " & amc.ToString & " and out" & ins.ToString)
                                        ' The same (in-row long id, out-row long id) pair goes to
                                        ' the alert data, the temp sessions and the send keeper,
                                        ' so the three stores agree on the join.
                                        Serv.AlertDataSv.Inst.UpdateLongsessionIds(amc.LongSession_ID, ins.LongSession_ID)
                                        Serv.TempSesDirectSv.Inst.UpdateLongsessionIds(amc.LongSession_ID, ins.LongSession_ID)
                                        SI._AllAlertBuilder.Alertsendkeeper.UpdateLongSessions(amc.LongSession_ID, ins.LongSession_ID)

                                        amc.SaveMatchForBothWhenIHaveTicketsIn(ins, ins.HandpayAndVoucher)
                                        ' Adjusts the dictionary's long sessions for the found
                                        ' out-session and returns an id to store, or -1 when there
                                        ' is none.
                                        Dim amconeout As Long = AmcDdict.FindSessionOutAdjustLongSessionsAddToDict(ins.LongSession_ID)

                                        If amconeout = -1 Then
                                            Exit For
                                        Else
                                            amc.Saveprevlongsessionid(amconeout)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                            ' Mirror of the first loop for ticket-outs: a non-cash fund out that
                            ' has no matched meter row is searched against non-electronic debits
                            ' elsewhere.
                            For Each amc In AmcDdict.ShortSessionValues
                                If amc.IsProbablyTicketout(_Adlh._parent.Site_parent) Then
                                    Dim nonelect As Long = amc.GetNonCashFundoutForsearch
                                    If nonelect > 0 Then
                                        If amc.MatchedMeterData_ID = 0 Then
                                            Dim found As TempADLDataHolder.AMCthis = tadlh.ZSearchDebitNonelectronic(amc, _sess.Session_ID)
                                            If found IsNot Nothing Then
                                                SI.LogAlways("AlertDataSv  Findprevbygesswork updating long session ids for  in " & found.ToString & " and out " & amc.ToString)
                                                ' Argument order is reversed from the ticket-in
                                                ' case: the found row is the "in" side and this
                                                ' row's long session is the "out" side.
                                                Serv.AlertDataSv.Inst.UpdateLongsessionIds(found.LongSession_ID, amc.LongSession_ID)
                                                Serv.TempSesDirectSv.Inst.UpdateLongsessionIds(found.LongSession_ID, amc.LongSession_ID)

                                                amc.SaveMatchForBothWhenIHaveTicketsOut(found, nonelect)
                                                AmcDdict.FindSessionINAdjustLongSessionsAddToDict(found.LongSession_ID)

                                                SI._AllAlertBuilder.Alertsendkeeper.UpdateLongSessions(found.LongSession_ID, amc.LongSession_ID)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End Sub

                    ''' <summary>
                    ''' Builds a debug line for a fund-out join: the searched amount, the found
                    ''' row's non-electronic debit, its session and key, and the current session.
                    ''' </summary>
                    Private Sub logJoinedSessionout(ncfout As Long, almfound As AMC, amdCurrent As AMC)
                        Dim s As String = "found match noncashfundsout " & ncfout & " Debit_Non_Electronic " & almfound.Debit_Non_Electronic
                        s &= " found session id " & almfound.Session_ID
                        s &= " found PrimaryKey " & almfound.PrimaryKey
                        s &= " current session id " & amdCurrent.Session_ID
                        SI.LogInDebug(s)
                    End Sub
                    ''' <summary>
                    ''' The fund-in counterpart of logJoinedSessionout; it logs the found row's
                    ''' HandpayAndVoucher instead.
                    ''' </summary>
                    Private Sub logJoinedSession(ncfi As Long, almfound As AMC, amdCurrent As AMC)
                        Dim s As String = "found match noncashfundsin " & ncfi & " handpayandvoucher " & almfound.HandpayAndVoucher
                        s &= " found session id " & almfound.Session_ID
                        s &= " found PrimaryKey " & almfound.PrimaryKey
                        s &= " current session id " & amdCurrent.Session_ID
                        SI.LogInDebug(s)
                    End Sub

                    ''' <summary>
                    ''' Requires a non-null egmh whose egm is set, because egmh.egm.PrimaryKey is
                    ''' read to initialise AmcDdict.
                    ''' </summary>
                    Public Sub New(sess As ADLTempSessionLogic, egmh As EGMHolder)
                        _sess = sess
                        _Adlh = egmh.ADL
                        _EGM = egmh.egm
                        Me.Egmh = egmh
                        AmcDdict.Init(sess, egmh.egm.PrimaryKey)
                    End Sub
                    Private _EGM As Overriders.EGMLogic
                    ''' <summary>
                    ''' Falls back to the ADL holder's parent EGM when no EGM was stored at
                    ''' construction.
                    ''' </summary>
                    Private ReadOnly Property GetEGM() As Overriders.EGMLogic
                        Get
                            If _EGM Is Nothing Then
                                Return _Adlh._parent.egm
                            Else
                                Return _EGM
                            End If
                        End Get
                    End Property

                    Private _site As DAL.OBJ.Site
                    ''' <summary>
                    ''' Without a stored site, returns the site of the ADL holder's parent EGM.
                    ''' </summary>
                    Public ReadOnly Property GetSite() As DAL.OBJ.Site
                        Get
                            If _site Is Nothing Then
                                Return _Adlh._parent.egm.Site_Parent
                            Else
                                Return _site
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' The machine holder this session belongs to; the first pass checks its
                    ''' TicketingImport.
                    ''' </summary>
                    Friend Egmh As EGMHolder


                    Partial Public Class AdlNMSesTotalsNew
                        Implements NMPApp.ISessionTotalsEX
                        Implements NMPApp.IFundHolder

                        ''' <summary>
                        ''' Running total cached by NetFundsOut; it is only added to while
                        ''' _InfoFromall is Nothing.
                        ''' </summary>
                        Private _NetCashOut As Long
                        ''' <summary>
                        ''' Null until NetFundsOut first runs; once set, it marks the net total as
                        ''' computed.
                        ''' </summary>
                        Private _InfoFromall As DictShortLong.InfoFromall
                        Public Property Session_ID As Long Implements IWGDExtra.Session_ID, NMPApp.ISessionTotalsEX.Session_Id

                        ''' <summary>
                        ''' Looks up one EGM per _dict entry through the first AMC of that entry's
                        ''' list. Entries whose EGM is not found are left out, so the result can be
                        ''' shorter than _dict.
                        ''' </summary>
                        Public Function GetEgmList() As List(Of IEGM) Implements NMPApp.PlaySafe.IWatchGroupListData.GetEgmList
                            Dim r As New List(Of IEGM)
                            For Each itm In _dict.Values
                                Dim egmf = SI._EgmPkGetter.Getegm(itm.First.EGM_ID)
                                If egmf IsNot Nothing Then
                                    r.Add(egmf)
                                End If
                            Next
                            Return r

                        End Function

                        Dim _egm As DAL.OBJ.EGM
                        Dim _IMemberInfo As NMPApp.IMemberInfo


                        ''' <summary>
                        ''' Scans every AMC in _dict order. LastCashIn ends as the last row seen
                        ''' with positive Cash_In, and rows that have tickets out and a matched
                        ''' funds out add their keys.
                        ''' </summary>
                        Private ReadOnly Property GettallIno As DictShortLong.InfoFromall
                            Get
                                Dim tino As New DictShortLong.InfoFromall
                                For Each lst As List(Of ADLHolder.AMC) In _dict.Values
                                    For Each amc As ADLHolder.AMC In lst
                                        If amc.Cash_In > 0 Then
                                            tino.LastCashIn = amc
                                        End If
                                        If amc.TicketsOut <> 0 AndAlso amc.MatchedFundsOut_ID <> 0 Then
                                            tino.AllTicketOutPks.Add(amc.PrimaryKey)
                                        End If
                                    Next
                                Next
                                Return tino
                            End Get
                        End Property
                        ''' <summary>
                        ''' Computed once, on first read, then cached. Only rows updated no later
                        ''' than the last cash-in count, and each adds HandpayAndVoucher +
                        ''' Credit_Cash − TicketsOut only when positive. Example: 500 + 200 − 300
                        ''' adds 400, while 500 + 200 − 800 adds nothing. With no cash-in row the
                        ''' result stays 0.
                        ''' </summary>
                        Public ReadOnly Property NetFundsOut As Long Implements NMPApp.ISessionTotalsEX.NetFundsOut
                            Get
                                If _InfoFromall Is Nothing Then
                                    _InfoFromall = GettallIno
                                    For Each lst As List(Of ADLHolder.AMC) In _dict.Values
                                        For Each amc As ADLHolder.AMC In lst
                                            Dim lasti As ADLHolder.AMC = _InfoFromall.LastCashIn
                                            If lasti IsNot Nothing AndAlso amc.UpdateTime <= lasti.UpdateTime Then
                                                Dim cfo As Long = amc.HandpayAndVoucher + amc.Credit_Cash - amc.TicketsOut
                                                If cfo > 0 Then
                                                    _NetCashOut += cfo
                                                End If
                                            End If
                                        Next
                                    Next
                                End If
                                Return _NetCashOut
                            End Get
                        End Property

                        ''' <summary>
                        ''' The TicketsOut value of the last row in iteration order that has
                        ''' positive tickets out, not a sum; 0 when there is none.
                        ''' </summary>
                        ReadOnly Property LastTicketedFundsOut As Long Implements NMPApp.ISessionTotalsEX.LastTicketedFundsOut
                            Get
                                Dim r As Long = 0
                                For Each lst As List(Of ADLHolder.AMC) In _dict.Values
                                    For Each amc As ADLHolder.AMC In lst

                                        If amc.TicketsOut > 0 Then
                                            r = amc.TicketsOut
                                        End If
                                    Next
                                Next
                                Return r
                            End Get
                        End Property

                        ''' <summary>
                        ''' Relative gap between net funds out and cash in. Example: cash in 1000
                        ''' and net out 900 gives |900 − 1000| / 1000 = 0.1. With
                        ''' ExcludeTicketsOutToEGM set, the last ticketed funds out is taken off
                        ''' first. No cash in returns -1.
                        ''' </summary>
                        ReadOnly Property FundOutToInProximity As Double Implements NMPApp.ISessionTotals.FundOutToInProximity
                            Get
                                Dim fin As Long = Cash_In
                                If fin > 0 Then
                                    Dim ous As Long = NetFundsOut

                                    If AMLS.AMLREsults2.ExcludeTicketsOutToEGM Then
                                        ous -= LastTicketedFundsOut
                                    End If

                                    Dim diff As Long = Math.Abs(ous - fin)
                                    Return diff / fin
                                Else

                                    Return -1
                                End If
                            End Get
                        End Property

                        ''' <summary>
                        ''' True when _dict has more than one entry; the setter keeps nothing.
                        ''' </summary>
                        Public Property IsMultisession As Boolean Implements NMPApp.ISessionTotalsEX.IsMultisession
                            Get
                                Return (_dict.Count > 1)
                            End Get
                            Set(value As Boolean)
                            End Set
                        End Property

                        ''' <summary>
                        ''' Always reports True.
                        ''' </summary>
                        ReadOnly Property CashOutReceivedOrDormant As Boolean Implements NMPApp.ISessionTotalsEX.CashOutReceivedOrDormant
                            Get
                                Return True
                            End Get
                        End Property

                        ''' <summary>
                        ''' Stored amounts are in hundredths; dividing by 100 gives the decimal
                        ''' amount, so 12345 becomes 123.45.
                        ''' </summary>
                        ReadOnly Property TotalWinsDec As Double Implements IFundHolder.TotalWinsDec, NMPApp.ISessionTotals.TotalWinsDec
                            Get
                                Return GameAndSAPWon / 100
                            End Get
                        End Property

                        ''' <summary>
                        ''' Funds out is cash credit plus electronic credit plus handpays and
                        ''' vouchers, divided by 100; the setter keeps nothing.
                        ''' </summary>
                        Public Property FundsOutDec As Double Implements NMPApp.ISessionTotals.FundsOutDec
                            Get
                                Return (Credit_Cash + Credit_Electronic + HandpayAndVoucher) / 100
                            End Get
                            Set(value As Double)

                            End Set
                        End Property

                        ReadOnly Property TotalWins As Long Implements NMPApp.ISessionTotals.TotalWins
                            Get
                                Return GameAndSAPWon
                            End Get
                        End Property

                        ''' <summary>
                        ''' All funds in are electronic plus non-electronic debits, divided by 100.
                        ''' </summary>
                        ReadOnly Property AllFundsInDec As Double Implements IFundHolder.AllFundsInDec, NMPApp.ISessionTotals.AllFundsInDec
                            Get
                                Return (Debit_Electronic + Debit_Non_Electronic) / 100
                            End Get
                        End Property

                        ''' <summary>
                        ''' The only decimal property here whose setter writes back: 12.34 is stored
                        ''' as 1234.
                        ''' </summary>
                        Public Property TurnoverDec As Double Implements IFundHolder.TurnoverDec, NMPApp.ISessionTotals.TurnoverDec
                            Get
                                Return Turnover / 100
                            End Get
                            Set(value As Double)
                                Turnover = value * 100
                            End Set
                        End Property
                        ''' <summary>
                        ''' Non-electronic debits less ticketed funds in, divided by 100. Example:
                        ''' 5000 − 2000 gives 30.00. The setter keeps nothing.
                        ''' </summary>
                        Public Property FundsinDec As Double Implements NMPApp.ISessionTotals.FundsinDec
                            Get
                                Return (Debit_Non_Electronic - TicketedFundsIn) / 100
                            End Get
                            Set(value As Double)

                            End Set
                        End Property
                        ''' <summary>
                        ''' Always returns 0, and the setter keeps nothing.
                        ''' </summary>
                        Public Property WinsMeterDec As Double Implements NMPApp.ISessionTotals.WinsMeterDec
                            Get
                                Return (0)
                            End Get
                            Set(value As Double)

                            End Set
                        End Property
                    End Class
                End Class
            End Class

        End Class
    End Class
End Class
