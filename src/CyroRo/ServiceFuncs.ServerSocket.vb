' Receives framed byte messages over TCP, queues them for processing and times their handling, and
' also holds helpers for unknown meter tickets, run gaps, venue timing and alert building. Each
' accepted connection gets an SHolder whose LastbaHolder collects bytes until an ETX byte ends a
' frame. The SHolder replies with an ACK byte and adds each frame, as a BuffWithTimeout, to the
' data handler's MessageSyncQue. The queue thread passes each frame to the pass-through
' connections and to HandleBufferFromQueueJson, then marks it complete. CompletionData records
' stage timings for a sample of messages and spots frames that take too long. ThreadChecker is a
' watchdog that polls one frame and logs while it stays timed out.
Imports CR.Logging
Imports CR.DateFMT

Imports DAL.Members
Imports DAL.Records
Imports DAL.AML
Imports DAL.ReportData
Imports DAL.OBJ

Imports SQLLib.ObjectBased
Imports SQLLib.SQLBase
Imports SQLLib.Serv.Errors
Imports SQLLib.Serv.Init

Imports TComm.Sock
Imports TComSettings.Sock
Imports CR.Bytes
Imports CR
Imports NMPApp
Imports DAL.OBJ.Settings
Imports DAL.OBJ.PropertyDAL
Imports System.Security.Policy
Imports MivaLio.TableToClass
Imports SQLLib.ObjectBased.BPDRObject
Imports Newtonsoft.Json
Imports SQLLib
Imports DAL.Emulators
Imports DevExpress.Xpo
Imports DAL.Alarm
Imports SQLLib.OBjects
Imports SQLLib.SqlConn
Imports CR.Email
Imports MivaLio
Imports PSDAL
Imports CyroRo.Logging
Imports DAL.Serv
Imports DAL.OBJ.AACurrentMeterData
Imports DAL.OBJ.PStable
Imports CyroRo.Meters


Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

