' Holds database-wide setup rather than one table. The constructor calls InitNamespace on the
' shared TWMHolder with "DALVIRIX". GetCondata supplies the connection settings. DeleteOldData
' calls RundeleteFromDate for four data tables in a fixed order.
Imports SQLLib.Serv

Namespace Serv
Public Class GeneralService
    Inherits ServiceBase
    Private Shared _inst As GeneralService

    Public Shared ReadOnly Property Inst As GeneralService
        Get
            If _inst Is Nothing Then
                _inst = New GeneralService
            End If
            Return _inst
        End Get
    End Property
    Public Sub New()
        SQLLib.TWMHolder.Inst.InitNamespace("DALVIRIX")
    End Sub
    Public Overrides Function GetCondata() As CR.Connections.IConnectionData
        ' Each call returns a new DataBaseSettings object.
        Return New NMPApp.AmRegistry.DataBaseSettings
    End Function

    Public Sub DeleteOldData(fromDate As Date)
        RundeleteFromDate("PMEGMDesirData", fromDate)
        RundeleteFromDate("PMEGMJackpData", fromDate)
        RundeleteFromDate("PMEGMMeterData", fromDate)
        RundeleteFromDate("PMEGMStatuData", fromDate)
    End Sub

    Private Sub RundeleteFromDate(tablename As String, fromDate As Date)
    End Sub

End Class
End Namespace
