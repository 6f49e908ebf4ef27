' Exposes a funds-out session's player-alert data by reading totals from the _tms session when one
' is attached, or otherwise by combining the meter entries in _Dict with amcFundsout.
' MeterDataBase is a flat meter record whose properties map to dotted JSON keys, with timestamps
' held as text in one fixed format. ResetMeterData copies meter values from a logic object and
' saves them. NonMemberPSAAlertBuilder checks non-member read, completed and started alerts for
' its ADLHolder's EGM, trying the single-session alert first and the multi-session variant only
' when that sends nothing. Every alert it sends is emailed to the filtered users and passed to the
' output handler, and its list of break times is cached in a shared field that all instances use.
Imports System.Globalization
Imports CR
Imports CR.Conversions
Imports DAL
Imports DAL.Serv
Imports NMPApp
Imports NMPApp.PlaySafe
Imports PSApp
Imports PSLogic
Imports SQLLib
Imports SQLLib.Serv.IMMan.IMBase
Imports SQLLib.Serv.Init
Imports UpgraderApp.Registration

Partial Public Class ServiceFuncs
  Inherits CR.ThreadClasses.SafeThread
  Implements SQLLib.Serv.Init.IWinServFunctions
  Implements SULogic.FileClient.IGrandParent
  Implements IRegGrandparent

  Partial Class PMMachineInfoHandler
    Inherits CR.Logging.LoggingClass

    Partial Class EGMHolder

      Partial Class ADLHolder

        Partial Class FundsOutSessionHolder
          Implements OutputConnectionHandler2.IPlayerAlertInfo
          Implements CR.IUniqueIDObject
          Implements NMPApp.IAlertSourceType

