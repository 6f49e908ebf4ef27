' Fetches release lists and file contents from an HTTP update server. Every request goes through
' Request, which applies the timeouts and bypasses any proxy. CurrentRelease takes the version and
' list hash from response headers and the list text from the body, returning Nothing on a 404.
' DownloadBlob first asks /blob for the total length and chunk count, then fetches chunks in order
' through ReadChunk, which retries transient failures. It appends each chunk to the target file,
' reports progress, and finally checks the byte total.
Imports System.IO
Imports System.Net
Imports System.Text

Public Class HttpReleaseSource
    Implements IReleaseSource

    Public Const TimeoutMs As Integer = 60000
    Public Const ConnectTimeoutMs As Integer = 15000

    Private ReadOnly _base As String

    ''' <param name="baseUrl">the releases address of the update server; a trailing slash is dropped</param>
    Public Sub New(ByVal baseUrl As String)
        ' A null address becomes an empty base, and trimming the slash keeps the "/…" paths from
        ' doubling it.
        _base = If(baseUrl, "").TrimEnd("/"c)
    End Sub

    Public ReadOnly Property Name As String Implements IReleaseSource.Name
        Get
            Return "HTTP"
        End Get
    End Property

    Public Function CanConnect(ByRef problem As String) As Boolean Implements IReleaseSource.CanConnect
        problem = ""
        Try
            Request("/release?component=" & Uri.EscapeDataString("SelteTo Server"), "GET").Close()
            Return True
        Catch ex As WebException When TypeOf ex.Response Is HttpWebResponse
            ex.Response.Close()
            Return True
        Catch ex As Exception
            problem = ex.GetType().Name & ": " & SqlReleaseSource.FirstLine(ex.Message)
            Return False
        End Try
    End Function

    Public Function CurrentRelease(ByVal component As String) As ReleaseInfo Implements IReleaseSource.CurrentRelease
        Try
            Using response = Request("/release?component=" & Uri.EscapeDataString(component), "GET")
                Using reader = New StreamReader(response.GetResponseStream(), New UTF8Encoding(False))
                    Return New ReleaseInfo With {
                        .Component = component,
                        .Version = If(response.Headers("X-Release-Version"), ""),
                        .ListSha256 = If(response.Headers("X-List-Sha256"), "").Trim().ToLowerInvariant(),
                        .ListText = reader.ReadToEnd()}
                End Using
            End Using
        Catch ex As WebException When IsNotFound(ex)
            ' Only a 404 is read as "no release for this component"; any other failure propagates
            ' to the caller.
            Return Nothing
        End Try
    End Function

    Public Sub DownloadBlob(ByVal sha256 As String, ByVal target As String, ByVal progress As Action(Of Long, Long)) _
        Implements IReleaseSource.DownloadBlob

        Dim length As Long
        Dim chunkCount As Integer
        Using response = Request("/blob?sha256=" & sha256, "GET")
            ' A missing header makes Parse throw before the target file is created.
            length = Long.Parse(response.Headers("X-Blob-Length"))
            chunkCount = Integer.Parse(response.Headers("X-Chunk-Count"))
        End Using

        Directory.CreateDirectory(Path.GetDirectoryName(target))

        Dim total As Long = 0
        ' FileMode.Create truncates any earlier partial file at the target path.
        Using file = New FileStream(target, FileMode.Create, FileAccess.Write, FileShare.None)
            For n = 0 To chunkCount - 1
                Dim chunk = ReadChunk(sha256, n)
                file.Write(chunk, 0, chunk.Length)
                total += chunk.Length
                ' Progress gets the running total and the advertised length: for example, chunks
                ' of 1000, 1000 and 500 bytes with a length of 2500 report 1000, 2000 and 2500.
                progress?.Invoke(total, length)
            Next
        End Using

        ' A mismatch throws only after the file is written and closed, so the short or long file
        ' is left on disk.
        If total <> length Then _
            Throw New InvalidDataException("the server sent " & total & " bytes for " & sha256 & ", expected " & length)
    End Sub

    Private Function ReadChunk(ByVal sha256 As String, ByVal n As Integer) As Byte()
        Const tries As Integer = 3
        Dim lastError As Exception = Nothing
        For attempt = 1 To tries
            Try
                Using response = Request("/chunk?sha256=" & sha256 & "&n=" & n, "GET")
                    Using content = response.GetResponseStream()
                        Using memory = New MemoryStream()
                            content.CopyTo(memory)
                            Return memory.ToArray()
                        End Using
                    End Using
                End Using
            Catch ex As WebException When IsNotFound(ex)
                ' A missing chunk will not appear on a retry, so it fails at once instead of using
                ' the retry loop.
                Throw New InvalidDataException("chunk " & n & " of " & sha256 & " is not on the server", ex)
            Catch ex As Exception
                Dim webError = TryCast(ex, WebException)
                ' The error response is closed so its connection is released before the next
                ' attempt.
                If webError IsNot Nothing AndAlso webError.Response IsNot Nothing Then webError.Response.Close()
                lastError = ex
                ' The waits grow with each attempt, 2, 4 and then 6 seconds, and the last one also
                ' runs before the final throw, for 12 seconds of waiting in all.
                Threading.Thread.Sleep(2000 * attempt)
            End Try
        Next
        Throw New IOException("chunk " & n & " of " & sha256 & " could not be read after " & tries & " tries: " &
                               SqlReleaseSource.FirstLine(lastError.Message), lastError)
    End Function

    Private Function Request(ByVal pathAndQuery As String, ByVal method As String) As HttpWebResponse
        Dim r = CType(WebRequest.Create(_base & pathAndQuery), HttpWebRequest)
        r.Proxy = Nothing
        r.Method = method
        ' Timeout limits GetResponse, while ReadWriteTimeout limits each read from the response
        ' stream.
        r.Timeout = ConnectTimeoutMs
        r.ReadWriteTimeout = TimeoutMs
        r.UserAgent = "SelteTo Launcher"
        Return CType(r.GetResponse(), HttpWebResponse)
    End Function

    Private Shared Function IsNotFound(ByVal ex As WebException) As Boolean
        Dim response = TryCast(ex.Response, HttpWebResponse)
        Return response IsNot Nothing AndAlso response.StatusCode = HttpStatusCode.NotFound
    End Function
End Class
