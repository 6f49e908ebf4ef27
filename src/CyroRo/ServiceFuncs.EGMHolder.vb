' Holds nested helpers for per-machine processing, and the central one, EGMHolder, wraps a single
' machine's logic object. EGMHolder loads and caches that machine's info record and last meter
' values from the data services, and creates and saves new records when none are found. Incoming
' CSV messages go through AddMessage to one handler per message type name, and each handler is
' created on first use. The constructor registers the meter and desired-config handlers up front,
' because InitLastvalues and InitNewlv cast the meter entry directly. The other classes gather
' distinct machine keys, limit how often dormancy checks run, and keep running averages.
Imports System.Threading.Thread
Imports CR
Imports SQLLib.Qry
Imports SQLLib.Serv
Imports NMPApp.Reports.DataLayer
Imports CyroRo.ServiceFuncs.Overriders
Imports NMPApp
Imports NMPApp.Reports
Imports NMPApp.Output
Imports System.Collections.Concurrent
Imports CyroRo.ServiceFuncs.CSVTranslater
Imports NMPApp.Tickets
Imports CyroRo.ServiceFuncs.Overriders.Temp
Imports CyroRo.ServiceFuncs.MultiSess
Imports NMPApp.MultiSessions
Imports SQLLib
Imports SQLLib.DB
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports NMPApp.MemberAccounts
Imports MsgDecoding.Decoding
Imports CR.Data
Imports MsgDecoding.Decoding.PlaySafe
Imports NMPApp.PlaySafe
Imports DAL.OBJ
Imports NMPApp.SiteInit
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder
Imports UpgradeLogic
Imports NMPApp.ServiceStatuses
Imports NMPApp.PlaySafe.GroupSessionCards
Imports SQLLib.DB.SV
Imports UpgraderApp
Imports UpgraderApp.ServerVersionsApp
Imports DAL.Proc
Imports NMPDAL.Procedures
Imports NMPApp.EGM_Updates
Imports ArchiveLogic
Imports NMPApp.Field
Imports CR.DateExt
Imports NMPApp.PSAAlerts
Imports NMPApp.Tickets.Maintenance
Imports NMPApp.Email
Imports NMPApp.Reports.Params
Imports TComm
Imports NMPApp.WATCCommands
Imports System.ServiceProcess
Imports SQLLib.Ops
Imports UpgraderApp.Registration
Imports DevReports.ReportParam
Imports CyroRo.ServiceFuncs.Rundates
Imports SintDelImport
Imports CyroRo.ServiceFuncs.CSVTranslater.CSVMessage
Imports NMPApp.MultiSessions.MultiSessStats
Imports CyroRo.ServiceFuncs.Overriders.Temp.TMemberInfo
Imports NMPApp.HistoryLog
Imports NMPApp.Tickets.Ticketing
Imports NMPApp.ExcludedSites
Imports PSLogic
Imports PSLogic.PSAlertBuilder
Imports NMPApp.WatchGroup
Imports NMPApp.Systems
Imports NMPApp.PlaySafe.BonusPoints
Imports NMPApp.ExtBonusCal
Imports NMPApp.MemberAccountsController
Imports AMReportLogic
Imports NMPApp.RFIDS.RFID
Imports NMPApp.Init.SharedCacheManager
Imports NMPApp.Reports.RptDataBase
Imports NMPApp.CSAS
Imports DevReports.CSAS
Imports NMPApp.CSAS.Ext
Imports NMPApp.ReportSettings
Imports NMPApp.VirtualJackpot
Imports System.Text.Json
Imports NMPApp.Reports.Meters
Imports YeaStarConnection
Imports NMPApp.Reports.Meters.GenMeters
Imports NMPApp.HCDOT
Imports NMPApp.CSPD
Imports NMPApp.CurrencyHandling
Imports System.Web.Services.Description
Imports CyroRo.PSClasses
Imports DevReports.HCDOT
Imports DevReports
Imports NMPApp.TCP_Reset
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler
Imports NMPApp.PMMachineConfig
Imports NMPApp.Utils
Imports NMPApp.SyncNonMember
Imports NMPApp.ExtCLS2
Imports NMPApp.PlaySafe.GroupSessionCards.MultiCardGroupMem
Imports NMPApp.EventHistory
Imports NMPApp.Bingo
Imports NMPApp.Machines
Imports NMPApp.BinData
Imports DAL.Serv
Imports NMPApp.Power
Imports NMPApp.MemberForms
Imports TComSettings
Imports NMPApp.NMPV2
Imports DevReports.Marketing
Imports NMPApp.Signage
Imports NMPApp.Marketing

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent
    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass
        Partial Public Class EgmDictionary
            Partial Public Class PartialEgmListGetter
                ''' <summary>
                ''' Pairs a name with a count so that Logdatafound can write each pair as "name
                ''' found count N".
                ''' </summary>
                Private Class fnamecount
                    Public count As Integer
                    Public fname As String

                    Public Sub New(count As Integer, fname As String)
                        Me.count = count
                        Me.fname = fname
                    End Sub

                    Public Overrides Function ToString() As String
                        Return fname & "  found count " & count.ToString
                    End Function
                End Class
                ''' <summary>
                ''' ToString gives the range as "MinId to MaxID", for example "5 to 40".
                ''' </summary>
                Public Class Minmax
                    Public MaxID As Integer
                    Public MinId As Integer
                    Public Overrides Function ToString() As String
                        Return MinId & " to " & MaxID
                    End Function
                End Class
                ''' <summary>
                ''' Builds a single log line that starts with the Minmax range and then adds every
                ''' name/count pair. When the list is empty it adds "no data found" instead, and the
                ''' line is written with LogAlways.
                ''' </summary>
                Public Sub Logdatafound()
                    Dim s As String = " Minmax" & _minmax.ToString & " "
                    If _lstfname.Count > 0 Then
                        For Each i In _lstfname
                            s &= " " & i.ToString
                        Next
                    Else
                        s &= " no data found"
                    End If
                    SI.LogAlways(s)
                End Sub
                ''' <summary>
                ''' Rebuilds the key list from scratch from the parent's _dictsegm values, so
                ''' calling it again does not add duplicates from an earlier run.
                ''' </summary>
                Public Sub Init()
                    _lstEgmsId.Clear()
                    For Each pmsa In _parent._dictsegm.Values
                        ' Machines of type MobileAuthentication are left out of the key list.
                        If pmsa.egm.MachineType <> MachineTypes.MobileAuthentication Then
                            ' The Contains check keeps each primary key only once, even when
                            ' several dictionary values share a key.
                            If Not _lstEgmsId.Contains(CInt(pmsa.egm.PrimaryKey)) Then
                                _lstEgmsId.Add(CInt(pmsa.egm.PrimaryKey))
                            End If
                        End If
                    Next
                    ' The list is sorted in ascending order so that First and Last are the
                    ' smallest and largest keys. For example, keys 12, 3, 7 become 3, 7, 12 and
                    ' the log shows "minegm 3 max egm 12".
                    _lstEgmsId.Sort()
                    SI.LogAlways(" Lstegm count " & _lstEgmsId.Count)
                    ' First and Last throw on an empty list, so the empty case only writes "No
                    ' egms found".
                    If _lstEgmsId.Count > 0 Then
                        SI.LogAlways(" minegm " & _lstEgmsId.First & " max egm " & _lstEgmsId.Last)
                    Else
                        SI.LogAlways("No egms found")
                    End If

                End Sub
            End Class
            ''' <summary>
            ''' Decides when a dormancy check may run and records the newest update time seen.
            ''' </summary>
            Public Class DormancyChecker
                Private _parent As EgmDictionary
                ''' <summary>
                ''' The 1900 start value is a floor that any real update time will exceed, so the
                ''' first call to SetLatestUpdateTime always stores its value.
                ''' </summary>
                Friend LatestUpdateTime As DateTime = #1/1/1900#
                Private _lastcheck As Date = Now
                ''' <summary>
                ''' Reading this property changes state: it returns True at most once every 20
                ''' seconds and restarts the window when it does. Because _lastcheck starts at
                ''' construction time, the first True comes 20 seconds after creation. If the last
                ''' check was at 10:00:00, a read at 10:00:15 gives False and a read at 10:00:21
                ''' gives True, and that read starts a new window.
                ''' </summary>
                Friend ReadOnly Property ShouldCheck As Boolean
                    Get
                        If Now > _lastcheck.AddSeconds(20) Then
                            _lastcheck = Now
                            Return True
                        Else
                            Return False
                        End If
                    End Get
                End Property
                Public Sub New(parent As EgmDictionary)
                    _parent = parent
                End Sub
                ''' <summary>
                ''' Only moves the time forward; an older or equal time is ignored.
                ''' </summary>
                Public Sub SetLatestUpdateTime(updatetime As Date)
                    If updatetime > LatestUpdateTime Then
                        LatestUpdateTime = updatetime
                    End If
                End Sub
            End Class
            ''' <summary>
            ''' Running total and count used to get an average per result.
            ''' </summary>
            Public Class SecondCounts
                Friend rescount As Integer
                Friend totres As Double
                Public ReadOnly Property Average As Single
                    Get
                        ' totres is converted to Boolean, so a total of zero returns 0 without
                        ' dividing. With totres 9 and rescount 4 the average is 2.25.
                        If totres Then
                            Return totres / rescount
                        Else
                            Return 0
                        End If
                    End Get
                End Property
            End Class
        End Class

        Partial Public Class EGMHolder
            ''' <summary>
            ''' Helpers built with New ...(Me) in field initializers are created before the
            ''' constructor body runs, so _egm is still Nothing while they are being constructed.
            ''' </summary>
            Private _ADLHolder As ADLHolder
            Private _lv As LastMeterVal
            Private _MemberMultiSessions As New MemberMultiSessions(Me)
            Private _PSAB As New PSAAlertBuilder(Me)
            Private _sessionFinder As SessionFinder
            Private _CardAllocation As CardAllocation
            Private _EgmJackpotUpdater As New EgmJackpotUpdater(Me)
            Private _NewSessHolder As New NewSessHolder
            Private _MultiTotalSessions As New MultiTotalSessions
            Friend _LastAlerts As New LastAlerts(Me)
            Private _SessionHandler As New SessionHandler(Me)
            Public ReadOnly Property ADL As ADLHolder
                Get
                    Return _ADLHolder
                End Get
            End Property
            ''' <summary>
            ''' Stores the values, links them back to this machine and passes them to the meter
            ''' handler. The CType only succeeds because the constructor registered a MeterFDH under
            ''' METERMSG.
            ''' </summary>
            Public Sub InitLastvalues(lv As LastMeterVal)
                _lv = lv
                _lv.EGM_Parent = egm
                CType(_dict(METERMSG), MeterFDH).InitLastvalues(lv)
            End Sub
            Public Sub InitNewlv(lv As LastMeterVal)
                CType(_dict(METERMSG), MeterFDH).InitNewlv(lv)
            End Sub
            ''' <summary>
            ''' Does nothing until last meter values have been loaded or set.
            ''' </summary>
            Public Sub SaveResetValues()
                If _lv IsNot Nothing Then
                    _lv.ResetMeterVal.SaveMe()
                End If
            End Sub
            ''' <summary>
            ''' Loads lazily and then keeps the result. The first record from the service becomes
            ''' _lv and a second record, if there is one, becomes its linked value. If nothing is
            ''' found, a new record is created, initialised by the meter handler, and only its
            ''' EGM_ID property is saved.
            ''' </summary>
            Public Function GetLValue() As DAL.OBJ.LastMeterVal
                If _lv Is Nothing Then
                    Dim lvlst As List(Of LastMeterVal) = DAL.Serv.LastMeterValSv.Inst.ZgetlastValsList(egm)
                    If lvlst.Count > 0 Then
                        _lv = lvlst(0)
                        If lvlst.Count > 1 Then
                            _lv.LinkedMeterVal = lvlst(1)
                        End If
                    End If
                    If _lv Is Nothing Then
                        _lv = New LastMeterVal
                        _lv.EGM_ID = CInt(egm.PrimaryKey)
                        _lv.EGM_Parent = egm
                        InitNewlv(_lv)
                        _lv.SaveProperty(LastMeterVal.Prop.EGM_ID)
                    End If
                End If
                Return _lv
            End Function
            Friend ReadOnly Property PSAB As PSAAlertBuilder
                Get
                    Return _PSAB
                End Get
            End Property
            Public ReadOnly Property CardAlloc As CardAllocation
                Get
                    Return _CardAllocation
                End Get
            End Property

            Public ReadOnly Property JackpotUpdater As EgmJackpotUpdater
                Get
                    Return _EgmJackpotUpdater
                End Get
            End Property
            Public Sub ClearJCLLists()
                _EgmJackpotUpdater.ClearJCLLists()
            End Sub
            Friend ReadOnly Property NewSHolder As NewSessHolder
                Get
                    Return _NewSessHolder
                End Get
            End Property
            Friend ReadOnly Property LatAlert As LastAlerts
                Get
                    Return _LastAlerts
                End Get
            End Property
            ''' <summary>
            ''' Passes the call through to the session handler, which ResetAlltoLatestIncrement
            ''' advances.
            ''' </summary>
            Public ReadOnly Property CurrentSessionId As Long
                Get
                    Return _SessionHandler.CurrentSessionId
                End Get
            End Property
            ''' <summary>
            ''' _egm and _parent are assigned before the helpers that receive Me are created.
            ''' Registering METERMSG and DC here lets InitLastvalues and InitNewlv cast without
            ''' checking first.
            ''' </summary>
            Public Sub New(egm As Overriders.EGMLogic, parent As PMMachineInfoHandler)
                _egm = egm
                _parent = parent
                _sessionFinder = New SessionFinder(Me)
                _CardAllocation = New CardAllocation(Me)
                _ADLHolder = New ADLHolder(Me)
                AddFDH(METERMSG)
                AddFDH(DC)

            End Sub
            Private _parent As PMMachineInfoHandler
            Private _AlarmChecked As Boolean
            ''' <summary>
            ''' Returns an empty string when no machine is attached.
            ''' </summary>
            Public ReadOnly Property egmElectronicId As String
                Get
                    If _egm IsNot Nothing Then
                        Return _egm.egmElectronicId
                    Else
                        Return ""
                    End If
                End Get
            End Property
            ''' <summary>
            ''' If _egm is Nothing, the null-conditional gives Nothing and CInt turns it into 0.
            ''' </summary>
            Public ReadOnly Property EGM_ID As Integer
                Get
                    Return CInt(_egm?.PrimaryKey)
                End Get
            End Property
            ''' <summary>
            ''' If no machine is attached this returns the enum's default value.
            ''' </summary>
            Public ReadOnly Property MachineType As MachineTypes
                Get
                    Return _egm?.MachineType
                End Get
            End Property
            ''' <summary>
            ''' First registers the member's card with the allocation helper. When the
            ''' BuidNewMeterDataTables setting is on and the member id is not empty, it also records
            ''' a movement for the machine's site.
            ''' </summary>
            Public Function AddToMemberDataUpdater(md As ITMemberInfo)
                CardAlloc.Addcard(md, _egm)

                If SI._reg.BuidNewMeterDataTables Then
                    If md.MemberId <> "" Then
                        SI._AllTempMemberSessionhandler.AddMovement(md, egm.Site_ID)
                    End If
                End If
            End Function
            ''' <summary>
            ''' Reads the reset number before incrementing it, so the scheduler receives both the
            ''' old and the new number. For example, ResetNo 41 reports 41 as finished, with 42 as
            ''' the new number. Then it increments the reset count, advances the session id using
            ''' the message, and clears the remembered alerts.
            ''' </summary>
            Public Sub ResetAlltoLatestIncrement(msg As CSVMessage)
                Dim currentresetno As Long = _PMS.ResetNo
                _PMS.ResetNo += 1%
                _parent._reportScheduler.SetResetFinished(currentresetno, _PMS.CH.CurrentMessage, _PMS.ResetNo)
                _PMS.ResetCount += 1%
                _SessionHandler.IncrementSessionId(msg)

                _LastAlerts.clear()
            End Sub
            Private _egm As Overriders.EGMLogic
            Public ReadOnly Property egm() As Overriders.EGMLogic
                Get

                    Return _egm
                End Get
            End Property
            ''' <summary>
            ''' Returns Nothing (the enum default) when the machine has no site.
            ''' </summary>
            Public ReadOnly Property TicketingImport As TicketImportTypes
                Get
                    If _egm.Site_Parent IsNot Nothing Then
                        Return _egm.Site_Parent.TicketingImport
                    End If
                    Return Nothing
                End Get
            End Property
            Public ReadOnly Property Site_parent As Site
                Get
                    Return _egm.Site_Parent
                End Get
            End Property
            Public ReadOnly Property Site_ID As Integer
                Get

                    Return _egm.Site_ID

                End Get
            End Property
            ''' <summary>
            ''' Hands the current machine info record to the approval spec holder that sits two
            ''' levels up.
            ''' </summary>
            Public Sub UpdateEgmApprovalspec()
                _parent.parent._ApprovalSpecHolder.UpdateEgm(_PMS)
            End Sub
            ''' <summary>
            ''' Reads _PMS directly, so unlike PMMachineInfo it never loads or creates a record and
            ''' returns an empty string when none is loaded.
            ''' </summary>
            Public ReadOnly Property MachineId As String
                Get
                    If _PMS IsNot Nothing Then
                        Return _PMS.MachineId
                    Else
                        Return ""
                    End If
                End Get
            End Property
            ''' <summary>
            ''' Keeps one handler per message type name: it returns the existing entry, or builds
            ''' one with GetFundDiffholder and stores it.
            ''' </summary>
            Private Function AddFDH(MsgTypeName As String) As GetAdFDH
                If _dict.ContainsKey(MsgTypeName) = False Then
                    Dim t As GetAdFDH = GetFundDiffholder(MsgTypeName)
                    _dict.Add(MsgTypeName, t)
                    Return t
                Else
                    Return _dict(MsgTypeName)
                End If
            End Function
            Private _changefound As Boolean
            ''' <summary>
            ''' Clears _changefound and sends the message to its type's handler, creating that
            ''' handler on the type's first message.
            ''' </summary>
            Public Sub AddMessage(msg As CSVMessage)
                _changefound = False
                Dim fdh As GetAdFDH = AddFDH(msg.MsgTypeName)
                fdh.AddMessage(msg)
            End Sub

            Public Const DC As String = "DesiredConfig"
            Public Const METERMSG As String = "MeterReading"
            Private Const JG As String = "JackpotGroupMeterReading"
            ''' <summary>
            ''' Chooses a handler class by type name: meter readings get MeterFDH and jackpot group
            ''' readings get JackpotFDH2. DesiredConfig and every other name get DesiredconfigFDH2,
            ''' so for example an "Alarm" message would get a desired-config handler.
            ''' </summary>
            Public Function GetFundDiffholder(MsgTypeName As String)
                Select Case MsgTypeName
                    Case METERMSG
                        Return New MeterFDH(Me)
                    Case DC

                        Return New DesiredconfigFDH2(Me)
                    Case JG
                        Return New JackpotFDH2(Me)
                    Case Else
                        Return New DesiredconfigFDH2(Me)
                End Select
            End Function
            ''' <summary>
            ''' Creates the meter handler if needed. The DirectCast requires the stored METERMSG
            ''' entry to implement IMeterFDH.
            ''' </summary>
            Friend ReadOnly Property MetersDH As IMeterFDH
                Get
                    If _dict.ContainsKey(METERMSG) = False Then
                        _dict.Add(METERMSG, New MeterFDH(Me))
                    End If
                    Return DirectCast(_dict(METERMSG), IMeterFDH)
                End Get
            End Property
            Private _dict As New Dictionary(Of String, GetAdFDH)
            Private _PMS As ADLHolder.ADLPMSLogic
            ''' <summary>
            ''' The getter loads the record from the service the first time. If none exists, it
            ''' creates, links and saves a new one; if the loaded record is still new, it links and
            ''' saves it. On every path _egm.PMS ends up pointing to the same object as _PMS, and
            ''' the setter keeps the two in step as well.
            ''' </summary>
            Public Property PMMachineInfo As ADLHolder.ADLPMSLogic
                Get
                    If _PMS Is Nothing Then
                        _PMS = DAL.Serv.PMMachineInfoSv.Inst.GetMachine(Of ADLHolder.ADLPMSLogic)(_egm)
                        _egm.PMS = _PMS
                    End If

                    If _PMS Is Nothing Then
                        _PMS = New ADLHolder.ADLPMSLogic
                        _PMS.EGM_Parent = _egm
                        _egm.PMS = _PMS
                        _PMS.Saveme()
                    ElseIf _PMS.IsNew Then
                        _PMS.EGM_Parent = _egm
                        _egm.PMS = _PMS
                        _PMS.Saveme()
                    End If
                    Return _PMS
                End Get
                Set(value As ADLHolder.ADLPMSLogic)
                    _PMS = value
                    _egm.PMS = value
                End Set
            End Property
            ''' <summary>
            ''' Does nothing when no machine info record has been loaded.
            ''' </summary>
            Public Sub Clear()
                If _PMS IsNot Nothing Then
                    _PMS.Clear()
                End If
            End Sub
            ''' <summary>
            ''' Reuses an existing record if there is one, links it again to the machine, and saves
            ''' it through the service's SaveObject instead of through Saveme.
            ''' </summary>
            Friend Sub Creatnewpms()
                If _PMS Is Nothing Then _PMS = New ADLHolder.ADLPMSLogic
                _PMS.EGM_Parent = _egm
                _egm.PMS = _PMS
                DAL.Serv.PMMachineInfoSv.Inst.SaveObject(_PMS)
            End Sub
            Public Sub AdddToTotals(sprop As String, value As Long)
            End Sub
            ''' <summary>
            ''' Returns Nothing when no machine is attached.
            ''' </summary>
            Public Overrides Function ToString() As String
                Return egm?.ToString
            End Function
            Partial Public Class PSAAlertBuilder
                Private egmh As EGMHolder
                ''' <summary>
                ''' Shared by all builders. Its count decides whether multi-session non-member
                ''' inputs are built at all.
                ''' </summary>
                Private Shared _NonMemberBreaktimes As List(Of Integer)
                ''' <summary>
                ''' Always builds single-session non-member input from alls.Single. Multi-session
                ''' input from alls.MultiOrSingle, marked as GeneralMultiSession, is only built when
                ''' break times are configured. Both inputs are then sent to CheckAllAlertsSend,
                ''' with Nothing in place of the multi input when it was not built.
                ''' </summary>
                Friend Sub CheckNonmemberAlertsSend(dict As AllsessionHolder.DictShortLong, alls As AllsessionHolder.AllSesTotals, isnew As Boolean)

                    With egmh
                        Dim pssngle As _InputDataBase = _InputDataBase.GetNonMemberInputData(._egm, alls.Single, Nothing, SI)
                        Dim psmulti As _InputDataBase = Nothing
                        If _NonMemberBreaktimes.Count > 0 Then
                            psmulti = _InputDataBase.GetNonMemberInputData(._egm, alls.MultiOrSingle, MultiSessionStat.GeneralMultiSession, SI)
                        End If
                        If psmulti Is Nothing Then
                            CheckAllAlertsSend(pssngle, Nothing, Nothing)
                        Else
                            CheckAllAlertsSend(pssngle, psmulti, Nothing)
                        End If
                    End With
                End Sub
                Public Sub New(parent As EGMHolder)
                    egmh = parent
                End Sub

            End Class
        End Class
    End Class

End Class