#Region "JsonSerialize"
          '----------------------------------------

          <Newtonsoft.Json.JsonIgnore()>
          Friend ReadOnly Property TempMemberSessPKS As String
            Get
              ' Gives the attached session's MemberSession_ID as text, or an empty string when no
              ' _tms is attached.
              If _tms IsNot Nothing Then Return _tms.MemberSession_ID.ToString
              Return ""
            End Get
          End Property
          '----------------------------------------

          <Newtonsoft.Json.JsonIgnore()>
          Public ReadOnly Property TimeAtMachine As TimeSpan
            Get
              ' With no _tms, the loop keeps the UpdateTime of the first entry enumerated in
              ' _Dict, because it only assigns while the value still equals the sentinel. For
              ' example, a first entry at 10:00 and a funds-out update at 10:45 give 45 minutes.
              If _tms Is Nothing Then
                Dim firstupddate As New Date(1900, 1, 1)
                For Each amd In _Dict.Values
                  If firstupddate = New Date(1900, 1, 1) Then firstupddate = amd.UpdateTime
                Next

                ' An empty _Dict, or a first entry whose UpdateTime equals the sentinel, gives a
                ' zero TimeSpan instead of a difference from the sentinel.
                If firstupddate <> New Date(1900, 1, 1) Then
                  Return amcFundsout.UpdateTime - firstupddate
                End If
                Return New TimeSpan
              End If
              Return _tms.TimeAtMachine
            End Get
          End Property
          '----------------------------------------

          'Session data
          '----------------------------------------

          Public ReadOnly Property GamesPlayed As Long
            Get
              ' Without _tms, sums GamesPlayed over every _Dict entry, so entries of 12 and 30
              ' give 42, and an empty _Dict gives 0.
              If _tms Is Nothing Then
                Dim g As Long
                For Each amd In _Dict.Values
                  g += amd.GamesPlayed
                Next
                Return g
              Else
                Return _tms.GamesPlayed
              End If
            End Get
          End Property
          '----------------------------------------

          Public ReadOnly Property GameAndSAPWon As Long
            Get
              ' Uses the same rule as GamesPlayed: the sum over _Dict entries when _tms is absent,
              ' or the session's own total when it is present.
              If _tms Is Nothing Then
                Dim g As Long
                For Each amd In _Dict.Values
                  g += amd.GameAndSAPWon
                Next
                Return g
              Else
                Return _tms.GameAndSAPWon
              End If
            End Get
          End Property

          '----------------------------------------
          '----------------------------------------
          '----------------------------------------

          Public ReadOnly Property FirstUpdateTime As DateTime
            Get
              ' Returns the UpdateTime of the first enumerated _Dict entry. It falls back to
              ' amcFundsout.UpdateTime only when _Dict is empty, so the result is never the
              ' sentinel that TimeAtMachine uses.
              If _tms Is Nothing Then
                For Each amd In _Dict.Values
                  Return amd.UpdateTime
                Next
                Return amcFundsout.UpdateTime
              Else
                Return _tms.FirstUpdateTime
              End If
            End Get
          End Property


          ''' <summary>
          ''' The value is always computed in the same way as GamesPlayed. The setter only satisfies
          ''' the interface and discards whatever is assigned.
          ''' </summary>
          Public Property Turnover As Long Implements OutputConnectionHandler2.IPlayerAlertInfo.Turnover
            Get
              If _tms Is Nothing Then
                Dim g As Long
                For Each amd In _Dict.Values
                  g += amd.Turnover
                Next
                Return g
              Else
                Return _tms.Turnover
              End If
            End Get
            Set(value As Long)

            End Set
          End Property

          Public ReadOnly Property JsonObject Implements OutputConnectionHandler2.IPlayerAlertInfo.JsonObject
            Get
              ' Built on first read and then cached in _jobj, so psad, rptMaker and EGM must be
              ' set before the first access. Later changes to them do not rebuild the object.
              If _jobj Is Nothing Then _jobj = New OutputConnectionHandler2.Objects.JsonPlayerAlertData(psad, rptMaker, EGM)

              Return _jobj
            End Get
          End Property
          '--------------------------
          Public Property psad As PSDAL.OBJ.PSAlertData Implements OutputConnectionHandler2.IPlayerAlertInfo.psad

          Public Property rptMaker As DevReports.IReportmaker Implements OutputConnectionHandler2.IPlayerAlertInfo.rptMaker

          Public ReadOnly Property NotifyMeCSVSting As String Implements OutputConnectionHandler2.IPlayerAlertInfo.NotifyMeCSVSting
            Get
              ' Fields are joined with ";". For a member session the result looks like
              ' "Site;V1;M3;Alert;12;Name;99", with seven fields. Without _tms it ends
              ' "...;Alert;12;;", which leaves an empty sixth field and a trailing separator.
              Dim sep As String = ";"
              Dim st = _egm.SiteName & sep ' 1
              st &= _egm.VenueId & sep '2
              st &= _egm.MachineID & sep '3
              st &= psad.AlertName & sep '4
              st &= psad.Notification_ID & sep '5

              If _tms IsNot Nothing Then
                st &= MemberName & sep '6
                st &= MemberId '7
              Else
                st &= sep
              End If
              Return st
            End Get
          End Property

          ''' <summary>
          ''' Always reports AlertData, whatever the session's state.
          ''' </summary>
          Public ReadOnly Property OutPutdataType As Output.OutPutdataTypes Implements Overriders.INMsessionviewID.OutPutdataType
            Get
              Return Output.OutPutdataTypes.AlertData
            End Get
          End Property


          Public ReadOnly Property EGM As DAL.OBJ.EGM Implements OutputConnectionHandler2.IPlayerAlertInfo.EGM
            Get
              Return _egm
            End Get
          End Property
          '----------------------------------------
          Public Property PrimaryKey As Object Implements CR.IUniqueIDObject.PrimaryKey
            Get
              ' Returns Nothing when psad is not set. The setter ignores assignments, so the key
              ' always follows psad.
              If psad IsNot Nothing Then
                Return psad.PrimaryKey
              End If
            End Get
            Set(value As Object)

            End Set
          End Property
          Public ReadOnly Property SourceName As String Implements NMPApp.IAlertSourceType.SourceName
            Get
              ' A fixed label that identifies where alerts from this holder come from.
              Return "PlayTrax Alert"
            End Get
          End Property


          Public Property Site_ID As Integer Implements OutputConnectionHandler2.IPlayerAlertInfo.Site_ID

#End Region
        End Class
        '************************************************************************************************

        Public Class MeterDataBase
          ''' <summary>
          ''' Has no JsonProperty attribute, so it is serialized under its own name.
          ''' </summary>
          Public Property Name As String


          Public Overridable Property Message_ID As Long
          Public Property MessageGroup_ID As Long
          ''' <summary>
          ''' Newtonsoft treats each PropertyName as one literal key, so "from.venueId" is read from
          ''' a flat key of that name and not from a nested object.
          ''' </summary>
          <Newtonsoft.Json.JsonProperty(PropertyName:="from.venueId")>
          Public Overridable Property VenueId As String
          <Newtonsoft.Json.JsonProperty(PropertyName:="from.scId")>
          Public Property scId As String
          <Newtonsoft.Json.JsonProperty(PropertyName:="from.interfaceId")>
          Public Overridable Property interfaceId As String

          <Newtonsoft.Json.JsonProperty(PropertyName:="from.egmElectronicId")>
          Public Overridable Property egmElectronicId As String

          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.GamePlay.NonMonetary.GamesPlayedCount")>
          Public Overridable Property GamesPlayed As Long
          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsIn.Debit.NonElectronic")>
          Public Overridable Property Debit_Non_Electronic As Long
          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsIn.Debit.Electronic")>
          Public Overridable Property Debit_Electronic As Long

          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.HandpayAndVoucher")>
          Public Overridable Property HandpayAndVoucher As Long
          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.Cash")>
          Public Overridable Property Credit_Cash As Long
          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.Electronic")>
          Public Overridable Property Credit_Electronic As Long

          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.GamePlay.Credit.Turnover")>
          Public Overridable Property Turnover As Long
          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.GamePlay.Debit.GameAndSAPWon")>
          Public Overridable Property GameAndSAPWon As Long

          <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.Credit.Credit.Cashable")>
          Public Overridable Property Cashable As Long = -1

          ''' <summary>
          ''' Kept out of the JSON. It is filled only through UpdateTimeString under the key
          ''' "from.updatedTime".
          ''' </summary>
          <Newtonsoft.Json.JsonIgnore()>
          Public Overridable Property UpdateTime As DateTime
          <Newtonsoft.Json.JsonIgnore()>
          Public Overridable Property ReadTimeDate As DateTime

          <Newtonsoft.Json.JsonProperty(PropertyName:="ReadTime")>
          Public Property ReadTimeString As String
            Set(value As String)
              ' Accepts only the exact invariant-culture format dd/MM/yyyy HH:mm:ss.fff. If
              ' parsing fails, ReadTimeDate keeps its previous value, because dt is assigned only
              ' on success.
              Dim dt = New Date(1900, 1, 1)
              If Date.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then
                ReadTimeDate = dt
              End If
            End Set
            Get
              ' Writes in the same format the setter parses, so a value read back in round-trips
              ' with millisecond precision.
              Return ReadTimeDate.ToString("dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture)
            End Get
          End Property
          <Newtonsoft.Json.JsonProperty(PropertyName:="from.updatedTime")>
          Public Property UpdateTimeString As String
            Set(value As String)
              Dim dt = New Date(1900, 1, 1)
              ' Follows the same parsing rule as ReadTimeString: text that does not match leaves
              ' UpdateTime unchanged.
              If Date.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then
                UpdateTime = dt
              End If
            End Set
            Get
              Return UpdateTime.ToString("dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture)
            End Get
          End Property

        End Class


        Public Class ResetMeterData
          Inherits DAL.OBJ.AAResetMeterData

          ''' <summary>
          ''' Copies the current meter values from a MeterdataLogic, then saves them. Nothing is
          ''' changed or saved when adl is Nothing.
          ''' </summary>
          Public Sub SetValsSave(adl As MeterdataLogic)
            If adl Is Nothing Then Exit Sub
            With adl
              Cashable = .Cashable
              Credit_Cash = .Credit_Cash
              HandpayAndVoucher = .HandpayAndVoucher
              Turnover = .Turnover
              GamesPlayed = .GamesPlayed
              Debit_Non_Electronic = .Debit_Non_Electronic
              Debit_Electronic = .Debit_Electronic
              Credit_Electronic = .Credit_Electronic
              GameAndSAPWon = .GameAndSAPWon
              UpdateTime = .UpdateTime
              ' Takes Site_ID and EGM_ID from the same reading, so the saved row belongs to that
              ' reading's site and EGM.
              Site_ID = adl.Site_ID
              EGM_ID = adl.EgmPk
              ' Both LastResetTime and LastUpdatedTime are set from the reading's UpdateTime, so a
              ' reset saved here starts with the two timestamps equal.
              LastResetTime = adl.UpdateTime
              LastUpdatedTime = adl.UpdateTime
            End With
            SaveMe()
          End Sub

          ''' <summary>
          ''' Copies a stored LastMeterdataLogic in full, including ReadTime and both last-times,
          ''' and only the EGM and site may come from a newer reading. Nothing is saved when adl is
          ''' Nothing.
          ''' </summary>
          Public Sub SetAllvaluesSave(adl As LastMeterdataLogic, newadl As MeterdataLogic)
            If adl Is Nothing Then Exit Sub
            With adl
              GamesPlayed = .GamesPlayed
              Debit_Non_Electronic = .Debit_Non_Electronic
              Debit_Electronic = .Debit_Electronic
              HandpayAndVoucher = .HandpayAndVoucher
              Credit_Cash = .Credit_Cash
              Credit_Electronic = .Credit_Electronic
              Turnover = .Turnover
              GameAndSAPWon = .GameAndSAPWon
              Cashable = .Cashable
              UpdateTime = adl.UpdateTime
              ' When newadl is given, the identity comes from it while the meter values still come
              ' from adl. Otherwise adl supplies both.
              If newadl IsNot Nothing Then
                EGM_ID = newadl.EgmPk
                Site_ID = newadl.Site_ID
              Else
                EGM_ID = adl.EGM_ID
                Site_ID = adl.Site_ID
              End If

              ReadTime = adl.ReadTime

              LastResetTime = adl.LastResetTime
              LastUpdatedTime = adl.LastUpdatedTime
            End With
            SaveMe()
          End Sub
        End Class
        Public Class NonMemberPSAAlertBuilder


          ''' <summary>
          ''' The ADLHolder that owns this builder. _parent._parent reaches the EGMHolder whose _egm
          ''' is used for the input data and the site filter.
          ''' </summary>
          Private _parent As ADLHolder

          Public Sub New(parent As ADLHolder)
            MyBase.New()
            _parent = parent
            ' Reading the property here fills the shared break-time cache when the builder is
            ' created, so the first alert check does not query it.
            Dim ii = NonMemberBreaktimes
          End Sub

          ''' <summary>
          ''' Shared by every instance, so the break times are loaded once per process for all EGMs,
          ''' not once per builder.
          ''' </summary>
          Private Shared _NonMemberBreaktimes As List(Of Integer)

          Private ReadOnly Property NonMemberBreaktimes As List(Of Integer)
            Get
              ' Reloads when the cache is Nothing and also when it is empty. If no matching alerts
              ' exist, every access queries GetNonFundsoutAlerts again.
              Dim find = (_NonMemberBreaktimes Is Nothing)
              If find = False Then
                If _NonMemberBreaktimes.Count = 0 Then find = True
              End If
              If find = True Then
                _NonMemberBreaktimes = New List(Of Integer)
                Dim lst = PSDAL.Serv.PSAlertSv.Inst.GetNonFundsoutAlerts(Of PSA)
                For Each alert In lst
                  ' Only member-session alerts (completed, started and read) add break times, and
                  ' each break time appears once. For example, alerts with 5, 10 and 5 minutes
                  ' give the list 5 and 10.
                  If alert.AlertType = AlertTypes.NormalMemberSessCompleted Or alert.AlertType = AlertTypes.NormalMemberSessionStarted Or alert.AlertType = AlertTypes.NormalMemberSessRead Then
                    If Not _NonMemberBreaktimes.Contains(alert.MinMemberSessBreakTimeMinutes) Then _NonMemberBreaktimes.Add(alert.MinMemberSessBreakTimeMinutes)
                  End If
                Next
              End If
              Return _NonMemberBreaktimes
            End Get
          End Property

          Friend Sub CheckNonmemberAlertsSend(dict As AllsessionHolder.DictShortLong, alls As AllsessionHolder.AllSesTotals, isnew As Boolean)

            Dim esh = _parent._parent
            ' The single-session input is always built from alls.Single.
            Dim babases = PSAlertBuilder._InputDataBase.GetNonMemberInputData(esh._egm, alls.Single, MultiSessionStat.SingleSession, SI)
            Dim id As PSAlertBuilder._InputDataBase = Nothing
            ' The multi-or-single input is built only when at least one break time is configured.
            ' Otherwise only the single-session alert types are checked.
            If NonMemberBreaktimes.Count > 0 Then
              id = PSAlertBuilder._InputDataBase.GetNonMemberInputData(esh._egm, alls.MultiOrSingle, MultiSessionStat.Unknown, SI)
            End If
            If id Is Nothing Then
              CheckAllAlertsSend(babases, Nothing, Nothing)
            Else
              CheckAllAlertsSend(babases, id, Nothing)
            End If

          End Sub
          Private Sub CheckMultisessionAlertType(at As NMPApp.AlertdataType, idmultiorsingle As PSLogic.PSAlertBuilder._InputDataBase, Optional lstss As System.Collections.IList = Nothing)
            If idmultiorsingle IsNot Nothing Then
              ' Counts the session IDs in the input. More than one tells the filter that the data
              ' spans several sessions, so the filter can allow or block the multi-session alert
              ' type.
              Dim c = idmultiorsingle.wgd.SessionIdlist.Count
              Dim filterformult = SI.SCF.AllowAlertifMultisessionorNot(at, c > 1)
              If filterformult = True Then CheckOneAlertsend(at, idmultiorsingle, lstss)
            End If
          End Sub

          ''' <summary>
          ''' Checks read, completed and started alerts in that order. Each is a separate check, so
          ''' one call can send up to three alerts.
          ''' </summary>
          Public Sub CheckAllAlertsSend(idOne As PSLogic.PSAlertBuilder._InputDataBase, Optional idmultiorsingle As PSLogic.PSAlertBuilder._InputDataBase = Nothing, Optional lstss As System.Collections.IList = Nothing)

            ' The multi-session variant is tried only when the single-session alert of the same
            ' kind sent nothing, so no kind is sent twice in one call.
            If CheckOneAlertsend(AlertTypes.NormalNonMemberSessRead, idOne) = False Then
              CheckMultisessionAlertType(AlertdataType.NMSessionRead, idmultiorsingle, lstss)
            End If
            If CheckOneAlertsend(AlertTypes.NormalNonMemberSessCompleted, idOne) = False Then
              CheckMultisessionAlertType(AlertdataType.NMSessionClosed, idmultiorsingle, lstss)
            End If
            If CheckOneAlertsend(AlertTypes.NormalNonMemberSessionStarted, idOne) = False Then
              CheckMultisessionAlertType(AlertdataType.NMSessionStarted, idmultiorsingle, lstss)
            End If

          End Sub


          ''' <summary>
          ''' Returns True only when CheckAlert produces alert data and the alert has been handed
          ''' on. When CheckAlert returns Nothing, nothing is sent and the caller can try the next
          ''' variant.
          ''' </summary>
          Private Function CheckOneAlertsend(at As AlertTypes, id As PSLogic.PSAlertBuilder._InputDataBase, Optional lstss As System.Collections.IList = Nothing) As Boolean
            With _parent
              Dim ainfo As PSApp.IPSAData = PSAlertBuilder.inst.CheckAlert(at, id, lstss)
              If ainfo IsNot Nothing Then
                SI.LogAlways("CheckOneAlertsend ainfo is not nothing " & at.ToString)
                Dim report As DevReports.IReportmaker
                ' An empty MemberId selects the non-member report maker, and any other value
                ' selects the member report maker.
                If ainfo.MemberId = "" Then
                  report = New LorbeZo.Reportmakers.NMSessReportMaker(ainfo)
                Else
                  report = New LorbeZo.Reportmakers.MSessReportMaker(ainfo)
                End If
                Dim emb As String = ""

                ' A user is emailed only when they receive PlayTrax alerts and pass both the
                ' filter for this alert's PSAlertPk and the filter for the EGM's site.
                Dim lstusers As New List(Of DAL.OBJ.AnUser)
                For Each u In AnUserSv.Inst.GetEmailUsers
                  If u.ReceivePlayerTraxAlerts = True Then
                    If u.PassPlayerFilter(ainfo.PSAlertPk) = True Then
                      If u.PassSiteFilter(._parent._egm.Site_ID) = True Then
                        lstusers.Add(u)
                      End If
                    End If
                  End If
                Next
                If lstusers.Count > 0 Then
                  ' Sends a clone of the report, so the asynchronous email does not share the
                  ' report instance that is passed to the output handler below.
                  report.CloneMe.BuildEmailSendAsync(lstusers, CyroRo.Emails.AnEmailCreator2.Inst, emb)
                Else
                  SI.LogAlways("no users found for psa alert ")
                End If

                SI.LogPSA("SendPlayerAlerts " & at.ToString)

                ' Runs whether or not any email users were found, so the output handler gets every
                ' alert that passes CheckAlert.
                SI._OutputHandler2.SendPlayerAlerts(ainfo, report, ._parent._egm, id.md, id)

                ' True tells CheckAllAlertsSend and CheckOneTestalertypesend not to try the
                ' multi-session variant of this kind.
                Return True
              End If

            End With
            Return False
          End Function

          ''' <summary>
          ''' Builds the same single-session and multi-or-single inputs as CheckNonmemberAlertsSend,
          ''' but checks only the one alert kind that atype selects.
          ''' </summary>
          Friend Sub CheckNonmembertestAlertsSend(atype As NMPApp.PlaySafe.AlertTypes, dict As AllsessionHolder.DictShortLong, alls As AllsessionHolder.AllSesTotals, isnew As Boolean)
            Dim esh = _parent._parent
            Dim babases = PSAlertBuilder._InputDataBase.GetNonMemberInputData(esh._egm, alls.Single, MultiSessionStat.SingleSession, SI)
            Dim id As PSAlertBuilder._InputDataBase = Nothing
            If NonMemberBreaktimes.Count > 0 Then
              id = PSAlertBuilder._InputDataBase.GetNonMemberInputData(esh._egm, alls.MultiOrSingle, MultiSessionStat.Unknown, SI)
            End If
            If id Is Nothing Then
              CheckOneTestalertypesend(atype, babases, Nothing, Nothing)
            Else
              CheckOneTestalertypesend(atype, babases, id, Nothing)
            End If

          End Sub

          ''' <summary>
          ''' For completed, read and started, atype may be either the member or the non-member type. Every
          ''' branch sends the non-member alert type. Any other atype sends nothing.
          ''' </summary>
          Public Sub CheckOneTestalertypesend(atype As NMPApp.PlaySafe.AlertTypes, idOne As PSLogic.PSAlertBuilder._InputDataBase, Optional idmultiorsingle As PSLogic.PSAlertBuilder._InputDataBase = Nothing, Optional lstss As System.Collections.IList = Nothing)

            ' In each branch the single-session alert is tried first, and the multi-session type
            ' is checked only when that sends nothing.
            If atype = AlertTypes.NormalNonMemberSessCompleted Or atype = AlertTypes.NormalMemberSessCompleted Then
              If CheckOneAlertsend(AlertTypes.NormalNonMemberSessCompleted, idOne) = False Then
                CheckMultisessionAlertType(AlertdataType.NMSessionClosed, idmultiorsingle, lstss)
              End If
            ElseIf atype = AlertTypes.NormalNonMemberSessRead Or atype = AlertTypes.NormalMemberSessRead Then
              If CheckOneAlertsend(AlertTypes.NormalNonMemberSessRead, idOne) = False Then
                CheckMultisessionAlertType(AlertdataType.NMSessionRead, idmultiorsingle, lstss)
              End If
            ElseIf atype = AlertTypes.NormalNonMemberSessionStarted Or atype = AlertTypes.NormalMemberSessionStarted Then
              If CheckOneAlertsend(AlertTypes.NormalNonMemberSessionStarted, idOne) = False Then
                CheckMultisessionAlertType(AlertdataType.NMSessionStarted, idmultiorsingle, lstss)
              End If
            End If

          End Sub
        End Class


        Partial Class ADLPMSLogic
          Inherits ServiceFuncs.PMSLogic

        End Class
      End Class

    End Class
  End Class
End Class
