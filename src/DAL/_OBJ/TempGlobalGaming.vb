' Maps a ticket record (ticket-out and ticket-in details, meter-data links and a command parsed
' from text) onto the TempGlobalGamings table through the SQLLib object base class, which keeps
' each property in a value store keyed by name. All queries go through the shared DBF instance.
' DBF builds select and update queries from the BuilderProp column descriptors held in the shared
' lProp instance and runs them through BPService. The DBF searches pick tickets by command, by
' time window and by whether their meter-data ids are still missing, and ClearTicketsdata resets
' those ids so the same rows match those searches again. TestData builds in-memory tickets, EGMs
' and funds-in and funds-out meter rows whose ids and times are derived from one another.
Imports Newtonsoft.Json
Imports SQLLib.ObjectBased.Bpobject
Imports System.ComponentModel.DataAnnotations.Schema
Imports SQLLib.ObjectBased
Imports NMPApp
Namespace OBJ
Public Class TempGlobalGaming
    Inherits SQLLib.ObjectBased.BPDRObject

    ''' <summary>
    ''' Created on the first read of DB and then shared by every TempGlobalGaming, so setting its
    ''' public ISTEST flag changes the query windows for every caller.
    ''' </summary>
    Private Shared _dbf As DBF
    Private Shared _Prop As lProp
    Protected _PrimaryKey As Long
    ''' <summary>
    ''' Captured once when the type is initialised, so Serv always returns this same BPService
    ''' instance, unlike Srv below, which reads teggSv.Inst on each access.
    ''' </summary>
    Private Shared _Serv As DAL.Serv.BPService = DAL.Serv.BPService.Inst

    Public Shared ReadOnly Property Serv As DAL.Serv.BPService
        Get
            Return _Serv
        End Get
    End Property

    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Persists only the column described by sprop through the shared DBF, where SaveMe hands over
    ''' the whole object.
    ''' </summary>
    Public Sub SaveoneProperty(ByVal sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing, Nothing)
    End Sub

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh lProp on each call instead of returning the shared Prop, so the caller gets
    ''' its own holder separate from the one DBF queries use.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As BPHolder
        Dim c As New lProp
        c.Getdict(Nothing, Nothing, False)
        Return c
    End Function

    ''' <summary>
    ''' Resolves a column value in three steps. It takes the raw row value, then the parent object's
    ''' primary key from prop if that value is DBNull, then the default for the property's type if
    ''' it is still DBNull. A real column value always wins, and the type default is only the last
    ''' resort.
    ''' </summary>
    Public Overrides Function GetDBObject(ByVal prop As BuilderProp) As Object
        Dim c As Object = _dr(prop.DrColumnName)
        If c Is DBNull.Value Then
            c = prop.GetParentObjectPK(Me)
        End If
        If c Is DBNull.Value Then
            c = _dr.GetDefaultValue(prop.PD.PropertyType, c)
        End If
        Return c
    End Function

    ''' <summary>
    ''' Every accessor reads and writes the value store by a string name, which must stay identical
    ''' to the name given to the matching BuilderProp in lProp, because DBF queries reach the column
    ''' only through lProp.
    ''' </summary>
    Public Property MemberName As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "MemberName"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "MemberName")
        End Set
    End Property

    Public Property MemberId As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "MemberId"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "MemberId")
        End Set
    End Property

    Public Property TicketOutDelaySeconds As Double
        Get
            ' CDbl turns a missing value into 0, so an unset delay reads as zero seconds instead
            ' of failing.
            Return CDbl(MyBase.GetPropertyvalue(Nothing, "TicketOutDelaySeconds"))
        End Get
        Set(value As Double)
            MyBase.Setvalue(value, "TicketOutDelaySeconds")
        End Set
    End Property

    Public Property TicketInDelaySeconds As Double
        Get
            Return CDbl(MyBase.GetPropertyvalue(Nothing, "TicketInDelaySeconds"))
        End Get
        Set(value As Double)
            MyBase.Setvalue(value, "TicketInDelaySeconds")
        End Set
    End Property

    Public Property BothFound As Boolean
        Get
            ' CBool of a missing value gives False, the state that
            ' FindmemberMovementsRecentsbefore and FindTicketsinRecentsAfter search for.
            Return CBool(MyBase.GetPropertyvalue(Nothing, "BothFound"))
        End Get
        Set(value As Boolean)
            MyBase.Setvalue(value, "BothFound")
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so a missing link reads as Nothing. ClearTicketsdata writes 0 instead, and
    ''' FindTicketsinRecentsAfter treats both NULL and 0 as having no meter row.
    ''' </summary>
    Public Overridable Property MeterData_IDIn As Long?
        Get
            Return CType(MyBase.GetPropertyvalue(Nothing, "MeterData_IDIn"), Long?)
        End Get
        Set(value As Long?)
            MyBase.Setvalue(value, "MeterData_IDIn")
        End Set
    End Property

    Public Overridable Property MeterData_IDOut As Long?
        Get
            Return CType(MyBase.GetPropertyvalue(Nothing, "MeterData_IDOut"), Long?)
        End Get
        Set(value As Long?)
            MyBase.Setvalue(value, "MeterData_IDOut")
        End Set
    End Property

    Public Overridable Property Readtime As DateTime?
        Get
            ' The date getters pass a fixed date literal as the first argument where the other
            ' getters pass Nothing.
            Return CType(MyBase.GetPropertyvalue(#1/1/1900#, "Readtime"), DateTime?)
        End Get
        Set(value As DateTime?)
            MyBase.Setvalue(value, "Readtime")
        End Set
    End Property

    Public Overridable Property RecordedDateTime As DateTime?
        Get
            Return CType(MyBase.GetPropertyvalue(#1/1/1900#, "RecordedDateTime"), DateTime?)
        End Get
        Set(value As DateTime?)
            MyBase.Setvalue(value, "RecordedDateTime")
        End Set
    End Property

    Public Overridable Property VenueId As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "VenueId"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "VenueId")
        End Set
    End Property

    Public Overridable Property TicketCommand As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketCommand"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketCommand")
        End Set
    End Property

    Public Overridable Property TicketInDateTime As DateTime?
        Get
            Return CType(MyBase.GetPropertyvalue(#1/1/1900#, "TicketInDateTime"), DateTime?)
        End Get
        Set(value As DateTime?)
            MyBase.Setvalue(value, "TicketInDateTime")
        End Set
    End Property

    Public Overridable Property TicketOutDateTime As DateTime?
        Get
            Return CType(MyBase.GetPropertyvalue(#1/1/1900#, "TicketOutDateTime"), DateTime?)
        End Get
        Set(value As DateTime?)
            MyBase.Setvalue(value, "TicketOutDateTime")
        End Set
    End Property

    Public Overridable Property TicketOutBarcode As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketOutBarcode"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketOutBarcode")
        End Set
    End Property

    Public Overridable Property TicketOutMachineNo As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketOutMachineNo"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketOutMachineNo")
        End Set
    End Property

    Public Overridable Property TicketOutGMID As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketOutGMID"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketOutGMID")
        End Set
    End Property

    Public Overridable Property TicketOutAmount As Long?
        Get
            Return CType(MyBase.GetPropertyvalue(Nothing, "TicketOutAmount"), Long?)
        End Get
        Set(value As Long?)
            MyBase.Setvalue(value, "TicketOutAmount")
        End Set
    End Property

    Public Overridable Property TicketinMachineNo As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketinMachineNo"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketinMachineNo")
        End Set
    End Property

    Public Overridable Property TicketInGMID As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketInGMID"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketInGMID")
        End Set
    End Property

    Public Overridable Property TicketInMeter As Long?
        Get
            Return CType(MyBase.GetPropertyvalue(Nothing, "TicketInMeter"), Long?)
        End Get
        Set(value As Long?)
            MyBase.Setvalue(value, "TicketInMeter")
        End Set
    End Property

    Public Overridable Property CrtId As Integer?
        Get
            Return CType(MyBase.GetPropertyvalue(Nothing, "CrtId"), Integer?)
        End Get
        Set(value As Integer?)
            MyBase.Setvalue(value, "CrtId")
        End Set
    End Property

    Public Overridable Property CrtPaidAmount As Long?
        Get
            Return CType(MyBase.GetPropertyvalue(Nothing, "CrtPaidAmount"), Long?)
        End Get
        Set(value As Long?)
            MyBase.Setvalue(value, "CrtPaidAmount")
        End Set
    End Property

    Public Overridable Property ScannedDateTime As DateTime?
        Get
            Return CType(MyBase.GetPropertyvalue(#1/1/1900#, "ScannedDateTime"), DateTime?)
        End Get
        Set(value As DateTime?)
            MyBase.Setvalue(value, "ScannedDateTime")
        End Set
    End Property

    Public Overridable Property Cmd As Tickets.Commands
        Get
            ' CType of a missing value gives the enum's zero value.
            Return CType(MyBase.GetPropertyvalue(Nothing, "Cmd"), Tickets.Commands)
        End Get
        Set(value As Tickets.Commands)
            MyBase.Setvalue(value, "Cmd")
        End Set
    End Property

    ''' <summary>
    ''' Derives Cmd from the text in TicketCommand by turning spaces into underscores before
    ''' parsing, so "Ticket In" is parsed as "Ticket_In". CmdString performs the reverse step.
    ''' </summary>
    Public Sub SetCommand()
        Dim c As Tickets.Commands
        ' TicketCommand must already be set, or Replace throws. This TryParse overload is
        ' case-sensitive and leaves c at the enum's zero value when the text names no member, and
        ' c is stored whatever TryParse returns.
        [Enum].TryParse(Of Tickets.Commands)(TicketCommand.Replace(" ", "_"), c)
        Cmd = c
    End Sub

    Public Overrides Property PrimaryKey As Object
        Get
            Return MyBase.GetPropertyvalue(Nothing, "PrimaryKey")
        End Get
        Set(value As Object)
            MyBase.Setvalue(value, "PrimaryKey")
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TempGlobalGamings"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "GlobalGaming_ID"
        End Get
    End Property

#Region "Test Data Sets"
    Public Class TestData
        ''' <summary>
        ''' Site id stamped on every generated meter row.
        ''' </summary>
        Private Const TestSiteId As Integer = 1

        ' Test session ids start at 9,876,500,000 and increase by 1 per meter data row,
        ' well above any real session id.
        Private Const TestSessionIdBase As Long = 9876500000

        Public Shared Function GetTempggaminglist() As List(Of TempGlobalGaming)

            Dim lst As New List(Of TempGlobalGaming)
            ' Base ticket-in time; every other time in TestData is this value plus or minus a
            ' number of seconds.
            Dim ft As DateTime = New DateTime(2026, 11, 8, 10, 0, 0)

            ' Eight ticket transfers; the last three are redeemed on the same machine.
            lst.Add(NewTgg(ft, "3006", "576211", "2606", "555097", 5000, "100000000001", 300))
            ' Redeemed at ft+118s and printed 296 s earlier, so its TicketOutDateTime is ft-178s.
            lst.Add(NewTgg(ft.AddSeconds(118), "202", "571357", "1706", "598172", 12550, "100000000002", 296))
            lst.Add(NewTgg(ft.AddSeconds(241), "701", "632203", "602", "642167", 2000, "100000000003", 305))
            lst.Add(NewTgg(ft.AddSeconds(359), "4403", "518495", "1308", "649010", 7500, "100000000004", 298))
            lst.Add(NewTgg(ft.AddSeconds(482), "1402", "678914", "4001", "634042", 10000, "100000000005", 303))
            ' Printed 2100 s before redemption, so TicketOutDateTime is ft+600s-2100s = ft-1500s,
            ' which is before the base time itself.
            lst.Add(NewTgg(ft.AddSeconds(600), "702", "632205", "4003", "624128", 3000, "100000000006", 2100))
            lst.Add(NewTgg(ft.AddSeconds(608), "1204", "631067", "4003", "624128", 4550, "100000000007", 1203))
            lst.Add(NewTgg(ft.AddSeconds(615), "1810", "497548", "4003", "624128", 8000, "100000000008", 320))

            Return lst
        End Function

        Public Shared Function GetTestEGMs() As List(Of EGM)

            ' { egmElectronicId, MachineId, PrimaryKey }
            Dim egms(,) As String = {
                {"576211", "3006", "2727"},
                {"555097", "2606", "2730"},
                {"571357", "202", "2655"},
                {"598172", "1706", "2676"},
                {"632203", "701", "2723"},
                {"642167", "602", "2771"},
                {"518495", "4403", "2795"},
                {"649010", "1308", "3097"},
                {"678914", "1402", "4042"},
                {"634042", "4001", "2668"},
                {"632205", "702", "2704"},
                {"631067", "1204", "2719"},
                {"497548", "1810", "2750"},
                {"624128", "4003", "2779"},
                {"528051", "4702", "2852"},
                {"608778", "2706", "2875"},
                {"646560", "1603", "3092"},
                {"668653", "1104", "3234"},
                {"675572", "1606", "3777"},
                {"683291", "704", "4051"}
            }

            Dim loEgms As New List(Of EGM)
            ' GetUpperBound(0) is the last row index, 19 for the 20 rows, so the inclusive loop
            ' covers every row.
            For i = 0 To egms.GetUpperBound(0)
                Dim egm As New EGM
                egm.egmElectronicId = egms(i, 0)
                egm.MachineId = egms(i, 1)
                egm.PrimaryKey = CInt(egms(i, 2))
                loEgms.Add(egm)
            Next

            Return loEgms
        End Function

        ' Builds a minimal ticket-in TempGlobalGaming from the ticket-out and ticket-in details.
        Private Shared Function NewTgg(ByVal ticketInTime As DateTime, ByVal outMachineNo As String, ByVal outGmid As String, _
                                       ByVal inMachineNo As String, ByVal inGmid As String, ByVal amount As Long, _
                                       ByVal barcode As String, ByVal outSecondsBeforeIn As Integer) As TempGlobalGaming

            ' Only the ticket fields are set here; primary key, venue, meter ids and BothFound are
            ' left unassigned.
            Dim tgg As New TempGlobalGaming
            tgg.RecordedDateTime = ticketInTime
            ' Readtime is five seconds after redemption. The ticket-out time is outSecondsBeforeIn
            ' seconds before redemption, so 300 gives ticketInTime minus five minutes.
            tgg.Readtime = ticketInTime.AddSeconds(5)
            tgg.TicketCommand = "Ticket In"
            ' Must come after the TicketCommand assignment, because SetCommand parses that text.
            tgg.SetCommand()
            tgg.TicketOutBarcode = barcode
            tgg.TicketOutAmount = amount
            tgg.TicketOutMachineNo = outMachineNo
            tgg.TicketOutGMID = outGmid
            tgg.TicketOutDateTime = ticketInTime.AddSeconds(-outSecondsBeforeIn)
            tgg.TicketinMachineNo = inMachineNo
            tgg.TicketInGMID = inGmid
            tgg.TicketInDateTime = ticketInTime

            Return tgg
        End Function

        ' Maps a machine GMID (egmElectronicId) to its EGM PrimaryKey.
        Private Shared Function GetEgmIdByGmid() As Dictionary(Of String, Integer)
            ' The indexer assignment overwrites on a repeated GMID, so the last row with a given
            ' id would win. All twenty ids in GetTestEGMs are distinct.
            Dim loIds As New Dictionary(Of String, Integer)
            For Each egm In GetTestEGMs()
                loIds(egm.egmElectronicId) = egm.PrimaryKey
            Next
            Return loIds
        End Function

        ' One CurrentMeterData (funds-in) row per ticket-in machine, with Debit_Non_Electronic
        ' carrying the total ticket-in value, each with its own SessionId above any real session id.
        Public Shared Function GetTestFundsInMeterData() As List(Of AACurrentMeterData)

            Dim egmIds = GetEgmIdByGmid()

            ' Sum the values of any tickets sharing a TicketInGMID into one combined funds-in row.
            Dim rows As New List(Of AACurrentMeterData)
            ' Starts 100 above the funds-out base and is incremented before each row. The six
            ' distinct TicketInGMID groups therefore get session ids 9876500101 to 9876500106,
            ' clear of the eight funds-out ids.
            Dim nextSessionId As Long = 9876500100
            ' Groups come out in order of first appearance; GMID 624128 collects the last three
            ' tickets.
            For Each gmidGroup In GetTempggaminglist().GroupBy(Function(t) t.TicketInGMID)
                nextSessionId += 1
                ' Four seconds after the group's latest ticket-in. For 624128 the latest is
                ' ft+615s, giving ft+619s.
                Dim readTime As DateTime = gmidGroup.Max(Function(t) t.TicketInDateTime.Value).AddSeconds(4)
                ' For 624128 the debit is 3000 + 4550 + 8000 = 15550. The egmIds lookup throws
                ' KeyNotFoundException for a GMID missing from GetTestEGMs, and .Value relies on
                ' NewTgg having set the amount and time.
                rows.Add(NewMeterData(egmIds(gmidGroup.Key), readTime, nextSessionId, gmidGroup.Sum(Function(t) t.TicketOutAmount.Value), 0))
            Next

            Return rows
        End Function

        ' One CurrentMeterData (funds-out) row per ticket-out, on the ticket-out machine,
        ' with HandpayAndVoucher carrying the ticket value (a funds out).
        Public Shared Function GetTestFundsOutMeterData() As List(Of AACurrentMeterData)

            ' Each ticket-out keeps its own row and its own unique session id,
            ' counting up from TestSessionIdBase.
            Dim egmIds = GetEgmIdByGmid()

            Dim rows As New List(Of AACurrentMeterData)
            ' Incremented before use, so the eight ticket-outs get session ids 9876500001 through
            ' 9876500008.
            Dim nextSessionId As Long = TestSessionIdBase
            For Each t In GetTempggaminglist()
                nextSessionId += 1
                ' Update time is three seconds after the ticket-out time; for the first ticket
                ' that is ft-300s+3s = ft-297s. The debit argument is 0, and the ticket amount
                ' goes to HandpayAndVoucher.
                rows.Add(NewMeterData(egmIds(t.TicketOutGMID), t.TicketOutDateTime.Value.AddSeconds(3), nextSessionId, 0, t.TicketOutAmount.Value))
            Next

            Return rows
        End Function

        Private Shared Function NewMeterData(ByVal egmId As Integer, ByVal updateTime As DateTime, ByVal sessionId As Long, _
                                             ByVal debitNonElectronic As Long, ByVal handpayAndVoucher As Long) As AACurrentMeterData

            Dim mt As New AACurrentMeterData
            mt.EGM_ID = egmId
            mt.Site_ID = TestSiteId
            mt.Session_ID = sessionId
            ' Both session id fields carry the same value.
            mt.LongSession_ID = sessionId
            mt.UpdateTime = updateTime
            ' ReadTime is always two seconds after UpdateTime.
            mt.ReadTime = updateTime.AddSeconds(2)
            mt.Debit_Non_Electronic = debitNonElectronic
            mt.HandpayAndVoucher = handpayAndVoucher
            mt.Setfundsout()
            Return mt
        End Function
    End Class
#End Region


#Region "BranchInfo of Parent, if Any"


#End Region

#Region "Singular Object anmd its properties"
    Public Class DBF
        Inherits DAL.Serv.AMDBF

        ''' <summary>
        ''' When True, FindmemberMovementsRecentsbefore looks back 120 minutes instead of 13. The
        ''' other searches build the same query either way.
        ''' </summary>
        Public ISTEST As Boolean = False

        ''' <summary>
        ''' Sets BothFound to False and both meter ids to 0 on the rows whose primary keys are in
        ''' lst. FindTicketsinRecentsAfter matches 0 as well as NULL, so it picks these rows up
        ''' again. FindTicketsinAfterwhereNomemeterIn tests only IS NULL, so it does not return
        ''' them.
        ''' </summary>
        Public Sub ClearTicketsdata(ByVal lst As List(Of Int64))

            Dim upd As Bpobject.Updatequery = Bpobject.BPQuery.GetNewUpdatequery(Of TempGlobalGaming)
            upd.Update(Prop.BothFound, False)
            upd.Update(Prop.MeterData_IDIn, 0)
            upd.Update(Prop.MeterData_IDOut, 0)

            upd.Wherein(Prop.PrimaryKey, lst, False, False)
            ExecuteQuery(upd.GetMe)
            upd = Nothing
        End Sub
        ''' <summary>
        ''' Returns the tickets from lst that are ReceiptPrinted and whose ticket-out machine number
        ''' differs from mchid.
        ''' </summary>
        Public Function GetTicketsFromPKListExcludeMachineId(Of t As {New, TempGlobalGaming})(ByVal lst As List(Of Int64), ByVal mchid As String) As Dictionary(Of Object, t)

            Dim slctr As SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            slctr.Wherein(Prop.PrimaryKey, lst)
            slctr.Where(Prop.Cmd, Tickets.Commands.ReceiptPrinted)
            slctr.WhereNotEqual(Prop.TicketOutMachineNo, mchid)

            Return slctr.GetDictFromQuery(Of t)(TempGlobalGaming.Serv)
        End Function
        ''' <summary>
        ''' Matches barcode, ReceiptScanned and venue together, ordered by primary key descending,
        ''' and returns the first value the result dictionary yields; an empty result gives Nothing.
        ''' </summary>
        Public Function GetTicketoutFromBarcode(Of t As {New, TempGlobalGaming})(ByVal barcode As String, ByVal venueid As String) As t

            Dim qry As SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            qry.OrderDescending(Prop.PrimaryKey)
            qry.Where(Prop.TicketOutBarcode, barcode)
            qry.Where(Prop.Cmd, Tickets.Commands.ReceiptScanned)
            qry.Where(Prop.VenueId, venueid)

            Dim loC As Dictionary(Of Object, t) = qry.GetDictFromQuery(Of t)(TempGlobalGaming.Serv)
            If loC.Values.Count > 0 Then
                Return loC.Values(0)
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Inclusive lower bound with no upper bound, newest key first. For example, dt 10:00 with
        ''' minutes 30 returns rows recorded from 09:30 onward.
        ''' </summary>
        Public Function GetFrom(Of t As {New, TempGlobalGaming})(dt As DateTime, minutes As Long) As Dictionary(Of Object, t)

            Dim slct As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            slct.OrderDescending(Prop.PrimaryKey)
            slct.WhereGreaterOrEqual(Prop.RecordedDateTime, dt.AddMinutes(-minutes))

            Return slct.GetDictFromQuery(Of t)(TempGlobalGaming.Serv)

        End Function
        ''' <summary>
        ''' Only a strict lower bound is applied, so rows after dtupto also match. With dtupto 10:00
        ''' the window starts after 09:47, or after 08:00 when ISTEST is set. Only unmatched rows
        ''' (BothFound False) that are ReceiptCashed or ChangeMade are returned.
        ''' </summary>
        Public Function FindmemberMovementsRecentsbefore(Of t As {New, TempGlobalGaming})(ByVal dtupto As DateTime) As Dictionary(Of Object, t)
            Dim slctr As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            If Not ISTEST Then
                slctr.WhereGreaterThan(Prop.TicketInDateTime, dtupto.AddMinutes(-13))
            Else
                slctr.WhereGreaterThan(Prop.TicketInDateTime, dtupto.AddMinutes(-120))
            End If
            slctr.Where(Prop.BothFound, False)
            slctr.Wherein(Prop.Cmd, {Tickets.Commands.ReceiptCashed, Tickets.Commands.ChangeMade})
            Return slctr.GetDictFromQuery(Of t)(TempGlobalGaming.Serv)
        End Function
        Public Function FindTicketsinAfterwhereNomemeterIn(Of t As {New, TempGlobalGaming})(ByVal dtfrom As DateTime) As Dictionary(Of Object, t)

            Dim slctr As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            If Not ISTEST Then
                slctr.WhereGreaterThan(Prop.TicketInDateTime, dtfrom)
            Else
                slctr.WhereGreaterThan(Prop.TicketInDateTime, dtfrom)

            End If
            ' A raw SQL fragment that relies on the column being named exactly as the
            ' BuilderProp's PropName.
            slctr.Where(Prop.MeterData_IDIn.PropName & " IS NULL", False)
            slctr.Wherein(Prop.Cmd, {Tickets.Commands.ReceiptPrinted, Tickets.Commands.QueuedForPrint})
            ' Ordering by machine and then by time lists each machine's tickets together, in
            ' redemption order.
            slctr.OrderAscending(Prop.TicketinMachineNo)
            slctr.OrderAscending(Prop.TicketInDateTime)
            Return slctr.GetDictFromQuery(Of t)(TempGlobalGaming.Serv)
        End Function
        Public Function FindTicketsinRecentsAfter(Of t As {New, TempGlobalGaming})(ByVal dtfrom As DateTime) As Dictionary(Of Object, t)

            Dim slctr As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            If Not ISTEST Then
                slctr.WhereGreaterThan(Prop.TicketInDateTime, dtfrom)
            Else
                slctr.WhereGreaterThan(Prop.TicketInDateTime, dtfrom)

            End If
            slctr.Where(Prop.BothFound, False)

            ' The parentheses keep the four OR tests as one condition beside the other filters;
            ' without them the ORs would mix with the ANDed terms. A row with MeterData_IDIn 0 and
            ' MeterData_IDOut 57 matches.
            Dim swr As String = "(" & Prop.MeterData_IDIn.PropName & " IS NULL OR " & Prop.MeterData_IDOut.PropName & " IS NULL"
            swr &= " or " & Prop.MeterData_IDIn.PropName & " = 0 or " & Prop.MeterData_IDOut.PropName & " = 0)"
            slctr.Where(swr, False)
            slctr.Wherein(Prop.Cmd, {Tickets.Commands.ReceiptPrinted, Tickets.Commands.QueuedForPrint})
            ' Oldest recorded first.
            slctr.OrderAscending(Prop.RecordedDateTime)
            Return slctr.GetDictFromQuery(Of t)(TempGlobalGaming.Serv)
        End Function
        ''' <summary>
        ''' Returns a list rather than a dictionary, with no ordering applied.
        ''' </summary>
        Public Function FindFrompks(Of t As {New, TempGlobalGaming})(ByVal lst As IEnumerable(Of Int64)) As List(Of t)
            Dim slctr As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            slctr.Wherein(Prop.PrimaryKey, lst)
            Return slctr.GetListFromQuery(Of t)(TempGlobalGaming.Serv)
        End Function
        ''' <summary>
        ''' Both time bounds are inclusive. Returns ReceiptPrinted tickets redeemed on the given
        ''' machine; egm must not be Nothing, because its egmElectronicId is read.
        ''' </summary>
        Public Function FindFromTickeInTimeTo(Of t As {New, TempGlobalGaming})(ByVal start As DateTime, enddate As DateTime, egm As EGM) As Dictionary(Of Object, t)
            Dim slctr As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            slctr.WhereGreaterOrEqual(Prop.TicketInDateTime, start)
            slctr.WhereLessorEqual(Prop.TicketInDateTime, enddate)

            slctr.Where(Prop.Cmd, Tickets.Commands.ReceiptPrinted)
            slctr.Where(Prop.TicketInGMID, egm.egmElectronicId)
            Return slctr.GetDictFromQuery(Of t)(TempGlobalGaming.Serv)
        End Function
        ''' <summary>
        ''' The ticket-out counterpart of the search above: inclusive ticket-out window,
        ''' ReceiptScanned, and the ticket-out GMID of egmout.
        ''' </summary>
        Public Function FindFromTickeOutTimeTo(Of t As {New, TempGlobalGaming})(ByVal start As DateTime, enddate As DateTime, ByVal egmout As EGM) As Dictionary(Of Object, t)
            Dim slctr As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            slctr.WhereGreaterOrEqual(Prop.TicketOutDateTime, start)
            slctr.WhereLessorEqual(Prop.TicketOutDateTime, enddate)

            slctr.Where(Prop.Cmd, Tickets.Commands.ReceiptScanned)
            slctr.Where(Prop.TicketOutGMID, egmout.egmElectronicId)
            Return slctr.GetDictFromQuery(Of t)(TempGlobalGaming.Serv)
        End Function
    End Class
#End Region
    ''' <summary>
    ''' Holds one BuilderProp per stored property, bound to TempGlobalGaming through the base
    ''' constructor. DBF queries name their columns through these fields, so a column added here
    ''' also needs an accessor that uses the same name string.
    ''' </summary>
    Public Class lProp
        Inherits BPHolder
        Public Readtime As BuilderProp
        Public RecordedDateTime As BuilderProp
        Public TicketCommand As BuilderProp
        Public TicketOutDateTime As BuilderProp
        Public TicketOutBarcode As BuilderProp
        Public TicketOutMachineNo As BuilderProp
        Public TicketOutGMID As BuilderProp
        Public TicketOutAmount As BuilderProp
        Public TicketinMachineNo As BuilderProp
        Public TicketInGMID As BuilderProp
        Public TicketInDateTime As BuilderProp
        Public TicketInMeter As BuilderProp
        Public CrtId As BuilderProp
        Public CrtPaidAmount As BuilderProp
        Public ScannedDateTime As BuilderProp
        Public Cmd As BuilderProp
        Public VenueId As BuilderProp
        Public MeterData_IDIn As BuilderProp
        Public MeterData_IDOut As BuilderProp
        Public BothFound As BuilderProp
        Public TicketInDelaySeconds As BuilderProp
        Public TicketOutDelaySeconds As BuilderProp
        Public MemberId As BuilderProp
        Public MemberName As BuilderProp


        Public Sub New()
            MyBase.New(GetType(TempGlobalGaming))

            Readtime = New BuilderProp("Readtime")
            RecordedDateTime = New BuilderProp("RecordedDateTime")
            TicketCommand = New BuilderProp("TicketCommand")
            TicketOutDateTime = New BuilderProp("TicketOutDateTime")
            TicketOutBarcode = New BuilderProp("TicketOutBarcode")
            TicketOutMachineNo = New BuilderProp("TicketOutMachineNo")
            TicketOutGMID = New BuilderProp("TicketOutGMID")
            TicketOutAmount = New BuilderProp("TicketOutAmount")
            TicketinMachineNo = New BuilderProp("TicketinMachineNo")
            TicketInGMID = New BuilderProp("TicketInGMID")
            TicketInDateTime = New BuilderProp("TicketInDateTime")
            TicketInMeter = New BuilderProp("TicketInMeter")
            CrtId = New BuilderProp("CrtId")
            CrtPaidAmount = New BuilderProp("CrtPaidAmount")
            ScannedDateTime = New BuilderProp("ScannedDateTime")
            Cmd = New BuilderProp("Cmd")
            VenueId = New BuilderProp("VenueId")
            MeterData_IDIn = New BuilderProp("MeterData_IDIn")
            MeterData_IDOut = New BuilderProp("MeterData_IDOut")
            BothFound = New BuilderProp("BothFound")
            TicketInDelaySeconds = New BuilderProp("TicketInDelaySeconds")
            TicketOutDelaySeconds = New BuilderProp("TicketOutDelaySeconds")
            MemberId = New BuilderProp("MemberId")
            MemberName = New BuilderProp("MemberName")

        End Sub
    End Class

    ''' <summary>
    ''' Reads teggSv.Inst on every access rather than caching it.
    ''' </summary>
    Public Shared ReadOnly Property Srv As DAL.Serv.teggSv
        Get
            Return DAL.Serv.teggSv.Inst
        End Get
    End Property

    ''' <summary>
    ''' Drops fractional seconds from RecordedDateTime, so 10:00:05.750 becomes 10:00:05 on the same
    ''' date. A missing time gives DateTime.MinValue.
    ''' </summary>
    Public ReadOnly Property RoundedDownTime As DateTime
        Get
            Dim tt = RecordedDateTime
            If tt.HasValue Then
                Dim dt = tt.Value
                dt = dt.Date
                ' Math.Floor of the seconds since midnight, added back onto the date, is what
                ' removes the fraction.
                Return dt.AddSeconds(Math.Floor(tt.Value.TimeOfDay.TotalSeconds))
            Else
                Return DateTime.MinValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the stored properties, these plain members have no BuilderProp in lProp and are not
    ''' read or written through the value store.
    ''' </summary>
    Public Property egmOut As EGM
    Public EGMIN As EGM

    Public ReadOnly Property CmdString As String
        Get
            ' Reverses the underscore step of SetCommand, so Ticket_In reads as "Ticket In".
            Return Cmd.ToString.Replace("_", " ")
        End Get
    End Property

End Class


End Namespace
