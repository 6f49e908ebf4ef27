Imports SQLLib.Serv.Init

''' <summary>
''' The host of "SelteTo Service" (the name comes from the registry's ServiceName): it runs
''' ServiceFuncs through WinServiceInit - Init, then the start-up functions, on a worker thread so
''' that OnStart returns - and stops it when the service stops. With it start the version record, the client
''' file store and its HTTP route (registry ClientStoreHttpPort; 0 leaves it off).
''' </summary>
Public Class SelteToService
    Inherits System.ServiceProcess.ServiceBase

    Private _ws As WinServiceInit
    Private _storeHttp As ClientStore.ClientFileStoreListener

    Public Sub New()
        ServiceName = New NMPApp.AmRegistry().ServiceName
    End Sub

    Protected Overrides Sub OnStart(args() As String)
        _ws = New WinServiceInit(DAL.Serv.PMFieldDataSv.Inst, Logging.NMLogger.Inst, New ServiceFuncs, Me)
        _ws.StartServiceWithInit(args)
        Versions.ServerVersionRecord.RecordAtServiceStartAsync()
        Versions.ClientFileStore.StartAsync()
        _storeHttp = New ClientStore.ClientFileStoreListener(New NMPApp.AmRegistry().ClientStoreHttpPort)
        _storeHttp.StartMe()
    End Sub

    Protected Overrides Sub OnStop()
        If _ws IsNot Nothing Then _ws.StopMe()
        Versions.ClientFileStore.StopMe()
        If _storeHttp IsNot Nothing Then _storeHttp.StopMe()
    End Sub

    Public Shared Sub Main()
        System.ServiceProcess.ServiceBase.Run(New SelteToService)
    End Sub
End Class
