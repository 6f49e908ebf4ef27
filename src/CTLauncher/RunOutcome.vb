''' <summary>
''' The outcome of starting and watching a program, numbered 0 to 3.
''' </summary>
Public Enum RunOutcome As Integer
    StillRunning = 0
    NormalClose = 1
    Crashed = 2
    StartFailed = 3
End Enum
