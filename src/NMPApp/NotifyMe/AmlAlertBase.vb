' Read-only alert views: one gives a description and a notification id, the other a source and an
' alert name, plus a site id.
Namespace NotifyMe
    Public Interface IAlertWithDescription
        ReadOnly Property AlertDescription As String
        ReadOnly Property Notification_ID As Integer
    End Interface
End Namespace

Public Interface IAlertSourceType
    ReadOnly Property SourceName As String
    ReadOnly Property NotificationID As Integer
    ReadOnly Property AlertName As String
    Property Site_ID As Integer
End Interface
