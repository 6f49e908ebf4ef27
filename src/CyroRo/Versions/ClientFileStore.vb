' Copies the folders of installed components into four SQL Server tables so that other PCs can
' fetch a release from the database. StartWorker starts one background thread that calls RunOnce
' in a loop. RunOnce first reads each folder's file list without touching the database. It then
' opens a single connection, takes a session application lock, and hands each usable component to
' StoreComponent. StoreComponent writes a Building release with InsertBuilding, streams missing
' file contents through UploadBlob and promotes the release with Switch; Prune and LogResults then
' run in the same pass. The thread, the watchers and flags such as _stopping and _pruneOwed are
' shared, so only the thread held in _thread counts as the worker.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports System.Threading
Imports WeldeTra.AppLogging
Imports WeldeTra.Versions
Imports NMPApp.AmRegistry

Namespace Versions

    ''' <summary>
    '''   Keeps a copy of the installed files of every component's release
    '''   (the client file store) in the database, so back-office PCs can
    '''   repair or upgrade themselves from the server. The files are stored
    '''   in 1 MiB chunks. A release is built as 'Building' and switched to
    '''   'Current' in one transaction once all its files are stored.
    '''   A background worker checks the components every ten minutes
    '''   against their file list and uploads only what is new. A pass that
    '''   failed, found a folder that does not match its list, or found the
    '''   store busy is repeated after five minutes (then doubling, up to
    '''   sixty). After a switch, older releases and the stored files that
    '''   no release uses any more are removed. A failure of the store is
    '''   logged as ERROR with the key CLIENT_STORE_FAILED.
    ''' </summary>
    Public NotInheritable Class ClientFileStore

        ''' <summary>
        ''' Source name and tags are passed with every line the default LogSink writes.
        ''' </summary>
        Private Const Source As String = "ClientStore"
        Private Shared ReadOnly Tags As String() = {"Service", "Software"}

        ''' <summary>
        ''' These table names are used in the SQL built below, while TablesPresent and Prune spell
        ''' the same four names literally, so a rename made here alone does not reach them.
        ''' </summary>
        Public Const TableBlobs As String = "dbo.FileStoreBlobs"
        Public Const TableChunks As String = "dbo.FileStoreChunks"
        Public Const TableReleases As String = "dbo.FileStoreReleases"
        Public Const TableFiles As String = "dbo.FileStoreReleaseFiles"
        ''' <summary>
        ''' Switch moves a release from Building to Current and moves the component's other Current
        ''' rows to Retired; Prune tests 'Current' and 'Retired' as literal strings.
        ''' </summary>
        Public Const StateBuilding As String = "Building"
        Public Const StateCurrent As String = "Current"
        Public Const StateRetired As String = "Retired"
        ''' <summary>
        ''' 1 MiB is 1048576 bytes; the chunk buffer in UploadBlob and ChunkCount both depend on it,
        ''' and blob rows store the chunk count that follows from it.
        ''' </summary>
        Public Const ChunkSize As Integer = 1024 * 1024

        ''' <summary>
        ''' A ComponentResult starts as Failed, so a component that a pass never reaches reports
        ''' Failed.
        ''' </summary>
        Public Enum Outcomes
            Updated    'built and switched
            Current    'the clients already have it
            NothingToStore    'no file list, or no folder
            FolderMismatch    'the folder does not match its file list
            NoTable    'no client file store tables in this database
            Busy    'another process is filling the copy
            Failed
        End Enum

        ''' <summary>
        ''' After a clean pass the worker waits RecheckEvery; after a failing pass the wait starts
        ''' at RetryAfter and doubles up to MaxRetryAfter: 5, 10, 20, 40, 60, 60 minutes with these
        ''' defaults.
        ''' </summary>
        Public Shared Property RecheckEvery As TimeSpan = TimeSpan.FromMinutes(10)
        Public Shared Property RetryAfter As TimeSpan = TimeSpan.FromMinutes(5)
        Public Shared Property MaxRetryAfter As TimeSpan = TimeSpan.FromMinutes(60)
        ''' <summary>
        ''' A pass starts only after no relevant file in a watched folder has changed for this long.
        ''' </summary>
        Public Shared Property SettleTime As TimeSpan = TimeSpan.FromSeconds(60)
        ''' <summary>
        ''' Applied only when the server reports engine edition 4; see CheckRoom.
        ''' </summary>
        Public Shared Property ExpressDataCapMB As Long = 9500
        ''' <summary>
        ''' ConnectTimeoutSeconds goes into the connection string built by OpenServiceConnection;
        ''' CommandTimeoutSeconds is set on each command in this class.
        ''' </summary>
        Public Shared Property ConnectTimeoutSeconds As Integer = 15
        Public Shared Property CommandTimeoutSeconds As Integer = 120

        ''' <summary>
        ''' Replaceable output for all log lines; Log swallows anything the sink throws, so logging
        ''' cannot break a pass.
        ''' </summary>
        Public Shared LogSink As Action(Of AppLogLevel, String, String) _
            = Sub(level, message, fields) AppLogger.Inst.Log(level, Source, message, Tags,
                  Nothing, False, Nothing, Nothing, fields)
        ''' <summary>
        ''' Optional callback run after each chunk insert, with the connection, the file's relative
        ''' path and the chunk number; nothing in this class sets it.
        ''' </summary>
        Public Shared AfterChunkHook As Action(Of SqlConnection, String, Integer)

        ''' <summary>
        ''' _gate serialises StartWorker; _thread is the one thread that counts as the worker, and a
        ''' loop running on any other thread ends at its next check.
        ''' </summary>
        Private Shared ReadOnly _gate As New Object
        Private Shared _thread As Thread
        ''' <summary>
        ''' Auto-reset, so one Set releases one wait; StartWorker sets it to force an early pass,
        ''' folder events set it, and StopMe sets it so the loop notices _stopping.
        ''' </summary>
        Private Shared ReadOnly _wake As New AutoResetEvent(False)
        ''' <summary>
        ''' Read by the worker loop and by UploadBlob between chunks; only StopMe sets it and only
        ''' StartWorker clears it.
        ''' </summary>
        Private Shared _stopping As Boolean
        ''' <summary>
        ''' UTC ticks of the last relevant folder change, written and read through Interlocked;
        ''' while it is 0 the settle wait passes at once.
        ''' </summary>
        Private Shared _lastChangeTicks As Long
        Private Shared _watchers As New List(Of FileSystemWatcher)
        ''' <summary>
        ''' Keeps the missing-table message to one line per process.
        ''' </summary>
        Private Shared _noTableLogged As Boolean
        ''' <summary>
        ''' Starts True so the first pass that gets the lock also prunes; it stays True until a
        ''' prune succeeds.
        ''' </summary>
        Private Shared _pruneOwed As Boolean = True
        ''' <summary>
        ''' Keeps a prune that keeps failing to one error line until a prune succeeds again.
        ''' </summary>
        Private Shared _pruneFailLogged As Boolean

#Region "The worker"
        ''' <summary>
        ''' Only shared members are used, so no instance is created.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Uses the registry components and the service connection; it returns as soon as the
        ''' thread has started.
        ''' </summary>
        Public Shared Sub StartAsync()
            StartWorker(Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' comps and openConnection may be Nothing, in which case WorkerLoop falls back to
        ''' DefaultComponents and OpenServiceConnection. A call made while a worker is running only
        ''' wakes that worker for an early pass.
        ''' </summary>
        Public Shared Sub StartWorker(comps As List(Of Component),
                                      openConnection As Func(Of SqlConnection))
            Try
                SyncLock _gate
                    If _thread IsNot Nothing AndAlso Not _stopping Then
                        _wake.Set()
                        Exit Sub
                    End If
                    ' After StopMe, the old thread gets up to 10 seconds to finish before a new
                    ' one starts; one still busy then ends its loop at its next check, as it is
                    ' no longer the worker.
                    If _thread IsNot Nothing Then _thread.Join(TimeSpan.FromSeconds(10))
                    _stopping = False
                    ' The new thread becomes _thread before it starts, so an old loop still
                    ' running sees it is no longer the worker and exits.
                    _thread = New Thread(Sub() WorkerLoop(comps, openConnection)) _
                        With {.IsBackground = True, .Name = "Client file store",
                              .Priority = ThreadPriority.BelowNormal}
                    _thread.Start()
                End SyncLock
            Catch ex As Exception
                Log(AppLogLevel.ERROR, "CLIENT_STORE_FAILED: the client file store could not start (" &
                    ServerVersionRecord.ErrorText(ex) & "). The service runs normally; back-office PCs cannot repair " &
                    "themselves from this server until the next service start.",
                    AppLogFields.Build("stage", "start"))
            End Try
        End Sub

        ''' <summary>
        ''' Does not wait for the thread: it sets the flag and wakes the worker out of its wait, and
        ''' an upload in progress stops before its next chunk with OperationCanceledException.
        ''' </summary>
        Public Shared Sub StopMe()
            Try
                _stopping = True
                _wake.Set()
                ' Locking _watchers pairs with Watch, which disposes a newly made watcher instead
                ' of adding it once _stopping is set.
                SyncLock _watchers
                    For Each watcher In _watchers
                        Try
                            watcher.EnableRaisingEvents = False
                            watcher.Dispose()
                        Catch
                        End Try
                    Next
                    _watchers.Clear()
                End SyncLock
            Catch
            End Try
        End Sub

        ''' <summary>The installed components of this server, read from
        '''   the registry: one folder each.</summary>
        Public Shared Function DefaultComponents() As List(Of Component)
            ' A component whose folder cannot be read from the registry or resolved to a full path
            ' is left out without a log line.
            Dim comps As New List(Of Component)
            For Each pair In {New String() {"SelteTo Client Launcher", "Client Launcher"},
                              New String() {"SelteTo Server", "Server"}}
                Try
                    comps.Add(New Component With {
                        .Name = pair(0),
                        .Folder = Path.GetFullPath(WeldeTra.Reg.AIShitRegSettings.Inst.AppDirectory(pair(1)))})
                Catch
                End Try
            Next
            Return comps
        End Function

        ''' <summary>
        ''' The caller owns the opened connection; RunOnce clears its pool and then disposes it.
        ''' </summary>
        Public Shared Function OpenServiceConnection() As SqlConnection
            Dim conStr As New SQLLib.Serv.SQLConnectStringHolder
            conStr.Init(New DataBaseSettings)
            Dim con As New SqlConnection(
                conStr.ConnectionString & ";Connect Timeout=" & CStr(ConnectTimeoutSeconds) _
                & ";Application Name=SelteTo client file store")
            con.Open()
            Return con
        End Function

        ''' <summary>
        '''   Runs passes until the store is told to stop. An exception
        '''   ends the loop and is logged; the service itself goes on.
        ''' </summary>
        Private Shared Sub WorkerLoop(comps As List(Of Component),
                                      openConnection As Func(Of SqlConnection))
            ' delay is the wait that the next failing pass will use; a clean pass resets it to
            ' RetryAfter.
            Dim delay As TimeSpan = RetryAfter
            Dim firstPass As Boolean = True
            Try
                If comps Is Nothing Then comps = DefaultComponents()
                If openConnection Is Nothing Then openConnection = AddressOf OpenServiceConnection
                Watch(comps)
                ' Checked again after every wait, so StopMe or a newer worker ends this loop at
                ' the next pass boundary.
                While Not _stopping AndAlso Thread.CurrentThread Is _thread
                    ' Only the first pass logs Current and NothingToStore results, so an unchanged
                    ' server logs them once per start.
                    Dim results = RunOnce(comps, openConnection, logCurrent:=firstPass)
                    firstPass = False
                    Dim wait = RecheckEvery
                    ' NoTable and NothingToStore count as settled and wait RecheckEvery, not the
                    ' retry delay.
                    If results.Any(Function(r) r.Outcome = Outcomes.Failed _
                                             OrElse r.Outcome = Outcomes.FolderMismatch _
                                             OrElse r.Outcome = Outcomes.Busy) Then
                        wait = delay
                        ' Min caps the doubling: with 40 minutes as the current delay, the next
                        ' one is Min(80, 60) = 60 minutes.
                        delay = TimeSpan.FromTicks(Math.Min(delay.Ticks * 2, MaxRetryAfter.Ticks))
                    Else
                        delay = RetryAfter
                    End If
                    ' Returns early when a folder change, StartWorker or StopMe sets _wake.
                    _wake.WaitOne(wait)
                    ' the next pass starts only when the watched folders
                    ' have stopped changing for SettleTime
                    While Not _stopping AndAlso Thread.CurrentThread Is _thread
                        ' Example: with the last change 20 s ago and SettleTime 60 s, the loop
                        ' waits 40 s more; a new change sets _wake, ends that wait and restarts
                        ' the count.
                        Dim quiet = TimeSpan.FromTicks(Date.UtcNow.Ticks - Interlocked.Read(_lastChangeTicks))
                        If quiet >= SettleTime Then Exit While
                        _wake.WaitOne(SettleTime - quiet)
                    End While
                End While
            Catch ex As Exception
                Log(AppLogLevel.ERROR, "CLIENT_STORE_FAILED: the client file store stopped (" &
                    ServerVersionRecord.ErrorText(ex) & "). The service runs normally; back-office PCs cannot repair " &
                    "themselves from this server until the next service start.",
                    AppLogFields.Build("stage", "worker"))
            End Try
        End Sub

        ''' <summary>
        ''' Watchers only feed the settle wait and early wakes; a folder missing when the worker
        ''' starts is not watched, even if it appears later.
        ''' </summary>
        Private Shared Sub Watch(comps As List(Of Component))
            For Each c In comps
                Try
                    If Not Directory.Exists(c.Folder) Then Continue For
                    ' Subfolders are included and only name, size and write-time changes raise
                    ' events.
                    Dim w As New FileSystemWatcher(c.Folder) _
                        With {.IncludeSubdirectories = True,
                              .NotifyFilter = NotifyFilters.FileName Or NotifyFilters.Size _
                                              Or NotifyFilters.LastWrite}
                    AddHandler w.Changed, AddressOf OnFolderChanged
                    AddHandler w.Created, AddressOf OnFolderChanged
                    AddHandler w.Deleted, AddressOf OnFolderChanged
                    AddHandler w.Renamed, AddressOf OnFolderChanged
                    w.EnableRaisingEvents = True
                    SyncLock _watchers
                        If _stopping Then
                            w.Dispose()
                        Else
                            _watchers.Add(w)
                        End If
                    End SyncLock
                Catch
                End Try
            Next
        End Sub

        ''' <summary>
        ''' Runs on watcher threads; only .dll, .exe and .sha256 paths count, so other files written
        ''' into the folder do not hold back a pass.
        ''' </summary>
        Private Shared Sub OnFolderChanged(sender As Object, e As FileSystemEventArgs)
            Try
                Dim ext As String = Path.GetExtension(e.FullPath).ToLowerInvariant()
                If ext <> ".dll" AndAlso ext <> ".exe" AndAlso ext <> ".sha256" Then Return
                Interlocked.Exchange(_lastChangeTicks, Date.UtcNow.Ticks)
                _wake.Set()
            Catch
            End Try
        End Sub
#End Region

#Region "One pass over the components"
        ''' <summary>
        '''   Checks each component once and says, for every one, what
        '''   happened and why. The pass uses one connection.
        '''   <paramref name="logCurrent"/> also logs the components that
        '''   are already current or have nothing to store.
        ''' </summary>
        Public Shared Function RunOnce(comps As List(Of Component),
                                       openConnection As Func(Of SqlConnection),
                                       Optional logCurrent As Boolean = True) As List(Of ComponentResult)
            ' The first phase reads every file list without the database, and each component gets
            ' exactly one result in comps order.
            Dim results As New List(Of ComponentResult)
            ' Only components with a usable list go into lists and reach the database phase; the
            ' others keep the outcome set in this loop.
            Dim lists As New Dictionary(Of Component, ParsedList)
            For Each c In comps
                Dim r As New ComponentResult With {.Component = c.Name}
                results.Add(r)
                Try
                    Dim pl As ParsedList = ParsedList.Read(c.Folder)
                    If pl Is Nothing Then
                        r.Outcome = Outcomes.NothingToStore
                        r.Detail = If(Directory.Exists(c.Folder),
                            "no SelteTo.files.sha256 in " & c.Folder,
                            "no folder " & c.Folder)
                    ElseIf pl.ListedComponent <> "" AndAlso
                           Not String.Equals(pl.ListedComponent, c.Name, StringComparison.OrdinalIgnoreCase) Then
                        r.Outcome = Outcomes.FolderMismatch
                        r.Version = pl.Version
                        r.Detail = "the file list in " & c.Folder & " is for '" & pl.ListedComponent _
                            & "', not '" & c.Name & "'"
                    Else
                        r.Version = pl.Version
                        r.Files = pl.Entries.Count
                        lists(c) = pl
                    End If
                Catch ex As Exception
                    r.Outcome = Outcomes.Failed
                    r.Detail = "the file list in " & c.Folder & " could not be read: " & ex.Message
                End Try
            Next
            ' With no list to store, no connection is opened at all.
            If lists.Count = 0 Then
                LogResults(results, logCurrent)
                Return results
            End If
            Dim con As SqlConnection = Nothing
            Try
                con = openConnection()
                ' Only components that have a list get NoTable; the rest keep NothingToStore,
                ' FolderMismatch or Failed.
                If Not TablesPresent(con) Then
                    For Each c In lists.Keys
                        Dim cc = c
                        results.First(Function(x) x.Component = cc.Name).Outcome = Outcomes.NoTable
                    Next
                    LogResults(results, logCurrent)
                    Return results
                End If
                If Not TakeLock(con) Then
                    ' another process holds the lock; the next pass
                    ' tries again
                    For Each c In lists.Keys
                        Dim cc = c
                        results.First(Function(x) x.Component = cc.Name).Outcome = Outcomes.Busy
                    Next
                    LogResults(results, logCurrent)
                    Return results
                End If
                ' Components are stored one after another on the same connection while the
                ' application lock is held.
                For Each c In lists
                    Dim one As ComponentResult = results.First(Function(x) x.Component = c.Key.Name)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Try
                        StoreComponent(con, c.Key, c.Value, one)
                    Catch ex As Exception
                        one.Outcome = Outcomes.Failed
                        one.Detail = ServerVersionRecord.ErrorText(ex)
                    End Try
                    one.Elapsed = sw.Elapsed
                    ' A lost connection ends the pass: components not yet tried still carry the
                    ' default Failed with an empty Detail and receive the not-tried text, which
                    ' LogResults accepts as matching a shared failure reason.
                    If con.State <> ConnectionState.Open Then
                        For Each w In results.Where(
                                Function(x) x.Outcome = Outcomes.Failed AndAlso
                                            x.Detail = "" AndAlso x IsNot one)
                            w.Detail = "not tried: the connection was lost"
                        Next
                        Exit For
                    End If
                Next
                ' old releases are pruned after a switch, and on every
                ' pass until a prune has succeeded
                If results.Any(Function(x) x.Outcome = Outcomes.Updated) Then _
                    _pruneOwed = True
                If _pruneOwed AndAlso con.State = ConnectionState.Open Then
                    Try
                        Prune(con)
                        _pruneOwed = False
                        _pruneFailLogged = False
                    Catch ex As Exception
                        If Not _pruneFailLogged Then
                            _pruneFailLogged = True
                            Log(AppLogLevel.ERROR, "CLIENT_STORE_PRUNE_FAILED: old releases could not " &
                                "all be removed from the client file store (" & ServerVersionRecord.ErrorText(ex) &
                                "). Back-office PCs are not affected; it is tried again at each pass.",
                                AppLogFields.Build("stage", "prune"))
                        End If
                    End Try
                End If
            Catch ex As Exception
                ' Reached when opening the connection, TablesPresent or TakeLock throws; only
                ' results still Failed with no Detail take this error, and results already filled
                ' in keep their own.
                For Each c In lists.Keys
                    Dim one As ComponentResult = results.First(Function(x) x.Component = c.Name)
                    If one.Outcome = Outcomes.Failed AndAlso one.Detail = "" Then _
                        one.Detail = ServerVersionRecord.ErrorText(ex)
                Next
            Finally
                Try
                    ' The pool is cleared first, so closing the connection ends the session and
                    ' releases the session-owned application lock.
                    If con IsNot Nothing Then
                        SqlConnection.ClearPool(con)
                        con.Dispose()
                    End If
                Catch
                End Try
            End Try
            LogResults(results, logCurrent)
            Return results
        End Function

        ''' <summary>
        ''' True only when all four tables exist as user tables ('U').
        ''' </summary>
        Private Shared Function TablesPresent(con As SqlConnection) As Boolean
            Using cmd As New SqlCommand(
                "SELECT CASE WHEN OBJECT_ID('dbo.FileStoreBlobs','U') IS NOT NULL AND " &
                "OBJECT_ID('dbo.FileStoreChunks','U') IS NOT NULL AND " &
                "OBJECT_ID('dbo.FileStoreReleases','U') IS NOT NULL AND " &
                "OBJECT_ID('dbo.FileStoreReleaseFiles','U') IS NOT NULL " &
                "THEN 1 ELSE 0 END", con)
                cmd.CommandTimeout = CommandTimeoutSeconds
                Return CInt(cmd.ExecuteScalar()) = 1
            End Using
        End Function

        ''' <summary>
        '''   Storing and pruning run under one application lock owned by
        '''   the session; it is released when the connection closes.
        ''' </summary>
        Private Shared Function TakeLock(con As SqlConnection) As Boolean
            ' sp_getapplock returns 0 or 1 when the lock is granted and a negative code otherwise;
            ' with LockTimeout 0 it does not wait, so a lock held elsewhere gives Busy at once.
            Using cmd As New SqlCommand(
                "DECLARE @r int; EXEC @r = sp_getapplock @Resource = 'SelteTo client file store', " &
                "@LockMode = 'Exclusive', @LockOwner = 'Session', @LockTimeout = 0; SELECT @r;", con)
                cmd.CommandTimeout = CommandTimeoutSeconds
                Return CInt(cmd.ExecuteScalar()) >= 0
            End Using
        End Function

        ''' <summary>
        ''' Fills r for one component: Current when the stored list matches, FolderMismatch when the
        ''' folder check fails, otherwise Updated after upload and switch; any exception leaves the
        ''' outcome to RunOnce.
        ''' </summary>
        Private Shared Sub StoreComponent(con As SqlConnection, c As Component,
                                          pl As ParsedList, r As ComponentResult)
            Dim currentId As Integer = 0
            Dim currentListSha256 As String = ""
            Dim currentVersion As String = ""
            ' If more than one row of the component is Current, the highest ReleaseId is used.
            Using cmd As New SqlCommand(
                "SELECT TOP 1 ReleaseId, ListSha256, Version FROM " & TableReleases &
                " WHERE Component = @c AND State = @cur ORDER BY ReleaseId DESC", con)
                cmd.CommandTimeout = CommandTimeoutSeconds
                cmd.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = c.Name
                cmd.Parameters.Add("@cur", SqlDbType.VarChar, 10).Value = StateCurrent
                Using rd As SqlDataReader = cmd.ExecuteReader()
                    If rd.Read Then
                        currentId = rd.GetInt32(0)
                        currentListSha256 = If(rd.IsDBNull(1), "", rd.GetString(1))
                        currentVersion = If(rd.IsDBNull(2), "", rd.GetString(2))
                    End If
                End Using
            End Using
            r.PreviousVersion = currentVersion
            ' A list hash equal to the current release's gives Current without reading the
            ' component's files.
            If currentId <> 0 AndAlso String.Equals(currentListSha256, pl.ListSha256, StringComparison.OrdinalIgnoreCase) Then
                r.Outcome = Outcomes.Current
                r.ReleaseId = currentId
                Exit Sub
            End If

            ' Any state other than Ok stops here, before anything is written, so the current
            ' release stays in place.
            Dim check = FileList.Check(c.Folder)
            If check.State <> FileList.States.Ok Then
                r.Outcome = Outcomes.FolderMismatch
                r.Detail = If(check.State = FileList.States.Mismatch,
                              check.Summary() & " (" & check.Detail(10) & ")",
                              check.Summary() & " " & check.ErrorText)
                Exit Sub
            End If

            ' Lengths are measured again after the check and replace the values, or -1, that
            ' ParsedList.Read recorded.
            For Each e In pl.Entries
                e.Length = New FileInfo(Path.Combine(c.Folder, e.RelPath)).Length
            Next
            ' Every stored blob hash is loaded once per component and compared ignoring case.
            Dim stored = StoredHashes(con)
            ' Grouping by hash means two paths with identical content are uploaded once, under the
            ' first path listed.
            Dim needed As List(Of ListEntry) = (From e In pl.Entries Where Not stored.Contains(e.Sha256)).
                GroupBy(Function(e) e.Sha256).Select(Function(g) g.First).ToList()
            Dim neededBytes As Long = needed.Sum(Function(e) e.Length)
            ' Room is checked before the Building release is written, so a full database fails the
            ' component with no new rows.
            CheckRoom(con, neededBytes)
            r.ReleaseId = InsertBuilding(con, c, pl)
            For Each e In needed
                UploadBlob(con, Path.Combine(c.Folder, e.RelPath), e)
                r.Uploaded += 1
                r.UploadedBytes += e.Length
            Next
            ' entries whose content was already stored before this pass
            r.Reused = pl.Entries.Count - (From e In pl.Entries
                Where needed.Any(Function(n) n.Sha256 = e.Sha256)).Count()
            ' Switch runs only after every needed blob is uploaded, and it checks this again
            ' against the database.
            Switch(con, c, r.ReleaseId)
            r.Outcome = Outcomes.Updated
        End Sub

        Private Shared Function StoredHashes(con As SqlConnection) As HashSet(Of String)
            Dim result As New System.Collections.Generic.HashSet(Of String)(
                StringComparer.OrdinalIgnoreCase)
            Using cmd As New SqlCommand("SELECT Sha256 FROM " & TableBlobs, con)
                cmd.CommandTimeout = CommandTimeoutSeconds
                Using rd As SqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        result.Add(rd.GetString(0))
                    End While
                End Using
            End Using
            Return result
        End Function

        ''' <summary>
        '''   Refuses an upload that would push a SQL Express database
        '''   (engine edition 4) past <see cref="ExpressDataCapMB"/>.
        ''' </summary>
        Private Shared Sub CheckRoom(con As SqlConnection, neededBytes As Long)
            ' A component needing no upload passes this check even on a full Express database.
            If neededBytes = 0 Then Exit Sub
            Using cmd As New SqlCommand(
                "SELECT CAST(SERVERPROPERTY('EngineEdition') AS int), " &
                "(SELECT SUM(CAST(FILEPROPERTY(name, 'SpaceUsed') AS bigint)) * 8 / 1024 " &
                "FROM sys.database_files WHERE type = 0)", con)
                cmd.CommandTimeout = CommandTimeoutSeconds
                Using rd As SqlDataReader = cmd.ExecuteReader()
                    If Not rd.Read Then Exit Sub
                    Dim engine As Integer = If(rd.IsDBNull(0), 0, rd.GetInt32(0))
                    Dim usedMB As Long = If(rd.IsDBNull(1), 0, rd.GetInt64(1))
                    ' Example: 9000 MB used and 600 MB needed give 9000 + 600 + 1 = 9601 > 9500,
                    ' so the upload is refused; the + 1 rounds the integer division up.
                    Dim newUsedMB As Long = usedMB + neededBytes \ (1024 * 1024) + 1
                    If engine = 4 AndAlso newUsedMB > ExpressDataCapMB Then _
                        Throw New InvalidOperationException(
                            "not enough room: SQL Express caps the database at 10 GB; it holds " _
                            & usedMB & " MB of data and this needs " & (neededBytes \ (1024 * 1024) + 1) _
                            & " MB more (limit used here " & ExpressDataCapMB & " MB)")
                End Using
            End Using
        End Sub

        ''' <summary>
        '''   Stores one file as chunks. Chunks left by an interrupted
        '''   upload of a file not yet complete are removed first; the
        '''   file is recorded as a blob only when its chunks add up to
        '''   the listed length and hash.
        ''' </summary>
        Private Shared Sub UploadBlob(con As SqlConnection, fullPath As String, e As ListEntry)
            ' Leftover chunks are deleted only when no blob row exists for the hash, so the chunks
            ' of a finished blob are not touched.
            Using cmd As New SqlCommand(
                "IF NOT EXISTS (SELECT 1 FROM " & TableBlobs & " WHERE Sha256 = @h) " &
                "DELETE FROM " & TableChunks & " WHERE Sha256 = @h;", con)
                cmd.CommandTimeout = CommandTimeoutSeconds
                cmd.Parameters.Add("@h", SqlDbType.Char, 64).Value = e.Sha256
                cmd.ExecuteNonQuery()
            End Using
            ' One buffer serves every chunk; each insert gets its own exact-size copy of the bytes
            ' read.
            Dim chunkBuffer(ChunkSize - 1) As Byte
            Using hasher As New SHA256CryptoServiceProvider()
                ' Read, write and delete sharing lets the file be read while another process has
                ' it open; the check after the loop catches any change made during the read.
                Using fs As New FileStream(fullPath, FileMode.Open, FileAccess.Read,
                                           FileShare.ReadWrite Or FileShare.Delete)
                    Using cmd As New SqlCommand(
                        "INSERT INTO " & TableChunks & " (Sha256, ChunkNo, Data) VALUES (@h, @n, @d)", con)
                        cmd.CommandTimeout = CommandTimeoutSeconds
                        cmd.Parameters.Add("@h", SqlDbType.Char, 64).Value = e.Sha256
                        Dim pNo As SqlParameter = cmd.Parameters.Add("@n", SqlDbType.Int)
                        Dim pData As SqlParameter = cmd.Parameters.Add("@d", SqlDbType.VarBinary, -1)
                        Dim chunkNo As Integer = 0
                        Dim total As Long = 0
                        Dim read As Integer
                        Do
                            If _stopping Then Throw New OperationCanceledException(
                                "the service is stopping; " & e.RelPath & " is stored at the next start")
                            read = ReadFull(fs, chunkBuffer)
                            ' An empty file still stores one empty chunk: the first read returns 0
                            ' and is inserted as chunk 0, which matches ChunkCount(0) = 1.
                            If read = 0 AndAlso chunkNo > 0 Then Exit Do
                            ' The hash is built from the same bytes that are inserted, so it
                            ' covers exactly what the database holds.
                            hasher.TransformBlock(chunkBuffer, 0, read, Nothing, 0)
                            Dim part(read - 1) As Byte ' a chunk is a copy of exactly the bytes read
                            Buffer.BlockCopy(chunkBuffer, 0, part, 0, read)
                            pNo.Value = chunkNo
                            pData.Value = part
                            cmd.ExecuteNonQuery()
                            AfterChunkHook?.Invoke(con, e.RelPath, chunkNo)
                            total += read
                            chunkNo += 1
                        Loop While read >= ChunkSize
                        hasher.TransformFinalBlock(chunkBuffer, 0, 0)
                        Dim hash As String = Hex(hasher.Hash)
                        ' The file is compared with its list entry three ways: bytes read, chunks
                        ' written and the hash computed while reading.
                        If total <> e.Length OrElse chunkNo <> ChunkCount(e.Length) OrElse
                           Not String.Equals(hash, e.Sha256, StringComparison.OrdinalIgnoreCase) Then
                            Throw New IOException(e.RelPath & " changed while it was being stored (now " & total _
                                & " bytes, hash " & hash.Substring(0, 12) & "...)")
                        End If
                    End Using
                End Using
            End Using
            ' The blob row is added only when the chunk rows agree in count and total length; the
            ' final SELECT then returns 1 whether this call inserted the row or it already existed
            ' with the same length and chunk count.
            Using cmd As New SqlCommand(
                "IF NOT EXISTS (SELECT 1 FROM " & TableBlobs & " WHERE Sha256 = @h) " &
                "AND (SELECT COUNT(*) FROM " & TableChunks & " WHERE Sha256 = @h) = @cc " &
                "AND (SELECT SUM(CAST(DATALENGTH(Data) AS bigint)) FROM " & TableChunks & " WHERE Sha256 = @h) = @len " &
                "INSERT INTO " & TableBlobs & " (Sha256, Length, ChunkCount, CompletedUtc) " &
                "VALUES (@h, @len, @cc, GETUTCDATE()); " &
                "SELECT COUNT(*) FROM " & TableBlobs & " WHERE Sha256 = @h AND Length = @len AND ChunkCount = @cc;", con)
                cmd.CommandTimeout = CommandTimeoutSeconds
                cmd.Parameters.Add("@h", SqlDbType.Char, 64).Value = e.Sha256
                cmd.Parameters.Add("@len", SqlDbType.BigInt).Value = e.Length
                cmd.Parameters.Add("@cc", SqlDbType.Int).Value = ChunkCount(e.Length)
                If CInt(cmd.ExecuteScalar()) <> 1 Then _
                    Throw New InvalidOperationException(
                        e.RelPath & ": the stored chunks do not add up to the file")
            End Using
        End Sub

        ''' <summary>
        ''' Example: 2621440 bytes gives (2621440 + 1048575) \ 1048576 = 3 chunks; zero or a
        ''' negative length counts as one chunk, the empty chunk that UploadBlob writes.
        ''' </summary>
        Public Shared Function ChunkCount(length As Long) As Integer
            If length <= 0 Then Return 1
            Return CInt((length + ChunkSize - 1) \ ChunkSize)
        End Function

        ''' <summary>
        '''   A stream's number of bytes read can come back shorter than
        '''   the buffer that was asked for, so the buffer is filled
        '''   with calls until it is full or the stream says it is done.
        ''' </summary>
        Private Shared Function ReadFull(fs As Stream, buffer() As Byte) As Integer
            ' The result is smaller than buffer.Length only when the stream has ended.
            Dim total As Integer = 0
            Do While total < buffer.Length
                Dim n As Integer = fs.Read(buffer, total, buffer.Length - total)
                If n = 0 Then Exit Do
                total += n
            Loop
            Return total
        End Function

        Private Shared Function InsertBuilding(con As SqlConnection, c As Component,
                                               pl As ParsedList) As Integer
            ' One transaction, so a Building release is not visible without its file rows.
            Using tx As SqlTransaction = con.BeginTransaction()
                Dim id As Integer
                ' A Building release of the same component left by an interrupted pass is removed
                ' first, its file rows before the release rows they join to.
                Using cmd As New SqlCommand(
                    "DELETE f FROM " & TableFiles & " f JOIN " & TableReleases & " r " &
                    "ON r.ReleaseId = f.ReleaseId WHERE r.Component = @c AND r.State = @b; " &
                    "DELETE FROM " & TableReleases & " WHERE Component = @c AND State = @b;", con, tx)
                    cmd.CommandTimeout = CommandTimeoutSeconds
                    cmd.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = c.Name
                    cmd.Parameters.Add("@b", SqlDbType.VarChar, 10).Value = StateBuilding
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd As New SqlCommand(
                    "INSERT INTO " & TableReleases & " (Component, Version, State, ListText, ListSha256, CreatedUtc) " &
                    "VALUES (@c, @v, @b, @lt, @ls, GETUTCDATE()); SELECT CAST(SCOPE_IDENTITY() AS int);", con, tx)
                    cmd.CommandTimeout = CommandTimeoutSeconds
                    cmd.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = c.Name
                    ' The version is cut to 50 characters to fit the VarChar(50) parameter.
                    cmd.Parameters.Add("@v", SqlDbType.VarChar, 50).Value = Left50(pl.Version)
                    cmd.Parameters.Add("@b", SqlDbType.VarChar, 10).Value = StateBuilding
                    cmd.Parameters.Add("@lt", SqlDbType.NVarChar, -1).Value = pl.Text
                    cmd.Parameters.Add("@ls", SqlDbType.Char, 64).Value = pl.ListSha256
                    ' SCOPE_IDENTITY returns the id made by the insert just above.
                    id = CInt(cmd.ExecuteScalar())
                End Using
                Using cmd As New SqlCommand(
                    "INSERT INTO " & TableFiles & " (ReleaseId, RelPath, Sha256, Length) " &
                    "VALUES (@id, @p, @h, @len)", con, tx)
                    cmd.CommandTimeout = CommandTimeoutSeconds
                    cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
                    Dim pPath As SqlParameter = cmd.Parameters.Add("@p", SqlDbType.NVarChar, 260)
                    Dim pHash As SqlParameter = cmd.Parameters.Add("@h", SqlDbType.Char, 64)
                    Dim pLen As SqlParameter = cmd.Parameters.Add("@len", SqlDbType.BigInt)
                    ' One command is reused for every file, and only the parameter values change.
                    For Each f In pl.Entries
                        pPath.Value = f.RelPath
                        pHash.Value = f.Sha256
                        pLen.Value = f.Length
                        cmd.ExecuteNonQuery()
                    Next
                End Using
                tx.Commit()
                Return id
            End Using
        End Function


        ''' <summary>
        ''' Serializable isolation holds the checked rows steady until the commit.
        ''' </summary>
        Private Shared Sub Switch(con As SqlConnection, c As Component, id As Integer)
            Using tx As SqlTransaction = con.BeginTransaction(IsolationLevel.Serializable)
                ' Counts the release's file rows that have no blob with the same hash and length;
                ' any such row stops the switch.
                Using cmd As New SqlCommand(
                    "SELECT COUNT(*) FROM " & TableFiles & " f LEFT JOIN " & TableBlobs & " b " &
                    "ON b.Sha256 = f.Sha256 AND b.Length = f.Length " &
                    "WHERE f.ReleaseId = @id AND b.Sha256 IS NULL", con, tx)
                    cmd.CommandTimeout = CommandTimeoutSeconds
                    cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
                    Dim missing As Integer = CInt(cmd.ExecuteScalar())
                    If missing <> 0 Then Throw New InvalidOperationException(
                        missing & " file(s) of the release are not completely stored; not switched")
                End Using
                ' @@ROWCOUNT is read after the second UPDATE, so it is 1 only when this release
                ' was still Building; on any other value the transaction is disposed without a
                ' commit and the retirement above is rolled back.
                Using cmd As New SqlCommand(
                    "UPDATE " & TableReleases & " SET State = @ret WHERE Component = @c AND State = @cur AND ReleaseId <> @id; " &
                    "UPDATE " & TableReleases & " SET State = @cur, PublishedUtc = GETUTCDATE(), PublishedBy = @pc " &
                    "WHERE ReleaseId = @id AND State = @b; SELECT @@ROWCOUNT;", con, tx)
                    cmd.CommandTimeout = CommandTimeoutSeconds
                    cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
                    cmd.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = c.Name
                    cmd.Parameters.Add("@cur", SqlDbType.VarChar, 10).Value = StateCurrent
                    cmd.Parameters.Add("@ret", SqlDbType.VarChar, 10).Value = StateRetired
                    cmd.Parameters.Add("@b", SqlDbType.VarChar, 10).Value = StateBuilding
                    ' Records the machine that published the release.
                    cmd.Parameters.Add("@pc", SqlDbType.VarChar, 300).Value = Environment.MachineName
                    If CInt(cmd.ExecuteScalar()) <> 1 Then Throw New InvalidOperationException(
                        "release " & id & " was no longer Building; not switched")
                End Using
                tx.Commit()
            End Using
        End Sub

        ''' <summary>
        '''   Keeps the current release and the latest retired release of
        '''   each component; removes all other releases, and the blobs
        '''   and chunks that no remaining release uses.
        ''' </summary>
        Private Shared Sub Prune(con As SqlConnection)
            ' Any Building release is outside @keep and is removed with its file rows. Example:
            ' releases 3 and 5 Retired and 7 Current for one component keep 5 and 7. Orphaned
            ' chunks are deleted 16 rows at a time, so one statement deletes at most 16 MiB of
            ' chunk data.
            Using cmd As New SqlCommand(
                "DECLARE @keep TABLE (ReleaseId int PRIMARY KEY); " &
                "INSERT INTO @keep SELECT ReleaseId FROM dbo.FileStoreReleases WHERE State = 'Current'; " &
                "INSERT INTO @keep SELECT MAX(ReleaseId) FROM dbo.FileStoreReleases WHERE State = 'Retired' GROUP BY Component; " &
                "DELETE f FROM dbo.FileStoreReleaseFiles f WHERE NOT EXISTS (SELECT 1 FROM @keep k WHERE k.ReleaseId = f.ReleaseId); " &
                "DELETE r FROM dbo.FileStoreReleases r WHERE NOT EXISTS (SELECT 1 FROM @keep k WHERE k.ReleaseId = r.ReleaseId); " &
                "DELETE b FROM dbo.FileStoreBlobs b WHERE NOT EXISTS (SELECT 1 FROM dbo.FileStoreReleaseFiles f WHERE f.Sha256 = b.Sha256); " &
                "WHILE 1 = 1 BEGIN " &
                "  DELETE TOP (16) ch FROM dbo.FileStoreChunks ch WHERE NOT EXISTS (SELECT 1 FROM dbo.FileStoreBlobs b WHERE b.Sha256 = ch.Sha256); " &
                "  IF @@ROWCOUNT = 0 BREAK; END", con)
                cmd.CommandTimeout = CommandTimeoutSeconds
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' When several components fail for the same reason, one line names them all; each
        ''' remaining result is logged once by outcome, and a failing log line is skipped without
        ''' stopping the others.
        ''' </summary>
        Private Shared Sub LogResults(results As List(Of ComponentResult), logCurrent As Boolean)
            ' when several components failed for the same reason, one
            ' line names them all
            Dim failed As List(Of ComponentResult) = results.Where(
                Function(x) x.Outcome = Outcomes.Failed).ToList()
            ' Example: A and B both Failed with "timeout", and C Failed with the not-tried text,
            ' give one line naming A, B and C with the reason "timeout", provided the first failed
            ' result carries that reason.
            If failed.Count > 1 AndAlso failed.All(Function(x) x.Detail = failed(0).Detail _
                                    OrElse x.Detail = "not tried: the connection was lost") Then
                Try
                    LogFailure("CLIENT_STORE_FAILED: " & String.Join(", ",
                        failed.Select(Function(x) x.Component & If(x.Version = "", "", " " & x.Version))) _
                        & " could not be stored for back-office PCs (" & failed(0).Detail _
                        & "). Back-office PCs keep the release they have; the service runs normally " &
                        "and tries again later.",
                        AppLogFields.Build("components", String.Join(",", failed.Select(Function(x) x.Component)),
                                           "outcome", "Failed", "uploaded", failed.Sum(Function(x) x.Uploaded).ToString()))
                Catch
                End Try
                ' Results already reported in the grouped line are removed so the loop below does
                ' not log them again.
                results = results.Except(failed).ToList()
            End If
            For Each r In results
                Try
                    ' Empty version texts and a zero release id become Nothing, so those fields
                    ' are left out.
                    Dim fields As String = AppLogFields.Build(
                        "component", r.Component,
                        "version", NullIfEmpty(r.Version),
                        "previous", NullIfEmpty(r.PreviousVersion),
                        "release_id", If(r.ReleaseId = 0, Nothing, r.ReleaseId.ToString()),
                        "files", r.Files.ToString(),
                        "uploaded", r.Uploaded.ToString(),
                        "uploaded_mb", (r.UploadedBytes / 1048576.0).ToString("0.0"),
                        "reused", r.Reused.ToString(),
                        "ms", CLng(r.Elapsed.TotalMilliseconds).ToString(),
                        "outcome", r.Outcome.ToString())
                    Select Case r.Outcome
                        Case Outcomes.Updated
                            Log(AppLogLevel.INFO, "CLIENT_STORE_UPDATED: " & r.Component & " " & r.Version _
                                & " is now the release back-office PCs repair and upgrade from" _
                                & If(r.PreviousVersion = "", "", " (was " & r.PreviousVersion & ")") _
                                & ": " & r.Files & " files, " & r.Uploaded & " uploaded (" _
                                & (r.UploadedBytes / 1048576.0).ToString("0.0") & " MB), " _
                                & r.Reused & " already stored." _
                                & If(r.Detail = "", "", " Note: " & r.Detail & "."), fields)
                        Case Outcomes.Current
                            ' Current and NothingToStore are logged only when logCurrent is set.
                            If logCurrent Then _
                                Log(AppLogLevel.INFO, "CLIENT_STORE_CURRENT: " & r.Component & " " & r.Version _
                                    & " is already the release back-office PCs repair and upgrade from; " _
                                    & "nothing to upload.", fields)
                        Case Outcomes.NothingToStore
                            If logCurrent Then _
                                Log(AppLogLevel.INFO, "CLIENT_STORE_NOTHING: " & r.Component _
                                    & " is not stored for back-office PCs: " & r.Detail _
                                    & " (a release built before file lists, or not installed on this server).", fields)
                        Case Outcomes.NoTable
                            ' logged only once
                            If Not _noTableLogged Then
                                _noTableLogged = True
                                Log(AppLogLevel.INFO, "CLIENT_STORE_NO_TABLE: this database has no client " &
                                    "file store yet (Deploy\Schema-Changes\2026-11-02_ClientFileStore.sql adds it), " &
                                    "so back-office PCs cannot repair themselves from this server. Everything " &
                                    "else runs normally.", fields)
                            End If
                        Case Outcomes.Busy
                            ' one line for the whole pass
                            If r Is results.First(Function(x) x.Outcome = Outcomes.Busy) Then
                                Log(AppLogLevel.INFO, "CLIENT_STORE_BUSY: another process is filling the " _
                                    & "client file store of this database; tried again later.", fields)
                            End If
                        Case Outcomes.FolderMismatch
                            LogFailure("CLIENT_STORE_FOLDER_MISMATCH: " & r.Component _
                                & " on this server does not match its own file list, so it was NOT given to back-office PCs " _
                                & "(an upgrade still copying, or a mixed folder): " & r.Detail & ". Back-office PCs keep the previous release" _
                                & If(r.PreviousVersion = "", "", " (" & r.PreviousVersion & ")") & ". Tried again later.", fields)
                        Case Else
                            LogFailure("CLIENT_STORE_FAILED: " & r.Component & If(r.Version = "", "", " " & r.Version) _
                                & " could not be stored for back-office PCs (" & r.Detail _
                                & "). Back-office PCs keep the previous release" _
                                & If(r.PreviousVersion = "", "", " (" & r.PreviousVersion & ")") _
                                & "; the service runs normally and tries again later.", fields)
                    End Select
                Catch
                End Try
            Next
        End Sub

        ''' <summary>
        ''' Every ERROR line about a component goes through here.
        ''' </summary>
        Private Shared Sub LogFailure(message As String, fields As String)
            Log(AppLogLevel.ERROR, message, fields)
        End Sub

        ''' <summary>
        ''' Name must match the list's component header and is written as the Component value of
        ''' release rows; Folder is the folder whose list and files are read.
        ''' </summary>
        Public Class Component
            Public Name As String
            Public Folder As String
        End Class

        ''' <summary>
        ''' One result per component per pass, filled in by RunOnce and StoreComponent and read by
        ''' LogResults.
        ''' </summary>
        Public Class ComponentResult
            Public Component As String = ""
            Public Outcome As Outcomes = Outcomes.Failed
            Public Version As String = ""
            Public PreviousVersion As String = ""
            Public ReleaseId As Integer
            Public Files As Integer
            Public Uploaded As Integer
            Public UploadedBytes As Long
            Public Reused As Integer
            Public Detail As String = ""
            Public Elapsed As TimeSpan
        End Class

        ''' <summary>
        ''' Sha256 is 64 lowercase hex characters; Length is -1 for a file missing when the list was
        ''' read, until StoreComponent measures it.
        ''' </summary>
        Public Class ListEntry
            Public RelPath As String
            Public Sha256 As String
            Public Length As Long
        End Class

        ''' <summary>
        ''' Text is the decoded list, ListSha256 its hash, Version and ListedComponent come from
        ''' header lines, and Entries holds the file lines in order.
        ''' </summary>
        Public Class ParsedList
            Public Text As String = ""
            Public ListSha256 As String = ""
            Public Version As String = ""
            Public ListedComponent As String = ""
            Public Entries As New List(Of ListEntry)

            ''' <summary>
            '''   Reads the SelteTo.files.sha256 of a folder (up to
            '''   format 1), with the length each listed file has on disk
            '''   at the moment, or -1 when it is missing. Returns Nothing
            '''   when the folder or the list does not exist.
            ''' </summary>
            Public Shared Function Read(folder As String) As ParsedList
                If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Return Nothing
                Dim listPath As String = Path.Combine(folder, "SelteTo.files.sha256")
                If Not File.Exists(listPath) Then Return Nothing
                Dim pl As New ParsedList
                Dim utf8 As New System.Text.UTF8Encoding(False)
                ' ListSha256 hashes the decoded text re-encoded as UTF-8; StoreComponent compares
                ' it with the ListSha256 of the current release.
                pl.Text = utf8.GetString(File.ReadAllBytes(listPath))
                Using sha As New SHA256CryptoServiceProvider()
                    pl.ListSha256 = Hex(sha.ComputeHash(utf8.GetBytes(pl.Text)))
                End Using
                ' Duplicate detection ignores case.
                Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                ' The trailing separator stops a sibling folder such as App2 from passing as
                ' inside App.
                Dim root As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
                ' Splitting on LF and then trimming accepts both LF and CRLF line endings.
                For Each raw In pl.Text.Split(New String() {vbLf}, StringSplitOptions.None)
                    Dim line As String = raw.Trim()
                    If line = "" Then Continue For
                    ' Lines starting with # are headers of the form "# name: value"; a header
                    ' without a colon is skipped.
                    If line.StartsWith("#") Then
                        Dim colon As Integer = line.IndexOf(":"c)
                        ' colon > 1 requires at least one character between # and the colon.
                        If colon > 1 Then
                            Dim nm As String = line.Substring(1, colon - 1).Trim().ToLowerInvariant()
                            Dim vl As String = line.Substring(colon + 1).Trim()
                            ' The first version and component headers win; later ones are ignored.
                            If nm = "version" AndAlso pl.Version = "" Then pl.Version = vl
                            If nm = "component" AndAlso pl.ListedComponent = "" Then pl.ListedComponent = vl
                            Dim fmt As Integer
                            ' A format header that is not a whole number, or that is above 1,
                            ' rejects the whole list.
                            If nm = "format" AndAlso (Not Integer.TryParse(vl, fmt) OrElse fmt > 1) Then _
                                Throw New IO.InvalidDataException("the list is format " & vl _
                                    & "; this service reads up to format " & CStr(1))
                        End If
                        Continue For
                    End If
                    ' A file line is 64 hash characters, then a space and an asterisk, then the
                    ' relative path, so the separator must start at index 64.
                    Dim sep As Integer = line.IndexOf(" *")
                    If sep <> 64 Then Throw New IO.InvalidDataException("not a file list line: " & line)
                    Dim rel As String = line.Substring(sep + 2)
                    ' The resolved path must stay under root, so a relative path that climbs out
                    ' of the folder rejects the list.
                    Dim full As String = Path.GetFullPath(Path.Combine(folder, rel))
                    If Not full.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then _
                        Throw New IO.InvalidDataException("a path outside the folder: " & rel)
                    If Not seen.Add(rel) Then Throw New IO.InvalidDataException("listed twice: " & rel)
                    ' -1 marks a listed file that is missing now; StoreComponent measures the file
                    ' again after the folder check.
                    Dim entryLength As Long = If(File.Exists(full), New FileInfo(full).Length, -1L)
                    pl.Entries.Add(New ListEntry With {
                        .RelPath = rel,
                        .Sha256 = line.Substring(0, 64).ToLowerInvariant(),
                        .Length = entryLength})
                Next
                ' A list with headers only is rejected.
                If pl.Entries.Count = 0 Then Throw New IO.InvalidDataException("the list names no files")
                Return pl
            End Function
        End Class

#End Region

#Region "Helpers"
        ''' <summary>
        ''' Any exception from the sink is dropped, so logging cannot end a pass or the worker.
        ''' </summary>
        Private Shared Sub Log(level As AppLogLevel, message As String, fields As String)
            Try
                LogSink?.Invoke(level, message, fields)
            Catch
            End Try
        End Sub

        Private Shared Function NullIfEmpty(s As String) As String
            If String.IsNullOrEmpty(s) Then Return Nothing
            Return s
        End Function

        ''' <summary>
        ''' A null version becomes an empty string, and longer text keeps its first 50 characters.
        ''' </summary>
        Private Shared Function Left50(s As String) As String
            s = If(s, "")
            Return If(s.Length <= 50, s, s.Substring(0, 50))
        End Function

        ''' <summary>
        ''' Two lowercase digits per byte, so a 32-byte SHA-256 gives the 64 characters that the
        ''' Char(64) parameters take.
        ''' </summary>
        Friend Shared Function Hex(bytes() As Byte) As String
            Dim sb As New System.Text.StringBuilder(bytes.Length * 2)
            For Each b In bytes
                sb.Append(b.ToString("x2"))
            Next
            Return sb.ToString()
        End Function
#End Region

    End Class

End Namespace
