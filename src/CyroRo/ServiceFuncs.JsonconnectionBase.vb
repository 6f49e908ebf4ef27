' Logs each output message as one line in a daily pipe-delimited file under the document path, and
' gives JSON output connections a shared base class. Old log files are pruned whenever a new day's
' file is started. The base constructor loads or builds the connection's settings child before any
' sending happens. Each alert and player-report method builds a JSON data object through
' overridable factory functions, serializes it without indentation using Newtonsoft.Json, and
' passes the string to the subclass's SendJsonString. Subclasses supply Connect, Close and the
' actual transport; by default the heartbeat does nothing and objects pass through unchanged.
Imports System.ServiceModel
Imports CyroRo.ServiceFuncs.FileTransfer
Imports NMPApp
Imports DAL.Serv
Imports DAL.OBJ
Imports CR.Logging
Imports PSDAL.OBJ
Imports DevReports
Imports DevExpress.Utils
Imports PSApp
Imports PSReportLogic
Imports PSReportLogic.Reports
Imports PSReportLogic.Reports.BetReports
Imports System.IO
Imports System.Net.Sockets
Imports Newtonsoft.Json
Imports PSDAL.Serv
Imports System.Net.Http
Imports YeaStarConnection
Imports CR.ExtensionMethods
Imports LorbeZo

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread


    Partial Public Class OutputConnectionHandler2
        Inherits LoggingClass


        Partial Public Class OutputMessLogic
            Inherits OutputMessage2

            ''' <summary>
            ''' Writes one record for this message, adding the column header row first only when the
            ''' day's file does not exist yet. Every exception is caught and dropped, so a failed
            ''' log write never reaches the caller.
            ''' </summary>
            Public Sub Save(amcon As AMConnection)

                Try

                    Dim di As New DirectoryInfo(SI._reg.DocumentPath & "\OutputMessages")

                    ' Create does nothing when the folder already exists, so this is safe to run
                    ' on every save.
                    di.Create()
                    ' The file name is the prefix plus the current FileDate value, so there is one
                    ' file per FileDate value. Deleteoldfiles parses that same shape, so changing
                    ' the prefix or the date format here also requires changing it there.
                    Dim fname As String = di.FullName & "\Messagelog_" & Now.FileDate & ".txt"

                    Dim fi As New FileInfo(fname)
                    Dim toadd As String = ""
                    If Not fi.Exists Then
                        toadd = "TimeSent|NotificationID|AlertName|OutputString|OutPutResult|OutputResultInfo|ConnectionName|UniqueId|SourceName|Headers|ExMessage" & vbCrLf
                    End If
                    toadd = toadd & Now.AusShortTime & "|"
                    toadd = toadd & NotificationID & "|"
                    toadd = toadd & AlertName & "|"
                    toadd = toadd & OutputString & "|"
                    toadd = toadd & OutPutResult & "|"
                    toadd = toadd & OutputResultInfo & "|"
                    toadd = toadd & amcon.AMName & "|"
                    toadd = toadd & UniqueId & "|"
                    toadd = toadd & SourceName & "|"
                    toadd = toadd & Headers.Cut(400) & "|"
                    toadd = toadd & ExMessage & vbCrLf
                    ' Fi's existence was read before the write, so the header choice and the write
                    ' mode agree. Pruning runs only when a new file is started, not on every save.
                    If fi.Exists Then
                        File.AppendAllText(fname, toadd)
                    Else
                        File.WriteAllText(fname, toadd)
                        Deleteoldfiles(di)
                    End If


                Catch ex As Exception

                End Try

            End Sub

            ''' <summary>
            ''' Deletes files in the log folder whose embedded date is more than three months old.
            ''' Names shorter than the prefix plus the date length are skipped. Longer names are
            ''' sliced at the prefix length without checking that the prefix matches.
            ''' </summary>
            Private Sub Deleteoldfiles(di As DirectoryInfo)

                Dim fis() As FileInfo = di.GetFiles

                Dim xdate As Date

                Dim sdate, sf As String
                xdate = #01/01/1900#
                For Each fi As FileInfo In fis
                    If fi.Name.Length < "Messagelog_".Length + Now.FileDate.Length Then Continue For
                    ' Takes the date part at a fixed offset. It reads the year from characters 0
                    ' to 3, the month from 5 to 6 and the day from 8 to 9, so the characters in
                    ' between are never checked.
                    sdate = fi.Name.Substring("Messagelog_".Length, Now.FileDate.Length)

                    sf = sdate.Substring(0, 4)
                    ' Any part that is not numeric stops the parsing, and the file is kept.
                    If IsNumeric(sf) Then
                        xdate = New Date(CInt(sf), 1, 1)
                        sf = sdate.Substring(5, 2)
                        If IsNumeric(sf) Then
                            ' Builds the date by offsets from the first day of the parsed year.
                            ' For example, month 03 and day 10 add 2 months and then 9 days.
                            xdate = xdate.AddMonths(CInt(sf) - 1)
                            sf = sdate.Substring(8, 2)
                            If IsNumeric(sf) Then
                                xdate = xdate.AddDays(CInt(sf) - 1)
                                ' A file whose date plus three months is still later than now is
                                ' kept.
                                If xdate.AddMonths(3) < Now Then
                                    fi.Delete()
                                End If
                            End If
                        End If

                    End If

                Next

            End Sub

        End Class


        Partial Public MustInherit Class JsonconnectionBase
            Inherits LoggingClass
            Implements IConnection2


            ''' <summary>
            ''' Shared with subclasses. The constructor attaches the settings child to this
            ''' connection object.
            ''' </summary>
            Protected _amcon As AMConnection
            Protected _parent As OutputConnectionHandler2

            Public Sub New(amcon As AMConnection, parent As OutputConnectionHandler2)
                _amcon = amcon
                ' GetSettingsChild is overridable and runs from the base constructor, so an
                ' override executes before the subclass constructor body has set any of its own
                ' fields.
                _amcon.AMCONSettings_Child = GetSettingsChild(amcon)
                _parent = parent
            End Sub

            ''' <summary>
            ''' Returns the stored settings for this connection. When none exist, it returns a fresh
            ''' object linked back to the connection, with machine and link types filled from the
            ''' enum helper. That new object is only returned, not saved here.
            ''' </summary>
            Protected Overridable Function GetSettingsChild(amcon As AMConnection) As AMConSetting
                Dim amconset As AMConSetting = AMConSettingSv.Inst.GetFromParent(amcon)
                If amconset Is Nothing Then
                    amconset = New AMConSetting
                    amconset.AMConnection_Parent = amcon
                    amconset.MachineTypes = CR.CSV.Converter.GetEnumallString(Of MachineTypes)
                    amconset.LinkTypes = CR.CSV.Converter.GetEnumallString(Of LinkTypes)
                End If
                Return amconset
            End Function



            Public Overridable Sub Logsession(jasonstr As String)
                ' Does nothing when either the shared instance or the connection is missing.
                ' Otherwise each log line is prefixed with the connection name.
                If SI IsNot Nothing AndAlso _amcon IsNot Nothing Then
                    SI.Logsession(_amcon.AMName & ":" & jasonstr)
                End If
            End Sub


            ''' <summary>
            ''' Subclasses receive the output data type, the serialized JSON, the EGM and the
            ''' original source object, which may be an alert or a player info object.
            ''' </summary>
            Public MustOverride Function SendJsonString(otype As Output.OutPutdataTypes, jasonstr As String, egm As EGM, otherobject As Object) As Task
            Public MustOverride Sub Close() Implements IConnection2.Close

            Public MustOverride Function Connect() As Boolean Implements IConnection2.Connect

            ''' <summary>
            ''' Default is no heartbeat. Connections that need one override this.
            ''' </summary>
            Public Overridable Sub SendheartbeatifNeedeed() Implements IConnection2.SendheartbeatifNeedeed

            End Sub

            ''' <summary>
            ''' Default passes the object through unchanged.
            ''' </summary>
            Public Overridable Function ManipulateObjForSending(innerobject As Object, at As Output.OutPutdataTypes) As Object Implements IConnection2.ManipulateObjForSending
                Return innerobject
            End Function

            Public ReadOnly Property AMCon As AMConnection Implements IConnection2.AMCon
                Get
                    Return _amcon
                End Get
            End Property

            ''' <summary>
            ''' Passes straight through to LoggingClass so that the interface and the base class
            ''' share one logger.
            ''' </summary>
            Public Overrides Property Logger() As ALogBase Implements IConnection2.Logger
                Get
                    Return MyBase.Logger
                End Get
                Set(value As ALogBase)
                    MyBase.Logger = value
                End Set
            End Property

            ''' <summary>
            ''' The factory overloads are overridable so a subclass can substitute its own JSON
            ''' shape. Here all three build from the member info, taking it from the session data in
            ''' the two overloads below.
            ''' </summary>
            Protected Overridable Function GetJsonAMLobject(ad As AlertData, md As IMemberInfo) As Objects.JsonAMLAlertData
                Return New Objects.JsonAMLAlertData(ad, md)
            End Function

            Protected Overridable Function GetJsonAMLobject(ad As AlertData, alsd As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData) As Objects.JsonAMLAlertData
                Return New Objects.JsonAMLAlertData(ad, alsd.MD)
            End Function
            Protected Overridable Function GetJsonAMLobject(ad As AlertData, alsd As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew) As Objects.JsonAMLAlertData
                Return New Objects.JsonAMLAlertData(ad, alsd.MD)
            End Function

            ''' <summary>
            ''' Compact output unless indentation is requested. The send methods below serialize
            ''' inline with the same compact setting.
            ''' </summary>
            Protected Function GetJsonstring(Obj As Object, Optional bshouldindent As Boolean = False) As String

                Dim Formatt As Formatting = Formatting.None

                If bshouldindent Then
                    Formatt = Formatting.Indented
                End If
                Return JsonConvert.SerializeObject(Obj, Formatt)

            End Function

            Protected Overridable Function GetnewJasonPlayerObject(ainfo As IPSAData, msr As LorbeZo.Reportmakers.IsessReportmaker, egm As EGM) As Objects.JsonPlayerAlertData

                Return New Objects.JsonPlayerAlertData(ainfo, msr, egm)

            End Function

            ''' <summary>
            ''' Builds the report only if it has not been built, so repeated calls do not rebuild
            ''' it. When the report maker is not an IsessReportmaker, the result is Nothing, and
            ''' serializing that produces the JSON text null.
            ''' </summary>
            Protected Overridable Function GetJasonPlayerObject(ainfo As IPSAData, rptMaker As IReportmaker, egm As EGM) As Objects.JsonPlayerAlertData

                If Not rptMaker.WasBuilt Then
                    rptMaker.BuildReport()
                End If
                Dim pajd As Objects.JsonPlayerAlertData
                Dim ssrm = TryCast(rptMaker, LorbeZo.Reportmakers.IsessReportmaker)

                If ssrm IsNot Nothing Then
                    pajd = GetnewJasonPlayerObject(ainfo, ssrm, egm)
                End If

                Return pajd

            End Function

            Protected Overridable Function GetNewPayerAlertData(ainfo As IPSAData, msr As LorbeZo.Reportmakers.IsessReportmaker, egm As EGM) As Objects.JsonPlayerAlertData
                Return New Objects.JsonPlayerAlertData(ainfo, msr, egm)
            End Function

            ''' <summary>
            ''' Sends the player info's pre-built JsonObject under that info's own data type. As an
            ''' Async Sub, it returns to the caller at the first Await, and the caller cannot wait
            ''' for the send or catch its errors.
            ''' </summary>
            Public Overridable Async Sub SendPlayerReport(ainfo As IPlayerAlertInfo) Implements IConnection2.SendPlayerReport


                Dim Formatt As Newtonsoft.Json.Formatting = Formatting.None

                Dim sRez = JsonConvert.SerializeObject(ainfo.JsonObject, Formatt)
                Await SendJsonString(ainfo.OutPutdataType, sRez, ainfo.EGM, ainfo)


            End Sub

            Public Overridable Async Sub SendPlayerReport(ad As PSDAL.OBJ.PSAlertData, rptMaker As IReportmaker, egm As EGM, mi As IMemberInfo, tots As AllAlertBuilder.MemberAlertBuilder.MSTotals) Implements IConnection2.SendPlayerReport

                ' The alert data doubles as the IPSAData for the player object. The resulting JSON
                ' is sent as a player alert with the alert as the source object.
                Dim pajd As Objects.JsonPlayerAlertData = GetJasonPlayerObject(ad, rptMaker, egm)

                Dim Formatt As Formatting = Formatting.None

                Dim sRez = JsonConvert.SerializeObject(pajd, Formatt)


                Await SendJsonString(Output.OutPutdataTypes.SentPayerAlert, sRez, egm, ad)

            End Sub


            ''' <summary>
            ''' The EGM comes from the alert's parent rather than from a parameter. The same holds
            ''' for the other two AML overloads.
            ''' </summary>
            Public Overridable Async Sub SendAMLAlert(ad As DAL.OBJ.AlertData, md As IMemberInfo, allextot As LorbeZo.Sessions.WGSessionex.exTotals, allusers As List(Of AnUser)) Implements IConnection2.SendAMLAlert

                Dim jad As Objects.JsonAMLAlertData = GetJsonAMLobject(ad, md)

                Dim Formatt As Formatting = Formatting.None

                Dim sRez = JsonConvert.SerializeObject(jad, Formatt)

                Await SendJsonString(Output.OutPutdataTypes.SentAMLAlert, sRez, ad.EGM_Parent, ad)

            End Sub

            Public Overridable Async Sub SendAMLAlert(ad As AlertData, alsd As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData, allusers As List(Of AnUser)) Implements IConnection2.SendAMLAlert

                ' The member info is taken from the session data through the matching factory
                ' overload.
                Dim jad As Objects.JsonAMLAlertData = GetJsonAMLobject(ad, alsd)

                Dim Formatt As Formatting = Formatting.None

                Dim sRez = JsonConvert.SerializeObject(jad, Formatt)

                Await SendJsonString(Output.OutPutdataTypes.SentAMLAlert, sRez, ad.EGM_Parent, ad)

            End Sub
            Public Overridable Async Sub SendAMLAlert(ad As AlertData, alsd As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew, allusers As List(Of AnUser)) Implements IConnection2.SendAMLAlert

                ' Same path as the overload above, but for the ADL session totals type.
                Dim jad As Objects.JsonAMLAlertData = GetJsonAMLobject(ad, alsd)

                Dim Formatt As Formatting = Formatting.None

                Dim sRez = JsonConvert.SerializeObject(jad, Formatt)

                Await SendJsonString(Output.OutPutdataTypes.SentAMLAlert, sRez, ad.EGM_Parent, ad)

            End Sub

            ''' <summary>
            ''' This Friend overload takes the logic member info type and is not part of the
            ''' interface. It follows the same build, serialize and send path as the public player
            ''' report overload.
            ''' </summary>
            Friend Overridable Async Sub SendPlayerReport(ad As PSDAL.OBJ.PSAlertData, rptMaker As IReportmaker, egm As EGM, mi As Overriders.ITLogicMemberInfo, tots As AllAlertBuilder.MemberAlertBuilder.MSTotals)

                Dim pajd As Objects.JsonPlayerAlertData = GetJasonPlayerObject(ad, rptMaker, egm)

                Dim Formatt As Formatting = Formatting.None

                Dim sRez = JsonConvert.SerializeObject(pajd, Formatt)

                Await SendJsonString(Output.OutPutdataTypes.SentPayerAlert, sRez, egm, ad)


            End Sub

        End Class

    End Class


End Class
