' Links member card in/out events to meter readings and temporary member sessions, keeps each
' machine's latest cumulative meter totals, and presents a funds-out session as player-alert
' information. EbetCardCreator walks recent card events: it either reuses the reading already
' linked to a repeated movement, or builds and saves a new reading and hands it to the session
' handler. It then records the chosen key on the card and parents the reading to the machine's
' PMMachineInfo. LastMeterdataLogic adds incoming deltas to stored totals, judges dormancy from
' configured timeouts and thresholds, and saves new totals. FundsOutSessionHolder derives alert
' values such as funds in and loss percentage from the linked session, or from the session's raw
' readings when there is none.
Imports CR
Imports CR.CodeTimer
Imports CR.ExtendIt
Imports CR.Logging
Imports CR.ThreadClasses
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp
Imports NMPApp.Ebet
Imports NMPApp.Misc
Imports NMPApp.NMPMatrix
Imports NMPApp.Reg
Imports SQLLib
Imports SQLLib.Serv.Init
Imports SQLLib.SQLTsk
Imports SULogic
Imports SULogic.FileClient
Imports System.Collections.Concurrent
Imports UpgraderApp
Imports UpgraderApp.CR
Imports UpgraderApp.Registration

Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements IWinServFunctions
    Implements IGrandParent
    Implements IRegGrandparent

    ' <---------------------------------------------->
    ' <-----------All Live Machine Info Data Prop().

    Partial Class PMMachineInfoHandler
        Inherits LoggingClass
        Partial Class EGMHolder
            Partial Class ADLHolder

                Partial Class EbetCardCreator


                    ''' <summary>
                    ''' Processes each recent card event that has not yet been updated and stores
                    ''' the linked key in its MeterData_ID. A repeated movement (out after out, or
                    ''' in after in) reuses the earlier link and ends the whole run. Otherwise a
                    ''' temp meter reading is built from the card, saved, offered to the session
                    ''' handler and linked.
                    ''' </summary>
                    Public Shared Sub CreateCardUpdateMembersessions()
                        ' Breadcrumb text appended to the logged exception message, showing how
                        ' far the last card got before a failure.
                        Dim slocation = ""
                        Try
                            ' The current date from SI.GetDate bounds the query, and only the
                            ' dictionary's values are iterated, so its keys play no part here.
                            Dim recentCards = DAL.OBJ.EbetCardData.DB.GetallRecentNotUpdated(Of EbetCardLogic)(SI.GetDate)
                            For Each cardData As EbetCardLogic In recentCards.Values
                                Dim holdr = SI._PMMachineInfoHandler.GetHolder(cardData.EGM_ID)
                                ' Cards for machines without a holder are skipped and left without
                                ' a MeterData_ID.
                                If holdr Is Nothing Then Continue For
                                slocation = "gets here"
                                Dim egm = holdr.egm
                                ' For an out movement, the movement last actioned on the same
                                ' machine decides whether this is a duplicate.
                                If cardData.WasanOutMovement Then
                                    Dim lastmovement = DAL.OBJ.EbetCardData.DB.GetLastMovementActionedOnMachine(Of EbetCardLogic)(SI.GetDate, egm.PrimaryKey)
                                    If lastmovement IsNot Nothing AndAlso lastmovement.WasanOutMovement Then
                                        cardData.MeterData_ID = lastmovement.MeterData_ID
                                        cardData.SaveoneProperty(DAL.OBJ.EbetCardData.Prop.MeterData_ID)
                                        ' Exit For leaves the loop, so any cards after this one
                                        ' wait for a later call.
                                        Exit For
                                    Else
                                        ' No duplicate card was found, so the temp session store
                                        ' is checked for a movement on this machine from 30
                                        ' minutes before the card's event time; with an event at
                                        ' 10:40 the search starts at 10:10.
                                        Dim tms = DAL.Serv.TempMemberSessionSv.Inst.GetLastMovement(Of AllTempMemberSessionhandler.SiteTempsessionHandler.TMSLogic)(egm.PrimaryKey, cardData.EventTime.AddMinutes(-30))
                                        ' Only a member card-out status counts as the matching
                                        ' session, and the card is then linked to that session's
                                        ' primary key.
                                        If tms IsNot Nothing AndAlso tms.MovementStatus = CardInOutStatus.MemberCardOut Then
                                            cardData.MeterData_ID = tms.PrimaryKey
                                            cardData.SaveoneProperty(DAL.OBJ.EbetCardData.Prop.MeterData_ID)
                                            Exit For
                                        End If
                                    End If
                                ElseIf cardData.WasanInMovement Then
                                    ' For an in movement a second in on the same machine is
                                    ' treated as a repeat and shares the previous link; when there
                                    ' is no repeat the card goes on to build a reading.
                                    Dim lastmovement = DAL.OBJ.EbetCardData.DB.GetLastMovementActionedOnMachine(Of EbetCardLogic)(SI.GetDate, egm.PrimaryKey)
                                    If lastmovement IsNot Nothing AndAlso lastmovement.WasanInMovement Then
                                        SI.LogInDebug2("found two ebetcarddata in movements in a row")
                                        cardData.MeterData_ID = lastmovement.MeterData_ID
                                        cardData.SaveoneProperty(DAL.OBJ.EbetCardData.Prop.MeterData_ID)

                                        Exit For
                                    End If
                                End If
                                slocation = "gets here too"
                                ' Builds the temp meter data for this card against the holder's
                                ' EGM; a card that yields nothing is skipped without a
                                ' MeterData_ID.
                                Dim emd As Overriders.Temp.TMD = cardData.GetMd(egm)
                                If emd Is Nothing Then
                                    Continue For
                                End If
                                ' The reading is saved before it goes to AddMovement, so it is
                                ' stored whether or not a session is returned.
                                emd.SaveMe()
                                Dim ttms = SI._AllTempMemberSessionhandler.AddMovement(emd, egm.Site_ID)
                                ' A returned session takes priority as the link; when none is
                                ' returned, the card points at the saved reading's own key
                                ' instead.
                                If ttms IsNot Nothing Then
                                    cardData.MeterData_ID = ttms.PrimaryKey
                                    cardData.SaveoneProperty(DAL.OBJ.EbetCardData.Prop.MeterData_ID)
                                Else
                                    cardData.MeterData_ID = emd.PrimaryKey
                                    cardData.SaveoneProperty(DAL.OBJ.EbetCardData.Prop.MeterData_ID)
                                End If
                                slocation = "gets here maybe"
                                Dim pms = holdr._PMS
                                ' Without a PMMachineInfo on the holder, the card keeps its link
                                ' but the reading gets no member parent.
                                If pms Is Nothing Then Continue For
                                emd.SetPmMemberParent(pms)

                                ' Both parent properties are saved one at a time, after
                                ' SetPmMemberParent has updated pms from the reading.
                                PMMachineInfoSv.Inst.SaveObjectOneProperty(pms, DAL.OBJ.PMMachineInfo.Prop.TempMemData_Parent)
                                PMMachineInfoSv.Inst.SaveObjectOneProperty(pms, DAL.OBJ.PMMachineInfo.Prop.MemberData_Parent)

                            Next
                        Catch ex As Exception
                            ' Any exception ends the run for all remaining cards and is logged
                            ' with the last breadcrumb.
                            SI.LogException("CreateCardUpdateMembersessions " & slocation, ex)
                        End Try
                    End Sub
                    ''' <summary>
                    ''' For tst purposes only to simulate the ebogicxml
                    ''' </summary>
                    Public Shared Sub CreateTest(amc As AMC)
                        ' Builds simulated card events from one AMC reading: an in event when
                        ' funds came in with no out activity, and an out event whose type follows
                        ' from the out meters.
                        Dim egm = SI.GetEGM(amc.EGM_ID)
                        ' Or does not short-circuit, so every meter is read. Example:
                        ' ElectronicFundsIn 0, Debit_Non_Electronic 20000, HandpayAndVoucher 0,
                        ' Credit_Electronic 0, Cashable 500 passes, giving an in event with
                        ' MVTAmount 200.
                        If (amc.ElectronicFundsIn > 0 Or amc.Debit_Non_Electronic > 15000) AndAlso Not (amc.HandpayAndVoucher > 0 Or amc.Credit_Electronic > 0 Or amc.Cashable = 0) Then
                            Dim tms = DAL.Serv.TempMemberSessionSv.Inst.GetLastMovement(Of AllTempMemberSessionhandler.SiteTempsessionHandler.TMSLogic)(egm.PrimaryKey, amc.UpdateTime.AddMinutes(-30))
                            Dim doits = False
                            ' An in event is created when there is no recent session movement, or
                            ' when the latest one is a card-out, so an open session does not get a
                            ' second in.
                            If tms IsNot Nothing Then
                                If tms.MovementStatus = CardInOutStatus.MemberCardOut Then doits = True
                            Else
                                doits = True
                            End If
                            If doits Then
                                ' Timestamped one minute before the reading so the in event sorts
                                ' ahead of it.
                                Dim dmt = New EbetCardLogic With {.EGM_ID = amc.EGM_ID, .MVTAmount = amc.Debit_Non_Electronic / 100, .CardDataType = SelteToEventTypes.MemberInTrax, .EventTime = amc.UpdateTime.AddMinutes(-1), .Badge = "111111", .MchnLocn = egm.MachineID, .MembName = "Ebet Test"}
                                dmt.SaveMe()
                            End If
                        End If
                        ' Voucher is the default. Handpay wins when HandpayAndVoucher or
                        ' Credit_Electronic is above zero, and a zero-balance out applies only
                        ' when Cashable is 0 and neither is.
                        Dim createOutType = SelteToEventTypes.CashoutVoucher
                        If amc.HandpayAndVoucher > 0 Or amc.Credit_Electronic > 0 Then
                            createOutType = SelteToEventTypes.CashoutHandpay
                        ElseIf amc.Cashable = 0 Then
                            createOutType = SelteToEventTypes.CashoutZeroBal
                        End If
                        ' The voucher case creates no out event; the other two are created only
                        ' while the latest session movement is card-in-only.
                        If createOutType <> SelteToEventTypes.CashoutVoucher Then
                            Dim tms = DAL.Serv.TempMemberSessionSv.Inst.GetLastMovement(Of AllTempMemberSessionhandler.SiteTempsessionHandler.TMSLogic)(egm.PrimaryKey, amc.UpdateTime.AddMinutes(-30))
                            If tms IsNot Nothing AndAlso tms.MovementStatus = CardInOutStatus.Card_In_Only Then
                                Creatnewebetout(amc, createOutType, egm)
                            End If
                        End If
                    End Sub
                    ''' <summary>
                    ''' Saves one simulated out event of the given type, with MVTAmount equal to
                    ''' HandpayAndVoucher divided by 100 and a time 30 seconds before the reading.
                    ''' </summary>
                    Private Shared Sub Creatnewebetout(amc As AMC, ceventtype As SelteToEventTypes, egm As EGM)
                        Dim emd = New EbetCardLogic With {.EGM_ID = amc.EGM_ID, .MVTAmount = amc.HandpayAndVoucher / 100, .CardDataType = ceventtype, .EventTime = amc.UpdateTime.AddSeconds(-30), .Badge = "111111", .MchnLocn = egm.MachineID, .MembName = "Ebet Test"}
                        emd.SaveMe()
                    End Sub
                    ''' <summary>
                    ''' Loads every direct temp member session, applies RemoveNonLetters to each
                    ''' member name, and saves only the names that change, one property at a time.
                    ''' </summary>
                    Public Shared Sub FixmemberNames()
                        Dim tmmsd = TempMemSessDirectSv.Inst.Getall
                        For Each tmms In tmmsd
                            Dim reformedname = tmms.MemberName.RemoveNonLetters
                            If reformedname <> tmms.MemberName Then
                                tmms.MemberName = reformedname
                                TempMemSessDirectSv.Inst.SaveObjectOneProperty(tmms, TempMemSessDirect.Prop.MemberName)
                            End If
                        Next
                    End Sub
                End Class

                ''' <summary>
                ''' This class holds the most recent meterdata for the machine
                ''' </summary>
                ''' <remarks></remarks>
                Class LastMeterdataLogic
                    Inherits DAL.OBJ.AALastMeterData

