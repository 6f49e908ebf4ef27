Imports WeldeTra.Health

Namespace ClientLogging

    ''' <summary>
    ''' What one PC last said its client, its launcher and its back office are.
    ''' Read from the <c>ClientLogStatus</c> that each PC reports and from the
    ''' launcher's <c>SUpdateClients</c> rows. The server's own version of each
    ''' comes from <c>FileStoreReleases</c>, or else from the server copies
    ''' recorded in <c>SUpdateClients</c>.
    ''' </summary>
    Public NotInheritable Class ClientVersions

        '' The names the launcher records in SUpdateClients for the client and
        '' for itself.
        Public Const ClientAtStartAppType As String = "SelteTo Client"
        Public Const LauncherAppType As String = "SelteTo Client Launcher"
        '' What the launcher records when it starts the client exe or the back
        '' office exe.
        Public Const ClientExeAppType As String = "SelteTo Client exe"
        Public Const BackOfficeExeAppType As String = "SelteTo Server exe"

        '' What the server's own updater records for its copy of the client and
        '' of the back office.
        Public Const ServerClientCopyAppType As String = "SelteTo Client (server copy)"
        Public Const ServerBackOfficeCopyAppType As String = "SelteTo Server (server copy)"

        '' The software whose version this is.
        Public Enum Kind
            Client
            BackOffice
            Launcher
        End Enum

        '' Where the word came from, most reliable first: a lower value wins a tie
        '' in Better.
        Public Enum Source
            Running
            AtStart
            StartedByLauncher
        End Enum

        '' A version as recorded, with when it was recorded and where the word came
        '' from. The newest stamp wins, the more reliable source only when recorded
        '' at the very same time. A stamped version always beats one that has none.
        Public Class Seen
            Public Version As String = ""
            Public At As DateTime?
            Public From As Source
        End Class

        '' One read of the server: what each PC last reported and what the server
        '' itself holds for each kind.
        Public Class Snapshot
            '' Keyed by machine name, compared without attention to case.
            Public ReadOnly Pcs As _
                New Dictionary(Of String, Dictionary(Of Kind, Seen)) _
                (StringComparer.OrdinalIgnoreCase)

            '' The version the server holds for each kind.
            Public ReadOnly ServerHas As New Dictionary(Of Kind, String)

            '' The server's own time when it was read, for comparison.
            Public ServerNow As DateTime = Date.Now

            '' The reading kept for a machine and one kind, or Nothing.
            Public Function Find(ByVal machine As String, ByVal k As Kind) As Seen
                Dim pc As Dictionary(Of Kind, Seen) = Nothing
                Dim found As Seen = Nothing
                ' TryGetValue throws on a Nothing key, hence the guard. Find does not trim, so
                ' pass the name trimmed as Add stored it.
                If machine IsNot Nothing AndAlso Pcs.TryGetValue(machine, pc) AndAlso pc.TryGetValue(k, found) Then Return found
                Return Nothing
            End Function

            '' The server's version of this kind, or "" when it is not known.
            Public Function ServerVersion(ByVal k As Kind) As String
                Dim v As String = Nothing
                If ServerHas.TryGetValue(k, v) Then Return v
                Return ""
            End Function

            '' Keeps the better of the reading already held for this PC and kind
            '' and the new one.
            Public Sub Add(ByVal machine As String, ByVal k As Kind, ByVal candidate As Seen)
                If String.IsNullOrWhiteSpace(machine) OrElse candidate Is Nothing _
                   OrElse String.IsNullOrWhiteSpace(candidate.Version) Then Return
                ' Trimming makes " PC1" and "PC1" share one entry. Together with the ignore-case
                ' comparer, "pc1" shares it too.
                machine = machine.Trim()
                Dim pc As Dictionary(Of Kind, Seen) = Nothing
                If Not Pcs.TryGetValue(machine, pc) Then
                    pc = New Dictionary(Of Kind, Seen)
                    Pcs(machine) = pc
                End If
                Dim current As Seen = Nothing
                pc.TryGetValue(k, current)
                ' A first reading is stored as is, because Better returns the candidate when
                ' nothing is held yet.
                pc(k) = Better(current, candidate)
            End Sub
        End Class

        Private Sub New()
        End Sub

        '' Maps the name a PC reports for a program to what it is; Nothing tells
        '' the caller to skip the row.
        Public Shared Function KindOfProgram(ByVal program As String) As Kind?
            ' A null name is treated as empty, and surrounding spaces are ignored before the
            ' match.
            Select Case (If(program, "")).Trim()
                Case ClientAtStartAppType
                    Return Kind.Client
                ' The back office reports under the bare product name, while the file store calls
                ' it "SelteTo Server" in StoreComponent.
                Case "SelteTo"
                    Return Kind.BackOffice
                Case LauncherAppType
                    Return Kind.Launcher
                Case Else
                    Return Nothing
            End Select
        End Function

        '' Reads the version each PC last recorded and the version the server holds
        '' for each of the three, and returns all of it.
        Public Shared Function Read(ByVal con As SqlClient.SqlConnection) As Snapshot
            Dim snap As New Snapshot()
            Using cmd1 As New SqlClient.SqlCommand("SELECT GETDATE()", con)
                cmd1.CommandTimeout = 15
                ' Ages are measured against the database clock rather than this machine's, so a
                ' skewed local clock does not distort them.
                snap.ServerNow = CDate(cmd1.ExecuteScalar())
            End Using
            '' Each PC's own report of a running program.
            Using cmd2 As New SqlClient.SqlCommand( _
                "IF OBJECT_ID('dbo.ClientLogStatus') IS NOT NULL " & _
                "  SELECT MachineName, Program, Version, SettingsReadAt FROM dbo.ClientLogStatus " & _
                "WHERE Version IS NOT NULL AND Version <> ''", con)
                cmd2.CommandTimeout = 15
                Using r As SqlClient.SqlDataReader = cmd2.ExecuteReader()
                    '' Without the table the batch returns no result set.
                    While r.FieldCount > 0 AndAlso r.Read()
                        ' A null program name becomes "", which KindOfProgram rejects, so the row
                        ' is skipped.
                        Dim k As Kind? = KindOfProgram(If(r.IsDBNull(1), "", r.GetString(1)))
                        If k.HasValue Then
                            ' The WHERE clause drops null and empty versions, so GetString(2)
                            ' never meets DBNull here. A null machine name becomes "", which Add
                            ' drops.
                            snap.Add(If(r.IsDBNull(0), "", r.GetString(0)), k.Value, _
                                 New Seen() With {.Version = r.GetString(2).Trim(), _
                                                  .At = If(r.IsDBNull(3), CType(Nothing, DateTime?), r.GetDateTime(3)), _
                                                  .From = Source.Running})
                        End If
                    End While
                End Using
            End Using
            '' What the launcher recorded about itself, the client and the exes it
            '' started.
            Using cmd3 As New SqlClient.SqlCommand( _
                "SELECT ComputerName, AppType, LastUpdateVersion, LastUpdateDate " & _
                "FROM dbo.SUpdateClients " & _
                "WHERE AppType IN (@c, @l, @ce, @be) " & _
                "AND LastUpdateVersion IS NOT NULL AND LastUpdateVersion <> ''", con)
                cmd3.CommandTimeout = 15
                cmd3.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = ClientAtStartAppType
                cmd3.Parameters.Add("@l", SqlDbType.VarChar, 50).Value = LauncherAppType
                cmd3.Parameters.Add("@ce", SqlDbType.VarChar, 50).Value = ClientExeAppType
                cmd3.Parameters.Add("@be", SqlDbType.VarChar, 50).Value = BackOfficeExeAppType
                Using r As SqlClient.SqlDataReader = cmd3.ExecuteReader()
                    While r.Read()
                        Dim k As Kind
                        Dim from As Source
                        ' Two app types feed Kind.Client with different sources, and Add keeps
                        ' whichever is better.
                        Select Case If(r.IsDBNull(1), "", r.GetString(1))
                            Case ClientAtStartAppType
                                k = Kind.Client : from = Source.AtStart
                            Case LauncherAppType
                                k = Kind.Launcher : from = Source.AtStart
                            Case ClientExeAppType
                                k = Kind.Client : from = Source.StartedByLauncher
                            Case BackOfficeExeAppType
                                k = Kind.BackOffice : from = Source.StartedByLauncher
                            Case Else
                                ' The IN filter already limits the names, so this only guards
                                ' against a name the mapping does not know.
                                Continue While
                        End Select
                        snap.Add(If(r.IsDBNull(0), "", r.GetString(0)), k, _
                                 New Seen() With {.Version = r.GetString(2).Trim(), _
                                                  .At = If(r.IsDBNull(3), CType(Nothing, DateTime?), r.GetDateTime(3)), _
                                                  .From = from})
                    End While
                End Using
            End Using
            '' The current release of each component in the file store, the one
            '' with the highest id.
            Using cmd4 As New SqlClient.SqlCommand( _
                "IF OBJECT_ID('dbo.FileStoreReleases') IS NOT NULL " & _
                "  SELECT r.Component, r.Version FROM dbo.FileStoreReleases r " & _
                "WHERE r.State = 'Current' AND r.ReleaseId = " & _
                "    (SELECT MAX(x.ReleaseId) FROM dbo.FileStoreReleases x " & _
                "WHERE x.Component = r.Component AND x.State = 'Current')", con)
                cmd4.CommandTimeout = 15
                Using r As SqlClient.SqlDataReader = cmd4.ExecuteReader()
                    '' An older database without the table yields nothing here.
                    While r.FieldCount > 0 AndAlso r.Read()
                        Dim comp As String = If(r.IsDBNull(0), "", r.GetString(0))
                        Dim ver As String = If(r.IsDBNull(1), "", r.GetString(1).Trim())
                        If ver = "" Then Continue While
                        ' Matching is without case, and a component that matches no kind leaves
                        ' ServerHas untouched.
                        For Each k As Kind In New Kind() {Kind.Client, Kind.BackOffice, Kind.Launcher}
                            If String.Equals(comp, StoreComponent(k), StringComparison.OrdinalIgnoreCase) Then
                                snap.ServerHas(k) = ver
                            End If
                        Next
                    End While
                End Using
            End Using
            '' Without a file store release, the version the server's updater last
            '' recorded for its own copy.
            If Not snap.ServerHas.ContainsKey(Kind.Client) Then
                ' This fallback runs only when the file store gave no current release. The newest
                ' row by LastUpdateDate wins, and rows with a null date sort last.
                Using cmd5 As New SqlClient.SqlCommand( _
                     "SELECT TOP 1 LastUpdateVersion FROM dbo.SUpdateClients " & _
                     "WHERE AppType = @t ORDER BY LastUpdateDate DESC", con)
                    cmd5.CommandTimeout = 15
                    cmd5.Parameters.Add("@t", SqlDbType.VarChar, 50).Value = ServerClientCopyAppType
                    Dim v As Object = cmd5.ExecuteScalar()
                    ' A blank value leaves the kind absent, so ServerVersion gives "" and Explain
                    ' does not compare.
                    If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CStr(v).Trim() <> "" Then
                        snap.ServerHas(Kind.Client) = CStr(v).Trim()
                    End If
                End Using
            End If
            ' The launcher has no such fallback, so its server version is known only from the file
            ' store.
            If Not snap.ServerHas.ContainsKey(Kind.BackOffice) Then
                Using cmd6 As New SqlClient.SqlCommand( _
                     "SELECT TOP 1 LastUpdateVersion FROM dbo.SUpdateClients " & _
                     "WHERE AppType = @t ORDER BY LastUpdateDate DESC", con)
                    cmd6.CommandTimeout = 15
                    cmd6.Parameters.Add("@t", SqlDbType.VarChar, 50).Value = ServerBackOfficeCopyAppType
                    Dim v As Object = cmd6.ExecuteScalar()
                    If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CStr(v).Trim() <> "" Then
                        snap.ServerHas(Kind.BackOffice) = CStr(v).Trim()
                    End If
                End Using
            End If
            Return snap
        End Function

        '' Which of two readings of the same PC and kind is the one to tell: the
        '' most recent wins, at equal time the more reliable source. A record with
        '' no time never wins over one that has one.
        Public Shared Function Better(ByVal current As Seen, ByVal candidate As Seen) As Seen
            If current Is Nothing Then Return candidate
            If candidate Is Nothing Then Return current
            ' Nullable.Compare ranks an empty At below any value. For example, a candidate with no
            ' time against a current 10:00 keeps the current reading. Two empty times tie.
            Select Case Nullable.Compare(candidate.At, current.At)
                Case Is > 0
                    Return candidate
                Case Is < 0
                    Return current
                Case Else
                    ' The comparison is strict, so on a full tie with the same source the reading
                    ' added first is kept.
                    Return If(candidate.From < current.From, candidate, current)
            End Select
        End Function

        '' For sorting: the full version when it parses, else its first three
        '' fields.
        Public Shared Function SortKey(ByVal seen As Seen) As Version
            If seen Is Nothing Then Return Nothing
            Dim v As Version = Nothing
            If Version.TryParse(seen.Version.Split(" "c)(0), v) Then Return v
            Return Build3(seen.Version)
        End Function

        '' The component name the file store uses for each kind.
        Public Shared Function StoreComponent(ByVal k As Kind) As String
            Select Case k
                Case Kind.Client : Return ClientAtStartAppType
                Case Kind.BackOffice : Return "SelteTo Server"
                Case Else : Return LauncherAppType
            End Select
        End Function

        '' A short description of a reading: the version, and where and when it
        '' was recorded when the running program did not report it.
        Public Shared Function Describe(ByVal seen As Seen, ByVal serverNow As DateTime) As String
            If seen Is Nothing Then Return ""
            ' The stamp appears only when a time was recorded.
            Dim stamp As String = If(seen.At.HasValue, " " & ClientLogDb.SeenStamp(seen.At.Value, serverNow), "")
            Select Case seen.From
                Case Source.Running : Return seen.Version
                Case Source.AtStart : Return seen.Version & " (at start" & stamp & ")"
                Case Else : Return seen.Version & " (started by the launcher" & stamp & ")"
            End Select
        End Function

        '' A full explanation of a reading and how it relates to what the server
        '' holds.
        Public Shared Function Explain(ByVal seen As Seen, ByVal k As Kind, _
                                     ByVal serverVersion As String, ByVal serverNow As DateTime) As String
            Dim what As String
            Select Case k
                Case Kind.BackOffice : what = "the back office"
                Case Kind.Client : what = ClientAtStartAppType
                Case Else : what = "the launcher"
            End Select
            Dim name As String = what
            If seen Is Nothing Then
                Return "No version recorded for " & name & " on this PC. A program reports its version from 8.0.24 (the client from 8.0.22, at start); an older one is recorded only when an 8.0.27 launcher starts it." & _
                       If(serverVersion <> "", " The server holds " & serverVersion & ".", "")
            End If
            ' The age is the server's time at read minus the stamp. For example, a stamp at 09:50
            ' read at 10:00 gives a ten-minute age.
            Dim stamp As String = If(seen.At.HasValue, ClientLogDb.SeenStamp(seen.At.Value, serverNow) & _
                                  " (" & ClientLogDb.DescribeAge(serverNow - seen.At.Value) & ")", _
                                  "at an unrecorded time")
            Dim origin As String
            Select Case seen.From
                Case Source.Running
                    origin = "Reported by the running " & name & ", last at " & stamp & ". It reports every 5 minutes while it runs."
                Case Source.AtStart
                    origin = If(k = Kind.Launcher, _
                                "Recorded by the launcher at its last run, " & stamp & ".", _
                                "Recorded when the client started, " & stamp & ". It is older than 8.0.24, so it does not report while it runs.")
                Case Else
                    origin = "Recorded by the launcher when it started this exe, " & stamp & ". The program is too old to report itself."
            End Select
            If serverVersion = "" Then Return origin & " The server's own version is not known, so it is not compared."
            If IsOlder(seen.Version, serverVersion) Then Return origin & " OLDER than the server's " & serverVersion & "."
            If IsOlder(serverVersion, seen.Version) Then Return origin & " Newer than the server's " & serverVersion & "."
            Return origin & " Same release as the server (" & serverVersion & ")."
        End Function

        '' A version from at most its first three numeric fields; missing fields
        '' after the first count as 0, and Nothing when the first is not a number.
        Public Shared Function Build3(ByVal version As String) As System.Version
            If String.IsNullOrWhiteSpace(version) Then Return Nothing
            ' Splitting on spaces as well as dots drops suffixes, so "8.0.24 beta" gives 8.0.24.
            Dim f() As String = version.Trim().Split("."c, " "c)
            Dim nums(2) As Integer
            For i As Integer = 0 To 2
                If i >= f.Length OrElse f(i) = "" Then
                    ' A missing field after the first stops the loop and leaves the rest at 0. For
                    ' example, "8" gives 8.0.0 and "8..5" gives 8.0.0.
                    If i <> 0 Then Exit For
                    Return Nothing
                End If
                ' A failed parse leaves that field at 0. For example, "8.x.3" gives 8.0.0.
                If Not Integer.TryParse(f(i), nums(i)) OrElse nums(i) < 0 Then
                    If i <> 0 Then Exit For
                    Return Nothing
                End If
            Next
            Return New System.Version(nums(0), nums(1), nums(2))
        End Function

        ''' <summary>
        ''' True only when both sides yield a version and the PC's is strictly lower. When either
        ''' side cannot be read, the result is false.
        ''' </summary>
        Public Shared Function IsOlder(ByVal pcVersion As String, ByVal serverVersion As String) As Boolean
            Dim a As Version = Build3(pcVersion)
            Dim b As Version = Build3(serverVersion)
            Return a IsNot Nothing AndAlso b IsNot Nothing AndAlso a < b
        End Function

    End Class

End Namespace
