' Watch-group data row based on `WGD` that reports `WatchGroupDataDirect` as its lookup type and
' builds its group header from the machine id, machine type, session time and GMID.
Namespace ReportObjects
Public Class WGDLogic
    Inherits WGD
    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property GetTypeLookup As System.Type
        Get
            Return GetType(DAL.OBJ.WatchGroupDataDirect)
        End Get
    End Property

    Public Overrides ReadOnly Property GroupHeaderString As String
        Get
            Return "MachineId " & MachineID & " MachineType " & MachineType & " Session Time: " & SessionTimeString & " GMID: " & GMID
        End Get
    End Property

End Class
End Namespace
