Imports System.ServiceProcess

Namespace Serv.Errors
Public Enum ConnectionStatus
    Connection_Ok
    Connected_WithErrors
    Connection_Intermittent
    Connection_Fail
    SQL_Service_Not_Running
End Enum

''' <summary>
''' Waits until SQL Server can be used again after a service-down error: CheckrunningandWait polls
''' IsAvailable every 5 s until it holds (or StopMe); WaitForservice blocks other threads meanwhile.
''' </summary>
Public MustInherit Class SQLServTesterBase
    Inherits CR.Logging.LoggingClass

    Private ReadOnly _ready As New Threading.ManualResetEvent(False)
    Private _stop As Boolean

    Protected MustOverride Function IsAvailable() As Boolean

    Public Sub CheckrunningandWait()
        _ready.Reset()
        Do Until _stop
            If IsAvailable() Then Exit Do
            LogAlways(Me.GetType.Name & " waiting for SQL Server")
            Threading.Thread.Sleep(5000)
        Loop
        _ready.Set()
    End Sub

    Public Sub WaitForservice()
        _ready.WaitOne()
    End Sub

    Public Sub StopMe()
        _stop = True
        _ready.Set()
    End Sub
End Class

''' <summary>Waits for the local SQL Server Windows service to run.</summary>
Public Class SQLServTester
    Inherits SQLServTesterBase
    Private ReadOnly _sname As String

    Public Sub New(sname As String, logger As CR.Logging.ALogBase)
        _sname = sname
        Me.Logger = logger
    End Sub

    Public Shared Function DoesServiceExist(sname As String) As Boolean
        Try
            Return ServiceController.GetServices().Any(Function(s) String.Equals(s.ServiceName, sname, StringComparison.OrdinalIgnoreCase))
        Catch
            Return False
        End Try
    End Function

    Protected Overrides Function IsAvailable() As Boolean
        Try
            Using sc As New ServiceController(_sname)
                Return sc.Status = ServiceControllerStatus.Running
            End Using
        Catch
            Return False
        End Try
    End Function
End Class

''' <summary>Waits until a connection to the service's database opens.</summary>
Public Class RemoteServTester
    Inherits SQLServTesterBase
    Private ReadOnly _sb As ServiceBase

    Public Sub New(sb As ServiceBase, logger As CR.Logging.ALogBase)
        _sb = sb
        Me.Logger = logger
    End Sub

    Protected Overrides Function IsAvailable() As Boolean
        Dim serr As String = ""
        Return _sb.TestConnection(serr)
    End Function
End Class
End Namespace
