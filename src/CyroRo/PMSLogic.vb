' Holds per-machine play logic layered on the stored machine record. It reports session totals
' through NMPApp.ISessionTotalsEX and groups nested helpers, each keeping a back-reference to the
' owning PMSLogic. The helpers follow a machine's message stream: the current and reset messages,
' meter-reading counts, dormancy timing driven by message update times and cashable balance, a
' short history of resets for matching member card times, and gating of alerts per severity or per
' reset. Status changes are written back by saving just the Status property. Funds updaters are
' described by interfaces that carry value increments between meter groups.
Imports DAL.Serv
Imports SQLLib
Imports System.Collections.Generic
Imports NMPApp
Imports PSDAL.OBJ
Imports PSApp
Imports DAL.OBJ
Imports DAL
Imports NMPDAL.Serv
Imports CR.Logging
Imports SQLLib.Attributes
Imports CR
Imports Newtonsoft.Json
Imports PSDAL
Imports Newtonsoft.Json.Linq
Partial Public Class ServiceFuncs


    Partial Public Class PMSLogic
        Inherits DAL.OBJ.PMMachineInfo
        Implements NMPApp.ISessionTotalsEX
        Implements ServiceFuncs.PMSLogic.IFundUpdterDict

#Region " Properties "

#Region "IsMultisession"
        ''' <summary>
        ''' Always reports a single session; any assigned value is discarded.
        ''' </summary>
        Public Property IsMultisession As Boolean Implements NMPApp.ISessionTotalsEX.IsMultisession
            Get
                Return False
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property
        ''' <summary>
        ''' Private explicit implementation that forwards to the inherited Session_ID, so the
        ''' interface name and the class property read and write the same value.
        ''' </summary>
        Private Property NMPApp_ISessionTotalsEX_Session_ID As Long Implements NMPApp.ISessionTotalsEX.Session_ID
            Get
                Return Me.Session_ID
            End Get
            Set(ByVal value As Long)
                Me.Session_ID = value
            End Set
        End Property
#End Region


        ''' <summary>
        ''' Net funds out is the raw FundsOut value, with nothing deducted.
        ''' </summary>
        Public ReadOnly Property NetFundsOut As Long Implements NMPApp.ISessionTotalsEX.NetFundsOut
            Get
                Return FundsOut
            End Get
        End Property

        ''' <summary>
        ''' Always reports zero.
        ''' </summary>
        Public ReadOnly Property LastTicketedFundsOut As Long Implements NMPApp.ISessionTotalsEX.LastTicketedFundsOut
            Get
                Return 0
            End Get
        End Property


#End Region
        ''' <summary>
        ''' Builds a log line from the machine id and the electronic id, followed by the status text
        ''' from GetStatusString.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str = "Machine Id " & MachineId
            str &= "egmid " & egmElectronicId
            str &= GetStatusString()
            Return str
        End Function

        ''' <summary>
        ''' One-line dump of the funds and meter totals for logging, each value preceded by its
        ''' label.
        ''' </summary>
        Public Function TotalString() As String
            Dim str = "Cash_In = " & Cash_In
            str &= " ElectronicFundsIn = " & ElectronicFundsIn
            str &= " TicketedFundsIn = " & TicketedFundsIn
            str &= " FundsOut = " & FundsOut
            str &= " Turnover = " & Turnover
            str &= " GameAndSAPWon = " & GameAndSAPWon
            str &= " WinsMeter = " & WinsMeter
            str &= " GamesPlayed = " & GamesPlayed
            Return str
        End Function

