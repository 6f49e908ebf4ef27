' Gives a shared service tied to the NMPDAL namespace, which the constructor registers with
' TWMHolder. Connection settings come from the application's registry database settings.
' DeleteOldData passes four table names in turn to RundeleteFromDate with the same cutoff date.
Imports CR.Connections
Imports SQLLib
Imports SQLLib.SqlObject
Imports NMPApp
Imports SQLLib.Serv

Namespace Serv
Public Class GeneralService
    Inherits ServiceBase
    Private Shared _inst As GeneralService
    Shared ReadOnly Property Inst As GeneralService
        Get
            If _inst Is Nothing Then _inst = New GeneralService
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' The constructor is public, so instances made outside Inst also run InitNamespace.
    ''' </summary>
    Public Sub New()
        TWMHolder.Inst.InitNamespace("NMPDAL")
    End Sub

    ''' <summary>
    ''' Returns a fresh settings object on every call.
    ''' </summary>
    Public Overrides Function GetCondata() As IConnectionData
        Return New NMPApp.AmRegistry.DataBaseSettings
    End Function

    Public Sub DeleteOldData(fromDate As DateTime)
        RundeleteFromDate("PMEGMDesirData", fromDate)
        RundeleteFromDate("PMEGMJackpData", fromDate)
        RundeleteFromDate("PMEGMMeterData", fromDate)
        RundeleteFromDate("PMEGMStatuData", fromDate)
    End Sub

    Private Sub RundeleteFromDate(tablename As String, fromDate As DateTime)
    End Sub

End Class

End Namespace
