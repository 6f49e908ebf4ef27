' PlaySafe report kinds: all alerts (0), PlaySafe alerts, or none.
Imports NMPApp.PlaySafe

Namespace PlaySafe
    Public Enum ReportTypes
        AllAlerts = 0
        PlaySafeAlerts = 1
        none = 2
    End Enum
End Namespace
