' Delivers alert and player-report data from output connections to external endpoints, either over
' HTTP or as JSON over a reconnecting TCP socket. The HTTP class first stores the alert context
' through SetSessionData or SetPlayerReportData, then builds content from a report maker and hands
' it to RunPost2 with a media type taken from that content. The JSON socket class frames each JSON
' string with a trailing ETX byte and sends it only while its socket client is connected and
' running. The NotifyMe subclass keeps that transport but builds NotifyMe-specific JSON objects.
' OutputMessLogic supplies a dated message-log path under the registry's document folder.
Imports System.ServiceProcess
Imports ArchiveLogic
Imports CR.ThreadClasses
Imports CR.Logging
Imports NMPDAL.DAL.LogicObj
Imports SQLLib.Serv
Imports SQLLib.Serv.Init
Imports UpgraderApp.Registration
Imports NMPDAL
Imports DAL.OBJ
Imports DAL.Serv
Imports AlertBuilder
Imports SULogic.FileClient
Imports TComm
Imports TComm.ANewHope.Client
Imports TComSettings.Sock
Imports AmTraxDataEx
Imports NMPApp
Imports Newtonsoft.Json
Imports LorbeZo
Imports NMPApp.Input
Imports NMPApp.Output
Imports NMPApp.Registration
Imports LorbeZo.Reportmakers
Imports UpgraderApp
Imports CR.Bytes

Imports SintDelImport.TextParse.ComObjects

Imports PSApp.PlayerTracking

Imports LorbeZo.Reportmakers.IsessReportmakers
Imports PSLogic.PlayerTracking.Sessions

Imports PSLogic.PSAlertBuilder
Imports PSApp.PlayerTracking.DAL
Imports PSDAL.DAL.PlayerTrackingDB

Imports DevReports
Imports DAL.OBJ.EGM
Imports CyroRo.ServiceFuncs.AllAlertBuilder
Imports CyroRo.ServiceFuncs.OutputConnectionHandler2
Imports NMPApp.OutputCon
Imports AmShared.Classes.Interfaces
Imports CyroRo.ServiceFuncs.SessionEventInfoHolder
Imports CyroRo.ServiceFuncs.Overriders
Imports NMPApp.OutputCon.OutputMessLogic
Imports NMPDAL.DAL.AMDB
Imports NMPApp.Logic
Imports PSLogic.PSAlertBuilder.MachineHandling
Imports PSApp.PlayerTracking.Sessions
Imports PSApp
Imports PSDAL
Imports PSDAL.DAL.PSEventDB
Imports PSApp.PlayerTracking.DAL.PSEventDB
Imports PSApp.Sessions
Imports PSDAL.OBJ
Imports PSLogic.PlayerTracking
Imports PSLogic.PlayerTracking.AMDB
Imports PSLogic.Poller

Imports PSReportLogic.Alerts
Imports PSReportLogic.Alerts.Reportmakers.IsessReportMakers.PSSession
Imports PSLogic.PSAlertBuilder.AllAlertBuilderPS

