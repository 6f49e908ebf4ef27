' Connects the object-based SQL layer to two databases. BPService builds its connection data from
' the main database settings with ShouldWrite set, while BPArchService loads all archive settings
' first. Each service is a lazily created shared instance. The DBFuncs and DBFGen subclasses
' differ only in which service GetServ returns: AMDBF and AMDBFGen use the main database, and
' AMArchDBF and AMArchDBFGen use the archive.
Namespace Serv
Public Class BPService
    Inherits SQLLib.ObjectBased.Serv.BPSqlService
    Private Shared _inst As BPService
    Public Shared ReadOnly Property Inst() As BPService
        Get
            If _inst Is Nothing Then _inst = New BPService
            Return _inst
        End Get
    End Property


    ''' <summary>
    ''' The base service calls this for connection data, and a new settings object is built on each
    ''' call.
    ''' </summary>
    Public Overrides Function FindCondata() As CR.Connections.IConnectionData
        Dim iru As New NMPApp.AmRegistry.DataBaseSettings
        iru.ShouldWrite = True
        Return iru
    End Function

End Class
Public Class BPArchService
    Inherits SQLLib.ObjectBased.Serv.BPSqlService
    Private Shared _inst As BPArchService
    Public Shared ReadOnly Property Inst() As BPArchService
        Get
            If _inst Is Nothing Then _inst = New BPArchService
            Return _inst
        End Get
    End Property


    Public Overrides Function FindCondata() As CR.Connections.IConnectionData
        Dim iru As New NMPApp.ArchiveSettings
        ' ReadAll loads the stored archive settings before they are returned.
        iru.ReadAll()
        Return iru
    End Function


End Class
Public Class AMArchDBF
    Inherits SQLLib.ObjectBased.DBFuncs

    Protected Overrides ReadOnly Property GetServ As SQLLib.ObjectBased.IBPSQLService
        Get
            Return BPArchService.Inst
        End Get
    End Property
End Class
''' <summary>
''' Typed form for objects of type t, which needs a parameterless constructor and must derive from
''' Bpobject.
''' </summary>
Public Class AMArchDBFGen(Of t As {New, SQLLib.ObjectBased.Bpobject})
    Inherits SQLLib.ObjectBased.DBFGen(Of t)

    Protected Overrides ReadOnly Property GetServ As SQLLib.ObjectBased.IBPSQLService
        Get
            Return BPArchService.Inst
        End Get
    End Property
End Class
Public Class AMDBF
    Inherits SQLLib.ObjectBased.DBFuncs

    Protected Overrides ReadOnly Property GetServ As SQLLib.ObjectBased.IBPSQLService
        Get
            Return BPService.Inst
        End Get
    End Property
End Class
Public Class AMDBFGen(Of t As {New, SQLLib.ObjectBased.Bpobject})
    Inherits SQLLib.ObjectBased.DBFGen(Of t)

    Protected Overrides ReadOnly Property GetServ As SQLLib.ObjectBased.IBPSQLService
        Get
            Return BPService.Inst
        End Get
    End Property
End Class

End Namespace
