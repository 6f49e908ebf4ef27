' Provides the alert-checking settings for PSApp.IAlertChecking: two flags that default to
' checking all PS and AML alerts, and two selection strings tied by combo attributes to the
' PSAlert and AlertdataSeverity types.
Imports CR.Serialisation
Imports SQLLib.Attributes
Imports PSDAL.OBJ
Imports PSApp
Imports NMPApp

Partial Public Class ServiceFuncs

#Region " Alert Checking"
    Partial Public Class AlertChecking
        Implements PSApp.IAlertChecking

#Region "Preoperties"

        Public Property CheckAllAMLAlerts As Boolean = True Implements PSApp.IAlertChecking.CheckAllAMLAlerts

        Public Property CheckAllPSAlerts As Boolean = True Implements PSApp.IAlertChecking.CheckAllPSAlerts


        <CheckComboProperty(GetType(PSDAL.OBJ.PSAlert))>
        Public Property PsAlertsTocheck As String = "" Implements PSApp.IAlertChecking.PsAlertsTocheck

        <CheckComboProperty(GetType(NMPApp.AlertdataSeverity))>
        Public Property AmlAlertsToCheck As String = "" Implements PSApp.IAlertChecking.AmlAlertsToCheck

#End Region
        ''' <summary>
        ''' One serialiser bound to AlertChecking.xml, shared by every AlertChecking instance.
        ''' </summary>
        Private Shared _ser As New CR.Serialisation.XMLSerialiser("AlertChecking.xml")


    End Class
#End Region

End Class
