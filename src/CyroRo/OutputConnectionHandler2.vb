' Sends output data (JSON documents, alerts and player reports) to external receivers over HTTP or
' raw TCP sockets. HttpNoPDFConnection turns a JSON string into HTTP content and passes it to
' RunPost2. WirleyConnection overrides RunPost2 so that a GET against the connection's server test
' URL must return 200 before anything is posted. It also folds the day's large jackpots into fund
' summaries before they are sent. WirelyTcpipConnection inherits that object handling but writes
' each JSON string to a reconnecting socket, ended by an ETX byte, without waiting for a reply.
' OldNotifymeConnection is itself a reconnecting socket client that frames text alerts and
' semicolon-delimited player reports with ETX and sends ENQ as its heartbeat.
Imports System.Data.SqlClient
Imports System.Net.Http
Imports LorbeZo
Imports AMReportLogic
Imports CR.Bytes
Imports CR.DB
Imports CR.Logging
Imports CR.ThreadClasses
Imports DAL.OBJ
Imports DAL.Serv
Imports DevReports
Imports DevReports.AllReportData
Imports DevReports.AllReportData.FundsComplete
Imports DevReports.AMReportOutPut
Imports Newtonsoft.Json
Imports NMPApp.Output
Imports NMPApp.PlaySafe
Imports CyroRo.ServiceFuncs.Overriders
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.SessionHandler
Imports PSApp
Imports PSDAL.OBJ
Imports PSLogic
Imports PSLogic.PSAlertBuilder
Imports PSReportLogic
Imports SintDelImport.DataConverter.old
Imports SQLLib.DB
Imports SQLLib.Serv.Init
Imports SULogic.FileClient
Imports System.Net.Http.Headers
Imports TComm.ANewHope
Imports NMPApp.Output.DataSender
Imports NMPApp.Output.OutputTransport
Imports SULogic.UShared
Imports TComm.ANewHope.Client
Imports TComSettings.Sock
Imports UpgraderApp
Imports UpgraderApp.Registration

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Partial Public Class OutputConnectionHandler2
        Inherits LoggingClass
        Partial Public Class ConImplements
            'has many impelemnation 
            Partial Public Class HttpNoPDFConnection
                Inherits JsonconnectionBase
                ''' <summary>
                ''' entString is passed to GetStingcontent and then forwarded to RunPost2 as the
                ''' encoding type. The raw JSON is logged before posting, and GetUrl picks the
                ''' target URL from the EGM. The returned task completes only once RunPost2 has
                ''' finished.
                ''' </summary>
                Public Overrides Async Function SendJsonString(otype As NMPApp.Output.OutPutdataTypes, jasonstr As String, egm As EGM, otherdata As Object) As Task
                    Dim entString As String = ""
                    Dim Q As Net.Http.StringContent = GetStingcontent(jasonstr, entString)

                    Logsession(jasonstr)
                    Await RunPost2(Q, entString, GetUrl(egm), otherdata)
                End Function

            End Class

            ''' <summary>
            ''' Sends the same JSON payloads as WirleyConnection, but over a persistent TCP socket
            ''' instead of HTTP.
            ''' </summary>
            Public Class WirelyTcpipConnection
                Inherits WirleyConnection
                ''' <summary>
                ''' ETX marks the end of each JSON message on the wire, so the receiver can split
                ''' the stream into messages.
                ''' </summary>
                Private Const ETX As Byte = &H3
                Private Const ENQ As Byte = &H5
                ''' <summary>
                ''' Owns the socket. It is created in the constructor and opened and closed through
                ''' Connect and Close.
                ''' </summary>
                Protected _con As SocClentWithReConnect

                ''' <summary>
                ''' Keeps the socket's logger in step with this connection's logger. The Nothing
                ''' check lets the setter run while _con is still unassigned.
                ''' </summary>
                Public Overrides Property Logger As ALogBase
                    Get
                        Return MyBase.Logger
                    End Get
                    Set(value As ALogBase)
                        If _con IsNot Nothing Then
                            _con.Logger = value
                        End If
                        MyBase.Logger = value
                    End Set
                End Property

                ''' <summary>
                ''' The base constructor makes sure the AMConnection has a settings child. The
                ''' AMConnection itself is then used as the socket's connect settings, and the
                ''' socket starts with this object's logger.
                ''' </summary>
                Public Sub New(amcon As AMConnection, parent As OutputConnectionHandler2)
                    MyBase.New(amcon, parent)
                    _con = New Con(amcon)
                    _con.Logger = _logger
                End Sub

                Public Overrides Sub Close()
                    _con.Close()
                End Sub

                ''' <summary>
                ''' The message is sent only while the socket is connected and running; otherwise it
                ''' is dropped with no error. The frame is the JSON text followed by ETX, and
                ''' awaitreply is False, so no response is read. The returned task runs an empty
                ''' method, so awaiting it does not wait for the bytes to be sent.
                ''' </summary>
                Public Overrides Function SendJsonString(otype As NMPApp.Output.OutPutdataTypes, jasonstr As String, egm As EGM, otherdata As Object) As Task
                    If _con.IsConnectedandRunning Then
                        Logsession(jasonstr)
                        Dim ba As New TComm.ANewHope.BawithSoc
                        ba.Append(jasonstr)
                        ba.Append(ETX)
                        ba.awaitreply = False
                        _con.SendBuff(ba)
                    End If
                    Return Task.Run(AddressOf DoNothing)
                End Function

                Private Sub DoNothing()
                End Sub

                Public Overrides Function Connect() As Boolean
                    Return _con.Connect()
                End Function

                ''' <summary>
                ''' A socket client that ignores anything the receiver sends back by returning
                ''' Nothing for every received buffer.
                ''' </summary>
                Protected Class Con
                    Inherits SocClentWithReConnect
                    Public Sub New(settings As IClientRegularConnectSettings)
                        MyBase.New(settings)
                    End Sub
                    Public Overrides Function OnReceiveBytes(ba As TComm.ANewHope.BawithSoc) As TComm.ANewHope.BawithSoc
                        Return Nothing
                    End Function
                End Class

                ''' <summary>
                ''' An Async Sub, so callers cannot await it or see its exceptions. It runs only
                ''' when a check site exists, and builds a throwaway EGM whose parent is that site
                ''' so GetUrl-style site lookups have data. It opens the socket explicitly and
                ''' closes it afterwards. If Connect fails, SendJsonString finds the socket not
                ''' running and drops the test data.
                ''' </summary>
                Public Overrides Async Sub SendTestData()
                    Dim chkSite As DAL.OBJ.Site = DAL.Serv.Sitesv.Inst.ZGetCherryCheckSite()
                    If chkSite IsNot Nothing Then
                        Dim td As New TestData
                        Dim json As String = JsonConvert.SerializeObject(td, Formatting.Indented)
                        Dim testEgm As New EGM
                        testEgm.Site_Parent = chkSite
                        _con.Connect()
                        Await SendJsonString(NMPApp.Output.OutPutdataTypes.TestData, json, testEgm, td)
                        _con.Close()
                    End If
                End Sub
            End Class

            ''' <summary>
            ''' An HTTP connection that checks the server before posting and adds jackpot data to
            ''' fund summaries.
            ''' </summary>
            Public Class WirleyConnection
                Inherits HttpNoPDFConnection
                ''' <summary>
                ''' Makes sure the AMConnection has a settings object. It loads the existing one or
                ''' creates a new one, then links both directions so later code can read
                ''' AMCONSettings_Child.
                ''' </summary>
                Public Sub New(amcon As AMConnection, parent As OutputConnectionHandler2)
                    MyBase.New(amcon, parent)
                    Dim ss = AMConSetting.Srv.GetFromParent(amcon)
                    If ss Is Nothing Then
                        ss = New AMConSetting
                    End If
                    ss.AMConnection_Parent = amcon
                    amcon.AMCONSettings_Child = ss
                End Sub
                ''' <summary>
                ''' The reset time comes from SI's date when SI is set and from local Now otherwise.
                ''' That time, the connection's jackpot levels and its threshold decide which
                ''' jackpots are returned.
                ''' </summary>
                Public Function GetTodaysbigjackpots() As List(Of DAL.OBJ.TempJackpot)
                    Dim resetTime As Date = _parent._parent._TempDataUpdate.YesterdaysResetTime(If(SI Is Nothing, Now, SI.GetDate()))
                    Return DAL.OBJ.TempJackpot.Srv._GetWirelyJackpots(AMCon.EGMJackpotLevels, AMCon.JackpotThreshold, resetTime)
                End Function
                ''' <summary>
                ''' Only a TrueSummaryFund payload that really is a FundSummaryList is changed; any
                ''' other object is returned untouched. The list is changed in place: the threshold
                ''' is applied first when settings exist, then each of today's big jackpots is
                ''' added.
                ''' </summary>
                Public Overrides Function ManipulateObjForSending(innerobject As Object, at As NMPApp.Output.OutPutdataTypes) As Object
                    If at = NMPApp.Output.OutPutdataTypes.TrueSummaryFund Then
                        Dim fs = TryCast(innerobject, FundSummaryList)
                        If fs IsNot Nothing Then
                            If _amcon.AMCONSettings_Child IsNot Nothing Then
                                fs.SetThreshold(_amcon.AMCONSettings_Child.SettingThreshold)
                            End If

                            Dim tj = GetTodaysbigjackpots()
                            For Each jp In tj
                                fs.IncJackpotData(jp)
                            Next
                        End If
                    End If
                    Return innerobject
                End Function


                Private Async Function RunserverTest(content As Net.Http.HttpContent, encodingType As String, auth As AuthenticationHeaderValue, otherdata As Object, contentstr As String) As Task(Of Boolean)
                    Dim response As Net.Http.HttpResponseMessage = Nothing
                    Dim allheaders As String = ""
                    Try
                        Using Client = New HttpClient()
                            Dim myUri = "https://" & AMCon.ServerTestUrl

                            Dim request = New HttpRequestMessage(HttpMethod.Get, New Uri(myUri))

                            'adds the authentication
                            If auth IsNot Nothing Then request.Headers.Authorization = auth

                            response = Await Client.SendAsync(request)
                            ' The header text is taken from the request so SaveTolog can record
                            ' exactly what was sent.
                            allheaders = GetAllHeadersText(request)

                            If response.StatusCode = Net.HttpStatusCode.OK Then
                                Return True ' true for no error
                            Else
                                LogAlways("RunserverTestResponse was :" & response.StatusCode.ToString & " The reason phrase was " & response.ReasonPhrase)
                                SaveTolog(otherdata, response, contentstr, Nothing, allheaders)

                                Return False
                            End If
                        End Using
                    Catch ex As Exception
                        LogException("RunserverTest", ex)
                        If response IsNot Nothing Then
                            ' Await is not allowed inside a Catch block in VB, so the body is read
                            ' synchronously through Result.
                            Dim ddcontent = response.Content.ReadAsStringAsync.Result

                            LogInDebug("Response " & response.StatusCode.ToString & " " & ddcontent)
                        End If
                        SaveTolog(otherdata, response, contentstr, ex, allheaders)

                        Return False
                    End Try
                End Function


                ''' <summary>
                ''' The auth header is built once and reused for both the test GET and the POST. The
                ''' content is read to a string before sending so the same text can be saved to the
                ''' log. If the server test fails, nothing is posted, and only the test's own
                ''' failure is recorded.
                ''' </summary>
                Protected Overrides Async Function RunPost2(content As Net.Http.HttpContent, encodingType As String, url As String, otherData As Object) As Task
                    Dim auth As AuthenticationHeaderValue = GetAuthenticationHeaderValue()
                    Dim allheaders As String = ""
                    Logauth(auth)
                    Dim contentString As String = Await content.ReadAsStringAsync
                    'test to see if ok before we get peanots
                    Dim testok As Boolean = Await RunserverTest(content, encodingType, auth, otherData, contentString)
                    If testok Then 'if not just give up and do nothing
                        Dim response As Net.Http.HttpResponseMessage = Nothing
                        Dim request = New HttpRequestMessage(HttpMethod.Post, New Uri(url))
                        Logauth(auth)

                        'adds the authentication
                        If auth IsNot Nothing Then request.Headers.Authorization = auth
                        ' A fixed version header is added first, then the connection-specific
                        ' headers built from otherData and _lstConheaders.
                        request.Headers.Add("X-Version", "1")
                        AMConHeaderLogic.AddAllheaders(request, otherData, _lstConheaders)
                        request.Content = content
                        ' Header text is captured before sending, so it is available to SaveTolog
                        ' even if SendAsync throws.
                        allheaders = GetAllHeadersText(request)

                        Try

                            Using Client = New HttpClient()

                                response = Await Client.SendAsync(request)

                                ' Both 200 and 201 count as success. Any other status is always
                                ' logged with its reason phrase, while success bodies are logged
                                ' only in debug.
                                If response.StatusCode <> Net.HttpStatusCode.OK And response.StatusCode <> Net.HttpStatusCode.Created Then
                                    LogAlways("Response was :" & response.StatusCode.ToString & " The reason phrase was " & response.ReasonPhrase)
                                Else
                                    Dim ddcontent = response.Content.ReadAsStringAsync.Result

                                    LogInDebug("Response " & response.StatusCode.ToString & " " & ddcontent)
                                End If
                            End Using
                            ' Called for both successful and unsuccessful statuses. On the
                            ' exception path, response may still be Nothing if SendAsync threw.
                            SaveTolog(otherData, response, contentString, Nothing, allheaders)
                        Catch ex As Exception
                            SaveTolog(otherData, response, contentString, ex, allheaders)
                            LogException("RunPost2", ex)
                        End Try
                    End If
                End Function

            End Class

            'sends jasonString based alerts (now becomes notify me alert)
            Partial Public Class OldNotifymeConnection
                Inherits SocClentWithReConnect
                Implements IConnection2
                ''' <summary>
                ''' ETX ends every message on this socket, and ENQ is the single-byte heartbeat.
                ''' </summary>
                Const ETX As Byte = &H3
                Const ENQ As Byte = &H5
                Private _parent As OutputConnectionHandler2
                ''' <summary>
                ''' The alert text comes from GetNotifymeText for the member and is framed with ETX.
                ''' The totals and user list are not part of the message.
                ''' </summary>
                Public Overloads Sub SendAMLAlert(ad As AlertData, md As NMPApp.IMemberInfo, allextot As LorbeZo.Sessions.WGSessionex.exTotals, allusers As List(Of AnUser)) Implements IConnection2.SendAMLAlert
                    Dim ba As New TComm.ANewHope.BawithSoc(ad.GetNotifymeText(md))
                    ba.Append(ETX)
                    SendBuff(ba)
                End Sub
                ''' <summary>
                ''' The AMConnection is passed to the socket base as its settings; the AMCon
                ''' property later casts it back.
                ''' </summary>
                Public Sub New(amcon As AMConnection, parent As OutputConnectionHandler2)
                    MyBase.new(amcon)
                    Me._parent = parent
                End Sub
                ''' <summary>
                ''' TryCast gives Nothing if the stored settings are not an AMConnection.
                ''' </summary>
                Public ReadOnly Property AMCon As AMConnection Implements IConnection2.AMCon
                    Get
                        Return TryCast(_settings, AMConnection)
                    End Get
                End Property

                Public Overrides Property Logger As ALogBase Implements IConnection2.Logger
                    Get
                        Return MyBase.Logger
                    End Get
                    Set(value As ALogBase)
                        MyBase.Logger = value
                    End Set
                End Property

                Public Overrides Function Connect() As Boolean Implements IConnection2.Connect
                    Return MyBase.Connect()
                End Function
                Public Sub Close() Implements IConnection2.Close
                    MyBase.Close()
                End Sub
                Public Overrides Function OnReceiveBytes(ba As TComm.ANewHope.BawithSoc) As TComm.ANewHope.BawithSoc
                    Return Nothing
                End Function

                ''' <summary>
                ''' Before the base heartbeat or reconnect logic runs, a lone ENQ byte is written.
                ''' This gives the receiver periodic traffic on an otherwise one-way link.
                ''' </summary>
                Protected Overrides Sub SendHeartBeatOrReconnect()
                    Dim ba As New TComm.ANewHope.BawithSoc
                    ba.Append(ENQ)
                    SendBuff(ba)
                    MyBase.SendHeartBeatOrReconnect()
                End Sub

                ''' <summary>
                ''' Builds "site;venue;machine;alert;notificationId;" and then appends "name;id"
                ''' when a member is known, or one more ";" when not. For example, with a member it
                ''' is "S;V;M;A;N;Name;Id"; without one it is "S;V;M;A;N;;". Both split into seven
                ''' fields. The report maker and totals are not used.
                ''' </summary>
                Public Sub SendPlayerReport(ps As PSAlertData, rptMaker As DevReports.IReportmaker, egm As EGM, mi As NMPApp.IMemberInfo, tots As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MSTotals) Implements IConnection2.SendPlayerReport
                    Dim del As String = ";"
                    Dim str As String = egm.SiteName & del &
                        egm.VenueId & del &
                        egm.MachineID & del &
                        ps.AlertName & del &
                        ps.Notification_ID & del  'nullable so this could blow     

                    If mi IsNot Nothing Then
                        str &= mi.MemberName & del
                        str &= mi.MemberId
                    Else
                        str &= del
                    End If

                    Dim ba As New TComm.ANewHope.BawithSoc(str)
                    ba.Append(ETX)
                    ba.awaitreply = False
                    SendBuff(ba)
                End Sub
                ''' <summary>
                ''' The input data builds the header and footer for this connection's output type.
                ''' Subject and body are joined with no separator before ETX, and no reply is
                ''' awaited.
                ''' </summary>
                Public Sub SendPlayerReport(alertdata As IPSAData, rptMaker As IReportmaker, egm As EGM, mi As ITLogicMemberInfo, id As _InputDataBase) Implements IConnection2.SendPlayerReport
                    Dim hf = id.GetHeaderFooter(egm, mi, AMCon.OutputType, id)
                    Dim ba As New TComm.ANewHope.BawithSoc(hf.Subject & hf.Body)
                    ba.Append(ETX)
                    ba.awaitreply = False
                    SendBuff(ba)
                End Sub

                ''' <summary>
                ''' Uses the same framing as SendAMLAlert but returns the bytes instead of sending
                ''' them, taking the member info from the session data.
                ''' </summary>
                Public Function BuildAlertString(ad As AlertData, alsd As IAllSessionData) As CR.Bytes.ByteAppender

                    Dim str = New CR.Bytes.ByteAppender(ad.GetNotifymeText(alsd.MD))
                    str.Append(ETX)
                    Return str

                End Function
                ''' <summary>
                ''' Does the same as the other SendAMLAlert overload, but takes the member info from
                ''' the session data's MD.
                ''' </summary>
                Public Overloads Sub SendAMLAlert(ad As AlertData, alsd As IAllSessionData, allusers As List(Of AnUser)) Implements IConnection2.SendAMLAlert
                    Dim ba As New TComm.ANewHope.BawithSoc(ad.GetNotifymeText(alsd.MD))
                    ba.Append(ETX)
                    SendBuff(ba)
                End Sub

            End Class
        End Class

    End Class

End Class
