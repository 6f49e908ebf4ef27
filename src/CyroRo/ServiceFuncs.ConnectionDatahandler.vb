' Runs the service's lifecycle and hosts helpers that track per-site connection health and map
' incoming CSV messages to site and EGM keys. ConnectionDatahandler.Init loads every site with an
' IP address into a dictionary keyed by that IP. Updatecondata is then called for each incoming
' buffer to stamp receipt times. RunonmainThread polls those stamps, sends connection alerts
' through _OutputHandler2 and saves each site's connection record. REgmPkGetter.Init builds
' in-memory site, EGM and machine-id indexes that GetPkUpdate then reads, so Init has to run
' before any message is resolved.
Imports System.Collections.Concurrent
Imports CR
Imports CR.Delegates
Imports NMPApp
Imports DAL
Imports DAL.Serv
Imports CR.Bytes
Imports CR.DateFMT
Imports Microsoft.Win32
Imports DAL.OBJ
Imports SQLLib.Serv
Imports CR.Logging
Imports CR.ArrayExtensions
Imports CR.ThreadClasses
Imports PSReportLogic.PeriodOutput.ReportLib
Imports UpgraderApp.Registration


Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements IRegGrandparent


    ''' <summary>
    ''' Stores the venue id from the first message that carries a non-empty id differing from the
    ''' saved one. _siteidset only turns True after such a change, so while the ids match, the check
    ''' repeats on every call.
    ''' </summary>
    Public Sub SetVenueId(csvmessage As CSVTranslater.CSVMessage)
        If Not _siteidset Then
            If csvmessage.VenueId <> "" Then
                If SCF.VenueId <> csvmessage.VenueId Then
                    SCF.VenueId = csvmessage.VenueId
                    SiteConfigSettingSv.Inst.SaveObjectOneProperty(SCF, SiteConfigSetting.Prop.VenueId)
                    _siteidset = True
                End If
            End If
        End If
    End Sub

    Property ShoudSender As IShouldSend
        Get
            Return _ShoudSender
        End Get
        Set(ByVal value As IShouldSend)
            _ShoudSender = value
        End Set
    End Property

    ''' <summary>
    ''' Pauses or resumes the sync queue of _DataHandler by passing the flag straight through; no
    ''' state is kept here.
    ''' </summary>
    Public Property IsPaused As Boolean
        Get
            Return _DataHandler.MsgSyncQue.IsPaused
        End Get
        Set(ByVal value As Boolean)
            _DataHandler.MsgSyncQue.IsPaused = value
        End Set
    End Property

    ''' <summary>
    ''' With no IShouldSend assigned, output is allowed by default.
    ''' </summary>
    Private Function ShouldSendOutput() As Boolean
        If ShoudSender Is Nothing Then Return True
        Return ShoudSender.ShouldsendOutput
    End Function

    ''' <summary>
    ''' Always reports False, and the setter discards whatever is assigned.
    ''' </summary>
    Property IsStarting As Boolean Implements Init.IWinServFunctions.IsStarting
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property


    Public Sub setParamform(frm As IFormWithParamaterDelegate)
        _ParamDelegate = New ParameterDelegate(frm)
    End Sub

    ''' <summary>
    ''' A no-op until setParamform has supplied a form.
    ''' </summary>
    Protected Sub Rundelegate(ByVal str As String)
        If _ParamDelegate IsNot Nothing Then
            _ParamDelegate.DelegateFunc(str)
        End If
    End Sub

    ''' <summary>
    ''' Connection state is taken from the sync queue, not from this thread's own running state.
    ''' </summary>
    ReadOnly Property IsConnectedOrRunning As Boolean Implements Init.IWinServFunctions.IsConnectedOrRunning
        Get
            Return _DataHandler.MsgSyncQue.IsRunningorStarting
        End Get
    End Property

    Private Event xOnStop As Init.IWinServFunctions.OnStopEventHandler Implements Init.IWinServFunctions.OnStop
    Private Sub checkdebug()
        SI.LogAlways("running in release")
    End Sub

    ''' <summary>
    ''' Registration writes are switched off once startup has finished.
    ''' </summary>
    Public Sub StartupComplete() Implements SULogic.FileClient.IGrandParent.StartupComplete, IRegGrandparent.StartupComplete, Init.IWinServFunctions.StartupComplete
        _reg.ShouldWrite = False
    End Sub


    ''' <summary>
    ''' Closes the listening socket first, if one exists, then the sync queue, outputs, pass-through
    ''' connections and input handler, then the base thread, then the upgrader and report scheduler.
    ''' </summary>
    Public Overrides Sub StopMe() Implements Init.IWinServFunctions.StopMe
        If _ServerSocket IsNot Nothing Then
            _ServerSocket.Close()
        End If
        _DataHandler.MsgSyncQue.StopMe()
        _OutputHandler2.CloseAll()
        _PassThroughConnections.StopandClose()
        _MemberPassThroughConnections.StopandClose()
        _InputConHandler.Close()
        MyBase.StopMe()
        _Upgrader.Stopme()
        _RegularRptScheduler.Close()
        LogInDebug("Finished stopme")

    End Sub
    Public Sub AfterFinalShutdown() Implements SULogic.FileClient.IGrandParent.AfterFinalShutdown

    End Sub
    ''' <summary>
    ''' Goes to the base logger, because the LogInDebug override below has an empty body and the
    ''' StopMe and Stopservice messages therefore go nowhere.
    ''' </summary>
    Public Sub LogInDebug2(ByVal msg As String)
        MyBase.LogInDebug(msg)
    End Sub
    Public Overrides Sub LogInDebug(msg As String)


    End Sub

    ''' <summary>
    ''' The base thread's wait interval is 5 seconds under test and 10 seconds otherwise.
    ''' </summary>
    Protected Overrides ReadOnly Property ThreadWaitMS As Integer
        Get
            If ISTEST Then Return 5000
            Return 10000
        End Get
    End Property

    Protected Overrides ReadOnly Property Name As String
        Get
            Return "service func"
        End Get
    End Property

    Public Overrides ReadOnly Property IsRunningorStarting As Boolean
        Get
            Return MyBase.IsRunningorStarting
        End Get
    End Property

    Public ReadOnly Property TempDUpdate() As TempDataUpdate
        Get
            Return _TempDataUpdate
        End Get
    End Property

    ''' <summary>
    ''' A Nothing or zero-length appender clears SiteVals instead of storing an empty buffer. In
    ''' either case only that one property is saved. A Nothing scf skips the save altogether.
    ''' </summary>
    Public Shared Sub SaveRegtoSite(scf As SiteConfigSetting, bas As ByteAppender)
        If scf IsNot Nothing Then
            If bas IsNot Nothing Then
                If bas.Length = 0 Then
                    scf.SiteVals = Nothing
                Else
                    scf.SiteVals = bas.Buff
                End If
                SiteConfigSettingSv.Inst.SaveObjectOneProperty(scf, SiteConfigSetting.Prop.SiteVals)
            Else
                scf.SiteVals = Nothing
                SiteConfigSettingSv.Inst.SaveObjectOneProperty(scf, SiteConfigSetting.Prop.SiteVals)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only the byte data is persisted; regstatus is not used here.
    ''' </summary>
    Public Sub SetRegistrationStatus(regstatus As RegStatus, bas As ByteAppender) Implements IRegGrandparent.SetRegistrationStatus
        Dim sett As SCSett = SCF
        If sett IsNot Nothing Then
            SaveRegtoSite(sett, bas)
        End If
    End Sub


    ''' <summary>
    ''' The site name given to registration is the configured venue group, or "" when no settings
    ''' are loaded.
    ''' </summary>
    Public Function GetSiteName() As String Implements IRegGrandparent.GetSiteName
        Dim sett As SCSett = SCF
        If sett IsNot Nothing Then
            Return sett.VenueGroup
        End If
        Return ""
    End Function

    ReadOnly Property ApplicationGroup() As ApplicationGroups Implements IRegGrandparent.ApplicationGroup
        Get
            Return ApplicationGroups.nmp
        End Get
    End Property


    Private ReadOnly Property MinTimeGapWhenCardOutMinutes As UShort
        Get
            Return 50
        End Get
    End Property
    ''' <summary>
    ''' Taken from the loaded settings when present, otherwise 5 minutes. The setting has to fit a
    ''' UShort for the conversion.
    ''' </summary>
    Private ReadOnly Property CardNotOutAcceptDelayMins As UShort
        Get
            If _lScSettings IsNot Nothing Then
                Return CUShort(_lScSettings.CardNotOutAcceptDelayMins)
            End If
            Return 5
        End Get
    End Property
    ''' <summary>
    ''' Reads CardNotOutDenyDataMins from the settings, falling back to 5 minutes.
    ''' </summary>
    Private ReadOnly Property MinTimeGapAfterLowCashMinutes As UShort
        Get
            If _lScSettings IsNot Nothing Then
                Return CUShort(_lScSettings.CardNotOutDenyDataMins)
            End If
            Return 5
        End Get
    End Property

    Public Sub AfterFileDataReceived(filename As String, currenttotal As Long, totalsize As Long) Implements SULogic.FileClient.IGrandParent.AfterFileDataReceived

    End Sub

    ReadOnly Property IsUpgraderApp As Boolean Implements Init.IWinServFunctions.IsUpgraderApp, SULogic.FileClient.IGrandParent.IsUpgraderApp
        Get
            Return False
        End Get
    End Property

    ReadOnly Property ApplicationName As String Implements Init.IWinServFunctions.ApplicationName, IRegGrandparent.ApplicationName, SULogic.FileClient.IGrandParent.ApplicationName
        Get
            Return _reg.ApplicationName
        End Get
    End Property

    ''' <summary>
    ''' Does nothing when no WinServiceInit has been assigned.
    ''' </summary>
    Private Sub Stopservice()
        If WinServiceInit IsNot Nothing Then
            If WinServiceInit.Service IsNot Nothing Then
                LogInDebug("stopping service")
                WinServiceInit.Service.Stop()
            Else
                LogInDebug("WinServiceInit.Service was nothing")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Windows service is stopped only when the request came from below; otherwise the call has
    ''' no effect.
    ''' </summary>
    Public Sub Shutdown(bwasfrombelow As Boolean) Implements Init.IWinServFunctions.Shutdown, SULogic.FileClient.IGrandParent.Shutdown
        If bwasfrombelow Then
            Stopservice()
        End If
    End Sub

    Public Property WinServiceInit As Init.WinServiceInit Implements Init.IWinServFunctions.WinServiceInit

    ReadOnly Property ServiceName As String Implements Init.IWinServFunctions.ServiceName, SULogic.FileClient.IGrandParent.ServiceName
        Get
            Return _reg.ServiceName
        End Get
    End Property

    Public ReadOnly Property SiteTimeDiff As SiteTimeDiffs
        Get
            Return _SiteTimeDiffs
        End Get
    End Property


    ''' <summary>
    ''' Tracks, for each site's remote IP, when anything and when data was last received, and
    ''' decides when to raise connection or data alerts.
    ''' </summary>
    Public Class ConnectionDatahandler
        Inherits LoggingClass
        Private _parent As ServiceFuncs

        ''' <summary>
        ''' Keyed by IP address, so two sites sharing an IP keep only the first one loaded. It is a
        ''' plain Dictionary filled by Init and AddToCondata and read by RunonmainThread.
        ''' </summary>
        Private _dictDR As New Dictionary(Of String, LastSiteConTimeHolder2)

        ''' <summary>
        ''' One alert timer. It is in alert once _FailTimeOut minutes pass without setReceived. For
        ''' example, with 30 and a last receipt at 10:00, InAlert turns True after 10:30.
        ''' </summary>
        Private Class DataStatus
            Protected AlertSent As Boolean = False
            Protected _DateReceived As DateTime
            Protected _FailTimeOut As Integer
            Public Sub New(ByVal FailTimeOutMinutes As Integer)
                _FailTimeOut = FailTimeOutMinutes
                _DateReceived = GetInitDate()
            End Sub

            Friend Overridable Sub setReceived()

                _DateReceived = Now
            End Sub

            ''' <summary>
            ''' Nothing here clears AlertSent, so once SetAlertSent runs this returns False for the
            ''' rest of the instance's life.
            ''' </summary>
            Public Overridable Function shouldSend() As Boolean
                If InAlert AndAlso Not AlertSent Then
                    Return True
                End If
                Return False
            End Function

            Public Overridable Sub SetAlertSent()
                AlertSent = True
            End Sub

            Public Overridable ReadOnly Property InAlert As Boolean
                Get
                    Return _DateReceived.AddMinutes(_FailTimeOut) < Now

                End Get
            End Property
            Protected Overridable Function GetInitDate() As DateTime
                Return Now
            End Function
        End Class
        ''' <summary>
        ''' Timer for a "resumed" condition tied to a main status. It starts unset (DATENOTSET) and
        ''' only runs while the main status is out of alert.
        ''' </summary>
        Private Class ResumeDataStatus
            Inherits DataStatus
            Private _MainStat As DataStatus
            Public Sub New(ByVal FailTimeOutMinutes As Integer, MainStat As DataStatus)
                MyBase.New(FailTimeOutMinutes)
                _MainStat = MainStat
            End Sub

            ''' <summary>
            ''' While the main status is in alert the timer is reset. The first receipt after that
            ''' stamps Now, and later receipts keep the first stamp. AlertData updates the main
            ''' status before this one, so a receipt that clears the main alert also starts this
            ''' timer.
            ''' </summary>
            Friend Overrides Sub setReceived()
                If _MainStat.InAlert Then
                    _DateReceived = DATENOTSET
                Else
                    If _DateReceived = DATENOTSET Then _DateReceived = Now
                End If

            End Sub

            Public Overrides Function shouldSend() As Boolean
                If InAlert AndAlso Not AlertSent Then
                    Return True
                End If
                Return False
            End Function
            ''' <summary>
            ''' Here the timeout is added as seconds. With 120 and a stamp at 10:00:00, the
            ''' condition is True after 10:02:00, provided the main status stays clear and the stamp
            ''' is set.
            ''' </summary>
            Public Overrides ReadOnly Property InAlert As Boolean
                Get
                    If _MainStat.InAlert = False AndAlso _DateReceived <> DATENOTSET Then
                        Return _DateReceived.AddSeconds(_FailTimeOut) < Now
                    End If
                    Return False
                End Get

            End Property

            Protected Overrides Function GetInitDate() As DateTime
                Return DATENOTSET
            End Function

            ''' <summary>
            ''' Clearing the stamp means a new receipt must restart the timer.
            ''' </summary>
            Public Overrides Sub SetAlertSent()
                _DateReceived = DATENOTSET
                MyBase.SetAlertSent()
            End Sub
        End Class
        ''' <summary>
        ''' Holds the four alert timers for one site, keyed by fail type. The two resume timers each
        ''' wrap the main timer they depend on.
        ''' </summary>
        Private Class AlertData
            Dim _cdshouldsend As New ConcurrentDictionary(Of OutputConnectionHandler2.ConImplements.SmsCon.FailType, DataStatus)
            Sub New(parent As ConnectionDatahandler)
                _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.Connection) = New DataStatus(parent._parent.SCF.ConnectionFailTimeoutMinutes)
                _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.Data) = New DataStatus(parent._parent.SCF.DataFailTimeOutMinutes)
                ' Both resume timers are given 120, which ResumeDataStatus treats as seconds. The
                ' main timers use the configured minutes.
                _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.DataResumed) = New ResumeDataStatus(120, _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.Data))
                _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.ReConnected) = New ResumeDataStatus(120, _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.Connection))
            End Sub
            Friend Sub setAlertSent(ft As OutputConnectionHandler2.ConImplements.SmsCon.FailType)
                _cdshouldsend(ft).SetAlertSent()
            End Sub
            ''' <summary>
            ''' Any receipt feeds the Connection timer first and the ReConnected timer second. That
            ''' order lets ReConnected see Connection already cleared.
            ''' </summary>
            Public Sub SetanytihngReceived()


                _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.Connection).setReceived()

                _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.ReConnected).setReceived()

            End Sub
            ''' <summary>
            ''' Only data events reach the Data and DataResumed timers, again with the main timer
            ''' updated first.
            ''' </summary>
            Public Sub SetDataReceived()

                _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.Data).setReceived()

                _cdshouldsend(OutputConnectionHandler2.ConImplements.SmsCon.FailType.DataResumed).setReceived()

            End Sub
            ''' <summary>
            ''' The indexer throws for a fail type that was not added in the constructor.
            ''' </summary>
            Function Shouldsend(ft As OutputConnectionHandler2.ConImplements.SmsCon.FailType) As Boolean
                Return _cdshouldsend(ft).shouldSend()
            End Function


        End Class
        ''' <summary>
        ''' Per-site state: the site, its last remote IP, its connection-data record and its alert
        ''' timers.
        ''' </summary>
        Private Class LastSiteConTimeHolder2
            Private _site As Site

            Private _parent As ConnectionDatahandler
            Private _AlertData As AlertData
            Private _Condata As PMConnection_Data
            Friend Property Condata As PMConnection_Data
                Get
                    Return _Condata
                End Get
                Set(value As PMConnection_Data)
                    _Condata = value
                End Set
            End Property
            Public Property RemoteIP As String
            Friend ReadOnly Property site As Site
                Get
                    Return _site
                End Get
            End Property

            ''' <summary>
            ''' Creates and saves an empty connection record for a site that had none in the
            ''' database.
            ''' </summary>
            Friend Sub CreatenewcdSave()
                Condata = New PMConnection_Data
                Condata.Site_Parent = _site
                Connection_DataSv.Inst.SaveObject(Condata)
            End Sub
            ''' <summary>
            ''' Used when a site is first seen at a new IP, so the new record already carries the
            ''' triggering event.
            ''' </summary>
            Friend Sub CreatenewcdUpdateSave(ByVal devent As DataEvent, ByVal dt As DateTime)
                Condata = New PMConnection_Data
                Condata.Update(devent, dt)
                Condata.Site_Parent = _site
                Connection_DataSv.Inst.SaveObject(Condata)

            End Sub
            ''' <summary>
            ''' Updates in memory only; the save happens in RunonmainThread through SaveCondata.
            ''' </summary>
            Friend Sub UpdateCondata(ByVal devent As DataEvent, ByVal dt As DateTime)
                If Condata IsNot Nothing Then
                    Condata.Update(devent, dt)
                End If
            End Sub
            Public Sub New(ByVal site As Site, parent As ConnectionDatahandler)
                _site = site
                _parent = parent
                _AlertData = New AlertData(parent)
            End Sub


            Public Sub setDatareceived()
                _AlertData.SetDataReceived()

            End Sub
            Public Sub SetAnythingReceived()
                _AlertData.SetanytihngReceived()
            End Sub
            Public Function ShouldSend(ft As OutputConnectionHandler2.ConImplements.SmsCon.FailType) As Boolean
                Return _AlertData.Shouldsend(ft)
            End Function
            Public Sub setAlertSent(ft As OutputConnectionHandler2.ConImplements.SmsCon.FailType)
                _AlertData.setAlertSent(ft)
            End Sub
            Public Sub SaveCondata()

                Connection_DataSv.Inst.SaveObject(Condata)
            End Sub
        End Class
        Public Sub New(parent As ServiceFuncs)
            _parent = parent
        End Sub
        ''' <summary>
        ''' Loads every saved connection record once, and any later record for a site already seen
        ''' is deleted, so each site keeps one record. Each site with a non-empty IP then gets a
        ''' holder that reuses its record or creates a new one.
        ''' </summary>
        Public Sub Init()

            Dim sitelist = Sitesv.Inst.Getall
            Dim newdict = New Dictionary(Of Integer, PMConnection_Data)
            For Each pmcon In Connection_DataSv.Inst.Getall
                If Not newdict.ContainsKey(pmcon.Site_id) Then
                    newdict.Add(pmcon.Site_id, pmcon)
                Else
                    Connection_DataSv.Inst.Delete(pmcon)
                End If
            Next
            For Each s In sitelist
                If s.IpAddress <> "" Then
                    If Not _dictDR.ContainsKey(s.IpAddress) Then

                        Dim lsch = New LastSiteConTimeHolder2(s, Me)
                        If newdict.ContainsKey(CInt(s.PrimaryKey)) Then
                            lsch.Condata = newdict(CInt(s.PrimaryKey))
                        Else
                            lsch.CreatenewcdSave()
                        End If
                        _dictDR.Add(s.IpAddress, lsch)
                    End If
                End If
            Next
        End Sub


        ''' <summary>
        ''' Rebinds the site to the new remote IP, persists that IP and registers a fresh holder.
        ''' Updatecondata calls this only when remoteip is not yet a key, so the Add does not meet a
        ''' duplicate.
        ''' </summary>
        Private Function AddToCondata(ByVal site As Site, ByVal remoteip As String, ByVal buffdata As IBuffData) As LastSiteConTimeHolder2

            Dim ibuff As IBuffData = buffdata
            site.IpAddress = remoteip
            Sitesv.Inst.SaveObjectOneProperty(site, Site.Prop.IpAddress)
            Dim lsch = New LastSiteConTimeHolder2(site, Me)
            _dictDR.Add(site.IpAddress, lsch)
            lsch.RemoteIP = remoteip
            lsch.CreatenewcdUpdateSave(ibuff.DEvent, ibuff.EventDate)
            Return lsch

        End Function
        Public Interface IBuffData
            Property RemoteIp As String
            ReadOnly Property DEvent As DataEvent
            ReadOnly Property EventDate As DateTime
            ReadOnly Property DebugString As String

        End Interface
        ''' <summary>
        ''' A known IP updates its existing holder. An unknown IP is added only when a venue id is
        ''' given and resolves to a site; otherwise lsch stays Nothing and the timers are not
        ''' touched.
        ''' </summary>
        Public Sub Updatecondata(ByVal buffdata As IBuffData, ByVal remoteip As String, Optional ByVal venueid As String = "")
            Dim ibuff As IBuffData = buffdata
            Dim lsch As LastSiteConTimeHolder2 = Nothing
            If _dictDR.ContainsKey(remoteip) Then
                lsch = _dictDR(remoteip)
                lsch.RemoteIP = buffdata.RemoteIp
                lsch.UpdateCondata(ibuff.DEvent, ibuff.EventDate)
            Else
                If venueid <> "" Then
                    Dim sl = ServiceFuncs.SI._SiteHolder.GetSite(venueid)
                    If sl IsNot Nothing Then
                        lsch = AddToCondata(sl, remoteip, buffdata)
                    End If
                End If
            End If
            ' A data event updates both the data timers and the connection timers, while any other
            ' non-Nothing event updates only the connection timers.
            If ibuff.DEvent = DataEvent.Data Then
                If lsch IsNot Nothing Then lsch.setDatareceived()
            End If
            If ibuff.DEvent <> DataEvent.[Nothing] Then
                If lsch IsNot Nothing Then lsch.SetAnythingReceived()
            End If
            ibuff = Nothing
        End Sub
        ''' <summary>
        ''' For each site, every fail type is checked. Marking it sent comes before sending the
        ''' alert, so the same condition is not sent again on the next pass.
        ''' </summary>
        Public Sub RunonmainThread()
            Dim dtnow = Now

            For Each lsch In _dictDR.Values
                For Each ft As OutputConnectionHandler2.ConImplements.SmsCon.FailType In [Enum].GetValues(GetType(OutputConnectionHandler2.ConImplements.SmsCon.FailType))
                    If lsch.ShouldSend(ft) Then
                        lsch.setAlertSent(ft)
                        _parent._OutputHandler2.SendconnectionAlert(ft, lsch.Condata, lsch.RemoteIP, lsch.site)
                    End If
                Next
                ' Every site's record is saved on each pass, whether or not an alert went out.
                lsch.SaveCondata()
            Next
        End Sub
        Public Overrides Property Logger As ALogBase
            Get
                Return MyBase.Logger
            End Get
            Set(value As ALogBase)
                MyBase.Logger = value
            End Set
        End Property
    End Class

    Partial Public Class REgmPkGetter
        Inherits LoggingClass
        Implements CSVTranslater.IEgMPKGetter

        ''' <summary>
        ''' Resolves the primary keys for venues and EGMs on incoming CSV messages, from indexes
        ''' that Init rebuilds.
        ''' </summary>
        Private _Parent As ServiceFuncs
        ''' <summary>
        ''' Keyed by venue id; when two sites share a venue id, the first one loaded wins.
        ''' </summary>
        Private _sitedict As New Dictionary(Of String, SiteLogic)
        ''' <summary>
        ''' Groups EGMs by machine id, since one machine id can map to several EGMs.
        ''' </summary>
        Private _Machinedict As New Dictionary(Of String, EgmList)

        Private _dictPk As New Dictionary(Of Integer, EGM)
        Public Sub New(ByVal parent As ServiceFuncs)
            MyBase.New()
            _Parent = parent
        End Sub

        ReadOnly Property PKName As String Implements CSVTranslater.IEgMPKGetter.PKName
            Get
                Return "EGM_ID"
            End Get
        End Property
        ''' <summary>
        ''' Clears all three indexes and rebuilds them in a fixed order: sites, then default machine
        ''' groups, then EGMs per site, then sorting, then machine ids. Groups and EGMs can only
        ''' attach to sites already loaded, and sorting has to follow the EGM adds.
        ''' </summary>
        Public Sub Init()
            _dictPk.Clear()
            _Machinedict.Clear()
            _sitedict.Clear()
            For Each it In Sitesv.Inst.GetAllOf(Of SiteLogic)()
                it.parent = Me
                If Not _sitedict.ContainsKey(it.VenueId) Then _sitedict.Add(it.VenueId, it)
            Next
            For Each dg In MachineGroupSv.Inst.ZBuildGetDefaultGroups()
                If _sitedict.ContainsKey(dg.Site_Parent.VenueId) Then
                    _sitedict(dg.Site_Parent.VenueId).InitAddmg(dg)

                End If
            Next


            ' EGMs are indexed by primary key, keeping the first occurrence, and attached to their
            ' site by venue id; EGMs whose venue id matches no loaded site are only indexed by
            ' key.
            Dim lsite = EGMSv.Inst.GetParents(Of Overriders.EGMLogic)()

            For Each lE In lsite
                If Not _dictPk.ContainsKey(CInt(lE.PrimaryKey)) Then _dictPk.Add(CInt(lE.PrimaryKey), lE)
                If _sitedict.ContainsKey(lE.VenueId) Then
                    _sitedict(lE.VenueId).InitAddEgm(lE)
                End If
            Next
            For Each l In _sitedict.Values
                l.SortEgmlists()

            Next
            ' EGMs with an empty machine id are left out of the machine index.
            Dim lMachininelist = EGMSv.Inst.ZGetByMachineIds(Of Overriders.EGMLogic)(False)
            For Each lE In lMachininelist
                If lE.MachineID <> "" Then
                    If Not _Machinedict.ContainsKey(lE.MachineID) Then
                        _Machinedict.Add(lE.MachineID, New EgmList(lE))
                    Else
                        _Machinedict(lE.MachineID).Add(lE)
                    End If
                End If
            Next
        End Sub
        ''' <summary>
        ''' Linear scan using IsIPEqual that returns the first matching site, or Nothing.
        ''' </summary>
        Public Function GetSite(ipaddress As String) As SiteLogic
            For Each site In _sitedict.Values
                If site.IpAddress.IsIPEqual(ipaddress) Then Return site
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Messages with a Nothing venue id are ignored, while an unknown venue id is only logged.
        ''' For a known venue, the site key is written first on messages that accept it, then the
        ''' EGM key is looked up.
        ''' </summary>
        Public Sub GetPkUpdate(msg As ICsvMessage) Implements CSVTranslater.IEgMPKGetter.GetPkUpdate
            If msg.VenueId Is Nothing Then Return
            If _sitedict.ContainsKey(msg.VenueId) Then
                Dim site = _sitedict(msg.VenueId)
                Dim le As Overriders.EGMLogic = _sitedict(msg.VenueId).Findegm(msg)
                Dim sidcsv = TryCast(msg, ICsvMessagewithsiteid)
                If sidcsv IsNot Nothing Then
                    sidcsv.Site_ID = CInt(CType(site, Site).PrimaryKey)
                End If
                ' A hit in the site's in-memory lists returns at once and skips the EgmDict
                ' registration below.
                If le IsNot Nothing Then
                    msg.EgmPk = CInt(le.PrimaryKey)
                    Return
                Else
                    ' On an in-memory miss, the database is searched by site and electronic id. If
                    ' that also misses, a new EGM is created and saved for the site.
                    le = EGMSv.Inst.ZGetBySiteGmId(Of Overriders.EGMLogic)(site, msg.egmElectronicId)
                    If le IsNot Nothing Then
                        msg.EgmPk = CInt(le.PrimaryKey)
                    Else
                        le = site.CreatNewEgmSave(msg)
                        _Parent.LogAlways("adding new egm " & le.ToString())
                    End If
                End If
                ' EGMs found in the database or newly created are added to the machine-info
                ' dictionary when it does not already hold them.
                _Parent._PMMachineInfoHandler.EgmDict.AddsiteEGMifNotFound(le)
            Else
                msg.ToString()
                _Parent.LogAlways("conot find site venueid " & msg.ToString())
            End If
        End Sub
    End Class




End Class
