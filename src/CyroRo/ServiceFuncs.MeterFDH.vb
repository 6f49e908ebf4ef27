' Turns incoming meter, jackpot and desired-config CSV messages for one machine into stored
' values, session records and output notifications. Each handler derived from GetAdFDH builds its
' updater tree through GetAddUpdaters, and its AddMessage wraps the message in an Updateinfo and
' passes it to every updater in _lstAddupdater. MeterFDH.AddMessage runs a fixed sequence: peek at
' all updaters, ask Dormancy2 whether the counters were reset, roll back and restart the session
' if so, apply all updates, then save last data, watch data, card allocation and machine info.
' MemberMultiSessions keeps a chain of Inout records for card-in/card-out periods, and the watch
' data saved by MeterFDH is fed to it so that funds and alerts are tied to the open member
' session.
Imports CR.Logging
Imports SyncSharp
Imports SyncSharp.Flux
Imports SULogic
Imports UpgraderApp
Imports CR.Mail.Send
Imports UpgradeLogic.UpgradeChecker
Imports NMP.Logic
Imports TCom
Imports TCom.NMPStatusMessageHandler
Imports NMPCommon.NMPDAL.Logic
Imports NMPCommon.TCPMessageHandling
Imports NMP.Logic.ResendMessageClass
Imports SQLLib
Imports System.Threading.SynchronizationContext

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements UpgraderApp.Registration.IRegGrandparent
    Implements SULogic.FileClient.IGrandParent

    Partial Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass


        Partial Class EGMHolder

            Partial MustInherit Class GetAdFDH
                Partial MustInherit Class AddupdaterDict2
                    Inherits AddupdaterDict
                    Implements CSVTranslater.MachineData.IUpgdaterGetter


                    Partial Class ChangeValuesFundsIn
                        Inherits ChangeValues

                        Partial Class ValueMvtsFundsin
                            Inherits ChangeValues.LastValues.ValueMovements
                            ''' <summary>
                            ''' Session totals carried alongside the copied movement values; the
                            ''' constructor takes them from its caller and does not derive them.
                            ''' </summary>
                            Public Sessioncashin As Long
                            Public SessionTicketsIn As Long
                            ''' <summary>
                            ''' Copies increment, current and TotalIncrement from an existing
                            ''' ValueMovements and builds a new NameCurrent from its namecur, so
                            ''' this object does not share that NameCurrent instance with vm.
                            ''' </summary>
                            Public Sub New(ByVal vm As ChangeValues.LastValues.ValueMovements, ByVal thisSessioncashin As Long, ByVal thisSessionTicketsIn As Long)
                                MyBase.new()
                                MyBase.increment = vm.increment
                                MyBase.current = vm.current
                                MyBase.TotalIncrement = vm.TotalIncrement
                                MyBase.namecur = New NameCurrent(vm.namecur.current, vm.namecur.Name)
                                Me.Sessioncashin = thisSessioncashin
                                Me.SessionTicketsIn = thisSessionTicketsIn
                            End Sub
                        End Class
                    End Class

                    ''' <summary>
                    ''' Child updater whose IndexObject is the jackpot level; it hands each non-zero
                    ''' value to the holder's jackpot updater and has no children of its own.
                    ''' </summary>
                    Class JackpotObject
                        Inherits ChangeValues
                        Public Sub New(ByVal name As String, indexobject As Integer, parent As AddUpdaterDict)
                            ' The parent is cast with DirectCast, so constructing this with an
                            ' AddUpdaterDict that is not an AddupdaterDict2 throws
                            ' InvalidCastException.
                            MyBase.New(name, Nothing, index:=indexobject, DirectCast(parent, AddupdaterDict2))
                        End Sub
                        ''' <summary>
                        ''' Reads the level and value from ui.md; a value of 0 is dropped without
                        ''' any call, and every path returns Nothing, so no follow-on updater is
                        ''' produced.
                        ''' </summary>
                        Public Overrides Function AddUpdate(ByVal ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                            Dim lvl As Integer = ui.md.Level
                            Dim value As Long = CLng(ui.md.LongValue)
                            If value = 0 Then
                                Return Nothing
                            End If
                            ' The jackpot is reported under this object's Name, together with the
                            ' level and message from the same meter data, to the updater owned by
                            ' the parent dictionary's Parent.
                            _parent.Parent._EgmJackpotUpdater.AddUpdateEGM(Name, value, lvl, ui.md.Message, _parent.Parent)
                            Return Nothing
                        End Function
                        Public ReadOnly Property Level As Integer
                            Get
                                ' CInt of an IndexObject that is Nothing yields 0, and a value
                                ' that cannot be converted throws.
                                Return CInt([IndexObject])
                            End Get
                        End Property
                    End Class

                End Class
            End Class

            ''' <summary>
            ''' Handler for "DesiredConfig" messages whose only updater is one cfgUpdater2
            ''' registering the approval description.
            ''' </summary>
            Class DesiredconfigFDH2
                Inherits EGMHolder.GetAdFDH
                Public Sub New(parent As EGMHolder)
                    MyBase.new(parent, "DesiredConfig")
                End Sub
                Private _denomstring As String
                Protected Overrides Function GetAddUpdaters() As List(Of CSVTranslater.MachineData.IUpdater)
                    Return New List(Of CSVTranslater.MachineData.IUpdater) From {
                         New cfgUpdater2(_parent)
                    }
                End Function
                ''' <summary>
                ''' Meter-data key under which the configuration approval description is looked up
                ''' in the incoming list.
                ''' </summary>
                Private Const ApprovalDescription As String = "egmConfig.authorisation.configurationApprovalDescription"

                Public Class cfgUpdater2
                    Inherits EGMHolder.GetAdFDH.AddupdaterDict2
                    Public Sub New(parent As EGMHolder)
                        MyBase.New(parent)
                    End Sub
                    Public Overrides Sub BuildChildren()
                        AddMddDiff(ApprovalDescription, updaterType.ApprovalDescriptionUpdater, prop.ApprovalDescription)

                    End Sub

                    ''' <summary>
                    ''' Works only when ui.md is a Listbase: for each registered key it replaces
                    ''' ui.md with that key's entry and passes ui to the child for that key,
                    ''' skipping keys with no entry. Afterwards ui.md holds the last entry that was
                    ''' looked up, not the original list. Any other md is ignored, and the result is
                    ''' always Nothing.
                    ''' </summary>
                    Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater

                        With ui
                            Dim lst As CSVTranslater.Listbase = TryCast(.md, CSVTranslater.Listbase)

                            If lst IsNot Nothing Then
                                For Each de As Object In _dict.Keys
                                    .md = lst.GetMd(de)
                                    If .md IsNot Nothing Then _dict(de).AddUpdate(ui)

                                Next
                            End If
                        End With

                        Return Nothing
                    End Function


                End Class


            End Class

            ''' <summary>
            ''' Handler for "JackpotGroupMeterReading" messages: levels arrive as an indexed array
            ''' under LEVELS, and each index gets its own LevelsDict2 of per-level meters.
            ''' </summary>
            Class JackpotFDH2
                Inherits EGMHolder.GetAdFDH

                ''' <summary>
                ''' Key strings matched against the incoming meter data; LEVELS is the array root
                ''' and the JackpotLinkLevelMeters keys are field names inside each level.
                ''' </summary>
                Public Const WINMETER As String = "JackpotLinkLevelMeters.winsMeter"
                Public Const LEVELS As String = "meters.levels"

                Public Const DValueGauge As String = "JackpotLinkLevelMeters.displayValueGauge"
                Public Const CValueGauge As String = "JackpotLinkLevelMeters.currentValueGauge"

                Public Const HitsCounter As String = "JackpotLinkLevelMeters.hitsCounter"
                Public Const PosAdjMeter As String = "JackpotLinkLevelMeters.positiveAdjustmentsMeter"
                Public Const NegAdjMeter As String = "JackpotLinkLevelMeters.negativeAdjustmentsMeter"
                Public Const roundingMeter As String = "JackpotLinkLevelMeters.roundingMeter"

                Public Const PeGauge As String = "JackpotLinkLevelMeters.pendingExcessGauge"
                Public Const RCMeter As String = "JackpotLinkLevelMeters.resetContributionsMeter"
                Public Const IncContMeter As String = "JackpotLinkLevelMeters.incrementContributionsMeter"

                Public Sub New(parent As EGMHolder)
                    MyBase.New(parent, "JackpotGroupMeterReading")
                End Sub


                Protected Overrides Function GetAddUpdaters() As List(Of CSVTranslater.MachineData.IUpdater)
                    Return New List(Of CSVTranslater.MachineData.IUpdater) From {
                        New JackpotAddupdater2(_parent)
                    }
                End Function


                ''' <summary>
                ''' Order matters: the base AddMessage runs first, then every level updater sees the
                ''' message, and only then are the jackpots sent to the outputs, so outputs reflect
                ''' all levels of this message. Each AddStage is paired with SetStageComplete on
                ''' msg.ci.
                ''' </summary>
                Public Overrides Sub AddMessage(msg As CSVTranslater.CSVMessage)
                    MyBase.AddMessage(msg)
                    Dim ui As New CSVTranslater.MachineData.Updateinfo(msg)

                    msg.ci.AddStage("Jackpot AddUpdates")
                    For Each l As CSVTranslater.MachineData.IUpdater In _lstAddupdater
                        l.AddUpdate(ui)
                    Next

                    msg.ci.SetStageComplete()
                    ' This call sits between the two stages, so it is not recorded as a stage of
                    ' its own.
                    _parent._EgmJackpotUpdater.SendJackpotsToOuputsIncTotalFunds(msg)

                    msg.ci.AddStage("SaveUpdateTimeifChanged")
                    _parent.egm.SaveUpdateTimeifChanged(msg.updatedTime)
                    msg.ci.SetStageComplete()
                End Sub


                ''' <summary>
                ''' Root updater with a single child under LEVELS; AddUpdate adds nothing to the
                ''' base dictionary dispatch.
                ''' </summary>
                Private Class JackpotAddupdater2
                    Inherits AddUpdaterDict

                    Public Sub New(parent As EGMHolder)
                        MyBase.new(parent)
                    End Sub
                    Public Overrides Sub BuildChildren()
                        _dict.Add(LEVELS, New LevelsArrayDict2(_parent))
                    End Sub
                    Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                        Return MyBase.AddUpdate(ui)
                    End Function

                End Class

                ''' <summary>
                ''' Array dictionary that builds its children on demand through GetNewDict, one per
                ''' level index, which is why BuildChildren is left empty.
                ''' </summary>
                Private Class LevelsArrayDict2
                    Inherits ComplexAutoaddAraydict
                    Public Sub New(parent As EGMHolder)
                        MyBase.New(parent)
                    End Sub
                    Public Overrides Sub BuildChildren()

                    End Sub
                    Public Overrides Function GetNewDict(indexobj As Object) As AddUpdaterDict
                        ' Assigning IndexObject in the initializer runs LevelsDict2's setter,
                        ' which pushes the index down to whichever children its dictionary already
                        ' holds.
                        Return New LevelsDict2(_parent) With {.IndexObject = indexobj}
                    End Function

                End Class
                ''' <summary>
                ''' Per-level dictionary: the win meter is stored as WinMeter, while the
                ''' current-value gauge and hits counter are registered as Output updaters with an
                ''' empty property name.
                ''' </summary>
                Private Class LevelsDict2
                    Inherits GetAdFDH.AddupdaterDict2
                    Public Sub New(parent As EGMHolder)
                        MyBase.new(parent)
                    End Sub
                    Public Overrides Sub BuildChildren()
                        AddMddDiff(WINMETER, updaterType.WinMeters, prop.WinMeter)
                        AddMddDiff(CValueGauge, updaterType.Output, "")
                        AddMddDiff(HitsCounter, updaterType.Output, "")

                    End Sub
                    ''' <summary>
                    ''' The setter copies the new index to every child in _dict, so each meter of a
                    ''' level knows which level it belongs to; children added after the assignment
                    ''' do not receive it.
                    ''' </summary>
                    Public Overrides Property IndexObject As Object
                        Set(value As Object)
                            _IndexObject = value

                            For Each de As ObjBase In _dict.Values
                                de.IndexObject = value
                            Next
                        End Set
                        Get
                            Return _IndexObject
                        End Get
                    End Property


                End Class
            End Class


            ''' <summary>
            ''' Handler for "MeterReading" messages, the main meter path: it detects counter resets,
            ''' updates session and machine info, and persists last values and watch data.
            ''' </summary>
            Class MeterFDH
                Inherits EGMHolder.GetAdFDH
                Implements EGMHolder.IMeterFDH
                ''' <summary>
                ''' Collects messages until initialisation completes, so the average upload interval
                ''' can be read through the IMeterFDH interface.
                ''' </summary>
                Private _AverageUploadTimeKeeper As New AverageUploadTimeKeeper
                Public ReadOnly Property AverageTimeKeeper As AverageUploadTimeKeeper Implements EGMHolder.IMeterFDH.AverageTimeKeeper
                    Get
                        Return _AverageUploadTimeKeeper
                    End Get
                End Property
                ''' <summary>
                ''' Both init methods assume the first updater from GetAddUpdaters is a
                ''' meterAddupdater2; calling them before the list is built, or with a different
                ''' first item, throws.
                ''' </summary>
                Public Sub InitNewlv(lv As DAL.OBJ.LastMeterVal)
                    CType(_lstAddupdater.Item(0), meterAddupdater2).InitNewlv(lv)
                End Sub
                Public Sub InitLastvalues(lv As DAL.OBJ.LastMeterVal)
                    CType(_lstAddupdater.Item(0), meterAddupdater2).InitLastvalues(lv)
                End Sub


                Public Sub New(parent As EGMHolder)
                    MyBase.New(parent, "MeterReading")
                End Sub

                ''' <summary>
                ''' Protocol meter keys; meterAddupdater2.BuildChildren registers each one with its
                ''' updater type and target property.
                ''' </summary>
                Public Const Games_Played_Count As String = "protocol.GamePlay.NonMonetary.GamesPlayedCount"
                Public Const Debit_Non_Electronic As String = "protocol.FundsIn.Debit.NonElectronic"
                Public Const Debit_Electronic As String = "protocol.FundsIn.Debit.Electronic"
                Public Const HandpayAndVoucher As String = "protocol.FundsOut.Credit.HandpayAndVoucher"
                Public Const Credit_Cash As String = "protocol.FundsOut.Credit.Cash"
                Public Const Credit_Electronic As String = "protocol.FundsOut.Credit.Electronic"
                Public Const Turnover As String = "protocol.GamePlay.Credit.Turnover"
                Public Const GameAndSAPWon As String = "protocol.GamePlay.Debit.GameAndSAPWon"
                Public Const Cashable As String = "protocol.Credit.Credit.Cashable"


                Private _lastmessageidChanged As Date = #1/1/1900#


                ''' <summary>
                ''' Returns early, with only a log line, when the holder has no PMMachineInfo.
                ''' Otherwise every step runs in a fixed order: session init, peek, reset decision,
                ''' updates, saves. SI.LastAction records each step so the exception log can name
                ''' where a failure happened.
                ''' </summary>
                Public Overrides Sub AddMessage(msg As CSVTranslater.CSVMessage)
                    Dim pm = _parent.PMMachineInfo

                    If pm Is Nothing Then
                        SI.LogAlways("pm was nothing")
                        Return
                    End If

                    ' The result records whether this message created the session; the reset
                    ' branch uses it to skip IncrementSessionId, so a brand-new session is not
                    ' advanced straight away.
                    Dim isinit As Boolean = _parent._SessionHandler.InitIfNull(msg, Nothing)

                    pm.CH.Setcurrent(msg)
                    Dim ui As New CSVTranslater.MachineData.Updateinfo(msg)


                    ' Every updater peeks at the message before the reset decision, and
                    ' ShouldReset2 is then given the same Updateinfo.
                    For Each l As CSVTranslater.MachineData.IUpdater In _lstAddupdater
                        l.Peek(ui)
                    Next


                    SI.LastAction = "ShouldReset2"

                    If pm.Dormancy2.ShouldReset2(ui, msg) Then
                        ServiceFuncs.SI.LogInDebug("Resetting " & _parent.egm.ToString)

                        ' Each AddupdaterDict2 among the updaters is rolled back to its last
                        ' increment, and SaveResetValues runs once for every such updater, inside
                        ' the loop.
                        For Each u In _lstAddupdater
                            Dim dictUpdater = TryCast(u, AddupdaterDict2)
                            If dictUpdater IsNot Nothing Then
                                SI.LastAction = "ResetToLastIncrement"
                                dictUpdater.ResetToLastIncrement()
                                SI.LastAction = "SaveResetValues"
                                _parent.SaveResetValues()
                            End If

                        Next

                        If Not isinit Then
                            SI.LastAction = "IncrementSessionId"
                            _parent._SessionHandler.IncrementSessionId(msg)
                        End If

                        SI.LastAction = "Incrementreset"
                        ' The reset number changes here, after the rollback and the session
                        ' increment; alerts and the cash-out notification are cleared afterwards.
                        Incrementreset(pm)

                        SI.LastAction = "AddReset"

                        SI.LastAction = "LastAlerts.clear"
                        _parent._LastAlerts.clear()
                        SI.LastAction = "ResetCashOutNotified"
                        pm.CH.ResetCashOutNotified()

                    Else

                        SI.LastAction = "UpdateLastMsgTime"
                        ' With no reset, the existing session only has its last-message time moved
                        ' forward.
                        _parent._SessionHandler.UpdateLastMsgTime(msg)

                    End If

                    SI.LastAction = "UpdatePMAdUpdateall"
                    ' Runs after the reset branch, so updates are applied to values already rolled
                    ' back when a reset was detected.
                    UpdatePMAdUpdateall(ui, pm)

                    ' A failure in SaveLastData is logged and rethrown, so watch data, card allocation
                    ' and the machine info save do not run.
                    Try
                        SI.LastAction = "ui.SaveLastData"
                        ui.SaveLastData(_parent.egm, msg, _parent.GetLValue)
                    Catch ex As Exception
                        SI.LogException("SaveLastData stage " & SI.LastAction, ex)
                        Throw
                    End Try


                    ' Watch data is built only when the message carried some meter data; card
                    ' allocation and the machine info save still run either way.
                    If ui.HasAnydata Then
                        SI.LastAction = "SaveWatchdata"
                        SaveWatchdata(ui, msg, pm)
                    End If

                    SI.LastAction = "CardAlloc.Update()"
                    _parent.CardAlloc.Update()


                    If pm IsNot Nothing Then
                        SI.LastAction = "PMMachineInfoSv.Inst.SaveObject"
                        DAL.Serv.PMMachineInfoSv.Inst.SaveObject(pm)
                    End If

                End Sub

                ''' <summary>
                ''' Reads ResetNo before pm.Reset so the report scheduler receives both the number
                ''' before the reset and the number after it, along with the handler's current
                ''' message.
                ''' </summary>
                Private Sub Incrementreset(pm As ServiceFuncs.PMSLogic)

                    Dim oldresetno As Long = pm.ResetNo

                    pm.Reset(_parent.egm)
                    _parent._parent._reportScheduler.SetResetFinished(oldresetno, pm.CH.CurrentMessage, pm.ResetNo)

                End Sub

                ''' <summary>
                ''' Stages run in this order: cash-out notification only when funds went out, rewind
                ''' of ui with resettoStart, AddUpdate on every updater, then copying the results
                ''' into pm. updatePehase names the stage that failed; the new exception's message
                ''' is that stage name followed directly by the original message.
                ''' </summary>
                Private Sub UpdatePMAdUpdateall(ByVal ui As CSVTranslater.MachineData.Updateinfo, pm As PMSLogic)


                    Dim updatePehase As String = "NotifyCashout"

                    Try
                        If ui.HasFundsOut Then
                            pm.CH.NotifyCashout()
                        End If


                        updatePehase = "resettoStart"


                        ' ui was already walked by the Peek pass in AddMessage; resettoStart is
                        ' called before the AddUpdate pass walks it again.
                        ui.resettoStart()

                        updatePehase = "AddUpdate"
                        For Each l As CSVTranslater.MachineData.IUpdater In _lstAddupdater
                            l.AddUpdate(ui)
                        Next

                        updatePehase = "UpdatePMS"

                        ui.UpdatePMS(pm)

                    Catch ex As Exception
                        SI.LogException("Udateall stage " & updatePehase, ex)
                        Throw New Exception("Updateall stage " & updatePehase & ex.Message)
                    End Try
                End Sub

                ''' <summary>
                ''' Saves watch data under the current reset number and stops if none was produced.
                ''' Otherwise it links the record to the previous funds-out, then passes it to the
                ''' member sessions and the session handler. Both casts require the returned ITWGD
                ''' to be a TempWGDataDirect, or they throw.
                ''' </summary>
                Private Sub SaveWatchdata(ui As CSVTranslater.MachineData.Updateinfo, msg As CSVTranslater.CSVMessage, pm As ServiceFuncs.PMSLogic)
                    Dim wga As Overriders.ITWGD
                    Try
                        SI.LastAction = "ui.SaveWatchData"
                        wga = ui.SaveWatchData(pm.ResetNo, _parent.egm, _parent._SessionHandler)
                        If wga Is Nothing Then
                            Return
                        End If

                        SI.LastAction = "FindPreviousFundsout"
                        _parent._SessionHandler.FindPreviousFundsout(wga)

                        SI.LastAction = "_MemberMultiSessions AddWatchData"
                        _parent._MemberMultiSessions.AddWatchData(CType(wga, DAL.OBJ.TempWGDataDirect))
                        SI.LastAction = "_SessionHandler AddWgdTemp"
                        _parent._SessionHandler.AddWgdTemp(CType(wga, DAL.OBJ.TempWGDataDirect), msg, _parent.egm)

                        SI.LastAction = "CheckAlarms"

                    Catch ex As Exception
                        SI.LogException("Setlastdata stage " & SI.LastAction, ex)
                        Throw ex
                    End Try
                End Sub

                Protected Overrides Function GetAddUpdaters() As List(Of CSVTranslater.MachineData.IUpdater)
                    Return New List(Of CSVTranslater.MachineData.IUpdater) From {
                         New meterAddupdater2(_parent)
                    }

                End Function

                ''' <summary>
                ''' Records messages only until InitComplete is set; after that AddMessage ignores
                ''' them and the stored list is left as it is.
                ''' </summary>
                Public Class AverageUploadTimeKeeper
                    Private _lastEndofGroup As Date = CR.DateFMT.DATENOTSET
                    Dim _lst As New List(Of CSVTranslater.CSVMessage)

                    Private _Initcomplete As Boolean
                    Public Property InitComplete As Boolean
                        Get
                            Return _Initcomplete
                        End Get
                        Set(value As Boolean)
                            _Initcomplete = value
                        End Set
                    End Property

                    Public Sub AddMessage(msg As CSVTranslater.CSVMessage)
                        If _Initcomplete Then Return
                        _lst.Add(msg)

                    End Sub
                    ''' <summary>
                    ''' Compares each message with the one before it and counts a pair only when
                    ''' updatedTime strictly increased, but measures the gap with ReadTimeDate.
                    ''' Example: reads at 0s, 10s and 25s with rising updatedTime give 10000 + 15000
                    ''' ms over 2 entries, so 25000 / (2 * 1000) = 12.5 seconds.
                    ''' </summary>
                    Public Function GetAverageSeconds() As Single
                        Dim lst As Single
                        Dim delta As TimeSpan
                        Dim index As Integer
                        Dim entries As Integer
                        Dim totdelta As Single
                        For Each m As CSVTranslater.CSVMessage In _lst
                            If index > 0 Then
                                If m.updatedTime > _lst(index - 1).updatedTime Then
                                    delta = m.ReadTimeDate - _lst(index - 1).ReadTimeDate
                                    entries += 1
                                    totdelta += delta.TotalMilliseconds
                                End If

                            End If
                            index += 1
                        Next

                        ' An empty list, a single message or no counted pairs leave totdelta at 0,
                        ' and -1 is returned; a total that is negative overall also gives -1.
                        If totdelta > 0 Then
                            lst = totdelta / (entries * 1000)
                        Else
                            lst = -1
                        End If

                        Return lst
                    End Function

                End Class
                ''' <summary>
                ''' Root updater for meter readings that registers the nine protocol meters, and
                ''' that MeterFDH's init methods reach through _lstAddupdater(0).
                ''' </summary>
                Public Class meterAddupdater2
                    Inherits AddupdaterDict2
                    Public Sub New(parent As EGMHolder)
                        MyBase.new(parent)
                    End Sub
                    ''' <summary>
                    ''' Each child initialises its values from lv, and lv is then saved once after
                    ''' all children have written to it.
                    ''' </summary>
                    Public Sub InitNewlv(lv As DAL.OBJ.LastMeterVal)
                        For Each m As ChangeValues In _dict.Values
                            m.InitNewlv(lv)
                        Next
                        lv.SaveMe()
                        With lv.ResetMeterVal

                        End With

                    End Sub
                    ''' <summary>
                    ''' Loads each child's last values from lv without saving lv, unlike InitNewlv.
                    ''' </summary>
                    Public Sub InitLastvalues(lv As DAL.OBJ.LastMeterVal)
                        For Each m As ChangeValues In _dict.Values
                            m.InitValues(lv)
                        Next
                    End Sub

                    ''' <summary>
                    ''' The three funds-out keys all add into prop.FundsOut, so handpay/voucher,
                    ''' electronic and cash credits are summed into one property, while funds-in
                    ''' keeps non-electronic and electronic amounts apart.
                    ''' </summary>
                    Public Overrides Sub BuildChildren()
                        AddMddDiff(Debit_Non_Electronic, updaterType.FundInAddtoObject, prop.FundsIn)
                        AddMddDiff(Debit_Electronic, updaterType.FundsinElectronic, prop.ElectronicFundsIn)
                        AddMddDiff(HandpayAndVoucher, updaterType.AddToObject, prop.FundsOut)
                        AddMddDiff(Credit_Electronic, updaterType.AddToObject, prop.FundsOut)
                        AddMddDiff(Credit_Cash, updaterType.AddToObject, prop.FundsOut)
                        AddMddDiff(Games_Played_Count, updaterType.updateobject, prop.GamesPlayed)
                        AddMddDiff(GameAndSAPWon, updaterType.updateobject, prop.GameAndSAPWon)
                        AddMddDiff(Turnover, updaterType.updateobject, prop.Turnover)
                        AddMddDiff(Cashable, updaterType.Cashable, prop.Cashable)
                    End Sub
                End Class

            End Class
        End Class
        Partial Class EGMHolder

            Partial Class MemberMultiSessions
                ''' <summary>
                ''' Holder of member card sessions; all cards and watch data go to the single root
                ''' Inout declared at the end of the class.
                ''' </summary>
                Private _parent As EGMHolder


                Public Sub New(parent As egmholder)

                    _parent = parent

                End Sub

                Public Sub AddCard(ByVal md As ServiceFuncs.Overriders.Temp.TMemberInfo)
                    _Inout.AddCard(md)
                End Sub


                Friend Sub AddWatchData(ByVal wg As DAL.OBJ.TempWGDataDirect)
                    _Inout.AddWatchData(wg)
                End Sub

                Partial Private Class Inout
                    ''' <summary>
                    ''' One card-in period: the open card, its saved TempMemberSession and the
                    ''' funds-out seen, with Previous linking to earlier closed periods, newest
                    ''' first.
                    ''' </summary>
                    Private _CardIn As ServiceFuncs.Overriders.Temp.TMemberInfo
                    Private _cardout As ServiceFuncs.Overriders.Temp.TMemberInfo
                    Private _tms As DAL.OBJ.TempMemberSession
                    Private Previous As Inout
                    Private _parent As MemberMultiSessions
                    Private FundsOutTotal As Long
                    ''' <summary>
                    ''' Property descriptors shared by all instances and used to save only the
                    ''' finish and card-out times.
                    ''' </summary>
                    Private Shared prop As DAL.OBJ.TempMemberSession.lProp = DAL.OBJ.TempMemberSession.Prop
                    Private Level As Integer
                    Public Sub New(parent As MemberMultiSessions)
                        _parent = parent
                    End Sub

                    Public Sub New()
                    End Sub

                    ''' <summary>
                    ''' Builds a closed period: when cardout is given it stamps
                    ''' cardIn.CardFinishTime with the card-out time, changing the object the caller
                    ''' passed in.
                    ''' </summary>
                    Public Sub New(ByVal cardIn As ServiceFuncs.Overriders.Temp.TMemberInfo, ByVal cardout As ServiceFuncs.Overriders.Temp.TMemberInfo, ByVal tms As DAL.OBJ.TempMemberSession, ByVal parent As MemberMultiSessions, level As Integer)
                        Me._CardIn = cardIn
                        If cardout IsNot Nothing Then
                            Me._CardIn.CardFinishTime = cardout.CardTime

                        End If
                        Me._cardout = cardout
                        Me._tms = tms
                        _parent = parent
                        Me.Level = level
                    End Sub

                    ''' <summary>
                    ''' Runs the member alert check only while both a card and its session record
                    ''' exist.
                    ''' </summary>
                    Private Sub lRunAlertCheck()
                        If _tms Is Nothing OrElse _CardIn Is Nothing Then
                            Exit Sub
                        End If

                        _parent._parent._PSAB.CheckMemberAlertsSend(_CardIn, _tms)
                    End Sub

                    ''' <summary>
                    ''' With no open card, any notice other than carded_out opens a session; with an
                    ''' open card, only carded_out closes it. A second card-in while one is open, or
                    ''' a card-out with none open, is ignored.
                    ''' </summary>
                    Public Sub AddCard(ByVal md As ServiceFuncs.Overriders.Temp.TMemberInfo)
                        If _CardIn Is Nothing Then
                            If Not md.NotifyType = NMPApp.NotifyTypes.carded_out Then
                                AddCardIn(md)
                            End If
                        ElseIf md.NotifyType = NMPApp.NotifyTypes.carded_out Then
                            AddCardOut(md)
                        End If

                    End Sub

                    ''' <summary>
                    ''' Starts a new TempMemberSession and saves it at once; a finish time of
                    ''' DATENOTSET marks it as still open, and EGM_ID comes from the machine's
                    ''' primary key.
                    ''' </summary>
                    Public Sub AddCardIn(ByVal md As ServiceFuncs.Overriders.Temp.TMemberInfo)
                        _CardIn = md
                        _tms = New DAL.OBJ.TempMemberSession
                        With _tms
                            .CardTimeStart = md.CardTime
                            .CardTimeFinish = CR.DateFMT.DATENOTSET
                            .MemberId = md.MemberId
                            .TempMember_ID = md.TempMember_ID
                            .EGM_ID = CInt(_parent._parent.egm.PrimaryKey)
                        End With

                        DAL.Serv.TempMemberSessionSv.Inst.SaveObject(_tms)

                    End Sub

                    ''' <summary>
                    ''' Saves only the finish and card-out times of the open session, then archives
                    ''' the period as a new Inout at the head of the Previous chain and clears the
                    ''' current card. The archive entry is created even when no session was open.
                    ''' </summary>
                    Friend Sub AddCardOut(ByVal cdout As ServiceFuncs.Overriders.Temp.TMemberInfo)
                        If Not _tms Is Nothing Then
                            With _tms
                                .CardTimeFinish = cdout.CardTime
                                .CardOutTime = cdout.CardTime
                                If _CardIn IsNot Nothing Then _CardIn.CardFinishTime = cdout.CardTime
                            End With
                            DAL.Serv.TempMemberSessionSv.Inst.SaveObjectTwoProperties(_tms, prop.CardTimeFinish, prop.CardOutTime)
                        End If
                        Dim addupdate As Inout
                        addupdate = New Inout(_CardIn, cdout, _tms, _parent, Level + 1)
                        addupdate.Previous = Previous
                        Previous = addupdate
                        _cardout = Nothing
                        _CardIn = Nothing
                        _tms = Nothing

                    End Sub
                    ''' <summary>
                    ''' With binsess False, the node decides for itself whether the data falls in
                    ''' its session and adds its FundsOut to FundsOutTotal; data inside the session
                    ''' updates the session and runs the alert check. The data then moves down the
                    ''' Previous chain.
                    ''' </summary>
                    Friend Sub AddWatchData(ByVal wg As DAL.OBJ.TempWGDataDirect, Optional ByVal binsess As Boolean = False)

                        If Not binsess Then
                            binsess = IsInSession(wg)
                            FundsOutTotal += wg.FundsOut
                        End If
                        If binsess Then
                            SI.LastAction = "CreateNewDataUpdatetms"

                            CreateNewDataUpdatetms(wg)
                            lRunAlertCheck()
                        End If

                        SI.LastAction = "Previous.AddWatchData"

                        If Previous IsNot Nothing Then
                            ' Every closed period gets the same data with binsess left False, so
                            ' each one makes its own session check; when one reports ShouldRemove,
                            ' the link is cut there, dropping it and every older period.
                            If Previous.ShouldRemove(wg) Then
                                Previous = Nothing
                            Else
                                Previous.AddWatchData(wg)
                            End If

                        End If
                    End Sub

                End Class
                ''' <summary>
                ''' Root period created with this holder as its parent; closed periods branch off it
                ''' through Previous.
                ''' </summary>
                Private _Inout As New Inout(Me)
                Private _LastalertCheck As Date = CR.DateFMT.DATENOTSET
            End Class

        End Class
    End Class
End Class
