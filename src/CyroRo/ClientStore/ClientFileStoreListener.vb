Imports System.Data.SqlClient
Imports System.Net
Imports System.Text
Imports System.Threading
Imports WeldeTra.AppLogging
Imports CyroRo.Versions

Namespace ClientStore
''' <summary>
''' The client file store on the network. It hands over three things the store holds: the current
''' release of a component (its listing), and blobs and chunks (the pieces of a file). If it cannot
''' start, client PCs fetch repairs over SQL instead.
''' 
''' Read-only on purpose. There is no upload route.
''' </summary>
Public Class ClientFileStoreListener

    ' The URL paths the client builds: "/api/SelteToFiles/release?component=...",
    ' "/api/SelteToFiles/blob?sha256=...", "/api/SelteToFiles/chunk?sha256=...&n=...".
    Public Const PathPrefix As String = "/api/SelteToFiles/"
    Public Const SuggestedPort As Integer = 8020
    ''' <summary>
    ''' Caps the requests served at once. Further requests wait on the accept thread.
    ''' </summary>
    Public Const MaxConcurrent As Integer = 8

    ' Read-only by construction: there is no route anywhere in this class that takes an upload.
    Private ReadOnly _port As Integer
    Private ReadOnly _host As String
    Private ReadOnly _openConnection As Func(Of SqlConnection)
    Private _listener As HttpListener
    Private _thread As Thread
    Private _stopping As Boolean

    ' Bounds the requests in flight.
    Private ReadOnly _slots As New SemaphoreSlim(MaxConcurrent, MaxConcurrent)
    ''' <summary>
    ''' UTC ticks of the last logged warning. It starts at zero, so the first warning always logs.
    ''' </summary>
    Private _lastWarningTicks As Long
    Private _suppressedWarnings As Integer

    ' The components whose releases can be read.
    Private Shared ReadOnly Components As String() = {"SelteTo Server", "SelteTo Client Launcher"}

    ''' <summary>openConnection is how we talk to SQL, defaulting to the store's own service
    ''' connection.</summary>
    Public Sub New(port As Integer, Optional host As String = "+",
                   Optional openConnection As Func(Of SqlConnection) = Nothing)
        _port = port
        _host = host

        ' With no connection factory given, the store's own service connection is used.
        _openConnection = If(openConnection, New Func(Of SqlConnection)(AddressOf ClientFileStore.OpenServiceConnection))
    End Sub

    Public ReadOnly Property Prefix As String
        Get
            Return "http://" & _host & ":" & _port & PathPrefix
        End Get
    End Property

    Public Sub StartMe()
        Try
            If _port <= 0 Then
                ' Off by choice - zero means "not on the network".
                Log(AppLogLevel.Debug, "CLIENT_STORE_HTTP_OFF: the client file store's HTTP route is off " &
                    "(ClientStoreHttpPort not set); client PCs fetch repairs over SQL.",
                    AppLogFields.Build("port", "0"))
                Return
            End If
            ' The throw is caught below and logged as a start failure, so the service keeps
            ' running over SQL.
            If _port > 65535 Then Throw New ArgumentOutOfRangeException("ClientStoreHttpPort", _port, "not a port number")

            _listener = New HttpListener
            _listener.Prefixes.Add(Prefix)
            _listener.Start() ' binds here, so a port collision fails at startup
            _thread = New Thread(AddressOf AcceptLoop) With {.IsBackground = True, .Name = "ClientFileStoreListener"}
            _thread.Start()
            Log(AppLogLevel.Info, "CLIENT_STORE_HTTP_LISTENING: client PCs can fetch repairs over HTTP at " &
                Prefix & " (release, blob, chunk; read-only).", AppLogFields.Build("port", _port.ToString))
        Catch ex As Exception
            ' The warning names the cure for an access-denied error (netsh urlacl, granted by an administrator).
            Log(AppLogLevel.Warning, "CLIENT_STORE_HTTP_FAILED: the client file store's HTTP route could not " &
                "start on port " & _port & " (" & ex.Message & "). Client PCs still fetch repairs over SQL. " &
                "If this is an access-denied error, run as administrator: netsh http add urlacl url=http://+:" &
                _port & PathPrefix & " user=""<the SelteTo Service account>""", AppLogFields.Build("port", _port.ToString))
            ' Cleared so that StopMe finds nothing to stop.
            _listener = Nothing
        End Try
    End Sub

    Public Sub StopMe()
        ' Set before Stop, so the accept thread, woken by a failing GetContext, exits instead of
        ' warning.
        _stopping = True
        Try
            If _listener IsNot Nothing Then
                _listener.Stop() ' wakes the blocked GetContext
                _listener.Close()
            End If
        Catch
            ' we're stopping - the thread wakes, sees the flag, ends
        End Try
        _listener = Nothing
    End Sub

    Private Sub AcceptLoop()
        While Not _stopping
            Dim ctx As HttpListenerContext = Nothing
            Try
                ctx = _listener.GetContext() ' blocks until a request, or until StopMe
            Catch ex As Exception
                ' The exception that Stop causes during shutdown ends the loop quietly.
                If _stopping Then Exit While
                Warn("CLIENT_STORE_HTTP_ERROR: accept failed (" & ex.Message & ")")
                Continue While
            End Try

            ' Take a slot on the accept thread before queuing the work; the work releases it.
            Try
                ' While all slots are taken, this blocks, so no further request is accepted until
                ' one frees.
                _slots.Wait()
                ThreadPool.QueueUserWorkItem(Sub() Serve(ctx))
            Catch ex As Exception
                _slots.Release()
                Reply(ctx, 503, "busy")
            End Try
        End While
    End Sub

    Private Sub Serve(ctx As HttpListenerContext)
        Try
            Handle(ctx)
        Catch ex As Exception
            Warn("CLIENT_STORE_HTTP_ERROR: " & ctx.Request.Url.AbsolutePath & " failed (" &
                 ServerVersionRecord.ErrorText(ex) & ")")
            ' Reply ignores the failure if a response was already sent or closed.
            Reply(ctx, 500, "error")
        Finally
            ' The slot is released on every path, including when Handle throws.
            _slots.Release()
        End Try
    End Sub

    Private Sub Handle(ctx As HttpListenerContext)
        Dim request = ctx.Request
        ' Anything other than GET gets 405 before the path is examined.
        If request.HttpMethod <> "GET" Then
            Reply(ctx, 405, "GET only")
            Return
        End If
        ' The rest of the path after the prefix, lower-cased: "release", "blob", or "chunk".
        Dim route = request.Url.AbsolutePath.Substring(
            Math.Min(request.Url.AbsolutePath.Length, PathPrefix.Length)). _
            Trim("/"c).ToLowerInvariant()

        Select Case route
            Case "release"
                ' Which release is current for this component, plus its listing.
                Dim component = If(request.QueryString("component"), "")
                ' Read before the reply closes the response, which disposes the request's endpoint.
                Dim client = request.RemoteEndPoint.Address.ToString
                ' Exact, case-sensitive match, so a differently cased name gets 400.
                If Not Components.Contains(component) Then
                    Reply(ctx, 400, "unknown component")
                    Return
                End If
                Using c = _openConnection()
                    Using da = New SqlCommand(
                        "SELECT TOP 1 ReleaseId, Version, ListText, ListSha256 FROM dbo.FileStoreReleases " &
                        "WHERE Component = @c AND State = 'Current' ORDER BY ReleaseId DESC", c)
                        da.CommandTimeout = 30
                        da.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = component
                        Using dr = da.ExecuteReader()
                            If Not dr.Read() Then
                                Reply(ctx, 404, "no current release")
                                Return
                            End If
                            ctx.Response.Headers("X-Release-Id") = dr.GetInt32(0).ToString
                            ctx.Response.Headers("X-Release-Version") = dr.GetString(1)
                            ' The listing's own hash, alongside its bytes.
                            ctx.Response.Headers("X-List-Sha256") = dr.GetString(3)
                            ' This encoder writes no byte-order mark, so the body is exactly the
                            ' encoded listing text.
                            Send(ctx, New UTF8Encoding(False).GetBytes(dr.GetString(2)), "text/plain; charset=utf-8")
                        End Using
                    End Using
                End Using
                Log(AppLogLevel.Debug, "CLIENT_STORE_HTTP_RELEASE: " & client &
                    " read the " & component & " release.", AppLogFields.Build(
                        "component", component, "client", client))

            Case "blob", "chunk"
                ' Lower-cased before the check, so mixed-case hex is accepted and looked up in
                ' lower case.
                Dim sha = If(request.QueryString("sha256"), "").ToLowerInvariant()
                If sha.Length <> 64 OrElse Not sha.All(Function(ch) (ch >= "0"c AndAlso ch <= "9"c) OrElse
                    (ch >= "a"c AndAlso ch <= "f"c)) Then
                    Reply(ctx, 400, "sha256 must be 64 hex characters")
                    Return
                End If
                Dim no As Integer = 0
                If route = "chunk" Then
                    ' A missing or non-numeric n fails TryParse and gets 400. A number past the
                    ' last chunk gets 404 from the query below.
                    If Not Integer.TryParse(request.QueryString("n"), no) OrElse no < 0 Then
                        Reply(ctx, 400, "n must be a chunk number")
                        Return
                    End If
                End If
                ' The blob row first: its chunk count and, for a blob fetch, its length - the body is
                ' empty, the client fetches the chunks.
                Using c = _openConnection()
                    Dim length As Long
                    Dim chunkCount As Integer
                    Using da = New SqlCommand("SELECT Length, ChunkCount FROM dbo.FileStoreBlobs WHERE Sha256 = @h", c)
                        da.CommandTimeout = 30
                        da.Parameters.Add("@h", SqlDbType.Char, 64).Value = sha
                        Using dr = da.ExecuteReader()
                            If Not dr.Read() Then
                                Reply(ctx, 404, "no such file")
                                Return
                            End If
                            length = dr.GetInt64(0)

                            chunkCount = dr.GetInt32(1)
                        End Using
                    End Using
                    ' Set before the chunk lookup, so a 404 for a missing chunk still carries this
                    ' header.
                    ctx.Response.Headers("X-Chunk-Count") = chunkCount.ToString
                    If route = "blob" Then
                        ctx.Response.Headers("X-Blob-Length") = length.ToString
                        ' A blob reply has no body. The client reads the length and chunk count
                        ' from headers, then fetches each chunk.
                        Send(ctx, New Byte() {}, "application/octet-stream")
                    Else
                        Using da = New SqlCommand("SELECT Data FROM dbo.FileStoreChunks WHERE Sha256 = @h AND ChunkNo = @n", c)
                            da.CommandTimeout = 60
                            da.Parameters.Add("@h", SqlDbType.Char, 64).Value = sha
                            da.Parameters.Add("@n", SqlDbType.Int).Value = no
                            ' Both a missing row and a NULL Data value become Nothing here, and
                            ' either gets 404.
                            Dim data = TryCast(da.ExecuteScalar(), Byte())
                            If data Is Nothing Then
                                Reply(ctx, 404, "no such chunk")
                                Return
                            End If
                            Send(ctx, data, "application/octet-stream")
                        End Using
                    End If
                End Using

            Case Else
                Reply(ctx, 404, "unknown route")
        End Select
    End Sub

    ''' <summary>
    ''' Always answers 200. The length is set before writing, and closing the stream ends the
    ''' response.
    ''' </summary>
    Private Shared Sub Send(ctx As HttpListenerContext, body As Byte(), contentType As String)
        ctx.Response.StatusCode = 200
        ctx.Response.ContentType = contentType
        ctx.Response.ContentLength64 = body.Length
        If body.Length > 0 Then ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.OutputStream.Close()
    End Sub

    ''' <summary>Answers with a status code and a short text; a response that is already gone is ignored.</summary>
    Private Shared Sub Reply(ctx As HttpListenerContext, code As Integer, text As String)
        Try
            Dim body = Encoding.UTF8.GetBytes(text)
            ctx.Response.StatusCode = code
            ctx.Response.ContentType = "text/plain; charset=utf-8"
            ctx.Response.ContentLength64 = body.Length
            ctx.Response.OutputStream.Write(body, 0, body.Length)
            ctx.Response.OutputStream.Close()
        Catch
            ' The response side is already gone - nothing more to do.
        End Try
    End Sub

    ''' <summary>At most one warning a minute: the ones between are counted, not lost.</summary>
    Private Sub Warn(message As String)
        Dim now = DateTime.UtcNow.Ticks
        ' Example: warnings at 0s, 20s, 40s and 65s. The middle two are only counted, and the 65s
        ' one is logged with "(2 similar...)".
        If now - Interlocked.Read(_lastWarningTicks) < TimeSpan.TicksPerMinute Then
            Interlocked.Increment(_suppressedWarnings)
            Return
        End If
        Interlocked.Exchange(_lastWarningTicks, now) ' racing winners log one each: harmless
        Dim held = Interlocked.Exchange(_suppressedWarnings, 0)
        Log(AppLogLevel.Warning, message & If(held > 0,
            " (" & held & " similar in the last minute not logged)", "") &
            ". Client PCs fall back to SQL.", AppLogFields.Build(
                "port", _port.ToString, "held_back", held.ToString))
    End Sub

    Private Shared Sub Log(level As AppLogLevel, message As String, fields As String)
        Try
            ' Does nothing when no sink is set.
            ClientFileStore.LogSink?.Invoke(level, message, fields)
        Catch
            ' A broken log must never kill the server.
        End Try
    End Sub

End Class
End Namespace
