''' <summary>
''' The reasons a release could not be obtained, numbered 0 to 3.
''' </summary>
Public Enum NoReleaseReason As Integer
    NoStore = 0
    Empty = 1
    Loading = 2
    Unknown = 3
End Enum
