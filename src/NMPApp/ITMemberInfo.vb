''' <summary>
''' SaveMe and SaveSessionId are separate saves; MemberData_ID is read-only, so callers cannot
''' assign it.
''' </summary>
Public Interface ITMemberInfo
    Inherits IMemberData

    Sub SaveMe()
    Sub SaveSessionId()
    ReadOnly Property MemberData_ID As Long


    Property MachineId As String
    Property ReadTime As DateTime
    Property NotifyChars As String

    Property ResetNo As Long

    Property CardFinishTime As DateTime

    Sub CheckMachineId()
    ''' <summary>
    ''' The decoded card line holds all that a member line needs (the file decoder reads it).
    ''' </summary>
    ReadOnly Property IscompletOk As Boolean

End Interface
