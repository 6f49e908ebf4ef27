' Keeps per-session gaming totals for a member on a machine, and per-site timing statistics,
' persisting each change through the data layer. TMSLogic adds meter deltas to a session record
' and writes the card-in, card-out or card-out-only movement fields, saving only the named
' properties. SiteTimeDiffs builds one SSLogic per site in Init, then routes ticket delays by site
' id and cycle-end times by remote IP into it. GetcycleTimeSeconds reads back the learned average.
' Init must run before the other calls, since they only act on sites already in the dictionary.
Imports UpgraderApp.Registration
Imports MsgDecoding
Imports NMPApp.Misc
Imports NMPDAL
Imports SQLLib

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, IRegGrandparent, SULogic.FileClient.IGrandParent
    Partial Public Class AllTempMemberSessionhandler
        Partial Public Class SiteTempsessionHandler
            Partial Public Class TMSLogic : Inherits DAL.OBJ.TempMemberSession

                ''' <summary>
                ''' Meter values are added to the running totals, and each touched property name
                ''' goes into li so that Srv saves only those columns in one call.
                ''' </summary>
                Public Sub UpdateFromAMC(amc As PMMachineInfoHandler.EGMHolder.ADLHolder.AMC)
                    Dim li As New List(Of String)
                    Cash_In += amc.Cash_In
                    li.Add(Prop.Cash_In)
                    ' Zero means no meter row yet. After that the smallest primary key is kept,
                    ' and LastMeterData_ID below keeps the largest, so the pair spans every meter
                    ' row applied.
                    If MyBase.FirstMeterData_ID = 0 Then
                        MyBase.FirstMeterData_ID = CLng(amc.PrimaryKey)
                    Else
                        Me.FirstMeterData_ID = Math.Min(amc.PrimaryKey, MyBase.FirstMeterData_ID)
                    End If
                    li.Add(Prop.FirstMeterData_ID)
                    ' The last update time and the watch group only advance when the update
                    ' carries play or a nonzero watch group; otherwise the previous values stay.
                    If amc.GamesPlayed > 0 Then
                        LastWGDUpdateTime = amc.UpdateTime
                        li.Add(Prop.LastWGDUpdateTime)
                    End If
                    If amc.WatchGroupData_ID <> 0 Then
                        LastWatchGroupData_ID = amc.WatchGroupData_ID
                        li.Add(Prop.LastWatchGroupData_ID)
                    End If
                    LastMeterData_ID = Math.Max(amc.PrimaryKey, MyBase.LastMeterData_ID)
                    li.Add(Prop.LastMeterData_ID)
                    Funds_Out += amc.TotalFundsOut
                    li.Add(Prop.Funds_Out)

                    GamesPlayed += amc.GamesPlayed
                    li.Add(Prop.Games_Played)
                    GameAndSAPWon += amc.GameAndSAPWon
                    li.Add(Prop.GameAndSAPWon)
                    ElectronicFundsIn += amc.ElectronicFundsIn
                    li.Add(Prop.ElectronicFundsIn)

                    TicketedFundsIn += amc.TicketedFundsIn
                    li.Add(Prop.TicketedFundsIn)

                    Turnover += amc.Turnover
                    li.Add(Prop.Turnover)

                    ' Unlike the totals, this is replaced each time: this update's funds out minus
                    ' its ticket portion.
                    MyBase.LastCashOut = amc.TotalFundsOut - amc.TicketsOut
                    li.Add(Prop.LastCashOut)
                    MyBase.TicketsOut += amc.TicketsOut
                    li.Add(Prop.TicketsOut)
                    ' Session_ID is listed before it is assigned, which works because the save
                    ' happens only at the end.
                    li.Add(DAL.OBJ.TempMemberSession.Prop.Session_ID)

                    Session_ID = amc.Session_ID
                    li.Add(Prop.LastCashable)
                    MyBase.LastCashable = amc.Cashable

                    If li.Count > 0 Then
                        Srv.SaveObjectWithPropertyList(Me, li)
                    End If

                End Sub


                Public Sub SetCardInSave(cm As Overriders.Temp.TMemberInfo)
                    MyBase.MemberData_ID_In = cm.MemberData_ID
                    CardTimeStart = cm.CardTime 'this is the carded in time
                    MemberId = cm.MemberId
                    MemberName = cm.MemberName
                    MyBase.MachineId = cm.MachineId
                    ' The status here is InNowOn, while the fresh-record path in
                    ' CreateNewcardInSave uses CurrentlyIn.
                    MyBase.MovementStatus = CardInOutStatus.InNowOn
                    EGM_ID = cm.EGM_ID
                    TempMember_ID = cm.TempMember_ID
                    With Prop
                        Srv.SaveObjectwithProps(Me, .MemberData_ID_In, .CardTimeStart, .MemberId, .MemberName, .MachineId,
                        .MovementStatus, .EGM_ID, .TempMember_ID)
                    End With
                End Sub
                'remember to reget the tmemberinfo to send session data to gamngdata class
                Public Sub SetCardOutSave(cm As Overriders.Temp.TMemberInfo)
                    ' Both the out time and the finish time take the card event time; the in-side
                    ' fields are left as they were.
                    CardOutTime = cm.CardTime
                    MovementStatus = CardInOutStatus.OutNowOn
                    TempMemberOut_ID = cm.TempMember_ID

                    CardTimeFinish = cm.CardTime
                    Me.MemberData_ID_Out = cm.MemberData_ID
                    With Prop
                        Srv.SaveObjectwithProps(Me, .CardOutTime, .MovementStatus, .TempMemberOut_ID, .CardTimeFinish, .MemberData_ID_Out)
                    End With
                End Sub

                ''' <summary>
                ''' Creates and saves a record for a card-out that has no open session, so only the
                ''' out-side fields are set.
                ''' </summary>
                Public Shared Function CreateNewCardOutOnlMvtSave(cm As Overriders.Temp.TMemberInfo) As TMSLogic
                    Dim r As New TMSLogic With {
                    .CardTimeFinish = cm.CardTime,
                    .CardOutTime = cm.CardTime,
                    .MemberId = cm.MemberId,
                    .MemberName = cm.MemberName,
                    .MachineId = cm.MachineId,
                    .MemberData_ID_Out = cm.MemberData_ID,
                    .TempMemberOut_ID = cm.TempMember_ID,
                    .MovementStatus = CardInOutStatus.Card_Out_Only,
                    .EGM_ID = cm.EGM_ID
                }
                    r.SaveMe()
                    Return r
                End Function
                Public Shared Function CreateNewcardInSave(tmd As Overriders.Temp.TMemberInfo) As TMSLogic
                    ' Earlier sessions for this machine and for this member are flagged by card
                    ' time before the new card-in record is created and saved.
                    DAL.Serv.TempMemberSessionSv.Inst.SetPrevioushasLaterBymachineId(tmd.MachineId, tmd.CardTime)
                    DAL.Serv.TempMemberSessionSv.Inst.SetPrevioushasLaterByMemberid(tmd.MemberId, tmd.CardTime)
                    Dim r As New TMSLogic With {
                    .MemberData_ID_In = tmd.MemberData_ID,
                    .CardTimeStart = tmd.CardTime,
                    .MemberId = tmd.MemberId,
                    .MemberName = tmd.MemberName,
                    .MachineId = tmd.MachineId,
                    .MovementStatus = CardInOutStatus.CurrentlyIn,
                    .TempMember_ID = tmd.TempMember_ID,
                    .EGM_ID = tmd.EGM_ID
                }
                    r.SaveMe()
                    Return r
                End Function
                Public Overrides Function toString() As String

                    Return "" & " membname " & MemberName &
                    " machine" & MachineId &
                    " MemberSession_ID" & MemberSession_ID &
                    " cardin time " & CardTimeStart.AusShortTime() & " " & MovementStatus.ToString()
                End Function

            End Class
        End Class
    End Class

    ''' <summary>
    ''' Holds one SSLogic per site id in _dict. All lookups are in memory, and each SSLogic saves
    ''' its own changes.
    ''' </summary>
    Public Class SiteTimeDiffs
        Private _parent As ServiceFuncs
        Private _dict As New Dictionary(Of Int32, SSLogic)
        Sub New(parent As ServiceFuncs)
            MyBase.New()
            _parent = parent
        End Sub
        Friend Sub Init()
            ' Rebuilds from scratch. Stored SiteStat rows load first, keeping the first row per
            ' site id. Then every site either gets a new row created and saved, or has its
            ' Site_parent attached. Stat rows with no matching site keep Site_parent as Nothing,
            ' so HasSiteIP is False for them.
            _dict.Clear()

            'load from tables

            For Each ss In DAL.OBJ.SiteStat.DB.GetDict(Of SSLogic)().Values
                If Not _dict.ContainsKey(ss.Site_ID) Then _dict.Add(ss.Site_ID, ss)
            Next
            Dim sll As SSLogic
            For Each sobj In DAL.Serv.Sitesv.Inst.Getall
                If Not _dict.ContainsKey(sobj.PrimaryKey) Then
                    sll = New SSLogic
                    _dict.Add(sobj.PrimaryKey, sll)
                    sll.Site_parent = sobj
                    sll.Site_ID = sobj.PrimaryKey
                    sll.SaveMe()
                Else
                    _dict(sobj.PrimaryKey).Site_parent = sobj
                End If
            Next
        End Sub

        Public Sub AddTicketDelay(siteid As Integer, timediffsecs As Double)
            ' Zero delays and unknown site ids are ignored, so neither affects the average.
            If timediffsecs = 0 Then Exit Sub
            If _dict.ContainsKey(siteid) Then _dict(siteid).AddGamingDiff(timediffsecs)
        End Sub

        Public Sub AddCycleEnd(remoteip As String, cycleend As Date)
            ' There is no early exit: every site whose IP matches receives the cycle end.
            For Each ssl In _dict.Values
                If ssl.HasSiteIP(remoteip) Then
                    ssl.AddCycleFinish(cycleend)
                End If
            Next
        End Sub

        Public Function GetcycleTimeSeconds(siteid As Int32) As Int32
            If _dict.ContainsKey(siteid) Then
                Return _dict(siteid).AverageCycleSeconds
            Else
                ' Unknown sites report 0 seconds.
                Return 0
            End If
        End Function
        Friend Class SSLogic : Inherits DAL.OBJ.SiteStat
            ''' <summary>
            ''' This sentinel lives only in memory, so after each start the first cycle end only
            ''' seeds the time and adds no sample.
            ''' </summary>
            Private _LastCycleEnd As Date = #1/1/1900#
            Public Site_parent As DAL.OBJ.Site


            Public Function HasSiteIP(remoteip As String) As Boolean
                If Site_parent IsNot Nothing Then Return remoteip.IsIPEqual(Site_parent.IpAddress)
                Return False
            End Function
            Public Sub AddCycleFinish(CycleEnd As Date)
                If _LastCycleEnd = #1/1/1900# Then
                    'first one
                    _LastCycleEnd = CycleEnd
                    Exit Sub
                Else
                    Me.AddCycleend(CycleEnd)
                    _LastCycleEnd = CycleEnd
                End If
            End Sub
            Private Sub AddCycleend(cycleend As Date)
                Dim acs As Double = AverageCycleSeconds
                Dim ccount As Int64 = CycleCount + 1
                Dim totalc As Int64
                Dim ts As TimeSpan = cycleend - _LastCycleEnd
                ' Outlier filter: once more than 10 samples exist, a gap over twice the average is
                ' dropped, though the caller still moves _LastCycleEnd on. For example, with
                ' average 30 and count 20, a gap of 70 is discarded.
                If ts.TotalSeconds > acs * 2 AndAlso ccount > 10 Then
                    Exit Sub
                End If
                totalc = TotalCycleSeconds
                ' First phase: samples 1 to 999 update and save the average each time. The 1000th
                ' resets count and total and sets FirstCycleCountComplete, keeping the average
                ' just reached. For example, a total of 300 over 10 plus a gap of 28 gives 328/11,
                ' about 29.8.
                If Not FirstCycleCountComplete Then
                    'this is important because so that we have a long enough cycle time prior to switching over to account for network echanges, changes in cycle time etc
                    If ccount < 1000 Then
                        ' Adding the Double seconds to the Int64 total rounds each gap to whole
                        ' seconds.
                        totalc += (cycleend - _LastCycleEnd).TotalSeconds
                        SetValuesSaveAverageCycle(ccount, totalc)
                    Else
                        ResetCycles()
                    End If
                    Exit Sub
                End If
                ' Later windows: samples 1 to 1000 only accumulate, so the previous average is
                ' still served. From 1001 to 1999 the average is recomputed over the new window,
                ' and the 2000th resets again.
                If ccount < 2000 Then
                    If ccount > 1000 Then
                        totalc += (cycleend - _LastCycleEnd).TotalSeconds
                        SetValuesSaveAverageCycle(ccount, totalc)
                    Else

                        'this returns a timespan obj
                        totalc += (cycleend - _LastCycleEnd).TotalSeconds
                        SetValuesdonotSaveAveragecycle(ccount, totalc)
                    End If
                Else
                    ResetCycles()
                End If
            End Sub
            Private Sub SetValuesSaveAverageCycle(cc As Int64, tcs As Int64)
                CycleCount = cc
                ' The / operator divides in floating point, so the average keeps its fraction even
                ' though both inputs are Int64.
                AverageCycleSeconds = tcs / cc
                TotalCycleSeconds = tcs
                Me.SaveMyProps(Prop.AverageCycleSeconds, Prop.CycleCount, Prop.TotalCycleSeconds)
            End Sub
            Private Sub SetValuesdonotSaveAveragecycle(cc As Int64, tcs As Int64)
                CycleCount = cc
                TotalCycleSeconds = tcs
                Me.SaveMyProps(Prop.CycleCount, Prop.TotalCycleSeconds)
            End Sub
            Private Sub ResetCycles()
                CycleCount = 0
                TotalCycleSeconds = 0
                FirstCycleCountComplete = True
                Me.SaveMyProps(Prop.TotalCycleSeconds, Prop.CycleCount, Prop.FirstCycleCountComplete)
            End Sub

            Public Sub AddGamingDiff(timdiffsecs As Double)
                Dim gc As Int64 = GamngDiffCount
                gc += 1
                Dim tds As Double = GamingDiffSeconds
                GamngDiffCount = gc
                tds += timdiffsecs
                GamingDiffSeconds = tds
                AverageGamingDiff = tds / gc
                ' After 3000 samples the history collapses into one sample worth the current
                ' average. For example, average 2.5 becomes count 1 and total 2.5, and a next diff
                ' of 4.5 gives 3.5.
                If gc >= 3000 Then
                    GamngDiffCount = 1
                    GamingDiffSeconds = AverageGamingDiff
                End If
                Me.SaveMyProps(Prop.GamngDiffCount, Prop.GamingDiffSeconds, Prop.AverageGamingDiff)
            End Sub

            Public Overrides Function toString() As String
                Return Site_ID & " " & Site_parent?.IpAddress &
                    " " & AverageCycleSeconds.ToString
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Members start at 1, so 0 is not a defined factor.
    ''' </summary>
    Public Enum FactorTypes
        FundsIn = 1
        TurnFi
        AveBet
        FundsOut
        GamesPlayed
        FundInOutProximity
    End Enum

    Public Interface ISessionlogger
        Sub LogSession(msg As String)
    End Interface

    Public Interface IShouldSend
        ReadOnly Property ShouldsendOutput As Boolean
    End Interface

End Class
