' Adapts the WGDAmdMS row to direct watch-group data: it builds the report group header and maps
' the link properties and the primary key onto meter-data columns.
Namespace ReportObjects
Public Class WGDAMDLogic
    Inherits WGDAmdMS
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
    Public Overrides Property PreviousWGD_ID As Long
        Get
            ' Reads the MatchedFundsOut_ID column, while the setter writes under the
            ' PreviousWGD_ID name.
            Dim v = GetValue(0, "MatchedFundsOut_ID")
            If v > 0 Then
            End If
            Return v
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "PreviousWGD_ID")
        End Set
    End Property

    Public Overrides Property MatchedFundInWGD_ID As Long
        Get
            ' Read from MatchedMeterData_ID; the setter writes MatchedFundInWGD_ID.
            Return GetValue(0, "MatchedMeterData_ID")
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "MatchedFundInWGD_ID")
        End Set
    End Property
    Public Overrides ReadOnly Property ActualPrimaryKey As Long
        Get
            ' The real key is the MeterData_ID column.
            Return MyBase.GetValue(0, "MeterData_ID")
        End Get
    End Property

End Class


End Namespace
