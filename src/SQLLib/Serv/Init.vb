Namespace Serv.Init
''' <summary>The work of a Windows service, which WinServiceInit starts and stops.</summary>
Public Interface IWinServFunctions
    Property IsStarting As Boolean
    ReadOnly Property IsConnectedOrRunning As Boolean
    Property WinServiceInit As WinServiceInit
    ''' <summary>Raised when the work stops by itself; the host then shuts down.</summary>
    Event OnStop()
    Sub InitFunctions()
    Sub StartupComplete()
    Sub StopMe()
    Function ConnectFunctions() As Boolean
    ReadOnly Property IsUpgraderApp As Boolean
    ReadOnly Property ApplicationName As String
    Sub Shutdown(bwasfrombelow As Boolean)
    ReadOnly Property ServiceName As String
End Interface

''' <summary>
''' Drives an IWinServFunctions for its host (a Windows service or a test form): Init runs its
''' InitFunctions, RunStartupFunctions its ConnectFunctions and StartupComplete, StopMe its StopMe.
''' When the work raises OnStop it is told to Shutdown(True), which stops the host service.
''' </summary>
Public Class WinServiceInit
    Inherits CR.Logging.LoggingClass

    Protected ReadOnly _sqlservice As ServiceBase
    Protected WithEvents _funcs As IWinServFunctions
    Private ReadOnly _host As Object
    Private _started As Task

    ''' <summary>host: the System.ServiceProcess.ServiceBase that runs the work, or a form that logs.</summary>
    Public Sub New(sqlservice As ServiceBase, logger As CR.Logging.ALogBase, funcs As IWinServFunctions, Optional host As Object = Nothing)
        _sqlservice = sqlservice
        _funcs = funcs
        _host = host
        Me.Logger = logger
        _funcs.WinServiceInit = Me
    End Sub

    ''' <summary>The Windows service that hosts the work, if any.</summary>
    Public ReadOnly Property Service As System.ServiceProcess.ServiceBase
        Get
            Return TryCast(_host, System.ServiceProcess.ServiceBase)
        End Get
    End Property

    Public ReadOnly Property Funcs As IWinServFunctions
        Get
            Return _funcs
        End Get
    End Property

    Public ReadOnly Property IsConnectedOrRunning As Boolean
        Get
            Return _funcs.IsConnectedOrRunning
        End Get
    End Property

    Public Overridable Sub Init()
        If TypeOf _host Is CR.Logging.IFormLogger AndAlso Logger IsNot Nothing Then Logger.InitFormLogger(CType(_host, CR.Logging.IFormLogger))
        If _sqlservice IsNot Nothing Then _sqlservice.EH.Logger = Logger
        _funcs.IsStarting = True
        LogAlways("Init " & _funcs.GetType.Name)
        ' The work logs where its host does (ArchivingService and ServiceFuncs hand it on to their parts).
        If TypeOf _funcs Is CR.Logging.LoggingClass Then CType(_funcs, CR.Logging.LoggingClass).Logger = Logger
        _funcs.InitFunctions()
    End Sub

    ''' <summary>Connects the work when bconnect, then tells it that start-up is complete.</summary>
    Public Overridable Sub RunStartupFunctions(bconnect As Boolean)
        Try
            If bconnect AndAlso Not _funcs.ConnectFunctions() Then LogAlways(_funcs.GetType.Name & " did not connect")
            _funcs.StartupComplete()
        Finally
            _funcs.IsStarting = False
        End Try
    End Sub

    ''' <summary>Init and start-up in order, on a worker thread so that a service's OnStart returns.</summary>
    Public Overridable Function StartServiceWithInit(args() As String) As Task
        _started = Task.Run(Sub()
                            Try
                                Init()
                                RunStartupFunctions(True)
                            Catch ex As Exception
                                LogException("StartServiceWithInit", ex)
                            End Try
                        End Sub)
        Return _started
    End Function

    Public Sub StopMe()
        LogAlways("Stop " & _funcs.GetType.Name)
        ' A stop while the work still starts waits for its start-up, which would else start it after the stop.
        _started?.Wait()
        _funcs.StopMe()
    End Sub

    Private Sub Funcs_OnStop() Handles _funcs.OnStop
        _funcs.Shutdown(True)
    End Sub
End Class

''' <summary>A WinServiceInit that first waits until the SQL service's database can be opened.</summary>
Public Class WinServiceWithSqlInit
    Inherits WinServiceInit

    Public Property RetrySeconds As Integer = 10
    Private _stopping As Boolean

    Public Sub New(sqlservice As ServiceBase, logger As CR.Logging.ALogBase, funcs As IWinServFunctions, Optional host As Object = Nothing)
        MyBase.New(sqlservice, logger, funcs, host)
    End Sub

    Public Overrides Sub Init()
        _stopping = False
        Dim serr As String = ""
        Do Until _stopping OrElse _sqlservice.TestConnection(serr)
            LogAlways("waiting for SQL Server: " & serr)
            Threading.Thread.Sleep(RetrySeconds * 1000)
        Loop
        If Not _stopping Then MyBase.Init()
    End Sub

    Public Shadows Sub StopMe()
        _stopping = True
        MyBase.StopMe()
    End Sub
End Class
End Namespace
