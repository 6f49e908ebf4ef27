' Tracks temporary member card sessions for each site, rolls machine meter records into them, and
' runs a once-a-day reset of the temp tables. TempDataUpdate opens a daily window after the site's
' configured reset time, then runs the stored-procedure update with an InputParams object whose
' named properties read from and write into the temp-table record. AllTempMemberSessionhandler
' keeps one SiteTempsessionHandler per site, keyed by site primary key, and hands card-in and
' card-out movements to it. TMSDirectLogic adds meter deltas into a direct session, decides
' low-balance timeouts and matches card times against ADL sessions. Movements for a site return
' Nothing until Init has filled the dictionary.
Imports SULogic.FileClient
Imports System.ServiceProcess
Imports CR.Misc
Imports NMPApp.Init
Imports NMPApp

Imports NMPApp.PropChanged
Imports System.Collections.Concurrent
Imports System.Collections.Generic

Imports NMPApp.Settings
Imports SQLLib.Serv.Init
Imports NMPApp.ASXcommEvent.MessgesEventargs
Imports CyroRo.TComm.EGMDevice
Imports System.Runtime.CompilerServices
Imports CR

Imports NMPApp.Misc
Imports CR.Logging
Imports NMPApp.HostTypes
Imports CyroRo.TComm.HostDevice

Imports DAL
Imports DAL.Serv
Imports UpgraderApp.Registration
Imports System.Configuration
Imports CyroRo.ServiceFuncs.Overriders
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder


Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements IWinServFunctions, IGrandParent, IRegGrandparent

