''' <summary>
''' A log sink: Write takes a level, a code and a message, with optional detail and fields text, and
''' LogFile exposes a path string.
''' </summary>
Public Interface ILauncherLog

    ReadOnly Property LogFile As String

    Sub Write(
        ByVal level As String,
        ByVal code As String,
        ByVal message As String,
        Optional ByVal detail As String = Nothing,
        Optional ByVal fields As String = Nothing)

End Interface