#Region "MessageSyncQue "
    Partial Public Class DataHandler2
        Inherits CR.Logging.LoggingClass

        Partial Public Class MessageSyncQue
            Inherits CR.ThreadClasses.SafeThread

            ''' <summary>
            ''' Status moves from RunStart to RunStopped around the worker. The Finally block
            ''' signals _Are, logs, and calls OnStop whether RunWorker returns, is aborted or
            ''' throws. Only ThreadAbortException is caught here, so any other exception still
            ''' propagates after the Finally block has run.
            ''' </summary>
            Protected Overrides Sub Runthread()
                _ThreadStatus = ThreadStatus.RunStart
                OnStart()

                LogAlways(Name & " Thread Commenced")
                ' A new unsignalled event is created on each run and set only in the Finally
                ' block, so it becomes signalled once this run of the thread has ended.
                _Are = New Threading.ManualResetEvent(False)

                Try
                    RunWorker()

                Catch ex As Threading.ThreadAbortException
                    LogException(Name & " Thread Shutdown By Abort", ex)
                Finally

                    _Are.Set()
                    LogAlways(Name & " Thread Finished")
                    OnStop()
                    _ThreadStatus = ThreadStatus.RunStopped

                End Try
            End Sub


            ''' <summary>
            ''' Handles one queued frame per call and does nothing while paused. A Nothing result or
            ''' an empty frame is skipped, and an empty frame is never marked complete.
            ''' </summary>
            Protected Overrides Sub WorkerFunction()
                If Not IsPaused Then
                    Dim bawt As ServerSocket.BuffWithTimeout = Que.RemoveFirst
                    If bawt IsNot Nothing Then

                        If bawt.Length > 0 Then
                            _sf._PassThroughConnections.AddtoOutputque(bawt)
                            ' The copy constructor shares the byte array and the CompletionData
                            ' object with bawt. Stages that the JSON handler records on the copy
                            ' therefore appear in the log written when bawt is completed.
                            Dim bwts As New ServerSocket.BuffWithTimeout(bawt)
                            _parent.HandleBufferFromQueueJson(bwts)
                            ' Setting IsComplete stamps the completion time and logs the timings.
                            ' It also ends any ThreadChecker loop that is polling this buffer.
                            bawt.IsComplete = True
                        End If
                    End If
                End If
            End Sub
            ''' <summary>
            ''' Watchdog for a frame that takes too long. StartTimer starts one background task, and
            ''' that task polls the frame once a second until it completes.
            ''' </summary>
            Private Class ThreadChecker
                Private _lastAbort As Date = NewDate
                Private _abortCount As Integer = 0
                Private _parent As MessageSyncQue
                Sub New(ByVal parent As MessageSyncQue)
                    _parent = parent
                End Sub
                Dim _lastLog As Date = NewDate
                Private _isRunning As Boolean
                Friend Sub StartTimer(bawt As ServerSocket.BuffWithTimeout)

                    ' While a watcher is running, further calls are ignored, so only the frame
                    ' passed in the first call is watched until that frame completes.
                    If Not _isRunning Then
                        _isRunning = True
                        Dim t As New Task(Sub() CheckTimeout(bawt))
                        t.Start()
                    End If

                End Sub
                Friend Sub resetAbortCount()
                    _abortCount = 0
                End Sub

                ''' <summary>
                ''' IsTimedOut is true only after SetTimeToStartTheTest has run and TimeoutSeconds
                ''' have passed without completion. For example, with a start at 10:00:00 and 120
                ''' seconds, it is true from just after 10:02:00. Until then the loop just waits.
                ''' </summary>
                Friend Sub CheckTimeout(bawt As ServerSocket.BuffWithTimeout)
                    Dim sf As MessageSyncQue = _parent
                    While Not bawt.IsComplete
                        Task.Delay(1000).Wait()
                        If bawt.IsTimedOut Then
                            ' Limits the log to one entry every 10 seconds, however long the frame
                            ' stays blocked.
                            If _lastLog.AddSeconds(10) < Now Then
                                bawt.CompletionInfo.Log()
                                Dim s = ("Timeout on handling data received thread blocked " & bawt.ToString & " count left " & _parent.Que.Count)
                                s &= " Is Service Stopped = " & (Not SI.IsRunningorStarting)
                                sf._sf.LogAlways(s)
                                If SI.LastAction <> "" Then
                                    sf._sf.LogAlways("Last si action was " & SI.LastAction)
                                End If

                                _lastLog = Now
                            End If
                        End If
                    End While
                    ' Clears the flag once the watched frame completes, so the next StartTimer
                    ' call can start a new watcher.
                    _isRunning = False
                End Sub
            End Class
        End Class
        Public Interface IShouldLog
            ReadOnly Property LogInput As Boolean
        End Interface
    End Class
#End Region




    Partial Public Class ServerSocket
        Inherits TComm.ANewHope.Server.ASocServerwithDict
        Implements CyroRo.Helpers.ILastBuffHolder

        ''' <summary>
        ''' A frame ends at this byte. Both the frame splitting and GetJson search for it.
        ''' </summary>
        Private Const ETX As Byte = 3
        Private _parent As ServiceFuncs
        Private _Lastba As New ByteAppender
        ''' <summary>
        ''' Sent back as a single byte whenever a received chunk contains at least one ETX.
        ''' </summary>
        Private Const ACK As Byte = 6 'chr 06
        Public Property Lastba As ByteAppender Implements Helpers.ILastBuffHolder.Lastba
            Get
                Return _Lastba
            End Get
            Set(value As ByteAppender)
                _Lastba = value
            End Set
        End Property

        ''' <summary>
        ''' At the server level these return empty strings. Real per-connection values come from
        ''' SHolder.
        ''' </summary>
        Public ReadOnly Property RemoteEndpointString As String Implements Helpers.ILastBuffHolder.RemoteEndpointString
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property RemoteIP As String Implements Helpers.ILastBuffHolder.RemoteIP
            Get
                Return ""
            End Get
        End Property



        ''' <summary>
        ''' The base class gets a new AmRegistry, not reg. The reg argument is used only to set
        ''' LogReadandWrite.
        ''' </summary>
        Public Sub New(parent As ServiceFuncs, reg As AmRegistry)
            MyBase.New(New AmRegistry)

            _parent = parent
            Me.LogReadandWrite = reg.LogRead
        End Sub

        ''' <summary>
        ''' Each accepted socket gets its own SHolder, so every connection has a separate frame
        ''' buffer and remote IP.
        ''' </summary>
        Public Overrides Function GetNewSocHolder(ByVal soc As System.Net.Sockets.Socket) As TComm.ANewHope.Server.ASocServerwithDict.ADictBase.ASocHolder
            Return New SHolder(soc, Me._ADictBase)
        End Function

        ''' <summary>
        ''' The address always comes from the configured IPAddress setting. The pv argument plays no
        ''' part.
        ''' </summary>
        Protected Overrides Function Getipaddress(ByVal pv As IPVersion) As System.Net.IPAddress
            Return IPFunctions.FetchServerIP(Me._settings.IPAddress)
        End Function
        ''' <summary>
        ''' Defers to the base class. Frame splitting for each connection happens in
        ''' SHolder.OnReceiveBytes.
        ''' </summary>
        Public Overrides Function OnReceiveBytes(ByVal ba As TComm.ANewHope.BawithSoc) As TComm.ANewHope.BawithSoc
            Return MyBase.OnReceiveBytes(ba)
        End Function


#Region "ILastBuffHolder "
        ''' <summary>
        ''' Holds the bytes of one connection between receives, plus the remote IP that is stamped
        ''' on each frame taken out.
        ''' </summary>
        Public Class LastbaHolder : Inherits ByteAppender

            Private _LastReceived As ByteAppender
            Private _RemoteIp As String

            Public Property RemoteIp As String
                Get
                    Return _RemoteIp
                End Get
                Set(value As String)
                    _RemoteIp = value
                End Set
            End Property
            ''' <summary>
            ''' Keeps a reference to the chunk last appended before adding it to the running buffer.
            ''' </summary>
            Public Overrides Sub Append(ba As ByteAppender)
                _LastReceived = ba
                MyBase.Append(ba)
            End Sub


            ''' <summary>
            ''' Looks for the first ETX. If found, it passes i+1 to RemoveStart1 and returns that
            ''' frame, ETX included, leaving the rest buffered. For example, bytes A,B,ETX,C give
            ''' A,B,ETX and keep C. With no ETX it returns Nothing. It also discards the whole
            ''' buffer and sets serr once 30000 or more bytes have built up, otherwise serr is left
            ''' as it was.
            ''' </summary>
            Public Function RemoveBa(ByRef serr As String) As BuffWithTimeout

                Dim i = Array.IndexOf(_buff, ETX)
                If i > -1 Then
                    Dim bawt = RemoveStart1(Of BuffWithTimeout)(i + 1)
                    bawt.RemoteIp = RemoteIp
                    Return bawt
                Else
                    If _buff.Length >= 30000 Then
                        serr = "buffer over 30000 cleared no etx found"
                        _buff = {}
                    End If
                    Return Nothing
                End If

            End Function
        End Class
#End Region

        ''' <summary>
        ''' A single frame. Byte 0 is the event code, the date text follows from index 1, the JSON
        ''' comes after the date, and ETX ends the frame. It also carries the frame's
        ''' CompletionData.
        ''' </summary>
        Public Class BuffWithTimeout : Inherits TComm.ANewHope.BawithSoc
            Implements ConnectionDatahandler.IBuffData

            Private _IsComplete As Boolean
            Private _CompletionInfo As New CompletionData

            Friend ReadOnly Property CompletionInfo As BuffWithTimeout.CompletionData
                Get
                    Return _CompletionInfo
                End Get
            End Property

            ''' <summary>
            ''' Starts the timeout clock. Without this call, IsTimedOut stays False and TimeTakenMS
            ''' stays 0.
            ''' </summary>
            Friend Sub SetTimeToStartTheTest()
                _CompletionInfo.TimeStartTest = Now
            End Sub
            ''' <summary>
            ''' Only a True value stamps TimeCompleted and logs. Setting False just clears the flag
            ''' and leaves the earlier stamp in place.
            ''' </summary>
            Public Property IsComplete As Boolean
                Get
                    Return _IsComplete
                End Get
                Set(value As Boolean)
                    If value Then
                        _CompletionInfo.TimeCompleted = Now
                        _CompletionInfo.Log()
                    End If
                    _IsComplete = value
                End Set
            End Property
            Public Property RemoteIp As String Implements ConnectionDatahandler.IBuffData.RemoteIp

            Public Sub New()
            End Sub
            ''' <summary>
            ''' This is a shallow copy. The byte array, socket and CompletionData are the same
            ''' objects as in bawt.
            ''' </summary>
            Public Sub New(bawt As BuffWithTimeout)
                _buff = bawt._buff
                RemoteIp = bawt.RemoteIp
                Soc = bawt.Soc
                _CompletionInfo = bawt._CompletionInfo
            End Sub
            ''' <summary>
            ''' Each frame built from raw bytes starts with its own empty timing record.
            ''' </summary>
            Sub New(ByVal buff() As Byte)
                MyBase.New(buff)
                _CompletionInfo = New CompletionData
            End Sub
            Public ReadOnly Property IsTimedOut As Boolean
                Get
                    Return _CompletionInfo.IsTimedOut
                End Get
            End Property
            ''' <summary>
            ''' The first byte, cast to DataEvent, is the event type. An empty buffer gives
            ''' DataEvent.Null.
            ''' </summary>
            Public ReadOnly Property DEvent As DataEvent Implements ConnectionDatahandler.IBuffData.DEvent
                Get
                    If _buff.Length > 0 Then Return CType(_buff(0), DataEvent) Else Return DataEvent.Null
                End Get
            End Property
            ''' <summary>
            ''' Parses the 19 characters from index 1 using LongDate and the invariant culture. It
            ''' falls back to the current time when the buffer is shorter than 20 bytes or the parse
            ''' fails, so a 15-byte frame gives Date.Now.
            ''' </summary>
            Public ReadOnly Property EventDate As Date Implements ConnectionDatahandler.IBuffData.EventDate
                Get
                    Dim dt As Date = Date.Now
                    If _buff.Length >= 20 AndAlso Not Date.TryParseExact(GetStringAt(1, 19), LongDate, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then dt = Date.Now

                    Return dt
                End Get
            End Property
            Public ReadOnly Property DebugString As String Implements ConnectionDatahandler.IBuffData.DebugString
                Get
                    If DEvent = DataEvent.Null Then
                        Return "invalid event  " & GetCPlusPlusString(False)
                    Else
                        Return DEvent.ToString.Replace("_", " ") & " " & GetCPlusPlusString(False)
                    End If
                End Get
            End Property
            Public Overrides Function ToString() As String
                Return _CompletionInfo.ToString()
            End Function


            ''' <summary>
            ''' The JSON starts one byte past LongDate's length, after the event byte and the date.
            ''' Frames shorter than that start plus 3 return Nothing. If ETX lies past the start,
            ''' the text stops just before it. Otherwise up to 10000 bytes are taken, and an empty
            ''' string is returned when the length is not positive. For example, with a start of 20
            ''' and ETX at index 50, the 30 characters from index 20 are returned.
            ''' </summary>
            Public Function GetJson() As String
                Dim startpos = LongDate.Length + 1
                If Length < startpos + 3 Then Return Nothing

                Dim ba = ""
                Dim etxpos = IndexOf(ETX)
                Dim jsonLength As Integer
                If etxpos > startpos Then
                    jsonLength = etxpos - startpos
                Else
                    jsonLength = Math.Min(10000, Me.Length) - startpos
                End If
                If jsonLength > 0 Then
                    ba = GetStringAt(startpos, jsonLength)
                    ' The fallback length can take in the ETX itself, so a trailing Chr(3) is
                    ' dropped here.
                    If ba.EndsWith(Chr(3)) Then ba = ba.Remove(ba.Length - 1)
                End If
                Return ba

            End Function
            ''' <summary>
            ''' Timing record for one message. The stage list is created only for a sampled message.
            ''' For all other messages, AddStage, SetStageComplete and Log do nothing, while the
            ''' total and working times are still kept.
            ''' </summary>
            Friend Class CompletionData
                Private _lst As List(Of Stage)
                Private _timeStartTest As Date = NewDate
                Private _TimeCompleted As Date = NewDate
                Private _wokingTimestart As Date
                Private _datatype As DataType = CompletionData.DataType.Meter
                Private _TimedOutAt As Date = NewDate

                ''' <summary>
                ''' These counters are shared by all instances, with one per data type. With
                ''' LogtimeFrequency 40, a counter reaches 40 on the 40th call, which creates the
                ''' list, resets to 0 and then counts to 1. As a result, calls 40, 80, 120 and so on
                ''' get stage timing.
                ''' </summary>
                Public Shared CounterMeter As Long = 1
                Public Shared CounterJackpot As Long = 1
                Public Shared LogtimeFrequency As Long = 40
                Public Shared TimeoutSeconds As Long = 120

                ''' <summary>
                ''' Shared across instances. Because it starts at 0, the first timeout is logged,
                ''' and after that every LogtimeFrequency-th one.
                ''' </summary>
                Private Shared Timeoutcount As Long = 0

                Public Overrides Function ToString() As String
                    Dim s = "{" & vbCrLf
                    s &= "DataType : " & _datatype.ToString() & vbCrLf
                    If _lst IsNot Nothing Then

                        For Each st In _lst
                            s &= st.StageName & ": " & st.TimeTakenMS & "ms," & vbCrLf
                        Next
                    End If
                    s &= "Working time : " & WorkingTimeTakenMS & "ms " & vbCrLf
                    s &= "Total completion time : " & TimeTakenMS & "ms " & vbCrLf



                    s &= "start time :" & _timeStartTest.AusShortTimeMs & " completed :" & _TimeCompleted.AusShortTimeMs
                    If _TimedOutAt <> NewDate Then s &= vbCrLf & " Timed out at :" & _TimedOutAt.AusShortTimeMs
                    s = s & vbCrLf & "}"

                    Return s
                End Function

                Friend Enum DataType
                    Jackpot = 1
                    Meter = 2
                End Enum

                Public Property TimeStartTest As DateTime
                    Get
                        Return _timeStartTest
                    End Get
                    Set(value As DateTime)
                        _timeStartTest = value
                    End Set
                End Property
                Public Sub AddStage(ByVal stageName As String)
                    If _lst Is Nothing Then Return
                    _lst.Add(New Stage(stageName))
                End Sub
                ''' <summary>
                ''' Marks only the stage added last as complete.
                ''' </summary>
                Public Sub SetStageComplete()
                    If _lst Is Nothing Then Return
                    _lst.Last.SetComplete()
                End Sub
                ''' <summary>
                ''' Sets the type, decides whether this message is sampled, and starts the
                ''' working-time clock that WorkingTimeTakenMS measures to completion.
                ''' </summary>
                Public Sub SetWorkingtimeStart(datatype As DataType)
                    _datatype = datatype
                    If _datatype = CompletionData.DataType.Meter Then
                        If CounterMeter Mod LogtimeFrequency = 0 Then
                            _lst = New List(Of Stage)
                            CounterMeter = 0
                        End If
                        CounterMeter += 1
                    ElseIf _datatype = CompletionData.DataType.Jackpot Then

                        If CounterJackpot Mod LogtimeFrequency = 0 Then
                            _lst = New List(Of Stage)
                            CounterJackpot = 0
                        End If

                        CounterJackpot += 1
                    End If


                    _wokingTimestart = Now
                End Sub
                ''' <summary>
                ''' Gives 0 until both the working start and the completion time are set.
                ''' </summary>
                Private ReadOnly Property WorkingTimeTakenMS As Long
                    Get
                        If _wokingTimestart = NewDate OrElse _TimeCompleted = NewDate Then Return 0
                        Return (_TimeCompleted - _wokingTimestart).TotalMilliseconds
                    End Get
                End Property
                Sub New()
                End Sub
                Public Property TimeCompleted As DateTime
                    Get
                        Return _TimeCompleted
                    End Get
                    Set(value As DateTime)
                        _TimeCompleted = value
                    End Set
                End Property
                ''' <summary>
                ''' Measured from TimeStartTest, not from the working start. Gives 0 if either time
                ''' is unset.
                ''' </summary>
                Public ReadOnly Property TimeTakenMS As Long
                    Get
                        If _TimeCompleted = NewDate OrElse _timeStartTest = NewDate Then Return 0

                        Return (_TimeCompleted - _timeStartTest).TotalMilliseconds
                    End Get
                End Property
                ''' <summary>
                ''' This getter has side effects. Each True result records _TimedOutAt as the
                ''' current time and advances the shared timeout counter, which may write a debug
                ''' log.
                ''' </summary>
                Public ReadOnly Property IsTimedOut As Boolean
                    Get
                        If _timeStartTest <> NewDate AndAlso Now > _timeStartTest.AddSeconds(TimeoutSeconds) AndAlso _TimeCompleted = NewDate Then
                            _TimedOutAt = Now
                            If Timeoutcount Mod LogtimeFrequency = 0 Then
                                MessageTimeLogger.Inst.Logindebug("Timeout : " & ToString())
                                Timeoutcount = 0
                            End If
                            Timeoutcount += 1

                            Return True
                        End If

                        Return False
                    End Get
                End Property
                ''' <summary>
                ''' Writes only for sampled messages that recorded at least one stage, which keeps
                ''' the debug log to roughly one message in LogtimeFrequency.
                ''' </summary>
                Public Sub Log()
                    If _lst IsNot Nothing AndAlso _lst.Count > 0 Then
                        MessageTimeLogger.Inst.Logindebug(ToString())

                    End If

                End Sub
                ''' <summary>
                ''' A single named step. Its time is 0 until SetComplete is called.
                ''' </summary>
                Public Class Stage
                    Public StageName As String
                    Public StartTime As Date
                    Public TimeComplete As Date = NewDate
                    Public Sub New(stageName As String)
                        Me.StageName = stageName
                        StartTime = Now

                    End Sub
                    Public Sub SetComplete()
                        TimeComplete = Now
                    End Sub
                    Public ReadOnly Property TimeTakenMS As Long
                        Get
                            If TimeComplete = NewDate Then Return 0
                            Return (TimeComplete - StartTime).TotalMilliseconds
                        End Get
                    End Property

                End Class

            End Class
        End Class
        ''' <summary>
        ''' Holds the state of one connection. It splits incoming chunks into ETX-terminated frames
        ''' and adds them to the data handler's queue.
        ''' </summary>
        Private Class SHolder
            Inherits TComm.ANewHope.Server.ASocServerwithDict.ADictBase.ASocHolder
            Implements CyroRo.Helpers.ILastBuffHolder

            Private _Lastba As LastbaHolder
            Private _server As ServerSocket


            Public Sub New(ByVal soc As System.Net.Sockets.Socket, ByVal parent As TComm.ANewHope.Server.ASocServerwithDict.ADictBase)
                MyBase.New(soc, parent)
                ' The dictionary's parent is the ServerSocket that created this holder, which is
                ' how SFuncs reaches ServiceFuncs.
                _server = DirectCast(parent.parent, ServerSocket)
                _Lastba = New LastbaHolder
                ' The IP is captured once at connect time and copied onto every frame taken from
                ' this buffer.
                _Lastba.RemoteIp = IPFunctions.GetIPAddress(soc)
            End Sub
#Region "LastBuffHolder "
            Public Property Lastba As ByteAppender Implements Helpers.ILastBuffHolder.Lastba
                Get
                    Return _Lastba
                End Get
                Set(value As ByteAppender)
                    ' Values assigned must be LastbaHolder instances, because CType fails for any
                    ' other ByteAppender.
                    _Lastba = CType(value, LastbaHolder)
                End Set
            End Property
            Public ReadOnly Property RemoteIP As String Implements Helpers.ILastBuffHolder.RemoteIP
                Get
                    Return IPFunctions.GetIPAddress(ClientSoc)
                End Get
            End Property

            Public ReadOnly Property RemoteEndpointString As String Implements Helpers.ILastBuffHolder.RemoteEndpointString
                Get
                    Return IPFunctions.GetRemoteEndpointString(ClientSoc)
                End Get
            End Property
#End Region

            Private ReadOnly Property SFuncs As ServiceFuncs
                Get
                    Return _server._parent
                End Get
            End Property

            ''' <summary>
            ''' This method always returns Nothing. The only reply sent is the ACK. A chunk whose
            ''' first ETX is its last byte, arriving while nothing is buffered, is queued whole. Any
            ''' other chunk is appended and every complete frame is drained. For example, A,ETX,B
            ''' queues A,ETX and keeps B for the next receive.
            ''' </summary>
            Public Overrides Function OnReceiveBytes(ba As TComm.ANewHope.BawithSoc) As TComm.ANewHope.BawithSoc
                Dim i = ba.IndexOf(ETX)
                If i > -1 Then

                    ' One ACK is sent per chunk that contains ETX, before any frame is queued. A
                    ' send failure is logged and processing continues.
                    Try
                        Dim ba2 = New TComm.ANewHope.BawithSoc(New Byte() {ACK})
                        ba2.Soc = ba.Soc
                        _server.SendBuff(ba2)
                    Catch ex As Exception
                        _server.Logex("sending reply ack", ex, Nothing)
                    End Try

                    ' Because IndexOf finds the first ETX, this case means the chunk holds exactly
                    ' one frame, which skips the copy into the buffer.
                    If i = ba.Length - 1 AndAlso _Lastba.Length = 0 Then
                        Dim bwt = New BuffWithTimeout(ba.Buff)
                        bwt.RemoteIp = _Lastba.RemoteIp
                        SFuncs._DataHandler.MsgSyncQue.AddToQue(bwt)


                        Return Nothing
                    End If
                End If
                _Lastba.Append(ba)
                Dim serr = ""

                Dim bw As BuffWithTimeout = _Lastba.RemoveBa(serr)

                ' Drains all the complete frames in this buffer. Zero-length frames are dropped.
                While bw IsNot Nothing
                    If bw.Length > 0 Then
                        SFuncs._DataHandler.MsgSyncQue.AddToQue(bw)
                    End If

                    bw = _Lastba.RemoveBa(serr)

                End While

                ' Set only when RemoveBa discarded an oversized buffer without an ETX.
                If serr <> "" Then SFuncs.LogAlways(serr)

                Return Nothing

            End Function

        End Class
    End Class
#Region "Unknown ticket updater"

    ''' <summary>
    ''' For each meter record returned by GetHasModulusFivehundred, covering the last hour or
    ''' everything when bgetall is set, it first saves an UnmatchedMeterTicket with the original
    ''' values. It then sets TicketedFundsIn to Debit_Non_Electronic and Cash_In to 0. For example,
    ''' TicketedFundsIn 500 with debit 200 is saved as a ticket with 500 and 200, and the record
    ''' becomes 200 with Cash_In 0.
    ''' </summary>
    Class UnknownTicketUpdater
        Sub UpdateUnknownMeterTickets(EgmDict As PMMachineInfoHandler.EgmDictionary, dtnow As Date, Optional bgetall As Boolean = False)
            Dim lst = AACurrentMeterData.DB.GetHasModulusFivehundred(Of PMMachineInfoHandler.EGMHolder.ADLHolder.AMC)(dtnow.AddHours(-1), bgetall)


            Dim EgmLst = New List(Of Long)
            Dim tf As Long
            Dim dlast As Long
            Dim umt As DAL.OBJ.UnmatchedMeterTicket

            Dim ho As PMMachineInfoHandler.EGMHolder
            For Each amc In lst.Values
                tf = amc.TicketedFundsIn
                dlast = amc.Debit_Non_Electronic
                umt = New UnmatchedMeterTicket
                umt.PrimaryKey = amc.PrimaryKey
                umt.EGM_ID = amc.EGM_ID
                umt.ReadTime = amc.ReadTime
                umt.UpdateTime = amc.UpdateTime
                umt.Debit_Non_Electronic = dlast
                umt.TicketedFundsIn = tf
                umt.WatchGroupData_ID = amc.WatchGroupData_ID
                ' The machine IDs are filled in only when the EGM is found in the dictionary.
                ' Otherwise the ticket is saved without them.
                ho = EgmDict.GetHolder(amc.EGM_ID)
                If ho IsNot Nothing Then
                    umt.MachineID = ho.MachineId
                    umt.egmElectronicId = ho.egmElectronicId
                End If
                umt.SaveMe()
                amc.TicketedFundsIn = dlast
                amc.Cash_In = 0
                ' Only these two properties are written back, so the other fields on the record
                ' stay as loaded.
                amc.SaveParamProps(AACurrentMeterData.Prop.TicketedFundsIn, AACurrentMeterData.Prop.Cash_In)

                WatchGroupDataSv.Inst.UpdateTicketsandCashInWhenUnknown(dlast, 0, amc.WatchGroupData_ID)
                ' The IDs in the log line are WatchGroupData_ID values, not EGM IDs.
                EgmLst.Add(amc.WatchGroupData_ID)
            Next
            If lst.Count > 0 Then
                SI.LogAlways("UnknownTicketUpdater Updated " & lst.Count & " unknown tickets at " & dtnow.ToString & " IDs: " & String.Join(",", EgmLst))
            End If
        End Sub
    End Class
#End Region


    ''' <summary>
    ''' Holds the current and previous run times, used to tell whether the gap between runs was long
    ''' enough to count as an interruption.
    ''' </summary>
    Class Rundates
        Public Property currentruntime As DateTime


        Public Property LastRunTime As DateTime

        ''' <summary>
        ''' The check is strict, with a limit of 30 minutes, or 10 under test. With a last run at
        ''' 09:00, 09:31 is an interruption and 09:30 is not.
        ''' </summary>
        Public ReadOnly Property WasInterrupted As Boolean
            Get
                Dim iLimit As Integer = 30
                If SI.ISTEST Then iLimit = 10
                If LastRunTime.AddMinutes(iLimit) < currentruntime Then Return True
                Return False
            End Get
        End Property

        Public Function getFullstring() As String
            Dim s = " runtime " & currentruntime.ToShortDateString
            s &= " LastRunTime " & LastRunTime.ToShortDateString
            s &= ToString()
            Return s
        End Function

        ''' <summary>
        ''' Uses the Minutes and Seconds parts of the gap, not totals, so a gap of 1h05m shows as 5m
        ''' 0s.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim tx = currentruntime - LastRunTime
            Return " Interruption Time " & tx.Minutes.ToString & "m " & tx.Seconds.ToString & "s "
        End Function
    End Class
    Class VSLogic
        Inherits VenueSetting


        ''' <summary>
        ''' The recorded time only moves forward. Nothing, or a time not later than the stored one,
        ''' is ignored. A save also writes MaxTicketDelaySecs.
        ''' </summary>
        Sub SaveLastRecordedTime(ByVal dtRecordedTime As Date?)
            If dtRecordedTime.HasValue AndAlso LastRecordedTime < dtRecordedTime.Value Then
                LastRecordedTime = dtRecordedTime.Value
                SaveParamProps(DAL.OBJ.VenueSetting.Prop.LastRecordedTime, DAL.OBJ.VenueSetting.Prop.MaxTicketDelaySecs)
            End If
        End Sub


        ''' <summary>
        ''' Returns 60 seconds before the last recorded time, but never earlier than five minutes
        ''' ago, and five minutes ago when no time is recorded. With now at 10:00, a recorded 09:58
        ''' gives 09:57, while a recorded 09:50 gives 09:55.
        ''' </summary>
        Public Function GetLatestTimeforAMLUpdate() As Date
            Dim dtnow = SI.GetDate()
            Dim dtrectime = LastRecordedTime
            If dtrectime <> NewDate Then
                Dim dtTicket = dtrectime.AddSeconds(-60)
                If dtTicket < dtnow.AddMinutes(-5) Then
                    Return dtnow.AddMinutes(-5)
                End If
                Return dtTicket
            End If

            Return SI.GetDate().AddMinutes(-5)
        End Function
        ''' <summary>
        ''' Keeps a running maximum and minimum of the read delay and the update delay in seconds,
        ''' saving each one as it changes. Because ElseIf is used, a new maximum never also updates
        ''' the minimum. For example, with Max 30 and Min 5, a delay of 2 updates only Min.
        ''' </summary>
        Public Sub SetTimediffs(ByVal amc As PMMachineInfoHandler.EGMHolder.ADLHolder.AMC, ByVal gg As DAL.OBJ.TempGlobalGaming)

            Dim tdiff As TimeSpan
            If gg.Readtime.HasValue Then
                tdiff = (gg.Readtime.Value - amc.ReadTime)

                If tdiff.TotalSeconds > MaxTicketDelaySecs Then
                    MaxTicketDelaySecs = tdiff.TotalSeconds
                    SaveoneProperty(DAL.OBJ.VenueSetting.Prop.MaxTicketDelaySecs)
                ElseIf tdiff.TotalSeconds < MinTicketReadSecs Then
                    MinTicketReadSecs = tdiff.TotalSeconds
                    SaveoneProperty(DAL.OBJ.VenueSetting.Prop.MinTicketReadSecs)
                End If

            End If
            If gg.RecordedDateTime.HasValue Then
                tdiff = (gg.RecordedDateTime.Value - amc.UpdateTime)

                If tdiff.TotalSeconds > MaxTicketUpdateSecs Then
                    MaxTicketUpdateSecs = tdiff.TotalSeconds
                    SaveoneProperty(DAL.OBJ.VenueSetting.Prop.MaxTicketUpdateSecs)
                ElseIf tdiff.TotalSeconds < MinTicketUpdateSecs Then
                    MinTicketUpdateSecs = tdiff.TotalSeconds
                    SaveoneProperty(DAL.OBJ.VenueSetting.Prop.MinTicketUpdateSecs)
                End If

            End If

        End Sub
    End Class


    Partial Public Class AllAlertBuilder
        ''' <summary>
        ''' The TwokeyDictionary _dictlog maps a pair of Long keys to a Date.
        ''' </summary>
        Private _parent As ServiceFuncs
        Public ISTEST As Boolean = False
        Private _dict As New Generic.Dictionary(Of Integer, AMLS)
        Private _ilgaSett As ILGASetting
        Private _lastRefresh As Date = NewDate
        Private _lstlog As New List(Of Long)
        Private _dictlog As New CR.Dicts.TwokeyDictionary(Of Long, Long, Date)
        Dim _AmlSentKeeper As AMLAlertKeeper2
        Private _MemberAlertBuilder As MemberAlertBuilder

        Friend ReadOnly Property Alertsendkeeper As AMLAlertKeeper2
            Get
                Return _AmlSentKeeper
            End Get
        End Property
        ''' <summary>
        ''' ILGASetting is read from the database once at construction, so later changes are not
        ''' seen by this instance unless the settings are loaded again elsewhere.
        ''' </summary>
        Public Sub New(ByVal parent As ServiceFuncs)
            _parent = parent
            _ilgaSett = ILGASetting.DB.GetSettings()
            _AmlSentKeeper = New AMLAlertKeeper2
            _MemberAlertBuilder = New MemberAlertBuilder
        End Sub


    End Class

End Class
