' Tracks recent SQL outcomes for a Windows service and turns them into an ErrorStatusHolder.
' ServiceErrorHolder keeps one ServiceErrorHandler per index. Each handler records failures from
' HandleException and successes from SqlExecutedOK and ConnectionOpenOK in a short rolling list,
' trims it, then rebuilds ErrorState from the whole list. Repeated identical errors stop being
' logged after a few, errors before the first successful execute go to the registered form
' handler, and a SQL error showing the server unreachable starts a service check on the calling
' thread.
Namespace Serv.Errors
''' <summary>
''' Keeps handlers by index so that a caller passing the same index gets the same handler back
''' across calls.
''' </summary>
Public Class ServiceErrorHolder

    Shared _inst As ServiceErrorHolder

    Public Shared ReadOnly Property Inst As ServiceErrorHolder
        Get
            If _inst Is Nothing Then
                _inst = New ServiceErrorHolder
            End If

            Return _inst
        End Get
    End Property
    Dim _lst As New List(Of ServiceErrorHandler)

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Returns the stored handler or creates one for an empty slot. Because setService ignores
    ''' later calls, the handler keeps the service from the first call only.
    ''' </summary>
    Public Function GetErrhandler(index As Integer, sb As ServiceBase) As Object

        Dim sv As ServiceErrorHandler

        ' A missing index pads the list with empty slots and stores the handler at index. For
        ' example, on an empty list, index 3 stores the handler at 3, and a later call with index 3 returns it.
        If _lst.Count <= index OrElse _lst(index) Is Nothing Then
            sv = New ServiceErrorHandler()
            Do While _lst.Count <= index
                _lst.Add(Nothing)
            Loop
            _lst(index) = sv

        Else
            sv = _lst(index)

        End If

        sv.setService(sb)

        Return sv
    End Function
End Class

