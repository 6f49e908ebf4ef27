' Schedules and sends alert-triggered and periodic email reports, and receives incoming machine
' data buffers. ReportScheduler holds pending alerts and sends each one once the reset number has
' advanced far enough. RegularRptScheduler2 runs on a thread over Erex schedules: it sends a
' period's report once that period has ended and advances the schedule when the send-complete
' callback fires. DataHandler2 routes each queued buffer to the CSV or JSON path, updates machine
' state and connection data, and can append the raw input to hourly binary files. MessageSyncQue
' is the queue that feeds those buffers.
Imports MivaLio.ServerSocket
Imports CR.DateFMT
Imports NMPApp
Imports NMPApp.Report
Imports NMPApp.MsgTypeResolver
Imports NMPApp.Notifications
Imports NMPDAL
Imports CyroRo.ServiceFuncs.DataHandler
Imports CyroRo.ServiceFuncs.ServerSocket
Imports CyroRo.new_AverageTimeperEntry
Imports CyroRo.ServiceFuncs.Overriders
Imports NMPApp.Summarydates
Imports DAL.OBJ
Imports DAL.Serv
Imports CyroRo.ServiceFuncs.Actionholder
Imports MivaLio
Imports CR.CSV.Converter
Imports CR.Dicts
Imports CR.Logging
Imports CR.ThreadClasses
Imports SQLLib
Imports SQLLib.Serv.Init
Imports CR.Enumerables.EnumExtenasions

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass


        Partial Public Class AlertBuilder
            Partial Public Class TestValuesBuilder
                ''' <summary>
                ''' Builds one name:value line for the test values text, passing both the name and
                ''' the extra-long formatted date through JS. It adds a trailing comma when bwithcom
                ''' is set and always ends with a carriage return, so entries can be concatenated
                ''' one after another.
                ''' </summary>
                Private Function NVD(name As String, value As DateTime, bwithcom As Boolean) As String
                    Dim s As String = ""
                    s &= JS(name) & ":" & JS(CR.DateFMT.GetExtraLongDate(value))
                    If bwithcom Then s &= ","
                    Return s & vbCr
                End Function
            End Class
        End Class
        ''' <summary>
        ''' Collects alerts as AdwithTimer entries and sends their watch-data reports once
        ''' SetResetFinished sees the reset number move far enough past each alert's ResetNo.
        ''' </summary>
        Public Class ReportScheduler
            Inherits LoggingClass
            Public Shared ISTEST As Boolean = True
            Private _lst As New List(Of AdwithTimer)()
            Private _rpt As AMReportLogic.HistoryIncTemp.WatchdataReport
            Private _parent As PMMachineInfoHandler
            Public Sub New()
            End Sub
            ''' <summary>
            ''' Picks the report maker by precedence. The site-wide AML XPO style wins over
            ''' everything, and settings is not passed to that maker. Next comes the IlgaWatchData
            ''' alert type, then multi-session alerts, and anything else gets a plain
            ''' WatchdataReport. A missing settings value falls back to SI.SCF.
            ''' </summary>
            Public Shared Function GetReport(ad As AlertData, Optional settings As SiteConfigSetting = Nothing) As LorbeZo.IReportMakerBasewithInit
                If settings Is Nothing Then settings = SI.SCF
                If SI._reg.AMLReportStyle = AMLReportStyles.AMLXPOReport Then
                    Return New LorbeZo.Reportmakers.AMLReportMaker(ad)
                End If

                Select Case ad.AlertType
                    Case AlertdataType.IlgaWatchData
                        Return New AMReportLogic.HistoryIncTemp.IlgaWatchDataReport(ad, settings)
                End Select

                If ad.IsMultiSession Then
                    Return New AMReportLogic.MultiWatchREport(ad, settings)
                Else
                    Return New AMReportLogic.HistoryIncTemp.WatchdataReport(ad, settings)
                End If
            End Function
            ''' <summary>
            ''' Supplies report window parameters from a SiteConfigSetting. Each getter reads the
            ''' stored setting on every call, so changes in config show up without rebuilding. The
            ''' setters keep nothing, so assigned values have no effect.
            ''' </summary>
            Private Class Regparam
                Implements AMReportLogic.HistoryIncTemp.WatchdataReport.IParameters

                Protected _reg As SiteConfigSetting
                Public Sub New(reg As SiteConfigSetting)
                    _reg = reg
                End Sub

                Public Property ShowAll As Boolean Implements AMReportLogic.HistoryIncTemp.WatchdataReport.IParameters.ShowAll
                    Get
                        Return True
                    End Get
                    Set(value As Boolean)
                    End Set
                End Property

                Public Property MinutesBefore As Integer Implements AMReportLogic.HistoryIncTemp.WatchdataReport.IParameters.MinutesBefore
                    Get
                        Return _reg.ReportMinutesBeforeAlert
                    End Get
                    Set(value As Integer)
                    End Set
                End Property

                Public Property MinutesAfter As Integer Implements AMReportLogic.HistoryIncTemp.WatchdataReport.IParameters.MinutesAfter
                    Get
                        Return _reg.ReportMinutesAfterAlert
                    End Get
                    Set(value As Integer)
                    End Set
                End Property
            End Class
            ''' <summary>
            ''' Pairs one alert with its scheduler. Only Ad and SetnextReset are used by the
            ''' scheduler's send decision.
            ''' </summary>
            Private Class AdwithTimer
                Public Property Ad As AlertData
                Private _resetNoChangedTime As Date = #1/1/1900#
                Private _LastRestetNoneeded As Long = -1
                Private _parent As ReportScheduler
                Public Sub New(ad As AlertData, parent As ReportScheduler)
                    Me.Ad = ad
                    _parent = parent
                End Sub

                ''' <summary>
                ''' Sets bshouldSend only when nextresetNo is at least two past the alert's ResetNo,
                ''' and never clears it, so the caller must reset the flag first. Example: with
                ''' ResetNo 5, nextresetNo 6 leaves it unchanged and 7 sets it.
                ''' </summary>
                Public Sub SetnextReset(msg As ICsvMessage, nextresetNo As Long, ByRef bshouldSend As Boolean)
                    If nextresetNo < Ad.ResetNo + 2 Then Exit Sub
                    bshouldSend = True
                End Sub


            End Class
            ''' <summary>
            ''' Holds the lookups shared by report senders: recipients with an email address, EGMs
            ''' keyed by primary key, and the report window parameters.
            ''' </summary>
            Public Class ReportDicts
                Friend param As AMReportLogic.HistoryIncTemp.WatchdataReport.IParameters
                Friend Dictegm As New Dictionary(Of Integer, EGM)
                Private _lstAnUser As New List(Of AnUser)
                Friend ReadOnly Property lstAnUser As List(Of AnUser)
                    Get
                        Return _lstAnUser
                    End Get
                End Property
                ''' <summary>
                ''' Returns a new list copied from the shared user list on each read, so callers can
                ''' add or remove entries without changing the stored users.
                ''' </summary>
                Friend ReadOnly Property LstofAlertUsers
                    Get
                        Dim rterlst As New List(Of AnUser)
                        For Each au In _lstAnUser
                            rterlst.Add(au)
                        Next
                        Return rterlst
                    End Get
                End Property
                ''' <summary>
                ''' With no list given, it loads the EGM parents from the service. Users with an
                ''' empty email address are skipped, and users already in the list are not added
                ''' again. When EGM primary keys repeat, the first one seen is kept. Neither
                ''' collection is cleared first, so calling Init again only adds entries.
                ''' </summary>
                Public Sub Init(Optional lstegm As List(Of EGMLogic) = Nothing)
                    If lstegm Is Nothing Then

                        lstegm = EGMSv.Inst.GetParents(Of EGMLogic)()
                    End If

                    param = New Regparam(SI.SCF)
                    For Each Anum In AnUserSv.Inst.GetEmailUsers()
                        If Anum.EmailAddress <> "" AndAlso Not _lstAnUser.Contains(Anum) Then
                            _lstAnUser.Add(Anum)
                        End If

                    Next
                    For Each egmx In lstegm
                        If Not Dictegm.ContainsKey(egmx.PrimaryKey) Then Dictegm.Add(egmx.PrimaryKey, egmx)
                    Next
                End Sub

            End Class
            ''' <summary>
            ''' Sends the report for each pending alert whose reset threshold has been passed, per
            ''' AdwithTimer.SetnextReset. The list is rebuilt only if at least one report went out.
            ''' It is cleared and refilled with the unsent entries in their original order, so a
            ''' pass that sends nothing leaves the list as it was.
            ''' </summary>
            Public Sub SetResetFinished(currentresetNo As Long, msg As ICsvMessage, nextresetNo As Long)
                SI.LastAction = "SetResetFinished"
                Dim sb As Boolean
                Dim AtCount As Integer = 0
                Dim lstNotSent As New List(Of AdwithTimer)
                Dim bresetfound As Boolean
                For Each at In _lst
                    sb = False
                    at.SetnextReset(msg, nextresetNo, sb)

                    If sb Then
                        bresetfound = True
                        SendReportlocal(at.Ad)
                    Else
                        lstNotSent.Add(at)
                    End If

                    AtCount += 1
                Next
                If bresetfound Then
                    _lst.Clear()
                    SI.LogInDebug("clear sending list HandledCount " & _lst.Count)

                    For Each at In lstNotSent
                        SI.LogInDebug("adding adt not yet sent ")
                        _lst.Add(at)
                    Next
                End If

            End Sub

            ''' <summary>
            ''' Builds the maker through GetReport and narrows the parent's alert users with the
            ''' alert's own selection. It sends only when at least one recipient remains. It reads
            ''' _parent._ReportDicts, so the instance must come from the constructor that takes a
            ''' parent.
            ''' </summary>
            Friend Sub SendReportlocal(ad As AlertData)
                Dim rmb = GetReport(ad)
                Dim dc = _parent._ReportDicts
                Dim serr As String = ""
                SI.LogInDebug("try sending watchdata report for " & ad.MachineId)
                Dim lst = ad.GetEmailusers(dc.LstofAlertUsers, SI)
                If lst.Count > 0 Then
                    Emails.AnEmailCreator.Inst.SendReportmessage(rmb, lst, serr)
                Else
                    SI.LogInDebug("No users found with minimum severity limit for" & rmb.Header)
                End If

            End Sub
            Public Sub New(parent As PMMachineInfoHandler)
                _parent = parent
            End Sub

            Public Sub AddAlertdata(ad As AlertData)
                _lst.Add(New AdwithTimer(ad, Me))
            End Sub
            ''' <summary>
            ''' Signals whether any alert is still waiting for its reset threshold.
            ''' </summary>
            Friend Function HasAlert() As Boolean
                Return _lst.Count > 0
            End Function

        End Class
        ''' <summary>
        ''' Tunes the site's update interval from measured upload times during the first few calls,
        ''' then stops.
        ''' </summary>
        Public Class AverageuploadTimekeeper
            Private _parent As PMMachineInfoHandler
            Private _counter As Integer
            Private _initcomplete As Boolean
            Public Sub New(parent As PMMachineInfoHandler)
                _parent = parent
            End Sub
            ''' <summary>
            ''' Calls with _counter at 0 to 5 (six calls) each take the current average. When any
            ''' results were counted, it writes that average, rounded by CInt, to
            ''' UpdateTimeInSeconds and saves it. The seventh call tells the EGM dictionary that
            ''' initialisation is complete and latches _initcomplete, so later calls do nothing.
            ''' </summary>
            Public Sub CalcAverage()
                If _initcomplete Then Exit Sub
                If _counter > 5 Then
                    _parent._EgmDict.InitAverageTimeKeeperComplete()

                    _initcomplete = True
                Else
                    Dim sc = _parent._EgmDict.GetTotalTimecounts()

                    If sc.totres > 0 Then
                        With _parent._parent.SCF
                            .UpdateTimeInSeconds = CInt(sc.Average)
                            .SaveUpdateTime()

                        End With

                    End If
                    _counter += 1
                End If
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Adds in-memory send state to a stored EReport: the cached current period and a flag that
    ''' stops the scheduler from starting a second send for it.
    ''' </summary>
    Public Class Erex
        Inherits EReport



        Public ReportSending As Boolean
        Private _nextrd As MivaLio.DateTimes.ReportDates

        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Copies the schedule, recipient, filter, name and key fields from a loaded EReport so the
        ''' scheduler can work on an Erex.
        ''' </summary>
        Public Sub New(er As EReport)
            ERepType = er.ERepType
            FrequencyType = er.FrequencyType
            FrequencyNum = er.FrequencyNum
            UserIds = er.UserIds
            StartDateTime = er.StartDateTime
            Filter1PKs = er.Filter1PKs
            Filter2PKs = er.Filter2PKs
            Name = er.Name
            ActiveFilter = er.ActiveFilter

            PrimaryKey = er.PrimaryKey
        End Sub
        ''' <summary>
        ''' Returns the base EReport type instead of Erex.
        ''' </summary>
        Public Overrides ReadOnly Property GetTypeLookup As Type
            Get
                Return GetType(EReport)
            End Get
        End Property

        ''' <summary>
        ''' The period is computed once and cached until IncrementSendfinish clears it. A
        ''' LastEndDateSent equal to the sentinel means nothing has been sent yet. In that case it
        ''' uses the period that contains dtnow and saves that period's start, so the first report
        ''' covers the current period.
        ''' </summary>
        Public Function GetNextrd(dtnow As DateTime) As MivaLio.DateTimes.ReportDates
            If _nextrd Is Nothing Then
                'Calculate next rp using now date

                _nextrd = New MivaLio.DateTimes.ReportDates
                If LastEndDateSent = #1/1/1900# Then

                    _nextrd = MivaLio.DateTimes.ReportDates.GetCurrentPeriod(StartDateTime, Interval, dtnow)
                    SaveLastendDate(_nextrd.ReportStartDate)
                Else
                    'if the original time time is after the latest report date use the original time 
                    Dim dtfrom As Date
                    ' Example with a 06:00 start time: a last end at 02:00 moves to 06:00 on the
                    ' same day, while a last end at 08:00 is used as it is.
                    If LastEndDateSent.TimeOfDay < StartDateTime.TimeOfDay Then

                        dtfrom = LastEndDateSent.Date + StartDateTime.TimeOfDay
                    Else
                        dtfrom = LastEndDateSent
                    End If

                    ' The next period is one Interval long, starting from dtfrom.
                    _nextrd.SetstartDateandInterval(dtfrom, Interval, 1)

                End If
            End If
            Return _nextrd
        End Function
        ''' <summary>
        ''' Saves only the LastEndDateSent property, so other fields changed in memory are not
        ''' written here.
        ''' </summary>
        Public Sub SaveLastendDate(dt As Date)
            LastEndDateSent = dt
            EReportSv.Inst.SaveObjectOneProperty(Me, EReport.Prop.LastEndDateSent)
        End Sub
        Public Function GetEmailUsers(lstanum As List(Of AnUser)) As List(Of AnUser)
            Return GetChosenFromlist(UserIds, lstanum)
        End Function

        ''' <summary>
        ''' Runs after a send completes. It saves the period end, drops the cache so the next
        ''' GetNextrd works from the new end date, and clears ReportSending so the scheduler
        ''' considers this report again. GetNextrd must have run first, because _nextrd is read
        ''' here.
        ''' </summary>
        Public Sub IncrementSendfinish()
            SaveLastendDate(_nextrd.ReportEndDate)
            _nextrd = Nothing
            ReportSending = False

        End Sub
    End Class

    ''' <summary>
    ''' Runs scheduled reports on its own thread. Each pass checks every enabled report, and sending
    ''' is asynchronous, with OnMessageSendcomplete advancing the schedule.
    ''' </summary>
    Public Class RegularRptScheduler2
        Inherits Safe2022Thread

        Private _ServiceFuncs As ServiceFuncs
        Private _lst As New List(Of Erex)

        Private _dictrd As New Dictionary(Of Integer, MivaLio.DateTimes.ReportDates)
        Private _ILGASettings As ILGASetting
        Public Sub New(ServiceFuncs As ServiceFuncs)
            _ServiceFuncs = ServiceFuncs
            _ILGASettings = ILGASetting.DB.GetSettings
        End Sub
        ''' <summary>
        ''' Loads the scheduled reports. Until Init runs, the list is empty and ThreadFunctions does
        ''' nothing.
        ''' </summary>
        Public Sub Init()
            _lst = EReportSv.Inst.GetScheduledreports(Of Erex)()

            _ServiceFuncs.GetDate()
        End Sub
        Protected Overrides Sub ThreadFunctions()
            Dim dc = _ServiceFuncs._PMMachineInfoHandler._ReportDicts
            Dim dtnow = _ServiceFuncs.GetDate()
            ' Reports that are disabled or still being sent are skipped, so a period is never
            ' dispatched twice while its email is in flight.
            For Each ers In _lst
                If Not ers.Enabled Then Continue For
                If ers.ReportSending Then Continue For

                Dim ReportDates = ers.GetNextrd(dtnow)
                ' The end date is saved and ReportSending is set before the email is built. A
                ' restart during sending therefore does not resend this period.
                If dtnow > ReportDates.ReportEndDate Then
                    ers.ReportSending = True
                    ers.SaveLastendDate(ReportDates.ReportEndDate)


                    Dim rm = Getreportmaker(ers.ERepType, ers, ReportDates, _ILGASettings.ViewILGAAlerts)
                    Dim brmb = TryCast(rm, MivaLio.Emails.IReportEmailMaker)
                    ' The Erex is passed as the reply object, so the completion callback knows
                    ' which schedule to advance.
                    Dim selectedMessage As New MivaLio.EmailsCreatorwitQueue.MessagesentCompleteDelegate(AddressOf OnMessageSendcomplete, ers)

                    ' Makers come in two interface families. Each gets the period dates assigned
                    ' before it is handed to SendReportFromDates.
                    If brmb IsNot Nothing Then
                        brmb.ReportPeriods = ReportDates
                        SendReportFromDates(brmb, ers, dc.lstAnUser, selectedMessage)
                    Else
                        Dim devrm = TryCast(rm, DevReports.IReportmaker)
                        If devrm IsNot Nothing Then
                            devrm.ReportPeriods = ReportDates
                            SendReportFromDates(devrm, ers, dc.lstAnUser, selectedMessage)
                        End If

                    End If

                End If

            Next

        End Sub

        ''' <summary>
        ''' The logger is also pushed to the shared email creator, so the async send logs go to the
        ''' same place as this thread.
        ''' </summary>
        Public Overrides Property Logger As ALogBase
            Get
                Return _logger
            End Get
            Set(value As ALogBase)
                _logger = value
                Emails.AnEmailCreator2.Inst.Logger = value
            End Set
        End Property

        Protected Overrides ReadOnly Property Name As String
            Get
                Return "RegularRptScheduler"
            End Get
        End Property

        ''' <summary>
        ''' Advances the schedule whenever a completion arrives, including one reporting an error in
        ''' serr, so the period is not retried.
        ''' </summary>
        Public Sub OnMessageSendcomplete(serr As String, replyobject As Object)
            Dim ers = TryCast(replyobject, Erex)
            If ers IsNot Nothing Then
                ers.IncrementSendfinish()

            End If
        End Sub

        ''' <summary>
        ''' Returns Nothing for report types that are not listed. AllAlertMessages gets its periods
        ''' through the constructor and PlaySafeAlerts gets them assigned here. MemberSummary
        ''' returns early, before the periods are assigned, and the caller assigns them only when
        ''' the maker matches one of the two interfaces.
        ''' </summary>
        Public Shared Function Getreportmaker(rtpe As ReportTypes, er As EReport,
             rd As  MivaLio.DateTimes.ReportDates, ViewIgaalerts As Boolean) As Object

            Dim rmb As MivaLio.Emails.IReportEmailMaker = Nothing
            Select Case rtpe
                Case ReportTypes.AllAlertMessages
                    rmb = New AMReportLogic.Reportmakers.ScheduledALMListReportmaker(er, rd) With {.ViewILGAAlerts = ViewIgaalerts}
                Case ReportTypes.PlaySafeAlerts
                    rmb = PSReportLogic.AlertReportBuilders.PSAlertRPTBuilder.GetReport(NMPApp.PlaySafe.ReportTypes.PlaySafeAlerts,
                              er, LorbeZo.Egmdict.Inst)
                    rmb.ReportPeriods = rd

                Case ReportTypes.MemberSummary
                    Return New LorbeZo.Reportmakers.MemberSummaryReportmaker(er, LorbeZo.Egmdict.Inst)
            End Select
            Return rmb
        End Function

        ''' <summary>
        ''' Sends to the report's chosen users among lst. MemberSummary builds its columns and
        ''' message itself before queueing. Other types go through the generic build-and-send path.
        ''' </summary>
        Public Shared Sub SendReportFromDates(rmaker As Object, er As Erex, lst As List(Of AnUser),
            Optional msgcd As MivaLio.EmailsCreatorwitQueue.IMessagesentCompleteDelegate = Nothing)
            Dim lstusers = er.GetEmailUsers(lst)
            If lstusers.Count > 0 Then
                Select Case er.ERepType
                    Case ReportTypes.MemberSummary
                        Dim mrm = TryCast(rmaker, LorbeZo.Reportmakers.MemberSummaryReportmaker)
                        mrm.BuidColsFromRi()
                        Dim rptmsg = mrm.BuildReportGetMessage(lstusers)

                        Emails.AnEmailCreator2.Inst.SendmsgAsync(Of AnUser)(rptmsg, msgcd)

                    Case Else

                        Dim rmb = TryCast(rmaker, MivaLio.Emails.IReportEmailMaker)
                        Emails.AnEmailCreator2.Inst.BuildReportSendAsync(rmb, lstusers, msgcd)

                End Select


            Else
                ' With no recipients, the completion delegate still runs with an error text. For
                ' the scheduler, this finishes the cycle and the period counts as handled.
                If msgcd IsNot Nothing Then
                    Dim mq As New MivaLio.EmailsCreatorwitQueue.EmailQue.Msgwithdelegate(Nothing, msgcd)
                    mq.RunsendDelegate("No users found for email")
                End If

            End If
        End Sub
        Protected Overrides Sub Wait()
            MyBase.Wait()
        End Sub
        ''' <summary>
        ''' Clears the report-date cache before the base class closes the thread.
        ''' </summary>
        Public Overrides Sub Close()
            If _dictrd IsNot Nothing Then _dictrd.Clear()
            MyBase.Close()


        End Sub
    End Class
    Partial Public Class DataHandler2
        Inherits LoggingClass
        Private _scf As SiteConfigSetting
        ''' <summary>
        ''' ETX (3) is the end byte used by _splitter to cut incoming byte streams into messages.
        ''' </summary>
        Public Const ETX As Byte = &H3S
        Public Const ENDREGULART As Byte = &H4S
        Public Const ENDHOURLYT As Byte = &H11S
        Private _IShouldLogger As IShouldLog
        ''' <summary>
        ''' EOT is appended to each logged input buffer so that buffers written to the same file can
        ''' be told apart.
        ''' </summary>
        Public Const EOT As Byte = 4


        ''' <summary>
        ''' A dictionary keyed by two strings.
        ''' </summary>
        Friend _strdict As New TwokeyDictionary(Of String, String, String)
        Public _splitter As New CR.Bytes.EndByteSplitter(ETX)

        ''' <summary>
        ''' Table names, each starting with False.
        ''' </summary>
        Private _dictTable As New Dictionary(Of String, Boolean)
        Private _sf As ServiceFuncs

        Private _nserrorcount As Integer
        Private _threadMode As ThreadMode = ThreadMode.ManualThread
        Private _MessageSyncQue As MessageSyncQue

        ''' <summary>
        ''' JSON path. The envelope is deserialised first, and if that fails the method returns
        ''' before the connection data is updated. Only data whose updatedTime passes the site's
        ''' ShouldAllowTime check updates machine state. The venue id is still taken for the
        ''' connection record.
        ''' </summary>
        Public Sub HandleBufferFromQueueJson(bawt As BuffWithTimeout)

            LogToFileifset(bawt)


            If _scf Is Nothing Then _scf = SI.SCF

            Dim sip = bawt.RemoteIp

            Dim PhysicalalVenueId As String = ""

            Select Case bawt.DEvent
                Case DataEvent.DataSent
                    Dim jsonstr = bawt.GetJson

                    Dim Maxdb = PMMachineInfoHandler.EGMHolder.JsonObjects.MaxDataBase.Deserialise(jsonstr, Me)
                    If Maxdb Is Nothing Then Return
                    _sf.SetVenueId(Maxdb)

                    If _scf.ShouldAllowTime(Maxdb.updatedTime) Then
                        Select Case Maxdb.MsgTypeName
                            Case "JackpotGroupMeterReading"
                                ' Jackpot readings still go through the CSV translater on the raw
                                ' buffer. The message takes the buffer's completion info and
                                ' starts the jackpot working-time timer.
                                Dim csvm = _sf._CSVTranslater.Translate(bawt)
                                If csvm IsNot Nothing Then
                                    csvm.ci = bawt.CompletionInfo
                                    csvm.ci.SetWorkingtimeStart(BuffWithTimeout.CompletionData.DataType.Jackpot)
                                    _sf._PMMachineInfoHandler.Update(csvm)
                                End If

                            Case "MeterReading"
                                Dim adm = PMMachineInfoHandler.EGMHolder.ADLHolder.MeterdataLogic.Deserialise(jsonstr, Me)
                                If adm IsNot Nothing Then
                                    ' Read time is stamped from the service clock, not from the
                                    ' payload.
                                    adm.ReadTimeDate = SI.GetDate
                                    adm.SetCompletionData(bawt.CompletionInfo)

                                    adm.SetWorkingtimeStart(BuffWithTimeout.CompletionData.DataType.Meter)
                                    _sf._PMMachineInfoHandler.UpdateFromadl(adm)
                                End If
                        End Select

                    End If
                    PhysicalalVenueId = Maxdb.VenueId
                ' End of a read cycle closes the current group and records the cycle end time for
                ' this remote IP.
                Case DataEvent.ReadCycleEnd
                    _sf._PMMachineInfoHandler.SetEndofGroup()
                    _sf._SiteTimeDiffs.AddCycleEnd(sip, bawt.EventDate)

                Case Else
                    LogInDebug("event received " & bawt.DebugString)
            End Select

            ' Every event with a remote IP updates the connection data, including events outside
            ' DataSent.
            If sip <> "" Then
                _sf._ConnectionDatahandler.Updatecondata(bawt, sip, PhysicalalVenueId)
            Else
                LogAlways("No remote ip " & bawt.DebugString)
            End If

        End Sub

        Public Property IShouldLogger As IShouldLog
            Get
                Return _IShouldLogger
            End Get
            Set(value As IShouldLog)
                _IShouldLogger = value

            End Set
        End Property

        ''' <summary>
        ''' Registers the known table names with a False flag. Duplicate names here would make
        ''' Dictionary.Add throw during construction.
        ''' </summary>
        Public Sub New(sf As ServiceFuncs)
            MyBase.new
            _MessageSyncQue = New MessageSyncQue(sf, Me)
            _sf = sf
            Dim tbnamelst = New List(Of String)
            tbnamelst.Add("EGMMeterReading_v1")
            tbnamelst.Add("EGMMeterData")

            tbnamelst.Add("EGMJackpotGroupMeterReading_v1")
            tbnamelst.Add("EGMJackpData")
            tbnamelst.Add("EGMJackp_meters_levels")

            tbnamelst.Add("EGMDesiredConfig_v1")
            tbnamelst.Add("EGMDesirData")
            tbnamelst.Add("EGMDesir_coinAcceptor_denominations")

            tbnamelst.Add("EGMDetectedConfig_v1")
            tbnamelst.Add("EGMDetecData")
            tbnamelst.Add("EGMDetec_hopper_denominations")
            tbnamelst.Add("EGMDetec_coinAcceptor_denominations")

            tbnamelst.Add("EGMStatus_v1")
            tbnamelst.Add("EGMStatuData")

            For Each tname In tbnamelst
                _dictTable.Add(tname, False)
            Next

        End Sub
        ''' <summary>
        ''' CSV path. Returns the translated CSVMessage, or Nothing for an empty buffer, an
        ''' untranslatable one, or a non-data event. An empty buffer returns before the connection
        ''' data is updated.
        ''' </summary>
        Public Function lHandleBufferFromQueue(bawt As BuffWithTimeout)
            Dim csvm As CSVTranslater.CSVMessage = Nothing

            LogToFileifset(bawt)
            If bawt.Length = 0 Then Return Nothing

            Dim sip = bawt.RemoteIp

            Dim PhysicalalVenueId As String = ""

            Select Case bawt.DEvent
                Case DataEvent.DataSent

                    csvm = _sf._CSVTranslater.Translate(bawt)
                    If csvm IsNot Nothing Then
                        _sf.SetVenueId(csvm)
                        _sf._PMMachineInfoHandler.Update(csvm)
                        PhysicalalVenueId = csvm.VenueId
                    End If

                Case DataEvent.ReadCycleEnd
                    _sf._PMMachineInfoHandler.SetEndofGroup()

                Case Else
                    LogInDebug("event received " & bawt.DebugString)
            End Select

            If sip <> "" Then
                _sf._ConnectionDatahandler.Updatecondata(bawt, sip, PhysicalalVenueId)
            Else
                LogAlways("No remote ip " & bawt.DebugString)
            End If
            Return csvm
        End Function

        ''' <summary>
        ''' USEJSONDATA selects the path. The JSON path always returns Nothing, so callers get a
        ''' message only in CSV mode.
        ''' </summary>
        Public Function HandleBufferFromQueue(bawt As BuffWithTimeout)
            If Not USEJSONDATA Then

                Return lHandleBufferFromQueue(bawt)
            Else
                HandleBufferFromQueueJson(bawt)
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Works on a clone, so adding the EOT marker does not change the buffer that is still
        ''' being processed.
        ''' </summary>
        Private Sub LogToFileifset(ba As CR.Bytes.ByteAppender)
            If IShouldLogger Is Nothing OrElse Not IShouldLogger.LogInput Then Exit Sub
            Dim bac = ba.Clone
            bac.Append(EOT)
            LogFileBytes(bac)
        End Sub
        ''' <summary>
        ''' Appends to one file per hour, named inputdata plus the hour stamp with a .bin extension,
        ''' inside LogFilePath\inputdata, and creates the folder when needed. Any IO error is
        ''' swallowed, so input logging never stops data handling.
        ''' </summary>
        Protected Sub LogFileBytes(ba As CR.Bytes.ByteAppender)

            Try

                Dim path = _sf._reg.LogFilePath & "\inputdata\"
                System.IO.Directory.CreateDirectory(path)
                path &= "inputdata"
                path &= CR.DateFMT.GetFiledateHourTime(Now)
                path &= ".bin"
                My.Computer.FileSystem.WriteAllBytes(path, ba.Buff, True)

            Catch ex As Exception

            End Try
        End Sub

        Public Sub init()

        End Sub
        ''' <summary>
        ''' The getter reads the base Logger and the setter writes the _logger field directly.
        ''' </summary>
        Public Overrides Property Logger As ALogBase
            Get
                Return MyBase.Logger
            End Get
            Set(value As ALogBase)
                _logger = value
            End Set
        End Property

        Public ReadOnly Property MsgSyncQue As MessageSyncQue
            Get
                Return _MessageSyncQue
            End Get
        End Property
        Friend Class DBCounter
            Private _dict As New Dictionary(Of String, Integer)


            Public Sub New()

            End Sub
            ''' <summary>
            ''' Returns True only on the first call for each table name. Example: the first call
            ''' with EGMStatus_v1 returns True and every later call with it returns False.
            ''' </summary>
            Public Function ShouldLog(stableName As String) As Boolean
                If Not _dict.ContainsKey(stableName) Then
                    _dict.Add(stableName, 1)
                    Return True
                Else
                    Return False
                End If
            End Function
        End Class
        Partial Public Class MessageSyncQue
            Inherits CR.ThreadClasses.SafeThread
            ''' <summary>
            ''' Buffers are queued here by AddToQue and read back by the thread.
            ''' </summary>
            Friend Que As New CR.SyncQue.SyncQueue(Of BuffWithTimeout)()
            Private _lastCount As  Long
            Public Const ETX As Byte = &H3S

            Private _sf As ServiceFuncs
            Private _parent As DataHandler2
            Private _IsPaused As Boolean


            Private _ThreadChecker As New ThreadChecker(Me)

            Public Sub New(sf As ServiceFuncs, parent As DataHandler2)

                _sf = sf
                _parent = parent
            End Sub
            Public Property IsPaused As Boolean
                Get
                    Return _IsPaused

                End Get
                Set(value As Boolean)
                    _IsPaused = value
                End Set
            End Property

            ''' <summary>
            ''' Stamps the buffer's start time before queueing. _lastCount is the count after the
            ''' previous add, so the check fires when the count has moved by more than 1000 since
            ''' then. Example: 50 before and 1200 now starts the thread checker and logs the
            ''' backlog.
            ''' </summary>
            Public Sub AddToQue(ba As BuffWithTimeout)
                ba.SetTimeToStartTheTest()
                Que.AddToque(ba)

                If Math.Abs(_lastCount - Que.Count) > 1000 Then

                    _ThreadChecker.StartTimer(ba)
                    LogAlways("MessageSyncQue que UnhandledCount " & Que.Count)
                End If
                _lastCount = Que.Count

            End Sub
            Protected Overrides ReadOnly Property Name As String
                Get
                    Return "SyncQueHandler"
                End Get
            End Property
            ''' <summary>
            ''' Returns False only while the thread is open and the queue is empty. A closed thread
            ''' sleeps 2 ms and returns True.
            ''' </summary>
            Protected Overrides Function RunWait() As Boolean
                If _ThreadStatus = ThreadStatus.Closed Then
                    Threading.Thread.Sleep(2)
                    Return True
                End If
                If Que.Count = 0 Then
                    Return False
                End If

                Return True
            End Function

        End Class
    End Class


End Class