#Region "PMInfo Components"

        ''' <summary>
        ''' Decides from message update times and the cashable balance when an active machine goes
        ''' dormant or a reset is due. Both times start at 1 January 1900 until Init or a message
        ''' sets them.
        ''' </summary>
        Friend Class Dormantimeout2


            Private _pm As PMSLogic
            Private _lastDatReceived As Date = New Date(1900, 1, 1)
            Public maxUpdateTime As Date = New Date(1900, 1, 1)
            Public Sub New(pm As PMSLogic)
                _pm = pm

            End Sub
            Public Sub Init(updatetime As Date)
                _lastDatReceived = updatetime
            End Sub
            ''' <summary>
            ''' Seeds the last-received time from the latest stored data for the machine's parent
            ''' EGM. When no such data exists, the previous value is kept.
            ''' </summary>
            Public Sub Init()
                Dim tdata = TempWgdDataDirectSv.Inst.GetLatest(_pm.EGM_Parent)
                If Not IsNothing(tdata) Then
                    _lastDatReceived = tdata.UpdateTime
                End If
            End Sub
            ''' <summary>
            ''' Raises maxUpdateTime only for later times. In test mode any later time is accepted.
            ''' Otherwise the new time must be less than 20 minutes ahead of the clock. Example:
            ''' with the clock at 12:00, a time of 12:10 is stored. A time of 12:30 is logged and
            ''' returned, but maxUpdateTime keeps its old value.
            ''' </summary>
            Public Function SetmaxUpdateTime(ByVal updatedTime As Date) As Date
                If updatedTime > maxUpdateTime Then
                    If SI.ISTEST Then
                        maxUpdateTime = updatedTime
                    Else
                        If updatedTime < Now.AddMinutes(20) Then
                            maxUpdateTime = updatedTime
                        Else
                            SI.LogInDebug(" found updatetime greater than now " & Format(updatedTime, DateFMT.LongDate) & " now " & Format(Now, DateFMT.LongDate))
                            Return updatedTime
                        End If
                    End If

                End If
                Return maxUpdateTime
            End Function
            Public Sub LogStatus(updatedTime As Date, extra As String)
                Dim msg = _pm.egmElectronicId & " status  " & _pm.Status.ToString & " " & Format(updatedTime, "hh:mm:ss")
                msg &= " Last received " & Format(_lastDatReceived, "hh:mm:ss")
                msg &= " " & extra
                SI.LogInDebug(msg)

            End Sub
            ''' <summary>
            ''' Acts only on an Active machine, choosing the timeout by cashable balance. Below the
            ''' lower threshold it uses the minimum-balance timeout. Below the upper threshold it
            ''' uses the normal timeout. At or above the upper threshold the machine never goes
            ''' dormant here. Example: last data at 10:00:00 with a 300-second timeout makes the
            ''' machine dormant for any update after 10:05:00.
            ''' </summary>
            Public Sub TestDormancy2(ByVal updatedTime As Date)
                Dim timeoutsec As Integer = -1

                Dim cb As Double = _pm.CashableDec
                If _pm.Status = NMPApp.MachineStatus.Active Then

                    If cb < SI.SCF.LowerDormancyThreshold Then
                        timeoutsec = Me.timeoutsec(Dormantimeout.TimeOutTypes.LowBalanceTimeOut)
                        If _lastDatReceived.AddSeconds(timeoutsec) < updatedTime Then
                            If _pm.Status <> MachineStatus.Dormant Then
                                _pm.Status = MachineStatus.Dormant
                                SaveStatus(updatedTime)
                            End If
                            Exit Sub
                        End If
                    ElseIf cb < SI.SCF.UpperDormancyThreshold Then
                        timeoutsec = Me.timeoutsec(Dormantimeout.TimeOutTypes.NormalTimeOut)
                        If _lastDatReceived.AddSeconds(timeoutsec) < updatedTime Then
                            If _pm.Status <> MachineStatus.Dormant Then
                                _pm.Status = MachineStatus.Dormant
                                SaveStatus(updatedTime)
                            End If

                        End If
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Uses the same balance bands as TestDormancy2, but on the last cashable value carried
            ''' by the update. It returns True only when the gap since the last received data
            ''' exceeds the band's timeout. Otherwise it returns the default False, and a balance at
            ''' or above the upper threshold always gives False.
            ''' </summary>
            Public Function ShouldReset2(ui As CSVTranslater.MachineData.Updateinfo, msg As CSVTranslater.CSVMessage) As Boolean
                Dim cv As Double = ui.LastCashableValueDec(_pm)
                Dim updatedTime As Date = msg.updatedTime
                Dim dorm As Dormantimeout.TimeOutTypes = Dormantimeout.TimeOutTypes.NotSet
                Dim intTimeout As Integer = -1
                If cv < SI.SCF.LowerDormancyThreshold Then
                    dorm = Dormantimeout.TimeOutTypes.LowBalanceTimeOut
                ElseIf cv < SI.SCF.UpperDormancyThreshold Then
                    dorm = Dormantimeout.TimeOutTypes.NormalTimeOut
                End If
                If dorm <> Dormantimeout.TimeOutTypes.NotSet Then
                    intTimeout = Me.timeoutsec(dorm)
                    If _lastDatReceived.AddSeconds(intTimeout) < updatedTime Then
                        ShouldReset2 = True
                    End If
                End If
                ' Any update carrying data other than funds out brings a dormant or redundant
                ' machine back to Active and saves the status.
                If ui.HasNonFundsoutData AndAlso ((_pm.Status = MachineStatus.Dormant) Or (_pm.Status = MachineStatus.Redundant)) Then
                    _pm.Status = MachineStatus.Active
                    SaveStatus(msg.updatedTime)
                End If
                ' Overwritten last, so the gap test above measures from the previous message
                ' rather than this one.
                _lastDatReceived = updatedTime
            End Function
            Public Sub SaveStatus(updatetime As Date)
                _pm.SaveOneProperty(PMMachineInfo.Prop.Status)

            End Sub

            ''' <summary>
            ''' NormalTimeOut maps to TotalSecondsBeforeDormant. Every other type, NotSet included,
            ''' falls to TimeoutSecsAfterReachingMinBalance.
            ''' </summary>
            Private ReadOnly Property timeoutsec(TimeOutType As Dormantimeout.TimeOutTypes) As Integer
                Get
                    Select Case TimeOutType
                        Case Dormantimeout.TimeOutTypes.NormalTimeOut
                            Return SI.SCF.TotalSecondsBeforeDormant
                        Case Else
                            Return SI.SCF.TimeoutSecsAfterReachingMinBalance

                    End Select
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Keeps the latest message, the message that started the current reset, the meter-reading
        ''' count at that reset, and whether a cash-out was notified.
        ''' </summary>
        Friend Class CurrentHolder
            Private _pms As PMSLogic
            Private _Currentmessage As CSVTranslater.CSVMessage
            Private _ResetMsg As CSVTranslater.CSVMessage
            Private _MeterMsgCountatReset As Long = 0