#Region "Methods"

                    ''' <summary>
                    ''' Run dates set by SetLRuntimeDiffs and cleared by SetValsSave, so
                    ''' GetLastRunDates returns Nothing after a save until they are set again.
                    ''' </summary>
                    Private _rd As Rundates
                    ''' <summary>
                    ''' Set to True by every SetValsSave call, even when it exits early on a null
                    ''' reading.
                    ''' </summary>
                    Private _Valuesweresaved As Boolean = False
                    ''' <summary>
                    ''' True when the last save recorded a positive net funds out or set
                    ''' HadFundsOut; both values come from SetValsSave.
                    ''' </summary>
                    Friend Function ReallyHadfundsOut() As Boolean
                        If LastNetFundsOut > 0 Then Return True
                        If HadFundsOut Then Return True
                        Return False
                    End Function
                    ''' <summary>
                    ''' Shared by all instances: holds the EGM_ID of the most recent save whose
                    ''' non-split AMC had funds out.
                    ''' </summary>
                    Shared _lastfuegmid As Integer
                    Public Sub SetLRuntimeDiffs(rd As Rundates)
                        _rd = rd
                    End Sub
                    Friend Function GetLastRunDates() As Rundates
                        Return _rd
                    End Function
                    ''' <summary>
                    ''' Adds an already adjusted reading's deltas to the stored totals. Example:
                    ''' stored Turnover 1000 plus delta 250 gives 1250. Debit_Electronic takes
                    ''' ElectronicFundsIn and Cashable adds Netdiff, while the times are copied from
                    ''' the AMC.
                    ''' </summary>
                    Public Function GetIncrementedvalues(ajustedDownamc As ADLHolder.AMC) As MeterdataLogic
                        Dim ladl = New ADLHolder.MeterdataLogic
                        ladl.Credit_Cash = Me.Credit_Cash + ajustedDownamc.Credit_Cash
                        ladl.HandpayAndVoucher = Me.HandpayAndVoucher + ajustedDownamc.HandpayAndVoucher
                        ladl.Credit_Electronic = Me.Credit_Electronic + ajustedDownamc.Credit_Electronic
                        ladl.GamesPlayed = Me.GamesPlayed + ajustedDownamc.GamesPlayed
                        ladl.Debit_Non_Electronic = Me.Debit_Non_Electronic + ajustedDownamc.Debit_Non_Electronic
                        ladl.Debit_Electronic = Me.Debit_Electronic + ajustedDownamc.ElectronicFundsIn
                        ladl.Turnover = Me.Turnover + ajustedDownamc.Turnover
                        ladl.GameAndSAPWon = Me.GameAndSAPWon + ajustedDownamc.GameAndSAPWon
                        ladl.Cashable = Me.Cashable + ajustedDownamc.Netdiff
                        ladl.UpdateTime = ajustedDownamc.UpdateTime
                        ladl.ReadTimeDate = ajustedDownamc.ReadTime
                        Return ladl
                    End Function
