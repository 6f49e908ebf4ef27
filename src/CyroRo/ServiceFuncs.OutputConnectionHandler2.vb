' Bytes received on input sockets are queued and cut into messages, and alerts and output data are
' fanned out to the configured output connections. On input, ClientSock passes each received
' buffer to the member pass-through output queue and, when it has a remote address, to its own
' SyncQue thread, which decodes queued entries with a 2 ms pause between them. Splitterbase
' subclasses gather bytes and cut complete messages by end character, end string or start and end
' markers. OutputConnectionHandler2 builds one connection object per AMConnection record in Init;
' ConnectAll starts its two output queues before connecting, and CloseAll closes connections
' before the queues. Each alert or output item is offered to every connection, and only those
' whose AMCon.CanSend accepts it send it, while ExecutionTimeChecker times stages of a repeated
' cycle, sampling at most one cycle a minute.
Imports DAL.OBJ
Imports TComSettings
Imports CR
Imports SQLLib
Imports DAL
Imports MsgDecoding
Imports TComm
Imports TComm.ANewHope
Imports System.Threading
Imports MsgDecoding.IMsgDecoding
Imports DevReports
Imports DevExpress.Xpo

Imports CR.Logging
Imports CR.ThreadClasses
Imports CR.Sync
Imports CR.SyncQue

Imports CyroRo.PSA.MemberAlerts
Imports System.Net.Http
Imports Newtonsoft.Json
Imports CR.JSON


Imports PSLogic
Imports PSDAL.OBJ
Imports DAL.Serv
Imports MivaLio.Extensions
Imports CR.Db
Imports System.ServiceProcess
Imports TComm.ANewHope.Server
Imports NMPApp
Imports System.Net.Sockets
Imports SQLLib.Serv