#Region "Allmembersessions"
    Partial Public Class TempDataUpdate

        ''' <summary>
        ''' Returns True at most once per calendar day, and only in the 20 minutes after today's
        ''' reset time. With a reset at 04:00, a call at 04:10 whose last delete was yesterday
        ''' returns True and records today. A second call at 04:15 finds today's date stored and
        ''' returns False. If no call falls between 04:00 and 04:20, that day is skipped.
        ''' </summary>
        Public Function IsTimeForClear(dtnow As Date) As Boolean
            With _parent.SCF
                ' Today's date combined with the configured time of day, so a stored reset date
                ' from any day still gives today's reset moment.
                Dim stnow = dtnow.Date + .SiteTimeForValueReset.TimeOfDay
                If dtnow > stnow Then
                    If dtnow.Date > _tt.TimeLastDelete.Date Then
                        ' Upper edge of the window: 20 minutes after the reset moment.
                        If stnow.AddMinutes(20) > dtnow Then
                            ' TimeLastDelete is stored and saved before returning True, so the
                            ' date check above rejects further calls on the same day.
                            _tt.TimeLastDelete = dtnow
                            _tt.SaveObjectOneprop(OBJ.TempTableData.Prop.TimeLastDelete)
                            Return True
                        End If
                    End If
                End If
                Return False
            End With
        End Function

        ''' <summary>
        ''' Resets counters, runs the stored procedure with the delete flag set, saves the creation
        ''' marker, then clears sent alerts and the EGM sessions. Any exception is logged and
        ''' swallowed. Steps after the failing one are skipped, so a failed procedure call leaves
        ''' alerts and sessions uncleared.
        ''' </summary>
        Public Sub RuntempdeleteandClear(dtnow As Date)
            Try
                PSDAL.Serv.PSAlertDataSv.Inst.UpdateLastWdataId(-1)
                OBJ.AACurrentMeterData.ResetDailyCounter()

                With _parent.SCF
                    Dim sitedelete = dtnow.Date + .SiteTimeForValueReset.TimeOfDay
                    ' Test mode passes a timeout of 30 instead of 600 to RunSPUpdate.
                    If SI.ISTEST Then
                        SI.LogAlways("running delete on temp tables at " & sitedelete.AusLongDate & " Timeout 30 ")
                        ' DeleteTime is today's configured reset moment, not dtnow. A run at 04:10
                        ' with a 04:00 setting passes 04:00.
                        RunSPUpdate(dtnow, New InputParams(_tt, True, sitedelete), 30)
                    Else
                        SI.LogAlways("running delete on temp tables at " & sitedelete.AusLongDate & " Timeout 600 ")
                        RunSPUpdate(dtnow, New InputParams(_tt, True, sitedelete), 600)
                    End If

                    _tt.SavelastwgdCreation()
                    PSLogic.PSAlertBuilder.inst.ClearAlertsSent()
                    _parent.PMH.EgmDict.ClearSessions()

                End With
            Catch ex As Exception
                _parent.LogException("TimeFortempdeleteRun", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Carries the parameters for RunSPUpdate. The names from bl and outParams match properties
        ''' of this class. Every property either reads from the wrapped TempTableData record or
        ''' writes into it.
        ''' </summary>
        Private Class InputParams
            Private _tt As OBJ.TempTableData
            Sub New(tt As OBJ.TempTableData, rundelete As Boolean, dtnow As Date)
                _tt = tt
                Me.Rundelete = rundelete
                _DeleteTime = dtnow
            End Sub


            ''' <summary>
            ''' Passes straight through to the wrapped record's TimeLastDelete.
            ''' </summary>
            Property TimeLastDelete As Date
                Get
                    Return _tt.TimeLastDelete
                End Get
                Set(value As Date)
                    _tt.TimeLastDelete = value
                End Set
            End Property
            ReadOnly Property TempTableDatasPK As Integer
                Get
                    Return _tt.PrimaryKey
                End Get
            End Property

            Public Property Rundelete As Boolean
            Private _DeleteTime As Date
            Public Property DeleteTime As Date
                Get
                    Return _DeleteTime
                End Get
                Set(value As Date)
                    _DeleteTime = value
                End Set
            End Property

            ''' <summary>
            ''' Names of the input properties, in the order they are listed.
            ''' </summary>
            Public Function bl() As String()
                Return {"TempTableDatasPK", "Rundelete", "DeleteTime"}
            End Function
            ''' <summary>
            ''' Names of the output properties. Only their setters write anything, and each writes
            ''' into the wrapped record.
            ''' </summary>
            Public Function outParams() As String()
                Return {"LastWGDUpdateTime", "LastSession_ID", "LastMemberReadTime"}
            End Function


            Property LastWGDUpdateTime As Date
                Get

                End Get
                Set(value As Date)
                    ' One output value sets both the update time and the creation update time on
                    ' the record.
                    _tt.LastWGDUpdateTime = value
                    _tt.LastWGDCreationUpdateTime = value
                End Set
            End Property

            Property LastSession_ID As Long
                Get

                End Get
                Set(value As Long)
                    _tt.LastSession_ID = value
                End Set
            End Property
            Property LastMemberReadTime As Date
                Get

                End Get
                Set(value As Date)
                    _tt.LastMemberReadTime = value
                End Set
            End Property
        End Class

    End Class

    Partial Public Class AllTempMemberSessionhandler
        Private _parent As ServiceFuncs
        ''' <summary>
        ''' Keyed by site primary key. Dictionary.Add throws if two sites share a key.
        ''' </summary>
        Private _dict As New Dictionary(Of Integer, SiteTempsessionHandler)
        Private _si As OBJ.SiteConfigSetting
        Public Sub New(parent As ServiceFuncs)
            _parent = parent
        End Sub
        ''' <summary>
        ''' Reloads the site configuration and rebuilds one handler per site. Calling it again
        ''' discards the existing handlers.
        ''' </summary>
        Public Sub Init()
            _si = SiteConfigSettingSv.Inst.ZGetSiteConfig
            _dict.Clear()
            For Each s As OBJ.Site In Sitesv.Inst.Getall
                _dict.Add(s.PrimaryKey, New SiteTempsessionHandler(Me, s))
            Next
        End Sub
        ''' <summary>
        ''' Forwards to the site handler's AddMovement, so the outcome depends on md.NotifyType. An
        ''' unknown site returns Nothing.
        ''' </summary>
        Public Function ClosecardInSession(md As Temp.TMemberInfo, sitepk As Integer) As SiteTempsessionHandler.TMSLogic
            If _dict.ContainsKey(sitepk) Then
                Return _dict(sitepk).AddMovement(md)
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Returns Nothing when sitepk has no handler, which includes any call made before Init.
        ''' </summary>
        Public Function AddMovement(md As Temp.TMemberInfo, sitepk As Integer) As SiteTempsessionHandler.TMSLogic
            If _dict.ContainsKey(sitepk) Then
                Return _dict(sitepk).AddMovement(md)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Forwards the tick to every site handler in dictionary order.
        ''' </summary>
        Public Sub RunOnMainThread(dtnow As Date)
            For Each sh As SiteTempsessionHandler In _dict.Values
                sh.RunOnMainThread(dtnow)
            Next
        End Sub

        ''' <summary>
        ''' Half the site's cycle time. If the site has no cycle time (0), UpdateTimeInSeconds is
        ''' used instead. A 60-second cycle gives 30. A zero cycle with UpdateTimeInSeconds of 20
        ''' gives 10.
        ''' </summary>
        Public Shared Function GeTimediffsec(siteid As Integer) As Integer
            Dim timdiff = SI._SiteTimeDiffs.GetcycleTimeSeconds(siteid)
            If timdiff = 0 Then
                timdiff = SI.SCF.UpdateTimeInSeconds
            End If
            timdiff /= 2
            Return timdiff
        End Function

        Public Sub SetMemberDataSessionids(amc As AMC)
        End Sub

        ''' <summary>
        ''' Direct session record with in-memory accumulation logic. Nexttms links to the following
        ''' session so net funds can discount a ticket carried into it. HadfundsOut holds the last
        ''' AMC's funds-out flag.
        ''' </summary>
        Public Class TMSDirectLogic
            Inherits OBJ.TempMemSessDirect
            Implements IComparable(Of TMSDirectLogic)
            Public Property Nexttms As TMSDirectLogic
            Public HadfundsOut As Boolean

            ''' <summary>
            ''' Reports the base record type rather than this subclass.
            ''' </summary>
            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(OBJ.TempMemSessDirect)
                End Get
            End Property

            ''' <summary>
            ''' Falls back to the card-in time while FirstUpdateTime still holds the 1900-01-01
            ''' sentinel.
            ''' </summary>
            Friend ReadOnly Property SessionStart As Date
                Get
                    If FirstUpdateTime = #1/1/1900# Then
                        Return CardTimeStart
                    End If
                    Return FirstUpdateTime
                End Get
            End Property
            ''' <summary>
            ''' Writes this session's card-in and card-out ids into both member-data tables, then
            ''' takes the ADL session's id and saves only that property.
            ''' </summary>
            Public Sub SavecardSessions(sessf As ADLTempSessionLogic)
                MemberDataDirectSv.Inst.UpdateSessionIdCardIn(sessf, Me)
                MemberDataDirectSv.Inst.UpdateSessionIdCardout(sessf, Me)
                TempMemDataDirectSv.Inst.UpdateSessionIdCardIn(sessf, Me)
                TempMemDataDirectSv.Inst.UpdateSessionIdCardout(sessf, Me)
                Session_ID = sessf.Session_ID
                SaveObjectOneprop(OBJ.TempMemSessDirect.Prop.Session_ID)
            End Sub

            ''' <summary>
            ''' Decides whether the session has gone quiet for the current balance band. Thresholds
            ''' are multiplied by 100 before being compared with LastCashable. With
            ''' LowerDormancyThreshold 5, a LastCashable of 300 is below 500, so
            ''' TimeoutSecsAfterReachingMinBalance applies, capped at 50 when a ticket-in looks
            ''' likely. A balance at or above the upper threshold picks no rule and never times out.
            ''' </summary>
            Function ShouldTimeOut2(amresult As AMC) As Boolean


                With SI.SCF
                    Dim sit = SI.Getsite(amresult.EGM_ID)

                    If LastCashable = -1 Then
                        Return False 'should not be closed out the zero if cashable is unknown
                    End If

                    Dim sec = -1
                    If LastCashable = 0 Then
                        ' A zero balance after funds went out times out at once, without waiting.
                        If HadfundsOut = True Then
                            Return True
                        Else
                            sec = .ZeroBalanceTimeOutSeconds
                        End If
                    Else
                        If LastCashable < .LowerDormancyThreshold * 100 Then

                            If amresult?.IsProbablyTicketIn(sit) Then
                                'should have seem x bet  by now even if nothing won 
                                sec = Math.Min(50, .TimeoutSecsAfterReachingMinBalance)
                            Else
                                sec = .TimeoutSecsAfterReachingMinBalance
                            End If
                        ElseIf LastCashable < .UpperDormancyThreshold * 100 Then
                            If amresult?.IsProbablyTicketIn(sit) Then
                                sec = Math.Min(50, .TotalSecondsBeforeDormant)
                            Else
                                sec = .TotalSecondsBeforeDormant
                            End If
                        End If
                    End If
                    ' -1 means no band applied, so the result is False.
                    If sec <> -1 Then
                        ' The clock runs from the last update with games played, not from the
                        ' card-in time.
                        If LastWGDUpdateTime.AddSeconds(sec) < amresult.UpdateTime Then
                            Return True
                        End If
                    End If
                    Return False
                End With
            End Function

            ''' <summary>
            ''' On timeout, only the flag is set. Otherwise the flag is cleared, and an AMC not yet
            ''' tied to a member session is linked, adds its deltas to the running totals, and sets
            ''' bwasupdate. lstprop collects the names of changed properties for the caller to save.
            ''' </summary>
            Public Sub UpdateFromAMC(amc As AMC, lstprop As List(Of String), ByRef bwasupdate As Boolean)
                If ShouldTimeOut2(amc) = True Then
                    TimedOutLowCashable = True
                    lstprop.Add(OBJ.TempMemSessDirect.Prop.TimedOutLowCashable)

                    SI.LogInDebug("setting TimedOutLowCashable " & MemberName & " " & CardTimeStart.AusShortTime)
                Else
                    lstprop.Add(OBJ.TempMemSessDirect.Prop.TimedOutLowCashable)
                    TimedOutLowCashable = False

                    If amc.MemberSession_ID = 0 Then
                        amc.UpdateMemberidsSave(Me)
                        bwasupdate = True
                        Cash_In += amc.Cash_In

                        lstprop.Add(OBJ.TempMemSessDirect.Prop.Cash_In)

                        ' 0 means unset. After that the lowest id is kept: 0 then 120 gives 120,
                        ' and a later 110 gives 110.
                        If FirstMeterData_ID = 0 Then
                            FirstMeterData_ID = CType(amc.PrimaryKey, Long)
                        Else
                            FirstMeterData_ID = Math.Min(amc.PrimaryKey, FirstMeterData_ID)
                        End If

                        lstprop.Add(OBJ.TempMemSessDirect.Prop.FirstMeterData_ID)


                        ' Only updates with games played move this time, so idle updates do not
                        ' reset the timeout clock in ShouldTimeOut2.
                        If amc.GamesPlayed > 0 Then
                            LastWGDUpdateTime = amc.UpdateTime
                            lstprop.Add(OBJ.TempMemSessDirect.Prop.LastWGDUpdateTime)
                        End If
                        If amc.WatchGroupData_ID <> 0 Then
                            LastWatchGroupData_ID = amc.WatchGroupData_ID
                            lstprop.Add(OBJ.TempMemSessDirect.Prop.LastWatchGroupData_ID)

                        End If
                        ' Keeps the highest meter id seen, whatever order the AMCs arrive in.
                        LastMeterData_ID = Math.Max(amc.PrimaryKey, LastMeterData_ID)
                        lstprop.Add(OBJ.TempMemSessDirect.Prop.LastMeterData_ID)

                        Funds_Out += amc.TotalFundsOut

                        lstprop.Add(OBJ.TempMemSessDirect.Prop.Funds_Out)


                        GamesPlayed += amc.GamesPlayed

                        lstprop.Add(OBJ.TempMemSessDirect.Prop.Games_Played)


                        GameAndSAPWon += amc.GameAndSAPWon

                        lstprop.Add(OBJ.TempMemSessDirect.Prop.GameAndSAPWon)
                        ElectronicFundsIn += amc.ElectronicFundsIn

                        lstprop.Add(OBJ.TempMemSessDirect.Prop.ElectronicFundsIn)
                        TicketedFundsIn += amc.TotalTicketsIn
                        lstprop.Add(OBJ.TempMemSessDirect.Prop.TicketedFundsIn)

                        Turnover += amc.Turnover

                        lstprop.Add(OBJ.TempMemSessDirect.Prop.Turnover)


                        ' Taken from this AMC alone, not accumulated. TotalFundsOut 500 with
                        ' TicketsOut 300 gives 200.
                        LastCashOut = amc.TotalFundsOut - amc.TicketsOut
                        lstprop.Add(OBJ.TempMemSessDirect.Prop.LastCashOut)
                        TicketsOut += amc.TicketsOut
                        lstprop.Add(OBJ.TempMemSessDirect.Prop.TicketsOut)
                        lstprop.Add(OBJ.TempMemSessDirect.Prop.Session_ID)
                        Session_ID = amc.Session_ID

                        ' LastCashable and HadfundsOut feed the next ShouldTimeOut2 call.
                        ' HadfundsOut is a plain field missing from lstprop, so it lives only in
                        ' memory.
                        lstprop.Add(OBJ.TempMemSessDirect.Prop.LastCashable)
                        LastCashable = amc.Cashable
                        HadfundsOut = amc.HasFundsout

                    End If
                End If
            End Sub

            ''' <summary>
            ''' Returns False for the same record as prev, or for a session with no meter ids.
            ''' Otherwise returns True, and sets bshouldresettotal when this card-in comes more than
            ''' breakminutes after prev ended. Prev's end is its card finish if that is after its
            ''' last play, and its last play otherwise. With breakminutes 30, a finish at 10:00 and
            ''' a start at 10:45, totals reset. The flag is never set back to False here.
            ''' </summary>
            Public Function ShouldincludeIntotals(breakminutes As Integer, prev As TMSDirectLogic, ByRef bshouldresettotal As Boolean) As Boolean
                If prev IsNot Nothing Then
                    If prev.PrimaryKey = PrimaryKey Then
                        Return False
                    End If
                    If FirstMeterData_ID = 0 AndAlso LastMeterData_ID = 0 Then
                        Return False
                    End If
                    If prev.CardTimeFinish > prev.LastWGDUpdateTime Then
                        If CardTimeStart > prev.CardTimeFinish.AddMinutes(breakminutes) Then
                            bshouldresettotal = True
                        End If
                    ElseIf CardTimeStart > prev.LastWGDUpdateTime.AddMinutes(breakminutes) Then
                        bshouldresettotal = True
                    End If
                End If
                Return True
            End Function

            Public Overridable Property AlertCheckTime As Date

            ''' <summary>
            ''' Funds out is reduced by the next session's ticketed funds in, floored at 0. Cash_In
            ''' 1000, won 400, turnover 800, funds out 600 and a next ticket-in of 500 give funds
            ''' out 100, and a result of 500.
            ''' </summary>
            ReadOnly Property NetFundsTakeOffNetFundsout As Long
                Get
                    If Nexttms IsNot Nothing Then
                        Dim fundsout = Math.Max(Funds_Out - Nexttms.TicketedFundsIn, 0)
                        Return Cash_In + GameAndSAPWon - Turnover - fundsout
                    Else
                        Return Cash_In + GameAndSAPWon - Turnover - Funds_Out
                    End If
                End Get
            End Property
            ReadOnly Property NetFundsIgnoreFundsout As Long
                Get
                    Return Cash_In + GameAndSAPWon - Turnover
                End Get
            End Property

            ''' <summary>
            ''' Returns a zero TimeSpan when either end still holds the 1900-01-01 sentinel.
            ''' </summary>
            Public Function TimeatMachine() As TimeSpan
                Dim sesst = SessionStart
                If sesst <> #1/1/1900# AndAlso LastWGDUpdateTime <> #1/1/1900# Then
                    Return LastWGDUpdateTime - sesst
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Refuses when a later card-in is recorded before the AMC's UpdateTimeMinus, when the
            ''' session has timed out, or when the AMC already belongs to a member session.
            ''' </summary>
            Function ShouldUpateMe(amc As AMC) As Boolean

                If HasLaterCardIn <> #1/1/1900# AndAlso HasLaterCardIn < amc.UpdateTimeMinus Then
                    Return False
                End If
                If TimedOutLowCashable = True Then
                    Return False
                End If

                If amc.MemberSession_ID = 0 Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            ''' Orders sessions by primary key, ascending.
            ''' </summary>
            Public Function CompareTo(other As TMSDirectLogic) As Integer Implements IComparable(Of TMSDirectLogic).CompareTo
                If PrimaryKey > other.PrimaryKey Then
                    Return 1
                ElseIf PrimaryKey = other.PrimaryKey Then
                    Return 0
                End If
                Return -1
            End Function
            ''' <summary>
            ''' A non-negative ts needs the shifted card start to fall before dtupto. A negative ts
            ''' passes only while its size is under acceptable_difsecs.
            ''' </summary>
            Public Function StartIsinRange(ts As TimeSpan, tstimdiff As TimeSpan, acceptable_difsecs As Integer, dtupto As Date)
                If ts.TotalSeconds >= 0 Then
                    If CardTimeStart + tstimdiff < dtupto Then
                        Return True
                    End If
                ElseIf ts.TotalSeconds > -acceptable_difsecs Then
                    Return True
                End If
                Return False
            End Function
            ''' <summary>
            ''' An open card (no card-out time) is checked on its start alone. A closed card must
            ''' also finish, shifted by tstimdiff, before the session's last midpoint.
            ''' </summary>
            Public Function TMSTimesAreInSessionRange(sess As ADLTempSessionLogic, tstimdiff As TimeSpan, acceptable_difsecs As Integer, dtnow As Date)
                Dim cconcerncheck As New cardcalc(Me, tstimdiff)
                If CardOutTime = #1/1/1900# Then
                    Return cconcerncheck.StartIsinSessionRange(sess, acceptable_difsecs)
                ElseIf cconcerncheck.CardNotionalfinish < sess.GetLastMidPointFromCurrent(dtnow) Then
                    Return cconcerncheck.StartIsinSessionRange(sess, acceptable_difsecs)

                End If
                Return False

            End Function
            ''' <summary>
            ''' Both ends must match within the tolerance after the shift. With tolerance 30, a card
            ''' out at 10:00:10 against a session end of 10:00:30 differs by 20 and passes that
            ''' check.
            ''' </summary>
            Public Function ClosedSessionsTimesareClose(sess As ADLTempSessionLogic, tstimdiff As TimeSpan, acceptable_difsecs As Integer)
                If Math.Abs((CardOutTime + tstimdiff - sess.LastUpdate).TotalSeconds) <= acceptable_difsecs Then
                    If Math.Abs((CardTimeStart + tstimdiff - sess.FirstUpdate).TotalSeconds) <= acceptable_difsecs Then
                        Return True
                    End If
                End If
                Return False
            End Function
            ''' <summary>
            ''' Shifts card times by tstimdiff onto the session's clock.
            ''' </summary>
            Private Class cardcalc
                Private tmsd As TMSDirectLogic
                Private tstimdiff As TimeSpan

                Public Sub New(tmsd As TMSDirectLogic, tstimdiff As TimeSpan)
                    Me.tmsd = tmsd
                    Me.tstimdiff = tstimdiff
                End Sub
                Friend ReadOnly Property CardNotionalStart As DateTime
                    Get
                        Return tmsd.CardTimeStart + tstimdiff
                    End Get
                End Property
                Friend ReadOnly Property CardNotionalfinish As DateTime
                    Get
                        Return tmsd.CardTimeFinish + tstimdiff
                    End Get
                End Property

                ''' <summary>
                ''' Session first update 10:00:00 and notional card start 10:00:20 give ts of -20,
                ''' which passes with tolerance 30. A start at 09:59:00 gives +60, so the start must
                ''' also come before LastReadTime.
                ''' </summary>
                Public Function StartIsinSessionRange(sess As ADLTempSessionLogic, acceptable_difsecs As Integer)
                    Dim ts = sess.FirstUpdate - CardNotionalStart

                    If ts.TotalSeconds >= 0 Then
                        If CardNotionalStart < sess.LastReadTime Then
                            Return True
                        End If
                    ElseIf ts.TotalSeconds > -acceptable_difsecs Then
                        Return True
                    End If
                    Return False
                End Function
            End Class
        End Class
        Partial Public Class SiteTempsessionHandler
            Private _parent As AllTempMemberSessionhandler
            Private _site As OBJ.Site
            Private _cardClear As New Date(1900, 1, 1)
            Private _lastCheck As New Date(1900, 1, 1)
            Sub New(parent As AllTempMemberSessionhandler, site As OBJ.Site)
                _site = site
                _parent = parent
            End Sub
            Public Sub RunOnMainThread(dtnow As Date)
            End Sub
            Public Function HasCardin(md As Temp.TMemberInfo) As Boolean
                Return (SI.TempMemberSSv.GetLastCardinMovement(Of SiteTempsessionHandler.TMSLogic)(md.MemberId, md.MachineId, -1) IsNot Nothing)

            End Function

            ''' <summary>
            ''' Saves a card-out on the member's latest card-in movement for that machine. Returns
            ''' False and logs when there is none.
            ''' </summary>
            Public Function ClosecardInSession(md As Temp.TMemberInfo) As Boolean
                Dim lastin = SI.TempMemberSSv.GetLastCardinMovement(Of SiteTempsessionHandler.TMSLogic)(md.MemberId, md.MachineId, -1)

                If lastin IsNot Nothing Then
                    lastin.SetCardOutSave(md)
                    Return True
                Else
                    SI.LogInDebug(" card in not found " & md.ToString())
                End If
                Return False
            End Function

            ''' <summary>
            ''' For a card-in, a new session is created when there is no earlier movement or the
            ''' last one is not open. For a card-out, the matching card-in is closed only if it
            ''' started strictly before the card time. Any other case, and any other notify type,
            ''' returns Nothing.
            ''' </summary>
            Public Function AddMovement(md As Temp.TMemberInfo) As SiteTempsessionHandler.TMSLogic
                SI.GetDate()
                If md.NotifyType = NotifyTypes.CardIn Then

                    Dim last = SI.TempMemberSSv.GetLastMovement(Of SiteTempsessionHandler.TMSLogic)(md.MemberId, md.MachineId)
                    If last IsNot Nothing Then
                        If last.MovementStatus <> CardInOutStatus.Open Then
                            Return TMSLogic.CreateNewcardInSave(md)
                        ElseIf md.ReadTime > last.CardTimeStart.AddMinutes(3) Then
                            Dim newtms = TMSLogic.CreateNewcardInSave(md)


                            SI.LogAlways(" found card in on open tms Creating new one leave old one open " + md.ToString)
                            Return newtms

                        Else
                            SI.LogAlways(" found card in probably repeat  " + md.ToString)

                        End If
                    Else
                        Return TMSLogic.CreateNewcardInSave(md)
                    End If

                ElseIf md.NotifyType = NotifyTypes.CardOut Then
                    ' Unlike the card-in lookups, this passes md.TempMember_ID rather than -1.
                    Dim lastin = SI.TempMemberSSv.GetLastCardinMovement(Of SiteTempsessionHandler.TMSLogic)(md.MemberId, md.MachineId, md.TempMember_ID)
                    If lastin IsNot Nothing Then
                        If lastin.CardTimeStart < md.CardTime Then
                            lastin.SetCardOutSave(md)
                            Return lastin
                        Else
                            SI.LogAlways(" card out found before card in " + md.ToString + " " + lastin.ToString)
                        End If
                    Else
                        SI.LogInDebug(" card in not found " & md.ToString())
                    End If
                End If
                Return Nothing
            End Function
            Partial Public Class TMSLogic
                Inherits OBJ.TempMemberSession

                ''' <summary>
                ''' Binds Srv to the shared service instance so SaveMe can persist through it.
                ''' </summary>
                Sub New()
                    Srv = TempMemberSessionSv.Inst
                End Sub

                Public Overrides ReadOnly Property GetTypeLookup As Type
                    Get
                        Return GetType(OBJ.TempMemberSession)
                    End Get
                End Property

                Public Sub SaveMe()
                    Srv.SaveObject(Me)
                End Sub

                Public Srv As TempMemberSessionSv

            End Class
        End Class

    End Class
#End Region

End Class
