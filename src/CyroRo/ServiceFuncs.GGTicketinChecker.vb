' Keeps per-machine-group funds-in and turnover totals for reset periods, and matches ticket-in
' and ticket-out records to current meter-data rows. FundsInTurnoverLGC adds game data and
' jackpots to a period's running totals, saves them, and decides when a reset time has passed so a
' fresh period begins. GGTicketinChecker loads recent ticket records and resolves their machines.
' It links valid tickets into a chain, finds joined tickets and then matches each one to its in
' and out meter rows. When a ticket's in and out rows belong to different sessions, long-session
' ids are rewritten across several stores so later data follows the newer session.
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports CR.ThreadClasses
Imports CR.DebugTools.Timing
Imports CR.Logging
Imports CR.DebugTools
Imports CyroRo.ServiceFuncs.Overriders.Temp
Imports SQLLib.ObjectBased
Imports SQLLib.DataExtensions
Imports SQLLib.Interprocess
Imports SQLLib.Helpers
Imports SQLLib.Serv
Imports SqlLib
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.TotalFundKeeper5
Imports DAL
Imports DAL.Serv
Imports DAL.OBJ
Imports PSDAL.Serv
Imports SULogic.FileClient
Imports UpgraderApp.Registration
Imports UpgradeLogic.UpdateHandling
Imports NMPDAL
Imports NMPDAL.Exceptions

