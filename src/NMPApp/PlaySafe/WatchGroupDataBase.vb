Imports NMPApp.Report
Imports NMPApp.NotifyMe

Namespace PlaySafe
    Public Interface IEGM

        ReadOnly Property SiteName As String

        Property GMID As String
        Property MachineId As String
        Property MachineType As MachineTypes

        Property EGM_ID As Integer

        Property Site_ID As Integer
        ''' <summary>
        ''' Read-only here; AlertStringBuilder treats Nothing as an empty string and strips the
        ''' venue prefix from it.
        ''' </summary>
        ReadOnly Property VenueId As String
        Property ID As Integer
        Property SiteID As Integer
        ReadOnly Property MachineTypeString As String

    End Interface

    Public Interface ISite
        Property SiteName As String
    End Interface

    Public Interface IPSAUser
        Property ReceivePlayerTraxAlerts As Boolean
    End Interface

    ''' <summary>
    ''' PSAlertReportmaker calls Init from its own Init, before GetDatasource1 looks up each alert
    ''' row's machine with GetEgm.
    ''' </summary>
    Public Interface IEgmdict

        ''' <summary>
        ''' Takes the Integer EGM_ID, not the string GMID or MachineId.
        ''' </summary>
        Function GetEgm(ByVal egmid As Integer) As IEGM
        Sub Init()

    End Interface

End Namespace
