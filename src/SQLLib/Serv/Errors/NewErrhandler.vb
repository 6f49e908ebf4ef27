' Provides one shared handler that logs exceptions. When running as a service, it blocks the
' caller after a SQL error showing the server is unreachable, until that server is back. The wait
' relies on a background task: WaitFORSQlOnConnectonfailOrStartUp starts CheckServiceTask, guarded
' by _checkLock and _CheckServiceThreadRunning so that only one runs at a time. It then waits on
' the ManualResetEvent that the task creates and sets once the service reports Running or
' ConTester connects. ConTester must be set before any wait, or the wait methods log and throw.
Imports System.ServiceProcess
Namespace Serv.Errors
Public Class NewErrhandler
    Inherits CR.Logging.LoggingClass

    Public Const HANDLE_ERRS_IN_DEBUG As Boolean = False
    ''' <summary>
    ''' Read by ShouldHandleErrors; when False, HandleException rethrows instead of logging.
    ''' </summary>
    Property HANDLE_ERRORS_IN_RELEASE As Boolean = True
    ''' <summary>
    ''' Created by CheckServiceTask and set once SQL is reachable, while waiters block on it. It is
    ''' Nothing until a task has started.
    ''' </summary>
    Dim _rewaitConnect As Threading.ManualResetEvent
    Property IsRuninngasService As Boolean = False
    Property ConTester As IConnectionTester
    Dim _CheckServiceThreadRunning As Boolean = False
    Private ReadOnly _checkLock As New Object

    Shared _inst As NewErrhandler

    ''' <summary>
    ''' Creates the instance on the first read.
    ''' </summary>
    Public Shared ReadOnly Property Inst As NewErrhandler
        Get
            If _inst Is Nothing Then
                _inst = New NewErrhandler
            End If
            Return _inst
        End Get
    End Property

    Property FirstSQLSuccess As Boolean

    Public Sub SetServiceTester(serviceTester As SQLServTesterBase, logger As CR.Logging.ALogBase)

    End Sub

    Public Sub ConnectionOpenOK()

    End Sub

    Public Sub SqlExecutedOK()

    End Sub

    Public Sub StopServicetester()

    End Sub

    Property HasInitialisationDelegate As Boolean

    ''' <summary>
    ''' Polls up to 50 times at 200 ms, about 10 seconds, for the task to create the event, then
    ''' blocks until the event is set. If the event has not appeared by then, it returns without
    ''' waiting. Every return gives True.
    ''' </summary>
    Public Function WaitFORSQlOnConnectonfailOrStartUp() As Boolean
        Dim icount As Integer
        If ConTester IsNot Nothing Then
            Dim startTask As Boolean = False
            SyncLock _checkLock
                If Not _CheckServiceThreadRunning Then
                    ' Cleared so that the poll below waits for the event the new task creates, not
                    ' one left from an earlier check.
                    _rewaitConnect = Nothing
                    _CheckServiceThreadRunning = True
                    startTask = True
                End If
            End SyncLock
            If startTask Then
                Dim t As New Task(AddressOf CheckServiceTask)
                t.Start()
            End If
            Do While _rewaitConnect Is Nothing And icount < 50
                Threading.Thread.Sleep(200)
                icount += 1
            Loop
            If icount < 50 AndAlso _rewaitConnect IsNot Nothing Then
                _rewaitConnect.WaitOne()
            End If
        Else
            Dim ex As New Exception("No ConTester for checking sql service")
            LogException("NewErrhandler ", ex)
            Throw ex
        End If
        Return True
    End Function

    ''' <summary>
    ''' Unlike the method above, this never starts a check. It blocks only while a check task is
    ''' running and has created its event, and otherwise returns at once.
    ''' </summary>
    Public Function WaitFORSQlOnConnect() As Boolean
        If ConTester IsNot Nothing Then
            If _CheckServiceThreadRunning AndAlso _rewaitConnect IsNot Nothing Then
                LogInDebug("start waiting for sql service")
                _rewaitConnect.WaitOne()
                LogInDebug("end of waiting for sql service")
            End If
        Else
            Dim ex As New Exception("No ConTester for checking sql service")
            LogException("NewErrhandler ", ex)
            Throw ex
        End If
        Return True
    End Function

    Public Function ShouldHandleErrors() As Boolean
        Return HANDLE_ERRORS_IN_RELEASE
    End Function

    Private Sub runFaildelegate()

    End Sub

    ''' <summary>
    ''' When errors are not handled, the exception is rethrown without logging. Only a SqlException
    ''' whose message passes IsServicefail, and only in service mode, triggers the wait, so the
    ''' calling thread can stay here until SQL answers.
    ''' </summary>
    Public Sub HandleException(preamble As String, ex As Exception, Optional backcompat As Boolean = False)
        If Not ShouldHandleErrors() Then
            Throw ex
        End If
        LogException("NewErrhandler " & preamble, ex)
        If IsRuninngasService Then
            Dim sqlx As System.Data.SqlClient.SqlException = TryCast(ex, System.Data.SqlClient.SqlException)
            If sqlx IsNot Nothing AndAlso IsServicefail(sqlx) Then
                WaitFORSQlOnConnectonfailOrStartUp()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the event first so that polling waiters can move on to waiting. If the service
    ''' exists, each round checks whether it is Running, then pauses one more second before
    ''' releasing waiters. Otherwise each round tries ConTester's connection. A failed round sleeps
    ''' 10 seconds. Clearing the flag under the lock lets a later failure start a new task.
    ''' </summary>
    Protected Overridable Sub CheckServiceTask()
        _rewaitConnect = New Threading.ManualResetEvent(False)
        Dim bexists As Boolean = CheckServiceExitsandOK()
        Dim bdone As Boolean = False
        Do While Not bdone
            If bexists Then
                If checkStatusRunning() Then
                    Threading.Thread.Sleep(1000)
                    _rewaitConnect.Set()
                    Exit Do
                End If
            ElseIf ConTester IsNot Nothing Then
                Dim serr As String = ""
                If ConTester.TestConnection(serr) Then
                    _rewaitConnect.Set()
                    Exit Do
                End If
            End If
            Threading.Thread.Sleep(10000)
        Loop
        SyncLock _checkLock
            _CheckServiceThreadRunning = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Reading Status throws when the service controller cannot reach the service. So True means a
    ''' name is configured and its status could be read; an empty name or any error gives False.
    ''' </summary>
    Public Function CheckServiceExitsandOK() As Boolean
        Dim sname As String = ConTester.SQLServiceName
        If sname = "" Then
            Return False
        Else
            Using sc As New ServiceController(sname)
                Try
                    sc.Refresh()
                    Dim status As ServiceControllerStatus = sc.Status
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Using
        End If
    End Function

    Private Function checkStatusRunning() As Boolean
        Using sc As New ServiceController(ConTester.SQLServiceName)
            Try
                sc.Refresh()
                If sc.Status = ServiceControllerStatus.Running Then
                    Return True
                End If
            Catch ex As Exception
            End Try
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Matches on message text: error 40 and the error 0 pipe message count as the server being
    ''' unreachable, and any other SqlException does not.
    ''' </summary>
    Public Function IsServicefail(sqlx As System.Data.SqlClient.SqlException) As Boolean
        If sqlx.Message.Contains("error: 40 - Could not open a connection to SQL Server") Then
            Return True
        ElseIf sqlx.Message.Contains("error: 0 - No process is on the other end of the pipe") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Supplies the connection test used when no Windows service can be checked, and the service
    ''' name to check. CheckServiceExitsandOK treats an empty name as no service.
    ''' </summary>
    Public Interface IConnectionTester
        Function TestConnection(ByRef serr As String) As Boolean
        ReadOnly Property SQLServiceName As String
    End Interface

End Class
End Namespace
