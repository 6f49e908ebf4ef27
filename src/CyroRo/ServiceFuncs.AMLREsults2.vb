' Rates a set of session totals against configured thresholds to pick an alert severity, and also
' holds JSON alert detail types and a member pass-through socket group. AMLS builds a fresh
' dictionary of six weighted factors from its settings and wraps it in AMLREsults2. GetTotalRating
' loads the same session totals into every factor. It returns a zero rating if the funds in/out
' proximity or funds-in factor is below its threshold. Otherwise it multiplies the funds-in plus
' funds-out weighted values by the sum of the others and maps the product to a colour-coded
' severity. FactorBase3 gives factors shared cent-to-dollar conversions and an exponential
' limiter.
Imports Aristocrat.SocketWrapper
Imports MivaLio.ThreadQueue
Imports CR.Bytes
Imports SULogic.FileClient
Imports SULogic.Serv
Imports System.Data.SqlClient
Imports CR
Imports CR.Configobjects
Imports CR.Storage
Imports CR.Logging
Imports LorbeZo
Imports NMPDAL
Imports CR.ThreadClasses

Imports MivaLio.Mailer
Imports LorbeZo.Centaurus
Imports MivaLio.XML
Imports DAL.OBJ
Imports DAL.Serv
Imports MivaLio


Imports CR.Buttons
Imports PSD = PSDAL.OBJ
Imports PSL = PSLogic
Imports PSA = PSApp
Imports NMPApp
Imports LorbeZo.Verification
Imports PSLogic
Imports PSLogic.SoapData
Imports PSDAL
Imports DBM = DAL.Downloader.DBModules
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Net.Sockets
Imports SQLLib
Imports CR.Msg
Imports SQLLib.DB
Imports SQLLib.Serv
Imports LorbeZo.Sessions
Imports CR.Text
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports TComm.ANewHope
Imports UpgraderApp
Imports YbaApp.Classes
Imports YbaApp.Serv
Imports System.Drawing
Imports System.Dynamic
Imports PSReportLogic.PlayerFutureTrial3
Imports SintDelImport
Imports LorbeZo.AllRules
Imports System.Windows.Documents
Imports System.Windows
Imports ArchiveLogic.ArchExport
Partial Public Class ServiceFuncs
	Inherits ThreadClasses.SafeThread
	Implements SQLLib.Serv.Init.IWinServFunctions
	Implements IGrandParent
	Implements Registration.IRegGrandparent

