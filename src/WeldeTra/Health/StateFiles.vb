' Keeps a set of JSON state files in one shared folder, along with the helpers around them.
' Serialize turns an object into indented UTF-8 JSON, and WriteAtomic puts it in place through a
' .tmp file next to the target. TryRead and TryReadPath open the file with sharing that lets a
' writer replace it underneath, and they retry up to three times. Times go into the files as fixed
' UTC strings from Iso or IsoLocal and come back through ParseIso. Error texts pass through Scrub,
' EmailError or SafeError before they are kept.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

Namespace Health

    ''' <summary>
    ''' The shared state files and a shared serializer. <c>WriteObject</c> writes
    ''' with DataContractJsonSerializer, <c>TryRead</c> reads it back with a
    ''' tolerance that fits a file being replaced at the very same time.
    ''' </summary>
    Public NotInheritable Class StateFiles
        Public Const NmServiceStateName As String = "state.json"
        Public Const ReportServiceStateName As String = "reportservice.state.json"
        Public Const HungRestartsName As String = "hung-restarts.json"
        Public Const UpgradeName As String = "upgrade.json"

        Public Const Schema As Integer = 1

        '' Seconds between heartbeats.
        Public Const HeartbeatSeconds As Integer = 15

        Private Sub New()
        End Sub

        '' Where the state files are; when not set, the common application data
        '' folder.
        Public Shared Property FolderOverride As String

        ''' <summary>
        ''' Evaluated on every access, so setting FolderOverride later redirects all later reads and
        ''' writes; an empty string counts as not set.
        ''' </summary>
        Public Shared ReadOnly Property Folder As String
            Get
                If Not String.IsNullOrEmpty(FolderOverride) Then Return FolderOverride
                Return Path.Combine( _
                    Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), _
                    "PRIROBEX", "SelteTo")
            End Get
        End Property

        Public Shared Function PathOf(ByVal name As String) As String
            Return Path.Combine(Folder, name)
        End Function

        '' The time in the file, as a fixed string in UTC with the Z.
        Public Shared Function Iso(ByVal dtUtc As DateTime) As String
            ' MinValue and years before 1901 give Nothing, so an unset time is left out rather
            ' than written. Only a Local kind is converted, and Unspecified is taken as already
            ' UTC; a Local 14:00 at UTC+2 is written as 12:00 with the Z.
            If dtUtc = DateTime.MinValue OrElse dtUtc.Year < 1901 Then Return Nothing
            If dtUtc.Kind = DateTimeKind.Local Then dtUtc = dtUtc.ToUniversalTime()
            Return dtUtc.ToString("yyyy-MM-ddTHH:mm:ssZ", Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Shared Function Iso(ByVal dtUtc As DateTime?) As String
            If Not dtUtc.HasValue Then Return Nothing
            Return Iso(dtUtc.Value)
        End Function

        '' A local time of this process, written as UTC.
        Public Shared Function IsoLocal(ByVal dtLocal As DateTime) As String
            If dtLocal = DateTime.MinValue OrElse dtLocal.Year < 1901 Then Return Nothing
            ' SpecifyKind relabels Unspecified and Utc values as Local before converting, unlike
            ' Iso, which would treat Unspecified as UTC.
            Return Iso(DateTime.SpecifyKind(dtLocal, DateTimeKind.Local).ToUniversalTime())
        End Function

        Public Shared Function ParseIso(ByVal s As String) As DateTime?
            If String.IsNullOrEmpty(s) Then Return Nothing
            Dim dt As DateTime
            ' AssumeUniversal reads a text without an offset as UTC, and AdjustToUniversal
            ' converts one that has an offset; a 12:00 ending in +02:00 comes back as 10:00 UTC.
            If DateTime.TryParse(s, Globalization.CultureInfo.InvariantCulture, _
                Globalization.DateTimeStyles.AssumeUniversal Or _
                Globalization.DateTimeStyles.AdjustToUniversal, dt) Then
                Return DateTime.SpecifyKind(dt, DateTimeKind.Utc)
            End If
            Return Nothing
        End Function

        '' Cuts an error text to its first line and first sentence, hides
        '' passwords and quoted values, and limits the length.
        Public Shared Function Scrub(ByVal s As String) As String
            If String.IsNullOrEmpty(s) Then Return s
            ' Only the text before the first CR or LF is kept.
            Dim cut As Integer = s.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf})
            Dim t As String = If(cut >= 0, s.Substring(0, cut), s)
            ' Case-insensitive, up to the next semicolon: "Pwd = x;y" becomes "Pwd=(not
            ' logged);y".
            t = Regex.Replace(t, "(?i)\b(password|pwd)\s*=\s*[^;]*", "$1=(not logged)")
            ' A quote counts as a delimiter only when no letter or digit touches its outer side.
            ' An apostrophe followed by a letter stays inside the value, so "login 'O'Brien'
            ' failed" becomes "login '(value)' failed".
            t = Regex.Replace(t, "(?<![\p{L}\p{N}])'(?:[^']|'(?=[\p{L}\p{N}]))*'(?![\p{L}\p{N}])", "'(value)'")
            Dim dot As Integer = t.IndexOf(". ", StringComparison.Ordinal)
            ' Keeps the text up to and including the first period followed by a space; dot > 0
            ' ignores a ". " at the very start.
            If dot > 0 Then t = t.Substring(0, dot + 1)
            ' At most 240 characters plus "...", so 243 in all.
            If t.Length > 240 Then t = t.Substring(0, 240) & "..."
            Return t
        End Function

        '' Turns a mail error into the SMTP code it carries, if any, and a short
        '' reason.
        Public Shared Function EmailError(ByVal serr As String) As String
            If String.IsNullOrEmpty(serr) Then Return serr
            ' Bracketed "[SMTP ...]" tags are dropped first, so numbers inside them are not taken
            ' as codes.
            serr = Regex.Replace(serr, "\[SMTP [^\]]*\]", "")
            Dim low As String = serr.ToLowerInvariant()
            ' An enhanced status code such as 5.7.1 is looked for first, then a plain three-digit
            ' 4xx or 5xx reply code.
            Dim code As Match = Regex.Match(serr, "\b[245]\.\d{1,3}\.\d{1,3}\b")
            Dim reply As Match = Regex.Match(serr, "\b[45]\d\d\b")
            If Not code.Success AndAlso Not reply.Success Then
                If low.Contains("transaction failed") Then
                    ' Matching the literal against itself yields a successful Match carrying 554,
                    ' for texts that name the failure but give no code.
                    reply = Regex.Match("554", "554")
                ElseIf low.Contains("mailbox unavailable") Then
                    reply = Regex.Match("550", "550")
                End If
            End If
            Dim why As String
            ' The first phrase that matches decides, so the order matters: a text with both "timed
            ' out" and "authentication" reports the timeout.
            If low.Contains("no valid recipient") Then
                why = "no valid recipient address"
            ElseIf low.Contains("attachment") Then
                why = "the report attachment could not be built"
            ElseIf low.Contains("timed out") OrElse low.Contains("timeout") Then
                why = "the mail server did not answer in time"
            ElseIf low.Contains("authentic") OrElse low.Contains("5.7.") Then
                why = "the mail server refused the login or the sender"
            ElseIf low.Contains("unable to connect") OrElse low.Contains("could not connect") _
                OrElse low.Contains("actively refused") OrElse low.Contains("failure sending mail") Then
                why = "could not connect to the mail server"
            ElseIf low.Contains("all recipients") OrElse low.Contains("mailbox unavailable") Then
                why = "the mail server refused the recipients"
            ElseIf low.Contains("test mode") Then
                why = "emailing is switched off (test mode)"
            Else
                why = "the e-mail could not be sent"
            End If
            ' The enhanced code wins over the reply code: "550 5.7.1 Authentication required"
            ' gives "SMTP 5.7.1: the mail server refused the login or the sender".
            Return If(code.Success, "SMTP " & code.Value & ": ", _
                   If(reply.Success, "SMTP " & reply.Value & ": ", "")) & why
        End Function

        '' A mail error goes through EmailError; anything else has its addresses
        '' hidden and is scrubbed.
        Public Shared Function SafeError(ByVal text As String) As String
            If String.IsNullOrEmpty(text) Then Return text
            Dim lower As String = text.ToLowerInvariant()
            ' Any mail word or an @ sends the text to EmailError, which returns only a code and a
            ' fixed reason, so none of the original wording is kept.
            If lower.Contains("smtp") OrElse lower.Contains("mail") OrElse _
               lower.Contains("recipient") OrElse lower.Contains("@") OrElse _
               lower.Contains("transaction failed") Then Return EmailError(text)
            Return Scrub(Regex.Replace(text, "[\w.+-]+@[\w-]+(\.[\w-]+)+", "(address)"))
        End Function

        '' Indented UTF-8 JSON without a byte order mark.
        Public Shared Function Serialize(ByVal obj As Object) As Byte()
            ' Built from the runtime type, so the members of a derived class are written too.
            Dim ser As New DataContractJsonSerializer(obj.GetType())
            Using ms As New MemoryStream()
                Using w As XmlDictionaryWriter = JsonReaderWriterFactory.CreateJsonWriter( _
                    ms, New UTF8Encoding(False), False, True, "  ")
                    ser.WriteObject(w, obj)
                    w.Flush()
                End Using
                Return ms.ToArray()
            End Using
        End Function

        '' Writes to a temporary file first and then replaces the target, so a
        '' reader never sees a half-written file.
        Public Shared Function WriteAtomic(ByVal name As String, _
                                           ByVal content As Byte(), _
                                           ByRef err As String, _
                                           Optional ByVal neverDelete As Boolean = False) As Boolean
            err = ""
            Try
                Dim folderPath As String = Folder
                If Not Directory.Exists(folderPath) Then Directory.CreateDirectory(folderPath)
                Dim target As String = Path.Combine(folderPath, name)
                ' The temporary file sits in the same folder, so Replace and Move stay on one
                ' volume; a .tmp left over from a failed run is overwritten by the next
                ' WriteAllBytes.
                Dim tmp As String = target & ".tmp"
                File.WriteAllBytes(tmp, content)
                If File.Exists(target) Then
                    Try
                        ' Nothing as the backup name means no backup copy is kept.
                        File.Replace(tmp, target, Nothing)
                    Catch ex As IOException When Not neverDelete
                        '' Replace can fail while a reader holds the file; then
                        '' delete and move instead.
                        File.Delete(target)
                        ' This fallback runs only when neverDelete is False; with True the
                        ' IOException reaches the outer Catch and the old target stays. Between
                        ' Delete and Move, a reader finds no file.
                        File.Move(tmp, target)
                    End Try
                Else
                    File.Move(tmp, target)
                End If
                Return True
            Catch ex As Exception
                ' The error keeps the exception's type name and only the scrubbed message.
                err = ex.GetType().Name & ": " & Scrub(ex.Message)
                Return False
            End Try
        End Function

        Public Shared Function WriteObject(ByVal name As String, ByVal obj As Object, _
                                           ByRef err As String, _
                                           Optional ByVal neverDelete As Boolean = False) As Boolean
            Try
                ' Catches failures of Serialize, such as a type the serializer rejects;
                ' WriteAtomic reports its own errors.
                Return WriteAtomic(name, Serialize(obj), err, neverDelete)
            Catch ex As Exception
                err = ex.GetType().Name & ": " & Scrub(ex.Message)
                Return False
            End Try
        End Function

        '' Reads a state file, trying up to three times so that a file being
        '' replaced at that moment is read on a later try.
        Public Shared Function TryRead(Of T As Class)(ByVal name As String, _
                                                      ByRef obj As T, _
                                                      ByRef err As String, _
                                                      Optional ByVal retryDelayMs As Integer = 1000) As Boolean
            Return TryReadPath(PathOf(name), obj, err, retryDelayMs)
        End Function

        Public Shared Function TryReadPath(Of T As Class)(ByVal path As String, _
                                                          ByRef obj As T, _
                                                          ByRef err As String, _
                                                          Optional ByVal retryDelayMs As Integer = 1000) As Boolean
            ' Both outputs are reset first, so a caller never sees values from an earlier call.
            obj = Nothing
            err = ""
            For attempt As Integer = 1 To 3
                Try
                    ' A missing file returns at once without retrying, including in the moment
                    ' between Delete and Move in WriteAtomic's fallback.
                    If Not File.Exists(path) Then
                        err = "missing"
                        Return False
                    End If
                    Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, _
                        FileShare.ReadWrite Or FileShare.Delete)
                        Dim ser As New DataContractJsonSerializer(GetType(T))
                        obj = TryCast(ser.ReadObject(fs), T)
                    End Using
                    ' A null or wrong-typed result counts as "empty" and is retried like an
                    ' exception.
                    If obj IsNot Nothing Then Return True
                    err = "empty"
                Catch ex As Exception
                    err = ex.GetType().Name & ": " & Scrub(ex.Message)
                End Try
                ' There is no sleep after the third try, so the worst case waits twice
                ' retryDelayMs, 2 seconds by default.
                If attempt < 3 Then System.Threading.Thread.Sleep(retryDelayMs)
            Next
            Return False
        End Function

    End Class

    '' The severities written to the state files; anything unknown ranks lowest.
    Public NotInheritable Class Severity
        Public Const Ok As String = "OK"
        Public Const Warn As String = "WARN"
        Public Const Alert As String = "ALERT"

        Public Const Info As String = "INFO"

        Private Sub New()
        End Sub

        Public Shared Function Rank(ByVal s As String) As Integer
            ' OK, INFO and any other text all rank 0, so only ALERT and WARN stand out when the
            ' most severe issue is chosen by rank.
            Select Case s
                Case Alert : Return 2
                Case Warn : Return 1
                Case Else : Return 0
            End Select
        End Function
    End Class

    '' One issue as written to a state file.
    <DataContract()>
    Public Class HealthIssue
        ''' <summary>
        ''' The Name and Order settings fix the JSON keys and their order regardless of the property
        ''' names.
        ''' </summary>
        <DataMember(Name:="code", Order:=1)> Public Property Code As String
        <DataMember(Name:="severity", Order:=2)> Public Property Severity As String
        <DataMember(Name:="sinceUtc", Order:=3)> Public Property SinceUtc As String
        <DataMember(Name:="subject", Order:=4)> Public Property Subject As String
        <DataMember(Name:="message", Order:=5)> Public Property Message As String
    End Class

End Namespace