#Region "Constructors"
                    ''' <summary>
                    ''' Empty constructor used by Cloneme's object initializer.
                    ''' </summary>
                    Public Sub New()
                    End Sub
                    ''' <summary>
                    ''' This is to create a lastmeterdata obeject from an ADL Object
                    ''' </summary>
                    ''' <param name="adl"></param>
                    ''' <remarks></remarks>
                    Public Sub New(adl As MeterdataLogic)
                        ' Copies the reading's counters field by field, takes EGM_ID from EgmPk,
                        ' and stamps ReadTime with the local time of construction rather than the
                        ' reading's time.
                        Cashable = adl.Cashable
                        Credit_Cash = adl.Credit_Cash
                        HandpayAndVoucher = adl.HandpayAndVoucher
                        Turnover = adl.Turnover
                        GamesPlayed = adl.GamesPlayed
                        Debit_Non_Electronic = adl.Debit_Non_Electronic
                        Debit_Electronic = adl.Debit_Electronic
                        Credit_Electronic = adl.Credit_Electronic
                        GameAndSAPWon = adl.GameAndSAPWon
                        UpdateTime = adl.UpdateTime
                        Site_ID = adl.Site_ID
                        EGM_ID = adl.EgmPk
                        ReadTime = Now
                    End Sub