Partial Public Class ServiceFuncs : Inherits CR.ThreadClasses.SafeThread : Implements SQLLib.Serv.Init.IWinServFunctions, IGrandParent, IRegGrandparent

    Partial Public Class PMMachineInfoHandler : Inherits CR.Logging.LoggingClass

        Partial Public Class TotalFundKeeper5

            Partial Public Class FundsInTurnoverLGC : Inherits DAL.OBJ.FundsInTurnover

                ''' <summary>
                ''' Only used when checking for delay for gg match save amounts and turnover comes later and machine and date is recorded
                ''' </summary>
                ''' <param name="Jackpotinc"></param>
                ''' <param name="hitIncrement"></param>
                ''' <param name="egm"></param>
                ''' <param name="updateTime"></param>
                Public Sub SaveIncJackpotData(Jackpotinc As Long, hitIncrement As Long, egm As DAL.OBJ.EGM, updateTime As Date)
                    ' Only these properties are written, so the jackpot increments are saved with
                    ' the identifying fields and no other totals on the row are touched.
                    Dim listofprops As String() = {DAL.OBJ.FundsInTurnover.Prop.MachineType, DAL.OBJ.FundsInTurnover.Prop.FundsInDate,
                                               DAL.OBJ.FundsInTurnover.Prop.Site_Parent,
                                               DAL.OBJ.FundsInTurnover.Prop.MachineGroup_Parent,
                                               DAL.OBJ.FundsInTurnover.Prop.TotalJackpots,
                                               DAL.OBJ.FundsInTurnover.Prop.TotalJackpotHits}

                    ' Both values are increments added to the running totals, so passing 0 for
                    ' either leaves that total unchanged.
                    Me.TotalJackpots += Jackpotinc
                    Me.TotalJackpotHits += hitIncrement
                    Me.SaveObjectWithPropertyList(listofprops)
                End Sub

                ''' <summary>
                ''' Reports the base DAL type, so lookups keyed on type treat this subclass as a
                ''' plain FundsInTurnover.
                ''' </summary>
                Public Overrides ReadOnly Property GetTypeLookup As Type
                    Get
                        Return GetType(DAL.OBJ.FundsInTurnover)
                    End Get
                End Property
                ''' <summary>
                ''' Counts one more funds-in session and persists only FundsInCount, leaving other
                ''' unsaved changes on the object out of the write.
                ''' </summary>
                Public Sub IncrementSessionCount()

                    Me.FundsInCount += 1
                    DAL.Serv.FundsInTurnoverSv.Inst.SaveObjectOneProperty(Me, FundsInTurnover.Prop.FundsInCount)
                End Sub

                ''' <summary>
                ''' Copies the machine's type, group and site onto the period record so the totals
                ''' are filed under that machine group.
                ''' </summary>
                Public Sub SetEgmdata(egm As EGM, updatetime As Date)
                    Me.MachineType = egm.MachineType
                    Me.MachineGroup_Parent = egm.MachineGroup_Parent
                    Me.Site_Parent = egm.Site_Parent
                    ' 1 January 1900 acts as the "no date set" value; only then is the caller's
                    ' update time used as the period start.
                    If Me.FundsInDate = New Date(1900, 1, 1) Then
                        Me.FundsInDate = updatetime ''should not happen but will after restart when _fitList is not intialised in turnoverchecker
                    End If
                End Sub
                ''' <summary>
                ''' Resets only the five-minute turnover increment; the period totals keep their
                ''' values.
                ''' </summary>
                Public Sub ClearTurnoverInc()
                    Me.FiveMinuteTurnoverInc = 0
                End Sub
                ''' <summary>
                ''' Adds one game-data sample to the period totals and saves the whole object.
                ''' Turnover goes to both the five-minute increment and the total, so the increment
                ''' must be cleared separately. Returns the same instance so the caller can keep
                ''' using it.
                ''' </summary>
                Public Function AddwgSave(wgd As TWGDLogic, egm As DAL.OBJ.EGM) As FundsInTurnoverLGC
                    FiveMinuteTurnoverInc += wgd.Turnover
                    Me.TotalCashOut += wgd.FundsOut
                    Me.TotalFundsIn += wgd.Cash_In
                    Me.TicketedFundsIn += wgd.TicketedFundsIn
                    Me.ElectronicFundsIn += wgd.ElectronicFundsIn
                    Me.TotalGamesPlayed += wgd.GamesPlayed
                    Me.TotalTurnover += wgd.Turnover
                    Me.TotalWins += wgd.GameAndSAPWon
                    ' The service logger is set before each save, so the save logs through this
                    ' service's logger.
                    DAL.Serv.FundsInTurnoverSv.Inst.Logger = SI.Logger
                    DAL.Serv.FundsInTurnoverSv.Inst.SaveObject(Me)
                    Return Me
                End Function

                ''' <summary>
                ''' Returns True when the record's FundsInDate is before the last value-reset time
                ''' for updatetime, meaning a new period should start. dt is always set on return to
                ''' that reset time, for the caller to use as the new start.
                ''' </summary>
                Public Function ShouldStartNew(updatetime As Date, ByRef dt As Date) As Boolean
                    Dim mgroup = Me.MachineGroup_Parent
                    dt = SI.SCF.LastTimeForValueReset(updatetime)
                    If Me.FundsInDate < dt Then
                        dt = SI.SCF.LastTimeForValueReset(updatetime)
                        Return True
                    End If
                    ' A date more than 7 days past Now is moved to today with its time of day
                    ' kept. For example, a date ten days ahead at 06:00 becomes today at 06:00. It
                    ' is saved and then tested again against the reset time.
                    If Me.FundsInDate > Now.AddDays(7) Then
                        SI.LogAlways("ShouldStartNew FundsInDate is more than 7 days in the future " & Me.FundsInDate.ToString)
                        Me.FundsInDate = Now.Date + FundsInDate.TimeOfDay
                        Me.SaveObjectOneProperty(DAL.OBJ.FundsInTurnover.Prop.FundsInDate)
                        If Me.FundsInDate < dt Then
                            dt = SI.SCF.LastTimeForValueReset(updatetime)
                            Return True
                        End If
                    End If
                    Return False
                End Function
                ''' <summary>
                ''' Zeroes every counter and gives the same instance dtfundsin as its start date, so
                ''' this object then carries the new period.
                ''' </summary>
                Friend Sub ClearandSaveAsNew(dtfundsin As Date)
                    Me.FiveMinuteTurnoverInc = 0
                    Me.TotalCashOut = 0
                    Me.TotalFundsIn = 0
                    Me.TicketedFundsIn = 0
                    Me.ElectronicFundsIn = 0
                    Me.TotalGamesPlayed = 0
                    Me.TotalTurnover = 0
                    Me.TotalWins = 0
                    Me.TotalJackpotHits = 0
                    Me.TotalJackpots = 0
                    Me.FundsInCount = 0
                    Me.FundsInDate = dtfundsin
                    ' PrimaryKey is zeroed before SaveObject, so the saved totals are not written
                    ' under the earlier period's key value.
                    Me.PrimaryKey = 0
                    DAL.Serv.FundsInTurnoverSv.Inst.SaveObject(Me)
                    Dim newpk = Me.PrimaryKey
                End Sub

                ''' <summary>
                ''' Builds an unsaved record for the next period, with the same group, site and
                ''' machine type and zero totals. Its date is one second after the last reset time,
                ''' so a later ShouldStartNew with the same update time finds it not before the
                ''' reset and returns False.
                ''' </summary>
                Friend Function GetReplacement(updatetime As Date) As FundsInTurnoverLGC
                    Dim mgroup = Me.MachineGroup_Parent
                    Dim expectedFits = SI.SCF.LastTimeForValueReset(updatetime)

                    Return New FundsInTurnoverLGC With {
                                       .MachineGroup_Parent = mgroup,
                                        .Site_Parent = Me.Site_Parent,
                                        .MachineType = Me.MachineType,
                                       .FundsInDate = expectedFits.AddSeconds(1)}

                End Function

                ''' <summary>
                ''' Gives a readable one-line summary for logs: date, site, turnover, new flag,
                ''' machine type and group.
                ''' </summary>
                Public Overrides Function ToString() As String
                    Return Me.FundsInDate.AusLongDate() & " " & Me.SiteName & " turnover " & Me.TurnOverDec & " is new " & Me.IsNew & " " & Me.MachineType.ToString & " " & Me.MachineGroup
                End Function
            End Class

        End Class

        Partial Public Class GGTicketinChecker : Inherits PMMachineInfoHandler.GGCheckerBase

            ''' <summary>
            ''' Exposed read-only through OldMembersessionfixer; the property returns this field as
            ''' it is.
            ''' </summary>
            Private _OldTempMembersessionfixer As PMMachineInfoHandler.GGTicketinChecker.OldTempMembersessionfixer
            ''' <summary>
            ''' Passes the current time on so old records are deleted and unmatched tickets saved
            ''' only when it is time to.
            ''' </summary>
            Public Sub DeleteSaveUnmatchedTickets(dtnow As Date)
                _DeletOldandUnmatchedSaver.DeleteOldSaveUnmatchedIfTime(dtnow)
            End Sub
            Public ReadOnly Property OldMembersessionfixer As OldTempMembersessionfixer
                Get
                    Return _OldTempMembersessionfixer
                End Get
            End Property


            ''' <summary>
            ''' handles ggdelayed data and ggdata when it comes in.
            ''' </summary>
            ''' <param name="gg"></param>
            Friend Sub MatchAMCsFromGG2(gg As GGLogic, dtnow As Date)

                ' Here the meter rows are searched for first, and rows already stored on the
                ' ticket are loaded only when a search finds nothing.
                Dim matchedAMCin As AMC = Nothing
                Dim matchedAMCOut As AMC = Nothing
                ' Matching window of 600 seconds, which is 10 minutes.
                Dim acceptabledif = New TimeSpan(600 * TimeSpan.TicksPerSecond)
                matchedAMCin = GetGGMatchingFundsIn(gg, acceptabledif, dtnow)
                matchedAMCOut = GetggMatchingFundsout2(gg, acceptabledif)
                If matchedAMCin IsNot Nothing Then
                    If SI IsNot Nothing Then SI._VenueSettings.SetTimediffs(matchedAMCin, gg)
                    gg.SaveMetedataIn(matchedAMCin)
                End If
                If matchedAMCOut IsNot Nothing Then
                    ' A found out row is kept only if the ticket-out could be added to it;
                    ' otherwise it is treated as unmatched.
                    If Not matchedAMCOut.AddGGOutSaveTicketsout(gg) Then
                        matchedAMCOut = Nothing
                    End If
                End If
                If matchedAMCOut IsNot Nothing Then
                    gg.SaveMeterdataout(matchedAMCOut)
                End If

                ' If no out row was found, one already linked through MeterData_IDOut is loaded,
                ' so a ticket matched earlier can still take part in the both-found handling.
                If matchedAMCOut Is Nothing Then
                    If gg.MeterData_IDOut.HasValue Then
                        matchedAMCOut = AACurrentMeterData.DB.GetOneByPk(Of AMC)(gg.MeterData_IDOut.Value)

                    End If
                End If
                If matchedAMCin Is Nothing Then
                    If gg.MeterData_IDIn.HasValue Then
                        matchedAMCin = AACurrentMeterData.DB.GetOneByPk(Of AMC)(gg.MeterData_IDIn.Value)

                    End If
                End If
                Dim bothfound As Boolean
                ' Both rows are present: each side records the ticket, and bothfound becomes True
                ' if either add succeeds.
                If matchedAMCin IsNot Nothing And matchedAMCOut IsNot Nothing Then
                    If SI IsNot Nothing Then SI._VenueSettings.SaveLastRecordedTime(gg.RecordedDateTime)
                    acceptabledif = matchedAMCin.Gettimediff(SCF)
                    If matchedAMCin.AddGGInSaveTicketsInNew(gg, matchedAMCOut) Then
                        bothfound = True
                    End If

                    ' The out row goes through AddGGOutSaveTicketsout again here, and only on
                    ' success is its matching against the in row saved.
                    If matchedAMCOut.AddGGOutSaveTicketsout(gg) Then
                        matchedAMCOut.SaveMatchingWhenIHaveTicketsout(gg, matchedAMCin)
                        bothfound = True
                    End If
                    gg.SaveBothFound()
                    If bothfound Then
                        ''added as need to update AACurrent details to point to next session to handle multiple sessions using same tickey
                        ''was done by findprevamcs at startup with cancash out
                        If matchedAMCOut.Session_ID <> matchedAMCin.Session_ID Then
                            If matchedAMCOut.BelongsToFutureDifferentLongSession(matchedAMCin) = False Then
                                Dim msg As String = "Findprevfromgg updating long session ids from amcin" & matchedAMCin.ToString & vbCrLf
                                msg &= " amcout" & matchedAMCOut.ToString & vbCrLf
                                msg &= " gg " & gg.ToString & vbCrLf
                                SI.LogAlways(msg)
                                AlertDataSv.Inst.UpdateLongsessionIds(matchedAMCin.LongSession_ID, matchedAMCOut.Session_ID)
                                TempSesDirectSv.Inst.UpdateLongsessionIds(matchedAMCin.LongSession_ID, matchedAMCOut.Session_ID)
                                AACurrentMeterData.DB.UpdateLongSessionIds(matchedAMCin.LongSession_ID, matchedAMCOut.Session_ID)
                                WatchGroupDataSv.Inst.UpdateAllLongsessionids(matchedAMCin.LongSession_ID, matchedAMCOut.Session_ID)
                                PSAlertDataSv.Inst.UpdateLongSessionids(matchedAMCin.LongSession_ID, matchedAMCOut.Session_ID)
                                SI._AllAlertBuilder.Alertsendkeeper.UpdateLongSessions(matchedAMCin.LongSession_ID, matchedAMCOut.Session_ID)
                            Else
                                Dim msg As String = "Findprevfromgg amcout belongs to future session amcin was " & matchedAMCin.ToString & vbCrLf
                                msg &= " amcout " & matchedAMCOut.ToString & vbCrLf
                                msg &= " gg " & gg.ToString & vbCrLf
                                SI.LogAlways(msg)
                            End If
                        Else
                            Dim msg As String = "Findprevfromgg both tickets belong to same session " & vbCrLf
                            msg &= " amcin " & matchedAMCin.ToString & vbCrLf
                            msg &= " amcout " & matchedAMCOut.ToString & vbCrLf
                            msg &= " gg " & gg.ToString & vbCrLf
                            SI.LogAlways(msg)
                        End If

                        ' Ticket delays are recorded per site, one for each side, so the in and
                        ' out machines may add to different sites.
                        SI._SiteTimeDiffs.AddTicketDelay(matchedAMCOut.Site_ID, gg.TicketOutDelaySeconds)
                        SI._SiteTimeDiffs.AddTicketDelay(matchedAMCin.Site_ID, gg.TicketInDelaySeconds)
                        SavemultiTicketData(matchedAMCin, matchedAMCOut)
                    End If
                ElseIf matchedAMCin IsNot Nothing And matchedAMCOut Is Nothing AndAlso String.IsNullOrEmpty(gg.TicketOutMachineNo) Then
                    SI.LogAlways("found amcin with no amcout and null ticketoutMachine amc " & matchedAMCin.ToString & " gg " & gg.ToString)
                    If matchedAMCin.AddGGInSaveTicketsInNew(gg, Nothing) Then
                        gg.MeterData_IDIn = matchedAMCin.PrimaryKey
                        gg.SaveoneProperty(DAL.OBJ.TempGlobalGaming.Prop.MeterData_IDIn)
                    End If
                End If
            End Sub
            ''' <summary>
            ''' Saves a MultiTicket record when either side lists more than one ticket key. A comma
            ''' in GGPKsIn or GGPks, as in "12,15", shows this. At most one record is saved per
            ''' call, and the in side is checked first.
            ''' </summary>
            Private Sub SavemultiTicketData(amcin As AMC, amcout As AMC)
                'Save multi ticket
                If amcin.GGPKsIn.Contains(",") Then
                    Dim multiticket As New MultiTicket With {
                        .PreviousWGD_ID = amcout.WatchGroupData_ID,
                        .MatchedFundInWGD_ID = amcin.WatchGroupData_ID,
                        .LongSession_ID = amcin.LongSession_ID,
                        .InSession_ID = amcin.Session_ID,
                        .OutSession_ID = amcout.Session_ID}
                    multiticket.SaveMe()
                ElseIf amcout.GGPks.Contains(",") Then
                    Dim multiticket As New MultiTicket With {
                        .PreviousWGD_ID = amcout.WatchGroupData_ID,
                        .MatchedFundInWGD_ID = amcin.WatchGroupData_ID,
                        .LongSession_ID = amcin.LongSession_ID,
                        .InSession_ID = amcin.Session_ID,
                        .OutSession_ID = amcout.Session_ID}
                    multiticket.SaveMe()
                End If
            End Sub
            ''' <summary>
            ''' Handles tickets-in from the last 10 minutes that have no meter-in row. Consecutive
            ''' tickets on the same machine are grouped, and each group's combined amount is matched
            ''' to a single unallocated meter row.
            ''' </summary>
            Private Sub GetCombinedTicketMatches(dtnow As Date)
                Dim acceptabledif = New TimeSpan(600 * TimeSpan.TicksPerSecond)

                Dim dictinprev = DAL.OBJ.TempGlobalGaming.DB.FindTicketsinAfterwhereNomemeterIn(Of GGLogic)(dtnow - acceptabledif)
                Dim lasttotalgg As GGTicketinChecker.GGTotal = Nothing
                Dim totallist As New List(Of GGTicketinChecker.GGTotal)
                For Each gg As GGLogic In dictinprev.Values

                    'these ggs which have no money
                    If gg.VenueId = "" Then
                        gg.EGMIN = _egmgetter.GetEGMFromMachine(gg.TicketinMachineNo)

                    Else
                        gg.EGMIN = _egmgetter.FindEGMBy(gg.VenueId, gg.TicketInGMID)
                    End If
                    If gg.TicketinMachineNo <> "" AndAlso gg.EGMIN IsNot Nothing Then

                        ' Tickets are grouped only when they are consecutive in the order the
                        ' dictionary yields them. A ticket on another machine starts a new group,
                        ' so one machine's tickets split by another machine form separate groups.
                        If lasttotalgg Is Nothing Then
                            lasttotalgg = New GGTicketinChecker.GGTotal(gg)
                        ElseIf lasttotalgg.IsSameMachine(gg) Then
                            lasttotalgg.AddGG(gg)
                            ' A group goes into totallist once, when its second ticket arrives.
                            ' Tickets added later change that same listed object, so totallist
                            ' holds only groups of two or more.
                            If lasttotalgg.Count = 2 Then
                                totallist.Add(lasttotalgg)
                            End If
                        Else
                            lasttotalgg = New GGTicketinChecker.GGTotal(gg)
                        End If
                    End If
                Next
                If totallist.Count > 0 Then
                    SI.LogInDebug("Found " & totallist.Count & " combined machine tickets unmatched  ")
                End If
                For Each tot In totallist
                    If tot.HasMod500 Then
                        Dim aTotalAmount = tot.TotalTicketAmountwthExtraCash
                        ' The search uses the total including the shared extra cash, but the match
                        ' is saved with TotalTicketAmount without it.
                        Dim amcs = AACurrentMeterData.DB.SearchExactUnallocated(Of AMC)(tot.EGMIn_ID, tot.LastTicketinTime, aTotalAmount, acceptabledif)
                        If amcs.Count >= 1 Then
                            SI.LogInDebug("Found combined match for " & tot.Count & " tickets for EGMIn_ID: " & tot.EGMIn_ID & " TotalTicketAmount: " & aTotalAmount & "extracash " & GGTotal.ExtraCash)


                            ' With several candidates only the first is used; the extra matches
                            ' are only logged.
                            amcs.Values.First.AddMultGGInamountSaveTicketsIn(tot.lstgg, tot.TotalTicketAmount)
                            If amcs.Count > 1 Then
                                SI.LogInDebug("Found too many matches " & amcs.Count & " matches for combined tickets for EGMIn_ID: " & tot.EGMIn_ID & " TotalTicketAmount: " & aTotalAmount & "extracash " & GGTotal.ExtraCash)

                            End If
                        End If
                    End If
                Next
                ' The shared extra-cash value is stepped on after every pass, even when nothing
                ' matched, so each call searches with a different added amount.
                GGTicketinChecker.GGTotal.IncrementMyExtraCash()
            End Sub

            ''' <summary>
            ''' Runs the full ticket pass: load recent tickets, resolve machines, chain the valid
            ''' ones, resolve joins, then match each chained ticket.
            ''' </summary>
            Public Sub CheckForNewTicketsandJoins()
                Dim dtnow = GetDate()
                Dim acceptabledif = New TimeSpan(SCF.UpdateTimeInSeconds * TimeSpan.TicksPerSecond)

                ' Only tickets-in from the last 120 minutes are considered.
                Dim dictinprev = DAL.OBJ.TempGlobalGaming.DB.FindTicketsinRecentsAfter(Of GGLogic)(dtnow.AddMinutes(-120))
                Dim chain As New List(Of GGLogic)
                Dim listofchains As New List(Of List(Of GGLogic))

                For Each gg As ADLHolder.GGLogic In dictinprev.Values
                    'these ggs which have no money
                    If gg.VenueId = "" Then
                        gg.EGMIN = _egmgetter.GetEGMFromMachine(gg.TicketinMachineNo)

                    Else
                        gg.EGMIN = _egmgetter.FindEGMBy(gg.VenueId, gg.TicketInGMID)
                    End If

                    ' The out machine is resolved the same way as the in machine: by venue and
                    ' game-machine id when VenueId is set, otherwise by machine number.
                    If gg.VenueId <> "" Then
                        gg.egmOut = _egmgetter.FindEGMBy(gg.VenueId, gg.TicketOutGMID)
                    Else
                        gg.egmOut = _egmgetter.GetEGMFromMachine(gg.TicketOutMachineNo)
                    End If
                    ' Only tickets that pass both checks join the chain. Each one is linked from
                    ' the one before through NextGG, so the chain keeps the dictionary's order.
                    If gg.AllTicketInDetailsOK AndAlso gg.Shouldcheckgg Then
                        dtnow = GetDate()
                        If chain.Count > 0 Then
                            chain.Last.NextGG = gg
                        End If

                        chain.Add(gg)

                    End If
                    ' _lastpk is updated for every ticket read, including ones left out of the
                    ' chain, so it ends as the key of the last ticket enumerated.
                    _lastpk = gg.PrimaryKey
                Next
                Dim listwjoins As New List(Of GGLogic)
                ' Joins are looked up only after the whole chain is linked, so every NextGG is set
                ' before any Getjoins call.
                For Each gg In chain
                    gg.Getjoins()
                    If gg.HasJoinChidren Then
                        listwjoins.Add(gg)
                    End If
                Next
                For Each gg In listwjoins
                    SI.LogAlways("Found joined tickets for gg " & gg.ToString & " joined tickets " & gg.GetJoinedPKString & " join count " & gg.JoinCount)
                    ' A joined ticket with no in row yet gets its in match from the join.
                    ' MatchAMCsFromGG3 then starts from that AMCIn instead of searching.
                    If gg.AMCIn Is Nothing Then
                        GetGGMatchingFundsInfromJoin(gg, dtnow)
                    End If
                Next
                For Each gg In chain
                    MatchAMCsFromGG3(gg, dtnow)
                Next
            End Sub

            ''' <summary>
            ''' handles ggdelayed data and ggdata when it comes in.
            ''' </summary>
            ''' <param name="gg"></param>
            Friend Sub MatchAMCsFromGG3(gg As GGLogic, dtnow As Date)

                ' Unlike MatchAMCsFromGG2, rows already set on the ticket or stored by key are
                ' used first, and a search runs only for a side that is still empty.
                Dim matchedAMCin As AMC = gg.AMCIn
                Dim matchedAMCOut As AMC = Nothing
                If matchedAMCin Is Nothing Then
                    If gg.MeterData_IDIn.HasValue Then
                        matchedAMCin = AACurrentMeterData.DB.GetOneByPk(Of AMC)(gg.MeterData_IDIn.Value)

                    End If
                End If

                ' The out row from MeterData_IDOut is loaded whenever that key is set; when it is,
                ' no search for the out side runs.
                If gg.MeterData_IDOut.HasValue Then
                    matchedAMCOut = AACurrentMeterData.DB.GetOneByPk(Of AMC)(gg.MeterData_IDOut.Value)
                End If
                Dim acceptabledif = New TimeSpan(600 * TimeSpan.TicksPerSecond)
                If matchedAMCin Is Nothing Then
                    ' A newly found in row is saved onto the ticket; rows that were already known
                    ' are not saved again.
                    matchedAMCin = GetGGMatchingFundsIn2(gg, acceptabledif, dtnow)
                    If matchedAMCin IsNot Nothing Then
                        If SI IsNot Nothing Then SI._VenueSettings.SetTimediffs(matchedAMCin, gg)
                        gg.SaveMetedataIn(matchedAMCin)
                    End If
                End If

                If matchedAMCOut Is Nothing Then
                    matchedAMCOut = GetggMatchingFundsout2(gg, acceptabledif)
                    If matchedAMCOut IsNot Nothing Then
                        ' As in MatchAMCsFromGG2, a searched out row is dropped unless the
                        ' ticket-out could be added to it.
                        If Not matchedAMCOut.AddGGOutSaveTicketsout(gg) Then
                            matchedAMCOut = Nothing
                        End If
                    End If
                    If matchedAMCOut IsNot Nothing Then
                        gg.SaveMeterdataout(matchedAMCOut)
                    End If

                End If
                ' With both rows known, all further saving is handed to Savebothfound; the in-only
                ' case below works as in MatchAMCsFromGG2.
                If matchedAMCin IsNot Nothing And matchedAMCOut IsNot Nothing Then
                    Savebothfound(gg, matchedAMCin, matchedAMCOut)
                ElseIf matchedAMCin IsNot Nothing And matchedAMCOut Is Nothing AndAlso String.IsNullOrEmpty(gg.TicketOutMachineNo) Then
                    SI.LogAlways("found amcin with no amcout and null ticketoutMachine amc " & matchedAMCin.ToString & " gg " & gg.ToString)
                    If matchedAMCin.AddGGInSaveTicketsInNew(gg, Nothing) Then
                        gg.MeterData_IDIn = matchedAMCin.PrimaryKey
                        gg.SaveoneProperty(DAL.OBJ.TempGlobalGaming.Prop.MeterData_IDIn)
                    End If
                End If
            End Sub


        End Class

    End Class
End Class
