' Turns alert data into outgoing messages for several connection kinds that all implement
' IConnection2, so one handler can call the same send methods on any of them. The socket
' connection sends alert text ending in byte 3. The SMS connection formats multi-line alert text
' and sends it to users whose settings match. The HTTP connection posts a generated PDF report
' after the base alert send. SmsCon and the PDF connection read machine lookups and site settings
' through their parent handler chain (_parent._parent), so both parent levels must be set before
' any send that needs them.
Imports NMPApp.CRServer.DataResume
Imports CR.DateFMT
Imports NMPDAL
Imports TComSettings
Imports YeaStarConnection
Imports System.Threading.Tasks
Imports NMPApp

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent

    Partial Public Class OutputConnectionHandler2
        Inherits CR.Logging.LoggingClass

        Partial Public Class ConImplements

            Partial Public Class OldNotifymeConnection
                Inherits TComm.ANewHope.Client.SocClentWithReConnect
                Implements IConnection2

                ''' <summary>
                ''' Builds text from the alert and the member data held on alsd.MD, then sends it as
                ''' one buffer; recipient choice is not made here.
                ''' </summary>
                Public Overloads Sub SendAMLAlert(ad As DAL.OBJ.AlertData, alsd As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew, allusers As List(Of DAL.OBJ.AnUser)) Implements IConnection2.SendAMLAlert
                    Dim ba As New TComm.ANewHope.BawithSoc(ad.GetNotifymeText(alsd.MD))
                    ' Byte 3 follows the text on every send path in this class, so the peer
                    ' receives each alert as text plus that one trailing byte.
                    ba.Append(CByte(3))
                    SendBuff(ba)
                End Sub

                ''' <summary>
                ''' Dispatches on the runtime type of jd, trying player data first and AML data
                ''' second; only the first match is sent.
                ''' </summary>
                Public Sub SendOutpdata(jd As Outputdata) Implements IConnection2.SendOutpdata
                    Dim playerdata As AinfoPlayerData = TryCast(jd, AinfoPlayerData)
                    If playerdata IsNot Nothing Then
                        Dim ainfo As IPlayerAlertInfo = playerdata.Ainfo
                        ' The same "nsw-" argument is passed to the string builder on every send
                        ' path of this class.
                        Dim alertstr As String = NMPApp.NotifyMe.AlertStringBuilder.GetAlertstring(ainfo.EGM, ainfo.MemberInfo, ainfo.psad, "nsw-")
                        Dim ba As New TComm.ANewHope.BawithSoc(alertstr)
                        ba.Append(CByte(3))
                        SendBuff(ba)
                        ' Returning here keeps a player alert from also reaching the AML cast and
                        ' the failure log below.
                        Return
                    End If
                    Dim amldata As AinfotDataAML = TryCast(jd, AinfotDataAML)
                    If amldata IsNot Nothing Then
                        Dim amlinfo As IAlertInfoAML = amldata.Ainfo
                        Dim amlstr As String = NMPApp.NotifyMe.AlertStringBuilder.GetAlertstring(amlinfo.EGM, amlinfo.MemberInfo, amlinfo.Ad, "nsw-")
                        Dim amlba As New TComm.ANewHope.BawithSoc(amlstr)
                        amlba.Append(CByte(3))
                        SendBuff(amlba)
                        Return
                    End If
                    ' Reached when jd is neither type. A Nothing jd also gets here, because both
                    ' TryCasts yield Nothing, and jd.ToString() then raises
                    ' NullReferenceException.
                    ServiceFuncs.SI.LogAlways(AMCon.AMName & " unable to cast " & jd.ToString() & "  to AinfotDataAML")
                End Sub

                ''' <summary>
                ''' No heartbeat is sent; the empty body only satisfies IConnection2.
                ''' </summary>
                Public Sub SendheartbeatifNeedeed() Implements IConnection2.SendheartbeatifNeedeed
                End Sub

                ''' <summary>
                ''' Returns the object unchanged, with no conversion for any output type.
                ''' </summary>
                Public Function ManipulateObjForSending(innerobject As Object, at As NMPApp.Output.OutPutdataTypes) As Object Implements IConnection2.ManipulateObjForSending
                    Return innerobject
                End Function

                Public Sub SendPlayerReport(ainfo As IPlayerAlertInfo) Implements IConnection2.SendPlayerReport
                    Dim alertstr As String = NMPApp.NotifyMe.AlertStringBuilder.GetAlertstring(ainfo.EGM, ainfo.MemberInfo, ainfo.psad, "nsw-")
                    Dim ba As New TComm.ANewHope.BawithSoc(alertstr)
                    ba.Append(CByte(3))
                    SendBuff(ba)
                End Sub
            End Class

            ''' <summary>
            ''' SMS connection. It builds plain text alerts and sends one copy per matching user
            ''' through the base SMS client.
            ''' </summary>
            Public Class SmsCon
                Inherits YeaStarConnection.SimpleSMSClient
                Implements IConnection2

                Private _parent As OutputConnectionHandler2
                Private _amcon As DAL.OBJ.AMConnection
                ''' <summary>
                ''' Starts empty and is replaced by Init. The player-report and connection-alert
                ''' sends read this list, while the AML overloads use the allusers argument instead.
                ''' </summary>
                Private _Users As New List(Of DAL.OBJ.AnUser)

                ''' <summary>
                ''' The message is built once and the same ByteAppender is sent to every matching
                ''' user. AndAlso short-circuits, so a user with SMS turned off or an empty number
                ''' is never checked against alert type or site and severity.
                ''' </summary>
                Public Sub SendAMLAlert(ad As DAL.OBJ.AlertData, md As IMemberInfo, allextot As LorbeZo.Sessions.WGSessionex.exTotals, allusers As List(Of DAL.OBJ.AnUser)) Implements IConnection2.SendAMLAlert
                    Dim msg As CR.Bytes.ByteAppender = BuildAMLAlertString(ad, allextot)
                    For Each usr As DAL.OBJ.AnUser In allusers
                        If usr.ShouldRecieveSMS AndAlso usr.MobileNumber <> "" AndAlso usr.ContainAlertType(ad.AlertType) AndAlso usr.PassSiteSeverityFilter(ad) Then
                            MyBase.SendMessage(usr.MobileNumber, msg)
                            Me.LogMe("sent sms to" & usr.UserID)
                        End If
                    Next
                End Sub

                ''' <summary>
                ''' Layout, single session, non-WashdaySales: "&lt;type&gt; &lt;severity&gt; Alert",
                ''' then " at &lt;site&gt;", the time, machine and GMID lines, then money lines. The
                ''' single-machine strings already end in vbCrLf, so one machine leaves a blank line
                ''' after each. For example, machine 12 gives " Machine: 12" plus two breaks, while
                ''' machines 12 and 15 give " Machines: 12,15" plus one. This variant ends at
                ''' Average Bet with no trailing break.
                ''' </summary>
                Private Function BuildAMLAlertString(ad As DAL.OBJ.AlertData, allextot As LorbeZo.Sessions.WGSessionex.exTotals) As CR.Bytes.ByteAppender
                    Dim str As String = ad.AlertTypestring
                    ' WashdaySales alerts show no severity after the type name.
                    If ad.AlertType <> NMPApp.AlertdataType.WashdaySales Then
                        str = str & " " & ad.Severity.ToString()
                    End If
                    Dim egms As New List(Of DAL.OBJ.EGM)
                    If ad.IsMultiSession Then
                        str &= " Multi Session"
                        ' For multi-session alerts, the machines come from the totals' id list
                        ' resolved through PMH; otherwise only the alert's parent EGM is listed.
                        egms = PMH.GetEgms(allextot.EGMIdList)
                    Else
                        egms.Add(ad.EGM_Parent)
                    End If
                    str &= " Alert" & vbCrLf
                    str = str & " at " & ad.SiteName & vbCrLf
                    str = str & " Time: " & Format(ad.updatedTime, CR.DateFMT.LongDate) & vbCrLf
                    str &= GetMachineIDString(egms) & vbCrLf
                    str &= GetGMIDString(egms) & vbCrLf
                    ' "0,0.00" groups thousands and keeps two decimals, so 1234.5 becomes
                    ' "1,234.50".
                    str = str & " Cash In: " & Format(ad.FundsInAtAlert, "0,0.00") & vbCrLf
                    str = str & " Ticketed Funds In: " & Format(ad.TicketedFundsIn, "0,0.00") & vbCrLf
                    str = str & " Funds Out: " & Format(ad.FundOutDec, "0,0.00") & vbCrLf
                    str = str & " Games Played: " & CStr(ad.TotalGamesPlayed) & vbCrLf
                    str = str & " Turnover: " & Format(ad.TotalTurnover, "0,0.00") & vbCrLf
                    str = str & " GamesandSAPWon: " & Format(ad.GamesandSAPWonAtAlert, "0,0.00") & vbCrLf
                    ' Average bet keeps three decimals, unlike the two used for the money lines.
                    str = str & " Average Bet: " & Format(ad.AveragBetAtAlert, "0,0.000")
                    Return New CR.Bytes.ByteAppender(str)
                End Function

                ''' <summary>
                ''' The settings go to the base SMS client. parent is kept for the PMH lookup, which
                ''' goes two levels up the chain.
                ''' </summary>
                Public Sub New(parent As OutputConnectionHandler2, ns As DAL.OBJ.NeogateSetting, amcon As DAL.OBJ.AMConnection)
                    MyBase.New(ns)
                    _parent = parent
                    _amcon = amcon
                End Sub

                ''' <summary>
                ''' Resolves through the handler's own _parent, so multi-session alerts fail if
                ''' either level is Nothing.
                ''' </summary>
                Private ReadOnly Property PMH As PMMachineInfoHandler
                    Get
                        Return _parent._parent.PMH
                    End Get
                End Property

                ''' <summary>
                ''' When no connection was given, a new empty AMConnection is returned on every
                ''' call, so callers reading ConType or AMName get a value instead of Nothing.
                ''' </summary>
                Public ReadOnly Property AMCon As DAL.OBJ.AMConnection Implements IConnection2.AMCon
                    Get
                        Dim con As DAL.OBJ.AMConnection
                        If _amcon IsNot Nothing Then
                            con = _amcon
                        Else
                            con = New DAL.OBJ.AMConnection()
                        End If
                        Return con
                    End Get
                End Property

                ''' <summary>
                ''' Forwards to the base logger, so the interface and the SMS client share one
                ''' logger.
                ''' </summary>
                Public Overrides Property Logger As CR.Logging.ALogBase Implements IConnection2.Logger
                    Get
                        Return MyBase.Logger
                    End Get
                    Set(value As CR.Logging.ALogBase)
                        MyBase.Logger = value
                    End Set
                End Property

                ''' <summary>
                ''' Loads the setting for amcon, takes the service's logger and reloads the SMS user
                ''' list. Call it before SendPlayerReport or SendconnectionAlert, or those sends
                ''' find no users. It does not change _amcon or _parent.
                ''' </summary>
                Public Sub Init(amcon As DAL.OBJ.AMConnection, parent As ServiceFuncs)
                    DAL.Serv.NeogateSettingSv.Inst.ZGetSetting(amcon)
                    Logger = parent.Logger
                    _Users = DAL.Serv.AnUserSv.Inst.ZGetallSmsUsers()
                End Sub

                ''' <summary>
                ''' Returns a String typed as Object. An empty list gives "", one machine gives "
                ''' Machine: &lt;id&gt;" with a break, and several give " Machines: " followed by
                ''' the ids joined with commas. cnt only marks whether a comma is needed.
                ''' </summary>
                Private Function GetMachineIDString(lstegm As List(Of DAL.OBJ.EGM)) As Object
                    Dim str As String = ""
                    Dim cnt As Integer
                    If lstegm.Count = 1 Then
                        str = str & " Machine: " & lstegm(0).MachineID & vbCrLf
                    ElseIf lstegm.Count > 1 Then
                        str &= " Machines: "
                        cnt = 0
                        For Each egm As DAL.OBJ.EGM In lstegm
                            If cnt = 0 Then
                                str &= egm.MachineID
                            Else
                                str = str & "," & egm.MachineID
                            End If
                            cnt += 1
                        Next
                    End If
                    Return str
                End Function

                ''' <summary>
                ''' Same joining rule as GetMachineIDString, applied to egmElectronicId, with "
                ''' GMID: " or " GMIDs: " as the label.
                ''' </summary>
                Private Function GetGMIDString(lstegm As List(Of DAL.OBJ.EGM)) As Object
                    Dim str As String = ""
                    Dim cnt As Integer
                    If lstegm.Count = 1 Then
                        str = str & " GMID: " & lstegm(0).egmElectronicId & vbCrLf
                    ElseIf lstegm.Count > 1 Then
                        str &= " GMIDs: "
                        cnt = 0
                        For Each egm As DAL.OBJ.EGM In lstegm
                            If cnt = 0 Then
                                str &= egm.egmElectronicId
                            Else
                                str = str & "," & egm.egmElectronicId
                            End If
                            cnt += 1
                        Next
                    End If
                    Return str
                End Function

                ''' <summary>
                ''' The message is the header/footer subject, a line break, then the body, built for
                ''' this connection's ConType. It goes to users in _Users who have SMS turned on and
                ''' accept PlayerTrax alerts.
                ''' </summary>
                Public Sub SendPlayerReport(alertdata As PSApp.IPSAData, rptMaker As DevReports.IReportmaker, egm As DAL.OBJ.EGM, mi As Overriders.ITLogicMemberInfo, id As PSLogic.PSAlertBuilder._InputDataBase) Implements IConnection2.SendPlayerReport
                    Dim hf As NMPApp.IHeaderFooter = id.GetHeaderFooter(egm, mi, AMCon.ConType, id)
                    Dim msg As New CR.Bytes.ByteAppender(hf.Subject & vbCrLf & hf.Body)
                    For Each usr As DAL.OBJ.AnUser In _Users
                        If usr.ShouldRecieveSMS AndAlso usr.ReceivePlayerTraxAlerts Then
                            MyBase.SendMessage(usr.MobileNumber, msg)
                        End If
                    Next
                End Sub

                ''' <summary>
                ''' Sends to users whose connection-alert choice is SMS or Both, regardless of
                ''' ShouldRecieveSMS. Or evaluates both comparisons. The input string is returned
                ''' unchanged.
                ''' </summary>
                Public Function SendconnectionAlert(str As String) As String
                    Dim msg As New CR.Bytes.ByteAppender(str)
                    For Each usr As DAL.OBJ.AnUser In _Users
                        If usr.ReceiveConnectionDataAlerts = NMPApp.ConnectionAlertType.SMS Or usr.ReceiveConnectionDataAlerts = NMPApp.ConnectionAlertType.Both Then
                            MyBase.SendMessage(usr.MobileNumber, msg)
                        End If
                    Next
                    Return str
                End Function

                ''' <summary>
                ''' Same layout as the other builder, but the machines come from alsd.EgMList.
                ''' Average Bet ends with a break here, and a Ticketed Funds Out line follows it.
                ''' </summary>
                Private Function BuildAMLAlertString(ad As DAL.OBJ.AlertData, alsd As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData) As CR.Bytes.ByteAppender
                    Dim str As String = ad.AlertTypestring
                    If ad.AlertType <> NMPApp.AlertdataType.WashdaySales Then
                        str = str & " " & ad.Severity.ToString()
                    End If
                    Dim egms As New List(Of DAL.OBJ.EGM)
                    If ad.IsMultiSession Then
                        str &= " Multi Session"
                        egms = PMH.GetEgms(alsd.EgMList)
                    Else
                        egms.Add(ad.EGM_Parent)
                    End If
                    str &= " Alert" & vbCrLf
                    str = str & " at " & ad.SiteName & vbCrLf
                    str = str & " Time: " & Format(ad.updatedTime, CR.DateFMT.LongDate) & vbCrLf
                    str &= GetMachineIDString(egms) & vbCrLf
                    str &= GetGMIDString(egms) & vbCrLf
                    str = str & " Cash In: " & Format(ad.FundsInAtAlert, "0,0.00") & vbCrLf
                    str = str & " Ticketed Funds In: " & Format(ad.TicketedFundsIn, "0,0.00") & vbCrLf
                    str = str & " Funds Out: " & Format(ad.FundOutDec, "0,0.00") & vbCrLf
                    str = str & " Games Played: " & CStr(ad.TotalGamesPlayed) & vbCrLf
                    str = str & " Turnover: " & Format(ad.TotalTurnover, "0,0.00") & vbCrLf
                    str = str & " GamesandSAPWon: " & Format(ad.GamesandSAPWonAtAlert, "0,0.00") & vbCrLf
                    str = str & " Average Bet: " & Format(ad.AveragBetAtAlert, "0,0.000") & vbCrLf
                    str = str & " Ticketed Funds Out: " & Format(ad.TicketedFundsOut, "0,0.00") & vbCrLf
                    Return New CR.Bytes.ByteAppender(str)
                End Function

                ''' <summary>
                ''' Forwards to the base client so the connection can be opened through
                ''' IConnection2.
                ''' </summary>
                Public Overrides Function Connect() As Boolean Implements IConnection2.Connect
                    Return MyBase.Connect()
                End Function

                ''' <summary>
                ''' Forwards to the base client so the connection can be closed through
                ''' IConnection2.
                ''' </summary>
                Public Overrides Sub Close() Implements IConnection2.Close
                    MyBase.Close()
                End Sub

                ''' <summary>
                ''' Same recipient filter as the other AML overloads; only the source of the
                ''' multi-session machine list differs.
                ''' </summary>
                Public Sub SendAMLAlert(ad As DAL.OBJ.AlertData, alsd As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData, allusers As List(Of DAL.OBJ.AnUser)) Implements IConnection2.SendAMLAlert
                    Dim msg As CR.Bytes.ByteAppender = BuildAMLAlertString(ad, alsd)
                    For Each usr As DAL.OBJ.AnUser In allusers
                        If usr.ShouldRecieveSMS AndAlso usr.MobileNumber <> "" AndAlso usr.ContainAlertType(ad.AlertType) AndAlso usr.PassSiteSeverityFilter(ad) Then
                            MyBase.SendMessage(usr.MobileNumber, msg)
                            Me.LogMe("sent sms to" & usr.UserID)
                        End If
                    Next
                End Sub

                ''' <summary>
                ''' Overload resolution picks the builder whose second parameter accepts
                ''' AdlNMSesTotalsNew, and that choice decides whether the Ticketed Funds Out line
                ''' appears.
                ''' </summary>
                Public Sub SendAMLAlert(ad As DAL.OBJ.AlertData, alsd As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew, allusers As List(Of DAL.OBJ.AnUser)) Implements IConnection2.SendAMLAlert
                    Dim msg As CR.Bytes.ByteAppender = BuildAMLAlertString(ad, alsd)
                    For Each usr As DAL.OBJ.AnUser In allusers
                        If usr.ShouldRecieveSMS AndAlso usr.MobileNumber <> "" AndAlso usr.ContainAlertType(ad.AlertType) AndAlso usr.PassSiteSeverityFilter(ad) Then
                            MyBase.SendMessage(usr.MobileNumber, msg)
                            Me.LogMe("sent sms to" & usr.UserID)
                        End If
                    Next
                End Sub

                ''' <summary>
                ''' SMS does not send generic output data; the empty body only satisfies
                ''' IConnection2.
                ''' </summary>
                Public Sub SendOutpdata(jd As Outputdata) Implements IConnection2.SendOutpdata
                End Sub

                Public Sub SendheartbeatifNeedeed() Implements IConnection2.SendheartbeatifNeedeed
                End Sub

                Public Function ManipulateObjForSending(innerobject As Object, at As NMPApp.Output.OutPutdataTypes) As Object Implements IConnection2.ManipulateObjForSending
                    Return innerobject
                End Function

                ''' <summary>
                ''' This report form sends nothing over SMS.
                ''' </summary>
                Public Sub SendPlayerReport(ad As PSDAL.OBJ.PSAlertData, rptMaker As DevReports.IReportmaker, egm As DAL.OBJ.EGM, mi As IMemberInfo, tots As AllAlertBuilder.MemberAlertBuilder.MSTotals) Implements IConnection2.SendPlayerReport
                End Sub

                ''' <summary>
                ''' This report form sends nothing over SMS.
                ''' </summary>
                Public Sub SendPlayerReport(ainfo As IPlayerAlertInfo) Implements IConnection2.SendPlayerReport
                End Sub

                ''' <summary>
                ''' Values are fixed at 0 to 3 so integers stored or compared elsewhere keep their
                ''' meaning.
                ''' </summary>
                Public Enum FailType As Integer
                    Connection = 0
                    Data = 1
                    ReConnected = 2
                    DataResumed = 3
                End Enum
            End Class

            Partial Public Class HTTpConnectionWithPDF
                Inherits HttpNoPDFConnection

                ''' <summary>
                ''' Passes the connection and parent to the base, which supplies _amcon and _parent.
                ''' </summary>
                Sub New(amcon As DAL.OBJ.AMConnection, parent As OutputConnectionHandler2)
                    MyBase.New(amcon, parent)
                End Sub

                ''' <summary>
                ''' egm is not used. With prefix P, host H and resource R, the result is P &amp; H
                ''' &amp; "/" &amp; R, or P &amp; H when R is empty.
                ''' </summary>
                Protected Overrides Function GetUrl(egm As DAL.OBJ.EGM) As String
                    Dim fullurl As String = AMCon.HttpPrefix & _amcon.HostName
                    If _amcon.Resource <> "" Then
                        fullurl &= "/" & _amcon.Resource
                    End If
                    Return fullurl
                End Function

                ''' <summary>
                ''' contenttype is returned ByRef as "application/pdf" so the caller can pass it to
                ''' the post. The report is built into a memory stream, and the "filePath" header
                ''' carries the report's file name.
                ''' </summary>
                Protected Function GetAMLReportContent(ad As DAL.OBJ.AlertData, sitecg As DAL.OBJ.SiteConfigSetting, ByRef contenttype As String) As Net.Http.HttpContent
                    contenttype = "application/pdf"
                    Dim rm As LorbeZo.ReportMaker2 = New AMReportLogic.HistoryIncTemp.WatchdataReport(ad, sitecg)

                    Dim sc As New Net.Http.StreamContent(rm.BuildandGetMemoryStream())
                    sc.Headers.Add("filePath", rm.ReportFilename)
                    sc.Headers.ContentType = New Net.Http.Headers.MediaTypeHeaderValue(contenttype)

                    Return sc
                End Function

                ''' <summary>
                ''' Site settings come from two parent levels up. Content is built before the URL,
                ''' so contenttype is already set when RunPost2 runs.
                ''' </summary>
                Protected Overloads Async Function SendPdfContent(ad As DAL.OBJ.AlertData) As Task
                    Dim contenttype As String = ""
                    Dim sitecg As DAL.OBJ.SiteConfigSetting = _parent._parent.SCF

                    Dim content As Net.Http.HttpContent = GetAMLReportContent(ad, sitecg, contenttype)
                    Dim url As String = GetUrl(ad.EGM_Parent)
                    Await RunPost2(content, contenttype, url, ad)

                End Function

                ''' <summary>
                ''' The base alert send runs first, then the PDF post. As an Async Sub it cannot be
                ''' awaited; it returns at the first incomplete await, so the post may still be
                ''' running after the caller continues.
                ''' </summary>
                Public Overloads Overrides Async Sub SendAMLAlert(ad As DAL.OBJ.AlertData, md As IMemberInfo, allextot As LorbeZo.Sessions.WGSessionex.exTotals, allusers As List(Of DAL.OBJ.AnUser))
                    MyBase.SendAMLAlert(ad, md, allextot, allusers)
                    Await SendPdfContent(ad)
                End Sub

            End Class
        End Class
    End Class
End Class
