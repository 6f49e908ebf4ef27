''' <summary>
''' The user's answer while waiting to retry, numbered 0 to 3.
''' </summary>
Public Enum WaitChoice As Integer
    Retry = 0
    Close = 1
    StartAnyway = 2
    EnterLogin = 3
End Enum
