' Members and nested types that the other ServiceFuncs pieces call or implement.
Partial Public Class ServiceFuncs

    ''' <summary>Registration through the new registration client, when it is in use.</summary>
    Public Sub TryRegister() Implements UpgraderApp.Registration.IRegGrandparent.TryRegister
        If _registration IsNot Nothing Then _registration.TryRegister()
    End Sub

    Public Sub Deregister() Implements UpgraderApp.Registration.IRegGrandparent.Deregister
        If _registration IsNot Nothing Then _registration.Deregister()
    End Sub

    Private ReadOnly _loggedFirst As New HashSet(Of String)
    ''' <summary>Logs a message the first time it comes; its repeats are not logged again.</summary>
    Friend Sub LogFirst(msg As String)
        SyncLock _loggedFirst
            If Not _loggedFirst.Add(msg) Then Return
        End SyncLock
        LogAlways(msg)
    End Sub

    ''' <summary>The meter messages handled so far in the group being processed (0 between groups).</summary>
    Friend ReadOnly Property processingmmessages As Long
        Get
            If _PMMachineInfoHandler Is Nothing Then Return 0
            Return _PMMachineInfoHandler._msgcount
        End Get
    End Property

    Partial Public Class Erex
        ''' <summary>The users of lst whose keys the comma separated ids name.</summary>
        Protected Function GetChosenFromlist(ids As String, lst As List(Of DAL.OBJ.AnUser)) As List(Of DAL.OBJ.AnUser)
            Dim keys = CR.CSV.Converter.Getlist(ids)
            Return lst.Where(Function(u) keys.Contains(CInt(u.PrimaryKey))).ToList
        End Function
    End Class

    ''' <summary>Does nothing: a place to stop in a debugger.</summary>
    Friend Shared Sub Nop()
    End Sub

    Partial Public Class OutputConnectionHandler2

        Partial Public Class ConImplements
            Partial Public Class HTTpConnectionWithPDF
                ' What the last alert sent through this connection was about.
                Protected _SessionAlert As DAL.OBJ.AlertData
                Protected _SessionData As Object
                Protected _SessionUsers As List(Of DAL.OBJ.AnUser)
                Protected _PlayerAlert As Object
                Protected _PlayerReport As DevReports.IReportmaker
                Protected _PlayerEgm As DAL.OBJ.EGM
                Protected _PlayerMember As Overriders.ITLogicMemberInfo
                Protected _PlayerTotals As Object

                Protected Sub SetSessionData(ad As DAL.OBJ.AlertData, alsd As Object, allusers As List(Of DAL.OBJ.AnUser))
                    _SessionAlert = ad
                    _SessionData = alsd
                    _SessionUsers = allusers
                End Sub

                Protected Sub SetPlayerReportData(alert As Object, rptMaker As DevReports.IReportmaker, egm As DAL.OBJ.EGM, mi As Overriders.ITLogicMemberInfo, tots As Object)
                    _PlayerAlert = alert
                    _PlayerReport = rptMaker
                    _PlayerEgm = egm
                    _PlayerMember = mi
                    _PlayerTotals = tots
                End Sub

                Protected Sub SetPlayerReportData(ainfo As IPlayerAlertInfo)
                    SetPlayerReportData(ainfo, ainfo.rptMaker, ainfo.EGM, Nothing, Nothing)
                End Sub
            End Class

            Partial Public Class ConnectEachTimeClient

                ''' <summary>
                ''' Opens a connection for each message, sends it with its ETX and closes again
                ''' without waiting for an answer; the heartbeat counts from this send.
                ''' </summary>
                Public Overrides Function SendJsonString(otype As NMPApp.Output.OutPutdataTypes, jasonstr As String, egm As DAL.OBJ.EGM, otherdata As Object) As Task
                    Dim ba As New CR.Bytes.ByteAppender
                    ba.Append(jasonstr)
                    ba.Append(ETX)
                    _con.SendBuff(ba, False)
                    _lastmessage = Now
                    Return Task.Run(AddressOf DoNothing)
                End Function

            End Class
        End Class

        ''' <summary>A player alert as the output connections send it.</summary>
        Public Interface IPlayerAlertInfo
            Inherits Overriders.INMsessionviewID, NMPApp.IAlertSourceType
            Function GetEmailUsers() As List(Of DAL.OBJ.AnUser)
            ReadOnly Property MemberInfo As NMPApp.IMemberInfo
            ReadOnly Property MemberId As String
            Property Turnover As Long
            ReadOnly Property JsonObject As Object
            Property psad As PSDAL.OBJ.PSAlertData
            Property rptMaker As DevReports.IReportmaker
            ReadOnly Property NotifyMeCSVSting As String
            ReadOnly Property EGM As DAL.OBJ.EGM
        End Interface

    End Class

    Partial Public Class Overriders
        Partial Public Class Temp
            Partial Public Class TSessDirLogic
                Private _Prevsess As TSessDirLogic
                Private _NextSess As TSessDirLogic
                Private _TempSData2 As TempAllsData2

                Partial Public Class TempSData2
                    ' The session this node holds, its depth in the chain and its neighbours.
                    Protected _session As NMPApp.ISession
                    Protected _Index As Integer
                    Friend _prevsessad As TempSData2
                    Friend _nextsad As TempSData2
                End Class

                Partial Public Class TempAllsData2
                    Private _pm As PMSLogic
                End Class
            End Class
        End Class


        ''' <summary>Data that says which output data type it is sent as.</summary>
        Public Interface INMsessionviewID
            ReadOnly Property OutPutdataType As NMPApp.Output.OutPutdataTypes
        End Interface

    End Class

    Partial Public Class PMMachineInfoHandler
        Partial Public Class EGMHolder
            Partial Public Class ADLHolder
                ''' <summary>Hands a run interruption to the last meter values (their next differences are checked with the interrupted limits).</summary>
                Friend Sub Initrundiffs(rd As Rundates)
                    If _LastValuesHolder IsNot Nothing Then _LastValuesHolder.SetRuntimeDiffs(rd)
                End Sub

                Partial Public Class MeterdataLogic
                    ''' <summary>Machine totals a message may carry; they replace the holder's before it takes the message.</summary>
                    Public Property PMTrans As ADLPMSLogic

                    ''' <summary>A new meter record for this message; the callers fill its values.</summary>
                    Public Function ToAMC() As AMC
                        Return New AMC
                    End Function
                End Class
            End Class

            Partial Public Class SessionHandler
                Partial Public Class TempSessionAd
                    ' The session this node holds, and its neighbours in the chain of sessions.
                    Protected _session As NMPApp.ISession
                    Friend _prevsessad As TempSessionAd
                    Friend _nextsad As TempSessionAd
                End Class

                Partial Public Class SessionAd
                    Protected _session As Overriders.ITSess
                    Friend _prevsessad As SessionAd
                    Friend _nextsad As SessionAd
                End Class

                Partial Public Class TempAllsessionData
                    Private _Last As DAL.OBJ.TempSesDirect

                    ''' <summary>The member of the current session, as TempSData2.MD gives it.</summary>
                    Public ReadOnly Property MD As NMPApp.IMemberInfo Implements IAllSessionData.MD
                        Get
                            Dim tots = TryCast(_session, Overriders.Temp.TSSLogic)
                            If tots Is Nothing Then Return Nothing Else Return tots.MD
                        End Get
                    End Property

                End Class
            End Class
        End Class
    End Class

End Class

Partial Public Class SessionTotalBuilder
    ''' <summary>
    ''' One result over the sessions in the order given: their meters added up, the card times of the
    ''' first and the last, and the sessions themselves in FinalSessList.
    ''' </summary>
    Public Function GetTotalsFromList(lst As IList, lstegm As List(Of NMPApp.PlaySafe.IEGM), als As NMPApp.MultiSessionStat) As AllSessionTotalResults
        Dim r As New AllSessionTotalResults(lst, lstegm, als)
        For Each s As NMPApp.ISessionWithStartEnd In lst
            r.Cash_In += s.Cash_In
            r.ElectronicFundsIn += s.ElectronicFundsIn
            r.TicketedFundsIn += s.TicketedFundsIn
            r.TotalFundsIn += s.TotalFundsIn
            r.FundsOut += s.FundsOut
            r.Turnover += s.Turnover
            r.GameAndSAPWon += s.GameAndSAPWon
            r.WinsMeter += s.WinsMeter
            r.GamesPlayed += s.GamesPlayed
            r.FinalSessList.Add(s)
        Next
        If lst.Count > 0 Then
            r.CardTimeStart = CType(lst(0), NMPApp.ISessionWithStartEnd).CardTimeStart
            r.CardTimeFinish = CType(lst(lst.Count - 1), NMPApp.ISessionWithStartEnd).CardTimeFinish
        End If
        Return r
    End Function
End Class

Partial Public Class ImportSpecLogic
    ''' <summary>
    ''' One import column for each header field whose name is a column of c (case ignored), at that
    ''' field's index; other header fields get none.
    ''' </summary>
    Private Function lAutoCreateLineColumns(Of c As Structure)(colnameline As String) As List(Of DAL.OBJ.ImportCol)
        Dim lst As New List(Of DAL.OBJ.ImportCol)
        Dim names = colnameline.Split(Chr(Me.ColDelimiter))
        For i = 0 To names.Length - 1
            Dim ct As c
            If [Enum].TryParse(Of c)(names(i).Trim, True, ct) Then
                lst.Add(New DAL.OBJ.ImportCol With {.ImportSpec_Parent = Me, .ColIndex = i, .ColType = Convert.ToInt16(ct)})
            End If
        Next
        Return lst
    End Function
End Class

Namespace Ebet
    Partial Public Class EbetObject
        ''' <summary>
        ''' The ticket record of a ticket event: a ticket in (Cmd Ticket_In, matched afterwards to its
        ''' ticket out by barcode) or a ticket out (Cmd Ticket_Out) on this machine, with the barcode and
        ''' the amount (in cents) from the fields the config names. Other event types give Nothing.
        ''' </summary>
        Public Function GetNewGlobalGaming(venueid As String, egm As DAL.OBJ.EGM, efg As DAL.OBJ.EbetConfig) As DAL.OBJ.tgg
            Dim evtime As Date = If(EventTime, Now)
            Dim amount As Long
            Dim ov As Object = GetPropvalue(efg.AmountField)
            If ov IsNot Nothing AndAlso IsNumeric(ov.ToString.Trim) Then amount = CLng(CDbl(ov.ToString.Trim) * 100)
            Dim tg As New DAL.OBJ.tgg With {.VenueId = venueid, .Readtime = Now, .RecordedDateTime = evtime,
                .TicketOutBarcode = CStr(GetPropvalue(efg.BarCodeField)).Trim}
            Select Case efg.SelteToEventType
                Case NMPApp.Ebet.SelteToEventTypes.Ticket_In
                    tg.Cmd = NMPApp.Tickets.Commands.Ticket_In
                    tg.TicketinMachineNo = egm.MachineId
                    tg.TicketInGMID = egm.egmElectronicId
                    tg.TicketInDateTime = evtime
                    tg.TicketInMeter = amount
                Case NMPApp.Ebet.SelteToEventTypes.Ticket_Out
                    tg.Cmd = NMPApp.Tickets.Commands.Ticket_Out
                    tg.TicketOutMachineNo = egm.MachineId
                    tg.TicketOutGMID = egm.egmElectronicId
                    tg.TicketOutDateTime = evtime
                    tg.TicketOutAmount = amount
                Case Else
                    Return Nothing
            End Select
            Return tg
        End Function
    End Class
End Namespace
