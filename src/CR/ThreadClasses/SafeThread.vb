Imports System.Threading
Imports CR.Logging

Namespace ThreadClasses

    ''' <summary>
    ''' Runs WorkerFunction on its own thread, again every ThreadWaitMS, from Start until StopMe.
    ''' </summary>
    Public MustInherit Class SafeThread
        Inherits LoggingClass

        Public Enum ThreadStatus
            Closed
            RunStart
            Running
            RunStopped
            Shutdown
        End Enum

        Protected _ThreadStatus As ThreadStatus = ThreadStatus.Shutdown
        ''' <summary>
        ''' Set when the thread has finished.
        ''' </summary>
        Protected _Are As ManualResetEvent
        Protected _th As Thread
        Private ReadOnly _stop As New ManualResetEvent(False)

        Protected MustOverride ReadOnly Property Name As String
        Protected MustOverride Sub WorkerFunction()

        ''' <summary>
        ''' The wait between two runs of WorkerFunction.
        ''' </summary>
        Protected Overridable ReadOnly Property ThreadWaitMS As Integer
            Get
                Return 10
            End Get
        End Property

        Public Overridable ReadOnly Property IsRunningorStarting As Boolean
            Get
                Return _ThreadStatus = ThreadStatus.RunStart OrElse _ThreadStatus = ThreadStatus.Running
            End Get
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return IsRunningorStarting AndAlso _th IsNot Nothing AndAlso _th.IsAlive
            End Get
        End Property

        ''' <summary>
        ''' Starts the thread unless it is already running or starting.
        ''' </summary>
        Public Overridable Sub Start()
            If IsRunningorStarting Then Return
            _stop.Reset()
            _ThreadStatus = ThreadStatus.RunStart
            _th = New Thread(AddressOf Runthread) With {.IsBackground = True, .Name = Name}
            _th.Start()
        End Sub

        ''' <summary>
        ''' Asks the thread to stop and waits for it to finish; after ThreadWaitMS and 30 seconds
        ''' more it is aborted.
        ''' </summary>
        Public Overridable Sub StopMe()
            If _ThreadStatus = ThreadStatus.RunStart OrElse _ThreadStatus = ThreadStatus.Running Then
                _ThreadStatus = ThreadStatus.Closed
            End If
            _stop.Set()
            Dim th = _th
            If th Is Nothing OrElse th Is Thread.CurrentThread Then Return
            If Not th.Join(ThreadWaitMS + 30000) Then
                LogAlways(Name & " Thread did not stop, aborting")
                th.Abort()
                th.Join(5000)
            End If
        End Sub

        Protected Overridable Sub OnStart()
        End Sub

        Protected Overridable Sub OnStop()
        End Sub

        Protected Overridable Sub Runthread()
            _ThreadStatus = ThreadStatus.Running
            OnStart()
            LogAlways(Name & " Thread Commenced")
            _Are = New ManualResetEvent(False)
            Try
                RunWorker()
            Catch tae As ThreadAbortException
                LogException(Name & " Thread Shutdown By Abort", tae)
            Finally
                _Are.Set()
                LogAlways(Name & " Thread Finished")
                OnStop()
                _ThreadStatus = ThreadStatus.Shutdown
            End Try
        End Sub

        ''' <summary>
        ''' Runs WorkerFunction until stopped. An exception in one run is logged and the next run
        ''' goes ahead. When RunWait returns False the thread waits ThreadWaitMS (or until stopped).
        ''' </summary>
        Protected Overridable Sub RunWorker()
            Do While IsRunningorStarting
                Try
                    WorkerFunction()
                Catch ex As ThreadAbortException
                    Throw
                Catch ex As Exception
                    LogException(Name & " WorkerFunction", ex)
                End Try
                If Not RunWait() Then
                    _stop.WaitOne(ThreadWaitMS)
                End If
            Loop
        End Sub

        ''' <summary>
        ''' Waits ThreadWaitMS; False when the thread was asked to stop meanwhile.
        ''' </summary>
        Protected Overridable Function RunWait() As Boolean
            Return Not _stop.WaitOne(ThreadWaitMS) AndAlso IsRunningorStarting
        End Function
    End Class

End Namespace