#End Region
                    ''' <summary>
                    ''' Retrieves the difference in the recent amccurrentmeterdata object.
                    ''' </summary>
                    ''' <param name="amc"></param>
                    ''' <param name="egm"></param>
                    ''' <returns></returns>
                    ''' <remarks></remarks>
                    Public Function GetIncrement(amc As DAL.OBJ.AACurrentMeterData, egm As EGM) As MeterdataLogic
                        ' Unlike the counters below, Cashable is taken from the AMC as it is and
                        ' not added to the stored value, because it is a balance and not a running
                        ' total.
                        Dim ladl = New ADLHolder.MeterdataLogic With {.Cashable = amc.Cashable, .GamesPlayed = Me.GamesPlayed + amc.GamesPlayed}

                        ladl.HandpayAndVoucher = Me.HandpayAndVoucher + amc.HandpayAndVoucher
                        ladl.GameAndSAPWon = Me.GameAndSAPWon + amc.GameAndSAPWon
                        ladl.Turnover = Me.Turnover + amc.Turnover
                        ladl.Debit_Electronic = Me.Debit_Electronic + amc.ElectronicFundsIn
                        ladl.Debit_Non_Electronic = Me.Debit_Non_Electronic + amc.Debit_Non_Electronic
                        ' Machine identifiers come from the EGM passed in, not from this record,
                        ' so the result carries that machine's ids.
                        ladl.egmElectronicId = egm.egmElectronicId
                        ladl.Credit_Electronic = Me.Credit_Electronic + amc.Credit_Electronic
                        ladl.VenueId = egm.VenueId
                        ladl.Site_ID = egm.Site_ID
                        ' Both times are set to the AMC's update time.
                        ladl.ReadTimeDate = amc.UpdateTime
                        ladl.UpdateTime = amc.UpdateTime
                        ladl.EgmPk = egm.PrimaryKey
                        Return ladl
                    End Function

                    ''' <summary>
                    ''' Returns the 1900-01-01 empty date when LastUpdatedTime is empty. Otherwise
                    ''' it returns UpdateTime when that is set, falling back to LastUpdatedTime.
                    ''' </summary>
                    Private Function getLastUpdateTime() As DateTime
                        Dim tm = New Date(1900, 1, 1)
                        If LastUpdatedTime <> New Date(1900, 1, 1) Then
                            tm = LastUpdatedTime()
                            If UpdateTime <> New Date(1900, 1, 1) Then
                                tm = UpdateTime()
                            Else
                                Return tm
                            End If
                        End If
                        Return tm
                    End Function
                    ''' <summary>
                    ''' Checks are taken in order: a zero balance against its own timeout, then a
                    ''' balance below the lower threshold, then one below the upper threshold;
                    ''' balances at or above the upper threshold never give dormancy.
                    ''' </summary>
                    Public Function ShouldsetToDormant(cfg As SiteConfigSetting, CurentupdateTime As DateTime) As Boolean
                        Dim lastupdatetime = getLastUpdateTime()
                        ' Example: Cashable 0, last update 10:00:00, ZeroBalanceTimeOutSeconds 120
                        ' and current time 10:02:01 gives True. A zero balance still inside its
                        ' timeout goes on to the lower threshold check.
                        If Me.Cashable = 0 AndAlso lastupdatetime.AddSeconds(cfg.ZeroBalanceTimeOutSeconds) < CurentupdateTime Then
                            Return True
                        End If
                        ' Thresholds are multiplied by 100 before comparing; with
                        ' LowerDormancyThreshold 5, a Cashable of 300 is below 500 and uses
                        ' TimeoutSecsAfterReachingMinBalance.
                        If Me.Cashable < cfg.LowerDormancyThreshold * 100 Then
                            If lastupdatetime.AddSeconds(cfg.TimeoutSecsAfterReachingMinBalance) < CurentupdateTime Then
                                Return True
                            End If
                        ElseIf Me.Cashable < cfg.UpperDormancyThreshold * 100 AndAlso lastupdatetime.AddSeconds(cfg.TotalSecondsBeforeDormant) < CurentupdateTime Then
                            Return True
                        End If
                        Return False
                    End Function
                    ''' <summary>
                    ''' This is used for comparing in order to ascertain whether valid data has been received.
                    ''' </summary>
                    ''' <returns></returns>
                    ''' <remarks></remarks>
                    Public Overrides Function ToString() As String
                        ' Counters only; ids and times are left out, so two readings with equal
                        ' counters give equal strings.
                        Return Valuesdata
                    End Function

                    ReadOnly Property Valuesdata As String
                        Get
                            ' Short labels keep the string compact; each one is followed by its
                            ' counter's value.
                            Return "" &
                                " cash " & Cashable &
                                " cc " & Credit_Cash &
                                " hpv " & HandpayAndVoucher &
                                " tu " & Turnover &
                                " gp " & GamesPlayed &
                                " dne " & Debit_Non_Electronic &
                                " de " & Debit_Electronic &
                                " ce " & Credit_Electronic &
                                " gsw " & GameAndSAPWon
                        End Get
                    End Property

                    Public ReadOnly Property SummaryData As String
                        Get
                            ' Uses ReadTime, the local time of the last save or construction, not
                            ' the meter UpdateTime.
                            Return "Site_ID " & Site_ID & " egm_ID " & EGM_ID & " GamesPlayed " & GamesPlayed & " readTime " & ReadTime.AusLongDate
                        End Get
                    End Property
                    Public Function Cloneme() As LastMeterdataLogic
                        ' Copies the persisted fields only; _rd and _Valuesweresaved keep their
                        ' defaults in the copy.
                        Return New LastMeterdataLogic With {.Cashable = Cashable, .Credit_Cash = Credit_Cash, .HandpayAndVoucher = HandpayAndVoucher, .Turnover = Turnover, .GamesPlayed = GamesPlayed, .Debit_Non_Electronic = Debit_Non_Electronic, .Debit_Electronic = Debit_Electronic, .Credit_Electronic = Credit_Electronic, .GameAndSAPWon = GameAndSAPWon, .UpdateTime = UpdateTime, .LastResetTime = LastResetTime, .Site_ID = Site_ID, .EGM_ID = EGM_ID, .ReadTime = ReadTime, .HadFundsOut = HadFundsOut, .LastNetFundsOut = LastNetFundsOut, .LastUpdatedTime = LastUpdatedTime}
                    End Function
                    ''' <summary>
                    ''' Stores a new reading's totals and saves. A null reading clears _rd and
                    ''' returns without saving. brestartValues is not read here.
                    ''' </summary>
                    Public Sub SetValsSave(adl As MeterdataLogic, brestartValues As Boolean, amc As AMC)
                        _Valuesweresaved = True
                        _rd = Nothing
                        If adl Is Nothing Then Exit Sub
                        With adl
                            If amc IsNot Nothing Then
                                ' Net funds out for this step is the sum of the AMC's cash,
                                ' electronic and handpay/voucher credits; when no AMC is given,
                                ' both funds-out values keep their old values.
                                LastNetFundsOut = amc.Credit_Cash + amc.Credit_Electronic + amc.HandpayAndVoucher
                                If LastNetFundsOut > 0 Then
                                    ' Split AMCs set HadFundsOut but do not update the shared last
                                    ' funds-out machine id.
                                    If amc.WasSplit = False Then _lastfuegmid = EGM_ID
                                    HadFundsOut = True
                                Else
                                    HadFundsOut = False
                                End If
                            End If
                            Cashable = .Cashable
                            Credit_Cash = .Credit_Cash
                            HandpayAndVoucher = .HandpayAndVoucher
                            Turnover = .Turnover
                            ' GamesPlayed is only replaced when the reading says it is valid;
                            ' otherwise the old count is kept.
                            If .IsGPOK Then
                                GamesPlayed = .GamesPlayed
                            End If
                            Debit_Non_Electronic = .Debit_Non_Electronic
                            Debit_Electronic = .Debit_Electronic
                            Credit_Electronic = .Credit_Electronic
                            GameAndSAPWon = .GameAndSAPWon
                            ReadTime = Now
                            ' The update times only move forward, so an older reading still saves
                            ' its counters but does not pull the times back.
                            If LastUpdatedTime < adl.UpdateTime Then
                                LastUpdatedTime = adl.UpdateTime
                                UpdateTime = adl.UpdateTime
                            End If
                        End With
                        ' Calls the base SaveMe directly so the base class's save runs.
                        MyBase.SaveMe()

                    End Sub
                    ''' <summary>
                    ''' Copies the current totals into the given reset record and saves it, stamping
                    ''' LastResetTime with this record's UpdateTime; a null record is ignored.
                    ''' </summary>
                    Public Sub SaveTotlastREset(rm As ResetMeterData)
                        Dim amc As New AMC
                        If rm IsNot Nothing Then
                            rm.GamesPlayed = GamesPlayed
                            rm.Credit_Cash = Credit_Cash
                            rm.Credit_Electronic = Credit_Electronic
                            rm.Debit_Non_Electronic = Debit_Non_Electronic
                            rm.Debit_Electronic = Debit_Electronic
                            rm.HandpayAndVoucher = HandpayAndVoucher
                            rm.Turnover = Turnover
                            rm.GameAndSAPWon = GameAndSAPWon
                            rm.UpdateTime = UpdateTime
                            rm.LastResetTime = UpdateTime
                            rm.SaveMe()
                        End If
                    End Sub

#End Region


                    ''' <summary>
                    ''' Holds a reset decision; both public fields start at DoNotReset, so a new
                    ''' instance means no reset until a caller changes them.
                    ''' </summary>
                    Public Class ResetStatus
                        Enum DormancyType
                            DoNotSetDormant
                            DormantBeforeAdd
                            DormantAfterAdd
                        End Enum
                        Public lo As ShoulsResetorNot = ShoulsResetorNot.DoNotReset
                        Public Reset_Type As ResetReason = ResetReason.DoNotReset
                        Enum ShoulsResetorNot
                            DoNotReset
                            ShouldReset
                        End Enum
                        ''' <summary>
                        ''' CashableZeroTimeOut is an alias with the same value 3. The explicit 5
                        ''' skips 4, and the members after it take 6, 7 and 8, so putting members
                        ''' before an explicit value would shift the implicit values that come after
                        ''' it.
                        ''' </summary>
                        Enum ResetReason
                            DoNotReset
                            LastUpdatedTimeEmptydateDoNotReset
                            HadFundsOutCashableZero
                            CashableZeroTimeOutSecondsZero
                            CashableZeroTimeOut = CashableZeroTimeOutSecondsZero
                            CashableLessThanLowerDormancyThreshold = 5
                            CashableLessThanUpperDormancyThreshold
                            CashableLessThanLowerDormancyThresholdTicketin
                            CardInFound
                        End Enum
                    End Class

                End Class


                Partial Public Class FundsOutSessionHolder
                    Implements OutputConnectionHandler2.IPlayerAlertInfo
                    Implements CR.IUniqueIDObject
                    Implements IAlertSourceType

                    ''' <summary>
                    ''' The funds-out reading this holder was built from; its Session_ID and
                    ''' MemberSession_ID choose the data loaded below.
                    ''' </summary>
                    Friend amcFundsout As AMC
                    Private _egm As EGM
                    ''' <summary>
                    ''' Every AMC of the funds-out reading's session, used to add up funds in when
                    ''' there is no member session.
                    ''' </summary>
                    Private _Dict As Dictionary(Of Object, AMC)
                    ''' <summary>
                    ''' Direct temp member session, loaded only when the reading has a nonzero
                    ''' MemberSession_ID; when it is Nothing, the member properties fall back to
                    ''' defaults.
                    ''' </summary>
                    Private _tms As TempMemSessDirect
                    Private _jobj As Object

                    Public Sub New(amcFundsout As AMC, egm As EGM)
                        Me.amcFundsout = amcFundsout
                        _egm = egm
                        ' Site_ID comes from the EGM passed in, so a null egm fails here.
                        Me.Site_ID = _egm.Site_ID
                        _Dict = AACurrentMeterData.DB.GetbySession(Of AMC)(amcFundsout.Session_ID)
                        If _Dict Is Nothing Then _Dict = AACurrentMeterData.DB.GetbySession(Of AMC)(amcFundsout.Session_ID)
                        Dim timeoffset_to = SI.GetTimeDiffByEGM(egm.PrimaryKey)
                        Dim fulupttime = FirstUpdateTime.AddSeconds(-timeoffset_to - 30)
                        Dim calcmintime = amcFundsout.UpdateTime.AddSeconds(-timeoffset_to + 30)
                        If amcFundsout.MemberSession_ID <> 0 Then
                            _tms = TempMemSessDirectSv.Inst.GetOneByPk(amcFundsout.MemberSession_ID)
                        End If
                    End Sub
                    ''' <summary>
                    ''' Returns 0 and an empty alert name while psad is Nothing.
                    ''' </summary>
                    ReadOnly Property NotificationID As Integer Implements OutputConnectionHandler2.IPlayerAlertInfo.NotificationID
                        Get
                            If psad IsNot Nothing Then
                                Return psad.Notification_ID
                            End If
                            Return 0
                        End Get
                    End Property
                    ReadOnly Property AlertName As String Implements OutputConnectionHandler2.IPlayerAlertInfo.AlertName
                        Get
                            If psad IsNot Nothing Then
                                Return psad.AlertName
                            End If
                            Return ""
                        End Get
                    End Property
                    ''' <summary>
                    ''' The EGM-derived string properties return an empty string when no EGM is
                    ''' held.
                    ''' </summary>
                    ReadOnly Property VenueId() As String
                        Get
                            If _egm IsNot Nothing Then
                                Return _egm.VenueId
                            End If
                            Return ""
                        End Get
                    End Property
                    ReadOnly Property GMID() As String
                        Get
                            If _egm IsNot Nothing Then
                                Return _egm.egmElectronicId
                            End If
                            Return ""
                        End Get
                    End Property
                    ReadOnly Property MachineId() As String
                        Get
                            If _egm IsNot Nothing Then
                                Return _egm.MachineID
                            End If
                            Return ""
                        End Get
                    End Property
                    ''' <summary>
                    ''' Keeps only email users who take player tracking alerts and pass both the
                    ''' alert filter (via psad.PSAlertPk) and the site filter, so psad and _egm must
                    ''' be set.
                    ''' </summary>
                    Public Function GetEmailUsers() As List(Of AnUser) Implements OutputConnectionHandler2.IPlayerAlertInfo.GetEmailUsers
                        Dim users = New List(Of AnUser)
                        For Each luser In AnUserSv.Inst.GetEmailUsers
                            If luser.ReceivePlayerTraxAlerts AndAlso luser.PassPlayerFilter(psad.PSAlertPk) AndAlso luser.PassSiteFilter(_egm.Site_ID) Then
                                users.Add(luser)
                            End If
                        Next
                        Return users
                    End Function

