' Raises large-win alerts and matches ticket records to meter-data (AMC) funds-in rows.
' LargeWinAlertBuilderALM loads the enabled LargeWin rules into a dictionary in Init, then
' Checkall runs each rule against one AMC and saves an alert for every rule that fires. LastAMCPk
' holds the last processed meter key in memory until SaveLastPK writes it out. GGLogic is one
' ticket row, filled from a five-field delimited record, linked to later rows through NextGG. It
' groups ticket-ins from the same machine at nearly the same time, and its compare methods pick
' the AMC whose unallocated debit best fits the ticket amount and time.
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent
    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder

            Partial Public Class ADLHolder

                Partial Public Class LargeWinAlertBuilderALM
                    Inherits FundsoutAlertBuilderALM
                    ''' <summary>
                    ''' Loads the AMC rows to check, passing the last processed key,
                    ''' MinLongThreshold and the min/max id pair from the dictionary's partial list
                    ''' getter; the filtering itself happens inside GetWithGSAPWon.
                    ''' </summary>
                    Public Overrides Function GetAMCDict(EgmDict As EgmDictionary) As Dictionary(Of Object, AMC)

                        Dim minmax As EgmDictionary.PartialEgmListGetter.Minmax = EgmDict.PartialListGetter.MaxMinvalues
                        Return DAL.OBJ.AACurrentMeterData.DB.GetWithGSAPWon(Of AMC)(LastAMCPk, MinLongThreshold, minmax.MinId, minmax.MaxID)
                    End Function
                    ''' <summary>
                    ''' Stops at the first enabled rule; an empty dictionary gives False. It reads
                    ''' _dict as it stands and does not call Init itself.
                    ''' </summary>
                    Friend Overrides ReadOnly Property HasEnabledAlerts As Boolean
                        Get
                            For Each item In _dict.Values
                                If item.Enabled Then
                                    Return True
                                End If
                            Next
                            Return False
                        End Get
                    End Property

                    ''' <summary>
                    ''' Rules are loaded lazily on first use. Each rule is tested on its own, so one
                    ''' AMC can yield several saved alerts, one per matching rule, or an empty list
                    ''' when none match.
                    ''' </summary>
                    Public Overrides Function Checkall(amc As AMC, EGM As DAL.OBJ.EGM) As List(Of FundsOutSessionHolder3)
                        If _dict Is Nothing Then
                            Init()
                        End If
                        Dim lFOSH As New List(Of FundsOutSessionHolder3)


                        For Each item In _dict.Values
                            If item.IsAlert(amc, EGM) Then
                                Dim fosh = SaveAalert(item, amc, EGM)
                                lFOSH.Add(fosh)
                            End If
                        Next
                        Return lFOSH
                    End Function


                    ''' <summary>
                    ''' The key lives only in memory here; SaveLastPK is the step that stores it in
                    ''' the LargeWin setting of _regMisc.
                    ''' </summary>
                    Public Overrides Property LastAMCPk As Long
                        Get
                            Return _LastAMCPk
                        End Get
                        Set(value As Long)
                            _LastAMCPk = value
                        End Set
                    End Property
                    ''' <summary>
                    ''' Copies the current in-memory key into _regMisc.LastLargeWinAMCPK. Until this
                    ''' runs, a changed LastAMCPk is not stored there.
                    ''' </summary>
                    Public Overrides Sub SaveLastPK()
                        _regMisc.LastLargeWinAMCPK = LastAMCPk

                    End Sub
                    Private _LastAMCPk As Long
                    Friend Overrides ReadOnly Property CreateName As String
                        Get
                            Return "CreateLargeWinAlerts"
                        End Get
                    End Property

                    ''' <summary>
                    ''' Init uses this value to select which AMLMiscAlert rows are loaded as rules.
                    ''' </summary>
                    Protected Overrides ReadOnly Property MiscAlertType As NMPApp.AmlMiscAlertType
                        Get
                            Return NMPApp.AmlMiscAlertType.LargeWin
                        End Get
                    End Property

                    Public Overrides ReadOnly Property MySeverity As NMPApp.AlertdataSeverity
                        Get
                            Return NMPApp.AlertdataSeverity.Sev6
                        End Get
                    End Property

                    ''' <summary>
                    ''' Alerts from this builder get their report from an AMLReportMaker built from
                    ''' the alert data and the session holder.
                    ''' </summary>
                    Protected Overrides Function GetNewReportMaker(ad As DAL.OBJ.AlertData, fosh As FundsOutSessionHolder3) As DevReports.IReportmaker
                        Return New LorbeZo.Reportmakers.AMLReportMaker(ad, fosh)
                    End Function

                    ''' <summary>
                    ''' The dictionary is created once and then cleared on every call, so a second
                    ''' Init replaces the whole rule set and drops rules no longer returned by the
                    ''' database.
                    ''' </summary>
                    Public Overrides Sub Init()
                        If _dict Is Nothing Then
                            _dict = New Dictionary(Of Object, FundsoutAlertBuilderALM.IIsAlert)
                        End If

                        _dict.Clear()
                        Dim _amloges = DAL.OBJ.AMLMiscAlert.DB.GetallfByType(Of LargeWinAlertLogic)(MiscAlertType)
                        For Each item In _amloges.Values

                            ' Dictionary.Add throws on a repeated key, so a repeated primary key
                            ' keeps the first row and skips the rest.
                            If Not _dict.ContainsKey(item.PrimaryKey) Then
                                _dict.Add(item.PrimaryKey, item)

                            End If

                        Next
                    End Sub

                    Protected Overrides Sub SaveHandled(amc As AMC)
                    End Sub

                    ''' <summary>
                    ''' One configured large-win rule: Enabled, MachineType and FundsThreshold come
                    ''' from its stored row.
                    ''' </summary>
                    Protected Class LargeWinAlertLogic
                        Inherits AMLFundsoutAlertLogic

                        ''' <summary>
                        ''' FundsThreshold is scaled by 100 before it is compared with
                        ''' GameAndSAPWon, and the comparison is inclusive. With a threshold of 1000
                        ''' the bar is 100000, so GameAndSAPWon of 100000 fires and 99999 does not.
                        ''' Gaming rules accept only Gaming machines, FTG rules only FTG machines,
                        ''' and Gaming_FTG accepts either. A disabled rule, or any other MachineType
                        ''' value, returns False.
                        ''' </summary>
                        Public Overrides Function IsAlert(amc As AMC, EGM As DAL.OBJ.EGM) As Boolean
                            If Enabled Then
                                Select Case MachineType
                                    Case NMPApp.PlaySafe.MachineAlertTypes.Gaming
                                        If EGM.MachineType = NMPApp.MachineTypes.Gaming AndAlso FundsThreshold * 100 <= amc.GameAndSAPWon Then
                                            Return True
                                        End If
                                    Case NMPApp.PlaySafe.MachineAlertTypes.Gaming_FTG
                                        If (EGM.MachineType = NMPApp.MachineTypes.Gaming Or EGM.MachineType = NMPApp.MachineTypes.FTG) AndAlso FundsThreshold * 100 <= amc.GameAndSAPWon Then
                                            Return True
                                        End If
                                    Case NMPApp.PlaySafe.MachineAlertTypes.FTG
                                        If EGM.MachineType = NMPApp.MachineTypes.FTG AndAlso FundsThreshold * 100 <= amc.GameAndSAPWon Then
                                            Return True
                                        End If
                                End Select
                            End If
                            Return False
                        End Function

                    End Class

                End Class

                Partial Public Class GGLogic
                    Inherits DAL.OBJ.TempGlobalGaming
                    Implements IComparable(Of GGLogic)
                    Implements SintDelImport.IDelimitedObject
                    ''' <summary>
                    ''' Shared by every instance. Each amount is a multiple of 500, and
                    ''' CamparefundsIn treats a leftover difference equal to one of them as an
                    ''' immediate match.
                    ''' </summary>
                    Private Shared _denoms As New List(Of Long) From {500, 1000, 1500, 2000, 2500, 3000, 4000, 5000, 5500, 6000, 10000, 11000, 12000, 15000, 20000, 22000, 25000, 30000, 35000, 40000, 50000}
                    ''' <summary>
                    ''' Forward link to the next ticket row. GetJoinedTickets walks this chain all
                    ''' the way to its end.
                    ''' </summary>
                    Public NextGG As GGLogic
                    ''' <summary>
                    ''' The AMC chosen as funds-in for this ticket. SaveAlllMeterdataInandJoins sets
                    ''' it here and on every joined row.
                    ''' </summary>
                    Public AMCIn As AMC
                    ''' <summary>
                    ''' Uses the ticket-in time, or the recorded time as fallback; the 1900-01-01
                    ''' placeholder means no time, and the method then returns Nothing. For each AMC
                    ''' that allows a partial match at that time, the leftover is UnallocatedDebitIn
                    ''' minus TotalticketAmount. Example: 3500 - 2500 = 1000 is in _denoms and is
                    ''' returned at once, in dictionary order. 7500 - 500 = 7000 is a multiple of
                    ''' 500 but not listed, so it becomes a candidate. 3700 - 2500 = 1200 is
                    ''' skipped.
                    ''' </summary>
                    Friend Function CamparefundsIn(dict As Dictionary(Of Object, AMC), TotalticketAmount As Long) As AMC
                        Dim tintime As DateTime = GetTicketInDateTime()
                        If tintime = New DateTime(1900, 1, 1) Then
                            Return Nothing
                        End If
                        Dim _lPotential As New List(Of AMC)
                        For Each item In dict.Values
                            If item.AllowPartialMatchFromTcketInTime(tintime) Then
                                Dim unacc = item.UnallocatedDebitIn - TotalticketAmount
                                ' Mod keeps the dividend's sign, so zero or negative leftovers
                                ' such as -500 also pass this test. They then become candidates,
                                ' since _denoms has no such values.
                                If unacc Mod 500 = 0 Then
                                    If _denoms.Contains(unacc) Then
                                        Return item
                                    Else
                                        _lPotential.Add(item)
                                    End If
                                End If
                            End If
                        Next
                        ' Folds the candidates through GetClosestbyTime, starting from Nothing. An
                        ' empty candidate list returns Nothing.
                        Dim retAMC As AMC = Nothing
                        For Each item In _lPotential
                            retAMC = item.GetClosestbyTime(retAMC, tintime)
                        Next

                        Return retAMC
                    End Function

                    ''' <summary>
                    ''' Rejects a pairing only when the AMC amount is a multiple of 500 and the
                    ''' ticket amount is not. For example, 2000 with 1250 gives False, 2000 with
                    ''' 1500 gives True, and 2100 with 1250 gives True.
                    ''' </summary>
                    Private Function IsALikelyDenomination(ticketamount As Long, unacc As Long) As Boolean
                        If unacc Mod 500 = 0 AndAlso ticketamount Mod 500 <> 0 Then
                            Return False
                        End If
                        Return True
                    End Function

                    ''' <summary>
                    ''' Candidates must have unallocated debit at least the ticket-out amount, allow
                    ''' a partial match at tintime, pass IsALikelyDenomination and not already hold
                    ''' this row as an input. A true ComparelastPart result on the two amounts'
                    ''' strings with length 3 returns that AMC at once. Otherwise the time-closest
                    ''' candidate is re-checked against the amount and Fundsintimeok before it is
                    ''' returned.
                    ''' </summary>
                    Friend Function CompareFundsIn(dict As Dictionary(Of Object, AMC), tintime As Date) As AMC

                        Dim _lPotential As New List(Of AMC)
                        For Each item In dict.Values
                            Dim _pksticket = TicketOutAmount
                            Dim _pksAMC = item.UnallocatedDebitIn
                            If _pksticket IsNot Nothing AndAlso _pksAMC >= _pksticket AndAlso
                                item.AllowPartialMatchFromTcketInTime(tintime) AndAlso IsALikelyDenomination(_pksticket, _pksAMC) AndAlso Not item.ContainsGGIn(Me) Then

                                If _pksAMC.ToString.ComparelastPart(_pksticket.Value.ToString, 3) Then
                                    Return item

                                End If
                                _lPotential.Add(item)
                            End If

                        Next
                        ' currAMC ends as the result of the last GetClosestbyTime call, each call
                        ' fed the previous best. With no candidates it stays Nothing and the
                        ' method returns Nothing.
                        Dim lastAMC As AMC = Nothing
                        Dim currAMC As AMC = Nothing
                        For Each item In _lPotential
                            currAMC = item.GetClosestbyTime(lastAMC, tintime)
                            lastAMC = currAMC

                        Next

                        If currAMC IsNot Nothing Then
                            Dim _pksticket = TicketOutAmount
                            Dim _pksAMC = currAMC.UnallocatedDebitIn

                            ' The final pick must also have a ticket-in time within four minutes
                            ' of the AMC's UpdateTime. The recorded time is not used as a fallback
                            ' here.
                            If _pksticket IsNot Nothing AndAlso _pksAMC >= _pksticket AndAlso
                                Fundsintimeok(currAMC) Then
                                ' The ?. operator skips the log call when SI is Nothing.
                                SI?.LogAlways("found multi allocation  amc for ticket in " & currAMC.ToString & " gg " & ToString)
                                Return currAMC
                            End If
                        End If
                        Return Nothing
                    End Function

                    ''' <summary>
                    ''' Uses the same fallback order as GetTicketInDateTime: ticket-in time, then
                    ''' recorded time, then the 1900-01-01 placeholder. GetJoinedTickets uses it to
                    ''' compare times.
                    ''' </summary>
                    Public Function GeTiTime() As DateTime
                        If TicketInDateTime.HasValue Then
                            Return TicketInDateTime
                        ElseIf RecordedDateTime.HasValue Then
                            Return RecordedDateTime
                        Else
                            Return New Date(1900, 1, 1)
                        End If
                    End Function

                    ''' <summary>
                    ''' Filled on first access by any join member and never rebuilt, so changes to
                    ''' the NextGG chain made after that are not seen.
                    ''' </summary>
                    Private _joinedGGs As Dictionary(Of Long, GGLogic)
                    Public ReadOnly Property HasJoinChidren As Boolean
                        Get
                            If _joinedGGs Is Nothing Then
                                _joinedGGs = GetJoinedTickets()
                            End If
                            Return _joinedGGs.Count > 0
                        End Get
                    End Property
                    Public ReadOnly Property JoinCount As Integer
                        Get

                            If _joinedGGs Is Nothing Then
                                _joinedGGs = GetJoinedTickets()
                            End If
                            Return _joinedGGs.Count
                        End Get
                    End Property
                    ''' <summary>
                    ''' Gives this row's key followed by the joined keys in chain order, comma
                    ''' separated, for example "17,18,21".
                    ''' </summary>
                    Public Function GetJoinedPKString() As String
                        If _joinedGGs Is Nothing Then
                            _joinedGGs = GetJoinedTickets()
                        End If
                        Dim retstring As String = PrimaryKey
                        For Each item In _joinedGGs.Values
                            retstring &= "," & item.PrimaryKey
                        Next
                        Return retstring
                    End Function

                    ''' <summary>
                    ''' Returns 0 when this row has no amount, even if joined rows have amounts.
                    ''' Otherwise it adds the joined amounts and skips null ones. For example, own
                    ''' 2000 with joined 500 and Nothing gives 2500.
                    ''' </summary>
                    Public Function JoinedTicketAmounts() As Long
                        If _joinedGGs Is Nothing Then
                            _joinedGGs = GetJoinedTickets()
                        End If
                        Dim retGg = Me

                        If TicketOutAmount Is Nothing Then
                            Return 0
                        End If
                        Dim retval As Long = TicketOutAmount

                        For Each item In _joinedGGs.Values
                            retGg = item
                            If retGg.TicketOutAmount IsNot Nothing Then
                                retval += retGg.TicketOutAmount
                            End If
                        Next
                        Return retval
                    End Function
                    Public Sub Getjoins()
                        If _joinedGGs Is Nothing Then
                            _joinedGGs = GetJoinedTickets()
                        End If
                    End Sub

                    Public ReadOnly Property JoinDict As Dictionary(Of Long, GGLogic)
                        Get
                            If _joinedGGs Is Nothing Then
                                _joinedGGs = GetJoinedTickets()
                            End If
                            Return _joinedGGs
                        End Get
                    End Property
                    ''' <summary>
                    ''' Walks every later row, not only adjacent ones. It keeps rows with the same
                    ''' TicketInGMID, a non-null amount and a ticket-in time strictly under two
                    ''' minutes away in either direction. Example: against 10:00:00, a row at
                    ''' 10:01:30 joins and one at 10:02:00 does not. A key seen twice in the chain
                    ''' would make Dictionary.Add throw.
                    ''' </summary>
                    Private Function GetJoinedTickets() As Dictionary(Of Long, GGLogic)
                        Dim dret As New Dictionary(Of Long, GGLogic)
                        Dim currGG = NextGG
                        Dim TIIntime = GeTiTime()
                        Dim TIInDatetime As DateTime = New DateTime(1900, 1, 1)
                        While currGG IsNot Nothing

                            If currGG.TicketInGMID = TicketInGMID Then
                                If currGG.TicketOutAmount IsNot Nothing Then
                                    If Math.Abs((currGG.GeTiTime() - TIIntime).TotalMinutes) < 2 Then
                                        dret.Add(currGG.PrimaryKey, currGG)
                                    End If
                                End If

                            End If
                            currGG = currGG.NextGG
                        End While

                        Return dret
                    End Function

                    ''' <summary>
                    ''' Saves funds-in meter data for this row and then for each joined row, so the
                    ''' whole group points at the same AMC.
                    ''' </summary>
                    Public Sub SaveAlllMeterdataInandJoins(amcin As AMC)
                        SaveMetedataIn(amcin)
                        AMCIn = amcin
                        If _joinedGGs Is Nothing Then
                            _joinedGGs = GetJoinedTickets()
                        End If
                        For Each item In _joinedGGs.Values

                            item.AMCIn = amcin
                            item.SaveMetedataIn(amcin)
                        Next

                    End Sub

                    ''' <summary>
                    ''' Tries Readtime, then the ticket-out time, then the recorded time, and falls
                    ''' back to the 1900-01-01 placeholder.
                    ''' </summary>
                    Public Function GetReadTime() As DateTime
                        If Readtime IsNot Nothing Then
                            Return Readtime
                        ElseIf TicketOutDateTime IsNot Nothing Then
                            Return TicketOutDateTime
                        ElseIf RecordedDateTime IsNot Nothing Then
                            Return RecordedDateTime
                        End If
                        Return New DateTime(1900, 1, 1)
                    End Function
                    ''' <summary>
                    ''' Parses with the connection's DateFormat in invariant culture. A failed parse
                    ''' yields the 1900-01-01 placeholder that the rest of the class checks for.
                    ''' </summary>
                    Private Function GetDateFromString(sdate As String, amcon As DAL.OBJ.AMConnection) As DateTime
                        Dim ret_val As DateTime = New DateTime(1900, 1, 1)
                        If Not DateTime.TryParseExact(sdate, amcon.DateFormat,
                                               System.Globalization.CultureInfo.InvariantCulture,
                                               Globalization.DateTimeStyles.None,
                                               ret_val) Then
                            ' TryParseExact sets its output to DateTime.MinValue on failure, so
                            ' the placeholder has to be assigned again here.
                            ret_val = New DateTime(1900, 1, 1)
                        End If
                        Return ret_val

                    End Function
                    Public Function GetTicketOutDateTime() As DateTime
                        If TicketOutDateTime IsNot Nothing Then
                            Return TicketOutDateTime
                        ElseIf RecordedDateTime IsNot Nothing Then
                            Return RecordedDateTime
                        End If
                        Return New DateTime(1900, 1, 1)
                    End Function
                    Public Function GetTicketInDateTime() As DateTime
                        If TicketInDateTime IsNot Nothing Then
                            Return TicketInDateTime
                        ElseIf RecordedDateTime IsNot Nothing Then
                            Return RecordedDateTime
                        End If
                        Return New DateTime(1900, 1, 1)
                    End Function
                    ''' <summary>
                    ''' True only for TicketIn rows whose in and out EGMs are both set and that have
                    ''' an amount. Both times must also resolve to something other than the
                    ''' placeholder, and either may come from the recorded time.
                    ''' </summary>
                    Public ReadOnly Property AllTicketInDetailsOK As Boolean
                        Get
                            If Cmd = NMPApp.Tickets.Commands.TicketIn Then
                                If EGMIN IsNot Nothing AndAlso egmOut IsNot Nothing Then
                                    If TicketOutAmount IsNot Nothing AndAlso GetTicketInDateTime() <> New DateTime(1900, 1, 1) AndAlso
                                        GetTicketOutDateTime() <> New DateTime(1900, 1, 1) Then

                                        Return True
                                    End If
                                End If
                            End If
                            Return False
                        End Get
                    End Property

                    ''' <summary>
                    ''' TicketIn needs both GMIDs. Ticketout and TicketOutVoid need only the out
                    ''' GMID. Any other command gives False.
                    ''' </summary>
                    Public ReadOnly Property GMIDsareOk As Boolean
                        Get
                            If Cmd = NMPApp.Tickets.Commands.TicketIn Then
                                If Not String.IsNullOrEmpty(TicketInGMID) And Not String.IsNullOrEmpty(TicketOutGMID) Then
                                    Return True
                                Else
                                    Return False
                                End If
                            ElseIf Cmd = NMPApp.Tickets.Commands.Ticketout Then
                                If Not String.IsNullOrEmpty(TicketOutGMID) Then
                                    Return True
                                Else
                                    Return False
                                End If
                            ElseIf Cmd = NMPApp.Tickets.Commands.TicketOutVoid Then
                                If Not String.IsNullOrEmpty(TicketOutGMID) Then
                                    Return True
                                End If
                            End If
                            Return False
                        End Get
                    End Property
                    ''' <summary>
                    ''' Only five-field rows are used; others leave the object unchanged. Fields 0
                    ''' to 3 are the recorded time, barcode, out machine and amount; for example
                    ''' "12.50" is stored as 1250. Field 4 sets the command: "NULL" makes a
                    ''' ticket-out, six characters make a ticket-in with field 4 as the in machine,
                    ''' and three characters make a void whose numeric value goes to CrtId. Any
                    ''' other length sets no command.
                    ''' </summary>
                    Public Overridable Sub SetValuesFromStringArray(sarr() As String, settings As SintDelImport.ISettings) Implements SintDelImport.IDelimitedObject.SetValuesFromStringArray
                        If sarr.Length = 5 Then
                            RecordedDateTime = GetDateFromString(sarr(0), settings)
                            TicketOutBarcode = sarr(1)
                            If IsNumeric(sarr(3)) Then
                                TicketOutAmount = CDbl(sarr(3)) * 100
                            End If

                            If sarr(4) = "NULL" Then
                                TicketOutDateTime = RecordedDateTime
                                ' Leading zeros are removed from machine numbers, so "000123"
                                ' becomes "123".
                                TicketOutMachineNo = sarr(2).TrimStart("0")


                                Cmd = NMPApp.Tickets.Commands.Ticketout
                                ' TicketCommand holds the enum name with underscores turned into
                                ' spaces.
                                TicketCommand = NMPApp.Tickets.Commands.Ticketout.ToString.Replace("_", " ")
                                Readtime = Now
                            ElseIf sarr(4).Length = 6 Then
                                TicketInDateTime = RecordedDateTime

                                TicketinMachineNo = sarr(4).TrimStart("0")


                                TicketOutMachineNo = sarr(2).TrimStart("0")
                                Cmd = NMPApp.Tickets.Commands.TicketIn
                                TicketCommand = NMPApp.Tickets.Commands.TicketIn.ToString.Replace("_", " ")
                                Readtime = Now
                            ElseIf sarr(4).Length = 3 Then
                                TicketOutDateTime = RecordedDateTime

                                TicketOutMachineNo = sarr(2).TrimStart("0")
                                If IsNumeric(sarr(4)) Then
                                    CrtId = CInt(sarr(4))

                                End If
                                Cmd = NMPApp.Tickets.Commands.TicketOutVoid
                                TicketCommand = NMPApp.Tickets.Commands.TicketOutVoid.ToString.Replace("_", " ")
                                Readtime = Now

                            End If
                        End If
                    End Sub
                    ''' <summary>
                    ''' Copies the ticket-out amount, machine, GMID, time and barcode from another
                    ''' row onto this one.
                    ''' </summary>
                    Public Sub SetTicketOut(gg As GGLogic)
                        TicketOutAmount = gg.TicketOutAmount
                        TicketOutMachineNo = gg.TicketOutMachineNo
                        TicketOutGMID = gg.TicketOutGMID
                        TicketOutDateTime = gg.TicketOutDateTime
                        TicketOutBarcode = gg.TicketOutBarcode
                        TicketOutDateTime = gg.TicketOutDateTime

                    End Sub

                    ''' <summary>
                    ''' A null or non-positive meter-data id counts as empty. Emptymeterdataout
                    ''' applies the same rule to the out id.
                    ''' </summary>
                    Friend ReadOnly Property EmptymeterdataIn As Boolean
                        Get
                            If MeterData_IDIn IsNot Nothing AndAlso MeterData_IDIn > 0 Then
                                Return False
                            End If
                            Return True
                        End Get
                    End Property

                    Friend ReadOnly Property Emptymeterdataout As Boolean
                        Get
                            If MeterData_IDOut IsNot Nothing AndAlso MeterData_IDOut > 0 Then
                                Return False
                            End If
                            Return True
                        End Get
                    End Property
                    ''' <summary>
                    ''' TicketIn rows take the in machine and notify type; every other command takes
                    ''' the out machine. RecordedDateTime and Readtime must both have values, or
                    ''' .Value throws.
                    ''' </summary>
                    Public Function CreateMD(egm As DAL.OBJ.EGM) As Overriders.Temp.TMD
                        Dim retval As New Overriders.Temp.TMD
                        If Cmd = NMPApp.Tickets.Commands.TicketIn Then
                            retval.MachineId = TicketinMachineNo
                            retval.NotifyType = NMPApp.NotifyTypes.TicketIn
                        Else
                            retval.NotifyType = NMPApp.NotifyTypes.Ticketout
                            retval.MachineId = TicketOutMachineNo
                        End If
                        retval.TimeCreated = RecordedDateTime.Value
                        retval.ReadTime = Readtime.Value
                        retval.EGM_ID = egm.PrimaryKey
                        retval.CardString = ""
                        retval.MemberName = MemberName
                        Return retval
                    End Function

                    ''' <summary>
                    ''' A row is worth checking only when it has a recorded time and an amount and
                    ''' BothFound is False.
                    ''' </summary>
                    Public ReadOnly Property Shouldcheckgg As Boolean
                        Get
                            If Not RecordedDateTime.HasValue Then
                                Return False
                            ElseIf Not TicketOutAmount.HasValue Then
                                Return False
                            ElseIf BothFound Then
                                Return False
                            End If
                            Return True
                        End Get
                    End Property

                    ''' <summary>
                    ''' Sorts rows by TicketOutAmount, largest first, so 5000 comes before 2000. A
                    ''' row with no amount sorts after any row with one, and two rows with no amount
                    ''' compare equal.
                    ''' </summary>
                    Public Function CompareTo(other As GGLogic) As Integer Implements IComparable(Of GGLogic).CompareTo
                        If TicketOutAmount Is Nothing OrElse other.TicketOutAmount Is Nothing Then
                            Return If(TicketOutAmount Is Nothing, 1, 0) - If(other.TicketOutAmount Is Nothing, 1, 0)
                        End If
                        If other.TicketOutAmount > TicketOutAmount Then
                            Return 1
                        ElseIf other.TicketOutAmount = TicketOutAmount Then
                            Return 0
                        Else
                            Return -1
                        End If
                    End Function

                    ''' <summary>
                    ''' Compared with VB string equality, so two Nothing GMIDs also count as the
                    ''' same machine.
                    ''' </summary>
                    Public ReadOnly Property IsSameMachineInout As Boolean
                        Get
                            Return TicketInGMID = TicketOutGMID

                        End Get
                    End Property

                    ''' <summary>
                    ''' Looks up the out EGM by the parent EGM's venue and this row's TicketOutGMID.
                    ''' </summary>
                    Friend Sub Setegmout(adlh As ADLHolder)
                        egmOut = SI._EgmPkGetter.FindEGMBy(adlh._parent.egm.VenueId, TicketOutGMID)
                    End Sub

                    ''' <summary>
                    ''' The difference is not made absolute, so a ticket-out any length of time
                    ''' before the AMC update passes; it fails only when it is four or more minutes
                    ''' after.
                    ''' </summary>
                    Private Function FundsoutTimeok(amc As AMC) As Boolean
                        If TicketOutDateTime IsNot Nothing Then
                            If (TicketOutDateTime.Value - amc.UpdateTime).TotalMinutes < 4 Then
                                Return True
                            End If
                        End If
                        Return False
                    End Function


                    ''' <summary>
                    ''' Unlike FundsoutTimeok, this check is two-sided and inclusive: ticket-in and
                    ''' AMC update times at most four minutes apart either way pass.
                    ''' </summary>
                    Private Function Fundsintimeok(amc As AMC) As Boolean
                        If TicketInDateTime IsNot Nothing Then
                            If Math.Abs((TicketInDateTime.Value - amc.UpdateTime).TotalMinutes) <= 4 Then
                                Return True
                            End If

                        End If
                        Return False
                    End Function
                End Class
            End Class

        End Class
    End Class
End Class