Imports NMPDAL.OBJ
Imports NMPDAL.OBJ.NotifyMeData
Imports CyroRo.ServiceFuncs.AllAlertBuilder.MemberAlertBuilder
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Public Class ServiceFuncs
  Inherits CR.ThreadClasses.SafeThread
  Implements IGrandParent
  Implements IWinServFunctions
  Implements IRegGrandparent

  Partial Public Class OutputConnectionHandler2
    Inherits LoggingClass


    Partial Public Class ConImplements




      Partial Public Class HTTpConnectionWithPDF
        Inherits HttpNoPDFConnection

        ''' <summary>
        ''' Being an Async Sub, callers cannot await this: it returns at the first Await. The alert
        ''' context is stored before SendPdfContent is awaited for the same alert.
        ''' </summary>
        Public Overrides Async Sub SendAMLAlert(ad As AlertData, alsd As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData,
                                        allusers As List(Of AnUser))
          SetSessionData(ad, alsd, allusers)
          Await SendPdfContent(ad)
        End Sub
        ''' <summary>
        ''' Overload for the ADL session-totals type; it runs the same store-then-send sequence as
        ''' the overload above.
        ''' </summary>
        Public Overrides Async Sub SendAMLAlert(ad As DAL.OBJ.AlertData,
                                          alsd As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew,
                                          allusers As List(Of DAL.OBJ.AnUser))
          SetSessionData(ad, alsd, allusers)
          Await SendPdfContent(ad)
        End Sub


        ''' <summary>
        ''' Records the report data, resolves the target URL from the EGM, then posts the report
        ''' maker's content. The media type comes from the content's Content-Type header. For
        ''' example, "application/json; charset=utf-8" yields "application/json".
        ''' </summary>
        Friend Overrides Async Sub SendPlayerReport(ad As PSAlertData, rptMaker As IReportmaker, egm As DAL.OBJ.EGM,
                                                mi As ITLogicMemberInfo, tots As MemberAlertBuilder.MSTotals)

          SetPlayerReportData(ad, rptMaker, egm, mi, tots)
          Dim callurl As String = GetUrl(egm)
          Dim thc As HttpContent = rptMaker.BuildHttpContent()

          ' ContentType is Nothing when the report maker sets no header. In that case the type
          ' falls back to "application/pdf".
          Dim mt As MediaTypeHeaderValue = thc.Headers.ContentType
          Dim mtype As String
          If mt IsNot Nothing Then
            mtype = mt.MediaType
          Else
            mtype = "application/pdf"

          End If

          Await RunPost2(thc, mtype, callurl, ad)
        End Sub

        ''' <summary>
        ''' Same flow as the overload above, but the IPSAData object is passed to RunPost2 as the
        ''' alert argument.
        ''' </summary>
        Public Overrides Async Sub SendPlayerReport(ainfo As PSApp.IPSAData, rptMaker As IReportmaker,
                                              egm As DAL.OBJ.EGM, mi As ITLogicMemberInfo, id As _InputDataBase)
          SetPlayerReportData(ainfo, rptMaker, egm, mi, id)

          Dim callurl As String = GetUrl(egm)
          Dim thc As HttpContent = rptMaker.BuildHttpContent()

          Dim mt As MediaTypeHeaderValue = thc.Headers.ContentType
          Dim mtype As String
          If mt IsNot Nothing Then
            mtype = mt.MediaType
          Else
            mtype = "application/pdf"

          End If

          Await RunPost2(thc, mtype, callurl, ainfo)

        End Sub
        ''' <summary>
        ''' SetPlayerReportData and GetUrl run in every case. Nothing is posted when the bundle
        ''' carries no report maker.
        ''' </summary>
        Public Overrides Async Sub SendPlayerReport(ainfo As ServiceFuncs.OutputConnectionHandler2.IPlayerAlertInfo)

          SetPlayerReportData(ainfo)
          Dim callurl As String = GetUrl(ainfo.EGM)

          If ainfo.rptMaker IsNot Nothing Then
            Dim thc As HttpContent = ainfo.rptMaker.BuildHttpContent()

            Dim mt As MediaTypeHeaderValue = thc.Headers.ContentType
            Dim mtype As String
            If mt IsNot Nothing Then
              mtype = mt.MediaType
            Else
              mtype = "application/pdf"

            End If

            Await RunPost2(thc, mtype, callurl, ainfo.psad)

          End If


        End Sub

      End Class

      ''' <summary>
      ''' Keeps the base socket framing and changes only which JSON objects are built for alerts.
      ''' </summary>
      Public Class NotifymeJsonTCPIPConnection
        Inherits JsonTCPIPOutputCon

        Const ETX As Byte = &H3

        Public Sub New(amcon As DAL.OBJ.AMConnection, parent As OutputConnectionHandler2)
          MyBase.New(amcon, parent)
        End Sub


        Protected Overrides Function GetSettingsChild(amcon As DAL.OBJ.AMConnection) As AMConSetting
          Return MyBase.GetSettingsChild(amcon)
        End Function


        Protected Overrides Function GetnewJasonPlayerObject(ainfo As IPSAData, msr As IsessReportmaker,
                      egm As DAL.OBJ.EGM) As OutputConnectionHandler2.Objects.JsonPlayerAlertData
          ' Passes the parent's pass-filter list for this particular alert into the JSON object.
          Return New OutputConnectionHandler2.Objects.JsonNotifyMePlayerAlertData(ainfo, msr, egm, _parent.GetPlayerPassFilterList(ainfo))
        End Function

        Protected Overrides Function GetJsonAMLobject(ad As AlertData, alsd As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData) _
          As OutputConnectionHandler2.Objects.JsonAMLAlertData
          ' Of the session data, only its MD member is used.
          Return New OutputConnectionHandler2.Objects.NMJsonAlertData(ad, alsd.MD)
        End Function


        Public Sub InitRefresh(Optional bshouldindent As Boolean = False)



        End Sub

        ''' <summary>
        ''' Passes the underlying socket client's Connect result through unchanged.
        ''' </summary>
        Public Overrides Function Connect() As Boolean

          If _con.Connect Then

            Return True
          Else
            Return False

          End If

        End Function

        Private Sub DoNothing()

        End Sub

        ''' <summary>
        ''' The parameters are logged against the AMConnection first. The JSON string is then sent
        ''' with no EGM, and the output's jpdataobj goes along as the extra data.
        ''' </summary>
        Public Overrides Async Sub SendOutpdata(jd As Outputdata)
          Dim otype As OutPutdataTypes = jd.AlertType

          '###
          ' logging of parameters
          jd.LogSometimes(_amcon)
          ' end logging
          '###


          Await SendJsonString(jd.AlertType, jd.GetJsonString(), Nothing, jd.jpdataobj)


        End Sub

      End Class

      ''' <summary>
      ''' Sends JSON text over a socket client that is shared by Connect, Close and every send made
      ''' through this connection.
      ''' </summary>
      Public Class JsonTCPIPOutputCon
        Inherits JsonconnectionBase


        ''' <summary>
        ''' Appended after every JSON message so the receiver can tell where one message ends.
        ''' </summary>
        Const ETX As Byte = &H3
        Const ENQ As Byte = &H5

        Protected _con As SocClentWithReConnect

        ''' <summary>
        ''' Setting the logger also forwards it to the socket client, so both write to the same log.
        ''' The check covers the case where _con has not been assigned yet.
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


        Public Sub New(amcon As DAL.OBJ.AMConnection, parent As OutputConnectionHandler2)
          MyBase.New(amcon, parent)
          ' The AMConnection serves as the socket client's connection settings.
          _con = New Con(amcon)
          ' Copies whatever logger the base constructor left in _logger.
          _con.Logger = _logger
        End Sub

        Public Overrides Sub Close()
          _con.Close()
        End Sub

        ''' <summary>
        ''' If the socket is not connected and running, the message is dropped without error.
        ''' Otherwise the string's bytes followed by 0x03 are queued with no reply expected. The
        ''' returned Task is a started no-op, so an awaiting caller resumes without waiting on the
        ''' socket.
        ''' </summary>
        Public Overrides Function SendJsonString(otype As OutPutdataTypes, jasonstr As String, egm As DAL.OBJ.EGM, otherdata As Object) As Task

          If _con.IsConnectedandRunning Then
            Logsession(jasonstr)
            Dim ba As New TComm.ANewHope.BawithSoc
            ba.Append(jasonstr)
            ba.Append(ETX)
            ba.awaitreply = False
            _con.SendBuff(ba)
          End If

          Dim t = New Task(AddressOf DoNothing)
          t.Start()
          Return t
        End Function

        Private Sub DoNothing()

        End Sub

        Public Overrides Function Connect() As Boolean
          Return _con.Connect()
        End Function


        ''' <summary>
        ''' Concrete reconnecting client created from the connection settings. Its receive handler
        ''' has no body.
        ''' </summary>
        Protected Class Con
          Inherits SocClentWithReConnect
          Public Sub New(settings As IClientRegularConnectSettings)
            MyBase.New(settings)

          End Sub

          Public Overrides Function OnReceiveBytes(ba As TComm.ANewHope.BawithSoc) As TComm.ANewHope.BawithSoc

          End Function

        End Class

        ''' <summary>
        ''' Sends indented, serialized TestData as Debug output. It returns early when
        ''' ZGetCherryCheckSite finds no site. The placeholder EGM only carries that site.
        ''' </summary>
        Public Overrides Async Sub SendTestData()
          Dim testsite As Site = DAL.Serv.Sitesv.Inst.ZGetCherryCheckSite()
          If testsite Is Nothing Then
            Return
          End If


          Dim td As New TestData
          Dim jsondata As String = JsonConvert.SerializeObject(td, Formatting.Indented)
          Dim testegm = New EGM()
          testegm.Site_Parent = testsite
          ' Opens the connection explicitly, because SendJsonString sends nothing unless the
          ' socket is already connected and running. The connection is closed again after the send
          ' call.
          _con.Connect()
          Await SendJsonString(OutPutdataTypes.Debug, jsondata, testegm, td)

          _con.Close()
        End Sub

      End Class
    End Class


    Partial Public Class OutputMessLogic
      Inherits OutputMessage2

      ''' <summary>
      ''' Returns "Messagelog_" plus Now.fileDate() plus ".txt" inside an OutputMessages folder
      ''' under the registry's DocumentPath. That gives one log file per distinct fileDate value.
      ''' </summary>
      Public Shared Function GetPath() As String
        Dim myreg As New AmRegistry()
        Dim di As New IO.DirectoryInfo(myreg.DocumentPath & "\OutputMessages")
        ' Ensures the folder exists before the path is handed out. Create leaves an existing
        ' folder as it is.
        di.Create()

        GetPath = di.FullName & "\Messagelog_" & Now.fileDate() & ".txt"

      End Function

    End Class

  End Class


End Class
