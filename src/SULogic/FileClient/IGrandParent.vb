Namespace FileClient

    ''' <summary>
    ''' The program an upgrade file client works for: the client tells it when start-up and the
    ''' final shutdown are done and when file data comes in, and asks it to shut down when an
    ''' upgrade needs it stopped.
    ''' </summary>
    Public Interface IGrandParent
        Sub StartupComplete()
        Sub AfterFinalShutdown()
        Sub AfterFileDataReceived(filename As String, currenttotal As Long, totalsize As Long)
        Sub Shutdown(frombelow As Boolean)
        ReadOnly Property IsUpgraderApp As Boolean
        ReadOnly Property ApplicationName As String
        ReadOnly Property ServiceName As String
    End Interface

End Namespace
