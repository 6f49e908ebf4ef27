' Supplies connection settings from the application's registry database settings to the base
' service.
Namespace Serv
Public Class DatarowObjectService
    Inherits SQLLib.Serv.ServiceBase

    Public Overrides Function GetCondata() As CR.Connections.IConnectionData
        Return New NMPApp.AmRegistry.DataBaseSettings
    End Function
End Class
End Namespace
