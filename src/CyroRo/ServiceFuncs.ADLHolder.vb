' Processes incoming meter readings for one machine holder and raises player alerts from the
' resulting session data. PSAAlertBuilder checks each alert kind against single-session input
' first. It falls back to multi-session input only when that check raises nothing, and hands any
' alert to a report maker, filtered email users and the output handler. ADLHolder keeps the
' per-holder state: the current session, the last-values holder and lazily created last and reset
' meter objects. AddDeserialisedMessagenew diffs each reading against the last values, may split
' the result in two, and feeds each part to AddOneMessagenew, which resets the session when
' required and saves session totals. Shared test helpers group stored sessions and meter rows into
' session holders in batches.
Imports CR.ThreadClasses
Imports CyroRo.ServiceFuncs.Overriders.Temp
Imports CyroRo.Sessions
Imports NMPApp
Imports DevReports
Imports CR
Imports AMReportLogic.AMR
Imports NMPDAL
Imports CyroRo.Emails
Imports CR.EGMLogic
Imports SQLLib
Imports CR.Logging
Imports CyroRo.ServiceFuncs.Overriders

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent
    Partial Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass
        Partial Class EGMHolder
            Partial Class PSAAlertBuilder

                ''' <summary>
                ''' Built once, on first read, from all non-carded alerts, keeping each distinct
                ''' MinMemberSessBreakTimeMinutes; alerts with 30, 30 and 45 give [30, 45]. Later
                ''' reads return the cached shared list without reloading, so alert changes made
                ''' afterwards are not reflected.
                ''' </summary>
                Public Shared ReadOnly Property NonMemberBreaktimes As List(Of Integer)
                    Get
                        If _NonMemberBreaktimes Is Nothing Then
                            _NonMemberBreaktimes = New List(Of Integer)
                            Dim lstpsa = PSDAL.Serv.PSAlertSv.Inst.GetallNonCardedAlerts(Of PSDAL.OBJ.PSAlert)
                            For Each psa In lstpsa
                                Dim x =
                                    psa.CardedUncarded
                                If Not _NonMemberBreaktimes.Contains(psa.MinMemberSessBreakTimeMinutes) Then
                                    _NonMemberBreaktimes.Add(psa.MinMemberSessBreakTimeMinutes)
                                End If
                            Next

                        End If
                        Return _NonMemberBreaktimes
                    End Get
                End Property

                ''' <summary>
                ''' Asks the shared alert builder to evaluate one alert type against the input. When
                ''' an alert comes back it picks a report maker, collects recipients, emails them
                ''' and always passes the alert to the output handler. Returns True only when an
                ''' alert was produced, which CheckAllAlertsSend uses to skip the multi-session
                ''' variant.
                ''' </summary>
                Private Function CheckOneAlertsend(at As NMPApp.PlaySafe.AlertTypes, id As PSLogic.PSAlertBuilder._InputDataBase, Optional lstss As IList = Nothing) As Boolean
                    Dim eh = egmh
                    Dim psa = PSLogic.PSAlertBuilder.inst.CheckAlert(at, id, lstss)
                    If psa IsNot Nothing Then
                        Dim rm As DevReports.IReportmaker
                        ' An alert with no member id gets the non-member report maker; any other
                        ' id gets the member report maker.
                        If psa.MemberId = "" Then
                            rm = New LorbeZo.Reportmakers.NMSessReportMaker(psa)
                        Else
                            rm = New LorbeZo.Reportmakers.MSessReportMaker(psa)
                        End If
                        Dim clst = ""
                        Dim userlst As New List(Of DAL.OBJ.AnUser)
                        ' A user is added only when all three checks pass: opted in to PlayerTrax
                        ' alerts, the player filter for this alert's key, and the site filter for
                        ' this holder's machine site.
                        For Each aau In DAL.Serv.AnUserSv.Inst.GetEmailUsers()
                            If aau.ReceivePlayerTraxAlerts Then
                                If aau.PassPlayerFilter(psa.PSAlertPk) Then
                                    If aau.PassSiteFilter(eh._egm.Site_ID) Then
                                        userlst.Add(aau)
                                    End If
                                End If
                            End If
                        Next
                        ' The email is built from rm.CloneMe, while rm itself goes on to the
                        ' output handler below. With no matching users only a log line is written,
                        ' and the output handler call still happens.
                        If userlst.Count > 0 Then
                            rm.CloneMe.BuildEmailSendAsync(userlst, Emails.AnEmailCreator2.Inst, clst)
                        Else
                            SI.LogAlways("no users found for psa alert ")
                        End If
                        eh._parent.parent._OutputHandler2.SendPlayerAlerts(psa, rm, eh._egm, id.md, id)
                        Return True
                    Else
                        eh = Nothing
                        Return False

                    End If
                End Function
                ''' <summary>
                ''' Runs only when a multi-session input exists and the configuration allows this
                ''' alert type, given whether the input spans more than one session id.
                ''' </summary>
                Private Sub CheckMultisessionAlertType(at As NMPApp.AlertdataType, idmultiorsingle As PSLogic.PSAlertBuilder._InputDataBase, Optional lstss As IList = Nothing)
                    If idmultiorsingle IsNot Nothing AndAlso SI.SCF.AllowAlertifMultisessionorNot(at, idmultiorsingle.wgd.SessionIdlist.Count > 1) Then
                        CheckOneAlertsend(at, idmultiorsingle, lstss)
                    End If
                End Sub

                ''' <summary>
                ''' Each of the three alert types is tried in this fixed order. The multi-session
                ''' variant, with its own AlertdataType, is checked only when the single-session
                ''' check raised nothing. For example, if ExtendedPlay fires for idOne,
                ''' ExtendedPlay_RaisedPlayer is not evaluated for this call.
                ''' </summary>
                Public Sub CheckAllAlertsSend(idOne As PSLogic.PSAlertBuilder._InputDataBase, Optional idmultiorsingle As PSLogic.PSAlertBuilder._InputDataBase = Nothing, Optional lstss As IList = Nothing)
                    If Not CheckOneAlertsend(PlaySafe.AlertTypes.ImmediateTicketIn, idOne) Then
                        CheckMultisessionAlertType(NMPApp.AlertdataType.Immediate_RaisedPlayer, idmultiorsingle, lstss)
                    End If
                    If Not CheckOneAlertsend(PlaySafe.AlertTypes.PlayerInactivity, idOne) Then
                        CheckMultisessionAlertType(NMPApp.AlertdataType.CardingPlayerInactivity_RaisedPlayer, idmultiorsingle, lstss)
                    End If
                    If Not CheckOneAlertsend(PlaySafe.AlertTypes.ExtendedPlay, idOne) Then
                        CheckMultisessionAlertType(NMPApp.AlertdataType.ExtendedPlay_RaisedPlayer, idmultiorsingle, lstss)
                    End If


                End Sub
                ''' <summary>
                ''' Always builds a SessionsTogether input. It builds a second input from
                ''' AllSessions totals only when the data holds more than one session; without it,
                ''' only the single-session checks run.
                ''' </summary>
                Public Sub CheckNonmemberAlertsSend(allsd As Temp.TSessDirLogic.TempAllsData2)
                    Dim eh = egmh
                    Dim authall = allsd.GetallAllSessionTotalResults(NMPApp.MultiSessionStat.SessionsTogether)
                    Dim inpd = PSLogic.PSAlertBuilder._InputDataBase.GetNonMemberInputData(eh._egm, authall, authall.Als, SI)
                    Dim inpdmult As PSLogic.PSAlertBuilder._InputDataBase = Nothing
                    If allsd.HasMoreThanOneSession Then
                        Dim authall2 = allsd.GetallAllSessionTotalResults(NMPApp.MultiSessionStat.AllSessions)
                        inpdmult = PSLogic.PSAlertBuilder._InputDataBase.GetNonMemberInputData(eh._egm, authall2, authall2.Als, SI)
                    End If
                    If inpdmult Is Nothing Then
                        CheckAllAlertsSend(inpd)
                    Else
                        CheckAllAlertsSend(inpd, inpdmult)
                    End If
                    eh = Nothing

                End Sub

                ''' <summary>
                ''' Member variant. The sessions before the current one come from
                ''' TempSessionBuilder3. When there are more than one, an AllSessions input is
                ''' built, given that builder as imsb, and the session list is passed down to the
                ''' alert checks.
                ''' </summary>
                Public Sub CheckMemberAlertsSend(md As NMPApp.ITMemberInfo, tms As DAL.OBJ.TempMemberSession)
                    Dim eh = egmh
                    Dim inpd = PSLogic.PSAlertBuilder._InputDataBase.GetMemberInputData(eh._egm, tms, NMPApp.MultiSessionStat.SessionsTogether, md, SI)
                    Dim inpdmult As PSLogic.PSAlertBuilder._InputDataBase = Nothing
                    Dim sessbeforelist As IList = Nothing
                    sessbeforelist = TempSessionBuilder3.Inst.GetSessionsBeforeCurrent(tms)
                    If sessbeforelist.Count > 1 Then
                        inpdmult = PSLogic.PSAlertBuilder._InputDataBase.GetMemberInputData(eh._egm, tms, NMPApp.MultiSessionStat.AllSessions, md, SI)
                        inpdmult.imsb = TempSessionBuilder3.Inst
                    End If
                    If inpdmult Is Nothing Then
                        CheckAllAlertsSend(inpd)
                    Else
                        CheckAllAlertsSend(inpd, inpdmult, sessbeforelist)
                    End If
                    ' After all checks the member session's FinalSessList is emptied, so callers
                    ' see it cleared on return.
                    tms.FinalSessList.Clear()
                    eh = Nothing
                End Sub
                Public Sub CheckMemberAlertsSend()
                End Sub
            End Class
            Partial Public Class ADLHolder
                ''' <summary>
                ''' Created in the constructor and exposed read-only through FOutAlertBuilderPlayer.
                ''' </summary>
                Private _FundOutAlertBuilderPlayer As FundOutAlertBuilderPlayerAlert
                Private _LastValuesHolder As LastValuesHolder
                Public Const NEWLASTVALUES As Boolean = True
                ''' <summary>
                ''' Created lazily by LastAdlNew; HaslastData reports whether it exists yet.
                ''' </summary>
                Private _lastAdlNew As LastMeterdataLogic
                Private _lastResetnew As ResetMeterData
                Private _parent As EGMHolder
                ''' <summary>
                ''' Current session for this holder. It is replaced by Resetnew, set by Init or
                ''' InitSession, and cleared by ClearSession; several steps below are skipped while
                ''' it is Nothing.
                ''' </summary>
                Private _lastSession As ADLTempSessionLogic
                ''' <summary>
                ''' Primary key of the last meter record whose data was saved into a session.
                ''' </summary>
                Private _lasmeterdataIdChecked As Long
                ''' <summary>
                ''' Shared by all holders; each constructor overwrites it with SI.GetDate().
                ''' </summary>
                Private Shared _lastchecktime As DateTime = #1/1/1900#
                Public Shared ISTEST As Boolean = False

                ''' <summary>
                ''' Does nothing unless the builder for this severity has enabled alerts.
                ''' RunDownHighCashOnHand takes a separate path: the builder is cast to
                ''' RunDownHighCashableAlertBuilder, so CType throws InvalidCastException if it is
                ''' any other type. It runs limit finding instead of the create and after-create
                ''' pair.
                ''' </summary>
                Friend Shared Sub CreateMiscAmlAlerts(minmax As EgmDictionary.PartialEgmListGetter.Minmax, EgmDict As EgmDictionary, sev As NMPApp.AlertdataSeverity)
                    Dim fab As FundsoutAlertBuilderALM = SI._PMMachineInfoHandler.GetMiscAlertBuilder(sev)
                    fab.InitIfNeeded()
                    Dim amcdict As New Dictionary(Of Object, AMC)
                    If fab.HasEnabledAlerts Then
                        amcdict = fab.GetAMCDict(EgmDict)
                        If sev = NMPApp.AlertdataSeverity.RunDownHighCashOnHand Then
                            CType(fab, RunDownHighCashableAlertBuilder).FindLimitsRunDownHighCashable(EgmDict)
                        Else
                            fab.CreateAlerts(EgmDict, amcdict)
                            fab.AfterAlertsCreated(EgmDict, amcdict)
                        End If
                    End If
                End Sub

                Friend ReadOnly Property FOutAlertBuilderPlayer As FundOutAlertBuilderPlayerAlert
                    Get
                        Return _FundOutAlertBuilderPlayer
                    End Get
                End Property

                ''' <summary>
                ''' Order matters. The machine info is reset first, so the new session, chained from
                ''' the previous one, carries the updated ResetNo. Then the reset time and reset
                ''' values are recorded, the session count is incremented, the machine is marked
                ''' dormant and the dormancy time is saved on the new session.
                ''' </summary>
                Private Sub Resetnew(adl As MeterdataLogic)
                    Dim pm As ADLPMSLogic = _parent.PMMachineInfo
                    pm.Reset(_parent.egm)
                    _lastSession = ADLTempSessionLogic.CreateNewSessionSave(adl.UpdateTime, _parent.EGM_ID, _lastSession, pm.ResetNo)
                    LastAdlNew.LastResetTime = adl.UpdateTime
                    _LastValuesHolder.SetAllResetValueesSave(adl)
                    _parent._parent._TotalFundKeeper5.IncrementSessionCount(_parent.egm)
                    pm.SetTodormantResetandSave()
                    _lastSession?.SaveDormancyTime(adl.UpdateTime)
                End Sub

                ''' <summary>
                ''' Main entry for a deserialised reading. Runtime is recorded first and, after an
                ''' interruption, runtime gaps are pushed to the machine dictionary. Readings that
                ''' are not Isok stop there. Otherwise a session is ensured, the update time is
                ''' saved, diffs are computed, and the reading is handled as a restart, no change,
                ''' bad diffs or a normal result.
                ''' </summary>
                Public Sub AddDeserialisedMessagenew(adl As MeterdataLogic)
                    Dim rd As Rundates = SI.SaveLastRunTimeCheckDiff(Now)
                    If rd.WasInterrupted Then
                        SI.LogAlways("LastMD SetRuntimeDiffs " & CStr(_parent.EGM_ID) & "mch " & _parent.MachineId & " " & rd.getFullstring())
                        SI._PMMachineInfoHandler.EgmDict.SetRuntimeDiffs(rd)
                    End If
                    If adl.Isok Then
                        SI.SetMaxUpdateTime(adl)
                        Dim pm As ADLPMSLogic = _parent.PMMachineInfo
                        adl.AddStage("CreateNewSessionifNeeded")
                        CreateNewSessionifNeedednew(pm, adl)
                        _parent.egm.SaveUpdateTimeifChanged(adl.UpdateTime)
                        adl.SetStageComplete()
                        adl.AddStage("finddiff")
                        ' GetDiffs receives bwasarestart, and the branch below reads it to choose
                        ' restart handling.
                        Dim bwasarestart As Boolean = False
                        adl.Diffs = _LastValuesHolder.GetDiffs(adl, bwasarestart)
                        pm = _parent.PMMachineInfo
                        Dim resamc As AMC = Nothing
                        ' On a restart the machine values are zeroed and no session data is saved.
                        ' The reading still becomes the new last values at the end, with resamc
                        ' Nothing.
                        If bwasarestart Then
                            _parent.PMMachineInfo.Setalltozero()
                            adl.SetStageComplete()
                            SI.LogAlways("LastMD bwasarestart was true egm " & CStr(_parent.EGM_ID) & " " & adl.Diffs.ToString())
                        Else
                            adl.SetStageComplete()
                            ' Outcomes: Diffs Nothing falls through to the final save; no
                            ' differences only records the max read time and leaves last values
                            ' untouched; bad diffs save the last read time, log, then still reach
                            ' the final save; good diffs with no result also reach the final save.
                            If adl.Diffs IsNot Nothing Then
                                If adl.Diffs.HasAnyDifferences Then
                                    If adl.Diffs.DiffsAreOk Then
                                        adl.AddStage("GetResultDiffs")
                                        resamc = adl.GetResultFromcurentDiffs(_LastValuesHolder.LastMeter)
                                        adl.SetStageComplete()
                                        If resamc IsNot Nothing Then
                                            resamc.ToString()
                                            Dim lastmeter As LastMeterdataLogic = _LastValuesHolder.LastMeter
                                            ' A non-null split means the reading is processed in
                                            ' two steps. First, an intermediate reading, the last
                                            ' meter incremented by resamc, is applied and saved as
                                            ' last values. Then adl's raw diffs are recomputed
                                            ' against that intermediate reading, so the remainder
                                            ' splitamc counts only what lies beyond it.
                                            Dim splitamc As AMC = resamc.SplitMe(lastmeter.Cashable, lastmeter)
                                            If splitamc IsNot Nothing Then
                                                Dim splitadl As MeterdataLogic = lastmeter.GetIncrementedvalues(resamc)
                                                splitadl.CopyCompletiondata(adl)
                                                splitadl.GetRawDiffs(lastmeter)
                                                AddOneMessagenew(splitadl, resamc, pm)
                                                _LastValuesHolder.SetValsSave(splitadl, splitadl.Diffs, False, resamc)
                                                adl.GetRawDiffs(splitadl)
                                                splitadl.ToString()
                                                AddOneMessagenew(adl, splitamc, pm)
                                                splitadl.ToString()
                                                _LastValuesHolder.SetValsSave(adl, adl.Diffs, False, splitamc)
                                                SI.SetMaxReadTime(adl)
                                                Return
                                            End If
                                            ' Without a split, the whole result goes through one
                                            ' AddOneMessagenew and one SetValsSave.
                                            AddOneMessagenew(adl, resamc, pm)
                                            _LastValuesHolder.SetValsSave(adl, adl.Diffs, False, resamc)
                                            SI.SetMaxReadTime(adl)
                                            Return
                                        End If
                                    Else
                                        _LastValuesHolder.SaveLastReadTime(adl)
                                        SI.LogAlways("LastMD Diffs are not ok egm " & CStr(_parent.EGM_ID) & " " & adl.Diffs.ToString())
                                    End If
                                Else
                                    SI.SetMaxReadTime(adl)
                                    Return
                                End If
                            End If
                        End If
                        _LastValuesHolder.SetValsSave(adl, adl.Diffs, False, resamc)
                        SI.SetMaxReadTime(adl)
                    End If
                End Sub

                ''' <summary>
                ''' Applies one result to the session. A reset, if required, happens first, so the
                ''' data lands in the new session. Positive changes update the session's last
                ''' values. With a session, the result is saved into it, the returned wager data
                ''' goes to the total fund keeper and the record key is noted. The closing
                ''' SetStageComplete runs even when amc is Nothing.
                ''' </summary>
                Public Sub AddOneMessagenew(adl As MeterdataLogic, amc As AMC, pm As ADLPMSLogic)
                    If amc IsNot Nothing Then
                        Dim btest = SI.ISTEST
                        If _LastValuesHolder.ShouldResetandIncrementSessionBool(SI.SCF, amc, pm, _parent.egm.Site_Parent) Then
                            adl.AddStage("Reset")
                            Resetnew(adl)
                            adl.SetStageComplete()
                        End If
                        If adl.Diffs.HasPositiveChange Then
                            adl.AddStage("SaveLastvalues")
                            _lastSession?.SaveLastvalues(adl)
                            adl.SetStageComplete()
                        End If
                        If _lastSession IsNot Nothing Then
                            adl.AddStage("SaveFromSession")
                            ' Saved data is tied to the machine's current reset number, which
                            ' Resetnew may just have advanced.
                            Dim wgd As TWGDLogic = amc.SaveFromSession(_lastSession, pm.ResetNo, _parent.egm.Site_Parent)
                            adl.SetStageComplete()
                            adl.AddStage("AddWgd")
                            SI._PMMachineInfoHandler._TotalFundKeeper5.AddWgd(wgd, _parent.egm)
                            SetlastMeteridchecked(amc)
                            adl.SetStageComplete()
                        End If
                    End If
                    ' The machine is marked as playing only when the reading changed upward and a
                    ' result exists.
                    If adl.HaspositiveChange AndAlso amc IsNot Nothing Then
                        pm.SetToPlayingandSave()
                    End If
                    adl.SetStageComplete()
                End Sub

                ''' <summary>
                ''' Creates a session only when none exists, using the same reset-and-create steps
                ''' as Resetnew. It skips the reset time, reset values, session count and dormancy
                ''' bookkeeping.
                ''' </summary>
                Private Sub CreateNewSessionifNeedednew(pm As ADLPMSLogic, adl As MeterdataLogic)
                    If _lastSession Is Nothing Then
                        pm.Reset(_parent.egm)
                        _lastSession = ADLTempSessionLogic.CreateNewSessionSave(adl.UpdateTime, _parent.EGM_ID, _lastSession, pm.ResetNo)
                    End If
                End Sub

                ''' <summary>
                ''' Builds a reading by incrementing the last meter with the given data and sends it
                ''' through the normal message path.
                ''' </summary>
                Public Sub AddTest(amc As DAL.OBJ.AACurrentMeterData)
                    Dim adl As MeterdataLogic = _LastValuesHolder.LastMeter.GetIncrement(amc, _parent.egm)
                    AddDeserialisedMessagenew(adl)
                End Sub

                ''' <summary>
                ''' The constructor already creates the holder, so this normally returns that
                ''' instance.
                ''' </summary>
                Public ReadOnly Property LastValueHolder As LastValuesHolder
                    Get
                        If _LastValuesHolder Is Nothing Then
                            _LastValuesHolder = New LastValuesHolder(Me)
                        End If
                        Return _LastValuesHolder
                    End Get
                End Property

                ''' <summary>
                ''' Groups the given sessions with their meter rows, then asks each holder to create
                ''' non-member alerts of the given type.
                ''' </summary>
                Public Shared Sub CheckNonMemberAlertsTest(Of t As {AMC, New})(lstid As List(Of Long), atype As NMPApp.PlaySafe.AlertTypes, Optional lstamc As List(Of t) = Nothing)
                    Dim dictash As Dictionary(Of Long, AllsessionHolder) = GetAllsessionhBysessionList(Of t)(lstid, lstamc)
                    For Each ash As AllsessionHolder In dictash.Values
                        ash.CreateNonMemberalertsfortest(atype)
                    Next
                End Sub

                ''' <summary>
                ''' Sessions whose machine has no holder are skipped, and a repeated LongSession_ID
                ''' keeps the first session. The caller's lstid is emptied; the local variable is
                ''' then reassigned per batch. Each batch takes up to 21 keys because the For range
                ''' is inclusive. After the loop, inext is one past the last index, so with 50 keys
                ''' the batches are 0–20, 21–41 and 42–49.
                ''' </summary>
                Private Shared Function GetAllsessionhBysessionList(Of t As {AMC, New})(lstid As List(Of Long), lstamc As List(Of t)) As Dictionary(Of Long, AllsessionHolder)
                    Dim dictash As New Dictionary(Of Long, AllsessionHolder)
                    Dim lstsess As List(Of ADLTempSessionLogic) = DAL.Serv.TempSesDirectSv.Inst.GetAllfromsessionlist(Of ADLTempSessionLogic)(lstid)
                    Dim eh As EGMHolder
                    Dim inext As Integer
                    Dim ipos As Integer
                    Dim lstkeys As List(Of Long)
                    Dim binlist As Boolean
                    For Each ad As ADLTempSessionLogic In lstsess
                        eh = SI._PMMachineInfoHandler.GetHolder(ad.EGM_ID)
                        If eh IsNot Nothing AndAlso Not dictash.ContainsKey(ad.LongSession_ID) Then
                            dictash.Add(ad.LongSession_ID, New AllsessionHolder(ad, eh))
                        End If
                    Next
                    lstid.Clear()
                    lstkeys = dictash.Keys.ToList()
                    Do While ipos < lstkeys.Count
                        lstid = New List(Of Long)
                        For inext = ipos To Math.Min(lstkeys.Count - 1, ipos + 20)
                            lstid.Add(lstkeys(inext))
                        Next
                        ' A row is kept only when lstamc is Nothing or contains it. Keys are long
                        ' session ids, so a row joins a short-session list only when its
                        ' Session_ID equals one of them, and it may join both lists.
                        For Each at As t In DAL.OBJ.AACurrentMeterData.DB.GetDatabylongSesslist(Of t)(lstid).Values
                            If lstamc Is Nothing Then
                                binlist = True
                            ElseIf lstamc.Contains(at) Then
                                binlist = True
                            Else
                                binlist = False
                            End If
                            If dictash.ContainsKey(at.Session_ID) AndAlso binlist Then
                                dictash(at.Session_ID).AmcDdict.AddToShortSession(at)
                            End If
                            If dictash.ContainsKey(at.LongSession_ID) AndAlso binlist Then
                                dictash(at.LongSession_ID).AmcDdict.AddToLongSession(at)
                            End If
                        Next
                        ipos = inext
                    Loop
                    Return dictash
                End Function

                ''' <summary>
                ''' Adopts the session only when none is set and the argument is not Nothing;
                ''' returns True when it did. InitSession, by contrast, overwrites unconditionally.
                ''' </summary>
                Public Function Init(lastSession As ADLTempSessionLogic) As Boolean
                    If _lastSession Is Nothing AndAlso lastSession IsNot Nothing Then
                        _lastSession = lastSession
                        Return True
                    Else
                        Return False
                    End If
                End Function

                ''' <summary>
                ''' Created lazily and stamped with this holder's EGM_ID.
                ''' </summary>
                Public ReadOnly Property lastResetnew As ResetMeterData
                    Get
                        If _lastResetnew Is Nothing Then
                            _lastResetnew = New ResetMeterData()
                            _lastResetnew.EGM_ID = _parent.EGM_ID
                        End If
                        Return _lastResetnew
                    End Get
                End Property

                Public ReadOnly Property HaslastData As Boolean
                    Get
                        Return _lastAdlNew IsNot Nothing
                    End Get
                End Property

                ''' <summary>
                ''' Reading this creates an empty record stamped with EGM_ID, after which
                ''' HaslastData is True; Resetnew writes through it.
                ''' </summary>
                Public ReadOnly Property LastAdlNew As LastMeterdataLogic
                    Get
                        If _lastAdlNew Is Nothing Then
                            _lastAdlNew = New LastMeterdataLogic()
                            _lastAdlNew.EGM_ID = _parent.EGM_ID
                        End If
                        Return _lastAdlNew
                    End Get
                End Property

                ''' <summary>
                ''' These initialisers use the field directly, relying on the constructor having
                ''' created the last-values holder.
                ''' </summary>
                Public Sub InitLastADL2(adl As LastMeterdataLogic, lstldeletepk As List(Of Long))
                    _LastValuesHolder.InitLastADL2(adl, lstldeletepk)
                End Sub
                Public Sub InitResetADL2(adl As ResetMeterData, lstldeletepk As List(Of Long))
                    _LastValuesHolder.InitResetADL2(adl, lstldeletepk)
                End Sub
                Public Sub Initresetvalues()
                    _LastValuesHolder.InitResetvalues()
                End Sub
                Public Sub InitLastValuesifnotfound()
                    _LastValuesHolder.InitLastmeterDataIfnotfound()
                End Sub
                ''' <summary>
                ''' Backing field _PSAB is assigned in the constructor.
                ''' </summary>
                Friend ReadOnly Property PSAB As NonMemberPSAAlertBuilder

                ''' <summary>
                ''' The alert builder and last-values holder receive Me, and the alert builder is
                ''' built before _parent is set.
                ''' </summary>
                Public Sub New(parent As EGMHolder)
                    _PSAB = New NonMemberPSAAlertBuilder(Me)
                    _parent = parent
                    _lastchecktime = SI.GetDate()
                    _FundOutAlertBuilderPlayer = New FundOutAlertBuilderPlayerAlert()
                    _LastValuesHolder = New LastValuesHolder(Me)
                End Sub

                ''' <summary>
                ''' CType to IMemberData throws InvalidCastException if md does not implement it;
                ''' nothing changes when there is no session.
                ''' </summary>
                Public Sub UpdateMemberdatasessionid(md As NMPApp.ITMemberInfo)
                    If _lastSession IsNot Nothing Then
                        CType(md, NMPApp.IMemberData).Session_ID = _lastSession.Session_ID
                    End If
                End Sub

                Public Sub SetlastMeteridchecked(amc As AMC)
                    _lasmeterdataIdChecked = CLng(amc.PrimaryKey)
                End Sub

                ''' <summary>
                ''' Skipped until last data exists. The machine info key is added to lst when
                ''' cashable is zero, without a time check, or when ShouldsetToDormant agrees at the
                ''' current time. Old previous data is then pruned from the session.
                ''' </summary>
                Public Sub Checkdormancy(lst As List(Of Integer))
                    If HaslastData Then
                        Dim dtnow As DateTime = SI.GetDate()
                        If LastAdlNew.Cashable = 0L Then
                            lst.Add(CInt(CType(_parent.PMMachineInfo, SqlObject).PrimaryKey))
                        ElseIf LastAdlNew.ShouldsetToDormant(SI.SCF, dtnow) Then
                            lst.Add(CInt(CType(_parent.PMMachineInfo, SqlObject).PrimaryKey))
                        End If
                        _lastSession?.DeleteoldPrevious(_lastSession, dtnow)
                    End If
                End Sub

                Public Sub InitSession(sess As ADLTempSessionLogic)
                    _lastSession = sess
                End Sub
                ''' <summary>
                ''' The next message will then create a fresh session through
                ''' CreateNewSessionifNeedednew.
                ''' </summary>
                Friend Sub ClearSession()
                    _lastSession = Nothing
                End Sub
            End Class
        End Class
    End Class

End Class
