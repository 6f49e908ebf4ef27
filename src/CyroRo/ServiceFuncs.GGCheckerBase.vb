' Matches ticket records (GGLogic) against meter-data records (AMC) for the machine where each
' ticket was inserted and the machine where it was printed. CheckForNewTickets loads the last 120
' minutes of ticket records, resolves both machines for each record, chains the qualifying ones
' through NextGG and then matches each one. GGCheckerBase holds the machine lookup, site config
' and date source set by either constructor. It also supplies searches that pick the
' closest-by-time meter record for an exact amount and fall back to broader per-machine queries.
' Savebothfound persists a matched pair and may rewrite long-session ids across several stores,
' and nested helpers run an unmatched-ticket procedure, recompute old temporary member sessions
' and total grouped tickets.
Imports Microsoft.Win32
Imports CR
Imports SQLLib
Imports SQLLib.Utilities
Imports DAL.OBJ
Imports UpgraderApp
Imports SQLLib.Objects
Imports SQLLib.Serv
Imports UpgraderApp.Registration
Imports System.Collections.Generic
Imports System.ServiceProcess
Imports System.ComponentModel
Imports System.Net.Http
Imports CR.Logging

Partial Public Class ServiceFuncs
  Inherits CR.ThreadClasses.SafeThread
  Implements SQLLib.Serv.Init.IWinServFunctions, SULogic.FileClient.IGrandParent, IRegGrandparent

  Partial Public Class PMMachineInfoHandler
    Inherits LoggingClass

    Partial Public Class GGTicketinChecker
      Inherits GGCheckerBase

      Private _DeletOldandUnmatchedSaver As New DeletOldandUnmatchedSaver

      ''' <summary>
      ''' Saves the last recorded time, then attaches the ticket to the in record and the out
      ''' record. Matching data is saved only when AddGGOutSaveTicketsout returns True. After that
      ''' it saves the ticket, rechecks the ticket stack and reconciles sessions, then records
      ''' per-site delays and multi-ticket data.
      ''' </summary>
      Private Sub Savebothfound(ByVal gg As EGMHolder.ADLHolder.GGLogic, ByVal amcin As EGMHolder.ADLHolder.AMC, ByVal amcout As EGMHolder.ADLHolder.AMC)
        If SI IsNot Nothing Then
          SI._VenueSettings.SaveLastRecordedTime(gg.RecordedDateTime)
        End If
        amcin.AddGGInSaveTicketsInNew(gg, amcout)
        If amcout.AddGGOutSaveTicketsout(gg) Then
          amcout.SaveMatchingWhenIHaveTicketsout(gg, amcin)
        End If
        gg.SaveBothFound()
        SI._PMMachineInfoHandler.TickStackBuilder.Checkall(amcin, gg.EGMIN)
        ' When the two records carry different session ids and amcout is not in a later, distinct
        ' long session, every store keyed by amcin's long session id is rewritten to amcout's
        ' session id. In every branch only a log line is written besides that.
        If amcout.Session_ID <> amcin.Session_ID Then
          If Not amcout.BelongsToFutureDifferentLongSession(amcin) Then
            Dim msg As String = "Findprevfromgg updating long session ids from amcin" & amcin.ToString() & vbCrLf
            msg = msg & " amcout" & amcout.ToString() & vbCrLf
            msg = msg & " gg " & gg.ToString() & vbCrLf
            SI.LogAlways(msg)
            DAL.Serv.AlertDataSv.Inst.UpdateLongsessionIds(amcin.LongSession_ID, amcout.Session_ID)
            DAL.Serv.TempSesDirectSv.Inst.UpdateLongsessionIds(amcin.LongSession_ID, amcout.Session_ID)
            DAL.OBJ.AACurrentMeterData.DB.UpdateLongSessionIds(amcin.LongSession_ID, amcout.Session_ID)
            DAL.Serv.WatchGroupDataSv.Inst.UpdateAllLongsessionids(amcin.LongSession_ID, amcout.Session_ID)
            PSDAL.Serv.PSAlertDataSv.Inst.UpdateLongSessionids(amcin.LongSession_ID, amcout.Session_ID)
            SI._AllAlertBuilder.Alertsendkeeper.UpdateLongSessions(amcin.LongSession_ID, amcout.Session_ID)
          Else
            Dim msg As String = "Findprevfromgg amcout belongs to future session amcin was " & amcin.ToString() & vbCrLf
            msg = msg & " amcout " & amcout.ToString() & vbCrLf
            msg = msg & " gg " & gg.ToString() & vbCrLf
            SI.LogAlways(msg)
          End If
        Else
          Dim msg As String = "Findprevfromgg both tickets belong to same session " & vbCrLf
          msg = msg & " amcin " & amcin.ToString() & vbCrLf
          msg = msg & " amcout " & amcout.ToString() & vbCrLf
          msg = msg & " gg " & gg.ToString() & vbCrLf
          SI.LogAlways(msg)
        End If
        ' Each delay goes to its own machine's site: the out delay to amcout's site and the in
        ' delay to amcin's site.
        SI._SiteTimeDiffs.AddTicketDelay(amcout.Site_ID, gg.TicketOutDelaySeconds)
        SI._SiteTimeDiffs.AddTicketDelay(amcin.Site_ID, gg.TicketInDelaySeconds)
        SavemultiTicketData(amcin, amcout)
      End Sub

      ''' <summary>
      ''' Searches the in machine for funds exactly equal to the printed amount within timediff of
      ''' the ticket-in time, keeping the closest by time. TicketOutAmount must have a value, or
      ''' .Value throws. The fallback runs only when the ticket reports empty meter data in and has
      ''' a read time older than 90 seconds. It then compares candidates by amount rather than by
      ''' time.
      ''' </summary>
      Protected Overridable Function GetGGMatchingFundsIn2(ByVal gg As EGMHolder.ADLHolder.GGLogic, ByVal timediff As TimeSpan, ByVal dtnow As DateTime) As EGMHolder.ADLHolder.AMC
        Dim tindt As DateTime = gg.GetTicketInDateTime()
        Dim amc As EGMHolder.ADLHolder.AMC = EGMHolder.ADLHolder.AMC.GetClosestbyTime(DAL.OBJ.AACurrentMeterData.DB.SearchExactFundsIn(Of EGMHolder.ADLHolder.AMC)(CInt(gg.EGMIN.PrimaryKey), tindt, gg.TicketOutAmount.Value, timediff), tindt)
        If gg.EmptymeterdataIn AndAlso amc Is Nothing Then
          If gg.Readtime.HasValue Then
            ' With dtnow at 10:00:00 the cutoff is 09:58:30, so a read at 09:58:40 is too recent
            ' and no fallback is tried.
            If gg.GetReadTime() < dtnow.AddMinutes(-1).AddSeconds(-30) Then
              Dim dict As Dictionary(Of Object, EGMHolder.ADLHolder.AMC) = DAL.OBJ.AACurrentMeterData.DB.GetFundsInAtegm(Of EGMHolder.ADLHolder.AMC)(CInt(gg.EGMIN.PrimaryKey), gg.GetTicketInDateTime(), timediff, gg.TicketOutAmount.Value)
              If dict IsNot Nothing Then
                amc = gg.CamparefundsIn(dict, gg.TicketOutAmount.Value)
              End If
            End If
          End If
        End If
        Return amc
      End Function

      ''' <summary>
      ''' Test-service constructor; it creates a ServiceFuncs only if SI is Nothing and does not
      ''' create the session fixer.
      ''' </summary>
      Friend Sub New(ByVal ggtestservice As GGtestService)
        MyBase.New(ggtestservice)
        If SI Is Nothing Then
          SI = New ServiceFuncs
        End If
      End Sub
      Public Sub New(ByVal parent As PMMachineInfoHandler)
        MyBase.New(parent)
        _OldTempMembersessionfixer = New OldTempMembersessionfixer
      End Sub

      ''' <summary>
      ''' Runs combined matching first, then reloads ticket records from 120 minutes before dtnow
      ''' and matches them one by one.
      ''' </summary>
      Public Overrides Sub CheckForNewTickets()
        Dim dtnow = GetDate()
        GetCombinedTicketMatches(dtnow)
        ' Converts seconds to ticks at 10,000,000 per second, so 30 seconds gives 300,000,000
        ' ticks.
        Dim timediff As New TimeSpan(SCF.UpdateTimeInSeconds * 10000000L)
        Dim dtstart As DateTime = dtnow.AddMinutes(-120)
        Dim dictgg As Dictionary(Of Object, EGMHolder.ADLHolder.GGLogic) = DAL.OBJ.TempGlobalGaming.DB.FindTicketsinRecentsAfter(Of EGMHolder.ADLHolder.GGLogic)(dtstart)
        Dim lstgg As New List(Of EGMHolder.ADLHolder.GGLogic)
        Dim gg As EGMHolder.ADLHolder.GGLogic
        For Each gg In dictgg.Values
          ' An empty VenueId means machines are found by machine number; otherwise by venue and
          ' GMID, for both ends.
          If gg.VenueId = "" Then
            gg.EGMIN = _egmgetter.GetEGMFromMachine(gg.TicketinMachineNo)
          Else
            gg.EGMIN = _egmgetter.FindEGMBy(gg.VenueId, gg.TicketInGMID)
          End If
          If gg.VenueId <> "" Then
            gg.egmOut = _egmgetter.FindEGMBy(gg.VenueId, gg.TicketOutGMID)
          Else
            gg.egmOut = _egmgetter.GetEGMFromMachine(gg.TicketOutMachineNo)
          End If
          ' Only records with complete ticket-in details that should be checked are queued. Each
          ' one becomes NextGG of the previously queued record, in dictionary order.
          If gg.AllTicketInDetailsOK AndAlso gg.Shouldcheckgg Then
            dtnow = GetDate()
            If lstgg.Count > 0 Then
              lstgg.Last().NextGG = gg
            End If
            lstgg.Add(gg)
          End If
          ' Set for every enumerated record, skipped ones included, so it ends at the last
          ' record's key.
          PMMachineInfoHandler._lastpk = CLng(gg.PrimaryKey)
        Next
        ' Matching starts only after the whole list is built, so every NextGG link exists before
        ' any match runs; all matches use the dtnow from the last queued record.
        For Each ggmatch As EGMHolder.ADLHolder.GGLogic In lstgg
          MatchAMCsFromGG2(ggmatch, dtnow)
        Next
      End Sub

      Public Class DeletOldandUnmatchedSaver
        Private _lastRun As New DateTime(599266080000000000L)
        Public Sub New()

        End Sub

        Public Sub DeleteOldSaveUnmatchedIfTime(ByVal dtnow As DateTime)

          Dim sp As New SimpleSpCreator("sp_SaveOldUnmatchedTickets", DAL.Serv.AlertDataSv.Inst)
          sp.ExecuteWithOneparam("@DeleteTime", dtnow, -1)

        End Sub

      End Class

      Public Class OldTempMembersessionfixer
        Private LastPK As Long

        ''' <summary>
        ''' LastPK starts at 0 and is passed to each query; it advances to each processed session's
        ''' key, so an empty result leaves it unchanged.
        ''' </summary>
        Public Sub Fixoldsessions(ByVal dt As DateTime)
          Dim lstfix As List(Of TMSFix) = DAL.Serv.TempMemSessDirectSv.Inst.FindOldSessions(Of TMSFix)(dt, LastPK)
          For Each tms As TMSFix In lstfix
            tms.FixOldSession()
            LastPK = CLng(tms.PrimaryKey)
          Next
        End Sub

        Public Class TMSFix
          Inherits DAL.OBJ.TempMemSessDirect
          ''' <summary>
          ''' Reports the base type, so type-based lookups treat this subclass as TempMemSessDirect.
          ''' </summary>
          Public Overrides ReadOnly Property GetTypeLookup As Type
            Get
              Return GetType(DAL.OBJ.TempMemSessDirect)
            End Get
          End Property

          ''' <summary>
          ''' Skips key 0, then reads cash-in and ticketed funds-in totals from the first result
          ''' row. A negative cash-in is only logged. Otherwise an update is written only if either
          ''' total differs from this record's values. Any exception here is logged with the key and
          ''' not rethrown.
          ''' </summary>
          Friend Sub FixOldSession()
            Dim lpk As Long = PrimaryKey
            If lpk = 0 Then
              Return
            End If
            Dim tbl As DataTable = DAL.OBJ.AACurrentMeterData.DB.GetMembersessionTotalTickets(lpk)
            If tbl.Rows.Count > 0 Then
              Try
                Dim ncashin = tbl.Rows(0)("Cash_In")
                Dim ntickedin = tbl.Rows(0)("TicketedFundsIn")
                If ncashin >= 0 Then
                  If ncashin <> Cash_In Or ntickedin <> TicketedFundsIn Then
                    DAL.Serv.TempMemberSessionSv.Inst.UpdateTicketsIn(lpk, ntickedin, ncashin)
                    SI.LogAlways("UpdateOldTempMembersession MemberSession_ID " & lpk & " cashin " & ncashin & " ticketedin " & ntickedin)
                  End If
                Else
                  SI.LogAlways("UpdateOldTempMembersession MemberSession_ID " & lpk & " cashin is negative " & ncashin & " ticketedin " & ntickedin)
                End If
              Catch ex As Exception
                SI.LogException("Error UpdateOldTempMembersession for MemberSession_ID " & lpk, ex)
              End Try
            End If
          End Sub
        End Class
      End Class

      ''' <summary>
      ''' Groups tickets, starting from the one passed to the constructor, so the list is never
      ''' empty and First/Last are safe. The increment table and its index are Shared, so every
      ''' instance sees the same extra cash.
      ''' </summary>
      Private Class GGTotal
        Private _lstgg As New List(Of EGMHolder.ADLHolder.GGLogic)
        Private Shared FundTestincrement() As Long = {0L, 1000L, 2000L, 5000L, 10000L, 20000L}
        Private Shared IncrementIndex As Integer = 0

        Public Sub New(ByVal gg As EGMHolder.ADLHolder.GGLogic)
          _lstgg.Add(gg)
        End Sub

        ''' <summary>
        ''' True if any ticket amount is not a multiple of 500, e.g. 1250; tickets without an amount
        ''' are ignored.
        ''' </summary>
        Public ReadOnly Property HasMod500 As Boolean
          Get
            For Each gg As EGMHolder.ADLHolder.GGLogic In _lstgg
              If gg.TicketOutAmount.HasValue Then
                If gg.TicketOutAmount.Value Mod 500 <> 0 Then
                  Return True
                End If
              End If
            Next
            Return False
          End Get
        End Property

        Public ReadOnly Property lstgg As List(Of EGMHolder.ADLHolder.GGLogic)
          Get
            Return _lstgg
          End Get
        End Property

        Public Sub AddGG(ByVal gg As EGMHolder.ADLHolder.GGLogic)
          _lstgg.Add(gg)
        End Sub

        Public ReadOnly Property EGMIn_ID As Long
          Get
            Return CLng(_lstgg.First().EGMIN.PrimaryKey)
          End Get
        End Property

        Public ReadOnly Property Count As Integer
          Get
            Return _lstgg.Count
          End Get
        End Property

        Public ReadOnly Property LastTicketinTime As DateTime
          Get
            ' Throws if the last ticket has no ticket-in time.
            Return _lstgg.Last().TicketInDateTime.Value
          End Get
        End Property

        ''' <summary>
        ''' Sums only tickets that have an amount, so 1000, none and 2500 give 3500.
        ''' </summary>
        Public ReadOnly Property TotalTicketAmount As Long
          Get
            Dim total As Long
            For Each gg As EGMHolder.ADLHolder.GGLogic In _lstgg
              If gg.TicketOutAmount.HasValue Then
                total = total + gg.TicketOutAmount.Value
              End If
            Next
            Return total
          End Get
        End Property

        ''' <summary>
        ''' Adds the current shared increment; at index 2 a total of 3500 becomes 5500.
        ''' </summary>
        Public ReadOnly Property TotalTicketAmountwthExtraCash As Long
          Get
            Return TotalTicketAmount + FundTestincrement(IncrementIndex)
          End Get
        End Property

        ''' <summary>
        ''' Compares only against the first ticket's in machine.
        ''' </summary>
        Public Function IsSameMachine(ByVal gg As EGMHolder.ADLHolder.GGLogic) As Boolean
          If _lstgg.First().TicketinMachineNo = gg.TicketinMachineNo Then
            Return True
          Else
            Return False
          End If
        End Function

        ''' <summary>
        ''' Steps the index 0 through 5; from 5 it resets to 0 instead of advancing.
        ''' </summary>
        Friend Shared Sub IncrementMyExtraCash()
          If IncrementIndex >= FundTestincrement.Length - 1 Then
            IncrementIndex = 0
            Return
          End If
          IncrementIndex = IncrementIndex + 1
        End Sub

        Friend Shared ReadOnly Property ExtraCash As Long
          Get
            Return FundTestincrement(IncrementIndex)
          End Get
        End Property
      End Class

    End Class

    Public MustInherit Class GGCheckerBase
      Inherits LoggingClass

      Protected _parent As PMMachineInfoHandler
      Private _lastCheckedPk As Long
      Protected _egmgetter As CSVTranslater.IEgMPKGetter
      Protected _scf As DAL.OBJ.SiteConfigSetting
      Friend _dategetter As CR.IDateGetter
      Protected _ggtestservice As GGtestService

      Public MustOverride Sub CheckForNewTickets()

      ''' <summary>
      ''' Matches a group of joined tickets against unallocated funds at the in machine. The default
      ''' window is 6,000,000,000 ticks, which is 10 minutes. A joined amount that is not a multiple
      ''' of 500 widens it to 20, e.g. 2750 gives 20 minutes. Unlike the single-ticket searches,
      ''' this fallback has no read-time age check. Returns True only when a match was saved.
      ''' </summary>
      Protected Overridable Function GetGGMatchingFundsInfromJoin(ByVal gg As EGMHolder.ADLHolder.GGLogic, ByVal dtnow As DateTime) As Boolean
        Dim timediff As New TimeSpan(6000000000L)
        Dim tindt As DateTime = gg.GetTicketInDateTime()
        Dim joinedamount As Long = gg.JoinedTicketAmounts()
        Dim minutes As Integer = CInt(timediff.TotalMinutes)
        If joinedamount Mod 500 <> 0 Then
          minutes = minutes + 10
        End If
        Dim amc As EGMHolder.ADLHolder.AMC = EGMHolder.ADLHolder.AMC.GetClosestbyTime(DAL.OBJ.AACurrentMeterData.DB.SearchExactUnallocatedFundsIn(Of EGMHolder.ADLHolder.AMC)(CInt(gg.EGMIN.PrimaryKey), tindt, joinedamount, minutes), tindt)
        If amc Is Nothing Then
          If gg.EmptymeterdataIn AndAlso amc Is Nothing Then
            If gg.Readtime.HasValue Then
              Dim dict As Dictionary(Of Object, EGMHolder.ADLHolder.AMC) = DAL.OBJ.AACurrentMeterData.DB.GetFundsInAtegm(Of EGMHolder.ADLHolder.AMC)(CInt(gg.EGMIN.PrimaryKey), tindt, timediff, joinedamount)
              If dict IsNot Nothing Then
                amc = gg.CamparefundsIn(dict, joinedamount)
              End If
            End If
          End If
        Else
          SI.LogAlways("Found exact match in joined tickets " & amc.PrimaryKey & " for gg machine " & gg.TicketinMachineNo & " joinedamount " & joinedamount & " pks " & gg.GetJoinedPKString())
        End If
        ' A candidate that already holds any of the joined tickets as ticket-in is dropped, so the
        ' group is not matched onto it.
        If amc IsNot Nothing Then
          For Each joinedgg As EGMHolder.ADLHolder.GGLogic In gg.JoinDict.Values
            If amc.ContainsGGIn(joinedgg) Then
              amc = Nothing
              Exit For
            End If
          Next
        End If
        ' Records the joined amount and key string on the match, sets time differences when SI
        ' exists, then saves meter data for all joined tickets.
        If amc IsNot Nothing Then
          amc.AddMultiTicketAmounts(joinedamount, gg.GetJoinedPKString())
          If SI IsNot Nothing Then
            SI._VenueSettings.SetTimediffs(amc, gg)
          End If
          gg.SaveAlllMeterdataInandJoins(amc)
        End If
        If amc IsNot Nothing Then
          Return True
        Else
          Return False
        End If
      End Function

      ''' <summary>
      ''' Same search as GetGGMatchingFundsIn2, but the fallback waits until the read time is 150
      ''' seconds old and compares candidates by ticket-in time, not amount.
      ''' </summary>
      Protected Overridable Function GetGGMatchingFundsIn(ByVal gg As EGMHolder.ADLHolder.GGLogic, ByVal timediff As TimeSpan, ByVal dtnow As DateTime) As EGMHolder.ADLHolder.AMC
        Dim tindt As DateTime = gg.GetTicketInDateTime()
        Dim amc As EGMHolder.ADLHolder.AMC = EGMHolder.ADLHolder.AMC.GetClosestbyTime(DAL.OBJ.AACurrentMeterData.DB.SearchExactFundsIn(Of EGMHolder.ADLHolder.AMC)(CInt(gg.EGMIN.PrimaryKey), tindt, gg.TicketOutAmount.Value, timediff), tindt)
        If gg.EmptymeterdataIn AndAlso amc Is Nothing Then
          If gg.Readtime.HasValue Then
            If gg.GetReadTime() < dtnow.AddMinutes(-2).AddSeconds(-30) Then
              Dim dict As Dictionary(Of Object, EGMHolder.ADLHolder.AMC) = DAL.OBJ.AACurrentMeterData.DB.GetFundsInAtegm(Of EGMHolder.ADLHolder.AMC)(CInt(gg.EGMIN.PrimaryKey), gg.GetTicketInDateTime(), timediff, gg.TicketOutAmount.Value)
              If dict IsNot Nothing Then
                amc = gg.CompareFundsIn(dict, tindt)
              End If
            End If
          End If
        End If
        Return amc
      End Function

      ''' <summary>
      ''' The test service doubles as the machine lookup, and the config is read directly;
      ''' _dategetter stays unset, so GetDate falls back.
      ''' </summary>
      Friend Sub New(ByVal ggtestservice As GGtestService)
        _egmgetter = ggtestservice
        _scf = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
        _ggtestservice = ggtestservice
      End Sub

      ''' <summary>
      ''' Copies its dependencies from SI, so SI must already exist.
      ''' </summary>
      Public Sub New(ByVal parent As PMMachineInfoHandler)
        _parent = parent
        _egmgetter = SI._EgmPkGetter
        _scf = SI.SCF
        _dategetter = SI._dategetter
      End Sub

      ''' <summary>
      ''' Prefers SI's config; without SI it loads the config once and caches it in _scf.
      ''' </summary>
      Protected ReadOnly Property SCF As DAL.OBJ.SiteConfigSetting
        Get
          If SI IsNot Nothing Then
            Return SI.SCF
          Else
            If _scf Is Nothing Then
              _scf = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
            End If
            Return _scf
          End If
        End Get
      End Property

      ''' <summary>
      ''' Uses this instance's date source first, then SI's, and the system clock last.
      ''' </summary>
      Protected Function GetDate() As DateTime
        If _dategetter Is Nothing Then
          If SI IsNot Nothing AndAlso SI._dategetter IsNot Nothing Then
            Return SI._dategetter.getdate()
          Else
            Return Now
          End If
        Else
          Return _dategetter.getdate()
        End If
      End Function

      ''' <summary>
      ''' Searches the out machine for funds out exactly equal to the ticket amount near the
      ''' ticket-out time. If that query returns Nothing, the result is Nothing with no fallback.
      ''' The fallback runs only when candidates exist but none is closest.
      ''' </summary>
      Protected Overridable Function GetggMatchingFundsout2(ByVal gg As EGMHolder.ADLHolder.GGLogic, ByVal timediff As TimeSpan) As EGMHolder.ADLHolder.AMC
        Dim result As EGMHolder.ADLHolder.AMC
        Dim amount As Long = gg.TicketOutAmount.Value
        Dim toutdt As DateTime = gg.GetTicketOutDateTime()
        Dim dict As Dictionary(Of Object, EGMHolder.ADLHolder.AMC) = DAL.OBJ.AACurrentMeterData.DB.SearchExactFundsOut(Of EGMHolder.ADLHolder.AMC)(CInt(gg.egmOut.PrimaryKey), toutdt, amount, timediff)
        Dim amc As EGMHolder.ADLHolder.AMC
        Dim filtered As Dictionary(Of Object, EGMHolder.ADLHolder.AMC)
        Dim diff As Long
        If dict Is Nothing Then
          result = Nothing
        Else
          amc = EGMHolder.ADLHolder.AMC.GetClosestbyTime(dict, toutdt)
          If amc Is Nothing Then
            dict = DAL.OBJ.AACurrentMeterData.DB.GetFundsOutByEgmAndTime(Of EGMHolder.ADLHolder.AMC)(gg.egmOut, toutdt, 3, amount)
            filtered = New Dictionary(Of Object, EGMHolder.ADLHolder.AMC)
            For Each famc As EGMHolder.ADLHolder.AMC In dict.Values
              ' Keeps records whose handpay-and-voucher excess over tickets out covers the amount.
              ' For amounts that are not multiples of 5000, excesses of exactly 5000, 10000,
              ' 40000, 50000 or 100000 are also excluded. So an amount of 2500 rejects an excess
              ' of 5000 but keeps 6000, while an amount of 10000 keeps an excess of 10000.
              diff = famc.HandpayAndVoucher - famc.TicketsOut
              If diff >= amount Then
                If amount Mod 5000 <> 0 Then
                  If Not diff = 5000 And Not diff = 10000 And Not diff = 40000 And Not diff = 100000 And Not diff = 50000 Then
                    filtered.Add(famc.PrimaryKey, famc)
                  End If
                Else
                  filtered.Add(famc.PrimaryKey, famc)
                End If
              End If
            Next
            amc = EGMHolder.ADLHolder.AMC.GetClosestbyTime(filtered, toutdt)
          End If
          result = amc
        End If
        Return result
      End Function
    End Class

    Partial Public Class TempADLDataHolder
    End Class

  End Class

End Class
