''' <summary>
''' The categories of a failed SQL connection, numbered 0 to 4.
''' </summary>
Public Enum SqlFailReason As Integer
    LoginRefused = 0
    NoDatabase = 1
    NotAnswering = 2
    TimedOut = 3
    Other = 4
End Enum
