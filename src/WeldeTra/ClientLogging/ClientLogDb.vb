Imports System.Data
Imports System.Data.SqlClient
Imports CR.Connections
Imports NMPApp
Imports SQLLib.Serv

Namespace ClientLogging

    ''' <summary>
    ''' The SQL plumbing for the client-log subsystem: connections, the central
    ''' settings table, the per-program status/contact table, and the chunk log.
    ''' </summary>
    Public NotInheritable Class ClientLogDb

        ' Defaults the client uses when the central row has NULLs/gaps.
        Public Const DefaultSendLogs As Boolean = False
        Public Const DefaultFullLogging As Boolean = False
        Public Const DefaultUploadMinutes As Integer = 5
        Public Const DefaultDailyCapMB As Integer = 20
        ' The default ("what every PC gets") row's MachineName.
        Public Const DefaultRow As String = "*"
        Public Const TimeoutSeconds As Integer = 15

        ''' <summary>
        ''' TEST HOOK: when set, every component's SQL runs against this throw-away
        ''' database instead of the live ValraNia database. It is empty in production.
        ''' </summary>
        Public Shared Property TestConnectionString As String

        ''' <summary>
        ''' Everything here is Shared, so the class is never instantiated.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function Open(appName As String) As SqlConnection
            Dim cs As String
            If Not String.IsNullOrEmpty(TestConnectionString) Then
                cs = TestConnectionString
            Else
                Dim holder As New SQLConnectStringHolder()
                holder.Init(DirectCast(AmRegistry.DataBaseSettings.Inst, IConnectionData))
                cs = holder.ConnectionString
            End If
            ' Every connection carries the 15-second connect timeout and the caller's application
            ' name, which makes these sessions identifiable on the server.
            Dim con = New SqlConnection(cs & ";Connect Timeout=" & CStr(TimeoutSeconds) & ";Application Name=" & appName)
            con.Open()
            ' Defence in depth: a test run must never write outside the scratch
            ' throw-away database, so prove which database we are actually in before any
            ' caller runs a statement.
            If Not String.IsNullOrEmpty(TestConnectionString) Then AssertScratch(con)
            Return con
        End Function

        ' Refuses to let a test write outside the scratch database. Only ever runs under
        ' the test hook, so it costs nothing in production.
        Private Shared Sub AssertScratch(con As SqlConnection)
            ' The catalog is read from the test string itself, not from the open connection, so it
            ' can be compared with what DB_NAME() reports.
            Dim named As String = New SqlConnectionStringBuilder(TestConnectionString).InitialCatalog
            Dim actual As String
            Using cmd = New SqlCommand("SELECT DB_NAME()", con)
                actual = CStr(cmd.ExecuteScalar())
            End Using
            ' Two checks must both pass. The named catalog must carry the NMTest_ prefix, and the
            ' database the server actually put us in must be that same catalog. A catalog that
            ' differs from the one named is refused as well as a name without the prefix.
            If String.IsNullOrEmpty(named) OrElse Not named.StartsWith("NMTest_", StringComparison.OrdinalIgnoreCase) _
               OrElse Not String.Equals(actual, named, StringComparison.OrdinalIgnoreCase) Then
                ' Close before throwing so the caller never holds an open connection to a database
                ' that was refused.
                con.Close()
                Throw New InvalidOperationException("TEST GUARD: the test connection is in database '" & actual &
                                                    "', not the scratch NMTest_ database it names ('" & named & "'); refused.")
            End If
        End Sub

        ' A plain-language name for the central database this writes to, for the
        ' settings page's connection notice. Any failure falls back to a generic phrasing.
        Public Shared Function DescribeTarget() As String
            ' Any failure in building or describing the connection string falls through to the
            ' generic text, so the settings page never fails on this notice.
            Try
                If Not String.IsNullOrEmpty(TestConnectionString) Then
                    Return SQLConnectStringHolder.DescribeConnection(TestConnectionString) & " (test)"
                End If
                Dim holder As New SQLConnectStringHolder()
                holder.Init(DirectCast(AmRegistry.DataBaseSettings.Inst, IConnectionData))
                Return SQLConnectStringHolder.DescribeConnection(holder.ConnectionString)
            Catch
                Return "(the ValraNia database)"
            End Try
        End Function

        ' ---- back-compat with a pre-8.0.24 central database ----

        ' SQL error 208 = a missing object (the table or a view is not there yet).
        ' A database not yet upgraded to this version simply lacks the new objects.
        Public Shared Function IsMissingTable(ex As Exception) As Boolean
            Dim sql As SqlException = TryCast(ex, SqlException)
            ' Any other exception type, or any other SQL error number, is reported as not missing.
            Return sql IsNot Nothing AndAlso sql.Number = 208
        End Function

        ' ---- central settings: the base row ('*') plus one machine's overrides ----

        Public Class Settings
            Public SendLogs As Boolean = DefaultSendLogs
            Public FullLogging As Boolean = DefaultFullLogging
            Public FullLoggingUntil As Date?
            Public UploadMinutes As Integer = DefaultUploadMinutes
            Public DailyCapMB As Integer = DefaultDailyCapMB
            Public ServerNow As Date         ' the server's clock, the single time axis
            Public FullFrom As String = "built-in"   ' where the effective full value is from
            Public SendFrom As String = "built-in"   ' where the effective send value is from
            Public ServerMachine As String = ""      ' the server's own machine name

            Public Function Describe() As String
                Return "send " & If(SendLogs, "on", "off") & " (" & SendFrom & "), full logging " &
                       If(FullLogging, "on" & If(FullLoggingUntil.HasValue,
                                                 " until " & FullLoggingUntil.Value.ToString("yyyy-MM-dd HH:mm"),
                                                 ""), "off") & " (" & FullFrom & "), every " & CStr(UploadMinutes) &
                       " min, cap " & CStr(DailyCapMB) & " MB a day"
            End Function

            ''' <summary>
            ''' Only the five configurable values are compared. ServerNow, the "from" labels and the
            ''' server name are ignored, so two reads taken at different times still compare equal.
            ''' </summary>
            Public Function SameAs(o As Settings) As Boolean
                Return o IsNot Nothing AndAlso o.SendLogs = SendLogs AndAlso o.FullLogging = FullLogging AndAlso
                       Nullable.Equals(o.FullLoggingUntil, FullLoggingUntil) AndAlso o.UploadMinutes = UploadMinutes AndAlso
                       o.DailyCapMB = DailyCapMB
            End Function
        End Class

        ''' <summary>
        ''' Reads the central settings for one machine, from BOTH rows at once, and
        ''' resolves them: for each value, a value set on the machine's own row wins,
        ''' else the site-wide default row, else the built-in. A FullLoggingUntil that
        ''' is already past (server clock) switches full logging off on its own.
        ''' </summary>
        Public Shared Function ReadSettings(con As SqlConnection, machine As String) As Settings
            Dim s As New Settings
            Dim machineRow As Object() = Nothing
            Dim defaultRow As Object() = Nothing
            Using cmd = New SqlCommand("SELECT MachineName, SendLogs, FullLogging, FullLoggingUntil, UploadMinutes, DailyCapMB, " &
                                       "GETDATE(), CAST(SERVERPROPERTY('MachineName') AS nvarchar(128)) " &
                                       "FROM dbo.ClientLogSettings WHERE MachineName IN (@def, @m)", con)
                cmd.CommandTimeout = TimeoutSeconds
                cmd.Parameters.Add("@def", SqlDbType.NVarChar, 128).Value = ClientLogDb.DefaultRow
                cmd.Parameters.Add("@m", SqlDbType.NVarChar, 128).Value = machine
                Using dr = cmd.ExecuteReader()
                    While dr.Read()
                        ' Eight slots for the eight selected columns. Indices 1 to 5 are the
                        ' settings, 6 is the server clock and 7 is the server's name, which is
                        ' what pick() and the reads below rely on.
                        Dim vals(7) As Object
                        dr.GetValues(vals)
                        ' Ordinal match on the default row's name. Any other returned row is the
                        ' machine's. If machine is itself "*", both parameters match the same row,
                        ' and it counts as the default.
                        If String.Equals(CStr(vals(0)), ClientLogDb.DefaultRow, StringComparison.Ordinal) Then
                            defaultRow = vals
                        Else
                            machineRow = vals
                        End If
                    End While
                End Using
            End Using

            ' The server's clock and its own name, from whichever row we read (or one more
            ' cheap query when neither row exists), go into the settings record so the
            ' settings page can put the one time against every last-seen, and show which
            ' machine is holding the central connection.
            Dim any = If(machineRow, defaultRow)
            If any IsNot Nothing Then
                s.ServerNow = CDate(any(6))
                s.ServerMachine = If(IsDBNull(any(7)), "", CStr(any(7)))
            Else
                Using cmd = New SqlCommand("SELECT GETDATE(), CAST(SERVERPROPERTY('MachineName') AS nvarchar(128))", con)
                    cmd.CommandTimeout = TimeoutSeconds
                    Using dr = cmd.ExecuteReader()
                        ' A SELECT without FROM always returns exactly one row, so Read() is not
                        ' checked.
                        dr.Read()
                        s.ServerNow = dr.GetDateTime(0)
                        s.ServerMachine = If(dr.IsDBNull(1), "", dr.GetString(1))
                    End Using
                End Using
            End If

            Dim pick As Func(Of Integer, Object) = Function(i As Integer) As Object
                                                       ' A NULL column on the machine row falls through to
                                                       ' the default row. Nothing from pick leaves the
                                                       ' built-in field default untouched.
                                                       If machineRow IsNot Nothing AndAlso Not IsDBNull(machineRow(i)) Then Return machineRow(i)
                                                       If defaultRow IsNot Nothing AndAlso Not IsDBNull(defaultRow(i)) Then Return defaultRow(i)
                                                       Return Nothing
                                                   End Function
            Dim v As Object = pick(1) : If v IsNot Nothing Then s.SendLogs = CBool(v)
            ' Where the send value is from: the row the SendLogs value itself came from.
            s.SendFrom = If(machineRow IsNot Nothing AndAlso Not IsDBNull(machineRow(1)), "this PC",
                          If(defaultRow IsNot Nothing AndAlso Not IsDBNull(defaultRow(1)), "the site default", "built-in"))
            ' Zero or negative values from the table are raised to 1, so the interval and the cap
            ' are never below one.
            v = pick(4) : If v IsNot Nothing Then s.UploadMinutes = Math.Max(1, CInt(v))
            v = pick(5) : If v IsNot Nothing Then s.DailyCapMB = Math.Max(1, CInt(v))
            ' FullLogging and its FullLoggingUntil resolve together - the until of the row
            ' the full value is actually from, not the other one's.
            Dim fl = If(machineRow IsNot Nothing AndAlso Not IsDBNull(machineRow(2)), machineRow,
                      If(defaultRow IsNot Nothing AndAlso Not IsDBNull(defaultRow(2)), defaultRow, Nothing))
            If fl IsNot Nothing Then
                s.FullLogging = CBool(fl(2))
                ' A NULL until means full logging has no end while on.
                s.FullLoggingUntil = If(IsDBNull(fl(3)), CType(Nothing, Date?), CDate(fl(3)))
                s.FullFrom = If(fl Is machineRow, "this PC", "the site default")
                ' An until that is already past switches full logging off on its own.
                If s.FullLogging AndAlso s.FullLoggingUntil.HasValue AndAlso
                   s.FullLoggingUntil.Value <= s.ServerNow Then s.FullLogging = False
            End If
            Return s
        End Function

        ' ---- the status / contact row ----

        Private Shared Function ServerNow(con As SqlConnection) As Date
            Using cmd = New SqlCommand("SELECT GETDATE()", con)
                cmd.CommandTimeout = TimeoutSeconds
                Return CDate(cmd.ExecuteScalar())
            End Using
        End Function

        ' Writes one program's status row (the contact). The upload fields
        ' (LastSentAt / SentTodayBytes / SentDay) are written only when given, so a
        ' call without them never overwrites what an earlier upload recorded.
        Public Shared Sub UpsertStatus(con As SqlConnection, machine As String, program As String,
                                       version As String, windowsUser As String, settingsRead As Boolean,
                                       fullOn As Boolean, lastError As String, lastSentAt As Date?,
                                       sentTodayBytes As Long, sentDay As Date?)
            Using cmd = New SqlCommand("UPDATE dbo.ClientLogStatus SET Version = @v, WindowsUser = @u, " &
                                       "FullLoggingOn = @f, LastError = @e, " &
                                       "  SettingsReadAt = CASE WHEN @sr = 1 THEN GETDATE() ELSE SettingsReadAt END, " &
                                       "  LastSentAt = ISNULL(@ls, LastSentAt), " &
                                       "  SentTodayBytes = CASE WHEN @sd IS NULL THEN SentTodayBytes ELSE @sb END, SentDay = ISNULL(@sd, SentDay) " &
                                       "WHERE MachineName = @m AND Program = @p; " &
                                       "IF @@ROWCOUNT = 0 INSERT INTO dbo.ClientLogStatus " &
                                       "(MachineName, Program, Version, WindowsUser, SettingsReadAt, LastSentAt, SentTodayBytes, SentDay, FullLoggingOn, LastError) " &
                                       "  VALUES (@m, @p, @v, @u, CASE WHEN @sr = 1 THEN GETDATE() END, @ls, CASE WHEN @sd IS NULL THEN NULL ELSE @sb END, @sd, @f, @e);", con)
                cmd.CommandTimeout = TimeoutSeconds
                cmd.Parameters.Add("@m", SqlDbType.NVarChar, 128).Value = machine
                cmd.Parameters.Add("@p", SqlDbType.NVarChar, 64).Value = program
                ' Values are trimmed to the parameter sizes, so an over-long version, user or
                ' error is cut rather than sent whole.
                cmd.Parameters.Add("@v", SqlDbType.NVarChar, 50).Value = Cut(version, 50)
                cmd.Parameters.Add("@u", SqlDbType.NVarChar, 128).Value = Cut(windowsUser, 128)
                cmd.Parameters.Add("@sr", SqlDbType.Bit).Value = settingsRead
                cmd.Parameters.Add("@f", SqlDbType.Bit).Value = fullOn
                ' An empty or missing error is stored as NULL, so a clean run clears the previous
                ' error.
                cmd.Parameters.Add("@e", SqlDbType.NVarChar, 400).Value =
                    If(String.IsNullOrEmpty(lastError), DirectCast(DBNull.Value, Object), DirectCast(Cut(lastError, 400), Object))
                cmd.Parameters.Add("@ls", SqlDbType.DateTime).Value = If(lastSentAt.HasValue, lastSentAt.Value, DirectCast(DBNull.Value, Object))
                cmd.Parameters.Add("@sb", SqlDbType.BigInt).Value = sentTodayBytes
                cmd.Parameters.Add("@sd", SqlDbType.Date).Value = If(sentDay.HasValue, DirectCast(sentDay.Value.Date, Object), DirectCast(DBNull.Value, Object))
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As SqlException When ex.Number = 2627 OrElse ex.Number = 2601
                    ' A duplicate-key error here means another caller inserted this machine and
                    ' program between our UPDATE and INSERT. Running the whole batch again now
                    ' takes the UPDATE branch, so the second run writes onto that row instead of
                    ' failing.
                    cmd.ExecuteNonQuery()
                End Try
            End Using
        End Sub

        ' ---- the chunk log ----

        Public Shared Sub InsertChunk(con As SqlConnection, machine As String, program As String,
                                      fileName As String, offset As Long, rawLength As Integer, gz As Byte())
            Using cmd = New SqlCommand("INSERT INTO dbo.ClientLogChunks (MachineName, Program, FileName, FileOffset, RawLength, Data) " &
                                       "VALUES (@m, @p, @f, @o, @r, @d)", con)
                ' This timeout is longer than TimeoutSeconds because a chunk carries a
                ' varbinary(max) payload.
                cmd.CommandTimeout = 60
                cmd.Parameters.Add("@m", SqlDbType.NVarChar, 128).Value = machine
                cmd.Parameters.Add("@p", SqlDbType.NVarChar, 64).Value = program
                cmd.Parameters.Add("@f", SqlDbType.NVarChar, 260).Value = fileName
                cmd.Parameters.Add("@o", SqlDbType.BigInt).Value = offset
                cmd.Parameters.Add("@r", SqlDbType.Int).Value = rawLength
                ' A size of -1 maps to varbinary(max).
                cmd.Parameters.Add("@d", SqlDbType.VarBinary, -1).Value = gz
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ' ---- the settings page reads ----

        ''' <summary>
        ''' One row per known machine (a union, so a PC that only reached the status
        ''' table - no settings row, never yet uploaded - still shows): settings, the
        ''' raw contact times against the server's time, the last user, today's
        ''' uploaded bytes, the program count, the machine's last error, whether it is
        ''' the machine holding the central connection, and the "seen by" line. The
        ''' default row leads, the rest alphabetical.
        ''' </summary>
        Public Shared Function ReadScreen(con As SqlConnection) As DataTable
            Dim t As New DataTable()
            Using cmd = New SqlCommand("SELECT m.MachineName, s.SendLogs, s.FullLogging, s.FullLoggingUntil, s.ChangedBy, s.ChangedAt, " &
                                       "  (SELECT MAX(x.SettingsReadAt) FROM dbo.ClientLogStatus x WHERE x.MachineName = m.MachineName) AS LastSeen, " &
                                       "  (SELECT TOP 1 x.WindowsUser FROM dbo.ClientLogStatus x WHERE x.MachineName = m.MachineName AND x.SettingsReadAt IS NOT NULL " &
                                       "     AND x.WindowsUser IS NOT NULL AND x.WindowsUser <> '' ORDER BY x.SettingsReadAt DESC) AS LastUser, " &
                                       "  GETDATE() AS ServerNow, " &
                                       "  (SELECT MAX(x.LastSentAt) FROM dbo.ClientLogStatus x WHERE x.MachineName = m.MachineName) AS LastSent, " &
                                       "  (SELECT MAX(x.LastWrittenAt) FROM dbo.ClientLogStatus x WHERE x.MachineName = m.MachineName) AS LastWritten, " &
                                       "  (SELECT SUM(CASE WHEN x.SentDay = CAST(GETDATE() AS date) THEN x.SentTodayBytes ELSE 0 END) FROM dbo.ClientLogStatus x WHERE x.MachineName = m.MachineName) AS TodayBytes, " &
                                       "  (SELECT COUNT(*) FROM dbo.ClientLogStatus x WHERE x.MachineName = m.MachineName) AS Programs, " &
                                       "  (SELECT TOP 1 x.LastError FROM dbo.ClientLogStatus x WHERE x.MachineName = m.MachineName AND x.LastError IS NOT NULL ORDER BY x.SettingsReadAt DESC) AS LastError, " &
                                       "  CASE WHEN m.MachineName = CAST(SERVERPROPERTY('MachineName') AS nvarchar(128)) THEN 1 ELSE 0 END AS IsServer " &
                                       "FROM (SELECT @def AS MachineName " &
                                       "      UNION SELECT CAST(ComputerName AS nvarchar(128)) FROM dbo.SUpdateClients WHERE ComputerName IS NOT NULL AND LTRIM(RTRIM(ComputerName)) <> '' " &
                                       "      UNION SELECT MachineName FROM dbo.ClientLogStatus " &
                                       "      UNION SELECT MachineName FROM dbo.ClientLogSettings) m " &
                                       "LEFT JOIN dbo.ClientLogSettings s ON s.MachineName = m.MachineName " &
                                       "ORDER BY CASE WHEN m.MachineName = @def THEN 0 ELSE 1 END, m.MachineName", con)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@def", SqlDbType.NVarChar, 128).Value = DefaultRow
                Using da = New SqlDataAdapter(cmd)
                    da.Fill(t)
                End Using
            End Using
            ' "Seen by" is, per machine, the programs seen there, each with its version
            ' and the last time that PC ran it. The list is built in SQL order (newest
            ' first within a machine).
            Dim seen As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            ' The union always yields the default row, so this holds for any successful read.
            ' GETDATE() is a runtime constant within one query, so the first row's value is every
            ' row's value.
            If t.Rows.Count > 0 Then
                ' Every contact is stamped against the server's now, the very value the
                ' last-seen column displays against - never one clock against another.
                Dim now As Date = CDate(t.Rows(0)("ServerNow"))
                Using cmd = New SqlCommand("SELECT MachineName, Program, Version, SettingsReadAt " &
                                           "FROM dbo.ClientLogStatus " &
                                           "ORDER BY MachineName, CASE WHEN SettingsReadAt IS NULL THEN 1 ELSE 0 END, SettingsReadAt DESC, Program", con)
                    cmd.CommandTimeout = 30
                    Using dr = cmd.ExecuteReader()
                        While dr.Read()
                            Dim mName As String = dr.GetString(0)
                            Dim prog As String = dr.GetString(1)
                            Dim ver As String = If(dr.IsDBNull(2), "", dr.GetString(2))
                            Dim at As Date? = If(dr.IsDBNull(3), CType(Nothing, Date?), dr.GetDateTime(3))
                            ' "Client 8.0.24 17/05 09:14": the program, its version and
                            ' the last time that PC ran it, in one line.
                            Dim desc = DescribeProgramSeen(prog, ver, at, now)
                            Dim lst As List(Of String) = Nothing
                            If Not seen.TryGetValue(mName, lst) Then
                                lst = New List(Of String)()
                                seen(mName) = lst
                            End If
                            lst.Add(desc)
                        End While
                    End Using
                End Using
            End If

            t.Columns.Add("SeenBy", GetType(String))
            For Each r As DataRow In t.Rows
                Dim lst As List(Of String) = Nothing
                ' Machines with no status rows, such as the default row or a PC known only from
                ' SUpdateClients, get an empty string rather than DBNull.
                r("SeenBy") = If(seen.TryGetValue(CStr(r("MachineName")), lst), String.Join("; ", lst), "")
            Next
            Return t
        End Function

        ''' <summary>
        ''' The "last seen" text for one machine: the exact time followed by a calm
        ''' age, e.g. "13/07 09:14 (47 min ago)". A machine with programs but no
        ''' recorded contact says so; one with nothing at all is probably running an
        ''' older client. The default row, which is no machine, shows nothing.
        ''' </summary>
        Public Shared Function DescribeLastSeen(lastSeen As Date?, serverNow As Date, programs As Integer, Optional isDefaultRow As Boolean = False) As String
            If isDefaultRow Then Return ""
            If lastSeen.HasValue Then
                Return SeenStamp(lastSeen.Value, serverNow) & " (" & DescribeAge(serverNow - lastSeen.Value) & ")"
            End If
            If programs > 0 Then Return "no contact recorded"
            Return "never (client older than 8.0.24?)"
        End Function

        ' A local point in time, compact - the day and time, and the year only when
        ' it is not this year. Invariant, so it reads the same on any machine.
        Public Shared Function SeenStamp(at As Date, serverNow As Date) As String
            ' The year is compared with the server's year, not the local one. A stamp from an
            ' earlier year gets the long format.
            Return at.ToString(If(at.Year = serverNow.Year, "dd/MM HH:mm", "dd/MM/yyyy HH:mm"), System.Globalization.CultureInfo.InvariantCulture)
        End Function

        ' A calm age, rounded down: just now / N min ago / N h ago / N days
        ' ago ("2 h ago", not "1:20:00").
        Public Shared Function DescribeAge(age As TimeSpan) As String
            ' A negative age, from a stamp ahead of the server's clock, also falls here and reads
            ' "just now".
            If age.TotalMinutes < 1 Then Return "just now"
            If age.TotalMinutes < 60 Then Return CInt(Math.Floor(age.TotalMinutes)) & " min ago"
            ' Hours are used up to 48 so that yesterday reads as hours. For example, 47.9 hours
            ' gives "47 h ago", while exactly 48 hours gives "2 days ago".
            If age.TotalHours < 48 Then Return CInt(Math.Floor(age.TotalHours)) & " h ago"
            Return CInt(Math.Floor(age.TotalDays)) & " days ago"
        End Function

        ' One program seen on a machine: short name, its version (when known) and
        ' the last time that PC ran it - what was not recorded is said, never guessed.
        Public Shared Function DescribeProgramSeen(program As String, version As String, seenAt As Date?, serverNow As Date) As String
            Dim s = ShortProgram(program)
            If Not String.IsNullOrEmpty(version) Then s &= " " & version
            Return s & " " & If(seenAt.HasValue, SeenStamp(seenAt.Value, serverNow), "(no contact recorded)")
        End Function

        ' The screen names a known program short; an unknown name stays as given.
        Public Shared Function ShortProgram(program As String) As String
            ' A Nothing program name comes back as an empty string.
            Select Case If(program, "")
                Case "SelteTo Client" : Return "Client"
                Case "SelteTo" : Return "Back office"
                Case "SelteTo Client Launcher" : Return "Launcher"
                Case Else : Return If(program, "")
            End Select
        End Function

        ''' <summary>
        ''' Saves one machine's settings row (the base row, or one machine's
        ''' overrides). Returns the stored full-logging-until: when full logging is
        ''' turned on without one, a week from the server's now; Nothing when none.
        ''' </summary>
        Public Shared Function SaveRow(con As SqlConnection, machine As String,
                                       send As Boolean?, full As Boolean?, untilAt As Date?,
                                       changedBy As String) As Date?
            Using cmd = New SqlCommand("DECLARE @until datetime; " &
                                       "SET @until = CASE WHEN @f = 1 THEN ISNULL(@u, DATEADD(day, 7, GETDATE())) ELSE @u END; " &
                                       "UPDATE dbo.ClientLogSettings SET SendLogs = @s, FullLogging = @f, FullLoggingUntil = @until, " &
                                       "ChangedBy = @by, ChangedAt = GETDATE() WHERE MachineName = @m; " &
                                       "IF @@ROWCOUNT = 0 INSERT INTO dbo.ClientLogSettings (MachineName, SendLogs, FullLogging, FullLoggingUntil, ChangedBy, ChangedAt) " &
                                       "  VALUES (@m, @s, @f, @until, @by, GETDATE()); " &
                                       "SELECT @until;", con)
                cmd.CommandTimeout = TimeoutSeconds
                cmd.Parameters.Add("@m", SqlDbType.NVarChar, 128).Value = machine
                ' A Nothing here stores NULL, which ReadSettings treats as "not set on this row".
                ' A machine row saved with Nothing therefore inherits that value from the site
                ' default.
                cmd.Parameters.Add("@s", SqlDbType.Bit).Value = If(send.HasValue, DirectCast(send.Value, Object), DirectCast(DBNull.Value, Object))
                cmd.Parameters.Add("@f", SqlDbType.Bit).Value = If(full.HasValue, DirectCast(full.Value, Object), DirectCast(DBNull.Value, Object))
                cmd.Parameters.Add("@u", SqlDbType.DateTime).Value = If(untilAt.HasValue, DirectCast(untilAt.Value, Object), DirectCast(DBNull.Value, Object))
                cmd.Parameters.Add("@by", SqlDbType.NVarChar, 128).Value = Cut(changedBy, 128)
                Dim res As Object = cmd.ExecuteScalar()
                ' A NULL until comes back as DBNull and is returned as Nothing.
                Return If(res IsNot Nothing AndAlso Not IsDBNull(res), CType(CDate(res), Date?), CType(Nothing, Date?))
            End Using
        End Function

        Private Shared Function Cut(s As String, n As Integer) As String
            ' Nothing is treated as an empty string, so callers may pass Nothing.
            s = If(s, "")
            Return If(s.Length <= n, s, s.Substring(0, n))
        End Function

    End Class

End Namespace
