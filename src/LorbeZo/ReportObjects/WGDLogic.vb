' A plain WGD report row bound to direct watch-group data, whose group header lists machine id,
' machine type, session time and GMID.
Namespace ReportObjects
Public Class WGDLogic
    Inherits WGD
    Public Overrides ReadOnly Property GetTypeLookup() As Type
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
