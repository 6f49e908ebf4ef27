Imports SQLLib
Imports SQLLib.ObjectBased

Namespace Serv
''' <summary>
''' Does most database functions. Prepares sql statements, sends them to the database,
''' and returns results.
''' </summary>
''' <remarks></remarks>
Public Class AMDBF
    Inherits DBFuncs
    Protected Overrides ReadOnly Property GetServ() As IBPSQLService
        Get
            Return BPService.Inst
        End Get
    End Property
End Class

''' <summary>
''' Generic form for the live store. All calls go through BPService rather than the archive service.
''' </summary>
Public Class AMDBFGen(Of t As {New, Bpobject})
    Inherits DBFGen(Of t)

    Protected Overrides ReadOnly Property GetServ() As IBPSQLService
        Get
            Return BPService.Inst
        End Get
    End Property
End Class
End Namespace
