''' <summary>
''' A player alert rule (PSDAL.OBJ.PSAlert): what the service, the filters and the pick lists
''' read of it.
''' </summary>
Public Interface IPlayerAlert
    Property AlertName As String
    Property MaxThreshold As Double
    Property Notification_ID As Integer
    ''' <summary>
    ''' The rule's key; user and output filters hold these keys as CSV lists.
    ''' </summary>
    Property PrimaryKey As Object
    ''' <summary>
    ''' The rule's threshold as text (the JSON player alert output sends it).
    ''' </summary>
    ReadOnly Property Threshhold As String
End Interface
