' Matches ticket-out records to meter-result (AMC) records, keeps each machine's latest meter
' snapshot and reset snapshot, and turns raw meter readings into per-interval differences. GGLogic
' picks an AMC whose unallocated credit out covers its ticket amount, then records which meter
' rows matched and how long after the ticket they arrived. LastValuesHolder holds the last and
' reset snapshots for its ADLHolder and decides when a session should restart. MeterdataLogic
' computes Differences against the last snapshot and builds AMC results from them. The snapshot
' must exist, through InitLastADL2 or InitLastmeterDataIfnotfound, before
' ShouldResetandIncrementSessionBool runs, because that method reads it without a null check.
Imports System.Runtime.InteropServices
Imports System.Collections.Concurrent
Imports System.ServiceProcess
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler
Imports DAL.OBJ
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder
Imports SQLLib.ObjectBased
Imports CR.DB
Imports DAL.OBJ.IntfData

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass


        Partial Class EGMHolder

            Partial Class ADLHolder

                Partial Class GGLogic
                    Inherits TempGlobalGaming
                    Implements IComparable(Of GGLogic)
                    ''' <summary>
                    ''' Marks which way a ticket moves: 1 is funds in and 2 is funds out. The member
                    ''' names are used as spelled.
                    ''' </summary>
                    Enum IorOut
                        FundsIn = 1
                        FunsOut = 2
                    End Enum

                    ''' <summary>
                    ''' Works in two passes over the candidate AMCs. A candidate qualifies when its
                    ''' unallocated credit out is at least TicketOutAmount and it does not already
                    ''' hold this record. If ComparelastPart reports a match on the two amounts'
                    ''' strings with argument 3, that candidate is returned at once. Otherwise it is
                    ''' kept as a duplicate for the time-based second pass. Returns Nothing when no
                    ''' candidate survives both passes.
                    ''' </summary>
                    Friend Function CompareFundsOut(dict As Dictionary(Of Object, AMC)) As AMC
                        Dim lstdups As New List(Of AMC)
                        For Each candidate In dict.Values
                            Dim creditOut As Long = candidate.UnallocatedCreditOut
                            Dim ggamount = TicketOutAmount
                            ' The HasValue test comes first, so a record with no ticket amount
                            ' matches nothing. For example, with a ticket of 3000, a candidate
                            ' with 5000 unallocated passes the size test and one with 2000 is
                            ' skipped.
                            If ggamount.HasValue AndAlso ((creditOut >= ggamount) AndAlso Not candidate.ContainsGGout(Me)) Then
                                If (StringExtensions.ComparelastPart(creditOut.ToString, ggamount.Value.ToString, 3)) Then
                                    Return candidate
                                Else
                                    lstdups.Add(candidate)
                                End If
                            End If
                        Next
                        ' previousDup starts as Nothing, so the first GetClosestbyTime call gets
                        ' Nothing as its comparison partner. Each later call gets the duplicate
                        ' seen just before it.
                        Dim previousDup As AMC = Nothing
                        Dim opencontrol As AMC = Nothing
                        If TicketOutDateTime.HasValue Then
                            For Each dup In lstdups     ' search earliest to latest.
                                If TicketOutDateTime.HasValue Then
                                    ' Each pass replaces opencontrol, so the result is whatever
                                    ' the call on the last duplicate in list order returns.
                                    opencontrol = dup.GetClosestbyTime(previousDup, TicketOutDateTime.Value)
                                End If
                                previousDup = dup
                            Next
                        ElseIf lstdups.Count = 1 Then
                            opencontrol = lstdups(0)
                        End If
                        If opencontrol IsNot Nothing Then
                            ' The chosen AMC must still cover the amount and pass FundsoutTimeok
                            ' before it is logged and returned. Otherwise the method falls through
                            ' to Nothing.
                            If (opencontrol.UnallocatedCreditOut >= TicketOutAmount) Then
                                If FundsoutTimeok(opencontrol) Then
                                    SI.LogAlways("found multi allocation  amc for ticket out " & opencontrol.ToString & " gg " & ToString)
                                    Return opencontrol
                                End If
                            End If
                        End If
                        Return Nothing
                    End Function
                    ''' <summary>
                    ''' Builds a brace-wrapped summary used in log lines such as the
                    ''' multi-allocation message above. A missing RecordedDateTime is shown with
                    ''' placeholder text instead of a date.
                    ''' </summary>
                    Public Overrides Function ToString() As String
                        Dim s = "{"
                        If RecordedDateTime IsNot Nothing Then
                            s &= "RDateTime: " & RecordedDateTime.Value.AusLongDate & " "
                        Else
                            s &= "No Recorded Date Time "
                        End If
                        s &= "TOAmnt: " & TicketOutAmount & " "
                        s &= "TinMch: " & TicketinMachineNo & " "
                        s &= "TOutMch: " & TicketOutMachineNo & " "
                        s &= "CmdString: " & CmdString
                        s &= "}"
                        Return s
                    End Function
                    ''' <summary>
                    ''' Describes the ticket-in side. Both this and Getoutdata show TicketOutAmount
                    ''' as the amount; they differ only in the GMID and the time shown.
                    ''' </summary>
                    Function GetIndata() As String
                        Return TicketInGMID & " pk " & PrimaryKey & " " & Format(TicketInDateTime, "HH:mm:ss") & "  amt " & TicketOutAmount & " mdin " & MeterData_IDIn & " mdout " & MeterData_IDOut
                    End Function
                    Function Getoutdata() As String
                        Return TicketOutGMID & " pk " & PrimaryKey & " " & Format(TicketOutDateTime, "HH:mm:ss") & "  amt " & TicketOutAmount & " mdin " & MeterData_IDIn & " mdout " & MeterData_IDOut
                    End Function
                    ''' <summary>
                    ''' Links a ticket-in to a meter row. If MeterData_IDIn is still Nothing, the
                    ''' nullable comparison yields Nothing, which If treats as False, so the first
                    ''' link always goes ahead. The delay is the meter update time minus the ticket
                    ''' time: a ticket at 10:00:00 and an update at 10:00:45 give 45 seconds.
                    ''' </summary>
                    Public Sub SaveMetedataIn(adl As AACurrentMeterData)
                        If MeterData_IDIn = adl.PrimaryKey Then Exit Sub
                        MeterData_IDIn = adl.PrimaryKey
                        If TicketInDateTime IsNot Nothing Then
                            TicketInDelaySeconds = (adl.UpdateTime - TicketInDateTime.Value).TotalSeconds
                        End If
                        ' If the out side was linked earlier, this link completes the pair. The
                        ' flag is saved together with both ids.
                        If MeterData_IDOut IsNot Nothing Then
                            BothFound = True
                        End If
                        DB.SaveWithProperties(Me, Prop.MeterData_IDIn, Prop.BothFound, Prop.TicketInDelaySeconds, Prop.MeterData_IDOut)
                    End Sub
                    ''' <summary>
                    ''' Returns 0 when the same meter row is linked again. Also returns 0 when there
                    ''' is no ticket-out time, because timeout is never assigned. The result is
                    ''' negative if the meter update comes before the ticket time. Unlike the in
                    ''' side, this method never sets BothFound; SaveBothFound does that.
                    ''' </summary>
                    Public Function SaveMeterdataout(adl As AACurrentMeterData) As Double
                        If MeterData_IDOut = adl.PrimaryKey Then
                            Return 0
                        End If
                        MeterData_IDOut = adl.PrimaryKey
                        Dim timeout As Double
                        If TicketOutDateTime IsNot Nothing Then
                            timeout = (adl.UpdateTime - TicketOutDateTime.Value).TotalSeconds
                            TicketOutDelaySeconds = timeout
                        End If
                        DB.SaveWithProperties(Me, Prop.MeterData_IDOut, Prop.TicketOutDelaySeconds)
                        Return timeout
                    End Function
                    Public Sub SaveBothFound()
                        ' Persists only when both meter ids are present. Otherwise nothing is
                        ' changed or saved.
                        If MeterData_IDOut IsNot Nothing And MeterData_IDIn IsNot Nothing Then
                            BothFound = True
                            DB.SaveWithProperties(Me, Prop.BothFound, Prop.MeterData_IDOut, Prop.MeterData_IDIn)
                        End If
                    End Sub

                End Class

                ''' <summary>
                ''' Holds the newest meter snapshot and the latest reset snapshot for one ADLHolder.
                ''' The machine id is read from the parent's parent.
                ''' </summary>
                Public Class LastValuesHolder
                    Dim _lastReset As ResetMeterData
                    Dim _parent As ADLHolder
                    Dim _LastMeterData As LastMeterdataLogic
                    Friend Sub New(parent As ADLHolder)
                        _parent = parent
                    End Sub
                    Public Sub SetRuntimeDiffs(rd As Rundates)
                        If _LastMeterData IsNot Nothing Then
                            _LastMeterData.SetLRuntimeDiffs(rd)
                        End If
                    End Sub
                    Public ReadOnly Property HaslastAdl As Boolean
                        Get
                            Return _LastMeterData IsNot Nothing
                        End Get
                    End Property

                    ''' <summary>
                    ''' Lazily creates an unsaved snapshot that carries only EGM_ID. Reading this
                    ''' property therefore makes HaslastAdl return True afterwards.
                    ''' </summary>
                    Public ReadOnly Property LastMeter As LastMeterdataLogic
                        Get
                            If _LastMeterData Is Nothing Then
                                _LastMeterData = New LastMeterdataLogic
                                _LastMeterData.EGM_ID = _parent._parent.EGM_ID
                            End If
                            Return _LastMeterData
                        End Get
                    End Property

                    ''' <summary>
                    ''' Same lazy creation as LastMeter, for the reset snapshot. Only EGM_ID is set
                    ''' and nothing is saved.
                    ''' </summary>
                    Public ReadOnly Property lastResetnew As ResetMeterData
                        Get
                            If _lastReset Is Nothing Then
                                _lastReset = New ResetMeterData
                                _lastReset.EGM_ID = _parent._parent.EGM_ID
                            End If
                            Return _lastReset
                        End Get
                    End Property
                    ' WE are replacing the current _lastadl
                    Public Sub InitLastADL2(adl As LastMeterdataLogic, lstldeletepk As List(Of Long))
                        ' The first snapshot is adopted, its funds-out state is cleared, and those
                        ' two fields are saved. A later snapshot with a different key wins when
                        ' its UpdateTime is the same or newer, and the loser's key goes into
                        ' lstldeletepk for the caller to delete. For example, a current snapshot
                        ' from 10:00 and an incoming one from 10:05 queue the current key and
                        ' adopt the incoming one. The same key again changes nothing.
                        If _LastMeterData Is Nothing Then
                            Dim egmpk = adl.EGM_ID
                            _LastMeterData = adl
                            _LastMeterData.LastUpdatedTime = adl.UpdateTime

                            _LastMeterData.LastNetFundsOut = 0
                            _LastMeterData.HadFundsOut = False
                            AALastMeterData.DB.SaveObjectTwoProperties(_LastMeterData, AALastMeterData.Prop.LastNetFundsOut, AALastMeterData.Prop.HadFundsOut)
                        ElseIf _LastMeterData.PrimaryKey <> adl.PrimaryKey Then
                            If adl.UpdateTime >= _LastMeterData.UpdateTime Then
                                lstldeletepk.Add(_LastMeterData.PrimaryKey)
                                _LastMeterData = adl
                                _LastMeterData.LastUpdatedTime = adl.UpdateTime
                            Else
                                lstldeletepk.Add(adl.PrimaryKey)
                            End If
                        End If
                    End Sub
                    ''' <summary>
                    ''' Keeps the newest reset row by the same rule as InitLastADL2, queuing the
                    ''' losing key for deletion. Unlike that method, the first row is adopted
                    ''' without clearing or saving any fields.
                    ''' </summary>
                    Public Sub InitResetADL2(adl As ResetMeterData, lstldeletepk As List(Of Long))
                        Dim egmpk = adl.EGM_ID
                        If _lastReset Is Nothing Then
                            _lastReset = adl
                            _lastReset.LastUpdatedTime = adl.UpdateTime
                        ElseIf Not _lastReset.PrimaryKey = adl.PrimaryKey Then
                            If adl.UpdateTime >= _lastReset.UpdateTime Then
                                lstldeletepk.Add(_lastReset.PrimaryKey)
                                _lastReset = adl
                                _lastReset.LastUpdatedTime = adl.UpdateTime
                            Else
                                lstldeletepk.Add(adl.PrimaryKey)
                            End If
                        End If
                    End Sub

                    ''' <summary>
                    ''' Seeds a saved snapshot stamped 1/1/1900. ShouldResetandIncrementSessionBool
                    ''' treats that date as a seed and never restarts on it.
                    ''' </summary>
                    Public Sub InitLastmeterDataIfnotfound()
                        Dim egm As Overriders.EGMLogic = _parent._parent.egm
                        If _LastMeterData Is Nothing Then
                            _LastMeterData = New LastMeterdataLogic
                            _LastMeterData.EGM_ID = egm.PrimaryKey
                            _LastMeterData.Site_ID = egm.Site_ID
                            _LastMeterData.ReadTime = #1/1/1900#
                            _LastMeterData.LastUpdatedTime = #1/1/1900#
                            _LastMeterData.LastNetFundsOut = 0
                            _LastMeterData.HadFundsOut = False
                            _LastMeterData.SaveMe()
                        End If
                    End Sub

                    ''' <summary>
                    ''' Fills a reset snapshot that has zero games played from a last snapshot that
                    ''' has games recorded. Does nothing if either snapshot is missing.
                    ''' </summary>
                    Public Sub InitResetvalues()
                        ' if the player had a reset find values untill we get one and save them into startvals
                        If _LastMeterData IsNot Nothing Then
                            If (_lastReset IsNot Nothing) AndAlso
                                (_lastReset.GamesPlayed = 0 AndAlso _LastMeterData.GamesPlayed <> 0) Then
                                _lastReset.SetAllvaluesSave(_LastMeterData, Nothing)
                            End If
                        End If
                    End Sub

                    ''' <summary>
                    ''' Checks run in a fixed order. A seed snapshot returns False. A split result
                    ''' with no funds out returns True. A gap of more than 50 minutes since the last
                    ''' update returns True: a last update at 09:00 and a result at 09:51 restart.
                    ''' Otherwise the decision depends on the cashable balance and the configured
                    ''' timeout.
                    ''' </summary>
                    Public Function ShouldResetandIncrementSessionBool(cfg As SiteConfigSetting, amresult As AMC, pm As PMMachineInfo, site As Site) As Boolean
                        Dim isSeedTime = _LastMeterData.LastUpdatedTime = #1/1/1900#
                        If isSeedTime Then
                            Return False
                        End If
                        If amresult.WasSplit AndAlso Not amresult.HasFundsout Then
                            Return True
                        End If
                        If _LastMeterData.LastUpdatedTime.AddMinutes(50) < amresult.UpdateTime Then
                            Return True
                        End If
                        Dim bshouldrestartDomedata As Boolean = False
                        ' A balance above UpperDormancyThreshold times 100 never restarts at this
                        ' stage, whatever the idle time.
                        If _LastMeterData.Cashable > cfg.UpperDormancyThreshold * 100 Then
                            Return bshouldrestartDomedata
                        End If
                        ' The timeout depends on the current cashable balance. Nothing restarts
                        ' until the result's UpdateTime is past that many seconds after the last
                        ' update.
                        Dim timeout = cfg.Gettimeoutseconds(_LastMeterData.Cashable)
                        If _LastMeterData.LastUpdatedTime.AddSeconds(timeout) < amresult.UpdateTime Then
                            ' Past the timeout, a gap of more than 20 minutes restarts. Within 20
                            ' minutes, a zero balance also restarts.
                            If amresult.UpdateTime > _LastMeterData.LastUpdatedTime.AddMinutes(20) Then
                                bshouldrestartDomedata = True
                            Else
                                If _LastMeterData.Cashable = 0 Then
                                    bshouldrestartDomedata = True
                                Else
                                    ' This checks whether the balance reconciles. A last cashable
                                    ' of 1000, wins of 200 and turnover of 300 should leave 900. A
                                    ' result of 900 reconciles and restarts only if funds went out
                                    ' earlier or funds came in now. A result of 850 does not
                                    ' reconcile and restarts.
                                    If (_LastMeterData.Cashable + amresult.GameAndSAPWon - amresult.Turnover = amresult.Cashable) Then
                                        If _LastMeterData.ReallyHadfundsOut Then
                                            Dim u = _LastMeterData.HadFundsOut
                                            Dim lo = _LastMeterData.LastNetFundsOut
                                            bshouldrestartDomedata = True
                                        Else
                                            If amresult.Hasfundsin Then
                                                bshouldrestartDomedata = True
                                            End If
                                        End If
                                    Else
                                        bshouldrestartDomedata = True
                                    End If
                                End If
                            End If

                        End If
                        Return bshouldrestartDomedata
                    End Function

                    ''' <summary>
                    ''' Persists only ReadTime. Does nothing when no snapshot exists.
                    ''' </summary>
                    Public Sub SaveLastReadTime(adl As MeterdataLogic)
                        If Not _LastMeterData Is Nothing Then
                            _LastMeterData.ReadTime = adl.ReadTimeDate
                            AALastMeterData.DB.SaveOneproperty(_LastMeterData, AALastMeterData.Prop.ReadTime)
                        End If
                    End Sub
                    ''' <summary>
                    ''' A null diffs means GetDiffs found no snapshot, so a fresh snapshot is built
                    ''' from this newest reading before the values are set and saved.
                    ''' </summary>
                    Public Sub SetValsSave(adl As MeterdataLogic, diffs As MeterdataLogic.Differences, bfirsttime As Boolean, amc As AMC)
                        ' adl is the newest adl
                        If _LastMeterData Is Nothing Or diffs Is Nothing Then
                            _LastMeterData = New LastMeterdataLogic(adl)
                        End If
                        _LastMeterData.SetValsSave(adl, bfirsttime, amc)
                    End Sub
                    ''' <summary>
                    ''' Returns Nothing when there is no snapshot yet. bwasarestart is only ever set
                    ''' to True, so the caller must start it as False. A restart is flagged when the
                    ''' diffs fail DiffsAreOk but are all non-negative, or all negative with a
                    ''' nonzero new GamesPlayed. The diffs are also stored on newadl for IsGPOK and
                    ''' the result builders.
                    ''' </summary>
                    Public Function GetDiffs(newadl As MeterdataLogic, ByRef bwasarestart As Boolean) As MeterdataLogic.Differences
                        If _LastMeterData Is Nothing Then
                            Return Nothing
                        End If
                        Dim diffsref = New MeterdataLogic.Differences(newadl, _LastMeterData)
                        If Not diffsref.DiffsAreOk Then
                            If diffsref.AllDiffsAreNonnegative Then
                                bwasarestart = True
                            Else
                                ' Handles situation of egm's that reset and happen to have the same values again
                                If newadl.GamesPlayed <> 0 Then
                                    If diffsref.AllDiffsareNegative Then
                                        bwasarestart = True
                                    End If
                                End If

                            End If
                        End If
                        newadl.Diffs = diffsref
                        Return diffsref
                    End Function
                    ''' <summary>
                    ''' Needs Diffs already set on adl, by GetDiffs or GetRawDiffs, and returns
                    ''' without saving otherwise. Creates the reset snapshot if it is missing, then
                    ''' copies the last snapshot and adl into it.
                    ''' </summary>
                    Public Sub SetAllResetValueesSave(adl As MeterdataLogic)
                        If adl.Diffs Is Nothing Then
                            Exit Sub
                        End If
                        If _lastReset Is Nothing Then
                            _lastReset = New ResetMeterData
                            _lastReset.EGM_ID = _parent._parent.EGM_ID
                        End If
                        _lastReset.SetAllvaluesSave(_LastMeterData, adl)
                    End Sub

                    ''' <summary>
                    ''' Counter values since the last reset, each being the last snapshot minus the
                    ''' reset snapshot; for example, 1200 games against 1000 at reset gives 200.
                    ''' Cashable and UpdateTime are taken from the last snapshot as they are, not
                    ''' subtracted.
                    ''' </summary>
                    Class ResetDiffs
                        Dim _StoredLastmetedData As LastMeterdataLogic
                        Public GamesPlayed As Long
                        Public Credit_Cash As Long
                        Public Credit_Electronic As Long
                        Public Debit_Non_Electronic As Long
                        Public Debit_Electronic As Long
                        Public HandpayAndVoucher As Long
                        Public Turnover As Long
                        Public GameAndSAPWon As Long
                        Public Cashable As Long
                        Public Timediff As TimeSpan = TimeSpan.Zero
                        Public UpdateTime As Date = #1/1/1900#
                        Sub New(lastmd As LastMeterdataLogic, resmd As ResetMeterData)
                            GamesPlayed = lastmd.GamesPlayed - resmd.GamesPlayed
                            Credit_Cash = lastmd.Credit_Cash - resmd.Credit_Cash
                            Credit_Electronic = lastmd.Credit_Electronic - resmd.Credit_Electronic
                            Debit_Non_Electronic = lastmd.Debit_Non_Electronic - resmd.Debit_Non_Electronic
                            Debit_Electronic = lastmd.Debit_Electronic - resmd.Debit_Electronic
                            HandpayAndVoucher = lastmd.HandpayAndVoucher - resmd.HandpayAndVoucher
                            Turnover = lastmd.Turnover - resmd.Turnover
                            GameAndSAPWon = lastmd.GameAndSAPWon - resmd.GameAndSAPWon
                            Cashable = lastmd.Cashable
                            Timediff = lastmd.ReadTime - resmd.ReadTime
                            UpdateTime = lastmd.UpdateTime
                        End Sub

                        ''' <summary>
                        ''' True when all eight counter differences are zero or more. Cashable and
                        ''' Timediff are not checked.
                        ''' </summary>
                        Function HasallPositiveDiffs() As Boolean
                            If GamesPlayed >= 0 And Credit_Cash >= 0 And Credit_Electronic >= 0 And
                                    Debit_Non_Electronic >= 0 And Debit_Electronic >= 0 And
                                    HandpayAndVoucher >= 0 And Turnover >= 0 And
                                    GameAndSAPWon >= 0 Then
                                Return True
                            End If
                            Return False
                        End Function

                    End Class
                End Class

                Partial Class MeterdataLogic
                    Inherits MeterDataBase
                    Implements NMPApp.ICsvMessagewithsiteid
                    ''' <summary>
                    ''' Stays Nothing until GetRawDiffs or LastValuesHolder.GetDiffs sets it. The
                    ''' properties below fall back to fixed defaults in that case.
                    ''' </summary>
                    Public Diffs As Differences
                    Public Sub GetRawDiffs(adl As MeterdataLogic)
                        Diffs = New Differences(Me, adl)
                    End Sub
                    Public Sub GetRawDiffs(lastmeter As LastMeterdataLogic)
                        Diffs = New Differences(Me, lastmeter)
                    End Sub
                    ''' <summary>
                    ''' With no diffs, games played counts as OK.
                    ''' </summary>
                    Public ReadOnly Property IsGPOK As Boolean
                        Get
                            If Diffs IsNot Nothing Then Return Diffs.IsGPOK
                            Return True
                        End Get
                    End Property

                    ''' <summary>
                    ''' With no diffs, there is no positive change.
                    ''' </summary>
                    Public ReadOnly Property HaspositiveChange As Boolean
                        Get
                            If Diffs IsNot Nothing Then Return Diffs.HasPositiveChange
                            Return False
                        End Get
                    End Property
                    ''' <summary>
                    ''' The stage methods forward to ci when it is set and are silent no-ops
                    ''' otherwise.
                    ''' </summary>
                    Public Sub AddStage(stage As String)
                        If ci IsNot Nothing Then
                            ci.AddStage(stage)
                        End If
                    End Sub
                    Public Sub SetStageComplete()
                        If ci IsNot Nothing Then
                            ci.SetStageComplete()
                        End If
                    End Sub

                    ''' <summary>
                    ''' Takes the other reading's ci value, so later stage calls on this reading go
                    ''' to the same completion data.
                    ''' </summary>
                    Public Sub CopyCompletiondata(mdl As MeterdataLogic)
                        ci = mdl.ci
                    End Sub
                    Friend Sub SetCompletionData(completiondata As ServerSocket.BuffWithTimeout.CompletionData)
                        ci = completiondata
                    End Sub

                    Friend Sub SetWorkingtimeStart(dataType As ServerSocket.BuffWithTimeout.CompletionData.DataType)
                        If ci IsNot Nothing Then
                            ci.SetWorkingtimeStart(dataType)
                        End If
                    End Sub

                    Public ReadOnly Property SummaryData As String
                        Get
                            Return "Site_ID " & Site_ID & " egm_ID " & EgmPk & " venueid " & VenueId & " egmElectronicId " & egmElectronicId _
                                & " GamesPlayed " & GamesPlayed
                        End Get
                    End Property

                    ''' <summary>
                    ''' A Cashable of -1 marks a reading as unusable. The result builders reject a
                    ''' last snapshot carrying the same value.
                    ''' </summary>
                    Public ReadOnly Property Isok As Boolean
                        Get
                            Return Cashable <> -1
                        End Get
                    End Property


                    ''' <summary>
                    ''' Builds the result from the stored Diffs, so GetDiffs or GetRawDiffs must
                    ''' have run first, or currentdiffs is Nothing at the first copy. The
                    ''' debit-electronic diff becomes ElectronicFundsIn. Cashable is the current
                    ''' balance, not a difference. PreviousUpdateTime comes from the snapshot's
                    ''' LastUpdatedTime.
                    ''' </summary>
                    Public Function GetResultFromcurentDiffs(lastmeter As LastMeterdataLogic) As AMC
                        Dim md = ToAMC()

                        If lastmeter Is Nothing Then
                            Return Nothing
                        ElseIf lastmeter.Cashable = -1 Then
                            Return Nothing
                        End If
                        Dim currentdiffs = Diffs
                        md.GamesPlayed = currentdiffs.GamesPlayed
                        md.Credit_Cash = currentdiffs.Credit_Cash
                        md.Credit_Electronic = currentdiffs.Credit_Electronic
                        md.Debit_Non_Electronic = currentdiffs.Debit_Non_Electronic
                        md.ElectronicFundsIn = currentdiffs.Debit_Electronic
                        md.HandpayAndVoucher = currentdiffs.HandpayAndVoucher
                        md.Turnover = currentdiffs.Turnover
                        md.GameAndSAPWon = currentdiffs.GameAndSAPWon

                        md.Cashable = Cashable
                        md.Site_ID = Site_ID
                        md.EGM_ID = EgmPk
                        md.UpdateTime = UpdateTime
                        md.ReadTime = Now
                        md.PreviousUpdateTime = lastmeter.LastUpdatedTime
                        md.DailyCount = AACurrentMeterData.GetDailyCountInc
                        ' Runs after every counter is filled in, since it derives the funds-out
                        ' state from them.
                        md.Setfundsout()
                        Return md
                    End Function
                    ''' <summary>
                    ''' Computes each difference directly against the snapshot instead of reading
                    ''' Diffs; for example, 1500 games played now against 1450 in the snapshot gives
                    ''' 50. Unlike GetResultFromcurentDiffs, PreviousUpdateTime here is the
                    ''' snapshot's UpdateTime.
                    ''' </summary>
                    Public Function GetResultDiffs(lastmeter As LastMeterdataLogic) As AMC
                        Dim md = ToAMC()

                        If lastmeter Is Nothing Then
                            Return Nothing
                        ElseIf lastmeter.Cashable = -1 Then
                            Return Nothing
                        End If
                        With lastmeter
                            md.GamesPlayed = GamesPlayed - .GamesPlayed
                            md.Credit_Cash = Credit_Cash - .Credit_Cash
                            md.Credit_Electronic = Credit_Electronic - .Credit_Electronic
                            md.Debit_Non_Electronic = Debit_Non_Electronic - .Debit_Non_Electronic
                            md.ElectronicFundsIn = Debit_Electronic - .Debit_Electronic
                            md.HandpayAndVoucher = HandpayAndVoucher - .HandpayAndVoucher
                            md.Turnover = Turnover - .Turnover
                            md.GameAndSAPWon = GameAndSAPWon - .GameAndSAPWon
                            md.Cashable = Cashable
                            md.Site_ID = Site_ID
                            md.EGM_ID = EgmPk
                            md.UpdateTime = UpdateTime
                            md.ReadTime = Now
                            md.PreviousUpdateTime = .UpdateTime
                            md.DailyCount = AACurrentMeterData.GetDailyCountInc
                            md.Setfundsout()
                        End With
                        Return md
                    End Function

                    ''' <summary>
                    ''' Adds cash credits, electronic credits and handpay-and-voucher into one
                    ''' total.
                    ''' </summary>
                    Public ReadOnly Property TotalcreditFunds As Long
                        Get
                            Return Credit_Cash + Credit_Electronic + HandpayAndVoucher
                        End Get
                    End Property
                End Class
            End Class

        End Class

    End Class
End Class
