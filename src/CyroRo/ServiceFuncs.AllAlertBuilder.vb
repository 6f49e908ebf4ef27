' Turns periodically refreshed AML settings and per-session totals into saved alert records.
' InitRefresh caches AML settings by machine-group key and must run before
' Create_AML_and_IlgaAlerts2, which looks the EGM's group up in that cache. For each AML or ILGA
' alert, that method builds and saves the record, logs it in AMLAlertKeeper2 so it is not raised
' twice, and passes it to the report scheduler and the output handler. MemberAlertBuilder does a
' second pass over member sessions: it groups them, adds them into MSTotals, and hands each list
' to AlertRaiser.
Imports CR
Imports DevExpress.Xpo
Imports NMPApp
Imports NMPApp.PlaySafe
Imports NMPDAL
Imports NMPDAL.Serv
Imports Sms
Imports SQLLib
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent
    Partial Public Class AllAlertBuilder
        ''' <summary>
        ''' Reloads the settings cache only when #1/1/1900# shows it was never loaded or the last
        ''' load is over a minute old, so frequent callers hit the database at most about once a
        ''' minute.
        ''' </summary>
        Public Sub InitRefresh()
            _AmlSentKeeper.Init()
            If _lastRefresh = #1/1/1900# OrElse _lastRefresh.AddMinutes(1) < Now Then
                ' Entries are keyed by machine-group primary key and replaced in place when a key
                ' repeats, so the last setting read for a group wins. Nothing is removed here.
                For Each ams In DAL.Serv.AMLSettingSv.Inst.GetallOf(Of AMLS)()
                    If Not _dict.ContainsKey(ams.MachineGroup_Parent.PrimaryKey) Then
                        _dict.Add(ams.MachineGroup_Parent.PrimaryKey, ams)
                    Else
                        _dict(ams.MachineGroup_Parent.PrimaryKey) = ams
                    End If
                Next
                _lastRefresh = Now()

            End If
        End Sub
        ''' <summary>
        ''' Returns True on every path. ShouldCheckAml is called only when a filter exists and
        ''' CheckAllAMLAlerts is off.
        ''' </summary>
        Private Function PassTestAMLFilter(sev As AlertdataSeverity) As Boolean
            Dim chk = SI.AlertCheckingFilter
            If chk IsNot Nothing Then
                If Not chk.CheckAllAMLAlerts Then
                    chk.ShouldCheckAml(sev)
                    Return True
                Else
                    Return True
                End If
            Else
                Return True
            End If

        End Function
        Friend ReadOnly Property ILGASett As DAL.OBJ.ILGASetting
            Get
                Return _ilgaSett
            End Get
        End Property
        ''' <summary>
        ''' Runs both alert checks for one EGM's session totals and records the outcome in created
        ''' for logging. AML: settings for the EGM's machine group give a rating, and an alert is
        ''' built only when the severity is not NoAlert and the keeper has no earlier send for that
        ''' severity and session. ILGA: raised at most once per single-session ID when the ILGA
        ''' setting says to send. Each new alert is saved, recorded in the keeper, then handed to
        ''' the report scheduler and the output handler, in that order.
        ''' </summary>
        Friend Sub Create_AML_and_IlgaAlerts2(Alls As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AllSesTotals,
        EGM As Overriders.EGMLogic)
            Dim BestADNMSession = Alls.MultiOrSingle
            Dim created As Amlcreation = Amlcreation.Unknown
            Dim rs As AMLS.AMLREsults2.RatingSeverity = Nothing
            Dim TotalRating As Double
            ' Without an InitRefresh that loaded this machine group, no AML rating is tried and
            ' the outcome is PrimarykeyNotFound.
            If _dict.ContainsKey(EGM.MachineGroupPK) Then
                Dim atv = _dict(EGM.MachineGroupPK).Getamlresults2
                If Alls.AmTotals.HasValues Then
                    rs = atv.GetTotalRating(Alls.AmTotals)
                    TotalRating = rs.TotalRating

                    ' The rating object and its severity decide the case. A NoAlert severity gives
                    ' RatingTooLow and no alert.
                    If Not rs Is Nothing AndAlso rs.SeverityType <> AlertdataSeverity.NoAlert Then
                        ' AlertAlreadySent also writes a Disallowed marker when a match exists, so
                        ' this check has a side effect on repeat hits. On the path that builds an
                        ' alert, created ends as Created.
                        If Not _AmlSentKeeper.AlertAlreadySent(rs.SeverityType, BestADNMSession.LongSession_ID, BestADNMSession.Session_ID, BestADNMSession.LastUpdateTime) Then
                            created = Amlcreation.AlreadySent
                            ' BuildAmlAlert saves the record before returning, so ad.PrimaryKey is
                            ' set by the time AddAlert stores it as AlertData_ID.
                            Dim ad = BuildAmlAlert(Alls, atv, rs, EGM)
                            _AmlSentKeeper.AddAlert(ad)
                            SI.LogAML("after create alert  long sessionid " & BestADNMSession.LongSession_ID & " " & rs.SeverityType.ToString())
                            _parent._PMMachineInfoHandler.RptScheduler.SendReportlocal(ad)
                            _parent._OutputHandler2.Addalert(ad, BestADNMSession)
                            created = Amlcreation.Created
                        Else
                            created = Amlcreation.AlreadySent
                        End If
                    Else
                        created = Amlcreation.RatingTooLow
                    End If
                Else
                    created = Amlcreation.HasNovalues
                End If

            Else

                created = Amlcreation.PrimarykeyNotFound
            End If
            Alls.Single.tostring()
            Dim ilgacreated As Boolean = False
            ' ilgacreated means the ILGA rule fired, even if the keeper later finds the alert
            ' already sent. It still lets the logging block below run.
            If _ilgaSett.RaiseIILGAAlerts Then
                If _ilgaSett.GetResults(Alls.Single).ShouldSend(SI) Then
                    _ilgaSett.GetResults(Alls.Single)
                    ilgacreated = True

                    ' The ILGA duplicate check uses only the single session ID with the OTHERILGA
                    ' severity, not the long session.
                    If Not _AmlSentKeeper.ILgaAlertAlreadySent(Alls.Single.Session_ID) Then
                        Dim ad = BuildILGAAlert(Alls.Single, Alls)
                        ' A Nothing result is logged as not created and is neither recorded nor
                        ' sent.
                        If ad IsNot Nothing Then
                            SI.LogAML("ILGA alert created for sessionid " & Alls.Single.Session_ID & " long sessionid " & Alls.Single.LongSession_ID)
                            _AmlSentKeeper.AddAlert(ad)
                            _parent._PMMachineInfoHandler.RptScheduler.SendReportlocal(ad)
                            _parent._OutputHandler2.Addalert(ad, Alls.Single)
                        Else
                            SI.LogAML("ILGA alert not created for sessionid " & Alls.Single.Session_ID & " long sessionid " & Alls.Single.LongSession_ID)
                        End If


                    End If
                End If
            End If
            ' VB's And binds tighter than Or, so this reads as (both funds over 200) Or
            ' created-is-Created OrElse ilgacreated. And and Or evaluate both sides. Example:
            ' funds in 250, funds out 150, no alert created gives False and skips logging.
            If BestADNMSession.AllFundsInDec > 200 And BestADNMSession.FundsOutDec > 200 Or created = Amlcreation.Created _
                 OrElse ilgacreated Then
                Dim sOffset As Date = CR.DateFMT.DATENOTSET
                ' Totals are logged once per pair of session ID and FundsOut value, so a session
                ' is logged again only when its funds out changes.
                If Not _dictlog.ContainsKey(BestADNMSession.Session_ID, BestADNMSession.FundsOut) Then
                    _dictlog.AddItem(BestADNMSession.Session_ID, BestADNMSession.FundsOut, BestADNMSession.LastUpdateTime)
                    ' A zero rating is explained in the log only when a rating was actually
                    ' computed.
                    If TotalRating = 0 AndAlso rs IsNot Nothing Then
                        SI.LogAML(rs.RatingzeroReason)
                    End If
                    SI.LogAML(Alls.AmTotals.gettotallog(created.ToString, ilgacreated, TotalRating, Alls))
                    SI.LogAML(BestADNMSession.Gettotallog(created.ToString, ilgacreated, TotalRating))
                End If
                ' GetFirstItem gives the earliest stored time for the pruning test. Date.MaxValue
                ' is the value passed in.
                Dim lowestdate As Date = Date.MaxValue
                lowestdate = _dictlog.GetFirstItem(lowestdate)
                ' When the earliest logged entry is more than 65 minutes older than the session's
                ' last update, the map is rebuilt keeping only entries newer than 60 minutes ago.
                ' The AML logger is then asked to delete old logs.
                If lowestdate < BestADNMSession.LastUpdateTime.AddMinutes(-65) Then
                    _dictlog = _dictlog.GetDictNewdict(Function(oDate As Date) oDate > Now.AddMinutes(-60))
                    Logging.AMLLogger.Inst.DeleteOldlogs(90L)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Copies the combined totals (AmTotals), rating and severity, and the six factors from the
        ''' AML results into a new RatingExceed alert, then saves it. The multi-or-single session
        ''' supplies only IsMultiSession. Message IDs and the wins meter are set to 0.
        ''' </summary>
        Private Function BuildAmlAlert(Alls As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AllSesTotals,
                                       atv As AMLS.AMLREsults2, rs As AMLS.AMLREsults2.RatingSeverity, egm As Overriders.EGMLogic) As DAL.OBJ.AlertData
            'Build AMlAlert
            Dim alertdata As DAL.OBJ.AlertData = New LorbeZo.ReportObjects.ADLogic

            Dim adm1 = Alls.MultiOrSingle 'ADNMsession is here
            Dim AT = Alls.AmTotals 'Alldata totals is here
            alertdata.AMLSetting_Parent = atv.AMLS
            alertdata.AlertType = AlertdataType.RatingExceed
            alertdata.Severity = rs.SeverityType
            alertdata.ReadTime = AT.lastReadTime
            alertdata.EGM_Parent = egm

            alertdata.updatedTime = AT.LastUpdateTime
            alertdata.TotalLongCashIn = AT.Cash_In
            alertdata.TotalTurnover = AT.TotalTurnover
            alertdata.TotalGamesPlayed = AT.TotalGamesPlayed
            alertdata.TotalWinsMeter = 0

            alertdata.TotalFundsOut = AT.FundsOut
            alertdata.TotalGamesandSAPWon = AT.TotalGamesandSAPWon
            alertdata.TotalRating = rs.TotalRating

            'Set MemberTotals (in this case just faking it)
            alertdata.LastMsgID = 0
            alertdata.ResetMsgID = 0
            alertdata.ResetNo = AT.LastResetNo

            'Factors (including currencymultiple to show actual cash value)
            alertdata.AverageBetFactor = atv.GetFactor(FactorTypes.AveBet)
            alertdata.CashOutFactor = atv.GetFactor(FactorTypes.FundsOut)
            alertdata.TurnoverFundsInFactor = atv.GetFactor(FactorTypes.TurnFi)
            alertdata.FundsInFactor = atv.GetFactor(FactorTypes.FundsIn)
            alertdata.GamesPlayedFactor = atv.GetFactor(FactorTypes.GamesPlayed)
            alertdata.FundsInOutProximityFactor = atv.GetFactor(FactorTypes.FundInOutProximity)

            alertdata.TicketedFundsIn = AT.TicketedFundsIn
            alertdata.ElectronicFundsIn = AT.ElectronicFundsIn

            alertdata.IsMultiSession = adm1.IsMultisession
            alertdata.SessionPKS = AT.Sesssionpks
            alertdata.Session_ID = AT.Session_ID
            alertdata.LongSession_ID = AT.LongSession_ID
            alertdata.TicketedFundsOut = AT.TicketedFundsOut
            alertdata.LastWgd_ID = AT.LastWatchGroupData_ID
            alertdata.LastMeterData_ID = AT.LastMeterData_ID
            ' Saving here is what gives the alert the primary key used by the log line below and
            ' by the keeper.
            DAL.Serv.AlertDataSv.Inst.SaveObject(alertdata)
            SI.LogAML("after create alert  long sessionid " & adm1.LongSession_ID & " " & rs.SeverityType.ToString() & " alertpk " & alertdata.PrimaryKey)
            Return alertdata
        End Function
        ''' <summary>
        ''' Builds an ILGA alert from one session's totals. Rating and all factors are 0, severity
        ''' is OTHERILGA, and SessionPKS holds only this session's ID. The long session ID is taken
        ''' from alls.Single, not from tots.
        ''' </summary>
        Friend Function BuildILGAAlert(tots As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew,
                                       alls As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AllSesTotals) As DAL.OBJ.AlertData
            Dim sess = tots.Session_ID
            Dim alertdata As DAL.OBJ.AlertData = New LorbeZo.ReportObjects.ADLogic
            alertdata.AlertType = AlertdataType.ILGA
            alertdata.Severity = AlertdataSeverity.OTHERILGA
            alertdata.ReadTime = tots.LastReadTime
            alertdata.EGM_Parent = tots.EGM

            alertdata.updatedTime = tots.LastUpdateTime
            ' Cash in is the non-electronic debit minus ticketed funds in. Example: debit 1000
            ' with 300 of tickets gives 700.
            alertdata.TotalLongCashIn = tots.Debit_Non_Electronic - tots.TicketedFundsIn
            alertdata.TotalTurnover = tots.Turnover
            alertdata.TotalGamesPlayed = tots.GamesPlayed
            alertdata.TotalWinsMeter = 0

            alertdata.TotalFundsOut = tots.FundsOut
            alertdata.TotalGamesandSAPWon = tots.GameAndSAPWon
            alertdata.TotalRating = 0

            'Set MemberTotals (in this case just faking it)
            alertdata.LastMsgID = 0
            alertdata.ResetMsgID = 0
            alertdata.ResetNo = tots.LastResetNo

            'Factors (including currencymultiple to show actual cash value)
            alertdata.AverageBetFactor = 0
            alertdata.CashOutFactor = 0
            alertdata.TurnoverFundsInFactor = 0
            alertdata.FundsInFactor = 0
            alertdata.GamesPlayedFactor = 0
            alertdata.FundsInOutProximityFactor = 0

            alertdata.TicketedFundsIn = tots.TicketedFundsIn
            alertdata.ElectronicFundsIn = tots.Debit_Electronic

            alertdata.IsMultiSession = False
            alertdata.SessionPKS = sess.ToString()
            alertdata.Session_ID = sess
            alertdata.LongSession_ID = alls.Single.LongSession_ID
            alertdata.TicketedFundsOut = tots.TicketsOut
            alertdata.LastWgd_ID = tots.LastWatchGroupData_ID
            alertdata.LastMeterData_ID = tots.LastMeterData_ID
            DAL.Serv.AlertDataSv.Inst.SaveObject(alertdata)
            Return alertdata
        End Function

        Public ReadOnly Property AMLAlertSentKeeper As AMLAlertKeeper2
            Get
                Return _AmlSentKeeper
            End Get
        End Property
        ''' <summary>
        ''' Tracks sent alerts through saved TempAlertDataSent rows rather than memory, so duplicate
        ''' checks rely on the database.
        ''' </summary>
        Public Class AMLAlertKeeper2
            Friend Sub New()

            End Sub
            Public Sub Init()

            End Sub
            ''' <summary>
            ''' Records a sent alert with Disallowed False, copying severity, alert key, both
            ''' session IDs and update time from the saved alert.
            ''' </summary>
            Public Sub AddAlert(ad As DAL.OBJ.AlertData)
                Dim talertsent As New DAL.OBJ.TempAlertDataSent
                talertsent.Severity = ad.Severity
                talertsent.AlertData_ID = ad.PrimaryKey
                talertsent.Disallowed = False
                talertsent.Session_ID = ad.Session_ID
                talertsent.LongSession_ID = ad.LongSession_ID
                talertsent.UpdateTime = ad.updatedTime
                talertsent.SaveMe()
            End Sub

            ''' <summary>
            ''' Returns True when a sent row exists for this severity, long session and session. In
            ''' that case it also makes sure one Disallowed row exists for the severity and session,
            ''' reusing the original alert's key. It returns False, with no write, when nothing was
            ''' sent.
            ''' </summary>
            Public Function AlertAlreadySent(sev As AlertdataSeverity, longsessionid As Long, sessionid As Long, updatetime As Date) As Boolean
                Dim talert = DAL.OBJ.TempAlertDataSent.DB.GetAlertAlreadySent(Of DAL.OBJ.TempAlertDataSent)(sev, longsessionid, sessionid)
                If talert IsNot Nothing Then
                    Dim adpk = talert.AlertData_ID
                    ' The Disallowed lookup ignores the long session ID, so at most one marker is
                    ' written per severity and session.
                    talert = DAL.OBJ.TempAlertDataSent.DB.GetAlertDisallowedtBysession(Of DAL.OBJ.TempAlertDataSent)(sev, sessionid)
                    If talert Is Nothing Then
                        talert = New DAL.OBJ.TempAlertDataSent
                        talert.Severity = sev
                        talert.AlertData_ID = adpk
                        talert.Disallowed = True
                        talert.Session_ID = sessionid
                        talert.LongSession_ID = longsessionid
                        talert.UpdateTime = updatetime
                        talert.SaveMe()
                    End If
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' True when any OTHERILGA row exists for the session ID, whatever its long session.
            ''' </summary>
            Public Function ILgaAlertAlreadySent(sessionid As Long) As Boolean

                Dim talert = DAL.OBJ.TempAlertDataSent.DB.GetAlertAlreadySentBysession(Of DAL.OBJ.TempAlertDataSent)(AlertdataSeverity.OTHERILGA, sessionid)


                If talert IsNot Nothing Then

                    Return True
                Else
                    Return False

                End If
            End Function
            ''' <summary>
            ''' Moves stored sent-alert rows from one long session ID to another so duplicate checks
            ''' keep matching after a long session is renumbered.
            ''' </summary>
            Public Sub UpdateLongSessions(oldlongsess As Long, newlongsess As Long)
                DAL.OBJ.TempAlertDataSent.DB.UpdateLongSessions(oldlongsess, newlongsess)
            End Sub
            Public Sub Clear()

            End Sub
        End Class
        Friend ReadOnly Property MemAlertBuilder As MemberAlertBuilder
            Get
                Return _MemberAlertBuilder
            End Get
        End Property

        Partial Public Class MemberAlertBuilder
            Dim _AlertRaiser As AlertRaiser
            Private _serv As DAL.Serv.TempMemSessDirectSv = DAL.Serv.TempMemSessDirectSv.Inst

            Public Sub New()
                _AlertRaiser = New AlertRaiser(Me)
            End Sub
            ''' <summary>
            ''' Builds session lists for data newer than ten minutes before the service date, within
            ''' the partial-list min and max values. It reports what was found, then sorts each list
            ''' before raising alerts so AlertRaiser sees them in their sort order.
            ''' </summary>
            Friend Sub Checkalerts(EgmDict As PMMachineInfoHandler.EgmDictionary)
                Dim dt = SI.GetDate
                Dim removedate = dt.AddMinutes(-10)
                Dim minmaxvalues = EgmDict.PartialListGetter.MaxMinvalues
                Dim builder As New SessiondbToBuilder(removedate, minmaxvalues)
                Dim dict = builder.Getdict()
                EgmDict.PartialListGetter.AddDatafound(dict, "Checkalerts")
                For Each lst In dict.Values
                    lst.Sort()
                    _AlertRaiser.Raiseall(lst)
                Next
            End Sub
            Partial Public Class MSTotals
                Inherits LorbeZo.Sessions.WGSession.Totals
                Implements ISessionTotalsEX
                ''' <summary>
                ''' TotalNetFundsIn adds up net funds per session or meter read. Whether funds out
                ''' is subtracted depends on the bwaslast or islast flag.
                ''' </summary>
                Friend TotalNetFundsIn As Long
                Friend TempmembersessionPKs As String = ""
                Friend TsatMachine As New TimeSpan
                Friend SessionCount As Integer


                Public EMGList As New List(Of IEGM)
                Private _lst As New List(Of AllTempMemberSessionhandler.TMSDirectLogic)
                Public LastMeterData_ID As Long
                Public Firsttimeatmachine As New Date(1900, 1, 1)
                Public lasttimatmachine As New Date(1900, 1, 1)
                Private _MatchedTicketsOut As Long
                ''' <summary>
                ''' Returns the MemberSession_ID of the last added session, or 0 when the list is
                ''' empty. Assigned values are ignored.
                ''' </summary>
                Public Overloads Property Session_ID As Long Implements ISessionTotalsEX.Session_ID
                    Get
                        If _lst.Count > 0 Then
                            Return _lst.Last.MemberSession_ID
                        End If
                    End Get
                    Set(value As Long)
                    End Set
                End Property
                ''' <summary>
                ''' True once more than one member session has been added. The setter does nothing.
                ''' </summary>
                Public Overloads Property IsMultisession As Boolean Implements ISessionTotalsEX.IsMultisession
                    Get
                        Return _lst.Count > 1
                    End Get
                    Set(value As Boolean)
                    End Set
                End Property
                Public Overloads ReadOnly Property CashOutReceivedOrDormant As Boolean Implements ISessionTotalsEX.CashOutReceivedOrDormant
                    Get
                        Return FundsOut > 0
                    End Get
                End Property
                ''' <summary>
                ''' Funds out minus tickets that came back in as ticketed funds for the next
                ''' session. Example: funds out 900 with 500 matched gives 400.
                ''' </summary>
                Public Overloads ReadOnly Property NetFundsOut As Long Implements ISessionTotalsEX.NetFundsOut
                    Get
                        Return FundsOut - _MatchedTicketsOut
                    End Get
                End Property
                ''' <summary>
                ''' TicketsOut of the last added member session that had one; 0 when none did.
                ''' </summary>
                Public ReadOnly Property LastTicketedFundsOut As Long Implements ISessionTotalsEX.LastTicketedFundsOut
                    Get
                        Dim r As Long = 0
                        For Each tms In _lst
                            If tms.TicketsOut > 0 Then r = tms.TicketsOut
                        Next
                        Return r
                    End Get
                End Property
                Friend Sub New()

                End Sub
                Friend ReadOnly Property TempMember_ID As Long
                    Get
                        If _lst.Count > 0 Then
                            Return _lst(0).TempMember_ID
                        Else
                            Return 0
                        End If
                    End Get
                End Property
                ''' <summary>
                ''' Must be called in session order, because ticket matching compares each session
                ''' with the one added just before it. The first session sets Firsttimeatmachine,
                ''' and each later one moves lasttimatmachine and the running totals forward.
                ''' </summary>
                Public Sub AddTms(tms As AllTempMemberSessionhandler.TMSDirectLogic, Optional ByVal bwaslast As Boolean = False)
                    _lst.Add(tms)
                    SessionCount += 1
                    TsatMachine += tms.TimeatMachine
                    If Firsttimeatmachine = #1/1/1900# Then
                        Firsttimeatmachine = tms.FirstUpdateTime
                    End If
                    lasttimatmachine = tms.LastWGDUpdateTime
                    LastMeterData_ID = Math.Max(tms.LastMeterData_ID, LastMeterData_ID)
                    Cash_In += tms.Cash_In
                    FundsOut += tms.Funds_Out

                    ' A ticket is matched when the previous session's Funds_Out equals this
                    ' session's TicketedFundsIn. Example: previous out 500, this ticketed in 500
                    ' adds 500 to _MatchedTicketsOut.
                    If _lst.Count > 1 AndAlso _lst(_lst.Count - 2).Funds_Out = tms.TicketedFundsIn Then
                        _MatchedTicketsOut += _lst(_lst.Count - 2).Funds_Out
                    End If

                    TicketedFundsIn += tms.TicketedFundsIn
                    ElectronicFundsIn += tms.ElectronicFundsIn

                    Turnover += tms.Turnover
                    GameAndSAPWon += tms.GameAndSAPWon
                    WinsMeter += tms.WinsMeter

                    GamesPlayed += tms.GamesPlayed
                    If TempmembersessionPKs = "" Then
                        TempmembersessionPKs = tms.PrimaryKey.ToString
                    Else
                        TempmembersessionPKs &= "," & tms.PrimaryKey.ToString
                    End If
                    ' Without bwaslast, the session's net funds are added while ignoring funds
                    ' out. For the last session, the method that takes funds out off is used.
                    If bwaslast = False Then
                        TotalNetFundsIn = TotalNetFundsIn + tms.NetFundsIgnoreFundsout
                    Else
                        TotalNetFundsIn += tms.NetFundsTakeOffNetFundsout
                    End If

                    ' A value of 0 means no first watch-group ID is set yet. After that the
                    ' smallest ID is kept, and the last ID is always the largest seen.
                    FirstWatchGroupData_ID = If(FirstWatchGroupData_ID = 0, tms.FirstWatchGroupData_ID, Math.Min(tms.FirstWatchGroupData_ID, FirstWatchGroupData_ID))
                    LastWatchGroupData_ID = Math.Max(LastWatchGroupData_ID, tms.LastWatchGroupData_ID)

                End Sub
                ''' <summary>
                ''' Gives net loss divided by net funds in, with an explanation in serr when
                ''' clipped. Over 1.5 returns 0 and over 1 returns 1. Example: loss 300 and funds in
                ''' 250 gives 1.2, so 1.
                ''' </summary>
                Public Function GetLossToFundsinRatio(ByRef serr As String) As Single
                    ' A Long used as a condition is True for any non-zero value, so negative funds
                    ' in also reach the division. Zero returns 0 here.
                    If TotalNetFundsIn Then
                        Dim Frat As Single = NetLoss / TotalNetFundsIn

                        If Frat > 1.5 Then
                            serr = "filratio > 1.5 makes no sense ignore " & Frat
                            Return 0
                        ElseIf Frat > 1 Then
                            serr = "filratio " & Frat & " > 1 Use 1.00 "
                            Return 1
                        Else
                            Return Frat
                        End If
                    Else
                        Return 0
                    End If
                End Function
                ''' <summary>
                ''' Same clipping as the overload above but with no message. When funds in is zero
                ''' it returns 1, not 0.
                ''' </summary>
                Public Function GetLossToFundsinRatio() As Single
                    If TotalNetFundsIn Then
                        Dim Frat As Single = NetLoss / TotalNetFundsIn

                        If Frat > 1.5 Then
                            Return 0
                        ElseIf Frat > 1 Then
                            Return 1
                        Else
                            Return Frat
                        End If
                    Else
                        Return 1
                    End If
                End Function

                ''' <summary>
                ''' Net loss is turnover minus games-and-SAP won. It is negative when the player is
                ''' ahead.
                ''' </summary>
                Public ReadOnly Property NetLoss As Long
                    Get
                        Return Turnover - GameAndSAPWon
                    End Get
                End Property

                Friend Property FirstWatchGroupData_ID As Long
                Friend Property LastWatchGroupData_ID As Long
                Public Overrides Sub AddTotal(iwgd As LorbeZo.Sessions.WGSession.Totals)

                    MyBase.AddTotal(iwgd)


                End Sub
                ''' <summary>
                ''' Adds a read's net funds in (cash in plus won minus turnover) before passing it
                ''' to the base totals.
                ''' </summary>
                Public Overrides Sub Addwgd(iwgd As IWGDWithMatching)

                    TotalNetFundsIn += iwgd.Cash_In + iwgd.GameAndSAPWon - iwgd.Turnover
                    MyBase.Addwgd(iwgd)
                End Sub
                ''' <summary>
                ''' The non-last form also subtracts funds out, matching AddTms's bwaslast rule for
                ''' reads.
                ''' </summary>
                Public Overloads Sub Addwgd(iwgd As IWGDWithMatching, islast As Boolean)
                    If islast = False Then
                        TotalNetFundsIn += iwgd.Cash_In + iwgd.GameAndSAPWon - iwgd.Turnover - iwgd.FundsOut
                    Else
                        TotalNetFundsIn += iwgd.Cash_In + iwgd.GameAndSAPWon - iwgd.Turnover
                    End If


                    MyBase.Addwgd(iwgd)

                End Sub
                ''' <summary>
                ''' Produces four empty leading fields, then the totals in a fixed column order and
                ''' a trailing comma. The columns line up by position, so changing the order shifts
                ''' every later column.
                ''' </summary>
                Public Function CSV() As String
                    Return ",,," &
                                "," & Cash_In &
                                "," & ElectronicFundsIn &
                                "," & TicketedFundsIn &
                                "," & FundsOut &
                                "," & Turnover &
                                "," & GameAndSAPWon &
                                "," & WinsMeter &
                                "," & LastWatchGroupData_ID &
                                "," & GamesPlayed &
                                "," & FirstWatchGroupData_ID &
                                "," & TotalTimeatMachine &
                                ","
                End Function
                Public Overrides Function tostring() As String
                    Return "time at machine " & TotalTimeatMachine.ToString
                End Function
                ''' <summary>
                ''' Time at machine is formatted by adding the span to today's midnight. A span of
                ''' 24 hours or more wraps, so 25 hours shows 01:00:00.
                ''' </summary>
                Public ReadOnly Property TotalTimeatMachine As String
                    Get
                        Dim z = Now.Date + Tsatmachine
                        Return Format(z, "HH:mm:ss")
                    End Get
                End Property
            End Class
            Partial Private Class AlertRaiser
                Private _Parent As MemberAlertBuilder
                Private _lstMultiBrakeTimes As New List(Of Integer)
                ''' <summary>
                ''' Collects the distinct minimum break times of the multi-session alert settings
                ''' once, at construction. Every Raiseall reuses them.
                ''' </summary>
                Friend Sub New(Parent As MemberAlertBuilder)
                    _Parent = Parent
                    For Each palert In PSDAL.Serv.PSAlertSv.Inst.ZGetmulti
                        If Not _lstMultiBrakeTimes.Contains(palert.MinMemberSessBreakTimeMinutes) Then
                            _lstMultiBrakeTimes.Add(palert.MinMemberSessBreakTimeMinutes)
                        End If
                    Next
                End Sub
                ''' <summary>
                ''' Resolves the EGM from the list's ID first, because BuildTotaldicts and the raise
                ''' calls use mlb.EGM.
                ''' </summary>
                Public Sub Raiseall(mlb As MembersessionListBulder)
                    mlb.EGM = SI.GetEGM(mlb.EGM_ID)
                    Dim egm = mlb.EGM
                    ' Totals are built for each break time before any of the three paired alert
                    ' checks run.
                    mlb.BuildTotaldicts(_lstMultiBrakeTimes)

                    Raisalert(AlertTypes.MultiSessionOver3Hours, AlertTypes.MultiSessionBreak, mlb)
                    Raisalert(AlertTypes.ExceedLoss, AlertTypes.ExceedTimeatMachine, mlb)
                    Raisalert(AlertTypes.MultiSessionExceedNetLoss, AlertTypes.ExceedFunds, mlb)

                End Sub
            End Class
        End Class
    End Class

End Class
