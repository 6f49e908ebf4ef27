''' <summary>
''' The fields shared by decoded machine messages: ids, venue, message type and id, and update and
''' read times.
''' </summary>
Public Interface ICsvMessage
    Property egmElectronicId As String
    Property interfaceId As String
    Property VenueId As String
    Property EgmPk As Integer

    Property updatedTime As DateTime

    Property MsgTypeName As String
    Property Message_ID As Long

    Property ReadTimeDate As DateTime

End Interface

Public Interface ICsvMessagewithsiteid
    Inherits ICsvMessage
    Property Site_ID As Integer

End Interface