#Region "member info"

                    Public ReadOnly Property MemberInfo() As NMPApp.IMemberInfo Implements OutputConnectionHandler2.IPlayerAlertInfo.MemberInfo
                        Get
                            Return _tms
                        End Get
                    End Property
                    ''' <summary>
                    ''' Uses the member session's turnover minus wins when one is linked, otherwise
                    ''' this holder's own Turnover and GameAndSAPWon.
                    ''' </summary>
                    ReadOnly Property NetLoss() As Long
                        Get
                            If _tms Is Nothing Then
                                Return Me.Turnover - Me.GameAndSAPWon
                            End If
                            Return _tms.Turnover - _tms.GameAndSAPWon
                        End Get
                    End Property
                    ''' <summary>
                    ''' A nonzero Fundsin counts as True. Example: NetLoss 300, Fundsin 200 gives
                    ''' 1.5, which is returned as 1. NetLoss 400 gives 2, which is above 1.5 and
                    ''' returns 0. No funds in returns 1.
                    ''' </summary>
                    ReadOnly Property LossPercentage() As Single
                        Get
                            If Fundsin Then
                                Dim tl = CSng(NetLoss() / Fundsin)
                                If tl > 1.5 Then Return 0
                                If tl > 1 Then Return 1
                                Return tl
                            End If
                            Return 1
                        End Get
                    End Property
                    ReadOnly Property MemberId As String Implements OutputConnectionHandler2.IPlayerAlertInfo.MemberId
                        Get
                            If _tms IsNot Nothing Then
                                Return _tms.MemberId
                            End If
                            Return ""
                        End Get
                    End Property
                    ReadOnly Property MemberName() As String
                        Get
                            If _tms IsNot Nothing Then
                                Return _tms.MemberName
                            End If
                            Return ""
                        End Get
                    End Property
                    ''' <summary>
                    ''' With a member session the session's total is used; without one the
                    ''' TotalFundsIn of every reading in the session dictionary is added up.
                    ''' </summary>
                    ReadOnly Property Fundsin() As Long
                        Get
                            Dim fi As Long
                            If _tms Is Nothing Then
                                For Each ft In _Dict.Values
                                    fi += ft.TotalFundsIn
                                Next
                            Else
                                fi = _tms.TotaFundsIn
                            End If
                            Return fi
                        End Get
                    End Property
                    ReadOnly Property CardInTime() As DateTime?
                        Get
                            If _tms IsNot Nothing Then
                                Return _tms.CardTimeStart
                            End If
                            ' Nothing here means no member session is linked, not a missing card
                            ' time.
                            Return Nothing
                        End Get
                    End Property
                    ReadOnly Property MinutesPlaying() As Long
                        Get
                            ' TotalMinutes is a Double, so the implicit Long conversion rounds;
                            ' 2.6 minutes gives 3.
                            Return TimeAtMachine.TotalMinutes
                        End Get
                    End Property
#End Region

                End Class

            End Class
        End Class
    End Class



End Class
