''' <summary>Wraps an HTTP mirror source so that, once it has failed once, every later download in this run is
''' fetched raw from SQL instead of re-trying a host that is not answering.
''' <see cref="CanConnect"/> and <see cref="CurrentRelease"/> are always answered from SQL, so only
''' <c>DownloadBlob</c> is relayed through HTTP.</summary>
Public Class HttpDownloadSource
    Implements IReleaseSource

    Private ReadOnly _sql As IReleaseSource
    Private ReadOnly _http As IReleaseSource
    Private ReadOnly _log As ILauncherLog
    ''' <summary>
    ''' Set on the first HTTP failure and never cleared, so this object does not try HTTP again.
    ''' </summary>
    Private _httpGaveUp As Boolean

    Public Sub New(ByVal sql As IReleaseSource, ByVal http As IReleaseSource, ByVal log As ILauncherLog)
        _sql = sql
        _http = http
        _log = log
    End Sub

    Public ReadOnly Property Name As String Implements IReleaseSource.Name
        Get
            ' Shows whether the fallback has happened yet.
            Return If(_httpGaveUp, "HTTP, then SQL after HTTP failed", "HTTP (release from SQL)")
        End Get
    End Property

    Public Function CanConnect(ByRef problem As String) As Boolean Implements IReleaseSource.CanConnect
        Return _sql.CanConnect(problem)
    End Function

    Public Function CurrentRelease(ByVal component As String) As ReleaseInfo Implements IReleaseSource.CurrentRelease
        Return _sql.CurrentRelease(component)
    End Function

    Public Sub DownloadBlob(ByVal sha256 As String, ByVal target As String, ByVal progress As Action(Of Long, Long)) _
        Implements IReleaseSource.DownloadBlob

        If Not _httpGaveUp Then
            Try
                _http.DownloadBlob(sha256, target, progress)
                Return
            Catch ex As Exception
                ' Any exception counts, including a size mismatch or a missing chunk, not only a
                ' host that does not answer.
                _httpGaveUp = True
                _log.Write("Info", "LAUNCHER_HTTP_FALLBACK", "the HTTP download of " & sha256 & " failed (" & SqlReleaseSource.FirstLine(ex.Message) & "); this file and every later one in this run come over SQL instead.", Nothing, Nothing)
            End Try
        End If
        ' Reached both by the file whose HTTP download just failed and by every later one;
        ' failures here are not caught.
        _sql.DownloadBlob(sha256, target, progress)
    End Sub
End Class
