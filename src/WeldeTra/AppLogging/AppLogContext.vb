Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace AppLogging

	''' <summary>
	''' The "current report" task-local and the received-message scope. ExecutionContext
	''' carries the AsyncLocal report across Thread.Start, so a background thread inherits
	''' the report its dispatch point stamped: start the thread inside an active
	''' <see cref="BeginReportRun"/> scope, or stamp it with <see cref="ResumeReportRun"/>.
	''' A thread that must not inherit any report is started with
	''' <see cref="StartWithoutAmbient"/>. Each run saves and restores the outer report.
	''' </summary>
	Public NotInheritable Class AppLogContext

		Public Const NotApplicable As String = "N/A"

		Private Shared ReadOnly _report As New AsyncLocal(Of String)()

		''' <summary>The ambient report id in this flow; Nothing when none.</summary>
		Public Shared ReadOnly Property CurrentReport As String
			Get
				Return _report.Value
			End Get
		End Property

		''' <summary>The id of the received message scope open on this thread; Nothing when none.</summary>
		Public Shared ReadOnly Property CurrentRx As String
			Get
				If _rx IsNot Nothing Then Return _rx.RxId
				Return Nothing
			End Get
		End Property

		' ThreadStatic, never an AsyncLocal: the current received-message scope belongs to
		' the thread that opened it and does not flow to other threads.
		<ThreadStatic> Private Shared _rx As ReceivedMessageScope

		' Every received-message scope currently open: a ThreadStatic is invisible outside
		' its own thread, so a scope that nobody disposes would hold its lines forever.
		' The owner sweeps stale scopes (ReleaseStaleHolds) so an undisposed scope's lines
		' drain. The value is unused (byte sentinel).
		Private Shared ReadOnly _open As New ConcurrentDictionary(Of ReceivedMessageScope, Byte)()

		Private Sub New()
		End Sub

		' Call#103 or Call#103/8 (the slash counts). One pattern serves the match side
		' (ResolveRef, TryHold, Tokens).
		Private Shared ReadOnly CallNumber As New Regex("Call#(\d+)(?:/(\d+))?", RegexOptions.Compiled Or RegexOptions.CultureInvariant)

		''' <summary>
		''' A report cycle opened on the entering thread. The FIRST opener establishes ONE
		''' fresh report id and restores the prior on dispose; every opener nested inside it
		''' inherits the run and never restarts the cycle.
		''' </summary>
		Public NotInheritable Class ReportRun
			Implements IDisposable
			Public ReadOnly Id As String
			Public ReadOnly IsNewRun As Boolean
			Private ReadOnly _previous As String
			Private _done As Boolean

			Friend Sub New(id As String, previous As String, isNew As Boolean)
				Me.Id = id
				_previous = previous
				Me.IsNewRun = isNew
			End Sub

			Public Sub Dispose() Implements IDisposable.Dispose
				' A nested or blank scope never touches the report; _done makes a repeated Dispose
				' harmless.
				If _done OrElse Not IsNewRun Then Return
				_done = True
				_report.Value = _previous
			End Sub
		End Class

		Public Shared Function BeginReportRun() As ReportRun
			Dim current = _report.Value
			' A nested opener reuses the outer id with IsNewRun False, so its Dispose leaves the
			' outer id in place.
			If Not String.IsNullOrEmpty(current) Then Return New ReportRun(current, Nothing, False)
			Dim id As String = NewReportId()
			_report.Value = id
			Return New ReportRun(id, current, True)
		End Function

		''' <summary>
		''' Resume a BeginReportRun-created report cycle on the entering thread, e.g. to stamp
		''' an explicit Thread just before Start or a continuation thread. Dispose restores
		''' the previous report; a blank id yields a scope of no effect.
		''' </summary>
		Public Shared Function ResumeReportRun(reportId As String) As IDisposable
			' A blank id gives IsNewRun False, so Dispose does nothing.
			If String.IsNullOrWhiteSpace(reportId) Then Return New ReportRun(Nothing, Nothing, False)
			' Overrides whatever report is current, including a different one; Dispose puts it
			' back.
			Dim previous = _report.Value
			_report.Value = reportId
			Return New ReportRun(reportId, previous, True)
		End Function

		''' <summary>
		''' A private call reference — Call#&lt;CallId&gt;, or Call#&lt;CallId&gt;/&lt;HistoryId&gt;
		''' once a History is attached. Returns Nothing when CallId isn't a real row (&lt; 1).
		''' </summary>
		Public Shared Function CallRef(callId As Long, Optional historyId As Long = 0L) As String
			' CallRef(103, 8) gives "Call#103/8" and CallRef(103) gives "Call#103"; a historyId of
			' 0 or less is omitted.
			If callId <= 0 Then Return Nothing
			Return "Call#" & callId.ToString(CultureInfo.InvariantCulture) & If(historyId > 0, "/" & historyId.ToString(CultureInfo.InvariantCulture), "")
		End Function

		''' <summary>
		''' Suppress flow, start the thread, restore — so the new thread can never inherit
		''' the caller's report context.
		''' </summary>
		Public Shared Sub StartWithoutAmbient(t As Thread)
			' With flow suppressed, the thread starts with no AsyncLocal values; Undo runs in
			' Finally so flow is restored even if Start throws.
			Dim flow = ExecutionContext.SuppressFlow()
			Try
				t.Start()
			Finally
				flow.Undo()
			End Try
		End Sub

		''' <summary>A freshly formed report id — yyyyMMdd-HHmm (local time) plus a 4-hex discriminator.</summary>
		Public Shared Function NewReportId() As String
			' Minute resolution; the four hex characters from a new GUID keep apart ids formed in
			' the same minute, with 65,536 possible values.
			Return "Report#" & Now.ToString("yyyyMMdd-HHmm", CultureInfo.InvariantCulture) & "-" &
				Guid.NewGuid().ToString("N").Substring(0, 4).ToUpperInvariant()
		End Function

		''' <summary>
		''' One received message box, opened when a Rx is accepted and closed when
		''' processing concludes; nested scopes stack. Lines raised under the scope may be
		''' HELD and are released on dispose to FinalRef (or the Rx id when FinalRef is blank).
		''' </summary>
		Public NotInheritable Class ReceivedMessageScope
			Implements IDisposable
			Public ReadOnly RxId As String
			Friend ReadOnly Held As New List(Of HeldLine)()
			Friend Released As Boolean
			Friend ReadOnly Gate As New Object()
			Friend ReadOnly OpenedUtc As Date = Date.UtcNow
			Private ReadOnly _previous As ReceivedMessageScope

			Public Property FinalRef As String
			''' <summary>
			''' When set, every released line of level Notice or above is marked Background
			''' and gets the background tag.
			''' </summary>
			Public Property Background As Boolean

			Friend Sub New(rxId As String, previous As ReceivedMessageScope)
				Me.RxId = rxId
				_previous = previous
			End Sub

			Public Sub Dispose() Implements IDisposable.Dispose
				' Restores the outer scope only when this scope is the current one on the calling
				' thread; a scope disposed out of order or on another thread leaves _rx unchanged.
				If AppLogContext._rx Is Me Then AppLogContext._rx = _previous
				Dim dropped As Byte
				' Unregisters the scope before releasing so the sweep no longer visits it;
				' ReleaseHeld is idempotent if both run.
				AppLogContext._open.TryRemove(Me, dropped)
				ReleaseHeld(If(String.IsNullOrWhiteSpace(FinalRef), RxId, FinalRef))
			End Sub

			Friend Sub ReleaseHeld(ref As String)
				Dim lines As List(Of HeldLine)
				' Released is set and Held is copied under Gate, and TryHold adds only under Gate
				' after rechecking Released, so no line can be added after this copy.
				SyncLock Gate
					If Released Then Return ' idempotent — the sweep and the final Dispose may both fire
					Released = True
					lines = New List(Of HeldLine)(Held)
					Held.Clear()
				End SyncLock
				' Lines are written outside the lock so LogHeld never runs while Gate is held.
				For Each line In lines
					' Each line has its own Try so one failing write does not drop the rest.
					Try
						' Background is read at release time, so setting it at any point before
						' release affects every held line, but only lines at Notice or above.
						If Background AndAlso line.Level >= AppLogLevel.Notice Then
							line.Background = True
							line.Tags = AppLogger.WithBackgroundTag(line.Tags)
						End If
						AppLogger.Inst.LogHeld(line, ref)
					Catch
					End Try
				Next
			End Sub
		End Class

		Public Shared Function ForReceivedMessage(rxId As String) As ReceivedMessageScope
			' The new scope remembers the current one, so nested scopes form a stack that Dispose
			' pops.
			Dim scope As New ReceivedMessageScope(rxId, _rx)
			_rx = scope
			' Registering the scope makes it visible to ReleaseStaleHolds from any thread, which
			' _rx alone cannot provide.
			_open.TryAdd(scope, 0)
			Return scope
		End Function

		' ---- holding, for the enclosing scope ----

		' Safety caps for the hold path. HoldCap bounds the lines one box holds;
		' HoldNoNewAfterMs is the window after which a box stops holding and releases what
		' it has to the Rx; a box older than HoldReleaseAfterMs is released by the sweep.
		Public Const HoldCap As Integer = 200
		Public Const HoldNoNewAfterMs As Integer = 2000
		Public Const HoldReleaseAfterMs As Integer = 5000

		' A line is held when a box is open and not released on this thread; it is not a
		' Debug line; it carries no explicit ref; no report cycle is in flight; and its
		' message names no Call#. A report run takes precedence over the hold.
		Friend Shared Function TryHold(line As HeldLine) As Boolean
			Dim rx = _rx
			If rx Is Nothing OrElse rx.Released Then Return False
			If line.Level = AppLogLevel.Debug Then Return False
			If Not String.IsNullOrWhiteSpace(line.Ref) Then Return False
			' An active report cycle wins, so its lines are never held under a Rx.
			If Not String.IsNullOrEmpty(_report.Value) Then Return False
			' a line naming a Call# is never held
			If Not String.IsNullOrEmpty(line.Message) AndAlso CallNumber.IsMatch(line.Message) Then Return False
			' The window counts from when the box opened, not from the last line; after 2000 ms
			' the next arriving line releases the held ones and is itself refused.
			If (Date.UtcNow - rx.OpenedUtc).TotalMilliseconds > HoldNoNewAfterMs Then
				' the box outlived the window: release what it holds under the Rx and stop
				' holding (the scope decides Background at release)
				rx.ReleaseHeld(rx.RxId)
				Return False
			End If
			SyncLock rx.Gate
				' Released and the cap are rechecked under Gate; the earlier unlocked check is
				' only a quick exit. At 200 held lines, new lines are refused rather than
				' replacing earlier ones.
				If rx.Released OrElse rx.Held.Count >= HoldCap Then Return False
				rx.Held.Add(line)
			End SyncLock
			Return True
		End Function

		' Releases every registered box older than HoldReleaseAfterMs to its Rx, so a box
		' that nobody disposes still lets its held lines out.
		Friend Shared Sub ReleaseStaleHolds()
			' Enumerating a ConcurrentDictionary does not throw on concurrent adds or removes; a
			' scope released here stays registered until its Dispose runs.
			For Each scope In _open.Keys
				If (Date.UtcNow - scope.OpenedUtc).TotalMilliseconds > HoldReleaseAfterMs Then scope.ReleaseHeld(scope.RxId)
			Next
		End Sub

		Friend NotInheritable Class HeldLine
			Public Stamp As Date
			Public Level As AppLogLevel
			Public Source, Message As String
			Public Tags As String()
			Public Detail As String
			Public Background As Boolean
			Public Actor, Ref, Fields As String
		End Class

		' ---- ref resolution ----

		''' <summary>
		''' The ref column a log line carries: an explicit ref wins; else the open report
		''' cycle (<see cref="CurrentReport"/>); else every Call# named in the message
		''' (distinct, in order); else the Rx id of the open received message box; else N/A.
		''' Never throws.
		''' </summary>
		Public Shared Function ResolveRef(explicitRef As String, message As String) As String
			If Not String.IsNullOrWhiteSpace(explicitRef) Then Return explicitRef.Trim()
			Dim rpt = _report.Value
			If Not String.IsNullOrEmpty(rpt) Then Return rpt
			' The IndexOf check skips the regex when no "Call#" appears. "Call#103, Call#103/8,
			' Call#103" resolves to "Call#103, Call#103/8", compared by full text.
			If Not String.IsNullOrEmpty(message) AndAlso message.IndexOf("Call#", StringComparison.Ordinal) >= 0 Then
				Dim refs As New List(Of String)
				For Each m As Match In CallNumber.Matches(message)
					If Not refs.Contains(m.Value) Then refs.Add(m.Value)
				Next
				If refs.Count > 0 Then Return String.Join(", ", refs)
			End If
			Dim rx = _rx
			Return If(rx IsNot Nothing, rx.RxId, NotApplicable)
		End Function

		''' <summary>
		''' Tokenize a log line's ref column: CALL# (+REP# in report form), RX#, or REPORT#.
		''' N/A (or blank) carries nothing.
		''' </summary>
		Public Shared Function Tokens(refCell As String) As List(Of String)
			Dim toks As New List(Of String)
			If String.IsNullOrWhiteSpace(refCell) OrElse refCell = NotApplicable Then Return toks
			' Splits on both space and comma, which undoes the ", " join used by ResolveRef.
			For Each part In refCell.Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
				Dim p = part.Trim()
				Dim m = CallNumber.Match(p)
				' Index = 0 requires the part to start with Call#; "Call#103/8" yields CALL#103
				' and REP#8.
				If m.Success AndAlso m.Index = 0 Then ' Call#103[/8]
					toks.Add("CALL#" & m.Groups(1).Value)
					If m.Groups(2).Success Then toks.Add("REP#" & m.Groups(2).Value)
				ElseIf p.StartsWith("Rx#", StringComparison.OrdinalIgnoreCase) OrElse p.StartsWith("Report#", StringComparison.OrdinalIgnoreCase) Then
					toks.Add(p.ToUpperInvariant())
				End If
			Next
			Return toks
		End Function

		''' <summary>
		''' A human search query normalized to the tokens the ref column tokenizes with: a
		''' bare number (or a Call#-prefixed one) names a CALL# and REP# pair; anything else
		''' passes through upper-cased.
		''' </summary>
		Public Shared Function QueryTokens(typed As String) As List(Of String)
			Dim toks As New List(Of String)
			If String.IsNullOrWhiteSpace(typed) Then Return toks
			Dim q = typed.Trim(), body = q
			' Five is the length of "Call#".
			If q.StartsWith("Call#", StringComparison.OrdinalIgnoreCase) Then body = q.Substring(5).Trim()
			If body.StartsWith("#") Then body = body.Substring(1)
			Dim n As Long
			' A number yields both tokens so the search finds it as a call id or as a history id;
			' "103" gives CALL#103 and REP#103.
			If Long.TryParse(body, n) Then
				toks.Add("CALL#" & CStr(n))
				toks.Add("REP#" & CStr(n))
			Else
				' The whole trimmed query is kept, including a "Call#" prefix when the rest is not
				' a number.
				toks.Add(q.ToUpperInvariant()) ' Rx#/Report# queries pass through
			End If
			Return toks
		End Function

	End Class

End Namespace
