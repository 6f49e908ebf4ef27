Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Web.Script.Serialization
Imports WeldeTra.Reg

Namespace Health

    ''' <summary>
    ''' Issue-list builder that keeps each issue's SinceUtc anchored across rebuilds, so the duration shown stays anchored to when
    ''' the condition began. Anchors of issues that were not reported in the last build are dropped.
    ''' </summary>
    Public Class IssueBuilder
        ''' <summary>
        ''' _since lives across builds, while _current and _seen are reset by Begin.
        ''' </summary>
        Private ReadOnly _since As New Dictionary(Of String, Date)  ' issue key -> anchored since (UTC)
        Private _current As New List(Of HealthIssue)
        Private _seen As New HashSet(Of String)

        ''' <summary>
        ''' Call Begin at the start of every build. _seen is not cleared anywhere else, so without
        ''' it every repeat issue would be skipped as a duplicate.
        ''' </summary>
        Public Sub Begin()
            _current = New List(Of HealthIssue)
            _seen = New HashSet(Of String)
        End Sub

        Public Sub Add(code As String, severity As String, subject As String, message As String, Optional sinceUtc As Date? = Nothing)
            Dim key = code & "|" & subject
            ' Only the first Add for a code and subject pair in a build counts. A later
            ' duplicate's severity, message and sinceUtc are ignored.
            If _seen.Contains(key) Then Exit Sub
            _seen.Add(key)
            Dim anchored As Date
            If Not _since.TryGetValue(key, anchored) Then
                ' With no sinceUtc, the first report's time becomes the anchor.
                anchored = If(sinceUtc.HasValue, sinceUtc.Value, Date.UtcNow)
                _since(key) = anchored
            ElseIf sinceUtc.HasValue AndAlso sinceUtc.Value < anchored Then
                ' An earlier observation pulls the anchor back.
                anchored = sinceUtc.Value
                _since(key) = anchored
            End If
            ' SinceUtc is stored as a formatted string built from the anchor, not from this call's
            ' sinceUtc argument.
            _current.Add(New HealthIssue With {.Code = code, .Severity = severity, .SinceUtc = StateFiles.Iso(anchored), .Subject = subject, .Message = StateFiles.Scrub(message)})
        End Sub

        Public Sub Finish(st As StateBase, okSummary As String)
            ' The keys are copied with ToList because removing from a Dictionary while enumerating
            ' its live Keys collection throws. Anchors of issues not added since Begin are
            ' dropped, so an issue that clears and later returns gets a fresh SinceUtc.
            For Each k In _since.Keys.ToList()
                If Not _seen.Contains(k) Then _since.Remove(k)
            Next
            ' OrderByDescending is a stable sort, so issues of equal rank keep the order they were
            ' added in. s(0) is therefore the first-added issue of the worst rank.
            Dim s = _current.OrderByDescending(Function(i) Severity.Rank(i.Severity)).ToList()
            st.Issues = s
            ' Status becomes non-OK only when the worst rank is above 0. Issues that all rank 0 or
            ' below leave Status as "OK" but are still listed.
            Dim bad = s.Count > 0 AndAlso Severity.Rank(s(0).Severity) > 0
            st.Status = If(bad, s(0).Severity, "OK")
            If s.Count = 0 Then
                st.Summary = okSummary
            Else
                Dim names As IEnumerable(Of String) = s.Select(Function(i) i.Severity & " " & i.Code & If(String.IsNullOrEmpty(i.Subject), "", " " & i.Subject) & If(String.IsNullOrEmpty(i.Message), "", ": " & i.Message))
                If Not bad AndAlso Not String.IsNullOrEmpty(okSummary) Then
                    ' If no issue ranks above 0, the okSummary leads the list so the all-well text
                    ' is kept.
                    names = Enumerable.Concat(New String() {okSummary}, names)
                End If
                Dim t = String.Join("; ", names)
                ' Long text is cut to 397 characters plus "...", which is exactly 400. For
                ' example, a 450-character join becomes 397 + 3 = 400.
                st.Summary = If(t.Length > 400, t.Substring(0, 397) & "...", t)
            End If
        End Sub
    End Class

    ''' <summary>Health thresholds, read from <c>HKLM\SOFTWARE\SelteTo\Health</c>. The baked-in defaults are the fallback when a value
    ''' is absent or malformed.</summary>
    <DataContract> Public Class HealthThresholds
        ''' <summary>
        ''' This path is relative to HKEY_LOCAL_MACHINE.
        ''' </summary>
        Public Const RegistryKey As String = "SOFTWARE\SelteTo\Health"

        ' State-file and worker liveness (seconds).
        <DataMember(Name:="stateStaleSeconds", Order:=1)> Public Property StateStaleSeconds As Integer = 120
        <DataMember(Name:="workerHungSeconds", Order:=2)> Public Property WorkerHungSeconds As Integer = 120
        ' Hung-worker auto-restart. HungRestartEnabled is the master switch (1 = on, the default; 0 in the registry turns it off).
        <DataMember(Name:="hungRestartEnabled", Order:=3)> Public Property HungRestartEnabled As Integer = 1
        <DataMember(Name:="hungRestartSeconds", Order:=4)> Public Property HungRestartSeconds As Integer = 300
        <DataMember(Name:="hungRestartMinMinutes", Order:=5)> Public Property HungRestartMinMinutes As Integer = 30
        <DataMember(Name:="hungRestartMaxPerDay", Order:=6)> Public Property HungRestartMaxPerDay As Integer = 4
        ' Report-delivery grace and overdue thresholds (minutes).
        <DataMember(Name:="reportLateMinutes", Order:=7)> Public Property ReportLateMinutes As Integer = 10
        <DataMember(Name:="reportOverdueMinutes", Order:=8)> Public Property ReportOverdueMinutes As Integer = 30
        ' Compliance cycle stuck threshold (minutes).
        <DataMember(Name:="complianceStuckMinutes", Order:=9)> Public Property ComplianceStuckMinutes As Integer = 30
        ' Clock health: drift warning and jump thresholds (seconds).
        <DataMember(Name:="clockSkewSeconds", Order:=10)> Public Property ClockSkewSeconds As Integer = 120
        <DataMember(Name:="clockJumpSeconds", Order:=11)> Public Property ClockJumpSeconds As Integer = 60
        ' Source and pager connectivity grace (seconds).
        <DataMember(Name:="sourceDownSeconds", Order:=12)> Public Property SourceDownSeconds As Integer = 60
        <DataMember(Name:="pagerDownSeconds", Order:=13)> Public Property PagerDownSeconds As Integer = 60
        ' Stuck-too-long limits for calls and sign-ins (minutes).
        <DataMember(Name:="callStuckMinutes", Order:=14)> Public Property CallStuckMinutes As Integer = 120
        <DataMember(Name:="signInStuckMinutes", Order:=15)> Public Property SignInStuckMinutes As Integer = 5
        ' Hourly failure and error-rate limits.
        <DataMember(Name:="pushFailuresPerHour", Order:=16)> Public Property PushFailuresPerHour As Integer = 10
        <DataMember(Name:="appLogErrorsPerHour", Order:=17)> Public Property AppLogErrorsPerHour As Integer = 20
        ' Disk free-space floors (percent and MB) and archiving lag (days).
        <DataMember(Name:="diskWarnPercent", Order:=18)> Public Property DiskWarnPercent As Integer = 10
        <DataMember(Name:="diskAlertMB", Order:=19)> Public Property DiskAlertMB As Integer = 2048
        <DataMember(Name:="archiveSlackDays", Order:=20)> Public Property ArchiveSlackDays As Integer = 7
        <DataMember(Name:="sensorArchiveBehindDays", Order:=21)> Public Property SensorArchiveBehindDays As Integer = 30
        ' Licence expiry warning window (days) and report-worker hang threshold (seconds).
        <DataMember(Name:="licenceWarnDays", Order:=22)> Public Property LicenceWarnDays As Integer = 45
        <DataMember(Name:="reportWorkerHungSeconds", Order:=23)> Public Property ReportWorkerHungSeconds As Integer = 600
        <DataMember(Name:="slowStartAlertSeconds", Order:=24)> Public Property SlowStartAlertSeconds As Integer = 1200
        ' Grace before the "ringing with nobody online" warning, and before a worker is flagged as failing (seconds).
        <DataMember(Name:="callNoAttendantSeconds", Order:=25)> Public Property CallNoAttendantSeconds As Integer = 60
        <DataMember(Name:="workerFailingSeconds", Order:=26)> Public Property WorkerFailingSeconds As Integer = 120
        ' SQL DB size thresholds (MB). Read through the registry settings class, NOT from \Health — see Load().
        <DataMember(Name:="dbSizeWarnMB", Order:=27)> Public Property DbSizeWarnMB As Integer = 8192
        <DataMember(Name:="dbSizeCriticalMB", Order:=28)> Public Property DbSizeCriticalMB As Integer = 9728
        Private Shared ReadOnly FromSelteToKey As String() = {"dbSizeWarnMB", "dbSizeCriticalMB"}
        ' Values actually read from the registry (overriding the baked-in defaults), as "name=value". Empty = all defaults.
        <DataMember(Name:="overridden", Order:=50)> Public Property Overridden As New List(Of String)
        Public Shared Function Load() As HealthThresholds
            Dim t = New HealthThresholds()
            ' DB size thresholds come from the registry settings class; on failure the defaults stay.
            Try
                ' Any failure here leaves both DB size defaults in place and records no override
                ' for them.
                Dim dbThresholds = AIShitRegSettings.Inst.ReadDbSizeThresholds()
                t.DbSizeWarnMB = dbThresholds.WarnMB
                t.DbSizeCriticalMB = dbThresholds.CriticalMB
                ' An override is recorded only when the value was present in the registry, even
                ' though both fields are always assigned.
                If Not dbThresholds.WarnAbsent Then t.Overridden.Add("dbSizeWarnMB=" & dbThresholds.WarnMB)
                If Not dbThresholds.CriticalAbsent Then t.Overridden.Add("dbSizeCriticalMB=" & dbThresholds.CriticalMB)
            Catch
            End Try
            Try
                Using base = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegistryKey)
                    ' When the key is missing, the DB size values already applied are kept and
                    ' everything else stays at its default.
                    If base Is Nothing Then Return t
                    For Each p In GetType(HealthThresholds).GetProperties()
                        ' Only writable Integer properties are read from the registry, so
                        ' Overridden and other non-Integer members are never touched.
                        If p.PropertyType IsNot GetType(Integer) OrElse Not p.CanWrite Then Continue For
                        Dim dm = TryCast(Attribute.GetCustomAttribute(p, GetType(DataMemberAttribute)), DataMemberAttribute)
                        ' The registry value name is the DataMember name, for example
                        ' "stateStaleSeconds", not the property name.
                        Dim nm = If(dm IsNot Nothing, dm.Name, p.Name)
                        ' The DB size values were already set from the registry settings class
                        ' above. Skipping them here stops \Health from overriding them.
                        If FromSelteToKey.Contains(nm) Then Continue For
                        Try
                            Dim raw = base.GetValue(nm)
                            If raw Is Nothing Then Continue For
                            ' A value that is non-numeric or outside the Integer range throws. The
                            ' inner Catch then skips only that value.
                            Dim n = Convert.ToInt32(raw)
                            ' Ignore values <= 0, except 0 for hungRestartEnabled, which turns the default-on restart off.
                            If n > 0 OrElse (nm = "hungRestartEnabled" AndAlso n = 0) Then
                                ' SetValue runs before the Add, so a value is listed in Overridden
                                ' only once it has actually been applied.
                                p.SetValue(t, n)
                                t.Overridden.Add(nm & "=" & n)
                            End If
                        Catch
                        End Try
                    Next
                End Using
            Catch
            End Try
            Return t
        End Function
    End Class

    ''' <summary>Common state-file base: schema version, writer, machine, runtime lifecycle and the health overview.</summary>
    <DataContract> Public Class StateBase
        <DataMember(Name:="schema", Order:=1)> Public Property Schema As Integer = 1
        <DataMember(Name:="writer", Order:=2)> Public Property Writer As String
        <DataMember(Name:="machine", Order:=3)> Public Property Machine As String
        <DataMember(Name:="site", Order:=4)> Public Property Site As String
        <DataMember(Name:="serviceVersion", Order:=5)> Public Property ServiceVersion As String
        ' Runtime lifecycle, last liveness signal and a per-writer publish counter.
        <DataMember(Name:="state", Order:=6)> Public Property State As String
        <DataMember(Name:="startedUtc", Order:=7)> Public Property StartedUtc As String
        <DataMember(Name:="stoppedUtc", Order:=8)> Public Property StoppedUtc As String
        <DataMember(Name:="startReason", Order:=9)> Public Property StartReason As String
        <DataMember(Name:="heartbeatUtc", Order:=10)> Public Property HeartbeatUtc As String
        <DataMember(Name:="seq", Order:=11)> Public Property Seq As Long
        ' Health overview.
        <DataMember(Name:="status", Order:=12)> Public Property Status As String          ' OK, or the worst issue's severity
        <DataMember(Name:="summary", Order:=13)> Public Property Summary As String        ' the worst issues, or the "all well" summary
        <DataMember(Name:="issues", Order:=14)> Public Property Issues As New List(Of HealthIssue)   ' worst-first; empty = none
        <DataMember(Name:="thresholds", Order:=15)> Public Property Thresholds As HealthThresholds
    End Class

    ''' <summary>SQL clock reading for a worker's state file: skew against SQL's clock and the last clock jump.</summary>
    <DataContract> Public Class ClockState
        <DataMember(Name:="skewVsSqlSeconds", Order:=1)> Public Property SkewVsSqlSeconds As Double?
        <DataMember(Name:="lastJumpUtc", Order:=2)> Public Property LastJumpUtc As String
        <DataMember(Name:="lastJumpSeconds", Order:=3)> Public Property LastJumpSeconds As Double?
    End Class

End Namespace