Imports CR.Bytes

Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions

    Partial Public Class InputConHandler
        Inherits LoggingClass

        'There are 2 objects here
        'One in the PortObj which is connected To the communication
        'The other counter part is only buffered at startup
        Partial Public Class SyncQue
            Inherits Safe2022Thread
            ''' <summary>
            ''' Queue count at the last log line; AddToQue logs only when the count has drifted more
            ''' than 100 from it, e.g. last 0 and now 101 logs and stores 101, while a count of 100
            ''' stays silent.
            ''' </summary>
            Private _lastCount As Long
            ''' <summary>
            ''' Bundles the bytes with the decoder and source address, so the queue thread can
            ''' decode them later, away from the receiving socket's thread.
            ''' </summary>
            Friend Sub AddToQue(ByVal tsplitter As ISplitDecodeFunc, ByVal ba As ByteAppender, ByVal ipaddress As String)
                Dim buffsplit = New BuffandSplitter(ba, tsplitter, ipaddress)
                Que.AddToque(buffsplit)
                If Math.Abs(_lastCount - Que.Count) > 100 Then
                    LogAlways("que HandledCount " & Que.Count)
                    _lastCount = Que.Count
                End If
            End Sub
            Protected Overrides ReadOnly Property Name As String
                Get
                    Return "InputConHandler SyncQue"
                End Get
            End Property

            Public Sub Handlebuff(ByVal buffsplit As BuffandSplitter)
                buffsplit.Splitter.SplitandDecode(buffsplit)
            End Sub

            ''' <summary>
            ''' Drains everything queued in one pass, decoding items in the order RemoveFirst
            ''' returns them, with a 2 ms pause after each; a null removal is only logged, and the
            ''' pass ends once the count reaches zero.
            ''' </summary>
            Protected Overrides Sub ThreadFunctions()
                Do While Que.Count > 0
                    Dim b = Que.RemoveFirst
                    If b IsNot Nothing Then
                        Handlebuff(b)
                    Else
                        LogInDebug("nothing added to queue")
                    End If
                    Thread.Sleep(2)
                Loop
            End Sub

            Protected Overrides Sub Wait()
                Thread.Sleep(2)
            End Sub

            Protected Overrides Sub OnThreadfinish()
                LogInDebug("que  thread finished ")
                MyBase.OnThreadfinish()
            End Sub
        End Class
        ''' <summary>
        ''' Reconnecting client socket whose received bytes are decoded on its own SyncQue thread
        ''' rather than on the receive path; its SplitandDecode and Init delegate to the split
        ''' decoder, and its start and stop calls go to the queue.
        ''' </summary>
        Protected Class ClientSock
            Inherits TComm.ANewHope.Client.SocClentWithReConnect
            Implements ISplitDecoder
            Implements IStartStop

            Protected _parent As InputConHandler
            Dim _SplitDecoder As ISplitDecodeFunc

            ''' <summary>
            ''' Owned by this socket: Connect and StartQueue start it, Close and Stopque close it.
            ''' </summary>
            Private _que As SyncQue

            Sub New(ByVal amcon As AMConnection, ByVal parent As InputConHandler)
                MyBase.New(amcon)
                _parent = parent
                ' One decoder for TMD messages, built from the same connection settings and
                ' parent, serves both direct SplitandDecode calls and items taken from the queue.
                Me._SplitDecoder = New SplitDecoder(Of Overriders.Temp.TMD)(amcon, parent)

                _que = New SyncQue()

            End Sub


            Public Overloads Sub SplitandDecode(ByVal ba As ByteAppender) Implements ISplitDecoder.SplitandDecode
                _SplitDecoder.SplitandDecode(ba)
            End Sub

            Public Overloads Sub Init() Implements ISplitDecoder.Init
                Me._SplitDecoder.Init()
            End Sub

            ''' <summary>
            ''' The setter passes the logger on to the queue, so its thread logs to the same place
            ''' as the socket.
            ''' </summary>
            Public Overrides Property Logger As ALogBase Implements IConnection.Logger
                Get
                    Return MyBase.Logger

                End Get
                Set(ByVal value As ALogBase)
                    MyBase.Logger = value
                    Me._que.Logger = value
                End Set
            End Property
            ''' <summary>
            ''' Synchronous close is requested before the queue is closed, and the queue is shut
            ''' before the base socket Close runs.
            ''' </summary>
            Public Overrides Sub Close() Implements IConnection.Close
                Me._que.UseSyncronousClose = True

                Me._que.Close()
                MyBase.Close()

            End Sub

            ''' <summary>
            ''' Injects text as if it had been received, through the same queue and decoder, with an
            ''' empty address that OnReceiveBytes would have refused.
            ''' </summary>
            Public Sub AddTestmessage(ByVal msg As String)
                Me._que.AddToQue(_SplitDecoder, New ByteAppender(msg), "")

            End Sub
            ''' <summary>
            ''' Starting the queue before connecting means a consumer is running by the time the
            ''' first bytes arrive.
            ''' </summary>
            Public Overrides Function Connect() As Boolean Implements IConnection.Connect
                Me._que.Start()
                Return MyBase.Connect()
            End Function


            ''' <summary>
            ''' Every received buffer first goes to the member pass-through output queue, whatever
            ''' its source; only buffers with a remote address are queued for decoding, others are
            ''' logged and dropped. Nothing is handed back to the base class.
            ''' </summary>
            Public Overrides Function OnReceiveBytes(ByVal ba As BawithSoc) As BawithSoc
                SI._MemberPassThroughConnections.AddtoOutputque(ba)
                Dim remoteip As String = ba.GetRemoteIp()

                If String.IsNullOrEmpty(remoteip) Then

                    If ba IsNot Nothing AndAlso ba IsNot Nothing Then
                        SI.LogFirst("isNullOrEmpty remoteip " & ba.ToString)
                    End If
                Else
                    Me._que.AddToQue(Me._SplitDecoder, ba, remoteip)
                End If

                Return Nothing
            End Function

            Public Sub StartQueue() Implements IStartStop.StartQueue
                Me._que.Start()

            End Sub
            Public Sub Stopque() Implements IStartStop.Stopque
                Me._que.Close()
            End Sub



        End Class

        ''' <summary>
        ''' Holds a growing byte buffer that AddBa appends to; each subclass's RemoveMessages cuts
        ''' complete messages off the front and leaves a trailing partial message in place for later
        ''' appends.
        ''' </summary>
        Public MustInherit Class Splitterbase
            Protected _ba As ByteAppender
            Protected _spl As Splitter

            Public MustOverride Function RemoveMessages() As List(Of ByteAppender)

            Public Sub New(ByVal spl As Splitter)
                _ba = New ByteAppender()
                Me._spl = spl
            End Sub

            Public Shadows Sub AddBa(ByVal ba As ByteAppender)
                _ba.Append(ba)
            End Sub

            ''' <summary>
            ''' A null Splitter gives Nothing, and an unrecognised SplitterType falls back to
            ''' end-character splitting.
            ''' </summary>
            Public Shared Function GetNewSplitter(ByVal spl As Splitter) As Splitterbase
                If spl IsNot Nothing Then
                    Select Case spl.SplitterType
                        Case SplitterTypes.EndCharacter
                            Return New EndCharSplitter(spl)
                        Case SplitterTypes.EndString
                            Return New EndStringSplitter(spl)
                        Case SplitterTypes.StartEndString
                            Return New StartEndStringSplitter(spl)
                        Case SplitterTypes.StartEndChar
                            Return New StartEndCharSplitter(spl)
                        Case Else
                            Return New EndCharSplitter(spl)
                    End Select
                Else
                    Return Nothing
                End If
            End Function

        End Class


        Public Class StartEndCharSplitter
            Inherits Splitterbase

            Public Sub New(ByVal spl As Splitter)
                MyBase.New(spl)
            End Sub

            ''' <summary>
            ''' Each cut runs through the next end byte; the piece is kept only if it begins with
            ''' the start byte and meets MinLength, otherwise its bytes are discarded anyway. E.g.
            ''' with start S and end E, the buffer xSABCE yields one 6-byte cut that begins with x,
            ''' so it is dropped.
            ''' </summary>
            Public Overrides Function RemoveMessages() As List(Of ByteAppender)
                Dim lst As New List(Of ByteAppender)
                Dim endchar As Byte = _spl.EndCharacterByte
                Do
                    Dim bix As Integer = MyBase._ba.IndexOf(endchar)
                    If bix > -1 Then
                        ' The cut ends at the end byte, the last end character. For example, an end
                        ' byte at index 9 removes 10 bytes.
                        Dim ba As ByteAppender = MyBase._ba.RemoveStart1(bix + 1)
                        If ba.IndexOf(_spl.StartingCharacterByte) = 0 Then
                            If ba.Length >= _spl.MinLength Then
                                lst.Add(ba)
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
                Return lst
            End Function
        End Class

        Public Class EndCharSplitter
            Inherits Splitterbase

            Public Sub New(ByVal spl As Splitter)
                MyBase.New(spl)
            End Sub

            ''' <summary>
            ''' Example: an end byte at index 4 with MinLength 6 removes a 5-byte piece and discards
            ''' it. The loop stops when no end byte remains, so the remainder waits for the next
            ''' AddBa.
            ''' </summary>
            Public Overrides Function RemoveMessages() As List(Of ByteAppender)
                Dim lst As New List(Of ByteAppender)
                Dim endchar As Byte = _spl.EndCharacterByte
                Do
                    Dim bix As Integer = MyBase._ba.IndexOf(endchar)
                    If bix > -1 Then
                        Dim ba As ByteAppender = MyBase._ba.RemoveStart1(bix + 1)
                        If ba.Length >= _spl.MinLength Then
                            lst.Add(ba)
                        End If
                    Else
                        Exit Do
                    End If

                Loop
                Return lst
            End Function
        End Class


        Public Class EndStringSplitter
            Inherits Splitterbase

            Public Sub New(ByVal spl As Splitter)
                MyBase.New(spl)
            End Sub

            ''' <summary>
            ''' Searches the buffer's string form for EndChars and passes the character index on as
            ''' the byte count to remove; e.g. a two-character end string found at index 5 removes 7
            ''' bytes. Pieces shorter than MinLength are dropped.
            ''' </summary>
            Public Overrides Function RemoveMessages() As List(Of ByteAppender)
                Dim lst As New List(Of ByteAppender)
                Do
                    Dim bix As Integer = MyBase._ba.GetString.IndexOf(_spl.EndChars)
                    If bix > -1 Then
                        Dim ba As ByteAppender = MyBase._ba.RemoveStart1(bix + _spl.EndChars.Length)
                        If ba.Length >= _spl.MinLength Then
                            lst.Add(ba)
                        End If
                    Else
                        Exit Do
                    End If

                Loop
                Return lst
            End Function
        End Class

        Public Class StartEndStringSplitter
            Inherits Splitterbase

            Public Sub New(ByVal spl As Splitter)
                MyBase.New(spl)
            End Sub

            ''' <summary>
            ''' The text is re-read on each pass because every cut shifts the buffer. When an end
            ''' string exists, the start string is looked for anywhere in the buffered text; if
            ''' found, the cut through the end is kept subject to MinLength, if not, the same bytes
            ''' are removed and dropped. Text with no end string is left untouched.
            ''' </summary>
            Public Overrides Function RemoveMessages() As List(Of ByteAppender)
                Dim lst As New List(Of ByteAppender)

                Dim ss As String = ""
                Dim bix As Integer
                Dim eix As Integer

                Do
                    ss = MyBase._ba.GetString

                    eix = ss.IndexOf(_spl.EndChars)
                    If eix > -1 Then

                        bix = ss.IndexOf(_spl.StartChars)
                        If bix > -1 Then
                            Dim ba As ByteAppender = MyBase._ba.RemoveStart1(eix + _spl.EndChars.Length)
                            If ba.Length >= _spl.MinLength Then
                                lst.Add(ba)

                            End If
                        Else
                            MyBase._ba.RemoveStart1(eix + _spl.EndChars.Length)
                        End If

                    Else
                        Exit Do
                    End If

                Loop
                Return lst
            End Function
        End Class




        ''' <summary>
        ''' Lifecycle of an input connection; ClientSock implements it through IStartStop.
        ''' </summary>
        Public Interface IConnection

            Function Connect() As Boolean
            Property Logger() As ALogBase
            Sub Close()

        End Interface
        ''' <summary>
        ''' Decoder that SyncQue and ClientSock hand buffers to.
        ''' </summary>
        Public Interface ISplitDecodeFunc
            Sub Init()


            Sub SplitandDecode(ByVal ba As ByteAppender)

            Property ISTEST As Boolean
        End Interface

        Friend Interface ISplitDecoder

            Sub SplitandDecode(ByVal ba As ByteAppender)

            Sub Init()

        End Interface

        ''' <summary>
        ''' Adds explicit queue start and stop to IConnection, so the decode queue can be run apart
        ''' from Connect and Close.
        ''' </summary>
        Public Interface IStartStop
            Inherits IConnection
            Sub StartQueue()

            Sub Stopque()


        End Interface

    End Class


    ''' <summary>
    ''' Times named stages of a repeating cycle and logs through SI. Calls go StartLogging, then
    ''' SetStageLog for each stage, then LogtotalCycleTime, then EndLogging.
    ''' </summary>
    Public Class ExecutionTimeChecker
        ''' <summary>
        ''' The 1900 date marks a time not yet set; _repetionPeriodsecs limits sampling to one cycle
        ''' per 60 seconds, and _minTimeMS hides stages shorter than 1000 ms.
        ''' </summary>
        Private _repetionPeriodsecs As Integer = 60, _lasttRepeatTime As Date = #1/1/1900#, _lastLogTime As Date = #1/1/1900#, _loggingStarted As Boolean, _minTimeMS As Int32 = 1000
        Public Property Name As String = "ExChecker"
        Public Sub New()

        End Sub
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>
        ''' Starts a sampled cycle only if 60 s have passed since the last one started; otherwise
        ''' the flag is left as it is, so after EndLogging the stage calls stay silent until the
        ''' period has elapsed.
        ''' </summary>
        Public Sub StartLogging()
            If Now > _lasttRepeatTime.AddSeconds(_repetionPeriodsecs) Then
                _loggingStarted = True
                _lasttRepeatTime = Now

            End If
        End Sub
        ''' <summary>
        ''' The first stage is measured from the cycle start, later ones from the previous stage.
        ''' Example: start at 0 s; stage A at 0.4 s is not logged but moves the mark; stage B at 2.0
        ''' s logs 1.6 s.
        ''' </summary>
        Public Sub SetStageLog(ByVal stage As String)
            If _loggingStarted Then
                Dim dt = Now
                Dim elapsedTime As TimeSpan
                If _lastLogTime = #1/1/1900# Then
                    elapsedTime = dt - _lasttRepeatTime
                Else
                    elapsedTime = dt - _lastLogTime
                End If
                _lastLogTime = dt
                If elapsedTime.TotalMilliseconds >= _minTimeMS Then
                    SI.LogAlways(Name & " " & stage & " time taken " & elapsedTime.MinssecMillString)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Logs the whole time since the cycle start, with no minimum.
        ''' </summary>
        Public Sub LogtotalCycleTime()
            If _loggingStarted Then
                Dim elapsedstr = (Now - _lasttRepeatTime).MinssecMillString
                SI.LogAlways(Name & " Cycle Time  " & elapsedstr)
            End If
        End Sub
        ''' <summary>
        ''' Clearing _lastLogTime makes the next cycle's first stage measure from its own start.
        ''' </summary>
        Public Sub EndLogging()
            _lastLogTime = #1/1/1900#
            _loggingStarted = False
        End Sub
    End Class
    Partial Public Class OutputConnectionHandler2
        Inherits LoggingClass


        ''' <summary>
        ''' Queue for output items that implement IReadyForAction, which AddOutPut casts to JpData;
        ''' both queues hand their items to BuildMessageandSend.
        ''' </summary>
        Protected _SafeActionableQueue As New SafeActionableQueue(Of JpData) With {.ListAction = AddressOf Me.BuildMessageandSend}
        ''' <summary>
        ''' Queue for all other output items. ConnectAll starts both queues and CloseAll stops them.
        ''' </summary>
        Protected _queueOutputdata As New queueoutputdata(AddressOf Me.BuildMessageandSend, Me)
        Private _parent As ServiceFuncs
        ''' <summary>
        ''' One connection per AMConnection record that Getconnection maps, rebuilt by Init; every
        ''' send loops over this list.
        ''' </summary>
        Private _lst As New List(Of IConnection2)
        ''' <summary>
        ''' Set in Init when a built connection is an SmsCon; SendconnectionAlert uses SMS only when
        ''' it is set.
        ''' </summary>
        Private _SMSConnection As ConImplements.SmsCon

        ''' <summary>
        ''' Kept so that Refresh can ask the NotifyMe JSON connection to re-initialise.
        ''' </summary>
        Private _nmconnection As ConImplements.NotifymeJsonTCPIPConnection
        Friend Sub SendPlayerAlerts(ByVal alertinfo As IPlayerAlertInfo)
            For Each AamConx In _lst
                AamConx.AMCon.CanSend(NMPApp.Output.OutPutdataTypes.PlayerAlerts, alertinfo.psad)

            Next
        End Sub

        ''' <summary>
        ''' Offers the member alert to each connection that allows player alerts, passing the
        ''' machine and latest session from the session list builder.
        ''' </summary>
        Friend Sub SendPlayerAlerts(ByVal psad As PSAlertData, ByVal rptMaker As DevReports.IReportmaker, tots As AllAlertBuilder.MemberAlertBuilder.MSTotals, ByVal mlb As AllAlertBuilder.MemberAlertBuilder.MembersessionListBulder)
            For Each AamConx In _lst
                If AamConx.AMCon.CanSend(NMPApp.Output.OutPutdataTypes.PlayerAlerts, psad) Then
                    AamConx.SendPlayerReport(psad, rptMaker, mlb.EGM, mlb.latestSession, tots)

                End If
            Next
        End Sub
        ''' <summary>
        ''' Same fan-out for PS app data, with the member info and input data passed straight
        ''' through.
        ''' </summary>
        Public Sub SendPlayerAlerts(ByVal ainfo As PSApp.IPSAData, ByVal rptMaker As DevReports.IReportmaker, ByVal egm As EGM, ByVal mi As ServiceFuncs.Overriders.ITLogicMemberInfo, ByVal id As PSAlertBuilder._InputDataBase)

            For Each AamConx In _lst
                If AamConx.AMCon.CanSend(NMPApp.Output.OutPutdataTypes.PlayerAlerts, ainfo) Then
                    AamConx.SendPlayerReport(ainfo, rptMaker, egm, mi, id)

                End If
            Next

        End Sub

        ''' <summary>
        ''' The confirmation PK list is set on the alert before any connection sends it, so every
        ''' send sees the same list.
        ''' </summary>
        Public Sub Addalert(ByVal ad As AlertData, ByVal alsd As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew)
            ad.OutputConnectPKs = Me.GetConnectionPKlistafterfilter(ad)
            For Each c In Me._lst

                If c.AMCon.CanSend(NMPApp.Output.OutPutdataTypes.MachineAlert, ad) Then
                    c.SendAMLAlert(ad, alsd, _parent._PMMachineInfoHandler._ReportDicts.lstAnUser)
                End If
            Next

        End Sub

        ''' <summary>
        ''' Same as the overload above, for the session data interface.
        ''' </summary>
        Public Sub Addalert(ByVal ad As AlertData, ByVal alsd As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData)
            ad.OutputConnectPKs = Me.GetConnectionPKlistafterfilter(ad)
            For Each c In Me._lst

                If c.AMCon.CanSend(NMPApp.Output.OutPutdataTypes.MachineAlert, ad) Then
                    c.SendAMLAlert(ad, alsd, _parent._PMMachineInfoHandler._ReportDicts.lstAnUser)
                End If
            Next

        End Sub
        ''' <summary>
        ''' Splits output between the two queues by type; nothing is sent here, only later on the
        ''' queue threads.
        ''' </summary>
        Public Sub AddOutPut(ByVal od As Outputdata)
            Dim jp = TryCast(od, IReadyForAction)
            If jp IsNot Nothing Then
                Me._SafeActionableQueue.AddToList(DirectCast(jp, JpData))
            Else
                Me._queueOutputdata.AddToQue(od)
            End If

        End Sub

        ''' <summary>
        ''' For each connection that accepts the item's alert type and that the item itself allows,
        ''' the item is adjusted for that connection and then sent. s names the step reached so the
        ''' exception log shows where it failed; because the Try wraps the whole loop, an exception
        ''' skips the remaining connections for this item.
        ''' </summary>
        Private Sub BuildMessageandSend(ByVal od As Outputdata)
            Dim s As String = "begin"

            Try

                s = "start enumeration"
                For Each AamConx In Me._lst
                    s = "check can send"
                    If AamConx.AMCon.CanSend(od.AlertType) Then
                        s = "AllowConnectiontosend"
                        If od.AllowConnectiontosend(AamConx.AMCon) Then
                            s = "ManipulateJpobject"
                            od.ManipulateJpobject(AamConx)
                            s = "SendOutpdata"
                            AamConx.SendOutpdata(od)
                        End If

                    End If
                Next

            Catch ex As Exception
                SI.LogException("BuildMessageandSend " & s, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Example: site North and FailType Connection give North Connection fail, a CRLF, then the
        ''' warning text and IPAddress with the address. Any FailType other than Connection or Data
        ''' is worded as a success.
        ''' </summary>
        Private Function GetConalertString(ByVal ft As ConImplements.SmsCon.FailType, ByVal cd As PMConnection_Data, ByVal remoteip As String, ByVal sitename As String) As String
            Dim ss As String = ""
            If sitename <> "" Then
                ss = sitename & " "
            End If
            If ft = ConImplements.SmsCon.FailType.Connection Or ft = ConImplements.SmsCon.FailType.Data Then

                ss &= ft.ToString & " fail "
            Else
                ss &= ft.ToString & " success "
            End If
            ss &= vbCrLf
            ss &= cd.WarningString
            ss &= " IPAddress " & remoteip
            Return ss
        End Function
        ''' <summary>
        ''' Sends the same text by SMS when an SMS connection exists and by email to users with an
        ''' address who chose Email or SMSAndEmail; no email goes out when none qualify. A null site
        ''' gives an empty site name.
        ''' </summary>
        Public Sub SendconnectionAlert(ByVal ft As ConImplements.SmsCon.FailType, ByVal cd As PMConnection_Data, ByVal remoteip As String, ByVal site As Site)
            Dim sc As String = ""
            If site IsNot Nothing Then
                sc = site.SiteName
            End If
            Dim conalert = GetConalertString(ft, cd, remoteip, sc)


            If Me._SMSConnection IsNot Nothing Then
                _SMSConnection.SendconnectionAlert(conalert)


            End If

            Dim lstau As New List(Of AnUser)
            For Each au In Me._parent._PMMachineInfoHandler._ReportDicts.lstAnUser
                If au.EmailAddress <> "" AndAlso (au.ReceiveConnectionDataAlerts = ConnectionAlertType.SMSAndEmail Or au.ReceiveConnectionDataAlerts = ConnectionAlertType.Email) Then
                    lstau.Add(au)
                End If
            Next
            If lstau.Count > 0 Then

                Dim hf = New PSLogic.PSA.HeaderFooter
                hf.Subject = "SelteTo Connection Alert " & sc
                hf.Body = conalert
                Dim errstr = ""
                Emails.AnEmailCreator.Inst.SendHeaderFooter(hf, lstau, errstr)
            End If
        End Sub
        Public Sub New(ByVal parent As ServiceFuncs)
            _parent = parent

        End Sub


        ''' <summary>
        ''' The setter passes the logger on to every connection that is in the list at that moment.
        ''' </summary>
        Public Overrides Property Logger As ALogBase
            Get
                Return MyBase.Logger
            End Get
            Set(ByVal value As ALogBase)
                MyBase.Logger = value
                For Each AamConx In Me._lst

                    AamConx.Logger = value
                Next
            End Set
        End Property
        ''' <summary>
        ''' Maps the record's OutputType to a connection class; any type that reaches the end
        ''' returns Nothing, which Init skips. The NotifyMe JSON connection is also kept in
        ''' _nmconnection.
        ''' </summary>
        Public Overridable Function Getconnection(ByVal amcon As AMConnection) As IConnection2

            Select Case amcon.OutputType
                Case Output.OutputTypes.WirelessLCD_INplay
                    Return New ConImplements.WirleyConnection(amcon, Me)
                Case Output.OutputTypes.WirelessLCD_Txeltek
                    Return New ConImplements.WirelyTcpipConnection(amcon, Me)
                Case Output.OutputTypes.HTTP_NMPa_BLStyle
                    Return New ConImplements.HTTpConnectionWithPDF(amcon, Me)

                Case Output.OutputTypes.HTTP_NoPDF
                    Return New ConImplements.HttpNoPDFConnection(amcon, Me)
                Case Output.OutputTypes.NotifyMeTcpIp
                    Return New ConImplements.OldNotifymeConnection(amcon, Me)
                Case Output.OutputTypes.JsonTcpip
                    Return New ConImplements.JsonTCPIPOutputCon(amcon, Me)
                Case Output.OutputTypes.NotifyMeJsonTcpip
                    _nmconnection = New ConImplements.NotifymeJsonTCPIPConnection(amcon, Me)
                    Return _nmconnection
                Case Output.OutputTypes.Neogate
                    If NeogateSettingSv.Inst.ZGetSetting(amcon) IsNot Nothing Then
                    End If
                Case Output.OutputTypes.HttpConnectEachTime
                    Return New ConImplements.ConnectEachTimeClient(amcon, Me)

            End Select

            Return Nothing
        End Function


        ''' <summary>
        ''' PKs of NotifyMe JSON connections, of either connection type, that accept this player
        ''' alert and use NotifyMe confirmation.
        ''' </summary>
        Private Function GetPlayerPassFilterList(ByVal ainfo As PSApp.IPSAData) As List(Of Integer)
            Dim Lst As New List(Of Integer)
            For Each c In Me._lst
                If (c.AMCon.ConType = NMPApp.ConnectionTypes.NotifyMeV1Json Or c.AMCon.ConType = NMPApp.ConnectionTypes.NotifyMeJsonTcpip) AndAlso c.AMCon.CanSend(NMPApp.Output.OutPutdataTypes.PlayerAlerts, ainfo) Then
                    If c.AMCon.UseNotifyMeConfirmation Then
                        Lst.Add(DirectCast(c.AMCon, SQLObject).PrimaryKey)
                    End If

                End If

            Next
            Return Lst
        End Function

        ''' <summary>
        ''' Only the two HTTP output types are considered; a PK is added when the connection can
        ''' send this machine alert and uses NotifyMe confirmation. The cast requires AMCon to be an
        ''' SQLObject.
        ''' </summary>
        Private Function GetConnectionPKlistafterfilter(ByVal ad As AlertData) As List(Of Integer)
            Dim Lst As New List(Of Integer)
            For Each c In Me._lst
                Select Case c.AMCon.OutputType

                    Case Output.OutputTypes.HTTP_NoPDF, Output.OutputTypes.HTTP_NMPa_BLStyle
                        If c.AMCon.CanSend(NMPApp.Output.OutPutdataTypes.MachineAlert, ad) Then
                            If c.AMCon.UseNotifyMeConfirmation Then
                                Lst.Add(DirectCast(c.AMCon, SQLObject).PrimaryKey)
                            End If
                        End If
                End Select
            Next
            Return Lst

        End Function
        ''' <summary>
        ''' Runs at most once a minute by SI.GetDate; the 1900 start value makes the first call run.
        ''' </summary>
        Public Sub Refresh()

            Dim dt = SI.GetDate
            If _lastRefresh.AddMinutes(1) < dt Then
                If _nmconnection IsNot Nothing Then
                    _nmconnection.InitRefresh(False)
                End If
                _lastRefresh = dt

            End If
        End Sub
        Private _lastRefresh As Date = #1/1/1900#
        ''' <summary>
        ''' Rebuilds the list from every stored AMConnection, calling AddToAtypes on each record
        ''' before it is mapped. Ends with Refresh, which on the first call always runs.
        ''' </summary>
        Public Sub Init()
            Me._lst.Clear()
            For Each AamConx In DirectCast(AMConnectionSv.Inst, SQLService(Of AMConnection)).Getall()


                AamConx.AddToAtypes()

                Dim acon = Getconnection(AamConx)
                If acon IsNot Nothing Then
                    Dim scon = TryCast(acon, ConImplements.SmsCon)
                    If scon IsNot Nothing Then
                        _SMSConnection = scon
                        scon.Init(AamConx, Me._parent)
                    End If
                    Me._lst.Add(acon)

                End If
            Next

            Refresh()

        End Sub

        ''' <summary>
        ''' The queues start first, so items queued while connecting have a consumer. Disabled
        ''' connections stay in the list but are not connected.
        ''' </summary>
        Public Sub ConnectAll()
            Me._queueOutputdata.Start()
            Me._SafeActionableQueue.Start()

            For Each AamConx In Me._lst
                If AamConx.AMCon.Enabled Then
                    AamConx.Connect()
                End If


            Next

        End Sub

        ''' <summary>
        ''' Connections close before the queues, and the actionable queue is stopped with a wait.
        ''' </summary>
        Public Sub CloseAll()

            For Each AamConx In Me._lst
                If AamConx.AMCon.Enabled Then
                    AamConx.Close()
                End If

            Next

            Me._queueOutputdata.Close()
            Me._SafeActionableQueue.StopandWait()
        End Sub

        ''' <summary>
        ''' Disabled connections get no heartbeat call.
        ''' </summary>
        Public Sub SendheartbeatsfNeedeed()

            For Each aamconx In _lst
                If aamconx.AMCon.Enabled Then

                    aamconx.SendheartbeatifNeedeed()

                End If
            Next
        End Sub
        ''' <summary>
        ''' Distinct message types of enabled connections that carry jackpot alerts; e.g. two
        ''' enabled connections with the same type give one entry.
        ''' </summary>
        Public Function GetMesssageTypeList() As List(Of Output.JackpotMessageTypes)
            Dim ss As New List(Of Output.JackpotMessageTypes)
            For Each aamconx In _lst
                If aamconx.AMCon.ContainsType(NMPApp.Output.OutPutdataTypes.JackpotAlert) AndAlso Not ss.Contains(aamconx.AMCon.MessageType) Then
                    If aamconx.AMCon.Enabled Then
                        ss.Add(aamconx.AMCon.MessageType)
                    End If
                End If
            Next
            Return ss

        End Function

        Partial Public Class Outputdata

            ''' <summary>
            ''' ASCII end-of-text control byte.
            ''' </summary>
            Public Const ETX As Byte = 3

            ''' <summary>
            ''' BuildMessageandSend checks this against each connection's CanSend.
            ''' </summary>
            Public Property AlertType As Output.OutPutdataTypes

            Public Property AMCon As AMConnection

        End Class
    End Class

End Class
