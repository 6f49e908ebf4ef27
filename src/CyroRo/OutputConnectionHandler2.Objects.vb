' Defines the JSON payload classes sent to outbound alert connections and the base sending path
' that turns output data into JSON strings. SendOutpdata routes player alert data through
' SendPlayerReport, which builds a player object, serializes it and hands it to SendJsonString.
' Other data goes straight to SendJsonString with its own JSON text. OutPutConnectionList loads
' sites and web output connections from the database services and wraps each connection in a
' read-only view. The alert classes share AlertBase, whose JsonProperty Order values arrange the
' serialized fields, and subclasses add AML, player or notify-me members.
Imports MivaLio
Imports SQLLib.Serv
Imports DAL.Serv
Imports DAL.OBJ
Imports NMPApp
Imports Newtonsoft.Json

Partial Public Class ServiceFuncs
	Inherits CR.ThreadClasses.SafeThread

	Partial Public Class OutputConnectionHandler2
		Inherits CR.Logging.LoggingClass


		Partial Public MustInherit Class JsonconnectionBase
			Inherits CR.Logging.LoggingClass
			Implements IConnection2


			''' <summary>
			''' Declared Async Sub, so callers cannot await it to learn when the send has finished.
			''' </summary>
			Public Overridable Async Sub SendOutpdata(jd As Outputdata) Implements IConnection2.SendOutpdata

				Dim pd = TryCast(jd, AinfoPlayerData)
				' The test compares exact types, so a subclass of AinfoPlayerData takes the Else
				' branch.
				If jd.GetType Is GetType(AinfoPlayerData) Then
					Me.SendPlayerReport(pd.Ainfo)
				Else
					' Non-player data supplies its own alert type and JSON text, and no EGM is
					' passed, so that argument is Nothing.
					Await Me.SendJsonString(jd.alertType, jd.GetJsonString, Nothing, jd.jpdataobj)
				End If
			End Sub


			''' <summary>
			''' Builds the player object from the alert data, report maker and EGM, serializes it as
			''' compact single-line JSON, and sends it tagged as player alert data along with the
			''' EGM and alert data.
			''' </summary>
			Public Overridable Async Sub SendPlayerReport(ainfo As PSApp.IPSAData, rptMaker As DevReports.IReportmaker, egm As DAL.OBJ.EGM, mi As Overriders.ITLogicMemberInfo, id As PSLogic.PSAlertBuilder._InputDataBase) Implements IConnection2.SendPlayerReport
				Dim jasonObject = Me.GetJasonPlayerObject(ainfo, rptMaker, egm)
				Dim jsonstring = Newtonsoft.Json.JsonConvert.SerializeObject(jasonObject, Newtonsoft.Json.Formatting.None)

				Await Me.SendJsonString(NMPApp.Output.OutPutdataTypes.PlayerAlertdata, jsonstring, egm, ainfo)


			End Sub


			Public Overridable Async Sub SendTestData()

			End Sub

		End Class

		Partial Public Class Objects

			''' <summary>
			''' Pairs a venue id with its variable sub-resource; InitfromDB fills the second value
			''' from the site's CherryCheckVenueId.
			''' </summary>
			Public Class SiteData
				Public Sub New()
				End Sub
				Public Sub New(venueid As String, variableSubResource As String)
					Me.Venueid = venueid
					Me.VariableSubResource = variableSubResource
				End Sub
				Public Property Venueid As String
				Public Property VariableSubResource As String

			End Class

			Public Class OutPutConnectionList
				''' <summary>
				''' Builds a fresh list from the database: one SiteData per site returned by Sitesv,
				''' and one OutPutConnectionObj per web output connection whose
				''' UseNotifyMeConfirmation is set, dropping the rest. With no sites or no matching
				''' connections, the lists are empty rather than Nothing.
				''' </summary>
				Public Shared Function InitfromDB() As OutPutConnectionList
					Dim ol As New OutPutConnectionList
					With ol
						.SiteList = New List(Of SiteData)
						For Each s In Sitesv.Inst.Getall
							.SiteList.Add(New SiteData(s.VenueId, s.CherryCheckVenueId))
						Next

						.ConnectionList = New List(Of OutPutConnectionObj)
						For Each c In AMConnectionSv.Inst.GetwebOutputConnections
							If c.UseNotifyMeConfirmation Then
								.ConnectionList.Add(New OutPutConnectionObj(c))
							End If

						Next

					End With
					Return ol
				End Function

				Public Sub New()

				End Sub

				Public Property SiteList As List(Of SiteData)
				Public Property ConnectionList As List(Of OutPutConnectionObj)

				''' <summary>
				''' Read-only view over an AMConnection; each property reads the wrapped connection
				''' when called, so later changes to it show through.
				''' </summary>
				Public Class OutPutConnectionObj

					Public Sub New(amcon As AMConnection)
						_amcon = amcon
					End Sub

					Private _amcon As AMConnection
					Public ReadOnly Property UseBearerToken As Boolean
						Get
							Return _amcon.UseBearerToken
						End Get
					End Property

					Public ReadOnly Property HostName As String
						Get
							Return _amcon.HostName
						End Get
					End Property

					Public ReadOnly Property Resource As String
						Get
							Return _amcon.Resource
						End Get
					End Property
					Public ReadOnly Property UserId As String
						Get
							Return _amcon.UserId
						End Get
					End Property
					Public ReadOnly Property PrimaryKey As Integer
						Get
							' CInt throws OverflowException if the key falls outside the Integer
							' range.
							Return CInt(_amcon.PrimaryKey)
						End Get
					End Property

					''' <summary>
					''' Not filled from the AMConnection, so it stays 0, and UseVariableSubResource
					''' stays False, unless a caller sets them.
					''' </summary>
					Public Property GoodStatusCode As Integer

					Public Property UseVariableSubResource As Boolean

					Public ReadOnly Property DecryptedPassword As String
						Get
							Return _amcon.DecryptedPassword
						End Get
					End Property
				End Class

			End Class

			''' <summary>
			''' Common JSON shape for alerts; Order values sort the output fields, and most string
			''' fields start as empty text so they serialize as "" rather than null.
			''' </summary>
			Public Class AlertBase


				<JsonProperty(Order:=1)>
				Public Overridable ReadOnly Property CustomIdentifier As String
					Get
						' Fixed identifier for this shape; JsonPlayerAlertData overrides it with
						' its own value.
						Return "SELTETO"
					End Get
				End Property
				<JsonProperty(Order:=1)>
				Public Overridable Property VenueId As String = ""
				<JsonProperty(Order:=2)>
				Public Overridable Property GMID As String = ""

				<JsonProperty(Order:=3)>
				Public Overridable Property MachineId As String = ""
				<JsonProperty(Order:=4)>
				Public Overridable Property SerialNumber As String = ""
				<JsonProperty(Order:=5)>
				Public Overridable Property GameName As String = ""
				<JsonProperty(Order:=6)>
				Public Overridable Property AlertTime As Date

				<JsonProperty(Order:=7)>
				Public Overridable Property AlertType As String
				<JsonProperty(Order:=8)>
				Public Overridable Property AlertSeverity As String
				''' <summary>
				''' The base value is always empty and carries no JsonProperty attribute; subclasses
				''' override it to read the threshold from their source data.
				''' </summary>
				Public Overridable ReadOnly Property AlertThreshhold As String = ""

			End Class

			Public Class TestObject
				Inherits AlertBase

				''' <summary>
				''' Fills every field with placeholder text and the current local time, giving a
				''' complete payload without a real alert.
				''' </summary>
				Public Sub New()
					VenueId = "VenueId"
					GMID = "GMID"
					MachineId = "MachineId"
					SerialNumber = "SerialNumber"
					GameName = "GameName"

					AlertTime = Now
					AlertType = "Test"
					AlertSeverity = "Not Bad"
				End Sub

			End Class

			Public Class ObjectTypes
				Public Const AMLAlertData As Byte = 4
				Public Const PlayerAlertData As Byte = 5
			End Class


			Public Class JsonAMLAlertData
				Inherits AlertBase

				Public Sub New()
				End Sub
				''' <summary>
				''' Copies identifying fields and metrics from the alert; member fields are set only
				''' when md is given, otherwise they stay Nothing.
				''' </summary>
				Public Sub New(ad As AlertData, md As IMemberInfo)
					_ad = ad
					VenueId = ad.VenueId
					GMID = ad.egmElectronicId
					GameName = ad.GameName
					SerialNumber = ad.SerialNo
					MachineId = ad.MachineId
					AlertTime = ad.updatedTime

					AlertType = ad.AlertType.ToString
					AlertSeverity = ad.Severity.ToString

					AlertData = New Details(ad)
					AML_Message_Id = ad.PrimaryKey


					If md IsNot Nothing Then
						MemberId = md.MemberId
						MemberName = md.MemberName
					End If

				End Sub

				''' <summary>
				''' TagLocation, TagNumber and AlertThreshhold read _ad with no null check, so they
				''' need an instance built with the AlertData constructor; the parameterless
				''' constructor leaves _ad Nothing.
				''' </summary>
				Public ReadOnly Property TagLocation As String
					Get
						Return _ad.Tag_Location
					End Get
				End Property
				Public ReadOnly Property TagNumber As Integer
					Get
						Return _ad.Tag_Number
					End Get
				End Property
				Public ReadOnly Property NotificationIdentifier As Integer
					Get
						If _ad IsNot Nothing Then
							Return _ad.Notification_ID
						End If
						' Nothing converts to 0 for Integer, so a missing alert yields 0.
						Return Nothing

					End Get
				End Property

				<JsonProperty(Order:=9)>
				Public Overrides ReadOnly Property AlertThreshhold As String

					Get
						Return _ad.Threshold

					End Get
				End Property

				<JsonIgnore>
				Dim _ad As AlertData

				Public Property MemberId As String

				Public Property MemberName As String

				Public Property AML_Message_Id As Long
				<JsonProperty(Order:=10)>
				Public Property AlertData As Details


				Public Class Details
					Public Sub New(ad As AlertData)
						FundsInAtAlert = ad.AllFundsInDec
						FundsOutAtAlert = ad.FundOutDec
						TurnoverAtAlert = ad.TurnoverDec
						' Wins add the wins meter to the games-and-SAP-won value, e.g. 120 + 30
						' gives 150.
						WinsAtAlert = ad.WinsMeteratAlert + ad.GamesandSAPWonAtAlert
						GamesPlayedAtAlert = ad.TotalGamesPlayed
					End Sub
					Public Property FundsInAtAlert As Double
					Public Property FundsOutAtAlert As Double
					Public Property TurnoverAtAlert As Double
					Public Property WinsAtAlert As Double
					Public Property GamesPlayedAtAlert As Integer
				End Class

			End Class

			Public Class NMJsonAlertData
				Inherits JsonAMLAlertData
				Public Sub New(ad As AlertData, md As IMemberInfo)
					MyBase.New(ad, md)
					' Carries the target connection keys from the alert data alongside the base
					' fields.
					OutputConnectPKs = ad.OutputConnectPKs
				End Sub

				Public Property OutputConnectPKs As List(Of Integer)


			End Class


			Public Class JsonPlayerAlertData
				Inherits AlertBase

				Public Sub New()
				End Sub
				<JsonIgnore>
				Dim _ad As PSApp.IPSAData

				Dim _egm As EGM


				Public Property PlayerAlertMessage_ID As Long
				''' <summary>
				''' Replaces the base identifier, so player alerts can be told apart from AML alerts
				''' that use the same JSON shape.
				''' </summary>
				Public Overrides ReadOnly Property CustomIdentifier As String
					Get
						Return "PLAYTRAX"
					End Get
				End Property

				<JsonProperty(Order:=12)>
				Public ReadOnly Property TagNumber As Integer
					Get
						If _egm IsNot Nothing Then
							Return _egm.Tag_Number
						End If
						' Returns 0 when no EGM is held, since Nothing converts to 0 for Integer.
						Return Nothing

					End Get
				End Property

				<JsonProperty(Order:=13)>
				Public ReadOnly Property TagLocation As String
					Get
						If _egm IsNot Nothing Then
							Return _egm.Tag_Location
						End If
						Return ""

					End Get
				End Property

				<JsonProperty(Order:=11)>
				Public Property AlertData As DetailsBase

				''' <summary>
				''' egm and msr must not be Nothing, as both are dereferenced; identifying fields
				''' come from the EGM, and time, type and severity come from the alert data.
				''' </summary>
				Public Sub New(ad As PSApp.IPSAData, msr As LorbeZo.Reportmakers.IsessReportmaker, egm As EGM)
					_ad = ad
					_egm = egm
					VenueId = egm.VenueId
					GMID = egm.egmElectronicId
					GameName = egm.GameName
					SerialNumber = egm.SerialNo
					MachineId = egm.MachineID

					AlertTime = ad.UpdateTime
					AlertType = ad.AlertypeString
					AlertSeverity = ad.AlertName


					' The report maker decides the details shape: MemberDetails when it has member
					' data, otherwise DetailsBase; the property is typed DetailsBase, so either
					' one serializes under AlertData.
					If msr.HasMemberdata Then
						AlertData = New MemberDetails(ad, msr, egm)
					Else
						AlertData = New DetailsBase(ad, msr, egm)
					End If

					PlayerAlertMessage_ID = ad.PlayerAlertMessage_ID

				End Sub

				Public ReadOnly Property NotificationIdentifier As Integer
					Get
						If _ad IsNot Nothing Then
							Return _ad.Notification_ID
						End If
						Return Nothing

					End Get
				End Property

				<JsonProperty(Order:=11)>
				Public Overrides ReadOnly Property AlertThreshhold As String

					Get
						' Returns an empty string when the alert has no parent alert; _ad itself
						' must be set, which only the full constructor does.
						If _ad.PlayerAlert_parent IsNot Nothing Then
							Return _ad.PlayerAlert_parent.Threshhold
						End If

						Return ""

					End Get
				End Property

				Public Shared Function CreateTestData() As JsonPlayerAlertData

				End Function
			End Class

			Partial Public Class JsonNotifyMePlayerAlertData
				Inherits JsonPlayerAlertData

				''' <summary>
				''' No constructor here sets this list; a caller fills it after construction.
				''' </summary>
				Public Property OutputConnectPKs As List(Of Integer)

			End Class

		End Class

	End Class
End Class
