Imports SQLLib.Serv.Init

Public Class InitTests
    ''' <summary>
    ''' Records each callback in Calls. IsConnectedOrRunning is worked out from that record: it is
    ''' true after connect and false once stop appears.
    ''' </summary>
    Private Class Funcs
        Implements IWinServFunctions
        Public Calls As New List(Of String)
        Public Property IsStarting As Boolean Implements IWinServFunctions.IsStarting
        Public ReadOnly Property IsConnectedOrRunning As Boolean Implements IWinServFunctions.IsConnectedOrRunning
            Get
                Return Calls.Contains("connect") AndAlso Not Calls.Contains("stop")
            End Get
        End Property
        Public Property WinServiceInit As WinServiceInit Implements IWinServFunctions.WinServiceInit
        Public Event OnStop() Implements IWinServFunctions.OnStop
        Public Sub InitFunctions() Implements IWinServFunctions.InitFunctions
            ' Logging IsStarting here shows whether the flag is set while InitFunctions runs. The
            ' test later checks that it has been cleared.
            Calls.Add("init" & If(IsStarting, "(starting)", ""))
        End Sub
        Public Sub StartupComplete() Implements IWinServFunctions.StartupComplete
            Calls.Add("complete")
        End Sub
        Public Sub StopMe() Implements IWinServFunctions.StopMe
            Calls.Add("stop")
        End Sub
        Public Function ConnectFunctions() As Boolean Implements IWinServFunctions.ConnectFunctions
            Calls.Add("connect")
            Return True
        End Function
        Public ReadOnly Property IsUpgraderApp As Boolean Implements IWinServFunctions.IsUpgraderApp
        Public ReadOnly Property ApplicationName As String = "test" Implements IWinServFunctions.ApplicationName
        Public Sub Shutdown(bwasfrombelow As Boolean) Implements IWinServFunctions.Shutdown
            Calls.Add("shutdown " & bwasfrombelow)
        End Sub
        Public ReadOnly Property ServiceName As String = "test" Implements IWinServFunctions.ServiceName
        ''' <summary>
        ''' Raises OnStop as if the stop came from below. The expected record shows this producing
        ''' Shutdown(True).
        ''' </summary>
        Public Sub StopFromBelow()
            RaiseEvent OnStop()
        End Sub
    End Class

    <Fact>
    Public Sub RunsInitConnectAndStopInOrder()
        Dim f As New Funcs
        ' The constructor is expected to place itself in f.WinServiceInit, which the next line
        ' checks.
        Dim ws As New WinServiceInit(New TMachineSv, Nothing, f)
        Assert.Same(ws, f.WinServiceInit)
        ws.Init()
        ws.RunStartupFunctions(True)
        Assert.True(ws.IsConnectedOrRunning)
        Assert.False(f.IsStarting)
        ' The expected order is stop from StopMe, then shutdown True once OnStop is raised.
        ws.StopMe()
        f.StopFromBelow()
        Assert.Equal(New String() {"init(starting)", "connect", "complete", "stop", "shutdown True"}, f.Calls.ToArray)
    End Sub

    <Fact>
    Public Sub StartServiceWithInitRunsTheWholeStartUp()
        Dim f As New Funcs
        Dim ws As New WinServiceInit(New TMachineSv, Nothing, f)
        ' StartServiceWithInit returns a task. The ten-second wait bounds the test, and the record
        ' must show init, connect and complete with no stop.
        Assert.True(ws.StartServiceWithInit(Nothing).Wait(10000))
        Assert.Equal(New String() {"init(starting)", "connect", "complete"}, f.Calls.ToArray)
    End Sub
End Class
