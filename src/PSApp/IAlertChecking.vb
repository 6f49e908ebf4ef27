''' <summary>
''' Which alerts the service checks: all of a kind, or only those whose keys are in the CSV lists.
''' </summary>
Public Interface IAlertChecking
    Property CheckAllAMLAlerts As Boolean
    Property CheckAllPSAlerts As Boolean
    Property PsAlertsTocheck As String
    Property AmlAlertsToCheck As String
    Function ShouldcheckPSA(psa As IPlayerAlert) As Boolean
End Interface
