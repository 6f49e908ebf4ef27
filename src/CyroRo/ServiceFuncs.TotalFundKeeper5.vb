' Keeps per-machine meter state in step with the database and turns it into fund and turnover
' summaries. UpdateObject maps one meter property to a watch group and writes new values through
' its property descriptor. MachineUpdater sums current meter rows for each EGM's latest session
' and rewrites the matching PMMachineInfos rows. EGmLinkdictionary maps controller EGMs and
' jackpot levels to linked EGMs so a jackpot can be matched to a meter row. TotalFundKeeper5 holds
' one FundsInTurnover record per machine group in a shared concurrent dictionary, rolls records
' into a new period when due, and queues summaries on the output handler before clearing or
' rolling the totals they report.
Imports System.Collections.Concurrent
Imports CR.ThreadClasses
Imports NMPApp
Imports NMPDAL.DAL
Imports SQLLib.Serv
Imports UpgraderApp.Registration

Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements IRegGrandparent



    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder
            Partial Public Class UpdateObject
                Inherits ObjBase
                Implements ServiceFuncs.PMSLogic.IFundUpdater
                ''' <summary>
                ''' Passes through the diff object's new-increment flag, so the answer is only as
                ''' current as the last diff taken.
                ''' </summary>
                Public ReadOnly Property HascurrentIncrement As Boolean Implements PMSLogic.IFundUpdater.HascurrentIncrement
                    Get
                        Return _mdd.HasNewIncrement
                    End Get
                End Property

                ''' <summary>
                ''' Chooses which watch group a change belongs to from the property name.
                ''' bwasticketed only matters for FundsIn: FundsIn with bwasticketed True gives
                ''' TicketIn, with False gives FundsIn. With no property the result is
                ''' ChangeVersion, and a property name outside the listed cases falls through to the
                ''' Nothing group.
                ''' </summary>
                Friend Function GetWatchgroup(bwasticketed As Boolean) As WatchGoups
                    If HasProperty Then
                        Select Case PDName
                            Case DAL.OBJ.PMMachineInfo.Prop.WinMeter
                                Return WatchGoups.WinMeter
                            Case DAL.OBJ.PMMachineInfo.Prop.FundsOut
                                Return WatchGoups.Fundout
                            Case DAL.OBJ.PMMachineInfo.Prop.GameAndSAPWon
                                Return WatchGoups.GameAndSAPWon
                            Case DAL.OBJ.PMMachineInfo.Prop.GamesPlayed
                                Return WatchGoups.GamesPlayed
                            Case DAL.OBJ.PMMachineInfo.Prop.Turnover
                                Return WatchGoups.Turnover
                            Case DAL.OBJ.PMMachineInfo.Prop.FundsIn
                                If bwasticketed Then Return WatchGoups.TicketIn
                                Return WatchGoups.FundsIn
                            Case DAL.OBJ.PMMachineInfo.Prop.Cashable
                                Return WatchGoups.Cashable
                            Case DAL.OBJ.PMMachineInfo.Prop.ElectronicFundsIn
                                Return WatchGoups.EFundsIn
                        End Select
                    Else
                        Return WatchGoups.ChangeVersion
                    End If
                    Return WatchGoups.[Nothing]
                End Function
                Public Sub SetPMiValfrompd(ui As PMSLogic.UInfo)
                End Sub
                ''' <summary>
                ''' Writes ui.NewValue into ui.pminfo through the property descriptor. Any exception
                ''' is logged with the property name and swallowed, so on a failed write pminfo
                ''' keeps its old value and the caller carries on unaware.
                ''' </summary>
                Overridable Sub SetValues(ui As PMSLogic.UInfo)
                    Try
                        Dim pminfoType = ui.pminfo.GetType
                        If PDName = DAL.OBJ.PMMachineInfo.Prop.FundsOut Then
                            Dim vsi = ui.HasNewIncrement
                        End If
                        PD.SetValue(ui.pminfo, ui.NewValue)
                    Catch ex As Exception
                        SI.LogException("Error in PMMachineInfoHandler.EGMHolder.UpdateObject.SetValues " & PDName, ex)
                    End Try
                End Sub
                ''' <summary>
                ''' Reads through the same descriptor SetValues writes with; being Overridable, a
                ''' subclass can change where the value comes from.
                ''' </summary>
                Overridable Function PDGetValue(obj As Object) As Object Implements PMSLogic.IFundUpdater.PDGetValue
                    Return PD.GetValue(obj)
                End Function
                ''' <summary>
                ''' True only for a strictly positive current value; zero and negative amounts both
                ''' give False.
                ''' </summary>
                Public ReadOnly Property CurrentGreaterThanZero As Boolean Implements PMSLogic.IFundUpdater.CurrentGreaterThanZero
                    Get
                        Return _mdd.DH.Current > 0
                    End Get
                End Property

                ''' <summary>
                ''' The base updater never counts as funds in; only an override can return True.
                ''' </summary>
                Public Overridable ReadOnly Property WasFundsIn As Boolean Implements PMSLogic.IFundUpdater.WasFundsIn
                    Get
                        Return False
                    End Get
                End Property
                ''' <summary>
                ''' This name is the key GetWatchgroup switches on and the text SetValues puts in
                ''' its error log.
                ''' </summary>
                Public Overridable ReadOnly Property PDName As String Implements PMSLogic.IFundUpdater.PDName
                    Get
                        Return PD.Name
                    End Get
                End Property

            End Class
            ''' <summary>
            ''' Diff that builds its holder through the getNewDiffHolder override, so the holder it
            ''' keeps is a DiffHolderTicket.
            ''' </summary>
            Public Class MDDDiffWithTicket
                Inherits MDDiff

                Public Sub New(parent As UpdateObject)
                    MyBase.New(parent)
                End Sub
                Friend Overrides Function getNewDiffHolder() As DiffHolder
                    Return New DiffHolderTicket(Me)
                End Function

                ''' <summary>
                ''' DirectCast throws if _diffholder is not a DiffHolderTicket; it holds only while
                ''' the holder comes from the override above.
                ''' </summary>
                Friend ReadOnly Property TicketDiffHolder As DiffHolderTicket
                    Get
                        Return DirectCast(_diffholder, DiffHolderTicket)
                    End Get
                End Property
            End Class
            ''' <summary>
            ''' Diff whose holder is an ActualValueDH instead of the base holder type.
            ''' </summary>
            Public Class MDDDiffLongvalueUpdate
                Inherits MDDiff

                Public Sub New(parent As UpdateObject)
                    MyBase.New(parent)
                End Sub
                Friend Overrides Function getNewDiffHolder() As DiffHolder
                    Return New ActualValueDH()
                End Function

            End Class
            Public Interface IMeterFDH
                ReadOnly Property AverageTimeKeeper As MeterFDH.AverageUploadTimeKeeper
            End Interface
            ''' <summary>
            ''' The members have explicit numbers, so reordering them does not change their values.
            ''' </summary>
            Public Enum updaterType As Integer
                updateobject = 1
                AddToObject = 2
                ArraytoString = 3
                FundInAddtoObject = 4
                FundsinElectronic = 5
                ApprovalDescriptionUpdater = 6
                WinMeters = 7
                HistoryOnly = 8
                ActualLongValueUpdater = 9
                Output = 10
                Cashable = 11
            End Enum
        End Class

        Public Class MachineUpdater
            Private _parent As PMMachineInfoHandler

            Friend Sub New(parent As PMMachineInfoHandler)
                _parent = parent
            End Sub
            ''' <summary>
            ''' The inner "alls" query sums each EGM's meters per Session_ID, LongSession_ID and
            ''' Site_ID. "sessmax" picks the highest Session_ID per EGM, and the join keeps only
            ''' that session's rows. AALastMeterData adds Cashable, and its inner join drops any EGM
            ''' without a row there. Because LongSession_ID is grouped but not joined on, a latest
            ''' session with two long sessions returns two rows for one EGM, and the later update
            ''' overwrites the earlier one.
            ''' </summary>
            Public Sub UpdateMachineInfo()
                Dim s = "Select  AALastMeterData.Cashable, alls.*"
                s &= "  FROM "
                s &= " (SELECT EGM_ID, MAX(MeterData_ID) AS MeterData_ID,"
                s &= " SUM(GamesPlayed) As GamesPlayed, SUM(Debit_Non_Electronic) As Debit_Non_Electronic,"
                s &= " SUM(Debit_Electronic) As Debit_Electronic, SUM(HandpayAndVoucher)  As HandpayAndVoucher, "
                s &= " SUM(Credit_Cash) As Credit_Cash, SUM(Credit_Electronic) As Credit_Electronic, SUM(Turnover) As Turnover,"
                s &= " SUM(GameAndSAPWon) As GameAndSAPWon, Session_ID, SUM(Cash_In) As Cash_In,"
                s &= " SUM(TicketedFundsIn) As TicketedFundsIn, MAX(UpdateTime) As UpdateTime,"
                s &= " Site_ID, MAX(ReadTime) As ReadTime, "
                s &= " MAX(ResetNo) As ResetNo, "
                s &= " SUM(TicketsOut) As TicketsOut, "
                s &= " SUM(Tickets_In) As Tickets_In,"
                s &= " MAX(MemberSession_ID) As MemberSession_ID"
                s &= " From AACurrentMeterData"
                s &= " Group By Session_ID, LongSession_ID, EGM_ID, Site_ID) AS alls INNER Join"
                s &= " (Select MAX(Session_ID) As Session_ID, EGM_ID"
                s &= " From AACurrentMeterData As AACurrentMeterData_1"
                s &= " Group By EGM_ID) AS sessmax ON sessmax.EGM_ID = alls.EGM_ID And sessmax.Session_ID = alls.Session_ID INNER Join"
                s &= " AALastMeterData On sessmax.EGM_ID = AALastMeterData.EGM_ID"
                Try
                    ' A Nothing table skips the whole update. Each row then runs as its own
                    ' statement, so an exception part way through leaves the rows already written
                    ' in place.
                    Dim dt = DAL.Serv.TempWgdDataDirectSv.Inst.GetDataTableFromsql(s, 90)
                    If dt IsNot Nothing Then
                        For Each dr As DataRow In dt.Rows
                            Dim ampm As New AmPMachine
                            ' Fills the meter fields from the summed row so the derived properties
                            ' below can be computed from it.
                            ampm.SetDataRow(dr, DAL.OBJ.AACurrentMeterData.Prop)
                            Dim as2 = ampm.GetSqlUpdate
                            DAL.Serv.BPService.Inst.Executesql(as2, Nothing)
                        Next
                    End If
                Catch ex As Exception
                    SI.LogException("Error in PMMachineInfoHandler.MachineUpdater.UpdateMachineInfo", ex)
                End Try
            End Sub

            ''' <summary>
            ''' Converts one summed meter row into an UPDATE of PMMachineInfos. Several columns are
            ''' derived rather than copied, as the properties below show.
            ''' </summary>
            Private Class AmPMachine
                Inherits DAL.OBJ.AACurrentMeterData
                Private pprop As DAL.OBJ.PMMachineInfo.lProp
                Public Sub New()
                    pprop = DAL.OBJ.PMMachineInfo.Prop
                End Sub
                ''' <summary>
                ''' Values are joined into the SQL text with ToString, so the statement runs without
                ''' parameters, as the Nothing argument in UpdateMachineInfo shows.
                ''' </summary>
                Public Function GetSqlUpdate() As String
                    Dim m = "Update PMMachineInfos set "
                    m &= pprop.Cashable & " = " & Cashable.ToString & ", "
                    m &= pprop.FundsOut & " = " & Fout.ToString & ", "
                    m &= pprop.GameAndSAPWon & " = " & GameAndSAPWon.ToString & ", "
                    m &= pprop.Turnover & " = " & Turnover.ToString & ", "
                    m &= pprop.GamesPlayed & " = " & GamesPlayed.ToString & ", "
                    m &= pprop.FundsIn & " = " & Cash.ToString & ", "
                    m &= pprop.TicketedFundsIn & " = " & TFIN.ToString & ", "
                    m &= pprop.ElectronicFundsIn & " = " & ElectronicFundsIn.ToString & ", "
                    m &= pprop.ResetNo & " = " & ResetNo.ToString & ", "
                    m &= pprop.Session_ID & " = " & Session_ID.ToString
                    m &= " Where EGM_ID = " & EGM_ID.ToString
                    Return m
                End Function
                ''' <summary>
                ''' Funds out is cash credit plus electronic credit plus handpay and voucher, for
                ''' example 100 + 50 + 25 = 175.
                ''' </summary>
                Private ReadOnly Property Fout As Decimal
                    Get
                        Return Credit_Cash + Credit_Electronic + HandpayAndVoucher
                    End Get
                End Property
                ''' <summary>
                ''' Uses TicketedFundsIn when it is positive, otherwise Tickets_In. TicketedFundsIn
                ''' 30 with Tickets_In 40 gives 30; TicketedFundsIn 0 with Tickets_In 40 gives 40.
                ''' </summary>
                Public ReadOnly Property TFIN As Long
                    Get
                        Dim ticketsIn = Tickets_In
                        Dim ticketedIn = TicketedFundsIn
                        If ticketedIn > 0 Then Return ticketedIn
                        Return ticketsIn
                    End Get
                End Property
                ''' <summary>
                ''' The FundsIn column takes non-electronic debit minus the ticketed part, so
                ''' tickets are not counted twice. For example, 500 - 30 = 470; it goes negative
                ''' when TFIN is larger than the debit.
                ''' </summary>
                Private ReadOnly Property Cash As Decimal
                    Get
                        Return Debit_Non_Electronic - TFIN
                    End Get
                End Property
            End Class
        End Class

        ''' <summary>
        ''' Two-level index: controller EGM_ID, then jackpot level, then the EGM_IDs linked at that
        ''' level.
        ''' </summary>
        Public Class EGmLinkdictionary
            Private _DictControllerEgmIds As New Dictionary(Of Integer, Dictionary(Of Integer, List(Of Integer)))
            Private _parent As PMMachineInfoHandler
            Public Sub New(parent As PMMachineInfoHandler)
                _parent = parent
            End Sub
            ''' <summary>
            ''' Adds to the existing map without clearing it first, so a second call would append
            ''' every EGM_ID again. GetFoundAMCWithGSAPWon calls it only while the map is empty.
            ''' </summary>
            Public Sub Init()
                For Each jcm In DAL.Serv.JCLinkMachineSv.Inst.GetParentsParents()
                    Dim level As Dictionary(Of Integer, List(Of Integer))
                    Dim ejlist As List(Of Integer)
                    If Not _DictControllerEgmIds.ContainsKey(jcm.ControllerEGM_ID) Then
                        level = New Dictionary(Of Integer, List(Of Integer))
                        _DictControllerEgmIds.Add(jcm.ControllerEGM_ID, level)
                    Else
                        level = _DictControllerEgmIds(jcm.ControllerEGM_ID)
                    End If
                    If level.ContainsKey(jcm.EGMJackpotLevel_Parent.JackpotLevel) Then
                        ejlist = level(jcm.EGMJackpotLevel_Parent.JackpotLevel)
                    Else
                        ejlist = New List(Of Integer)
                        level.Add(jcm.EGMJackpotLevel_Parent.JackpotLevel, ejlist)
                    End If
                    ejlist.Add(jcm.EGM_ID)
                Next
            End Sub
            ''' <summary>
            ''' Builds the map lazily on first use; if the database has no links the map stays empty
            ''' and Init runs again on every call. noneatlevel is only ever set to True, when the
            ''' controller or the level is unknown, so the caller has to start it at False. A known
            ''' level with no matching meter row returns Nothing and leaves noneatlevel untouched,
            ''' which tells the caller candidates existed but none matched.
            ''' </summary>
            Public Function GetFoundAMCWithGSAPWon(controllerEgmId As Integer, updateTime As DateTime, jackpot As Long, level As Integer, ByRef noneatlevel As Boolean) As ACMLogic
                If _DictControllerEgmIds.Count = 0 Then Init()
                If _DictControllerEgmIds.ContainsKey(controllerEgmId) Then
                    Dim levelegm = _DictControllerEgmIds(controllerEgmId)
                    If levelegm.ContainsKey(level) Then
                        Dim amc = DAL.OBJ.AACurrentMeterData.DB.FindEGMsForGamesandSAPWONAmount(Of ACMLogic)(levelegm(level), jackpot, updateTime)
                        If amc IsNot Nothing Then
                            ' Attaching the EGM lets ACMLogic.MachineID resolve. When no holder
                            ' exists the row is still returned, with MachineID giving "".
                            Dim egmh = _parent.EgmDict.GetHolder(amc.EGM_ID)
                            If egmh IsNot Nothing Then
                                amc.EGM_Parent = egmh.egm
                                Logging.JackpotLogger.Inst.Logindebug("Found AMC for controllerEgmId: " & controllerEgmId & " with SAPWON amount: " & amc.GameAndSAPWon & " and updateTime: " & updateTime.ToString & " " & egmh.MachineId)
                            Else
                                Logging.JackpotLogger.Inst.Logindebug("Found AMC for controllerEgmId: " & controllerEgmId & " with SAPWON amount: " & amc.GameAndSAPWon & " and updateTime: " & updateTime.ToString & " but no egm holder found for EGM_ID: " & amc.EGM_ID)
                            End If
                        End If
                        Return amc
                    Else
                        Logging.JackpotLogger.Inst.Logindebug("No Egms linked to : " & controllerEgmId & " noneatlevel = True")
                        noneatlevel = True
                    End If
                Else
                    noneatlevel = True
                End If
                Return Nothing
            End Function
            Public Class ACMLogic
                Inherits DAL.OBJ.AACurrentMeterData
                ''' <summary>
                ''' Gives "" rather than failing when no EGM has been attached.
                ''' </summary>
                Public ReadOnly Property MachineID As String
                    Get
                        If EGM_Parent Is Nothing Then Return ""
                        Return EGM_Parent.MachineID
                    End Get
                End Property
            End Class
        End Class
        'the latest methode to do fund in totals
        Partial Public Class TotalFundKeeper5
            Private prop As DAL.OBJ.PMMachineInfo.lProp = DAL.OBJ.PMMachineInfo.Prop
            Private _parent As PMMachineInfoHandler
            ''' <summary>
            ''' One funds-in/turnover record per machine group primary key, shared by all the update
            ''' paths below.
            ''' </summary>
            Private _dictstmg As New ConcurrentDictionary(Of Integer, FundsInTurnoverLGC)
            ''' <summary>
            ''' Sites keyed by primary key, loaded once in the constructor and passed to every
            ''' summary.
            ''' </summary>
            Private _dictSite As New ConcurrentDictionary(Of Integer, DAL.OBJ.Site)
            ''' <summary>
            ''' Only the summary-and-rollover work runs here; bistimeforclear is not consulted.
            ''' </summary>
            Public Sub CalulateTotalsandsend(dtnow As Date, bistimeforclear As Boolean)
                TryAction(Function()
                              SendsummariesResetAllFits(dtnow)
                              Return Nothing
                          End Function)
            End Sub
            ''' <summary>
            ''' The delegate runs with no exception handler, so any failure in the wrapped work
            ''' reaches the caller.
            ''' </summary>
            Protected Function TryAction(action As Func(Of Object)) As Object
                Return action.Invoke
            End Function
            ''' <summary>
            ''' Finds the group's record for the data's update time, which may first roll it into a
            ''' new period, and then adds and saves the data into it.
            ''' </summary>
            Public Sub AddWgd(wgd As Overriders.Temp.TWGDLogic, egm As DAL.OBJ.EGM)
                SI.LastAction = "TotalFundKeeper3 addwgd"
                TryAction(Function()
                              Dim fit = GetFit(wgd.UpdateTime, egm)
                              fit.AddwgSave(wgd, egm)
                              Return Nothing
                          End Function)
            End Sub
            ''' <summary>
            ''' Uses the current time, not a data time, so the count lands in the period that is
            ''' open now.
            ''' </summary>
            Public Sub IncrementSessionCount(egm As DAL.OBJ.EGM)
                SI.LastAction = "Reset"
                TryAction(Function()
                              GetFit(Now(), egm).IncrementSessionCount()
                              Return Nothing
                          End Function)
            End Sub

            Public Sub IncJackpot(egm As DAL.OBJ.EGM, updatetime As Date, Jackpotinc As Long, hitIncrement As Integer)
                TryAction(Function()
                              GetFit(updatetime, egm).SaveIncJackpotData(Jackpotinc, hitIncrement, egm, updatetime)
                              Return Nothing
                          End Function)
            End Sub
            ''' <summary>
            ''' An update time more than 7 days ahead is logged and replaced with Now, so a bad
            ''' clock on one EGM cannot push its group's record far into the future. A group missing
            ''' from the dictionary gets its latest stored record, or a new one starting one second
            ''' after the last value-reset time. A record that has been saved is rolled over when
            ''' ShouldStartNew reports an end time, and the new period starts one second after it. A
            ''' new record is created here but not saved.
            ''' </summary>
            Private Function GetFit(updatetime As Date, egm As DAL.OBJ.EGM) As FundsInTurnoverLGC
                If updatetime > Now.AddDays(7) Then
                    SI.LogAlways("GetFit updatetime is more than 7 days in the future " & updatetime.ToString & " for egm " & egm.MachineID)
                    updatetime = Now
                End If
                Dim fit As FundsInTurnoverLGC = Nothing
                If Not _dictstmg.TryGetValue(egm.MachineGroupPK, fit) Then
                    fit = DAL.Serv.FundsInTurnoverSv.Inst.GetlatestFromMachineGroup(Of FundsInTurnoverLGC)(egm.MachineGroup_Parent)
                    If fit Is Nothing Then
                        fit = New FundsInTurnoverLGC
                        fit.MachineGroup_Parent = egm.MachineGroup_Parent
                        fit.Site_Parent = egm.Site_Parent
                        fit.MachineType = egm.MachineType
                        fit.FundsInDate = SI.SCF.LastTimeForValueReset(updatetime).AddSeconds(1)
                    End If
                    _dictstmg.TryAdd(egm.MachineGroupPK, fit)
                End If
                Dim endtime As Date

                If Not fit.IsNew Then
                    If fit.ShouldStartNew(updatetime, endtime) Then
                        fit.ClearandSaveAsNew(endtime.AddSeconds(1))
                    End If
                End If
                fit.SetEgmdata(egm, updatetime)
                fit.ToString()
                Return fit
            End Function
            ''' <summary>
            ''' Checks each record as if 60 seconds later than dtnow, so a period boundary inside
            ''' the next minute is treated as reached. A record that is not due is only logged.
            ''' </summary>
            Public Sub ReplaceallfitsSave(dtnow As Date)
                For Each fit In _dictstmg.Values
                    Dim endtime As Date
                    If fit.ShouldStartNew(dtnow.AddSeconds(60), endtime) Then
                        fit.ClearandSaveAsNew(endtime.AddSeconds(1))
                    Else
                        SI.LogAlways("fit fund in date already updated " & fit.ToString)
                    End If
                Next
            End Sub

            ''' <summary>
            ''' Sites are read once, so a site added later never appears in this instance's
            ''' summaries. TryAdd drops a repeated key without error.
            ''' </summary>
            Public Sub New(parent As PMMachineInfoHandler)
                _parent = parent

                For Each site In DAL.Serv.Sitesv.Inst.Getall
                    _dictSite.TryAdd(CInt(site.PrimaryKey), site)
                Next
            End Sub
            ''' <summary>
            ''' The order matters. The summary is taken before ReplaceallfitsSave, so it carries the
            ''' closing period's totals. Rolling first would send freshly cleared records. The
            ''' last-turnover time is saved only after the rollover.
            ''' </summary>
            Public Sub SendsummariesResetAllFits(dtnow As Date)
                Dim summary = GetFitSummary(dtnow)
                Dim tos2 = New OutputConnectionHandler2.FundSmmaryOutputData(summary)
                SI._OutputHandler2.AddOutPut(tos2)
                ReplaceallfitsSave(dtnow)
                Dim pfgd = _parent._parent._TempDataUpdate(SI.GetDate)
                SI.SCF.SavelastTurnovertime(dtnow)
            End Sub

            ''' <summary>
            ''' Collects every group's record under its Site_id into a list already set up with all
            ''' known sites and the time window.
            ''' </summary>
            Public Function GetTurnoverSummary(dtStartTime As DateTime, endtime As Date) As Overriders.TurnoverSummaryList
                Dim summary = New Overriders.TurnoverSummaryList
                summary.Setsites(_dictSite, dtStartTime, endtime)
                For Each fit In _dictstmg.Values
                    Dim asite = fit.Site_id
                    summary.AddFit(asite, fit)
                Next
                Return summary
            End Function

            ''' <summary>
            ''' Same grouping as GetTurnoverSummary but for the fund summary, with the sites set up
            ''' against one time instead of a window.
            ''' </summary>
            Public Function GetFitSummary(dtnow As Date) As Overriders.FundSummaryList
                Dim summary = New Overriders.FundSummaryList
                summary.Setsites(_dictSite, dtnow)
                For Each fit In _dictstmg.Values
                    Dim asite = fit.Site_id
                    summary.AddFit(asite, fit)
                Next
                Return summary
            End Function

            ''' <summary>
            ''' With bcheckTime False the summary is sent at once, whatever
            ''' ShouldSendTurnoverSummary would say. In both branches LastTurnoverSent is read as
            ''' the window start before SavelastTurnovertime overwrites it. The summary is built
            ''' before ClearTurnoverInc, so it still contains the increments being cleared.
            ''' </summary>
            Public Sub SendTurnoverIfTime(dtnow As Date, Optional bcheckTime As Boolean = True)
                With SI.SCF
                    If bcheckTime Then
                        If .ShouldSendTurnoverSummary(dtnow) Then
                            Dim summary = GetTurnoverSummary(.LastTurnoverSent, dtnow)
                            .SavelastTurnovertime(dtnow)
                            For Each fit In _dictstmg.Values
                                fit.ClearTurnoverInc()
                            Next
                            Dim tos2 = New OutputConnectionHandler2.TurnoverSmmaryOutputData(summary)
                            SI._OutputHandler2.AddOutPut(tos2)
                        End If
                    Else
                        Dim summary = GetTurnoverSummary(.LastTurnoverSent, dtnow)
                        .SavelastTurnovertime(dtnow)
                        For Each fit In _dictstmg.Values
                            fit.ClearTurnoverInc()
                        Next
                        Dim tos2 = New OutputConnectionHandler2.TurnoverSmmaryOutputData(summary)
                        SI._OutputHandler2.AddOutPut(tos2)
                    End If
                End With

            End Sub

            ''' <summary>
            ''' Rebuilds the dictionary from the database. Machine groups are first put into a local
            ''' dictionary because the query can repeat a group and Dictionary.Add would throw on
            ''' the repeat. Group 15 gets no record. Unlike GetFit, a record created here is saved
            ''' at once. An existing record is rolled over if due, otherwise only logged. The entry
            ''' is then added, or replaced if another thread has already added one.
            ''' </summary>
            Public Sub Init()
                _dictstmg.Clear()
                Dim dtnow = SI.GetDate
                Dim mgd As New Dictionary(Of Integer, DAL.OBJ.MachineGroup)
                For Each mg In DAL.Serv.MachineGroupSv.Inst.ZGetBysiteNamewithParent
                    If Not mgd.ContainsKey(CInt(mg.PrimaryKey)) Then
                        mgd.Add(CInt(mg.PrimaryKey), mg)
                    End If
                Next

                For Each mg In mgd.Values
                    If CInt(mg.PrimaryKey) <> 15 Then

                        Dim fit = DAL.Serv.FundsInTurnoverSv.Inst.GetlatestFromMachineGroup(Of FundsInTurnoverLGC)(mg)
                        If fit Is Nothing Then
                            fit = New FundsInTurnoverLGC
                            fit.MachineGroup_Parent = mg
                            fit.Site_Parent = mg.Site_Parent
                            fit.MachineType = mg.MachineType
                            fit.FundsInDate = SI.SCF.LastTimeForValueReset(dtnow).AddSeconds(1)
                            fit.Saveme()
                        Else
                            Dim endtime As Date
                            If fit.ShouldStartNew(dtnow, endtime) Then
                                fit.ClearandSaveAsNew(endtime.AddSeconds(1))
                            Else
                                SI.LogAlways("Should not Start New " & fit.ToString)
                            End If
                        End If
                        If Not _dictstmg.ContainsKey(CInt(mg.PrimaryKey)) Then
                            SI.LogAlways("added fit" & fit.ToString)
                            _dictstmg.TryAdd(CInt(mg.PrimaryKey), fit)
                        Else
                            ' TryUpdate succeeds only when the stored value still equals the one
                            ' just read; if it changed in between, the stored record is kept.
                            _dictstmg.TryUpdate((CInt(mg.PrimaryKey)), fit, _dictstmg(CInt(mg.PrimaryKey)))
                        End If
                    End If
                Next
                SI.LogAlways("_dictstmg count " & _dictstmg.Count)
            End Sub
            Partial Public Class FundsInTurnoverLGC
                Inherits DAL.OBJ.FundsInTurnover
                Public FiveMinuteTurnoverInc As Long
                Public Sub New()
                    MyBase.New()
                End Sub
            End Class
        End Class
    End Class

End Class
