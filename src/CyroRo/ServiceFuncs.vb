' Hosts the service's central coordinator. One instance, published through the shared SI field
' when it is constructed, owns the socket, connection, machine-info, alert, import, archiving and
' reporting components and passes itself to most of them. The host calls InitFunctions first,
' which runs database fix-ups, creates the server socket and initialises each component. It then
' calls ConnectFunctions, which connects those components and starts this object's own worker
' thread. That thread repeats WorkerFunction until stopped, and each pass reads the clock once,
' then drives meter totals, ticket import, member sessions and alert creation in a fixed order.
' Shared state includes the newest meter update and read times, the cached site config settings,
' and the registry object whose listening port ToggleLiveStatus swaps.
Imports System.Data.SqlClient
Imports DAL.AMFundsSpreadSheet
Imports DAL.FundsSpreadSheetdtat
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp
Imports NMPDAL
Imports CyroRo.Emails
Imports CyroRo.Logging
Imports CyroRo.ServiceFuncs.ConnectionDatahandler
Imports CyroRo.ServiceFuncs.DataHandler2
Imports CyroRo.ServiceFuncs.InputConHandler
Imports CyroRo.ServiceFuncs.InputConHandler.InputServerSock.SHHoldertest
Imports CyroRo.ServiceFuncs.Overriders
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder.MeterdataLogic
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EgmDictionary
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EgmDictionary.PartialEgmListGetter
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EgmDictionary.PartialEgmListGetter.Minmax
Imports CyroRo.ServiceFuncs.ServerSocket
Imports SQLLib
Imports SQLLib.Exeptions
Imports SQLLib.Serv
Imports SQLLib.Serv.Init
Imports SULogic
Imports SULogic.ParentApps
Imports System.Diagnostics.CodeAnalysis


Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements IWinServFunctions
    Implements FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent

    Public Shared USEJSONDATA As Boolean = True

    Private _RemoteCopier As RemoteCopier
    Private _ExChecker As ExecutionTimeChecker

    Private _MemberPassThroughConnections As New MemberPassThroughConnections

    Private _RegularRptScheduler As RegularRptScheduler2

    Private _UnknownMeterTicketUpdater As New UnknownTicketUpdater

    Private _VenueSettings As VSLogic
    Private _AllAlertBuilder As New AllAlertBuilder(Me)
    Private _CSVTranslater As New CSVTranslater(Me)
    Private _EgmPkGetter As New REgmPkGetter(Me)
    Private _MachineIdImporter2 As MachineIdImporter2
    Private _TicketingUploader As TicketingUploader
    Private _workerStart As Date
    Private _CardInoutHandler As CardInoutHandler
    Private _OutputHandler2 As New OutputConnectionHandler2(Me)
    Private _PassThroughConnections As New PassThroughConnections
    Private _InputConHandler As New InputConHandler(Me)
    Private _ApprovalSpecHolder As ApprovalSpecHolder
    Private _PMMachineInfoHandler As PMMachineInfoHandler
    Private _WGDArchiver As New ArchiveLogic.Archiving.WGDArchiver
    Private _ArchIvingserviceExists As Boolean
    Private _RemoveUnused As RemoveUnused

    Private _ServerSocket As ServerSocket
    Private _FieldDataHolder As New FieldDataHolder(Me)
    Private _ConnectionDatahandler As New ConnectionDatahandler(Me)
    Private _DataHandler As New DataHandler2(Me)
    Private _reg As NMPApp.AmRegistry

    Private _lScSettings As SCSett
    Private _regdb As NMPApp.AmRegistry.DataBaseSettings
    ''' <summary>
    ''' Assigned in the constructor, and many members reach settings and helpers through SI rather
    ''' than Me, so constructing a second instance repoints all of them to the newer one.
    ''' </summary>
    Public Shared SI As ServiceFuncs
    ''' <summary>
    ''' While this is Nothing, GetDate falls back to the system clock. Assigning a getter replaces
    ''' every SI.GetDate reading used by initialisation and the worker cycle.
    ''' </summary>
    Dim _dategetter As CR.IDateGetter
    Public Const USETEMPDATA As Boolean = True
    Public ISTEST As Boolean = False

    Private _LastAction As String = ""
    Private _HasTicketImport As Boolean
    Private _TRicketImportinitialised As Boolean

    ''' <summary>
    ''' The year-1900 value marks "nothing seen yet". While it holds, LastUpdatetime and
    ''' LastReadTime report Now instead.
    ''' </summary>
    Private _LastUpdateTime As Date = #1/1/1900#
    Private _lastReadTime As Date = #1/1/1900#

    Private _TempMemberSSv As TempMemberSessionSv

    Public ReadOnly Property RegRptScheduler As RegularRptScheduler2
        Get
            Return _RegularRptScheduler
        End Get
    End Property

    Private _AlertCheckingFilter As AlertChecking

    Public ReadOnly Property UnknownUpdater As UnknownTicketUpdater
        Get
            Return _UnknownMeterTicketUpdater
        End Get
    End Property

    Public ReadOnly Property LastUpdatetime As Date
        Get
            ' An unset update time reads as the current moment, so callers never receive the 1900
            ' marker.
            If _LastUpdateTime = #1/1/1900# Then
                Return Now()
            Else
                Return _LastUpdateTime
            End If
        End Get

    End Property

    Public PASSTHROUGHONLY As Boolean = False
    Private _SessionLogger As ISessionlogger

    ''' <summary>
    ''' Falls back to the debug log when no session logger has been assigned, so session messages
    ''' are never dropped for lack of a logger.
    ''' </summary>
    Protected Sub Logsession(msg As String)
        If SessionLogger IsNot Nothing Then
            SessionLogger.LogSession(msg)
        Else
            LogInDebug(msg)
        End If
    End Sub


    ''' <summary>
    ''' Only ever moves the stored time forward. Feeding records of 10:05 and then 10:02 leaves
    ''' 10:05 in place.
    ''' </summary>
    Public Sub SetMaxUpdateTime(adl As MeterdataLogic)
        If _LastUpdateTime < adl.UpdateTime Then
            _LastUpdateTime = adl.UpdateTime
        End If
    End Sub

    ''' <summary>
    ''' Same forward-only rule as SetMaxUpdateTime, applied to the meter read time.
    ''' </summary>
    Public Sub SetMaxReadTime(adl As MeterdataLogic)
        If _lastReadTime < adl.ReadTimeDate Then
            _lastReadTime = adl.ReadTimeDate
        End If
    End Sub
    ''' <summary>
    ''' Seeds both high-water times from the last stored current-meter record, so a restart resumes
    ''' from saved data. With no record, both stay at the 1900 marker.
    ''' </summary>
    Public Sub InitMaxtimes()
        Dim au = AACurrentMeterData.DB.Getlast(Of AMC)
        If au IsNot Nothing Then
            _LastUpdateTime = au.UpdateTime
            _lastReadTime = au.ReadTime
        End If
    End Sub
    Private _siteidset As Boolean
    Private _vidset As Boolean
    Private _ShoudSender As IShouldSend
    Private _ParamDelegate As CR.Delegates.ParameterDelegate
    Private _ISLIVE As Boolean

    Private _SiteHolder As New SiteHolder(Me)
    Private _TempDataUpdate As New TempDataUpdate(Me)

    Private ReadOnly Property LastReadTime As Date
        Get
            If _lastReadTime = #1/1/1900# Then
                Return Now()
            Else
                Return _lastReadTime
            End If
        End Get

    End Property

#Region "Regitration"

    Public Const USENEWREGISTRATION As Boolean = False
    Private _registration As SULogic.RegService.ClientRegistrationServiceFuncs

    Private _Upgrader As New SULogic.ParentApps.ApplicationService.Client_in_ApplicationService(Me)

    Private _SiteTimeDiffs As SiteTimeDiffs

    Private _AllTempMemberSessionhandler As AllTempMemberSessionhandler

#End Region

    ''' <summary>
    ''' Init runs before the object is returned, so callers always receive a ready holder.
    ''' </summary>
    Public Function CreateNewSHHoldertest() As InputConHandler.InputServerSock.SHHoldertest
        Dim ob As New InputConHandler.InputServerSock.SHHoldertest
        ob.Init()
        Return ob
    End Function

    ''' <summary>
    ''' Relies on InitFunctions having run, because _ServerSocket is only created there. Me.Start
    ''' launches the worker thread that repeats WorkerFunction.
    ''' </summary>
    Public Function ConnectFunctions() As Boolean Implements IWinServFunctions.ConnectFunctions
        _ServerSocket.Connect()
        _DataHandler.MsgSyncQue.Start()
        Me.Start()

        _OutputHandler2.ConnectAll()
        _PassThroughConnections.ConnectandStart()
        _MemberPassThroughConnections.ConnectandStart()
        _InputConHandler.Connect()

        _Upgrader.ConnectandStart()

        _RegularRptScheduler.Start()
        Return True
    End Function

    Public Sub InitFunctions() Implements IWinServFunctions.InitFunctions

        ' The clock is read once up front so the same start time can later be compared with the
        ' stored last run time.
        Dim n As Date = SI.GetDate
        InitMaxtimes()

        ' In test mode this startup session fix is skipped. WorkerFunction applies the same guard
        ' to its per-cycle call.
        If Not SI.ISTEST Then
            OldMembersessionFixer.Inst.RunFix(10)

        End If


        _AllAlertBuilder.InitRefresh()
        _CardInoutHandler.Init()

        ' Creates the temp-table record if none exists and stamps its last-delete time the first
        ' time round, so later clearing logic always has a real date to compare against.
        Dim TTD = TempTableDataSv.Inst.GetOne
        If TTD Is Nothing Then
            TTD = New TempTableData
        End If

        If TTD.TimeLastDelete = #1/1/1900# Then
            TTD.TimeLastDelete = Now
            TempTableDataSv.Inst.SaveObject(TTD)
        End If
        InitArchiving()


        ' The shared logger is captured here, before the fix-up calls and component set-up below
        ' that use or receive it.
        _logger = NMLogger.Inst

        ' Database fix-ups run before any holder loads its data, so the holders read
        ' already-corrected rows.
        DBInit.JackpotLevelFixer.FixJackpotLevels()


        DBInit.UpdatesiteTicketing()
        DBInit.Fixalertdatasessionpks()
        DBInit.UpdatememberData()
        DBInit.InitSitefromSiteConfig()
        DBInit.InitMemberDataCreationtimesetting()
        DBInit.InitTempMemberSites()
        DBInit.FixMachineGroups()
        DBInit.UpdateSiteNamesinReg()
        DBInit.DeleteDoubleMemberdata(_logger)
        ' Turns off registry writes before the server socket is built from _reg. ToggleLiveStatus
        ' is the only place shown that turns them back on.
        _reg.ShouldWrite = False
        _TempDataUpdate.Init()
        _ServerSocket = New ServerSocket(Me, _reg)

        _SiteHolder.Init()
        _ApprovalSpecHolder.Init()
        _EgmPkGetter.Logger = _logger
        _EgmPkGetter.Init()
        _FieldDataHolder.Init()


        _ConnectionDatahandler.Init()

        ' Loggers are assigned after the socket and handlers exist. The Logger setter skips
        ' components that are still Nothing, so it cannot do this job before InitFunctions.
        _ServerSocket.Logger = _logger
        _DataHandler.MsgSyncQue.Logger = _logger
        _ConnectionDatahandler.Logger = _logger
        _DataHandler.Logger = _logger
        AnEmailCreator.Inst.Logger = _logger

        _PMMachineInfoHandler.Init()

        _OutputHandler2.Init()
        _OutputHandler2.Logger = _logger
        _MachineIdImporter2.Logger = _logger
        _MachineIdImporter2.InitRefresh()

        _InputConHandler.Init()
        _InputConHandler.Logger = _logger

        _Upgrader.Init(_logger, Nothing)
        LogInDebug("BuildEgmdicts Upgrader")

        _RegularRptScheduler.Logger = _logger
        _RegularRptScheduler.Init()

        _PMMachineInfoHandler.Logger = _logger
        _PassThroughConnections.Init()
        _PassThroughConnections.Logger = _logger

        _MemberPassThroughConnections.Init()
        _MemberPassThroughConnections.Logger = Logger

        PSLogic.PSAlertBuilder.inst.Init()
        LorbeZo.TempMainArchived.AllWatchGroupData.Inst.Logger = _logger

        _PMMachineInfoHandler.TFKeeper5.Init()
        _RemoveUnused.Init()

        ' The temp member session handler is only initialised when the registry enables the new
        ' meter data tables. WorkerFunction still calls its RunOnMainThread on every cycle.
        If SI._reg.BuidNewMeterDataTables Then
            _AllTempMemberSessionhandler.Init()
        End If
        checkdebug()
        _SiteTimeDiffs.Init()
        ' If the previous run is judged to have been interrupted, the run-time gap is handed to
        ' the EGM dictionary so it can account for it.
        Dim rd = SaveLastRunTimeCheckDiff(n)
        If rd IsNot Nothing Then
            If rd.WasInterrupted Then
                SI.LogAlways("Was Interrupted LastMD SetRuntimeDiffs on Init " & rd.getFullstring)
                _PMMachineInfoHandler.EgmDict.SetRuntimeDiffs(rd)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Can run before InitFunctions, so each component that may not exist yet is checked for
    ''' Nothing first. Components created as field initialisers are set directly.
    ''' </summary>
    Public Overrides Property Logger() As CR.Logging.ALogBase
        Get
            Return MyBase.Logger
        End Get
        Set(ByVal value As CR.Logging.ALogBase)
            _logger = value

            If _ServerSocket IsNot Nothing Then
                _ServerSocket.Logger = value
            End If
            If _DataHandler.MsgSyncQue IsNot Nothing Then
                _DataHandler.MsgSyncQue.Logger = value
            End If
            If _ConnectionDatahandler IsNot Nothing Then
                _ConnectionDatahandler.Logger = value
            End If
            If _DataHandler IsNot Nothing Then
                _DataHandler.Logger = value
            End If


            If _EgmPkGetter IsNot Nothing Then
                _EgmPkGetter.Logger = value
            End If
            If _MachineIdImporter2 IsNot Nothing Then
                _MachineIdImporter2.Logger = value
            End If


            AnEmailCreator.Inst.Logger = _logger

            _InputConHandler.Logger = value
            _WGDArchiver.Logger = value
            checkdebug()

        End Set
    End Property

    ''' <summary>
    ''' Always returns the previous and current run times. The stored time is only overwritten when
    ''' it is more than 10 seconds older. Stored 10:00:00 and rundate 10:00:05 leaves it unchanged,
    ''' while 10:00:15 saves the new value.
    ''' </summary>
    Public Function SaveLastRunTimeCheckDiff(rundate As Date) As Rundates
        Dim lastRunTime As Date = SCF.LastRunTime
        Dim rd As New Rundates
        rd.currentruntime = rundate
        rd.LastRunTime = lastRunTime
        If lastRunTime.AddSeconds(10) < rundate Then
            SCF.LastRunTime = rundate
            SCF.SaveOneProperty(SiteConfigSetting.Prop.LastRunTime)
        End If
        Return rd
    End Function
    Public ReadOnly Property AB As AllAlertBuilder
        Get
            Return _AllAlertBuilder
        End Get
    End Property
    Public ReadOnly Property CSVBuilder As CSVTranslater
        Get
            Return _CSVTranslater
        End Get
    End Property

    Public ReadOnly Property DH As DataHandler2
        Get
            Return _DataHandler
        End Get
    End Property

    ''' <summary>
    ''' Status becomes Running before OnStart so the worker loop can start. The Finally block sets
    ''' the reset event and marks Shutdown even after an abort, so anything waiting on _Are is
    ''' released.
    ''' </summary>
    Protected Overrides Sub Runthread()
        _ThreadStatus = ThreadStatus.Running
        OnStart()
        LogAlways(Name & " Thread Commenced")
        _Are = New Threading.ManualResetEvent(False)
        Try
            RunWorker()
        Catch tae As Threading.ThreadAbortException
            LogException(Name & " Thread Shutdown By Abort", tae)
        Finally
            _Are.Set()
            LogAlways(Name & " Thread Finished")
            OnStop()
            _ThreadStatus = ThreadStatus.Shutdown
        End Try
    End Sub

    ''' <summary>
    ''' Each pass runs one full cycle and then waits. The loop ends when status leaves Running or
    ''' when RunWait returns False.
    ''' </summary>
    Protected Overrides Sub RunWorker()
        Do While _ThreadStatus = ThreadStatus.Running
            WorkerFunction()
            If Not RunWait() Then
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' One service cycle. The order matters: limits are refreshed first, machine IDs are imported,
    ''' then totals and clearing, connection work, ticket import, member sessions, and finally
    ''' alerts built from the session and limit data gathered earlier in the same pass.
    ''' </summary>
    Protected Overrides Sub WorkerFunction()
        PSAlertLogger.Inst.StartLogginIfTime()
        _PMMachineInfoHandler.PMMachineUpdater.UpdateMachineInfo()
        If Not SI.ISTEST Then
            OldMembersessionFixer.Inst.RunFix(2)
        End If
        Dim i As PMMachineInfoHandler.EgmDictionary
        _ExChecker.StartLogging()
        ' Computes the max/min values that the CreateMiscAmlAlerts calls at the end of this cycle
        ' read back.
        _PMMachineInfoHandler.EgmDict.PartialListGetter.SetMaxMin()
        ' The start time is recorded here so the cycle time logged at the end covers everything
        ' from this point.
        _workerStart = Now
        Try
        Catch ex As UpgraderApp.Registration.RegistrationException
            Throw ex
        End Try
        PSLogic.PSAlertBuilder.inst.Refresh()
        _MachineIdImporter2.InitRefresh()
        ' Import failures are logged and not rethrown so a bad file cannot stop the rest of the cycle.
        Try
            _MachineIdImporter2.ImportAllWholeFiles()
        Catch ex As Exception
            LogException("ImportAllWholeFiles", ex)
        End Try

        ' A single timestamp is used for every time-based step in this cycle, so they all agree
        ' about "now".
        Dim n As Date = SI.GetDate

        'Daily Site Interupt Ebet calcs etc
        Dim ct As Boolean = _TempDataUpdate.IsTimeForClear(n)

        ' ct is True when the daily clear is due. The totals step receives it before any clearing
        ' happens.
        _PMMachineInfoHandler.TFKeeper5.CalulateTotalsandsend(n, ct)
        ' On a clear cycle, unmatched tickets are saved against a time one minute ahead, unknown
        ' meter tickets are updated in clearing mode, temp data is deleted, and the alert send
        ' record is reset. Otherwise only the unknown-ticket update runs, in normal mode.
        If ct Then
            _PMMachineInfoHandler.TicketinChecker.DeleteSaveUnmatchedTickets(n.AddMinutes(1))
            _UnknownMeterTicketUpdater.UpdateUnknownMeterTickets(_PMMachineInfoHandler.EgmDict, n, True)
            _TempDataUpdate.RuntempdeleteandClear(n)
            _AllAlertBuilder.Alertsendkeeper.Clear()
        Else
            _UnknownMeterTicketUpdater.UpdateUnknownMeterTickets(_PMMachineInfoHandler.EgmDict, n, False)
        End If

        _InputConHandler.RunonMainThread(n)
        _ConnectionDatahandler.RunonmainThread()

        ' In test mode archiving is skipped.
        If Not ISTEST Then
            RunArchivingifNoService()
        End If

        NMLogger.Inst.DeleteOldLogFiles(10)
        _OutputHandler2.SendheartbeatsfNeedeed()
        _RemoveUnused.RunonMainThread()


        _OutputHandler2.Refresh()
        ' Ticket import runs only when the site has ticketing imports and the venue setting has
        ' not stopped it. Each outcome is written to the PS alert log.
        If HasTicketImport Then
            If Not _VenueSettings.StopTicketImport Then
                LogPSA("CheckForNewTickets")
                _PMMachineInfoHandler.TicketinChecker.CheckForNewTicketsandJoins()
            Else
                LogPSA("StopTicketImport")
            End If
        Else
            LogPSA("No Ticket Import")
        End If
        ' Old member sessions are repaired before new ones are built from the EGM dictionary, so
        ' joining and alerting see the corrected sessions.
        _PMMachineInfoHandler.TicketinChecker.OldMembersessionfixer.Fixoldsessions(n)
        _AllTempMemberSessionhandler.RunOnMainThread(n)

        EbetCardCreator.CreateCardUpdateMembersessions()
        _ExChecker.SetStageLog("After  EbetCardCreator.CreateCardUpdateMembersessions")
        tmslistHolder.BuildMembersessions(_PMMachineInfoHandler.EgmDict)

        _ExChecker.SetStageLog("After  tmslistHolder.BuildMembersessions")
        LogPSA("JoinsessionsandCreateAmlandNMAlerts")

        JoinsessionsandCreateAmlandNMAlerts(_PMMachineInfoHandler.EgmDict)
        _ExChecker.SetStageLog("After  CheckupdatandsaveWGDS")

        SI._AllAlertBuilder.MemAlertBuilder.Checkalerts(_PMMachineInfoHandler.EgmDict)
        _ExChecker.SetStageLog("After  MemAlertBuilder.Checkalerts")
        ' The same four calls run on every cycle, one per alert severity, each using this cycle's
        ' max/min values and EGM dictionary.
        i = _PMMachineInfoHandler.EgmDict
        Dim mm = _PMMachineInfoHandler.EgmDict.PartialListGetter.MaxMinvalues
        CreateMiscAmlAlerts(mm, i, AlertdataSeverity.DisableNonLoggernHang)
        CreateMiscAmlAlerts(mm, i, AlertdataSeverity.JustDiscoveredMachineOutOfService)
        CreateMiscAmlAlerts(mm, i, AlertdataSeverity.AutoUnLockCardNotAtAllGamesMutigame)
        CreateMiscAmlAlerts(mm, i, AlertdataSeverity.MachinesetupReviewrequired)

        _ExChecker.SetStageLog("After FundOutAlertBuilder.CreateFundsoutAlerts")
        ' Timing and PS alert logging opened at the top of the cycle are closed here, on the
        ' normal path.
        _ExChecker.LogtotalCycleTime()
        _ExChecker.EndLogging()
        LogAlways("Worker One Cycle complete Time " & (Now() - _workerStart).ToString)
        PSAlertLogger.Inst.StopLogging()

    End Sub
    Public ReadOnly Property OutputHandler As OutputConnectionHandler2
        Get
            Return _OutputHandler2
        End Get
    End Property
    Public ReadOnly Property InputHandler As InputConHandler
        Get
            Return _InputConHandler
        End Get
    End Property

    Public ReadOnly Property PMH As PMMachineInfoHandler
        Get
            Return _PMMachineInfoHandler
        End Get
    End Property
    ''' <summary>
    ''' Built-in archiving is prepared only when a separate archive service is not found. The result
    ''' is cached and decides, on every cycle, whether RunArchivingifNoService does anything.
    ''' </summary>
    Private Sub InitArchiving()
        _ArchIvingserviceExists = _WGDArchiver.DoesSeviceExist()
        If Not _ArchIvingserviceExists Then
            LogAlways("Archive service does not exist")
            _WGDArchiver.Init()
            If _logger IsNot Nothing Then
                _WGDArchiver.Logger = _logger
            End If
        Else
            LogAlways("Archive service exists do not run archiving")
        End If
    End Sub
    ''' <summary>
    ''' Registry values are re-read before each archive run. Failures are logged so the rest of the
    ''' worker cycle continues.
    ''' </summary>
    Private Sub RunArchivingifNoService()
        If Not _ArchIvingserviceExists Then
            Try
                _WGDArchiver.reg.ReadAll()
                _WGDArchiver.RunArchive()
            Catch ex As Exception
                ServiceFuncs.SI.LogException("archiving", ex)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' The site query runs once per instance, and the cached answer is reused on every later cycle.
    ''' </summary>
    Private ReadOnly Property HasTicketImport As Boolean
        Get
            If Not _TRicketImportinitialised Then
                _HasTicketImport = DAL.Serv.Sitesv.Inst.HasTicketingImports()
                _TRicketImportinitialised = True
            End If
            Return _HasTicketImport
        End Get
    End Property

    ''' <summary>
    ''' Field initialisers that pass Me have already run before this body, and so before SI is
    ''' assigned. The registry is read first so the static socket timeout and log frequency are set
    ''' before any socket exists.
    ''' </summary>
    Public Sub New()

        _reg = New NMPApp.AmRegistry
        ServerSocket.BuffWithTimeout.CompletionData.TimeoutSeconds = _reg.TimeoutSeconds
        ServerSocket.BuffWithTimeout.CompletionData.LogtimeFrequency = _reg.MessagelogTimeFrequency
        _ExChecker = New ExecutionTimeChecker
        _lScSettings = SiteConfigSettingSv.Inst.ZGetSiteConfigof(Of SCSett)
        AMLS.AMLREsults2.ExcludeTicketsOutToEGM = _lScSettings.ExcludeTicketoutForAML
        ' Set before the components below are constructed, so they can reach the instance through
        ' SI.
        SI = Me
        SQLLib.ObjectBased.DataTableHolder.Inst.Initialise("NMPDAL")
        _MemberPassThroughConnections = New MemberPassThroughConnections
        _AllTempMemberSessionhandler = New AllTempMemberSessionhandler(Me)
        _CardInoutHandler = New CardInoutHandler(Me)
        _ApprovalSpecHolder = New ApprovalSpecHolder(Me)
        _MachineIdImporter2 = New MachineIdImporter2
        _regdb = New NMPApp.AmRegistry.DataBaseSettings
        _regdb.ShouldWrite = False
        _RemoveUnused = New RemoveUnused(Me)
        _RegularRptScheduler = New RegularRptScheduler2(Me)
        _RemoteCopier = New RemoteCopier(Me)
        _PMMachineInfoHandler = New PMMachineInfoHandler(Me)

        _SiteTimeDiffs = New SiteTimeDiffs(Me)

        ' Venue settings are read once here. StopTicketImport is checked against this copy on
        ' every cycle.
        _VenueSettings = VenueSetting.DB.GetVenuesetting(Of VSLogic)
    End Sub

    ''' <summary>
    ''' Updates the cached site config and saves it through the same object that SCF returns.
    ''' </summary>
    Public Sub SetNewResetTime(dt As Date)
        _lScSettings.SiteTimeForValueReset = dt
        _lScSettings.SaveMe()
    End Sub

    ''' <summary>
    ''' Lazily reloads the site config settings if they are missing and otherwise keeps returning
    ''' the same cached object, so changes made through it persist for the instance.
    ''' </summary>
    Private ReadOnly Property SCF As SCSett
        Get
            If _lScSettings Is Nothing Then
                _lScSettings = SiteConfigSettingSv.Inst.ZGetSiteConfigof(Of SCSett)
            End If
            Return _lScSettings
        End Get
    End Property

    Public Sub SetEndofGroup()

    End Sub

    ''' <summary>
    ''' Live status is derived purely from the registry listening port, so it follows
    ''' ToggleLiveStatus.
    ''' </summary>
    Public ReadOnly Property ISLIVE As Boolean
        Get
            Return _reg.ListeningPort = 2346
        End Get
    End Property


    ''' <summary>
    ''' Swaps the registry port between its two values and sets every AM connection's listening port
    ''' to the value paired with the new registry port. Registry writes are enabled only around the
    ''' port change.
    ''' </summary>
    Public Sub ToggleLiveStatus()
        _reg.ShouldWrite = True
        Dim _NewPort As Integer
        If _reg.ListeningPort = 2346 Then
            _reg.ListeningPort = 2347
            _NewPort = 6678
        Else
            _reg.ListeningPort = 2346
            _NewPort = 6677
        End If

        _reg.ShouldWrite = False
        ' Each connection's new port is saved as a single property, so no other fields of the
        ' connection are rewritten.
        Dim Vsettings = AMConnectionSv.Inst.GetConnections(False)
        For Each we As AMConnection In Vsettings
            we.ListeningPort = _NewPort
            AMConnectionSv.Inst.SaveObjectOneProperty(we, AMConnection.Prop.ListeningPort)
        Next

        ' The input handler is re-initialised so it picks up the new connection ports even when
        ' the service is not running.
        _InputConHandler.Init()

        ' While running, the server socket is rebuilt on the new port only if it was connected,
        ' and the input handler is closed and reconnected.
        If IsConnectedOrRunning Then
            If _ServerSocket.IsConnectedandRunning Then
                _ServerSocket.Close()
                _ServerSocket = New ServerSocket(Me, _reg)
                _ServerSocket.Connect()
            End If
            _InputConHandler.Close()
            _InputConHandler.Connect()
        End If
    End Sub

    Public Sub LogPSAlways(msg As String)
        PSAlertLogger.Inst.Logindebug(msg)
    End Sub
    Public Sub LogPSA(msg As String)

        PSAlertLogger.Inst.Logindebug(msg)
    End Sub

    Public Sub LogAML(msg As String)
        AMLLogger.Inst.Logindebug(msg)
    End Sub

    Public Sub LogJackpot(msg As String)
        JackpotLogger.Inst.Logindebug(msg)
    End Sub


    ''' <summary>
    ''' True when the stored last run time falls within the 30 minutes before the current date
    ''' getter time.
    ''' </summary>
    Public Function NotLongsincelastRun() As Boolean
        Dim dt As Date = SCF.LastRunTime
        Return dt > SI.GetDate.AddMinutes(-30)
    End Function

    ''' <summary>
    ''' Returns Nothing when the EGM is unknown.
    ''' </summary>
    Public Function Getsite(egm_id As Integer) As DAL.OBJ.Site
        Dim el = _EgmPkGetter.Getegm(egm_id)
        Return el?.Site_Parent
    End Function

    ''' <summary>
    ''' Uses the site's cycle time, falls back to the configured update interval when that is 0 or
    ''' the EGM is unknown, then halves it. 90 gives 45. The halved value is converted back to
    ''' Integer with half-to-even rounding, so 45 gives 22.
    ''' </summary>
    Public Function GetTimeDiffByEGM(egm_id As Integer) As Integer
        Dim el = _EgmPkGetter.Getegm(egm_id)
        Dim i As Integer
        If el IsNot Nothing Then
            i = SI._SiteTimeDiffs.GetcycleTimeSeconds(el.Site_ID)
        End If

        If i = 0 Then
            i = SI.SCF.UpdateTimeInSeconds
        End If
        Return i / 2
    End Function

    ''' <summary>
    ''' Same halving and fallback as GetTimeDiffByEGM, keyed by site ID directly.
    ''' </summary>
    Public Function GetTimediff(Siteid As Integer) As Integer
        Dim i As Integer = SI._SiteTimeDiffs.GetcycleTimeSeconds(Siteid)

        If i = 0 Then
            i = SI.SCF.UpdateTimeInSeconds
        End If
        Return i / 2
    End Function

    Friend Function GetSiteId(EGM_ID As Integer) As Integer
        Return _EgmPkGetter.Getegm(EGM_ID)?.Site_ID
    End Function
    Friend Function GetEGM(EGM_ID As Integer) As Overriders.EGMLogic
        Return _EgmPkGetter.Getegm(EGM_ID)
    End Function
    Friend Function Getsite(ipdaddress As String) As REgmPkGetter.SiteLogic
        Return _EgmPkGetter.GetSite(ipdaddress)
    End Function

    Friend Function GetEGMFromMIdIP(machineid As String, ipaddress As String) As EGM
        Return _EgmPkGetter.GetEGMFromMIdIP(machineid, ipaddress)

    End Function

    ''' <summary>
    ''' Returns the shared TempMemberSessionSv instance unless another one has been assigned, which
    ''' then replaces it for all callers.
    ''' </summary>
    Property TempMemberSSv As TempMemberSessionSv
        Get
            If _TempMemberSSv Is Nothing Then
                Return TempMemberSessionSv.Inst
            Else
                Return _TempMemberSSv
            End If
        End Get
        Set(value As TempMemberSessionSv)
            _TempMemberSSv = value
        End Set
    End Property

    ''' <summary>
    ''' Same fallback as GetTimediff but returns the full cycle without halving, so 90 stays 90.
    ''' </summary>
    Public Function GetcycleTimeSeconds(siteid As Integer)
        Dim p As Integer = _SiteTimeDiffs.GetcycleTimeSeconds(siteid)
        If p = 0 Then
            p = SI.SCF.UpdateTimeInSeconds
        End If
        Return p
    End Function

    Public Property LastAction As String
        Get
            Return _LastAction
        End Get
        Set(value As String)
            _LastAction = value
        End Set
    End Property

    ''' <summary>
    ''' The filter is also pushed into the PS alert builder's dictionary, so both always hold the
    ''' same filter.
    ''' </summary>
    Public Property AlertCheckingFilter As AlertChecking
        Get
            Return _AlertCheckingFilter
        End Get
        Set(value As AlertChecking)
            _AlertCheckingFilter = value
            PSLogic.PSAlertBuilder.inst.AllDictionary.AlertCheckingFilter = value
        End Set
    End Property

    Public Property Dategetter As CR.IDateGetter
        Get
            Return _dategetter
        End Get
        Set(value As CR.IDateGetter)
            _dategetter = value
        End Set
    End Property

    Public Property SessionLogger As ISessionlogger
        Get
            Return _SessionLogger
        End Get
        Set(value As ISessionlogger)
            _SessionLogger = value
        End Set
    End Property

    Private Function GetDate() As Date
        If _dategetter Is Nothing Then
            Return Now
        Else
            Return _dategetter.getdate
        End If

    End Function

    ''' <summary>
    ''' Writes the venue ID from the incoming data at most once per instance. _vidset blocks repeat
    ''' saves, and only the VenueId property is persisted.
    ''' </summary>
    Public Sub SetVenueId(mdb As JsonObjects.MaxDataBase)
        If _siteidset = False Then
            If SCF IsNot Nothing Then
                If _vidset = False Then
                    SCF.VenueId = mdb.VenueId
                    SiteConfigSettingSv.Inst.SaveObjectOneProperty(SCF, SiteConfigSetting.Prop.VenueId)
                    _vidset = True
                End If

            End If
        End If
    End Sub
End Class
