Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading

''' <summary>
''' Reads releases and their files from a central update database. Everything it asks SQL
''' Server sits here, so the rest of the launcher only sees <see cref="ReleaseInfo"/>.
''' </summary>
Public Class SqlReleaseSource
    Implements IReleaseSource

    ''' <summary>How long SQL Server may need to answer before it is given up on.</summary>
    Public Const CommandTimeoutSeconds As Integer = 60
    ''' <summary>How many times a chunk is asked for, with two, four and six seconds of
    ''' waiting after the failed attempts - three attempts in all.</summary>
    Public Const ChunkRetries As Integer = 3
    ''' <summary>How long a release may be building before it is no longer taken to be
    ''' loading.</summary>
    Public Const LoadingWithinMinutes As Integer = 30
    ''' <summary>The AppType under which the server program's version is recorded in
    ''' dbo.SUpdateClients.</summary>
    Public Const ServerExeAppType As String = "SelteTo Server (server copy)"
    ''' <summary>Error numbers that mean the server is not answering.</summary>
    Public Shared ReadOnly NotAnsweringNumbers As Integer() =
        {-1, 2, 26, 40, 53, 1225, 10060, 10061, 11001}

    Private ReadOnly _cs As String

    Public Sub New(connectionString As String)
        _cs = connectionString
    End Sub

    Public ReadOnly Property Name As String Implements IReleaseSource.Name
        Get
            Return "SQL"
        End Get
    End Property

    Public Function CanConnect(ByRef problem As String) As Boolean Implements IReleaseSource.CanConnect
        Dim failure As ConnectFailure = TryConnect()
        problem = If(failure Is Nothing, "", failure.Problem)
        Return failure Is Nothing
    End Function

    ''' <summary>Tries to open a connection and reports what went wrong if it cannot;
    ''' <c>Nothing</c> when it could. Nothing is changed.</summary>
    Public Function TryConnect() As ConnectFailure
        Try
            Using connection As New SqlConnection(_cs)
                connection.Open()
            End Using
            Return Nothing
        Catch ex As SqlException
            ' SqlException.Number is only the first error's number, so the numbers of every nested
            ' error are collected for Classify.
            Dim numbers As List(Of Integer) = ex.Errors.Cast(Of SqlError)().
                Select(Function(er) er.Number).ToList()
            Return New ConnectFailure With {
                .Number = ex.Number, .Reason = Classify(ex.Number, numbers),
                .Problem = "SQL error " & CStr(ex.Number) & ": " & FirstLine(ex.Message),
                .FirstLine = FirstLine(ex.Message)}
        Catch ex As Exception
            ' A TimeoutException from outside SQL Server still counts as TimedOut.
            Return New ConnectFailure With {
                .Reason = If(TypeOf ex Is TimeoutException, SqlFailReason.TimedOut, SqlFailReason.Other),
                .Problem = ex.GetType().Name & ": " & FirstLine(ex.Message),
                .FirstLine = FirstLine(ex.Message)}
        End Try
    End Function

    ''' <summary>Tells which kind of failure a SqlException is, from its own number and the
    ''' numbers of every error under it.</summary>
    Public Shared Function Classify(number As Integer, numbers As IList(Of Integer)) As SqlFailReason
        ' Order matters. A missing database wins over a refused login, and both are searched
        ' across every nested error. The timeout and not-answering checks below only look at the
        ' top number.
        If numbers.Contains(4060) OrElse number = 4060 Then Return SqlFailReason.NoDatabase
        If numbers.Contains(18456) OrElse number = 18456 Then Return SqlFailReason.LoginRefused
        If number = -2 OrElse number = 258 Then Return SqlFailReason.TimedOut
        If NotAnsweringNumbers.Contains(number) Then Return SqlFailReason.NotAnswering
        Return SqlFailReason.Other
    End Function

    ''' <summary>Gets the current release of the given component, or <c>Nothing</c> if there
    ''' is none or the store has not been set up yet.</summary>
    Public Function CurrentRelease(component As String) As ReleaseInfo Implements IReleaseSource.CurrentRelease
        ' Unlike WhyNoRelease, this lets connection and query errors reach the caller.
        Using connection As New SqlConnection(_cs)
            connection.Open()
            Using settingSqlCommand As New SqlCommand(
                    "SELECT CASE WHEN OBJECT_ID('dbo.FileStoreReleases') IS NULL THEN 0 ELSE 1 END", connection)
                settingSqlCommand.CommandTimeout = CommandTimeoutSeconds
                ' A missing table returns Nothing, just like having no current row. WhyNoRelease
                ' is what tells the two apart.
                If CInt(settingSqlCommand.ExecuteScalar()) = 0 Then Return Nothing
            End Using
            Using sqlCommand As New SqlCommand(
                    "SELECT TOP 1 ReleaseId, Version, ListText, ListSha256 " &
                    "FROM dbo.FileStoreReleases " &
                    "WHERE Component = @c AND State = 'Current' " &
                    "ORDER BY ReleaseId DESC", connection)
                sqlCommand.CommandTimeout = CommandTimeoutSeconds
                sqlCommand.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = component
                Using reader As SqlDataReader = sqlCommand.ExecuteReader()
                    If Not reader.Read() Then Return Nothing
                    ' GetString throws on a NULL column, so a Current row with a null Version,
                    ' ListText or ListSha256 fails instead of returning Nothing. The hash is
                    ' trimmed and lower-cased so that padded or upper-case text compares equal.
                    Return New ReleaseInfo With {
                        .ReleaseId = reader.GetInt32(0),
                        .Component = component,
                        .Version = reader.GetString(1),
                        .ListText = reader.GetString(2),
                        .ListSha256 = reader.GetString(3).Trim().ToLowerInvariant()}
                End Using
            End Using
        End Using
    End Function

    ''' <summary>Tells why there is no current release: the store has never been set up, a
    ''' release is still building within <see cref="LoadingWithinMinutes"/> minutes, the store
    ''' is empty for the component, or asking failed.</summary>
    Public Function WhyNoRelease(component As String) As NoReleaseInfo
        Dim info As New NoReleaseInfo
        Try
            Using connection As New SqlConnection(_cs)
                connection.Open()
                Using settingSqlCommand As New SqlCommand(
                        "SELECT CASE WHEN OBJECT_ID('dbo.FileStoreReleases') IS NULL THEN 0 ELSE 1 END", connection)
                    settingSqlCommand.CommandTimeout = CommandTimeoutSeconds
                    If CInt(settingSqlCommand.ExecuteScalar()) = 0 Then
                        info.Reason = NoReleaseReason.NoStore
                        Return info
                    End If
                End Using
                Using sqlCommand As New SqlCommand(
                        "SELECT TOP 1 Version, CreatedUtc " &
                        "FROM dbo.FileStoreReleases " &
                        "WHERE Component = @c AND State = 'Building' " &
                        "AND CreatedUtc > DATEADD(minute, -@m, GETUTCDATE()) " &
                        "ORDER BY ReleaseId DESC", connection)
                    sqlCommand.CommandTimeout = CommandTimeoutSeconds
                    sqlCommand.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = component
                    sqlCommand.Parameters.Add("@m", SqlDbType.Int).Value = LoadingWithinMinutes
                    Using reader As SqlDataReader = sqlCommand.ExecuteReader()
                        If reader.Read() Then
                            info.Reason = NoReleaseReason.Loading
                            info.Version = reader.GetString(0)
                            info.SinceUtc = reader.GetDateTime(1)
                            Return info
                        End If
                    End Using
                End Using
            End Using
            ' Empty is whatever remains: the table exists and nothing has been building recently.
            ' Current rows are not looked at here.
            info.Reason = NoReleaseReason.Empty
        Catch ex As Exception
            ' This method never throws; every failure, including a failed connection, becomes
            ' Unknown with its reason.
            info.Reason = NoReleaseReason.Unknown
            info.Problem = ex.GetType().Name & ": " & FirstLine(ex.Message)
        End Try
        Return info
    End Function

    ''' <summary>Gets the version of the server program as the SelteTo service last
    ''' recorded it - "" (with the reason in <paramref name="problem"/>) when there is none.
    ''' Nothing is changed.</summary>
    Public Function ServerExeVersion(ByRef recordedAt As Date, ByRef problem As String) As String
        problem = ""
        ' recordedAt stays at the default Date when no row is found or LastUpdateDate is NULL.
        recordedAt = Nothing
        Try
            Using connection As New SqlConnection(_cs)
                connection.Open()
                Using settingSqlCommand As New SqlCommand(
                        "SELECT CASE WHEN OBJECT_ID('dbo.SUpdateClients') IS NULL THEN 0 ELSE 1 END", connection)
                    settingSqlCommand.CommandTimeout = CommandTimeoutSeconds
                    If CInt(settingSqlCommand.ExecuteScalar()) = 0 Then
                        problem = "the database has no SUpdateClients table"
                        Return ""
                    End If
                End Using
                Using sqlCommand As New SqlCommand(
                        "SELECT TOP 1 LastUpdateVersion, LastUpdateDate " &
                        "FROM dbo.SUpdateClients " &
                        "WHERE AppType = @t ORDER BY LastUpdateDate DESC", connection)
                    sqlCommand.CommandTimeout = CommandTimeoutSeconds
                    sqlCommand.Parameters.Add("@t", SqlDbType.VarChar, 50).Value = ServerExeAppType
                    Using reader As SqlDataReader = sqlCommand.ExecuteReader()
                        ' A NULL version is treated the same as having no row.
                        If Not reader.Read() OrElse reader.IsDBNull(0) Then
                            problem = "the SelteTo service has not recorded the server's version"
                            Return ""
                        End If
                        If Not reader.IsDBNull(1) Then recordedAt = reader.GetDateTime(1)
                        Return reader.GetString(0).Trim()
                    End Using
                End Using
            End Using
        Catch ex As Exception
            problem = ex.GetType().Name & ": " & FirstLine(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Copies a file out of the release store into <paramref name="target"/>, one chunk at a
    ''' time, telling <paramref name="progress"/> (bytes written, file length) as it goes. The
    ''' total written is compared with the stored length at the end.
    ''' </summary>
    ''' <exception cref="InvalidDataException">No complete file is stored under this hash, or
    ''' the length does not match.</exception>
    Public Sub DownloadBlob(sha256 As String, target As String,
                            progress As Action(Of Long, Long)) Implements IReleaseSource.DownloadBlob
        Dim totalLength As Long
        Dim chunkCount As Integer
        Using connection As New SqlConnection(_cs)
            connection.Open()
            Using sqlCommand As New SqlCommand(
                    "SELECT Length, ChunkCount FROM dbo.FileStoreBlobs WHERE Sha256 = @h", connection)
                sqlCommand.CommandTimeout = CommandTimeoutSeconds
                ' A SHA-256 hash written in hex is 64 characters.
                sqlCommand.Parameters.Add("@h", SqlDbType.[Char], 64).Value = sha256
                Using reader As SqlDataReader = sqlCommand.ExecuteReader()
                    If Not reader.Read() Then
                        Throw New InvalidDataException(
                            "the server's file store has no complete copy of " & sha256)
                    End If
                    totalLength = reader.GetInt64(0)
                    chunkCount = reader.GetInt32(1)
                End Using
            End Using
        End Using

        ' target must contain a folder part; that folder is created if it is missing.
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        Dim written As Long = 0
        ' FileMode.Create empties any existing file. After a failure part way through, the partial
        ' file stays at target.
        Using fileStream As New FileStream(target, FileMode.Create, FileAccess.Write, FileShare.None)
            ' Chunks are fetched in order from 0. A ChunkCount of 0 writes an empty file, which
            ' the length check then judges.
            For n As Integer = 0 To chunkCount - 1
                Dim data As Byte() = ReadChunk(sha256, n)
                fileStream.Write(data, 0, data.Length)
                written += data.Length
                If progress IsNot Nothing Then progress(written, totalLength)
            Next
        End Using

        ' Only the total is checked, not the size of each chunk.
        If written <> totalLength Then
            Throw New InvalidDataException(
                "the file store gave " & CStr(written) & " bytes for " & sha256 & ", expected " & CStr(totalLength))
        End If
    End Sub

    ''' <summary>Asks the store for one chunk of a file, retrying after two, four and six
    ''' seconds when the database fails. A missing chunk is not retried and is thrown
    ''' straight away.</summary>
    ''' <exception cref="InvalidDataException">The store has no such chunk.</exception>
    ''' <exception cref="IOException">The chunk could not be read after all tries.</exception>
    Private Function ReadChunk(sha256 As String, n As Integer) As Byte()
        Dim last As Exception = Nothing
        ' Every attempt opens a connection of its own, so a broken connection is not reused.
        For attempt As Integer = 1 To ChunkRetries
            Try
                Using connection As New SqlConnection(_cs)
                    connection.Open()
                    Using sqlCommand As New SqlCommand(
                            "SELECT Data FROM dbo.FileStoreChunks WHERE Sha256 = @h AND ChunkNo = @n", connection)
                        sqlCommand.CommandTimeout = CommandTimeoutSeconds
                        sqlCommand.Parameters.Add("@h", SqlDbType.[Char], 64).Value = sha256
                        sqlCommand.Parameters.Add("@n", SqlDbType.Int).Value = n
                        Dim value As Object = sqlCommand.ExecuteScalar()
                        ' ExecuteScalar gives Nothing when there is no row and DBNull when Data is
                        ' NULL; both mean the chunk is missing.
                        If value Is Nothing OrElse TypeOf value Is DBNull Then
                            Throw New InvalidDataException(
                                "chunk " & CStr(n) & " of " & sha256 & " is missing")
                        End If
                        Return DirectCast(value, Byte())
                    End Using
                End Using
            Catch ex As InvalidDataException
                ' The exception is rethrown as it is, so a missing chunk is neither retried nor
                ' wrapped in an IOException.
                Throw
            Catch ex As Exception
                last = ex
                ' The waits are 2000, 4000 and 6000 ms. The third failure also waits, so a chunk
                ' that never arrives costs 12 s of sleeping before the IOException.
                Thread.Sleep(2000 * attempt)
            End Try
        Next
        ' last is never Nothing here, because each pass either returns, rethrows or sets it.
        Throw New IOException(
            "chunk " & CStr(n) & " of " & sha256 & " could not be read after " &
            CStr(ChunkRetries) & " tries: " & FirstLine(last.Message), last)
    End Function

    ''' <summary>The first line of an error message, up to the first carriage return or
    ''' line feed.</summary>
    Friend Shared Function FirstLine(s As String) As String
        If s Is Nothing Then Return ""
        ' Either CR or LF ends the line; "a" CR LF "b" gives "a".
        Dim break As Integer = s.IndexOfAny({ChrW(13), ChrW(10)})
        Return If(break < 0, s, s.Substring(0, break))
    End Function
End Class
