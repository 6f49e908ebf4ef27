' Keeps an in-memory ConcurrentDictionary that maps EGM primary keys to EGMHolder objects, and
' sends database loads and incoming messages to the matching holder. The two builders first add
' holders for the given EGMs. They then fill every holder in a fixed order: PM machine info (new
' records where none came back), dormancy dates, jackpot levels and links, temp sessions, stored
' last and reset meter values, and finally the latest sessions. After that, Update, UpdateFromadl
' and the jackpot and site helpers look holders up by key and ignore keys that are not in the
' dictionary. CheckDormancy gathers ids from the holders and writes them in batches of 50.
' PartialEgmListGetter steps through an id list in windows and records a min/max id range for each
' window.
Imports System.Collections.Concurrent
Imports CR.CommonCode
Imports CR.Logging
Imports DAL.Serv
Imports NMPApp.Output
Imports CyroRo.ServiceFuncs.Messaging
Imports CyroRo.ServiceFuncs.Thresholds
Imports CyroRo.ServiceFuncs.Users
Imports CyroRo.ServiceFuncs.Classes
Imports CyroRo.NMPServJobs
Imports DAL
Imports Newtonsoft.Json
Imports SQLLib.Serv.Init
Imports CR.ThreadClasses
Imports NMPApp.Input

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass
        Partial Public Class EgmDictionary

            ''' <summary>
            ''' Fills the dictionary and its holders in the same order as BuildEgmdicts, but returns
            ''' the ADLPMSLogic list that GetEgmParents produced, not a copied list. Its body runs
            ''' directly, not through TryAction.
            ''' </summary>
            Public Function BuildEgmdictsJsonObj(lstegm As List(Of Overriders.EGMLogic)) As List(Of EGMHolder.ADLHolder.ADLPMSLogic)

                ' The empty list made here is replaced by the GetEgmParents result below, so the
                ' returned list is that result.
                Dim lst As New List(Of EGMHolder.ADLHolder.ADLPMSLogic)
                SI.LogInDebug("New EGMHolders")
                For Each egm In lstegm
                    ' The ContainsKey guard plus TryAdd means a key already present keeps its
                    ' existing holder. A PrimaryKey that appears twice in lstegm gets a single
                    ' holder, built from its first occurrence.
                    If Not _dictsegm.ContainsKey(egm.PrimaryKey) Then
                        _dictsegm.TryAdd(egm.PrimaryKey, New EGMHolder(egm, _parent))
                    End If
                Next
                SI.LogInDebug("GetEgmParents")
                ' InitallPMs is called right before GetEgmParents, as it is in BuildEgmdicts.
                DAL.Serv.PMMachineInfoSv.Inst.InitallPMs()
                lst = DAL.Serv.PMMachineInfoSv.Inst.GetEgmParents(Of EGMHolder.ADLHolder.ADLPMSLogic)
                For Each pms In lst
                    Dim egm = pms.EGM_Parent
                    ' Parent records whose EGM has no holder are still returned, but they are
                    ' attached to nothing. A matching holder gets the record as its PMMachineInfo,
                    ' and InitNoSave is then given that holder's egm.
                    If _dictsegm.ContainsKey(egm.PrimaryKey) Then
                        With _dictsegm(egm.PrimaryKey)
                            .PMMachineInfo = pms
                            pms.InitNoSave(.egm)
                        End With
                    End If
                Next
                SI.LogInDebug("Creatnewpms")
                ' This runs after every returned record has been attached, so Creatnewpms is only
                ' called for holders that got no record from GetEgmParents.
                For Each eh In _dictsegm.Values
                    If eh.PMMachineInfo Is Nothing Then
                        eh.Creatnewpms()
                    End If
                Next
                SI.LogInDebug("init dormancy pms lastdates")
                ' The first column of each row is used as the EGM key and the second is converted
                ' with CDate as the dormancy date. Rows for unknown EGMs, or for holders that
                ' still have no PMMachineInfo, are skipped.
                Dim dt = TempWgdDataDirectSv.Inst.GetLatestByEmgm()
                If dt IsNot Nothing Then
                    For Each row In dt.Rows
                        If _dictsegm.ContainsKey(row(0)) Then
                            Dim adlhold = _dictsegm(row(0)).PMMachineInfo
                            If adlhold IsNot Nothing Then
                                adlhold.Dormancy2.Init(CDate(row(1)))
                            End If
                        End If
                    Next
                End If

                SI.LogInDebug("GetAllEGMMachineGroupSite")

                Dim lstejl = DAL.Serv.EGMJackpotLevelSv.Inst.GetAllEGMMachineGroupSite()
                For Each ejl In lstejl
                    If _dictsegm.ContainsKey(ejl.EGM_ID) Then
                        _dictsegm(ejl.EGM_ID).JackpotUpdater.Init(ejl)
                    End If
                Next
                ' ClearJCLLists runs on every holder after the jackpot-level init and before any
                ' AddJcl. Links added below therefore go onto holders that were just cleared, not
                ' on top of an earlier build.
                For Each eh In _dictsegm.Values
                    eh.ClearJCLLists()
                Next
                SI.LogInDebug("AddJcls")
                Dim lstjcl = JCLinkMachineSv.Inst.GetParentsParents()
                For Each j In lstjcl
                    ' Each link is routed by its ControllerEGM_ID, so only the controlling EGM's
                    ' holder receives it.
                    If _dictsegm.ContainsKey(j.ControllerEGM_ID) Then
                        _dictsegm(j.ControllerEGM_ID).JackpotUpdater.AddJcl(j)
                    End If
                Next

                SI.LogInDebug("init TSessDir jdh")
                Dim lsttsd = DAL.Serv.TempSesDirectSv.Inst.GetallbyEgmid(Of EGMHolder.ADLHolder.ADLTempSessionLogic)
                ' hs records each EGM_ID the first time it appears. Only the first session row per
                ' EGM reaches InitSession, and later rows for the same EGM are skipped. Ids with
                ' no holder are recorded too, so their later rows are also skipped.
                Dim hs As New Dictionary(Of Integer, EGMHolder.ADLHolder.ADLTempSessionLogic)
                For Each tsd In lsttsd
                    If Not hs.ContainsKey(tsd.EGM_ID) Then
                        hs.Add(tsd.EGM_ID, tsd)
                        If _dictsegm.ContainsKey(tsd.EGM_ID) Then
                            _dictsegm(tsd.EGM_ID).ADL.InitSession(tsd)
                        End If
                    End If
                Next
                SI.LogInDebug("init getlasdata")
                ' Stored last and reset meter values are loaded after the session init above and
                ' before the latest-session Init below.
                InitLastValues()
                Dim lstTSDLatest = DAL.Serv.TempSesDirectSv.Inst.GetAllLatest(Of EGMHolder.ADLHolder.ADLTempSessionLogic)
                Dim cnt = 0
                For Each tsess In lstTSDLatest
                    If _dictsegm.ContainsKey(tsess.EGM_ID) Then
                        ' cnt counts holders whose ADL.Init returned True. For example, with 3
                        ' holders, once three Init calls have succeeded the loop stops without
                        ' reading the rest of the rows. The check is only reached for rows whose
                        ' EGM has a holder.
                        If _dictsegm(tsess.EGM_ID).ADL.Init(tsess) Then
                            cnt += 1
                        End If
                        If cnt = _dictsegm.Count Then Exit For
                    End If
                Next
                Return lst

            End Function

            ''' <summary>
            ''' Applies stored last meter data and reset meter data to the holders' ADL objects.
            ''' Rows are deleted in batches of 40 through Deletefrom. Each table is loaded only
            ''' after DeletezeroEGMIDs has run on it.
            ''' </summary>
            Public Sub InitLastValues()
                OBJ.AALastMeterData.DB.DeletezeroEGMIDs()
                ' lstdel is passed into InitLastADL2 and InitResetADL2, and those are the only
                ' calls in the loops that can grow it. The same list serves both phases and is
                ' cleared after every delete.
                Dim lstdel As New List(Of Long)
                Dim lenddict = OBJ.AALastMeterData.DB.GetMeterData(Of EGMHolder.ADLHolder.LastMeterdataLogic)
                If lenddict IsNot Nothing Then
                    For Each last In lenddict.Values
                        If _dictsegm.ContainsKey(last.EGM_ID) Then
                            _dictsegm(last.EGM_ID).ADL.InitLastADL2(last, lstdel)
                        End If
                        ' The check runs after every record, even one with no holder. With 95 ids
                        ' collected one at a time, deletes of 40 happen as it reaches 40 and 80,
                        ' and the remaining 15 are deleted after the loop.
                        If lstdel.Count >= 40 Then
                            SI.LogInDebug("deleting 40 AALastMeterdata")
                            OBJ.AALastMeterData.DB.Deletefrom(lstdel)
                            lstdel.Clear()
                        End If
                    Next
                Else
                    SI.LogInDebug("no lastmeterdata dict")
                End If

                ' Called for every holder once all stored last-meter records have been applied.
                For Each eh In _dictsegm.Values
                    eh.ADL.InitLastValuesifnotfound()
                Next
                If lstdel.Count > 0 Then
                    SI.LogInDebug("deleting  AALastMeterdata count = " & lstdel.Count)
                    OBJ.AALastMeterData.DB.Deletefrom(lstdel)
                    lstdel.Clear()
                End If
                ' The reset phase repeats the same pattern on the reset table. It reuses lstdel,
                ' which is empty at this point because the flush above clears it.
                OBJ.AAResetMeterData.DB.DeletezeroEGMIDs()
                Dim rdict = OBJ.AAResetMeterData.DB.GetMeterData(Of EGMHolder.ADLHolder.ResetMeterData)
                If rdict IsNot Nothing Then
                    For Each resetvalue In rdict.Values
                        If _dictsegm.ContainsKey(resetvalue.EGM_ID) Then
                            _dictsegm(resetvalue.EGM_ID).ADL.InitResetADL2(resetvalue, lstdel)
                        End If
                        If lstdel.Count >= 40 Then
                            OBJ.AAResetMeterData.DB.Deletefrom(lstdel)
                            lstdel.Clear()
                            SI.LogInDebug("deleting 40 resetvals")
                        End If
                    Next
                End If

                If lstdel.Count > 0 Then
                    SI.LogInDebug("deleting  AAResetMeterdata count = " & lstdel.Count)
                    OBJ.AAResetMeterData.DB.Deletefrom(lstdel)
                    lstdel.Clear()
                End If
                ' Called for every holder once all reset records have been applied, even when
                ' rdict was Nothing.
                For Each eh In _dictsegm.Values
                    eh.ADL.Initresetvalues()
                Next

            End Sub

            Friend ReadOnly Property PartialListGetter As PartialEgmListGetter
                Get
                    Return _PartialEgmListGetter
                End Get
            End Property
            ''' <summary>
            ''' Same loading sequence as BuildEgmdictsJsonObj, run through TryAction. It differs in
            ''' that every record returned by GetEgmParents is also added to a new List(Of
            ''' PMSLogic), which is what the caller gets back.
            ''' </summary>
            Public Function BuildEgmdicts(lstegm As List(Of Overriders.EGMLogic)) As List(Of PMSLogic)


                Return CType(TryAction(Function()
                                           Dim lst As New List(Of PMSLogic)
                                           For Each egm In lstegm
                                               If Not _dictsegm.ContainsKey(egm.PrimaryKey) Then

                                                   _dictsegm.TryAdd(egm.PrimaryKey, New EGMHolder(egm, _parent))
                                               End If
                                           Next
                                           SI.LogInDebug("GetEgmParents")
                                           DAL.Serv.PMMachineInfoSv.Inst.InitallPMs()
                                           Dim llist = DAL.Serv.PMMachineInfoSv.Inst.GetEgmParents(Of EGMHolder.ADLHolder.ADLPMSLogic)
                                           For Each pms In llist
                                               ' Every parent record is added to the result,
                                               ' including ones whose EGM has no holder in the
                                               ' dictionary.
                                               lst.Add(pms)
                                               Dim egm = pms.EGM_Parent
                                               If _dictsegm.ContainsKey(egm.PrimaryKey) Then
                                                   With _dictsegm(egm.PrimaryKey)
                                                       .PMMachineInfo = pms
                                                       pms.InitNoSave(.egm)
                                                   End With
                                               End If
                                           Next
                                           SI.LogInDebug("Creatnewpms")
                                           For Each eh In _dictsegm.Values
                                               If eh.PMMachineInfo Is Nothing Then
                                                   eh.Creatnewpms()
                                               End If
                                           Next
                                           SI.LogInDebug("init dormancy pms lastdates")
                                           Dim dt = TempWgdDataDirectSv.Inst.GetLatestByEmgm()
                                           If dt IsNot Nothing Then
                                               For Each row In dt.Rows
                                                   If _dictsegm.ContainsKey(row(0)) Then
                                                       Dim adlhold = _dictsegm(row(0)).PMMachineInfo
                                                       If adlhold IsNot Nothing Then
                                                           adlhold.Dormancy2.Init(CDate(row(1)))
                                                       End If
                                                   End If
                                               Next
                                           End If

                                           SI.LogInDebug("GetAllEGMMachineGroupSite")

                                           Dim lstejl = DAL.Serv.EGMJackpotLevelSv.Inst.GetAllEGMMachineGroupSite()
                                           For Each ejl In lstejl
                                               If _dictsegm.ContainsKey(ejl.EGM_ID) Then
                                                   _dictsegm(ejl.EGM_ID).JackpotUpdater.Init(ejl)
                                               End If
                                           Next
                                           For Each eh In _dictsegm.Values
                                               eh.ClearJCLLists()
                                           Next
                                           SI.LogInDebug("AddJcls")
                                           Dim lstjcl = JCLinkMachineSv.Inst.GetParentsParents()
                                           For Each j In lstjcl
                                               If _dictsegm.ContainsKey(j.ControllerEGM_ID) Then
                                                   _dictsegm(j.ControllerEGM_ID).JackpotUpdater.AddJcl(j)
                                               End If
                                           Next

                                           SI.LogInDebug("init TSessDir jdh")
                                           Dim lsttsd = DAL.Serv.TempSesDirectSv.Inst.GetallbyEgmid(Of EGMHolder.ADLHolder.ADLTempSessionLogic)
                                           Dim hs As New Dictionary(Of Integer, EGMHolder.ADLHolder.ADLTempSessionLogic)
                                           For Each tsd In lsttsd
                                               ' As in BuildEgmdictsJsonObj, only the first session
                                               ' row per EGM_ID is used.
                                               If Not hs.ContainsKey(tsd.EGM_ID) Then
                                                   hs.Add(tsd.EGM_ID, tsd)
                                                   If _dictsegm.ContainsKey(tsd.EGM_ID) Then
                                                       _dictsegm(tsd.EGM_ID).ADL.InitSession(tsd)
                                                   End If
                                               End If
                                           Next
                                           SI.LogInDebug("init getlasdata")
                                           InitLastValues()
                                           Dim lstTSDLatest = DAL.Serv.TempSesDirectSv.Inst.GetAllLatest(Of EGMHolder.ADLHolder.ADLTempSessionLogic)
                                           Dim cnt = 0
                                           For Each tsess In lstTSDLatest
                                               If _dictsegm.ContainsKey(tsess.EGM_ID) Then
                                                   If _dictsegm(tsess.EGM_ID).ADL.Init(tsess) Then
                                                       cnt += 1
                                                   End If
                                                   ' Stops early once the number of successful ADL.Init
                                                   ' calls equals the holder count.
                                                   If cnt = _dictsegm.Count Then Exit For
                                               End If
                                           Next
                                           Return lst
                                       End Function), List(Of PMSLogic))
            End Function
            Friend ReadOnly Property DormChecker As DormancyChecker
                Get
                    Return _DormancyChecker
                End Get
            End Property
            ''' <summary>
            ''' Does nothing unless _DormancyChecker.ShouldCheck is True. Otherwise it resets the
            ''' parent's message count and lets every holder's ADL add ids to lstint. It then sends
            ''' those ids to SettoDormant in chunks of 50.
            ''' </summary>
            Public Sub CheckDormancy()
                If _DormancyChecker.ShouldCheck Then

                    TryAction(Function()
                                  _parent._msgcount = 0
                                  Dim lstint As New List(Of Integer)
                                  For Each hold In _dictsegm.Values
                                      If hold IsNot Nothing Then
                                          ' Checkdormancy gets the shared list, so ids from all
                                          ' holders build up in one list before any database
                                          ' write.
                                          hold.ADL.Checkdormancy(lstint)
                                      End If
                                  Next
                                  Dim lstpks As New List(Of Integer)
                                  ' A new chunk starts at every index that is a multiple of 50,
                                  ' and the previous chunk is flushed first. With 120 ids, indexes
                                  ' 0–49 are sent when i reaches 50, and 50–99 when i reaches 100.
                                  ' Indexes 100–119 are sent after the loop. If there are no ids,
                                  ' nothing is sent.
                                  For i = 0 To lstint.Count - 1
                                      If i = 0 Then
                                          lstpks = New List(Of Integer)
                                      Else
                                          If i Mod 50 = 0 Then
                                              If lstpks.Count > 0 Then
                                                  DAL.Serv.PMMachineInfoSv.Inst.SettoDormant(lstpks)
                                              End If
                                              lstpks = New List(Of Integer)
                                          End If
                                      End If

                                      lstpks.Add(lstint(i))
                                  Next
                                  If lstpks.Count > 0 Then
                                      DAL.Serv.PMMachineInfoSv.Inst.SettoDormant(lstpks)
                                  End If
                                  Return Nothing
                              End Function)

                End If
            End Sub

            ''' <summary>
            ''' A message for an EgmPk with no holder is ignored. If the message carries PMTrans,
            ''' that record replaces the holder's PMMachineInfo and is initialised with the holder's
            ''' egm. This happens before the message itself is added to the ADL.
            ''' </summary>
            Public Sub UpdateFromadl(adl As EGMHolder.ADLHolder.MeterdataLogic)
                TryAction(Function()
                              If _dictsegm.ContainsKey(adl.EgmPk) Then
                                  Dim hold = _dictsegm(adl.EgmPk)
                                  If hold IsNot Nothing Then
                                      If Not adl.PMTrans Is Nothing Then
                                          hold.PMMachineInfo = adl.PMTrans
                                          adl.PMTrans.InitNoSave(hold.egm)
                                      End If
                                      hold.ADL.AddDeserialisedMessagenew(adl)
                                  End If
                              End If
                              Return Nothing
                          End Function)
            End Sub

            ''' <summary>
            ''' Calls ClearSession on every holder's ADL and always returns Nothing.
            ''' </summary>
            Friend Function ClearSessions() As Object
                For Each eh In _dictsegm.Values
                    eh.ADL.ClearSession()
                Next
                Return Nothing
            End Function

            ''' <summary>
            ''' Passes the same Rundates object to every holder's ADL.
            ''' </summary>
            Public Sub SetRuntimeDiffs(rd As Rundates)

                TryAction(Function()
                              For Each eh In _dictsegm.Values
                                  eh.ADL.Initrundiffs(rd)
                              Next
                              Return Nothing
                          End Function)


            End Sub
            ''' <summary>
            ''' Adds the CSV message to the holder whose key matches msg.EgmPk. Messages for unknown
            ''' EGMs are dropped without logging.
            ''' </summary>
            Public Sub Update(msg As NMPApp.ICsvMessage)

                TryAction(Function()
                              If _dictsegm.ContainsKey(msg.EgmPk) Then
                                  _dictsegm(msg.EgmPk).AddMessage(msg)
                              End If
                              Return Nothing
                          End Function)

            End Sub

            ''' <summary>
            ''' Returns the egm of each known id in the order given. Unknown ids are skipped, and an
            ''' id listed twice yields its egm twice.
            ''' </summary>
            Public Function GetEgms(lstint As List(Of Integer)) As List(Of DAL.OBJ.EGM)
                Dim lstegm As New List(Of DAL.OBJ.EGM)
                For Each i In lstint
                    If _dictsegm.ContainsKey(i) Then
                        lstegm.Add(_dictsegm(i).egm)
                    End If
                Next
                Return lstegm
            End Function

            ''' <summary>
            ''' Adds matching jackpot levels to lst through the holders' JackpotUpdater and returns
            ''' that same list. For MachineLimits, an EGM with an empty GameType or the Bank machine
            ''' type only checks the holder of ejl.EGM_ID. Any other EGM checks every holder on the
            ''' same site for its GameType. For other message types only JackpotHit adds anything,
            ''' and only when GameType is not empty. In every other case lst comes back unchanged.
            ''' </summary>
            Private Function lGetMachines(msgtype As JackpotMessageTypes, ejl As OBJ.EGMJackpotLevel, lst As List(Of DAL.OBJ.EGMJackpotLevel), egm As DAL.OBJ.EGM) As List(Of DAL.OBJ.EGMJackpotLevel)
                ' Site membership is decided by comparing the holders' egm.Site_ID with this
                ' site's PrimaryKey.
                Dim siteid = egm.Site_Parent.PrimaryKey

                If msgtype = JackpotMessageTypes.MachineLimits Then
                    If egm.GameType = "" Or egm.MachineType = NMPApp.MachineTypes.Bank Then

                        If _dictsegm.ContainsKey(ejl.EGM_ID) Then
                            _dictsegm(ejl.EGM_ID).JackpotUpdater.AddtoSameMachine(lst, ejl)
                        End If
                    Else
                        For Each hold In _dictsegm.Values
                            If hold.egm.Site_ID = siteid Then
                                hold.JackpotUpdater.AddtoSameGameType(lst, egm.GameType, ejl)
                            End If
                        Next

                    End If
                Else   ' use levelname
                    If egm.GameType = "" Then
                    Else

                        For Each hold In _dictsegm.Values
                            If hold.egm.Site_ID = siteid Then
                                If msgtype = JackpotMessageTypes.JackpotHit Then
                                    hold.JackpotUpdater.AddtoSameLevelgametype(lst, egm.GameType, ejl)
                                End If
                            End If
                        Next

                    End If
                End If
                Return lst
            End Function
            ''' <summary>
            ''' Both branches call lGetMachines with the same arguments. bistest only decides
            ''' whether the call goes through TryAction.
            ''' </summary>
            Public Function GetMachines(msgtype As JackpotMessageTypes, ejl As OBJ.EGMJackpotLevel, lst As List(Of DAL.OBJ.EGMJackpotLevel), bistest As Boolean, egm As DAL.OBJ.EGM) As List(Of DAL.OBJ.EGMJackpotLevel)
                Dim lst2 As List(Of DAL.OBJ.EGMJackpotLevel)
                If Not bistest Then
                    lst2 = lGetMachines(msgtype, ejl, lst, egm)
                Else
                    lst2 = CType(TryAction(Function()
                                               Return lGetMachines(msgtype, ejl, lst, egm)
                                           End Function), List(Of DAL.OBJ.EGMJackpotLevel))
                End If
                Return lst2

            End Function

            ''' <summary>
            ''' Copies into newlst the entries whose EGM has a holder on the same Site_ID as egm.
            ''' AndAlso keeps the indexer from being reached for ids with no holder.
            ''' </summary>
            Public Sub AddtoNewlistIfSameSite(lst As List(Of Overriders.Temp.TWGDLogic), newlst As List(Of Overriders.Temp.TWGDLogic), egm As DAL.OBJ.EGM)

                For Each tmsa In lst
                    If _dictsegm.ContainsKey(tmsa.EGM_ID) AndAlso _dictsegm(tmsa.EGM_ID).egm.Site_ID = egm.Site_ID Then
                        newlst.Add(tmsa)
                    End If
                Next

            End Sub

            Public Function ClearTmsListss() As Object
                For Each eh In _dictsegm.Values
                Next
                Return Nothing
            End Function

            ''' <summary>
            ''' Sums the average seconds of every holder and counts how many there were. Holders
            ''' that report -1 are left out. For example, averages of 10, -1 and 20 give rescount 2
            ''' and totres 30.
            ''' </summary>
            Public Function GetTotalTimecounts() As SecondCounts
                Return CType(TryAction(Function()
                                           Dim sec As New SecondCounts
                                           For Each hold In _dictsegm.Values
                                               Dim seconds = hold.MetersDH.AverageTimeKeeper.GetAverageSeconds
                                               If seconds <> -1 Then
                                                   sec.rescount += 1
                                                   sec.totres += seconds
                                               End If
                                           Next
                                           Return sec
                                       End Function), SecondCounts)

            End Function
            ''' <summary>
            ''' Logs the parent's message count and resets it to zero. CheckDormancy also resets
            ''' this counter.
            ''' </summary>
            Public Sub SetEndofGroup()
                TryAction(Function()
                              _parent.LogAlways("msg HandledCount at end of group " & _parent._msgcount)
                              _parent._msgcount = 0
                              For Each hold In _dictsegm.Values

                              Next
                              Return Nothing
                          End Function)

            End Sub

            ''' <summary>
            ''' Sets InitComplete to True on every holder's AverageTimeKeeper.
            ''' </summary>
            Public Sub InitAverageTimeKeeperComplete()
                TryAction(Function()

                              For Each hold In _dictsegm.Values
                                  hold.MetersDH.AverageTimeKeeper.InitComplete = True
                              Next
                              Return Nothing
                          End Function)
            End Sub

            ''' <summary>
            ''' Adds a holder for this EGM only when its key is absent, so an existing holder and
            ''' its state are kept.
            ''' </summary>
            Public Sub AddsiteEGMifNotFound(egml As Overriders.EGMLogic)
                TryAction(Function()
                              If Not _dictsegm.ContainsKey(egml.PrimaryKey) Then
                                  _dictsegm.TryAdd(egml.PrimaryKey, New EGMHolder(egml, _parent))
                              End If
                              Return Nothing
                          End Function)
            End Sub

            ''' <summary>
            ''' Returns the first holder met whose egm has a non-empty MachineID and
            ''' egmElectronicId, or Nothing if there is none. ConcurrentDictionary does not promise
            ''' an enumeration order, so "first" is whichever one the enumeration reaches first.
            ''' </summary>
            Friend Function GetFirstHolder() As EGMHolder
                Return CType(TryAction(Function()

                                           For Each holder In _dictsegm.Values
                                               If holder.egm.MachineID <> "" And holder.egm.egmElectronicId <> "" Then
                                                   Return holder
                                               End If

                                           Next
                                           Return Nothing
                                       End Function), EGMHolder)
            End Function
            ''' <summary>
            ''' Returns Nothing for a key that has no holder.
            ''' </summary>
            Friend Function GetHolder(pk As Integer) As EGMHolder
                If _dictsegm.ContainsKey(pk) Then
                    Return _dictsegm(pk)
                End If
                Return Nothing
            End Function


            ''' <summary>
            ''' Shared by every method here, keyed by EGM primary key. Holders are only ever added
            ''' here, through TryAdd after a ContainsKey check, and never removed.
            ''' </summary>
            Private _dictsegm As New ConcurrentDictionary(Of Integer, EGMHolder)
            ''' <summary>
            ''' The DormancyChecker and the PartialEgmListGetter each get this dictionary object as
            ''' their parent.
            ''' </summary>
            Public Sub New(parent As PMMachineInfoHandler)
                _parent = parent
                _DormancyChecker = New DormancyChecker(Me)
                _PartialEgmListGetter = New PartialEgmListGetter(Me)

            End Sub

            ''' <summary>
            ''' Runs the delegate straight away and returns its result. No exception is caught here,
            ''' so failures reach the caller.
            ''' </summary>
            Protected Function TryAction(action As Func(Of Object)) As Object
                Return action.Invoke()
            End Function
            Partial Public Class PartialEgmListGetter
                Dim _parent As EgmDictionary
                ''' <summary>
                ''' -1 means the next window starts at index 0 of _lstEgmsId.
                ''' </summary>
                Dim _lastuploadindex As Long = -1
                Dim _lstEgmsId As New List(Of Integer)
                Protected _minmax As New Minmax
                Public ReadOnly Property MaxMinvalues As Minmax
                    Get
                        Return _minmax
                    End Get
                End Property
                Public Sub New(parent As EgmDictionary)
                    _parent = parent
                End Sub
                ''' <summary>
                ''' Holds counts of data found per file name. It is emptied each time SetMaxMin
                ''' runs.
                ''' </summary>
                Private _lstfname As New List(Of fnamecount)

                ''' <summary>
                ''' Moves a window of at most MaxCountMemSess ids forward through _lstEgmsId and
                ''' stores the first and last ids of that window in _minmax. For example, with 250
                ''' ids and a max count of 100, successive calls cover indexes 0–99, 100–199 and
                ''' 200–249, and the third call then resets the index to -1. When the list is empty,
                ''' _minmax keeps its earlier values.
                ''' </summary>
                Public Sub SetMaxMin()
                    _lstfname.Clear()
                    Dim maxcnt As Integer = SI.SCF.MaxCountMemSess
                    If _lstEgmsId.Count <> 0 Then
                        Dim cnt = 0
                        ' The upper bound is capped at the last index, so the last window may be
                        ' shorter than maxcnt.
                        For i = (_lastuploadindex + 1) To Math.Min((_lastuploadindex + maxcnt), CLng(_lstEgmsId.Count - 1))
                            If cnt = 0 Then
                                _minmax.MinId = _lstEgmsId(CInt(i))
                                _minmax.MaxID = _lstEgmsId(CInt(i))
                            Else
                                _minmax.MaxID = _lstEgmsId(CInt(i))
                            End If
                            cnt += 1
                            _lastuploadindex = i
                        Next
                        ' Once the window reaches the end of the list, the index goes back to -1
                        ' so the next call starts again at the beginning.
                        If _lastuploadindex >= _lstEgmsId.Count - 1 Then
                            _lastuploadindex = -1
                        End If
                        SI.LogAlways(" Minmax set to " & _minmax.ToString())

                    End If
                End Sub

                ''' <summary>
                ''' Records the item count under fname when lst is a non-empty IList or IDictionary.
                ''' An empty collection, Nothing or any other type adds nothing.
                ''' </summary>
                Public Sub AddDatafound(lst As Object, fname As String)

                    Dim ls = TryCast(lst, IList)
                    If (ls IsNot Nothing) Then
                        If ls.Count > 0 Then
                            _lstfname.Add(New fnamecount(ls.Count, fname))
                        End If
                    Else
                        Dim d = TryCast(lst, IDictionary)
                        If d IsNot Nothing AndAlso d.Count > 0 Then
                            _lstfname.Add(New fnamecount(d.Count, fname))
                        End If
                    End If

                End Sub

            End Class

        End Class
    End Class
End Class
