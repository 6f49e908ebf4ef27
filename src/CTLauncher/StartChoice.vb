''' <summary>
''' The user's answer to the start-anyway question, numbered 0 to 3.
''' </summary>
Public Enum StartChoice As Integer
    Start = 0
    TimedOut = 1
    DontStart = 2
    Closed = 3
End Enum
