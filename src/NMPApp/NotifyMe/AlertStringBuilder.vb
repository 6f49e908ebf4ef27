Imports NMPApp.PlaySafe

Namespace NotifyMe
    ''' <summary>
    ''' The text of an alert sent to a NotifyMe connection: venue (without the venue prefix),
    ''' machine, GMID, member id, member name, notification number and description, separated by
    ''' commas.
    ''' </summary>
    Public Class AlertStringBuilder
        Public Shared Function GetAlertstring(egm As IEGM, meminfo As IMemberInfo, ad As IAlertWithDescription, venueprefix As String) As String
            Dim fields As New List(Of String)
            If egm IsNot Nothing Then
                fields.AddRange({If(egm.VenueId, "").Replace(venueprefix, ""), egm.MachineId, egm.GMID})
            Else
                fields.AddRange({"", "", ""})
            End If
            If meminfo IsNot Nothing Then
                fields.AddRange({meminfo.MemberId, meminfo.MemberName})
            Else
                fields.AddRange({"", ""})
            End If
            fields.Add(ad.Notification_ID.ToString)
            fields.Add(ad.AlertDescription)
            Return String.Join(",", fields.Select(Function(f) If(f, "").Replace(",", " ")))
        End Function
    End Class

    ''' <summary>
    ''' The NotifyMe notification number of an alert severity.
    ''' </summary>
    Public Class NotifyMeNotifications
        Public Shared Function GetNotifyNumber(sev As AlertdataSeverity) As Integer
            Return CInt(sev)
        End Function
    End Class
End Namespace