#Region " connections "

	Partial Public Class OutputConnectionHandler2
		Inherits CR.Logging.LoggingClass

		Partial Public Class Objects

			Partial Public Class JsonNotifyMePlayerAlertData
				Inherits ServiceFuncs.OutputConnectionHandler2.Objects.JsonPlayerAlertData

				Private _Notification_ID As Integer

				Public Property Notification_ID As Integer
					Get
						Return _Notification_ID
					End Get
					Set(value As Integer)
						_Notification_ID = value
					End Set
				End Property

				''' <summary>
				''' Passes the alert, report maker and machine to the base constructor, then records
				''' which output connections the alert targets and copies its notification id from
				''' the alert data.
				''' </summary>
				Public Sub New(ainfo As PSA.IPSAData, msr As Reportmakers.IsessReportmaker, egm As DAL.OBJ.EGM, OutputConnectPKs As List(Of Integer))
					MyBase.New(ainfo, msr, egm)
					Me.OutputConnectPKs = OutputConnectPKs
					Me.Notification_ID = ainfo.Notification_ID
				End Sub
			End Class

			''' <summary>
			''' Serialization view of an alert: each property reads through to the alert data or
			''' report maker when Json.NET serializes it, except the session list, which is fetched
			''' once here.
			''' </summary>
			Public Class DetailsBase
				Protected _ainfo As PSA.IPSAData
				Protected _msr As Reportmakers.IsessReportmaker
				Protected _egm As DAL.OBJ.EGM
				Protected _SessionDataList As List(Of Reportmakers.SessionReportMaker.Sessiondata)
				Public Sub New(ainfo As PSA.IPSAData, msr As Reportmakers.IsessReportmaker, egm As DAL.OBJ.EGM)
					_ainfo = ainfo
					_msr = msr
					_egm = egm
					' GetSessionDatalist is called only at construction, so SessionDataList
					' returns whatever list reference existed then rather than querying again.
					_SessionDataList = msr.GetSessionDatalist
				End Sub

				''' <summary>
				''' Json.NET writes properties in ascending Order, so these base fields follow the
				''' member id and name (orders 1 and 2) declared in MemberDetails.
				''' </summary>
				<JsonPropertyAttribute(Order:=3)>
				Public ReadOnly Property StartTimeAtMachine() As DateTime
					Get
						Return _ainfo.StartTimeAtMachine
					End Get
				End Property

				<JsonPropertyAttribute(Order:=4)>
				Public ReadOnly Property TimeAtMachine() As String
					Get
						Return _ainfo.TimeAtMachineDesc
					End Get
				End Property

				<JsonPropertyAttribute(Order:=5)>
				Public ReadOnly Property LossPercentageAtAlert() As Double
					Get
						' When the report maker has no alert data the null-conditional yields
						' Nothing and If falls back to 0, so the JSON shows 0 rather than null;
						' the same applies to funds-in and games played below.
						Return If(_msr.PSAlertData?.Loss_Percentage, 0)
					End Get
				End Property

				<JsonPropertyAttribute(Order:=6)>
				Public ReadOnly Property FundsInAtAlert() As Double
					Get
						Return If(_msr.PSAlertData?.Funds_InDec, 0)
					End Get
				End Property

				<JsonPropertyAttribute(Order:=7)>
				Public ReadOnly Property FundsOutAtAlert() As Decimal
					Get
						' Unlike the other at-alert figures, funds out comes from the alert data
						' itself, not from the report maker's alert record.
						Return _ainfo.FundoutDec
					End Get
				End Property

				<JsonPropertyAttribute(Order:=8)>
				Public ReadOnly Property GamesPlayedAtAlert() As Integer
					Get
						Return If(_msr.PSAlertData?.GamesPlayed, 0)
					End Get
				End Property

				<JsonPropertyAttribute(Order:=8)>
				Public ReadOnly Property SessionDataList() As List(Of Reportmakers.SessionReportMaker.Sessiondata)
					Get
						Return _SessionDataList
					End Get
				End Property
			End Class

			''' <summary>
			''' Adds member identity to the base details; its orders 1 and 2 place id and name ahead
			''' of the inherited session fields in the JSON.
			''' </summary>
			Public Class MemberDetails
				Inherits DetailsBase
				Public Sub New(ainfo As PSA.IPSAData, msr As Reportmakers.IsessReportmaker, egm As DAL.OBJ.EGM)
					MyBase.New(ainfo, msr, egm)

				End Sub

				<JsonPropertyAttribute(Order:=1)>
				Public ReadOnly Property MemberId() As String
					Get
						Return _ainfo.MemberId
					End Get
				End Property

				<JsonPropertyAttribute(Order:=2)>
				Public ReadOnly Property MemberName() As String
					Get
						Return _ainfo.MemberName
					End Get
				End Property
			End Class
		End Class

		''' <summary>
		''' Contract for an output connection: player reports and alerts come in several overloads,
		''' each taking a different shape of session totals, alongside connect, close, heartbeat and
		''' generic output-data sending.
		''' </summary>
		Public Interface IConnection2
			Sub SendPlayerReport(ainfo As ServiceFuncs.OutputConnectionHandler2.IPlayerAlertInfo)
			Sub SendPlayerReport(ad As PSD.PSAlertData, rptMaker As DevReports.IReportmaker, egm As DAL.OBJ.EGM, mi As IMemberInfo, tots As AllAlertBuilder.MemberAlertBuilder.MSTotals)
			Sub SendPlayerReport(alertdata As PSA.IPSAData, rptMaker As DevReports.IReportmaker, egm As DAL.OBJ.EGM, mi As Overriders.ITLogicMemberInfo, id As PSL.PSAlertBuilder._InputDataBase)

			'======================= AML STUFF GOES HERE ===========================					
			Sub SendAMLAlert(ad As DAL.OBJ.AlertData, md As IMemberInfo, allextot As LorbeZo.Sessions.WGSessionex.exTotals, allusers As List(Of DAL.OBJ.AnUser))
			Sub SendAMLAlert(ad As DAL.OBJ.AlertData, alsd As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData, allusers As List(Of DAL.OBJ.AnUser))
			Sub SendAMLAlert(ad As DAL.OBJ.AlertData, alsd As PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew, allusers As List(Of DAL.OBJ.AnUser))
			Function Connect() As Boolean
			Sub Close()
			Property Logger As CR.Logging.ALogBase
			ReadOnly Property AMCon As DAL.OBJ.AMConnection
			Sub SendOutpdata(od As ServiceFuncs.OutputConnectionHandler2.Outputdata)
			Sub SendheartbeatifNeedeed()
			''' <summary>
			''' Lets a connection reshape an object for the given output data type before it is
			''' sent.
			''' </summary>
			Function ManipulateObjForSending(innerobject As Object, at As NMPApp.Output.OutPutdataTypes) As Object
		End Interface

		''' <summary>
		''' Alert information carrying the alert record, machine and member, plus the users to email
		''' inherited from IAlertInfoBase.
		''' </summary>
		Public Interface IAlertInfoAML
			Inherits IAlertInfoBase, Overriders.INMsessionviewID
			Property Ad As AlertData
			ReadOnly Property EGM As DAL.OBJ.EGM
			ReadOnly Property MemberInfo As NMPApp.IMemberInfo
		End Interface

		Public Interface IAlertInfoBase
			Function GetEmailUsers() As List(Of DAL.OBJ.AnUser)
		End Interface
	End Class

	''' <summary>
	''' Group of client sockets, one per member pass-through connection, fed from a single
	''' background queue.
	''' </summary>
	Friend Class MemberPassThroughConnections
		Inherits PassThroughConnections

		''' <summary>
		''' Rebuilds the socket list from the current connection configuration, so calling Init
		''' again replaces rather than appends; each new socket shares the service logger.
		''' </summary>
		Public Overrides Sub Init()
			_lst.Clear()
			For Each amcon As AMConnection In AMConnectionSv.Inst.GetmemberPassthroughConnections
				_lst.Add(New ClientSock(amcon))
				_lst.Last.Logger = SI.Logger
			Next
		End Sub

		''' <summary>
		''' Buffers are queued only when at least one socket exists; with no configured connections
		''' they are logged and discarded.
		''' </summary>
		Friend Overrides Sub AddtoOutputque(ba As ByteAppender)
			LogAlways(" MemberPassThroughConnections addded to queue")
			If (_lst.Count > 0) Then
				_queue.AddToQue(ba)
			End If
		End Sub

		''' <summary>
		''' Connects every socket first, then starts the queue, and only when sockets exist,
		''' matching the guard in AddtoOutputque.
		''' </summary>
		Public Overrides Sub ConnectandStart()
			LogAlways(" ConnectandStart")

			For Each cs As ClientSock In _lst
				LogAlways(" MemberPassThroughConnections found one to connect")
				cs.Connect()
			Next
			If (_lst.Count > 0) Then
				_queue.Start()
			End If
		End Sub


		''' <summary>
		''' Shadows hides the base member instead of overriding it, so this version runs only when
		''' called through a MemberPassThroughConnections reference; a PassThroughConnections
		''' reference runs the base method.
		''' </summary>
		Public Overridable Shadows Sub StopandClose()
			For Each cs As ClientSock In _lst
				LogAlways(" MemberPassThroughConnections found one to close")
				cs.Close()
			Next
			If (_lst.Count > 0) Then
				LogAlways(" MemberPassThroughConnections stop queue")
				_queue.UseSyncronousClose = False
				_queue.Close()
			End If
		End Sub

		''' <summary>
		''' Sends one buffer to every socket that is both enabled and connected; a disconnected
		''' socket just logs and skips the buffer, with no retry or holding here.
		''' </summary>
		Protected Overrides Sub SendToSockets(ba As ByteAppender)
			LogInDebug("SendToSockets ")
			For Each cs As ClientSock In _lst
				If (cs.AmCon.Enabled) Then
					If cs.IsConnectedandRunning Then
						LogInDebug("send " & ba.GetCPlusPlusString(False))
						cs.SendBuff(ba, False)
					Else
						LogAlways(cs.AmCon.AMName & " not connected ")
					End If
				Else
					LogInDebug(cs.AmCon.AMName & " not enabled ")
				End If
			Next
		End Sub

		''' <summary>
		''' Thread queue of byte buffers whose worker runs the delegate passed in; it keeps a
		''' reference to the owning connection group and reports a fixed queue name.
		''' </summary>
		Protected Class baque
			Inherits ThreadQueue(Of ByteAppender)
			Private _parent As PassThroughConnections

			Public Sub New(del As Action(Of ByteAppender), parent As PassThroughConnections)
				MyBase.New(del)
				_parent = parent
			End Sub

			Protected Overrides ReadOnly Property Name As String
				Get
					Return "Member Passthrough queue"
				End Get
			End Property
		End Class
	End Class


