Namespace PlaySafe

    ''' <summary>
    ''' Starting thresholds for a new player alert rule (PSDAL.OBJ.PSAlert.SetDefaults), by machine
    ''' type. SetDefaults fills only thresholds that are still 0. No machine type has figures of its
    ''' own, so a new rule keeps what the user enters; the minimum loss goes back to the rule's own
    ''' starting value of 100.00.
    ''' </summary>
    Public NotInheritable Class Defaults
        Public Shared Function FundsIn(machineType As MachineAlertTypes) As Double
            Return 0
        End Function
        Public Shared Function TimeAsMachine(machineType As MachineAlertTypes) As Double
            Return 0
        End Function
        Public Shared Function MaxSessionTime(machineType As MachineAlertTypes) As Integer
            Return 0
        End Function
        Public Shared Function MinGamesPlayed(machineType As MachineAlertTypes) As Long
            Return 0
        End Function
        Public Shared Function LossToFundsInRatio(machineType As MachineAlertTypes) As Single
            Return 0
        End Function
        Public Shared Function MinLossAmount(machineType As MachineAlertTypes) As Double
            Return 100
        End Function
    End Class

End Namespace
