' Builds two output-side pieces: a per-game-type summary of linked jackpot values, and two
' JSON-based connection types. The summary turns a flat list of EGMJackpotLevel rows into machines
' with their levels, per-level totals and a grand total, all rounded to two places when read.
' ConnectEachTimeClient keeps a link alive by sending a one-byte heartbeat when enough time has
' passed. HttpNoPDFConnection posts JSON over HTTP. For each post it works out authentication,
' builds the target URL, adds configured headers that can be filtered by site, and writes one
' OutputMessLogic record whether the post succeeds or fails.
Imports NMP.MO
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp
Imports NMPApp.Output
Imports System.Messaging
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports TComm
Imports UpgraderApp
Imports CodeServices
Imports CR
Imports SQLLib
Imports SQLLib.Serv
Imports DB.src
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.IO.Compression
Imports System.Drawing.Imaging
Imports MivaLio.CodeExtender
Imports System.Xml
Imports System.Xml.XPath
Imports MivaLio.XML
Imports System.Windows.Forms
Imports UpgradeLogic
Imports YeaStarConnection
Imports System.Net.Http.Headers
Imports DB.Schema
Imports SULogic.FileClient
Imports CyroRo.Events
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, IGrandParent, UpgraderApp.Registration.IRegGrandparent
    Partial Public Class OutputConnectionHandler2
        Inherits CR.Logging.LoggingClass
        Partial Public Class PSOLinkedIncrementsatGameType
            Inherits PSOLinkedIncrementsBase
            ''' <summary>
            ''' Json.NET writes ordered properties by their Order value, so this list is placed by
            ''' its Order of 5 among the other ordered properties.
            ''' </summary>
            <JsonProperty(Order:=5)>
            Public Property LevelTotals As List(Of Machinewithlevels.mLevels)
            <JsonProperty(Order:=6)>
            Public Property GrandTotalatGameType As Double
                Get
                    ' The backing field holds the full-precision sum built by SetlinkedValues, and
                    ' only the value read here is rounded, e.g. 18.007 is read as 18.01.
                    Return Math.Round(_GrandTotalatGameType, 2)
                End Get
                Set(value As Double)
                    _GrandTotalatGameType = value
                End Set
            End Property
            ''' <summary>
            ''' Groups all rows for one machine, with one mLevels entry per row, and sorts by GMID
            ''' so the published Machines list comes out in a stable order.
            ''' </summary>
            Public Class Machinewithlevels
                Inherits PSOLinkedIncrements.MachineatLevelBase
                Implements IComparable(Of Machinewithlevels)
                <JsonProperty(Order:=4)>
                Public Property Levels As List(Of mLevels) = New List(Of mLevels)
                ''' <summary>
                ''' Copies the machine identity from the first row seen for this machine and records
                ''' that row as the machine's first level.
                ''' </summary>
                Public Sub New(ejl As EGMJackpotLevel)
                    MyBase.New()
                    GMID = ejl.GMID
                    MachineID = ejl.MachineID
                    MachineType = ejl.MachineTypeString
                    Levels.Add(New mLevels(ejl))
                End Sub
                ''' <summary>
                ''' Appends a new level entry rather than merging, so two rows with the same
                ''' JackpotLevel for one machine give two entries.
                ''' </summary>
                Public Sub Add(ejl As EGMJackpotLevel)


                    Levels.Add(New mLevels(ejl))


                End Sub
                ''' <summary>
                ''' Orders by GMID alone, which lets List.Sort put machines in ascending GMID order;
                ''' machines with equal GMID compare as equal.
                ''' </summary>
                Public Function CompareTo(other As Machinewithlevels) As Integer Implements IComparable(Of Machinewithlevels).CompareTo
                    If Me.GMID > other.GMID Then
                        Return 1
                    ElseIf Me.GMID = other.GMID Then
                        Return 0
                    Else
                        Return -1
                    End If
                End Function
                ''' <summary>
                ''' Used in two roles: as one level of one machine, and as a running total for one
                ''' level across all machines, which is then built up through Add.
                ''' </summary>
                Public Class mLevels
                    Implements IComparable(Of mLevels)
                    Private _CurrentValueGauge As Double
                    ''' <summary>
                    ''' The name is taken from the row that creates the entry, so a level total
                    ''' keeps the LevelName of the first row seen for that level.
                    ''' </summary>
                    Public Sub New(ejl As EGMJackpotLevel)
                        Level = ejl.JackpotLevel
                        LinkLevelname = ejl.LevelName
                        CurrentValueGauge = ejl.currentValueGaugeDec
                    End Sub
                    Property Level As Integer
                    Property LinkLevelname As String

                    Property CurrentValueGauge As Double
                        Get
                            Return Math.Round(_CurrentValueGauge, 2)
                        End Get
                        Set(value As Double)
                            _CurrentValueGauge = value
                        End Set
                    End Property
                    Friend Sub Add(ejl As EGMJackpotLevel)
                        ' Each addition sums the stored values at full precision. Rounding to 2
                        ' places happens only when the getter is read.
                        _CurrentValueGauge = _CurrentValueGauge + ejl.currentValueGaugeDec


                    End Sub
                    ''' <summary>
                    ''' Orders by Level number only, so sorting puts both a machine's levels and
                    ''' LevelTotals in ascending level order.
                    ''' </summary>
                    Public Function CompareTo(other As mLevels) As Integer Implements IComparable(Of mLevels).CompareTo
                        If Me.Level > other.Level Then
                            Return 1
                        ElseIf Me.Level = other.Level Then
                            Return 0
                        Else
                            Return -1
                        End If
                    End Function
                End Class
            End Class

            ''' <summary>
            ''' Rows are grouped twice, by EGM_ID into Machines and by JackpotLevel into
            ''' LevelTotals. An empty list gives two empty lists and a grand total of zero.
            ''' </summary>
            Public Overrides Sub SetlinkedValues(lst As List(Of EGMJackpotLevel))

                ' Keyed by JackpotLevel. Rows with the same level from different machines fold
                ' into one mLevels whose gauge is their sum. Example: rows (EGM 1, level 1,
                ' 10.004), (EGM 1, level 2, 5) and (EGM 2, level 1, 3.003) give level 1 = 13.007,
                ' read as 13.01, and level 2 = 5.
                Dim Levels As Dictionary(Of Integer, Machinewithlevels.mLevels) = New Dictionary(Of Integer, Machinewithlevels.mLevels)
                ' Keyed by EGM_ID. For the same three rows, machine 1 gets levels 1 and 2 and
                ' machine 2 gets level 1, and the grand total reaches 18.007, read as 18.01.
                Dim MachinesToLevels As Dictionary(Of Integer, Machinewithlevels) = New Dictionary(Of Integer, Machinewithlevels)
                _GrandTotalatGameType = 0
                For Each ejl In lst
                    If Not MachinesToLevels.ContainsKey(ejl.EGM_ID) Then
                        ' The machine and the level total each build their own mLevels from the
                        ' row, so summing into a level total never changes a machine's per-level
                        ' values.
                        MachinesToLevels.Add(ejl.EGM_ID, New Machinewithlevels(ejl))
                    Else
                        MachinesToLevels(ejl.EGM_ID).Add(ejl)
                    End If
                    ' The grand total starts from zero on each call. Like the level totals, it
                    ' sums the stored values at full precision.
                    _GrandTotalatGameType += ejl.currentValueGaugeDec
                    If Not Levels.ContainsKey(ejl.JackpotLevel) Then
                        Levels.Add(ejl.JackpotLevel, New Machinewithlevels.mLevels(ejl))
                    Else
                        Levels(ejl.JackpotLevel).Add(ejl)
                    End If
                Next
                ' Machines is replaced on each call rather than appended to, so earlier results
                ' never carry over.
                Me.Machines = New List(Of PSOLinkedIncrements.MachineatLevelBase)
                For Each ejm In MachinesToLevels.Values
                    Me.Machines.Add(ejm)
                    ' Puts each machine's levels in ascending Level order before the result is
                    ' serialized.
                    ejm.Levels.Sort()

                    ' Because this runs after each add, the list is in GMID order once the last
                    ' machine has been added.
                    Machines.Sort()
                Next
                Me.LevelTotals = New List(Of Machinewithlevels.mLevels)
                For Each jackplevel In Levels.Values
                    Me.LevelTotals.Add(jackplevel)
                Next
                ' LevelTotals comes from dictionary values, whose order is not guaranteed, so this
                ' sort is what puts the totals in ascending level order.
                Me.LevelTotals.Sort()
            End Sub
        End Class

        Partial Public Class ConImplements
            Public Class ConnectEachTimeClient
                Inherits JsonconnectionBase
                ''' <summary>
                ''' ETX is the ASCII end-of-text control byte, and it is the whole heartbeat
                ''' payload.
                ''' </summary>
                Private Const ETX As Byte = 3
                Private Const ENQ As Byte = 5
                Private _con As TComm.Sock.AlwaysConect.ConenctEachTimeClient
                ''' <summary>
                ''' Starting far in the past makes the first heartbeat check send at once.
                ''' </summary>
                Private _lastmessage As DateTime = #1/1/1900#
                Public Sub New(amcon As AMConnection, parent As OutputConnectionHandler2)
                    MyBase.New(amcon, parent)
                    ' The socket client is built from the same connection settings that the base
                    ' class receives.
                    _con = New TComm.Sock.AlwaysConect.ConenctEachTimeClient(amcon)
                End Sub
                Public Overrides Sub Close()

                End Sub
                Private Sub DoNothing()

                End Sub
                ''' <summary>
                ''' Always reports success, so callers never block on a connection step for this
                ''' type.
                ''' </summary>
                Public Overrides Function Connect() As Boolean
                    Return True
                End Function
                Public Overrides Sub SendheartbeatifNeedeed()
                    ' Sends only when more than 50 seconds have passed since the last heartbeat;
                    ' only this method updates the timestamp, so ordinary sends do not postpone
                    ' it.
                    If _lastmessage.AddSeconds(50) < Now Then
                        Dim ba As New CR.Bytes.ByteAppender
                        ba.Append(ETX)
                        _con.SendBuff(ba, False)
                        _lastmessage = Now
                    End If
                End Sub
            End Class

            Partial Public Class HttpNoPDFConnection
                Inherits JsonconnectionBase
                ''' <summary>
                ''' The constructor replaces this empty list with the header rows stored for this
                ''' connection, and RunPost2 passes them to AddAllheaders on each post.
                ''' </summary>
                Protected _lstConheaders As List(Of AMConHeaderLogic) = New List(Of AMConHeaderLogic)
                Sub New(amcon As AMConnection, parent As OutputConnectionHandler2)
                    MyBase.New(amcon, parent)
                    _lstConheaders = AMConHeader.Srv.Getwithparent(Of AMConHeaderLogic)(amcon)
                End Sub
                Overrides Sub Close()

                End Sub
                ''' <summary>
                ''' Returns its input unchanged and exists as a hook for subclasses to reshape the
                ''' jackpot data object.
                ''' </summary>
                Public Overridable Function ManipulateJpdatobj(jpobject As Object) As Object
                    Return jpobject
                End Function
                Public Overrides Function Connect() As Boolean

                End Function
                ''' <summary>
                ''' Returns Nothing when bearer tokens are off, and RunPost2 then sends no
                ''' Authorization header.
                ''' </summary>
                Protected Overridable Function GetAuthenticationHeaderValue() As AuthenticationHeaderValue
                    If _amcon.UseBearerToken Then
                        Dim scheme As String = AMCon.AuthorisationName
                        Dim Token = _amcon.DecryptedPassword
                        Dim key As AuthenticationHeaderValue
                        ' With no configured scheme, the user id is used as the scheme name and
                        ' the decrypted password is sent as-is as the credential.
                        If scheme = "" Then
                            scheme = _amcon.UserId
                            key = New AuthenticationHeaderValue(scheme, Token)
                        Else
                            ' With a configured scheme, the credential is Base64 of ASCII
                            ' "user:password", as in Basic auth; user "u" with password "p" gives
                            ' "u:p", which encodes to "dTpw".
                            Dim usernamepassword = String.Format("{0}:{1}", _amcon.UserId, _amcon.DecryptedPassword)
                            Dim plainTextBytes = System.Text.Encoding.ASCII.GetBytes(usernamepassword)
                            key = New AuthenticationHeaderValue(scheme, Convert.ToBase64String(plainTextBytes))
                        End If
                        Return key
                    Else
                        Return Nothing
                    End If

                End Function
                ''' <summary>
                ''' Builds the URL by joining the prefix, host name, resource and, optionally, the
                ''' venue id. For prefix P, host h, resource r and venue 7 it gives "Ph/r/7".
                ''' </summary>
                Protected Overridable Function GetUrl(egm As EGM) As String
                    Dim url = AMCon.HttpPrefix & _amcon.HostName


                    If _amcon.Resource <> "" Then
                        url = url & "/" & _amcon.Resource
                        ' The venue segment is added only under a non-empty resource, and only
                        ' when the egm is given and has a venue id, so a null egm is allowed.
                        If _amcon.UseVariableSubResource AndAlso egm IsNot Nothing AndAlso egm.CherryCheckVenueId <> "" Then
                            url = url & "/" & egm.CherryCheckVenueId
                        End If
                    End If
                    Return url
                End Function
                ''' <summary>
                ''' Logs only the scheme, never the credential value.
                ''' </summary>
                Protected Overridable Sub Logauth(auth As AuthenticationHeaderValue)
                    If auth Is Nothing Then
                        LogInDebug("auth was nothing")
                    Else
                        LogInDebug("authorisation " & auth.Scheme)

                    End If

                End Sub

                ''' <summary>
                ''' Builds a one-line text of the request and content headers for the output log,
                ''' with pairs separated by the literal text "&lt;CrLf&gt;".
                ''' </summary>
                Function GetAllHeadersText(request As System.Net.Http.HttpRequestMessage) As String
                    If request Is Nothing Then
                        Return String.Empty
                    End If

                    Dim sb As New System.Text.StringBuilder()

                    ' Request headers

                    If request.Headers IsNot Nothing Then
                        For Each h As KeyValuePair(Of String, IEnumerable(Of String)) In request.Headers
                            Dim headerName As String = h.Key
                            Dim values As String = String.Join(", ", h.Value)
                            ' Masks the Authorization value, matched case-insensitively, so
                            ' credentials never reach the stored log. Content headers are written
                            ' unmasked.
                            If String.Equals(headerName, "Authorization", StringComparison.OrdinalIgnoreCase) Then
                                values = "***"
                            End If
                            sb.Append(String.Format("{0}: {1}", headerName, values))
                            sb.Append("<CrLf>")
                        Next
                    End If

                    ' Content-specific headers (this includes Content-Type)
                    If request.Content IsNot Nothing AndAlso request.Content.Headers IsNot Nothing Then
                        For Each h As KeyValuePair(Of String, IEnumerable(Of String)) In request.Content.Headers
                            Dim headerName As String = h.Key
                            Dim values As String = String.Join(", ", h.Value)
                            sb.Append(String.Format("{0}: {1}", headerName, values))
                            sb.Append("<CrLf>")
                        Next
                    End If

                    Return sb.ToString()
                End Function
                ''' <summary>
                ''' Writes one OutputMessLogic row for each post attempt, tied to this connection.
                ''' It records the status code and reason, the exception message and the request
                ''' body when each is present.
                ''' </summary>
                Protected Overridable Sub SaveTolog(otherData As Object, response As System.Net.Http.HttpResponseMessage, contentsr As String, ex As Exception, headertext As String)
                    Dim olm As New OutputMessLogic
                    olm.AMConnection_ID = _amcon.PrimaryKey
                    olm.Headers = headertext
                    Dim uniq = TryCast(otherData, CR.IUniqueIDObject)
                    If uniq IsNot Nothing Then
                        olm.UniqueId = uniq.PrimaryKey
                    End If
                    Dim isat = TryCast(otherData, IAlertSourceType)
                    If isat IsNot Nothing Then
                        olm.SourceName = isat.SourceName
                        olm.NotificationID = isat.NotificationID
                        olm.AlertName = isat.AlertName
                    Else
                        ' Without alert source details the source is recorded as the runtime type
                        ' name of the posted object.
                        olm.SourceName = otherData.GetType.Name
                    End If
                    If response IsNot Nothing Then
                        olm.OutPutResult = response.StatusCode
                        olm.OutputResultInfo = MivaLio.CodeExtender.Cut(response.ReasonPhrase, 100)
                    End If
                    If ex IsNot Nothing Then
                        olm.ExMessage = MivaLio.CodeExtender.Cut(ex.Message, 100)
                    End If
                    If contentsr <> "" Then
                        ' Line breaks are removed before the 250-character cut, so the stored body
                        ' fits on one line; reason and exception text are cut to 100 characters.
                        olm.OutputString = MivaLio.CodeExtender.Cut(contentsr.Replace(vbLf, "").Replace(vbCr, ""), 250)
                    End If
                    olm.Save(_amcon)


                End Sub
                ''' <summary>
                ''' Sets cntype through ByRef only when a body exists; for an empty string nothing
                ''' is assigned and no content object is made.
                ''' </summary>
                Protected Overridable Function GetStingcontent(jstring As String, ByRef cntype As String) As StringContent
                    If jstring <> "" Then
                        cntype = "application/json"
                        Dim content As New System.Net.Http.StringContent(jstring, System.Text.Encoding.UTF8, cntype)
                        Return content
                    End If
                End Function
                Public Class AMConHeaderLogic
                    Inherits AMConHeader
                    Public Overrides ReadOnly Property GetTypeLookup As Type
                        Get
                            Return GetType(AMConHeader)
                        End Get
                    End Property
                    ''' <summary>
                    ''' Uses HttpRequestMessage.Headers, which are request-level headers, not
                    ''' content headers.
                    ''' </summary>
                    Friend Sub Addheader(rm As HttpRequestMessage)
                        rm.Headers.Add(HeaderKey, HeaderValue)
                    End Sub

                    Public ReadOnly Property HasSite As Boolean
                        Get
                            Return Site_Parent IsNot Nothing
                        End Get
                    End Property
                    ''' <summary>
                    ''' Picks which configured headers apply to one request. When the object is an
                    ''' alert source with a positive Site_ID, headers tied to a site are added only
                    ''' if that site matches, and headers with no site are always added. In every
                    ''' other case every header is added.
                    ''' </summary>
                    Friend Shared Sub AddAllheaders(rm As HttpRequestMessage, otherdata As Object, lstConheaders As List(Of AMConHeaderLogic))
                        Dim source = TryCast(otherdata, IAlertSourceType)
                        Dim sitid As Integer
                        If source IsNot Nothing Then
                            sitid = source.Site_ID
                            If sitid > 0 Then
                                For Each head In lstConheaders
                                    If head.HasSite Then
                                        If head.Site_Parent.PrimaryKey = sitid Then
                                            head.Addheader(rm)
                                        End If
                                    Else
                                        head.Addheader(rm)
                                    End If
                                Next

                            Else
                                For Each head In lstConheaders
                                    head.Addheader(rm)
                                Next
                            End If
                        Else

                            For Each head In lstConheaders
                                head.Addheader(rm)
                            Next
                        End If
                    End Sub
                End Class
                ''' <summary>
                ''' Performs one POST and its logging. The body is read to a string first so it can
                ''' be logged even when sending fails.
                ''' </summary>
                Protected Overridable Async Function RunPost2(content As HttpContent, encodingType As String, url As String, otherData As Object) As Task
                    Dim sContents = Await content.ReadAsStringAsync

                    Dim headertext As String = ""
                    Dim response As HttpResponseMessage = Nothing
                    Try
                        ' Each call creates and disposes its own HttpClient, so no client state is
                        ' shared between posts.
                        Using client = New HttpClient()
                            Dim request As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Post, New Uri(url))
                            With request
                                Dim auth = GetAuthenticationHeaderValue()
                                Logauth(auth)
                                If auth IsNot Nothing Then
                                    .Headers.Authorization = auth
                                End If
                                ' Every request carries X-Version 1 alongside any authorization
                                ' and configured headers.
                                .Headers.Add("X-Version", "1")
                                AMConHeaderLogic.AddAllheaders(request, otherData, _lstConheaders)
                                Dim source = TryCast(otherData, IAlertSourceType)
                                Dim uniq = TryCast(otherData, CR.IUniqueIDObject)
                                If uniq IsNot Nothing Then
                                    If source IsNot Nothing Then
                                        ' SourceandId combines the source name, or the type name
                                        ' when there is no source, with the object's primary key,
                                        ' e.g. "Alarm-42", and is added only when the object has a
                                        ' unique id.
                                        .Headers.Add("SourceandId", source.SourceName & "-" & uniq.PrimaryKey)
                                    Else
                                        .Headers.Add("SourceandId", otherData.GetType.Name & "-" & uniq.PrimaryKey)
                                    End If
                                End If

                                ' Captured before the body is attached, so the logged text holds
                                ' the request headers only.
                                headertext = GetAllHeadersText(request)

                                .Content = content

                            End With

                            response = Await client.SendAsync(request)
                            ' Only 200 and 201 count as success; any other status logs the code,
                            ' the reason and any body at LogAlways level, and no exception is
                            ' raised.
                            If response.StatusCode = HttpStatusCode.OK Or response.StatusCode = HttpStatusCode.Created Then
                                Dim sresponse = response.Content.ReadAsStringAsync().Result
                                LogInDebug("Response " & response.StatusCode.ToString & " " & sresponse)

                            Else
                                LogAlways("Response was :" & response.StatusCode.ToString & " The reason phrase was " & response.ReasonPhrase)
                                Dim result = response.Content.ReadAsStringAsync().Result
                                If result <> "" Then
                                    LogAlways(result)
                                End If
                            End If
                        End Using
                        ' A non-success status still reaches this point with no exception, so its
                        ' status is saved without an error message.
                        SaveTolog(otherData, response, sContents, Nothing, headertext)
                    Catch ex As Exception
                        ' If the send itself failed, response is still Nothing and only the
                        ' exception and the request body are recorded.
                        SaveTolog(otherData, response, sContents, ex, headertext)
                        LogException("RunPost2", ex)
                    End Try


                End Function
                ''' <summary>
                ''' Sends a sample payload through the normal JSON send path. Nothing is sent when
                ''' no CherryCheck site is found.
                ''' </summary>
                Overrides Async Sub SendTestData()

                    ' Creates the shared ServiceFuncs instance on first use, so this can run
                    ' before the service has set it up.
                    If ServiceFuncs.SI Is Nothing Then
                        ServiceFuncs.SI = New ServiceFuncs()
                    End If
                    Dim site = DAL.Serv.Sitesv.Inst.ZGetCherryCheckSite
                    If site IsNot Nothing Then
                        Dim tstdata = New TestData
                        Dim jsonstring = Newtonsoft.Json.JsonConvert.SerializeObject(tstdata, Newtonsoft.Json.Formatting.Indented)

                        Dim egm As New EGM
                        ' The placeholder EGM only carries the site, so later steps that read the
                        ' site from the EGM still work for test data.
                        egm.Site_Parent = site
                        Await SendJsonString(OutPutdataTypes.TestData, jsonstring, egm, tstdata)

                    End If


                End Sub

            End Class

        End Class
    End Class

End Class