#Region " Set Current "
            Private _cashOutReceived As Boolean
            Public Sub New(pms As PMSLogic)
                _pms = pms
            End Sub

            Public ReadOnly Property ResetMsg As CSVTranslater.CSVMessage
                Get
                    Return _ResetMsg
                End Get
            End Property

            Public ReadOnly Property CurrentMessage As CSVTranslater.CSVMessage
                Get
                    Return _Currentmessage
                End Get
            End Property

            Public ReadOnly Property ResetMsgId As Long
                Get
                    If Not IsNothing(_ResetMsg) Then
                        Return _ResetMsg.Message_ID
                    End If
                    Return 0
                End Get
            End Property

            ''' <summary>
            ''' Only meter readings advance the machine's LastMessageID. Other message types just
            ''' become the current message.
            ''' </summary>
            Public Sub Setcurrent(ByVal msg As CSVTranslater.CSVMessage)
                _Currentmessage = msg
                If msg.MsgTypeName = "MeterReading" Then
                    _pms.LastMessageID = msg.Message_ID

                End If
            End Sub

#End Region

#Region " Set Value Changed "
            ''' <summary>
            ''' Counts meter readings only. Reset snapshots this count.
            ''' </summary>
            Public Sub setvaluechanged(ByVal msg As CSVTranslater.CSVMessage)
                If msg.MsgTypeName = "MeterReading" Then
                    _pms.MeterMessageCount += 1
                End If

            End Sub

#End Region
#Region " Reset "

            ''' <summary>
            ''' Records the message that starts the new reset period together with the meter-message
            ''' count reached at that point.
            ''' </summary>
            Public Sub Reset(msg As CSVTranslater.CSVMessage)
                _ResetMsg = msg


                _MeterMsgCountatReset = _pms.MeterMessageCount
            End Sub
#End Region

#Region " get session time "

            ''' <summary>
            ''' Gives the time elapsed since the reset message while the machine is Active. Example:
            ''' reset at 10:00 and message at 10:45 give 45 minutes. Otherwise isValid is False and
            ''' the function's default, a zero TimeSpan, is returned.
            ''' </summary>
            Public Function GetSessionTime(ByVal msg As CSVTranslater.CSVMessage, ByRef isValid As Boolean) As TimeSpan
                If _pms.Status = MachineStatus.Active AndAlso _ResetMsg IsNot Nothing Then
                    isValid = True
                    Return msg.updatedTime - _ResetMsg.updatedTime
                End If
                isValid = False
            End Function
