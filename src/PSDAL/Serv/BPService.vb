' Lazily created shared instance of the object-based SQL service, whose FindCondata hands back
' PSApp.PsSettings.Inst as the connection data for its queries.
Imports SQLLib.ObjectBased.Serv
Imports SQLLib
Namespace Serv
Public Class BPService : Inherits SQLLib.ObjectBased.Serv.BPSqlService
    Private Shared _inst As BPService
    Public Shared ReadOnly Property Inst() As BPService
        Get
            If _inst Is Nothing Then _inst = New BPService
            Return _inst
        End Get
    End Property
    Public Overrides Function FindCondata() As CR.Connections.IConnectionData
        Return PSApp.PsSettings.Inst
    End Function
End Class
End Namespace
