' Two generic base services, one plain and one archiving, share the same connection setup. Each
' returns a fresh registry database settings object as its connection data. setReg lets a caller
' pass a chosen settings object to the inherited _sh member's Init.
Namespace Serv
Public Class BaseService(Of T As {New, SQLLib.SqlObject})
    Inherits SQLLib.Serv.SQLService(Of T)

    Public Overrides Function GetCondata() As CR.Connections.IConnectionData
        Return New NMPApp.AmRegistry.DataBaseSettings
    End Function
    Public Sub setReg(ByVal reg As NMPApp.AmRegistry.DataBaseSettings)

        _sh.Init(reg)

    End Sub
End Class
Public Class ArchBaseService(Of T As {New, SQLLib.SqlObject}, c As {New, SQLLib.SqlObject, SQLLib.Archiving.IArchiveObject})
    Inherits SQLLib.Archiving.ArchDataServ(Of T, c)

    Public Overrides Function GetCondata() As CR.Connections.IConnectionData
        Return New NMPApp.AmRegistry.DataBaseSettings
    End Function
    Public Sub setReg(ByVal reg As NMPApp.AmRegistry.DataBaseSettings)

        _sh.Init(reg)

    End Sub
End Class
End Namespace