#End Region

            Public Sub ResetCashOutNotified()
                _cashOutReceived = False
            End Sub
            Public Sub NotifyCashout()
                SI.LastAction = "NotifyCashout"
                _cashOutReceived = True
            End Sub

            ''' <summary>
            ''' True once a cash-out has been notified since the last ResetCashOutNotified, or
            ''' whenever the machine is Dormant.
            ''' </summary>
            Public Function CashOutReceivedOrDormant() As Boolean
                If _cashOutReceived Then
                    Return True
                End If
                If _pms.Status = MachineStatus.Dormant Then
                    Return True
                End If
                Return False
            End Function

        End Class

        ''' <summary>
        ''' Collects member data records for the machine in the order they are added.
        ''' </summary>
        Public Class MemberDataHolder
            Private _lstMd As New List(Of DAL.OBJ.MemberData)
            Private _parent As PMSLogic
            Public Sub New(ByVal parent As PMSLogic)
                _parent = parent
            End Sub
            Public Sub AddToLst(ByVal md As MemberData)
                _lstMd.Add(md)
            End Sub

            Public Sub Reset(ByVal msg As CSVTranslater.CSVMessage, newresetno As Long)
                For Each md As DAL.OBJ.MemberData In _lstMd
                    If md.NotifyType = NMPApp.NotifyTypes.CardOut Then
                        If msg.updatedTime > md.CardTimePlus Then


                        End If
                    End If

                Next
            End Sub
        End Class


        ''' <summary>
        ''' Keeps a rolling history of the last ten resets. Starting a reset stamps the previous
        ''' entry's end with the current time. Example: the eleventh reset drops the oldest entry,
        ''' so the count stays at ten.
        ''' </summary>
        Public Class ResetPmHolder
            Private _lst As New List(Of Resetinfo)
            Public Sub Reset(ByVal resetno As Long)
                If _lst.Count > 0 Then
                    _lst.Last.resetend = Now
                End If
                _lst.Add(New Resetinfo(resetno))
                If _lst.Count > 10 Then _lst.RemoveAt(0)

            End Sub
            ''' <summary>
            ''' Both dormancy setters touch only the newest reset and do nothing while the history
            ''' is empty.
            ''' </summary>
            Public Sub SetDormant()
                If _lst.Count > 0 Then
                    _lst.Last.DormancyTime = Now
                End If

            End Sub
            Public Sub SetUnDormant()
                If _lst.Count > 0 Then
                    _lst.Last.DormancyTime = New Date(1900, 1, 1)
                End If
            End Sub
            ''' <summary>
            ''' Scans the resets from oldest to newest and stops at the first one whose window holds
            ''' the card time. That entry keeps the member data as CurrentMD.
            ''' </summary>
            Public Sub CheckContains(ByVal md As DAL.OBJ.MemberData)

                For Each resetinfo As ResetPmHolder.Resetinfo In _lst
                    If resetinfo.Contains(md) Then Exit Sub
                Next
            End Sub

            Private Class Resetinfo
                Public Resetno As Long
                Public resetstart As Date = New Date(1900, 1, 1)
                Public resetend As Date = New Date(1900, 1, 1)
                Public DormancyTime As Date = New Date(1900, 1, 1)
                Public CurrentMD As MemberData
                Public Sub New(resetno As Long)
                    Me.Resetno = resetno
                    resetstart = Now

                End Sub
                ''' <summary>
                ''' Picks the end of the window. A reset still open matches only after a dormancy
                ''' time has been set, which then ends its window. A closed reset ends at its
                ''' dormancy time if one is set, otherwise at its end time. Both bounds are
                ''' exclusive.
                ''' </summary>
                Public Function Contains(ByVal md As DAL.OBJ.MemberData) As Boolean
                    Dim tEnd As Date
                    If resetend = New Date(1900, 1, 1) Then
                        If DormancyTime = CR.DateFMT.DATENOTSET Then
                            Return False
                        End If
                        tEnd = DormancyTime
                    Else
                        If DormancyTime <> CR.DateFMT.DATENOTSET Then
                            tEnd = DormancyTime
                        Else
                            tEnd = resetend
                        End If
                    End If
                    If md.CardTimePlus > resetstart AndAlso md.CardTimePlus < tEnd Then
                        CurrentMD = md
                        Return True
                    End If
                    Return False
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Lets a funds updater register itself with the owner's updater dictionary.
        ''' </summary>
        Public Interface IFundUpdterDict
            Sub AddtoFundUpdaterDict(fu As IFundUpdater)
        End Interface
        ''' <summary>
        ''' Contract for an object that tracks one funds value across meter updates: increments,
        ''' grouping, resetting to the latest increment and reading its value by name.
        ''' </summary>
        Public Interface IFundUpdater
            Sub IncUpdatevalue(ByRef funds As Long, ByRef bvalueok As Boolean)
            Property IndexObject() As Object
            Sub UpdateFromList(ByVal ui As UInfo)
            Sub Clear()
            Sub StEndOfGroup()
            Sub ResettoLatestIncement(ByVal pm As PMSLogic)
            ReadOnly Property WasFundsIn As Boolean
            ReadOnly Property PDName As String
            Function PDGetValue(ByVal obj As Object) As Object
            Property Name As String
            ReadOnly Property CurrentGreaterThanZero As Boolean
            ReadOnly Property HascurrentIncrement As Boolean
        End Interface

        ''' <summary>
        ''' Bundles what an updater needs for UpdateFromList: the other registered updaters, the
        ''' machine, and the original and new values. HasNewIncrement reads through the supplied
        ''' update object, so that object must be non-null.
        ''' </summary>
        Public Class UInfo

            Public values As Dictionary(Of Object, IFundUpdater).ValueCollection
            Public pminfo As PMSLogic
            Public NewValue As Object
            Public OriginalValue As Object
            Private _fu As PMMachineInfoHandler.EGMHolder.UpdateObject
            Public Sub New(ByVal values As Dictionary(Of Object, IFundUpdater).ValueCollection, ByVal pminfo As PMSLogic, orignalvalue As Object, fu As PMMachineInfoHandler.EGMHolder.UpdateObject)
                Me.values = values
                Me.pminfo = pminfo
                Me.OriginalValue = orignalvalue
                _fu = fu
            End Sub
            Public ReadOnly Property HasNewIncrement As Boolean
                Get
                    Return _fu.mdd.DH.HasNewIncrement
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Snapshot of the machine's reset count and current message at the time an alert of one
        ''' severity was created.
        ''' </summary>
        Private Class LastResultData

            Public resetcount As Long, msg As CSVTranslater.CSVMessage
            Public Severity As NMPApp.AlertdataSeverity
            Public Sub New(ByVal pm As PMSLogic, severity As NMPApp.AlertdataSeverity)
                resetcount = pm.ResetCount
                msg = pm.CH.CurrentMessage
                Me.Severity = severity
            End Sub

            ''' <summary>
            ''' Allows another alert only after the machine's ResetCount has changed since the
            ''' snapshot.
            ''' </summary>
            Friend Function Shouldcreate(pm As PMSLogic, Reg As SiteConfigSetting) As Boolean
                If resetcount = pm.ResetCount Then
                    Return False

                End If
                Return True
            End Function
        End Class

        ''' <summary>
        ''' Limits alerts to one per severity per reset count. The first request for a severity
        ''' always succeeds and records a snapshot. Later requests succeed only after ResetCount
        ''' moves, and then replace the snapshot. Example: two requests within reset 5 give True,
        ''' then False. A request after reset 6 gives True again.
        ''' </summary>
        Friend Class LastAlerts
            Private _dict As New Dictionary(Of NMPApp.AlertdataSeverity, LastResultData)
            Private _pm As PMSLogic
            Public Sub New(ByVal pm As PMSLogic)
                _pm = pm
            End Sub
            Public Function ShouldCreate(ByVal severity As NMPApp.AlertdataSeverity, Reg As SiteConfigSetting) As Boolean
                If _dict.ContainsKey(severity) Then
                    If _dict(severity).Shouldcreate(_pm, Reg) Then
                        ShouldCreate = True
                        _dict(severity) = New LastResultData(_pm, severity)
                    Else
                        SI.LogInDebug("Failed shoud create " & _pm.egmElectronicId)
                    End If
                Else
                    _dict.Add(severity, New LastResultData(_pm, severity))
                    ShouldCreate = True
                End If
            End Function
        End Class

        ''' <summary>
        ''' Times dormancy from the last data change instead of the last message received.
        ''' </summary>
        Friend Class Dormantimeout
            Enum TimeOutTypes
                NormalTimeOut = 1
                LowBalanceTimeOut = 2
                NotSet = 0
            End Enum
            Private _pm As PMSLogic
            Private _lastmessageidChanged As Date = New Date(1900, 1, 1)

            Private _TimeOutType As TimeOutTypes
            Public Sub New(ByVal pm As PMSLogic)
                _pm = pm
            End Sub

            Public Sub NotifyDataChanged(ByVal msg As CSVTranslater.CSVMessage)
                _lastmessageidChanged = msg.updatedTime
                TimeOutType = TimeOutTypes.NormalTimeOut
            End Sub


            Private ReadOnly Property timeoutsec As Integer
                Get
                    Select Case TimeOutType
                        Case Dormantimeout.TimeOutTypes.NormalTimeOut
                            Return SI.SCF.TotalSecondsBeforeDormant
                        Case Else
                            Return SI.SCF.TimeoutSecsAfterReachingMinBalance

                    End Select
                End Get
            End Property

            Public Sub SetToDormant()
                SI.LogInDebug("setting machine " & _pm.MachineId & " to dormant " & Format(Now, "hh:mm:ss"))
                _pm.Status = MachineStatus.Dormant
                DAL.Serv.PMMachineInfoSv.Inst.SaveObjectOneProperty(_pm, PMMachineInfo.Prop.Status)
            End Sub

            ''' <summary>
            ''' Acts only after NotifyDataChanged has recorded a change and the timeout has elapsed
            ''' on an Active machine. The status becomes Dormant only when Cashable is under
            ''' MinimumBalanceBeforeDormant, but the status is saved and True returned in either
            ''' case. Example: change at 10:00, a 600-second timeout and a message at 10:11 give
            ''' True.
            ''' </summary>
            Public Function TestTimeoutOnNoChange(ByVal msg As CSVTranslater.CSVMessage, egmh As PMMachineInfoHandler.EGMHolder) As Boolean


                If _lastmessageidChanged <> New Date(1900, 1, 1) Then
                    If _lastmessageidChanged.AddSeconds(timeoutsec) < msg.updatedTime Then
                        If _pm.Status = MachineStatus.Active Then
                            If _pm.Cashable < SI.SCF.MinimumBalanceBeforeDormant Then
                                _pm.Status = MachineStatus.Dormant
                            End If
                            DAL.Serv.PMMachineInfoSv.Inst.SaveObjectOneProperty(_pm, PMMachineInfo.Prop.Status)
                            Return True

                        End If
                    End If
                End If
                Return False
            End Function
            Public Property TimeOutType As TimeOutTypes
                Get
                    Return _TimeOutType
                End Get
                Set(ByVal value As TimeOutTypes)
                    _TimeOutType = value
                End Set
            End Property
        End Class


        ''' <summary>
        ''' Decides when an alert may be sent again for this machine, based on the reset number at
        ''' the last send and any action since dormancy.
        ''' </summary>
        Friend Class LastSGAAlert
            Private _pm As PMSLogic
            Private _sentresetno As Long = -1
            Private _HasActionAfterDormant As Boolean = False
            Public Sub New(pm As PMSLogic)
                _pm = pm

            End Sub
            Public Sub SetSent()
                _sentresetno = _pm.ResetNo
                _HasActionAfterDormant = False
            End Sub
            Public Sub NotifyHasActionAfterDormant()
                _HasActionAfterDormant = True
            End Sub
            ''' <summary>
            ''' True when the reset number has passed the one recorded by SetSent. The initial -1
            ''' lets any reset number of zero or more pass. Otherwise a pending after-dormancy
            ''' action allows exactly one send, because the flag is cleared here. Any other case is
            ''' logged and refused.
            ''' </summary>
            Public Function ShouldSend(logger As LoggingClass) As Boolean

                If _pm.ResetNo > _sentresetno Then
                    Return True
                End If
                If _HasActionAfterDormant Then
                    _HasActionAfterDormant = False
                    Return True
                End If
                Log(logger, " no GamesplayedAfterDormant and pm.ResetNo <= _sentresetno")
                Return False
            End Function
            Private Sub Log(logger As LoggingClass, msg As String)
                If logger IsNot Nothing Then
                    logger.LogInDebug(msg)
                    logger.LogInDebug(Me.ToString)
                End If
            End Sub
            Public Overrides Function ToString() As String
                Dim ret As String = ""
                ret &= " _pm.ResetNo" & _pm.ResetNo
                ret &= " _sentresetno" & _sentresetno
                ret &= " _GamesplayedAfterDormant" & _HasActionAfterDormant
                Return ret
            End Function
        End Class


#End Region
    End Class

End Class
