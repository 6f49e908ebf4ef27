' Feeds queued items one at a time to a handler delegate on a background thread.
' AutoStartStopQueue starts its own worker when an item is added while stopped. The worker stops
' itself when it finds the queue empty, so threads come and go with the load. _startLock guards
' the stopped flag so that an add racing with a stop still gets a worker. ThreadQueue overrides
' Wait and ThreadFunctions of its base class and leaves thread control to it. Both log the count
' when it moves more than 100 from the last logged value.
Imports CR.ThreadClasses
Imports CR.SyncQue

Namespace ThreadQueue
    Public MustInherit Class AutoStartStopQueue(Of t)
        Inherits CR.Logging.LoggingClass

        Friend Que As New SyncQueue(Of t)
        Private _lastCount As Long
        Protected _del As Action(Of t)
        Private _th As Threading.Thread
        Private ReadOnly _startLock As New Object
        ''' <summary>
        ''' True means no worker is running. It is only set to False under _startLock, just before a
        ''' thread is started.
        ''' </summary>
        Protected _InternalStoppedorNotStarted As Boolean = True
        Sub New()

        End Sub
        Sub New(ByVal del As Action(Of t))
            _del = del
        End Sub
        Public Sub AddToQue(ByVal obj As t)
            ' The item is queued before the flag is checked. A worker stopping at that moment
            ' either sees the item on its locked recheck, or sets the flag so that a new thread
            ' starts below.
            Que.AddToque(obj)
            LogInDebug("add to que count  = " & Que.Count)
            SyncLock _startLock
                If _InternalStoppedorNotStarted Then
                    _InternalStoppedorNotStarted = False
                    _th = New Threading.Thread(AddressOf workerFunc)
                    _th.Start()
                End If
            End SyncLock
            ' Example: if the last logged count is 0 and the count reaches 101, it is logged and
            ' stored. Nothing more is logged until the count exceeds 201 or falls to 0.
            If Math.Abs(_lastCount - Que.Count) > 100 Then
                LogAlways("que count " & Que.Count)
                _lastCount = Que.Count
            End If
        End Sub
        ''' <summary>
        ''' Handler exceptions are logged and the loop goes on. ThreadAbortException is excluded so
        ''' that it reaches the outer Catch, which marks the queue stopped and lets Close's wait
        ''' end.
        ''' </summary>
        Protected Overridable Sub workerFunc()

            Try
                Do
                    Wait()
                    If _InternalStoppedorNotStarted Then Exit Do
                    Try
                        ThreadFunctions()
                    Catch ex As Exception When Not TypeOf ex Is Threading.ThreadAbortException
                        LogAlways("que item handler failed: " & ex.ToString())
                    End Try
                Loop Until _InternalStoppedorNotStarted
            Catch ex As Threading.ThreadAbortException
                SyncLock _startLock
                    _InternalStoppedorNotStarted = True
                End SyncLock
            End Try
        End Sub
        Protected Sub ThreadFunctions()
            If Que.Count > 0 Then

                ' One item is handled per pass. Items that are Nothing are skipped without calling
                ' the handler.
                Dim itms = Que.RemoveFirst
                If Not itms Is Nothing Then
                    LogInDebug("remove from que " & Que.Count)
                    _del.Invoke(itms)
                Else
                    LogInDebug("a nothing object was added to queue")
                End If
            Else

                SyncLock _startLock
                    ' The count is checked again under the lock, so an item added after the
                    ' unlocked check keeps the worker running.
                    If Que.Count = 0 Then
                        LogInDebug("que count 0 stopped")
                        _InternalStoppedorNotStarted = True
                    End If
                End SyncLock
            End If
        End Sub
        Protected Overridable Sub Wait()
            ' With a 20 ms pause before each item, this worker handles at most about 50 items per
            ' second, plus handler time.
            Threading.Thread.Sleep(20)
        End Sub
        ''' <summary>
        ''' Close sends no stop signal. It polls every 500 ms until the worker drains the queue and
        ''' stops itself. After waittemoutsec seconds (20 by default) it aborts the thread, unless
        ''' bwaitforever is True.
        ''' </summary>
        Public Overridable Sub Close(Optional waittemoutsec As Integer = 20, Optional bwaitforever As Boolean = False)
            Dim start = Now
            Do Until _InternalStoppedorNotStarted

                If Not bwaitforever AndAlso start.AddSeconds(waittemoutsec) < Now AndAlso Not _th Is Nothing AndAlso _th.IsAlive Then
                    LogInDebug("Thread stopping by abort")
                    _th.Abort()
                End If
                Threading.Thread.Sleep(500)
            Loop

        End Sub
    End Class

    Public MustInherit Class ThreadQueue(Of t)
        Inherits CR.ThreadClasses.Safe2022Thread

        Protected Que As New SyncQueue(Of t)
        Private _lastCount As Long
        Protected _del As Action(Of t)
        Sub New()

        End Sub
        Sub New(ByVal del As Action(Of t))
            _del = del
        End Sub
        Protected Overrides Sub Wait()
            ' A 10 ms pause between passes.
            Threading.Thread.Sleep(10)
        End Sub
        Public Sub AddToQue(ByVal obj As t)
            ' Unlike AutoStartStopQueue, adding an item here never starts a thread.
            Que.AddToque(obj)
            If Math.Abs(_lastCount - Que.Count) > 100 Then
                LogAlways("que count " & Que.Count)
                _lastCount = Que.Count
            End If
        End Sub
        Protected Overrides Sub ThreadFunctions()
            ' An empty queue does nothing here. At most one item is handled per call.
            If Que.Count > 0 Then

                Dim itms = Que.RemoveFirst
                If Not itms Is Nothing Then
                    _del.Invoke(itms)
                Else
                    LogInDebug("a nothing object was added to queue")
                End If
            End If
        End Sub

    End Class
End Namespace