#End Region

#Region " Ams settings"

	Partial Public Class AMLS
		Inherits AMLSetting
		''' <summary>
		''' Reports the base settings type rather than AMLS, so type-based lookups treat this class
		''' as a plain AMLSetting.
		''' </summary>
		Public Overrides ReadOnly Property GetTypeLookup As System.Type
			Get
				Return GetType(AMLSetting)
			End Get
		End Property

		''' <summary>
		''' Each call builds a new factor dictionary, so separate results objects never share factor
		''' state or loaded session totals.
		''' </summary>
		Public Function Getamlresults2() As AMLREsults2
			Return New AMLREsults2(GetFactordict, Me)
		End Function

		''' <summary>
		''' Builds exactly six factors keyed by type; Dictionary.Add throws on a duplicate key. Only
		''' funds-in gets a configured limit; three factors receive -1 and the last two use their
		''' own constructors' defaults.
		''' </summary>
		Public Function GetFactordict() As Dictionary(Of FactorTypes, AMLREsults2.IFactor)
			Dim lst As New Dictionary(Of FactorTypes, AMLREsults2.IFactor)
			lst.Add(FactorTypes.FundsIn, New AMLREsults2.FundInFactor(Me.FundsInThreshold, Me.FundsInWeighting, Me.FundsInLimitingConstant))
			lst.Add(FactorTypes.TurnFi, New AMLREsults2.TurnoverFI(Me.TurnoverToFundsInThreshold, Me.TurnoverToFundsInWeighting, -1))
			lst.Add(FactorTypes.AveBet, New AMLREsults2.AveragebetFactor(Me.AverageBetThreshold, Me.AverageBetWeighting, -1))
			lst.Add(FactorTypes.FundsOut, New AMLREsults2.FundsOutFactor(Me.WinsToCashOutPercentThreshold, Me.CashOutWeighting, Me, -1))
			lst.Add(FactorTypes.GamesPlayed, New AMLREsults2.GamesPlayedFactor(Me.GamesPlayedThreshold, Me.GamesPlayedReverseWeighting))
			lst.Add(FactorTypes.FundInOutProximity, New AMLREsults2.FundInOutProximityFactor(Me.FundsInOutProximityThreshold, Me.FundsInOutProximityWeighting))
			Return lst
		End Function


		Partial Public Class AMLREsults2
			Implements ITypesandValues


			''' <summary>
			''' Factors keyed by type; every lookup below indexes it directly, which throws
			''' KeyNotFoundException if a factor type were missing.
			''' </summary>
			Private _dict As Dictionary(Of FactorTypes, AMLREsults2.IFactor)
			Private _amls As AMLS
			''' <summary>
			''' Shared field, so a change applies to every results instance at once.
			''' </summary>
			Public Shared ExcludeTicketsOutToEGM As Boolean = True

			Public Sub New(dict As Dictionary(Of FactorTypes, AMLREsults2.IFactor), amls As AMLS)
				MyBase.New()
				_dict = dict
				_amls = amls
			End Sub

			''' <summary>
			''' Returns the factor as FactorBase2, which works only if the stored factor is of that
			''' class.
			''' </summary>
			Public Function GetFactorbase(ft As FactorTypes) As FactorBase2
				Return _dict.Item(ft)
			End Function

			''' <summary>
			''' Same calculation as GetTotalRating but records each step in the debug string. When a
			''' funds gate fails it returns with only the factor listing and leaves RatingzeroReason
			''' empty.
			''' </summary>
			Friend Function GetTotalRatingdebug(iam As IAMLSessionTotals) As RatingSeverity
				Dim RS As New RatingSeverity
				With RS
					Dim total As Double
					For Each k In _dict.Keys
						_dict(k).SetSessionTotals(iam)
					Next
					' The factor listing is written before the gates, so even a zero-rated result
					' shows every factor's weighted value.
					RS.CreateDebugstring(_dict)
					If _dict(FactorTypes.FundInOutProximity).IsNotInAlertBounds Then
						Return RS
					End If
					If _dict(FactorTypes.FundsIn).IsNotInAlertBounds Then
						Return RS
					End If
					Dim desc As String = _dict(FactorTypes.FundInOutProximity).ToString
					Dim fundsinweight As Double = _dict(FactorTypes.FundsIn).GetWeightedValue
					Dim fundsoutweight As Double = _dict(FactorTypes.FundsOut).GetWeightedValue
					Dim fundsuse As Double = fundsinweight + fundsoutweight
					desc = ""
					For Each ft In _dict.Keys
						If (ft = FactorTypes.FundsOut) Then
							Continue For
						End If
						If (ft = FactorTypes.FundsIn) Then
							Continue For
						End If
						Dim val As Double = _dict(ft).GetWeightedValue
						If (desc <> "") Then
							desc &= " + "
						End If
						desc &= " " & Format(val, "N03")
						total += val
					Next

					RS.AppendTodebug("Total non fundsinout weighted values " & Format(total, "N03") & " = " & desc)
					.TotalRating = total * fundsuse

					desc = "Total Rating  " & Format(.TotalRating, "N03")
					desc &= " = " & Format(total, "N03")
					desc &= " * (" & Format(fundsinweight, "N03") & " + " & Format(fundsoutweight, "N03") & ")"
					RS.AppendTodebug(desc)
					If .TotalRating > _amls.GreenThreshold Then
						.SeverityType = AlertdataSeverity.greenalert
					End If
					If .TotalRating > _amls.OrangeThreshold Then
						.SeverityType = AlertdataSeverity.orangeAlert
					End If
					If .TotalRating > _amls.RedThreshhold Then
						.SeverityType = AlertdataSeverity.RedAlert
					End If

				End With
				Return RS
			End Function

			''' <summary>
			''' Loads the session totals into all factors, then applies the two funds gates in
			''' order: proximity first, then funds in. A failed gate leaves TotalRating 0,
			''' SeverityType NoAlert and a reason string.
			''' </summary>
			Public Function GetTotalRating(iam As IAMLSessionTotals) As RatingSeverity
				Dim RS As New RatingSeverity
				With RS
					Dim total As Double

					For Each k In _dict.Keys
						_dict(k).SetSessionTotals(iam)
					Next

					If _dict(FactorTypes.FundInOutProximity).IsNotInAlertBounds Then
						RS.RatingzeroReason = "FundInOutProximity IsNotInAlertBounds " & _dict(FactorTypes.FundInOutProximity).ToString
						Return RS
					End If
					If _dict(FactorTypes.FundsIn).IsNotInAlertBounds Then
						RS.RatingzeroReason = "FundsIn IsNotInAlertBounds " & _dict(FactorTypes.FundsIn).ToString
						Return RS
					End If

					' Funds multiplier. For example, funds-in weighted 1.2 and funds-out weighted
					' 0.8 give 2.0.
					Dim fundsuse As Double = _dict(FactorTypes.FundsIn).GetWeightedValue _
			+ _dict(FactorTypes.FundsOut).GetWeightedValue
					' Sums the four non-funds factors; with 0.5, 0.3, 0.1 and 0.1 the total is
					' 1.0, so the rating becomes 1.0 × 2.0 = 2.0.
					For Each ft In _dict.Keys
						If (ft = FactorTypes.FundsOut) Then
							Continue For
						End If
						If (ft = FactorTypes.FundsIn) Then
							Continue For
						End If
						Dim val As Double = _dict(ft).GetWeightedValue
						total += val
					Next

					total = total * fundsuse
					.TotalRating = total


					' Checks run from green up to red and each later match overwrites the earlier
					' one, so the highest threshold exceeded wins. With green 1, orange 1.5 and
					' red 3, a rating of 2.0 is orange. Equal to a threshold does not count.
					If total > _amls.GreenThreshold Then
						.SeverityType = AlertdataSeverity.greenalert
					End If
					If total > _amls.OrangeThreshold Then
						.SeverityType = AlertdataSeverity.orangeAlert
					End If
					If total > _amls.RedThreshhold Then
						.SeverityType = AlertdataSeverity.RedAlert
					End If

				End With
				Return RS
			End Function

			Public Function GetCoefficientDescription(ft As FactorTypes) As String
				Return _dict(ft).GetLimitedCoefficientDescription
			End Function

			Public Function GetDescription(ft As FactorTypes) As String
				Return _dict(ft).GetDescription
			End Function

			''' <summary>
			''' Exposes the weighted value, not the raw measurement, through ITypesandValues.
			''' </summary>
			Public Function GetFactor(ft As FactorTypes) As Double Implements ITypesandValues.GetFactor
				Return _dict(ft).GetWeightedValue
			End Function

			''' <summary>
			''' Applies the same two gates, in the same order, as the rating methods, without
			''' loading new session totals, so it reflects the totals from the last rating call.
			''' </summary>
			Public Function PassedFundTests() As Boolean Implements ITypesandValues.PassedFundTests
				If _dict(FactorTypes.FundInOutProximity).IsNotInAlertBounds Then
					Return False
				End If
				If _dict(FactorTypes.FundsIn).IsNotInAlertBounds Then
					Return False
				End If
				Return True
			End Function

			''' <summary>
			''' Describes the first failing gate, or otherwise the formula GetTotalRating uses.
			''' </summary>
			Public Function GetDescription() As String Implements ITypesandValues.GetDescription
				Dim fi As AMLREsults2.IFactor = _dict(FactorTypes.FundInOutProximity)
				If fi.IsNotInAlertBounds Then
					Return fi.ToString
				End If

				fi = _dict(FactorTypes.FundsIn)
				If fi.IsNotInAlertBounds Then
					Return fi.ToString
				End If

				Return "(FundsInFactor + FundsOutFactor) * (TurnoverFundsInFactor" &
					 " +  AverageBetFactor" &
					 " +  GamesPlayedFactor" &
					 " +  FundInOutProximityFactor)"
			End Function

			Protected Function f3(val As Double) As String
				Return Format(val, "n3")
			End Function

			Protected Function f2(val As Double) As String
				Return Format(val, "n2")
			End Function

			''' <summary>
			''' Renders the rating as its formula with two-decimal terms, then the three-decimal
			''' total taken from the supplied result. The order of the non-funds terms follows
			''' dictionary enumeration.
			''' </summary>
			Public Function GetResultstring(rs As RatingSeverity) As String
				Dim fi As AMLREsults2.IFactor = _dict(FactorTypes.FundInOutProximity)
				If fi.IsNotInAlertBounds Then
					Return fi.ToString
				End If

				fi = _dict(FactorTypes.FundsIn)
				If fi.IsNotInAlertBounds Then
					Return fi.ToString
				End If

				Dim s As String = "Passed funds tests " &
					" (" & f2(_dict(FactorTypes.FundsIn).GetWeightedValue) _
					& " + " & f2(_dict(FactorTypes.FundsOut).GetWeightedValue) & ") * ("

				Dim cou As Integer
				For Each k In _dict.Keys
					If (k = FactorTypes.FundsOut) Then
						Continue For
					End If
					If (k = FactorTypes.FundsIn) Then
						Continue For
					End If
					' The counter puts " + " only between terms, not before the first.
					If cou > 0 Then
						s &= " + "
					End If
					s &= f2(_dict(k).GetWeightedValue)
					cou += 1
				Next
				s &= ") ="
				s &= f3(rs.TotalRating)
				Return s
			End Function

			Public ReadOnly Property TurnoverFundsInFactorString As Object
				Get
					Return _dict(FactorTypes.TurnFi).ToString
				End Get
			End Property

			Public ReadOnly Property FundsInFactorString As Object
				Get
					Return _dict(FactorTypes.FundsIn).ToString
				End Get
			End Property

			Public ReadOnly Property FundsOutFactorString As Object
				Get
					Return _dict(FactorTypes.FundsOut).ToString
				End Get
			End Property

			Public ReadOnly Property GamesPlayedFactorString As Object
				Get
					Return _dict(FactorTypes.GamesPlayed).ToString
				End Get
			End Property

			Public ReadOnly Property AverageBetFactorString As Object
				Get
					Return _dict(FactorTypes.AveBet).ToString
				End Get
			End Property

			''' <summary>
			''' Both flags are fixed to False for this results type.
			''' </summary>
			Public ReadOnly Property HasFundWithdrawn As Boolean Implements ITypesandValues.HasFundWithdrawn
				Get
					Return False
				End Get
			End Property

			Public ReadOnly Property HasCashin As Boolean Implements ITypesandValues.HasCashin
				Get
					Return False
				End Get
			End Property

			Public ReadOnly Property AMLS As AMLSetting Implements ITypesandValues.AMLS
				Get
					Return _amls
				End Get
			End Property

			''' <summary>
			''' Outcome of one rating: total, severity, and either a zero reason or a debug trace.
			''' </summary>
			Public Class RatingSeverity
				Public RatingzeroReason As String = ""
				Public TotalRating As Double
				Public SeverityType As AlertdataSeverity = AlertdataSeverity.NoAlert
				Public DebugString As String

				Public ReadOnly Property Colour As Color
					Get
						Dim col As Color
						' A severity not listed here leaves col at its default, Color.Empty.
						Select Case SeverityType
							Case AlertdataSeverity.greenalert
								col = Color.Green
							Case AlertdataSeverity.NoAlert
								col = Color.Black
							Case AlertdataSeverity.orangeAlert
								col = Color.Orange
							Case AlertdataSeverity.RedAlert
								col = Color.Red
						End Select
						Return col
					End Get
				End Property

				Public Sub CreateDebugstring(dict As Dictionary(Of FactorTypes, IFactor))
					DebugString = ""
					For Each fac As IFactor In dict.Values
						DebugString &= fac.ToString
						DebugString &= " = " & Format(fac.GetWeightedValue, "N03") & vbCrLf
					Next
				End Sub

				Friend Sub AppendTodebug(str As String)
					DebugString &= str & vbCrLf
				End Sub

				Public Overrides Function ToString() As String
					Return DebugString
				End Function
			End Class

			Partial Public MustInherit Class FactorBase3
				Implements ServiceFuncs.AMLS.AMLREsults2.IFactor

				''' <summary>
				''' Session totals the conversions below read. Money amounts are in cents and are
				''' divided by 100 to give dollars; for example, AMLCash_In 12345 gives 123.45.
				''' </summary>
				Protected _PM As NMPApp.IAMLSessionTotals2
				Private _actval As Double
				Private _FTYpe As FactorTypes

				''' <summary>
				''' Limit defaults to -1 when the caller gives none.
				''' </summary>
				Public Sub New(ft As FactorTypes, threshHold As Double, weighting As Single, Optional limit As Decimal = -1)
					ThresHoldVal = threshHold
					Me.Weighting = weighting
					Me.Limit = limit
					FTYpe = ft
				End Sub

				Protected Overridable ReadOnly Property Actualval As Double
					Get
						Return Me._actval
					End Get
				End Property

				Protected ReadOnly Property FundsinDec As Double
					Get
						Return _PM.AMLCash_In / 100
					End Get
				End Property

				Protected ReadOnly Property Cash_In As Long
					Get
						Return _PM.AMLCash_In
					End Get
				End Property

				Protected ReadOnly Property NetFundsOut As Long
					Get
						' Funds out minus cash carried between sessions, so money moved on to
						' another session is not counted as paid out.
						Return FundsOut - _PM.AMLCashTransferedBeteweenSessions
					End Get
				End Property

				Protected ReadOnly Property FundsOut As Long
					Get
						Return _PM.AMLFundsOutNotToEGM + _PM.AMLFundsOuttoEGM
					End Get
				End Property

				''' <summary>
				''' Average bet in dollars: turnover in cents over games times 100. For example,
				''' 50000 over 250 games gives 50000 / 25000 = 2.0. Zero games returns 0 instead of
				''' dividing.
				''' </summary>
				Public ReadOnly Property TurnoverToGPDec As Double
					Get
						Dim NumberOfgames As Long = _PM.AMLGamesPlayed * 100
						If NumberOfgames = 0 Then
							Return 0
						End If
						Return _PM.AMLTurnover / NumberOfgames
					End Get
				End Property

				Public ReadOnly Property TotalWinsDec As Double
					Get
						Return _PM.AMLGamesandSAPWon / 100
					End Get
				End Property

				Public ReadOnly Property TurnoverDec As Double
					Get
						Return _PM.AMLTurnover / 100
					End Get
				End Property

				Public ReadOnly Property AllFundsInDec As Double
					Get
						Return _PM.AMLCash_In / 100
					End Get
				End Property

				Public Property ThresHoldVal As Double Implements IThreshold.ThresHoldVal
				Public Property Weighting As Single Implements IThreshold.Weighting
				Public Property Limit As Decimal Implements IThreshold.Limit

				Public Property FTYpe As FactorTypes Implements IThreshold.FTYpe
					Get
						Return _FTYpe
					End Get
					Set(value As FactorTypes)
						_FTYpe = value
					End Set
				End Property

				''' <summary>
				''' Display name is the factor type's enum name with underscores shown as spaces.
				''' </summary>
				Public ReadOnly Property Name As String Implements IFactor.Name
					Get
						Return FTYpe.ToString.Replace("_", " ")
					End Get
				End Property

				Public MustOverride Function getActualVal(pm As IAMLSessionTotals2) As Double

				''' <summary>
				''' Below the threshold means the factor does not trigger; a value exactly at the
				''' threshold counts as in bounds.
				''' </summary>
				Public Overridable ReadOnly Property IsNotInAlertBounds As Boolean Implements IFactor.IsNotInAlertBounds
					Get
						Return Actualval < Me.ThresHoldVal
					End Get
				End Property

				Public MustOverride Function GetDescription() As String Implements IFactor.GetDescription
				''' <summary>
				''' The amount by which the measured value exceeds the threshold, passed through the
				''' exponential limiter with this factor's limit.
				''' </summary>
				Public Overridable Function GetCoefficient() As Double Implements IFactor.GetCoefficient
					Return GetlimitedValue(CInt(Me.Limit), Actualval - Me.ThresHoldVal)
				End Function

				''' <summary>
				''' Saturating curve limit × (1 − e^(−x/limit)). It grows almost linearly for small
				''' x and approaches limit for large x. For example, limit 10 and x 10 give 10 − 10
				''' × 0.368 = 6.321.
				''' </summary>
				Protected Function GetlimitedValue(limit As Integer, actval As Long) As Double
					'https://stackoverflow.com/q/72772088
					Dim tval = Math.Exp(-actval / limit)
					Return limit - limit * tval
				End Function

				Protected Function f3(val As Double) As String
					Return Format(val, "n3")
				End Function
				Protected Function f2(val As Double) As String
					Return Format(val, "n2")
				End Function


				''' <summary>
				''' Text form of the limiter built from the stored limit and the raw measured value.
				''' </summary>
				Public Overridable Function GetLimitedCoefficientstring() As String Implements IFactor.GetLimitedCoefficientstring
					Return Me.Limit & "- Exp(-" & Me.Actualval & "/" & Me.Limit & ")"
				End Function

				Public Overridable Function GetLimitedCoefficientDescription() As String Implements IFactor.GetLimitedCoefficientDescription
					Return ""
				End Function

				Public MustOverride Function GetWeightedValue() As Double Implements IFactor.GetWeightedValue

				''' <summary>
				''' Turnover as a multiple of cash in. Both are in cents, so units cancel: 30000
				''' over 10000 gives 3. Zero cash in returns -1 rather than dividing.
				''' </summary>
				Public ReadOnly Property TurnoverToFundsIn As Double
					Get
						Dim fundsin As Long = _PM.AMLCash_In
						If fundsin = 0 Then
							Return -1
						End If
						Return _PM.AMLTurnover / fundsin
					End Get
				End Property


			End Class
		End Class
	End Class
#End Region

End Class
