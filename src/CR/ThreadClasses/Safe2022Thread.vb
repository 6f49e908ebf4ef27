Imports System.Threading
Imports CR.Logging

Namespace ThreadClasses

    ''' <summary>
    ''' Runs ThreadFunctions on its own thread, with Wait between runs, from Start until Close.
    ''' </summary>
    Public MustInherit Class Safe2022Thread
        Inherits LoggingClass

        Protected _th As Thread
        Protected _IsStoppedorShuttingDown As Boolean = True

        ''' <summary>
        ''' When True, Close waits for the thread to finish.
        ''' </summary>
        Public Property UseSyncronousClose As Boolean = True

        Protected MustOverride ReadOnly Property Name As String
        Protected MustOverride Sub ThreadFunctions()

        Protected Overridable ReadOnly Property MSWaitTime As Integer
            Get
                Return 1000
            End Get
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return Not _IsStoppedorShuttingDown AndAlso _th IsNot Nothing AndAlso _th.IsAlive
            End Get
        End Property

        Public Overridable Sub Start()
            If Not _IsStoppedorShuttingDown Then Return
            _IsStoppedorShuttingDown = False
            _th = New Thread(AddressOf workerFunc) With {.IsBackground = True, .Name = Name}
            _th.Start()
        End Sub

        ''' <summary>
        ''' Stops the thread after its current run; with UseSyncronousClose waits for it (aborting
        ''' it after MSWaitTime and 30 seconds more).
        ''' </summary>
        Public Overridable Sub Close()
            _IsStoppedorShuttingDown = True
            Dim th = _th
            If Not UseSyncronousClose OrElse th Is Nothing OrElse th Is Thread.CurrentThread Then Return
            If Not th.Join(MSWaitTime + 30000) Then
                LogAlways(Name & " Thread did not stop, aborting")
                th.Abort()
                th.Join(5000)
            End If
        End Sub

        Protected Overridable Sub workerFunc()
            LogInDebug(Name & " thread started")
            Try
                Do While Not _IsStoppedorShuttingDown
                    Try
                        ThreadFunctions()
                    Catch ex As ThreadAbortException
                        Throw
                    Catch ex As Exception
                        LogException(Name & " ThreadFunctions", ex)
                    End Try
                    If _IsStoppedorShuttingDown Then Exit Do
                    Wait()
                Loop
            Catch ex As ThreadAbortException
                LogException(Name & " Thread Shutdown By Abort", ex)
            Finally
                OnThreadfinish()
            End Try
        End Sub

        ''' <summary>
        ''' Waits MSWaitTime between runs, ending early when the thread is closed.
        ''' </summary>
        Protected Overridable Sub Wait()
            Dim until = Now.AddMilliseconds(MSWaitTime)
            Do While Not _IsStoppedorShuttingDown AndAlso Now < until
                Thread.Sleep(Math.Min(50, MSWaitTime))
            Loop
        End Sub

        Protected Overridable Sub OnThreadfinish()
            LogInDebug(Name & " thread finished")
        End Sub
    End Class

    ''' <summary>
    ''' A Safe2022Thread whose work is WorkerFunction and which is stopped with StopMe.
    ''' </summary>
    Public MustInherit Class ANHThread
        Inherits Safe2022Thread

        Protected MustOverride Sub WorkerFunction()

        Protected NotOverridable Overrides Sub ThreadFunctions()
            WorkerFunction()
        End Sub

        Public Sub StopMe()
            Close()
        End Sub
    End Class

End Namespace
