' Ties the generic SQLLib service bases to this program's database settings. GetCondata is
' overridden to return a new AmRegistry.DataBaseSettings on each call. The plain and archive
' service bases also take a caller-supplied settings object through setReg.
Imports DAL.OBJ
Imports CR.Connections
Imports NMPApp
Imports NMPApp.AmRegistry
Namespace Serv
Public Class BaseService(Of T As {New, SQLLib.SqlObject})
    Inherits SQLLib.Serv.SQLService(Of T)

    ''' <summary>
    ''' A fresh settings object is built on every call, so no connection data is cached here between
    ''' calls.
    ''' </summary>
    Public Overrides Function GetCondata() As IConnectionData
        Return New AmRegistry.DataBaseSettings
    End Function
    Public Sub setReg(reg As DataBaseSettings)
        Me._sh.Init(reg)
    End Sub
End Class
Public Class ArchBaseService(Of T As {New, SQLLib.SqlObject}, c As {New, SQLLib.SqlObject, SQLLib.Archiving.IArchiveObject})
    Inherits SQLLib.Archiving.ArchDataServ(Of T, c)

    Public Overrides Function GetCondata() As IConnectionData
        Return New AmRegistry.DataBaseSettings
    End Function
    Public Sub setReg(reg As DataBaseSettings)
        Me._sh.Init(reg)
    End Sub
End Class

Public Class DatarowObjectService
    Inherits SQLLib.Serv.ServiceBase
    Public Overrides Function GetCondata() As IConnectionData
        Return New AmRegistry.DataBaseSettings
    End Function
End Class
End Namespace
