Imports SQLLib
Imports SQLLib.ObjectBased

Namespace Serv
''' <summary>
''' Does most database functions. Prepares sql statements, sends them to the database,
''' and returns results.
''' </summary>
''' <remarks></remarks>
Public Class AMArchDBF
    Inherits DBFuncs
    ''' <summary>
    ''' Sends every DBFuncs call through BPArchService, so all queries run against the archive
    ''' store.
    ''' </summary>
    Protected Overrides ReadOnly Property GetServ() As IBPSQLService
        Get
            Return BPArchService.Inst
        End Get
    End Property
End Class

Public Class AMArchDBFGen(Of t As {New, Bpobject})
    Inherits DBFGen(Of t)

    Protected Overrides ReadOnly Property GetServ() As IBPSQLService
        Get
            Return BPArchService.Inst
        End Get
    End Property
End Class
End Namespace