Public Class ServiceErrorHandler
    Inherits CR.Logging.LoggingClass

    Dim _sb As ServiceBase
    ''' <summary>
    ''' Rolling list of recent outcomes, each an exception or a success. Every add is followed by a
    ''' trim of one oldest entry once the count passes six, so it holds at most seven entries. Its
    ''' contents are read and changed under the lock in Addremoveseshouldlog.
    ''' </summary>
    Dim _lastSqlErrors As New List(Of SqlErrorrTime)
    Dim _errorfound As Boolean
    Shared _inst As ServiceErrorHandler
    Dim _serviceTester As SQLServTesterBase
    ''' <summary>
    ''' SetErrorState replaces the whole object after each recorded outcome rather than updating its
    ''' flags.
    ''' </summary>
    Property ErrorState As New ErrorStatusHolder
    Property FirstSQLSuccess As Boolean = False
    ''' <summary>When set, LogSpecial writes each SQL text it is given to the log.</summary>
    Property ShoulLogSpecial As Boolean

    Public Sub LogSpecial(sql As String)
        LogAlways("sql: " & sql)
    End Sub
    ''' <summary>
    ''' Registered form handler. Its FailRunner receives errors that arrive before the first
    ''' successful execute, and receives service-not-running errors at any time.
    ''' </summary>
    Dim _frmwithEx As MivaLio.DelFuncs.IFormWithEXHandler
    Dim _count As Integer

    Public Sub SetErrorFailHandler(frm As MivaLio.DelFuncs.IFormWithEXHandler)
        _frmwithEx = frm
    End Sub

    Public ReadOnly Property HasInitialisationDelegate As Boolean
        Get
            Return _frmwithEx IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Only a non-Nothing logger replaces the current one. Each replacement is counted and logged,
    ''' so the count shows how often it was set.
    ''' </summary>
    Public Overrides Property Logger As CR.Logging.ALogBase
        Get
            Return MyBase.Logger
        End Get
        Set(value As CR.Logging.ALogBase)
            If value IsNot Nothing Then
                MyBase.Logger = value
                _count += 1
                LogAlways("errorhandler Set Logger " & _count)
            End If
        End Set
    End Property

    Public Sub StopServicetester()
        If _serviceTester IsNot Nothing Then
            _serviceTester.StopMe()
        End If
    End Sub

    ''' <summary>
    ''' The tester takes the given logger. While a tester is set, RunServiceheck does nothing and
    ''' WaitFORSQlOnConnect blocks on this tester.
    ''' </summary>
    Public Sub SetServiceTester(serviceTester As SQLServTesterBase, logger As CR.Logging.ALogBase)
        _serviceTester = serviceTester
        If _serviceTester IsNot Nothing Then
            _serviceTester.Logger = logger
        End If
    End Sub

    ''' <summary>
    ''' Only the first assignment is kept; RunServiceheck reads the SQL service name from this
    ''' service.
    ''' </summary>
    Public Sub setService(sb As ServiceBase)
        If _sb Is Nothing Then
            _sb = sb
        End If
    End Sub

    Private Sub RunErrorhandler(preamble As String, ex As Exception)
        If _frmwithEx IsNot Nothing Then
            _frmwithEx.FailRunner.Runsub(preamble, ex)
        End If
    End Sub

    ''' <summary>
    ''' The logging decision is made before the new error is added, so it compares only against
    ''' earlier errors. Next the error is appended and the list trimmed, a service failure runs
    ''' RunServiceheck, and ErrorState is rebuilt last, after any wait there. With ex Nothing, only
    ''' the error flag is set.
    ''' </summary>
    Public Sub HandleException(preamble As String, ex As Exception, Optional bWasCoonect As Boolean = False)
        _errorfound = True
        Dim se As SqlErrorrTime
        Dim bshouldlog As Boolean
        Dim ifound As Integer
        If ex IsNot Nothing Then
            Dim smsg As String = ""
            If ShouldLog(ex, smsg) Then
                LogException(preamble & " " & smsg, ex)
            End If
            If Not FirstSQLSuccess Then
                RunErrorhandler(preamble, ex)
            End If
            se = New SqlErrorrTime(ex, bWasCoonect)
            Addremoveseshouldlog(listAction.Add, se, bshouldlog, ifound)
            ' Drops the oldest entry, at index 0, to keep the list at seven.
            If _lastSqlErrors.Count > 6 Then
                Addremoveseshouldlog(listAction.remove, Nothing, bshouldlog, ifound)
            End If
            If se.isSqlException() AndAlso se.IsServicefail() Then
                RunErrorhandler("Service not Running", ex)
                RunServiceheck()
            End If
            SetErrorState()
        End If
    End Sub

    Private Sub RemoveOldErrors()
        Dim bshouldlog As Boolean
        Dim ifound As Integer
        If _lastSqlErrors.Count > 6 Then
            Addremoveseshouldlog(listAction.remove, Nothing, bshouldlog, ifound)
        End If
    End Sub

    ''' <summary>
    ''' Every access to _lastSqlErrors goes through here under one lock. For shouldlog, ex must not
    ''' be Nothing. ifound counts earlier exceptions, and bshouldlog becomes True if any message
    ''' differs from ex.Message.
    ''' </summary>
    Private Function Addremoveseshouldlog(la As listAction, sqe As SqlErrorrTime, ByRef bshouldlog As Boolean, ByRef ifound As Integer, Optional ex As Exception = Nothing) As ErrorStatusHolder
        Dim esh As ErrorStatusHolder = Nothing
        SyncLock _lastSqlErrors
            Select Case la
                Case listAction.Add
                    _lastSqlErrors.Add(sqe)
                Case listAction.remove
                    _lastSqlErrors.RemoveAt(0)
                ' Builds a fresh status from the whole list, each entry setting flags by its kind.
                ' LastError ends as the newest exception's message because later entries overwrite
                ' it. For example, the list [connection ok, SqlException with error 40] sets
                ' HasConnectionOk, HassqlErrors and HasServiceNotrunningexceptions, which
                ' ConStatus reads as Connection_Intermittent.
                Case listAction.setstate
                    Dim es As New ErrorStatusHolder
                    For Each se As SqlErrorrTime In _lastSqlErrors
                        If se.Hasexception Then
                            If se.isSqlException() Then
                                es.HassqlErrors = True
                            Else
                                es.HasNonSqlErrors = True
                            End If
                            If se.IsServicefail() Then
                                es.HasServiceNotrunningexceptions = True
                            End If
                        ElseIf se.bwasConnect Then
                            es.HasConnectionOk = True
                        Else
                            es.HasSqlexecuteOk = True
                        End If
                        If se.Hasexception Then
                            es.LastError = se.EX.Message
                        End If
                    Next
                    esh = es
                Case listAction.shouldlog
                    For Each sqe In _lastSqlErrors
                        If sqe.EX IsNot Nothing Then
                            ifound += 1
                            If sqe.EX.Message <> ex.Message Then
                                bshouldlog = True
                            End If
                        End If
                    Next
            End Select
        End SyncLock
        Return esh
    End Function

    ''' <summary>
    ''' An error is logged until the list holds more than three earlier exceptions, all with the
    ''' same message as ex. For example, a fifth identical error finds four earlier ones and is not
    ''' logged, but any different message among them lets it log. An exception inside the check also
    ''' lets it log, with that message appended to msg.
    ''' </summary>
    Public Function ShouldLog(ex As Exception, ByRef msg As String) As Boolean
        Dim ifound As Integer
        Dim bshouldlog As Boolean
        Try
            If ex Is Nothing Then
                Return False
            End If
            msg = "gets here0"
            If _lastSqlErrors.Count > 0 Then
                Addremoveseshouldlog(listAction.shouldlog, Nothing, bshouldlog, ifound, ex)
                If bshouldlog Then
                    Return True
                End If
                If ifound > 3 Then
                    Return False
                End If
                Return True
            End If
            Return True
        Catch exc As Exception
            msg = msg & exc.Message
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Marks the first successful execute, which stops forwarding later errors to the form handler.
    ''' It records a success entry that the next state reads as HasSqlexecuteOk.
    ''' </summary>
    Public Sub SqlExecutedOK()
        FirstSQLSuccess = True
        _errorfound = False
        Dim se As New SqlErrorrTime(False)
        Dim bshouldlog As Boolean
        Dim ifound As Integer
        Addremoveseshouldlog(listAction.Add, se, bshouldlog, ifound)
        RemoveOldErrors()
        SetErrorState()
    End Sub

    ''' <summary>
    ''' Records a success flagged as a connection, which sets HasConnectionOk in the next state.
    ''' Unlike SqlExecutedOK, it leaves FirstSQLSuccess unchanged.
    ''' </summary>
    Public Sub ConnectionOpenOK()
        _errorfound = False
        Dim se As New SqlErrorrTime(True)
        Dim bshouldlog As Boolean
        Dim ifound As Integer
        Addremoveseshouldlog(listAction.Add, se, bshouldlog, ifound)
        RemoveOldErrors()
        SetErrorState()
    End Sub

    Public ReadOnly Property IsSeviceStopped As Boolean
        Get
            Return _serviceTester IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Blocks on a tester only when one is set, and returns True either way.
    ''' </summary>
    Public Function WaitFORSQlOnConnect() As Boolean
        If _serviceTester IsNot Nothing Then
            _serviceTester.WaitForservice()
            Return True
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs only when no tester is set. It uses a local tester when the named SQL service exists on
    ''' this machine, and otherwise a remote tester built from the service. The calling thread stays
    ''' for as long as CheckrunningandWait takes. After a one-second pause the tester is dropped, so
    ''' the next failure starts a fresh check.
    ''' </summary>
    Public Sub RunServiceheck()
        If _serviceTester Is Nothing Then
            Dim sname As String = _sb.SQLServiceName
            If sname <> "" AndAlso SQLServTester.DoesServiceExist(sname) Then
                _serviceTester = New SQLServTester(sname, Logger)
                _serviceTester.CheckrunningandWait()
            End If
            If _serviceTester Is Nothing Then
                _serviceTester = New RemoteServTester(_sb, Logger)
                _serviceTester.CheckrunningandWait()
            End If
            Threading.Thread.Sleep(1000)
            _serviceTester = Nothing
        End If
    End Sub

    ''' <summary>
    ''' An empty list gives a status with no flags set, which ConStatus reads as Connection_Fail.
    ''' </summary>
    Private Sub SetErrorState()
        Dim es As New ErrorStatusHolder
        Dim bshouldlog As Boolean
        Dim ifound As Integer
        If _lastSqlErrors.Count <> 0 Then
            es = Addremoveseshouldlog(listAction.setstate, Nothing, bshouldlog, ifound)
        End If
        ErrorState = es
    End Sub

    ''' <summary>
    ''' One list entry: an exception with the time it was received, or a success when EX is Nothing.
    ''' bwasConnect separates a connection success from an execute success.
    ''' </summary>
    Private Class SqlErrorrTime
        Public TimeReceived As DateTime
        Public EX As Exception
        Public T As Object = True
        Public bwasConnect As Boolean

        Public Sub New(exc As Exception, bwasConnect As Boolean)
            TimeReceived = Now
            EX = exc
            Me.bwasConnect = bwasConnect
        End Sub

        Public Sub New(bwasConnect As Boolean)
            TimeReceived = Now
            Me.bwasConnect = bwasConnect
        End Sub

        ''' <summary>
        ''' True once the entry is more than five minutes old.
        ''' </summary>
        Public ReadOnly Property shouldRemove As Boolean
            Get
                If TimeReceived.AddMinutes(5) < Now Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public Function isSqlException() As Boolean
            If EX IsNot Nothing AndAlso TypeOf EX Is System.Data.SqlClient.SqlException Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Function IsServicefail() As Boolean
            If isSqlException() Then
                If EX.Message.Contains("error: 40 - Could not open a connection to SQL Server") Then
                    Return True
                End If
                If EX.Message.Contains("error: 0 - No process is on the other end of the pipe") Then
                    Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Two entries are equal only when both hold exceptions with the same receive time and
        ''' message. A success entry never compares equal, not even to itself.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As SqlErrorrTime = CType(obj, SqlErrorrTime)
            If TimeReceived = other.TimeReceived AndAlso Hasexception AndAlso other.Hasexception Then
                Return EX.Message = other.EX.Message
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Typed as Object but holds a Boolean, which callers test directly in If statements.
        ''' </summary>
        Public ReadOnly Property Hasexception As Object
            Get
                Return EX IsNot Nothing
            End Get
        End Property
    End Class

    Private Enum listAction As Integer
        Add = 1
        remove = 2
        setstate = 3
        shouldlog = 4
    End Enum

End Class
End Namespace
