Imports ArchiveLogic.Archiving
Imports SQLLib.Serv.Init

''' <summary>
''' The host of "SelteTo Archive Service" (the name WGDArchiver.DoesSeviceExist looks for): it runs
''' ArchivingService through WinServiceWithSqlInit - which waits for the database, then Init and the
''' start-up functions, on a worker thread so that OnStart returns - and stops it when the service stops.
''' </summary>
Public Class SelteToArchiveService
    Inherits System.ServiceProcess.ServiceBase

    Private ReadOnly _sf As New ArchivingService
    Private _ws As WinServiceWithSqlInit

    Public Sub New()
        ServiceName = _sf.ServiceName
    End Sub

    Protected Overrides Sub OnStart(args() As String)
        _ws = New WinServiceWithSqlInit(DAL.Serv.WGDSv.Inst, ArchiveLogger.Inst, _sf, Me)
        _ws.StartServiceWithInit(args)
    End Sub

    Protected Overrides Sub OnStop()
        If _ws IsNot Nothing Then _ws.StopMe()
    End Sub

    Public Shared Sub Main()
        System.ServiceProcess.ServiceBase.Run(New SelteToArchiveService)
    End Sub
End Class
