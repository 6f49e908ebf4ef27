' Maps one row of the AACurrentMeterData table onto properties that are read and written by column
' name. A row holds an EGM's meter readings for funds in, funds out, credits, turnover and wins.
' The class also supplies the queries used to pair ticket-in amounts with ticket-out amounts. The
' nested lProp holds one BuilderProp per column. The nested DBF, reached through the shared,
' lazily built DB property, turns those BuilderProps into SelectQuery filters and returns rows as
' dictionaries. CreateTestgg ties the parts together: it resolves the owning EGM from the caller's
' hashtable, asks DBF for a matching funds-out row, and saves a TempGlobalGaming record.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports MivaLio
Imports DAL.OBJ
Imports Newtonsoft.Json
Imports NMPApp
Imports NMPApp.Tickets
Imports NMPApp.WatchData
Imports SQLLib

Namespace OBJ
''' <summary>
''' Each instance is one meter row. It implements IWatchGroupData through UpdateTimeMinus; the rest
''' of the class is column-backed properties plus helpers that combine several meter columns into
''' one figure.
''' </summary>
Public Class AACurrentMeterData
    Inherits SQLLib.ObjectBased.BPDRObject
    Implements NMPApp.IWatchGroupData
    ''' <summary>
    ''' Backing field for DB. It is created on first access and then reused by every instance, so
    ''' all queries and saves go through one DBF.
    ''' </summary>
    Private Shared _dbf As DBF
    Protected _GGOutList As List(Of TempGlobalGaming)
    Protected _GGinList As List(Of TempGlobalGaming)
    ''' <summary>
    ''' Owning EGM, filled by CreateTestgg from the caller's hashtable. GMID returns Nothing while
    ''' it is unset.
    ''' </summary>
    Public EGM_Parent As EGM
    ''' <summary>
    ''' Shared by all instances and not persisted by this class. GetDailyCountInc counts up from it
    ''' and ResetDailyCounter puts it back to zero.
    ''' </summary>
    Private Shared _DailyCounter As Integer = 0
    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then _dbf = New DBF
            Return _dbf
        End Get
    End Property
    ''' <summary>
    ''' Ticket funds in for the row: TicketedFundsIn is used whenever it is nonzero, otherwise
    ''' Tickets_In. For example, TicketedFundsIn 0 with Tickets_In 2000 gives 2000, while
    ''' TicketedFundsIn 1500 gives 1500 whatever Tickets_In holds. GetMembersessionTotalTickets
    ''' applies the same choice inside SQL.
    ''' </summary>
    Public ReadOnly Property TotalTicketsIn As Long
        Get
            If TicketedFundsIn <> 0 Then Return TicketedFundsIn
            Return Tickets_In
        End Get
    End Property
    ''' <summary>
    ''' The save helpers all go through the shared DBF. The first two save only the column
    ''' descriptors they are given (normally fields of Prop), SaveoneProperty saves a single one,
    ''' and SaveMe passes no list at all.
    ''' </summary>
    Public Sub SaveParamProps(ByVal ParamArray sprops() As SQLLib.ObjectBased.Bpobject.BuilderProp)
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveProps(sprops As IEnumerable(Of SQLLib.ObjectBased.Bpobject.BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveoneProperty(ByVal sprop As SQLLib.ObjectBased.Bpobject.BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub
    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Increments before returning, so after ResetDailyCounter the first call returns 1, the next
    ''' 2, and so on. The count lives in shared memory only.
    ''' </summary>
    Public Shared Function GetDailyCountInc() As Integer
        _DailyCounter += 1
        Return _DailyCounter
    End Function
    Public Shared Sub ResetDailyCounter()
        _DailyCounter = 0
    End Sub
    ''' <summary>
    ''' Shared column catalogue used by every DBF query; it is built on first read.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property
    ''' <summary>
    ''' Returns a fresh lProp rather than the shared Prop, filled from this instance through
    ''' Getdict, so each object gets its own holder.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As ObjectBased.Bpobject.BPHolder
        Dim bp As New lProp
        bp.Getdict(Me, Nothing, False)
        Return bp
    End Function

    ''' <summary>
    ''' Each column property below keeps its value in the base object under the quoted column name
    ''' and converts it on read with CStr, CLng, CBool, CInt or CDate. These names must match the
    ''' lProp fields, or queries and saves will reach a different column than the property.
    ''' </summary>
    Public Property MeterOutPKs As String
        Get
            Return CStr(MyBase.GetPropertyvalue("", "MeterOutPKs"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "MeterOutPKs")
        End Set
    End Property
    Public Property Tickets_In As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Tickets_In"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Tickets_In")
        End Set
    End Property
    ''' <summary>
    ''' Marks funds out on this row as dealt with; GetWithfundsout skips rows where it is True.
    ''' </summary>
    Public Property FundsOutHandled As Boolean
        Get
            Return CBool(MyBase.GetPropertyvalue(False, "FundsOutHandled"))
        End Get
        Set(value As Boolean)
            MyBase.Setvalue(value, "FundsOutHandled")
        End Set
    End Property
    Public Property DailyCount As Integer
        Get
            Return CInt(MyBase.GetPropertyvalue(Nothing, "DailyCount"))
        End Get
        Set(value As Integer)
            MyBase.Setvalue(value, "DailyCount")
        End Set
    End Property
    ''' <summary>
    ''' Zero means the row is tied to no member session. GetBetweenatEgmWhereSessionid,
    ''' GetBetweenatEgmWhereMsIdisZero and GetByDatesWithNoMemberdata select exactly those rows.
    ''' </summary>
    Public Overridable Property MemberSession_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "MemberSession_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "MemberSession_ID")
        End Set
    End Property
    Public Property MemberData_Id As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "MemberData_Id"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "MemberData_Id")
        End Set
    End Property
    ''' <summary>
    ''' Stays zero until a funds-out row has been paired with this funds-in row.
    ''' GetAmcFundsinByAmount and ZSearchAllTestFundsInGreaterthan return only rows still at zero.
    ''' </summary>
    Public Property MatchedFundsOut_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "MatchedFundsOut_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "MatchedFundsOut_ID")
        End Set
    End Property
    ''' <summary>
    ''' Funds-out counterpart of MatchedFundsOut_ID. GetAmcFundsoutByAmount and
    ''' ZSearchAllFundsOutLessthan return only rows where it is still zero.
    ''' </summary>
    Public Property MatchedMeterData_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "MatchedMeterData_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "MatchedMeterData_ID")
        End Set
    End Property
    Public Property WasSplit As Boolean
        Get
            Return CBool(MyBase.GetPropertyvalue(False, "WasSplit"))
        End Get
        Set(value As Boolean)
            MyBase.Setvalue(value, "WasSplit")
        End Set
    End Property
    ''' <summary>
    ''' Zero until the row is assigned to a watch group; GetUpto returns only unassigned rows.
    ''' </summary>
    Public Property WatchGroupData_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(0, "WatchGroupData_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "WatchGroupData_ID")
        End Set
    End Property
    ''' <summary>
    ''' SearchExactFundsOut treats a row as unmatched only while this is zero and GGPks is empty.
    ''' </summary>
    Public Property TicketsOut As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(0, "TicketsOut"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "TicketsOut")
        End Set
    End Property
    'split transaction so need to use this data to get credit sofar

    Public Overridable Property GGPKsIn As String
        Get
            ' Empty string when unset. Together with TicketedFundsIn = 0 it marks a funds-in row
            ' as not yet paired for SearchExactFundsIn, and it feeds HasGGData.
            Return CStr(MyBase.GetPropertyvalue("", "GGPKsIn"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "GGPKsIn")
        End Set
    End Property
    ''' <summary>
    ''' Funds-out counterpart of GGPKsIn: an empty value means no pairing. SearchExactFundsOut and
    ''' HasGGData check it.
    ''' </summary>
    Public Property GGPks As String
        Get
            Return CStr(MyBase.GetPropertyvalue("", "GGPks"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "GGPks")
        End Set
    End Property


    Public Property PreviousUpdateTime As Date
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "PreviousUpdateTime"))
        End Get
        Set(value As Date)
            MyBase.Setvalue(value, "PreviousUpdateTime")
        End Set
    End Property


    Public Overridable Property Cash_In As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Cash_In"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Cash_In")
        End Set
    End Property
    ''' <summary>
    ''' Several SQL filters subtract this from Debit_Non_Electronic to get the part of funds in that
    ''' tickets do not yet explain.
    ''' </summary>
    Public Overridable Property TicketedFundsIn As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "TicketedFundsIn"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "TicketedFundsIn")
        End Set
    End Property

    Public Property PrevLongSession_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "PrevLongSession_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "PrevLongSession_ID")
        End Set
    End Property


    ''' <summary>
    ''' Grouping value that both ZSearchLastSession overloads filter on.
    ''' </summary>
    Public Property ResetNo As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "ResetNo"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "ResetNo")
        End Set
    End Property

    ''' <summary>
    ''' Long-session grouping. UpdateLongSessionIds rewrites it in bulk in the table, and many DBF
    ''' methods filter on it.
    ''' </summary>
    Public Property LongSession_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "LongSession_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "LongSession_ID")
        End Set
    End Property
    ''' <summary>
    ''' Set by Setfundsout from the credit meters; GetWithfundsout selects rows where it is above
    ''' zero.
    ''' </summary>
    Public Property FundsOut As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "FundsOut"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "FundsOut")
        End Set
    End Property
    Public Property Session_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Session_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Session_ID")
        End Set
    End Property
    Public Overridable Property GamesPlayed As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "GamesPlayed"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "GamesPlayed")
        End Set
    End Property


    ''' <summary>
    ''' The JsonProperty names map dotted keys in the JSON onto these meter properties.
    ''' Newtonsoft.Json treats each dotted name as one literal key, not as a nested path.
    ''' </summary>
    <JsonProperty(PropertyName:="protocol.FundsIn.Debit.NonElectronic")>
    Public Overridable Property Debit_Non_Electronic As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Debit_Non_Electronic"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Debit_Non_Electronic")
        End Set
    End Property

    ''' <summary>
    ''' Exposed as ElectronicFundsIn but stored in the Debit_Electronic column. That is the name
    ''' lProp and GetAmcFundsinByAmount use.
    ''' </summary>
    <JsonProperty(PropertyName:="protocol.FundsIn.Debit.Electronic")>
    Public Overridable Property ElectronicFundsIn As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Debit_Electronic"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Debit_Electronic")
        End Set
    End Property


    ''' <summary>
    ''' Main funds-out amount in the matching queries: ticket-out amounts are compared with it, and
    ''' Setfundsout adds it into FundsOut.
    ''' </summary>
    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.HandpayAndVoucher")>
    Public Overridable Property HandpayAndVoucher As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "HandpayAndVoucher"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "HandpayAndVoucher")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.Cash")>
    Public Overridable Property Credit_Cash As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Credit_Cash"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Credit_Cash")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.Electronic")>
    Public Overridable Property Credit_Electronic As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Credit_Electronic"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Credit_Electronic")
        End Set
    End Property

    Public Overridable Property Turnover As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Turnover"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Turnover")
        End Set
    End Property
    Public Overridable Property GameAndSAPWon As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "GameAndSAPWon"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "GameAndSAPWon")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.Credit.Credit.Cashable")>
    Public Overridable Property Cashable As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Cashable"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Cashable")
        End Set
    End Property

    ''' <summary>
    ''' Left out of JSON; UpdateTimeString carries it instead under from.updatedTime.
    ''' </summary>
    <JsonIgnore()>
    Public Overridable Property UpdateTime As Date
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "UpdateTime"))
        End Get
        Set(value As Date)
            MyBase.Setvalue(value, "UpdateTime")
        End Set
    End Property

    ''' <summary>
    ''' Left out of JSON; ReadTimeString carries it instead. Several DBF queries use a row only once
    ''' ReadTime is at least a minute old.
    ''' </summary>
    <JsonIgnore()>
    Public Overridable Property ReadTime As Date
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "ReadTime"))
        End Get
        Set(value As Date)
            MyBase.Setvalue(value, "ReadTime")
        End Set
    End Property

    Public Overridable Property EGM_ID As Integer
        Get
            Return CInt(MyBase.GetPropertyvalue(Nothing, "EGM_ID"))
        End Get
        Set(value As Integer)
            MyBase.Setvalue(value, "EGM_ID")
        End Set
    End Property
    Public Overridable Property Site_ID As Integer
        Get
            Return CInt(MyBase.GetPropertyvalue(Nothing, "Site_ID"))
        End Get
        Set(value As Integer)
            MyBase.Setvalue(value, "Site_ID")
        End Set
    End Property

    ''' <summary>
    ''' Defaults to AACurrentMeterData. SetTableName changes what GetTableName reports, for this
    ''' instance only.
    ''' </summary>
    Private _tableName As String = "AACurrentMeterData"
    Public Sub SetTableName(tableName As String)
        _tableName = tableName
    End Sub
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return _tableName
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MeterData_ID"
        End Get
    End Property
    ''' <summary>
    ''' False by default. Forceinsert sets it so IncludePKInInsert reports True, and nothing in this
    ''' class sets it back.
    ''' </summary>
    Protected _insertIncludesPk As Boolean
    ''' <summary>
    ''' Text form of ReadTime for JSON: day first, then month, year, and time with milliseconds.
    ''' </summary>
    <JsonProperty(PropertyName:="ReadTime")>
    Public Property ReadTimeString As String
        Get
            Dim stime As String = Format(ReadTime, "dd/MM/yyyy HH:mm:ss.fff")
            Return stime
        End Get
        Set(value As String)
            ' TryParseExact runs with the invariant culture and the same layout as the getter.
            ' ReadTime is assigned only on success, so unparsable text leaves the previous
            ' ReadTime in place.
            Dim newd As New Date(1900, 1, 1)
            If Date.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture,
                            DateTimeStyles.None, newd) Then ReadTime = newd
        End Set
    End Property
    ''' <summary>
    ''' Same round trip as ReadTimeString, but for UpdateTime under the JSON key from.updatedTime.
    ''' </summary>
    <JsonProperty(PropertyName:="from.updatedTime")>
    Public Property UpdateTimeString As String
        Get
            Dim stime As String = Format(UpdateTime, "dd/MM/yyyy HH:mm:ss.fff")
            Return stime
        End Get
        Set(value As String)

            Dim newd As New Date(1900, 1, 1)
            If Date.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture,
                           DateTimeStyles.None, newd) Then UpdateTime = newd
        End Set
    End Property
    ''' <summary>
    ''' Totals FundsOut from the electronic credit and the handpay and voucher meters
    ''' </summary>
    Public Sub Setfundsout()

        Dim locFundsOut As Long
        Dim val = Credit_Cash
        locFundsOut += Credit_Electronic
        locFundsOut += HandpayAndVoucher
        ' FundsOut is overwritten rather than added to, so repeated calls give the same result;
        ' for example Credit_Electronic 300 and HandpayAndVoucher 2000 store 2300.
        FundsOut = locFundsOut
    End Sub

    ''' <summary>
    ''' Read by the base class when inserting; Forceinsert is the only code here that turns it on.
    ''' </summary>
    Public Overrides ReadOnly Property IncludePKInInsert As Boolean
        Get
            Return _insertIncludesPk
        End Get
    End Property
    Public Sub Forceinsert()
        _insertIncludesPk = True
    End Sub
    ''' <summary>
    ''' Electronic id of the parent EGM, or Nothing while EGM_Parent has not been set, for example
    ''' before CreateTestgg runs.
    ''' </summary>
    Public ReadOnly Property GMID As String
        Get
            If EGM_Parent Is Nothing Then Return Nothing
            Return EGM_Parent.egmElectronicId
        End Get

    End Property
    ''' <summary>
    ''' True when either pairing string is non-empty. VB Or evaluates both sides, which only costs
    ''' two plain property reads here.
    ''' </summary>
    Public ReadOnly Property HasGGData As Boolean
        Get
            Return GGPks <> "" Or GGPKsIn <> ""

        End Get
    End Property
    ''' <summary>
    ''' Value seen through IWatchGroupData. Here it is UpdateTime unchanged, and subclasses may
    ''' override it.
    ''' </summary>
    Public Overridable ReadOnly Property UpdateTimeMinus As Date Implements IWatchGroupData.UpdateTimeMinus
        Get
            Return UpdateTime
        End Get
    End Property
    ''' <summary>
    ''' Builds and saves a TempGlobalGaming ticket record that pairs this row's funds in with a
    ''' funds-out row elsewhere at the site. If no EGM or no matching funds out is found, nothing is
    ''' saved and serr gets a reason. On success serr is left as the caller passed it.
    ''' </summary>
    Public Sub CreateTestgg(egmht As Hashtable, ByRef serr As String)

        Dim gg As New TempGlobalGaming
        ' The hashtable is keyed by EGM_ID. A hit also sets EGM_Parent, while a miss leaves any
        ' EGM_Parent set earlier in place, so the check below fails only when neither source
        ' supplied an EGM.
        If egmht.ContainsKey(EGM_ID) Then
            Dim egmItem As EGM = egmht(EGM_ID)
            gg.VenueId = egmItem.VenueId
            gg.TicketInGMID = egmItem.egmElectronicId
            EGM_Parent = egmItem

        End If
        If Me.EGM_Parent Is Nothing Then
            serr = "cannot find EGM"
            Return
        End If

        gg.EGMIN = Me.EGM_Parent

        ' The ticket-in time is set one minute before the meter update. TicketInGMID is rewritten
        ' from EGM_Parent so that it agrees with the EGM actually used.
        gg.TicketInDateTime = Me.UpdateTime.AddMinutes(-1)
        gg.TicketInGMID = Me.GMID
        ' First pass: the newest row at the same site in a different session whose
        ' HandpayAndVoucher equals this row's Debit_Non_Electronic exactly.
        Dim MatchedFundsOut = DB.ZSearchTestFundsOut(Of AACurrentMeterData)(Debit_Non_Electronic, Prop.HandpayAndVoucher, Session_ID, EGM_Parent.Site_ID)
        If MatchedFundsOut Is Nothing Then
            ' The second pass runs only for amounts that are not whole hundreds. For example, 2550
            ' gives 25.5 against a floor of 25 and searches on, while 2500 gives 25 against 25 and
            ' stops. The wider search takes funds out no larger than the amount within five
            ' minutes either side of UpdateTime.
            Dim cents As Double = Debit_Non_Electronic / 100
            Dim flo As Double = Math.Floor(cents)
            If Math.Round(cents, 2) <> flo Then
                Dim mfo = DB.ZSearchAllFundsOutLessthan(Of AACurrentMeterData)(EGM_Parent.Site_ID, UpdateTime, Debit_Non_Electronic, 5, Session_ID)
                MatchedFundsOut = mfo

            End If
        End If

        If MatchedFundsOut IsNot Nothing Then
            ' Ticket-out details are copied only when the matched row's EGM is in the hashtable;
            ' otherwise the record is still saved with the out side empty. Both out times are set
            ' 30 seconds before the matched row's update.
            If egmht.ContainsKey(MatchedFundsOut.EGM_ID) Then
                MatchedFundsOut.EGM_Parent = egmht(MatchedFundsOut.EGM_ID)
                gg.TicketOutGMID = MatchedFundsOut.EGM_Parent.egmElectronicId
                gg.egmOut = MatchedFundsOut.EGM_Parent
                gg.TicketOutDateTime = MatchedFundsOut.UpdateTime.AddSeconds(-30)
                gg.RecordedDateTime = MatchedFundsOut.UpdateTime.AddSeconds(-30)

                gg.TicketOutAmount = MatchedFundsOut.FundsOut
            End If
            ' Command code 10 and SetShouldInsert(True) are set before SaveMe so the record is
            ' written as a new row.
            gg.Cmd = 10

            gg.SetShouldInsert(True)

            gg.SaveMe()
            Return
        End If
        serr = "cannot find Matched funds out"
    End Sub


    ''' <summary>
    ''' Funds in from both debit meters: Debit_Non_Electronic plus the Debit_Electronic column read
    ''' as ElectronicFundsIn. For example, 5000 and 1200 give 6200.
    ''' </summary>
    Public ReadOnly Property TotalFundsIn As Long
        Get
            Return Debit_Non_Electronic + ElectronicFundsIn
        End Get
    End Property
    Public Property WinsMeter As Long
        Get
            Return 0
        End Get
        Set(value As Long)
        End Set
    End Property
    ''' <summary>
    ''' Query helper for this table. Most methods start a SelectQuery for the type parameter t, add
    ''' filters built from the shared Prop descriptors, and return GetDictFromQuery against srv. The
    ''' single-row methods pick their result from that dictionary themselves. The generic t lets
    ''' callers get subclasses of AACurrentMeterData back.
    ''' </summary>
    Public Class DBF
        Inherits DAL.Serv.AMDBFGen(Of AACurrentMeterData)

        ''' <summary>
        ''' Chooses whether GetDataByLongsession keeps rows whose Session_ID equals the long-session
        ''' id.
        ''' </summary>
        Public Enum IncludeCurrent
            Include = 1
            DoNotInclude = 2
        End Enum


        ''' <summary>
        ''' Picks one row near updateTime whose GameAndSAPWon reached gsapwon. It loads rows at the
        ''' listed EGMs within five minutes either side and returns an exact GameAndSAPWon match
        ''' first, else the row closest in time. For example, at 10:00 with qualifying rows at 9:58
        ''' and 10:03, the 9:58 row wins with a gap of 2 minutes against 3. With no rows at all it
        ''' returns Nothing.
        ''' </summary>
        Public Function FindEGMsForGamesandSAPWONAmount(Of t As {New, AACurrentMeterData})(LstEgmid As List(Of Integer), gsapwon As Long, updateTime As Date) As t
            Dim bp = Prop


            Dim q As SelectQuery

            q = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(bp.GameAndSAPWon, gsapwon, False)
            q.WhereLessorEqual(bp.UpdateTime, updateTime.AddMinutes(5), False)
            q.WhereGreaterOrEqual(bp.UpdateTime, updateTime.AddMinutes(-5), False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.Wherein(bp.EGM_ID, LstEgmid, False, False)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            For Each eg In ht.Values
                If eg.GameAndSAPWon = gsapwon Then Return eg
            Next
            ' Starts at the largest Single so the first row examined becomes the candidate; the
            ' strict < keeps the first of two equal gaps.
            Dim closest As Single = Single.MaxValue
            Dim locclosest As t


            For Each eg In ht.Values
                Dim ts = eg.UpdateTime.Subtract(updateTime)
                Dim diff As Single = Math.Abs(CSng(ts.TotalMinutes))
                If diff < closest Then
                    closest = diff
                    locclosest = eg
                End If
            Next
            Return locclosest
        End Function
        ''' <summary>
        ''' Rows at one EGM, from ts before the ticket time onward, whose unexplained funds in
        ''' (Debit_Non_Electronic minus TicketedFundsIn) equals the ticket total exactly. The time
        ''' window has no upper bound.
        ''' </summary>
        Public Function SearchExactUnallocated(Of t As {New, AACurrentMeterData})(egmid As Integer, TicketInDateTime As Date, TicketAmountTotal As Long, ts As TimeSpan) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            ' VB converts TotalMinutes to Integer by rounding half to even. So 90 seconds becomes
            ' 2 minutes, and a span of 30 seconds or less becomes 0.
            Dim totalMinutes As Integer = ts.TotalMinutes
            q.WhereGreaterOrEqual(bp.UpdateTime, TicketInDateTime.AddMinutes(-totalMinutes), False)
            ' The amount goes into the SQL text through ToString, so it is compared in the same
            ' whole units as the stored columns.
            q.Where("([" & bp.Debit_Non_Electronic.PropName & "] - [" & bp.TicketedFundsIn.PropName & "] = " & TicketAmountTotal.ToString & ")", False)
            q.OrderDescending(bp.PrimaryKey, -1)

            q.Where(bp.EGM_ID, egmid, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Finds rows whose unexplained funds in is not a multiple of 500: a difference of 1250
        ''' leaves 250 and is returned, while 1500 leaves 0 and is not. In SQL Server the remainder
        ''' takes the sign of the dividend, so negative differences are never returned. With bgetall
        ''' False, only rows read at or before lastchecktime are included.
        ''' </summary>
        Public Function GetHasModulusFivehundred(Of t As {New, AACurrentMeterData})(lastchecktime As Date, bgetall As Boolean) As Dictionary(Of Object, t)


            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where("([" & Prop.Debit_Non_Electronic.PropName & "] - [" & Prop.TicketedFundsIn.PropName & "]) % 500 > 0", False)
            If bgetall = False Then
                q.WhereLessorEqual(Prop.ReadTime, lastchecktime, False)
            End If
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Loads the listed keys in ascending key order; GetReloadFromList builds the same query.
        ''' </summary>
        Public Function GetByPks(Of t As {New, AACurrentMeterData})(lst As List(Of Long)) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()

            q.Wherein(bp.PrimaryKey, lst, False, False)
            q.OrderAscending(bp.PrimaryKey, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Returns a DataTable with the summed TicketsOut for one member session: one row when the
        ''' session has data, none otherwise. The database and table are named directly in the SQL
        ''' text.
        ''' </summary>
        Public Function GetMembersessionTotalTicketsOut(membersessionid As Long) As DataTable

            Dim sql As String

            sql = "      Select "

            sql &= "  sum(" & Prop.TicketsOut.PropName & ") As TicketsOut"
            sql &= "  From [ValraNia].[dbo].[AACurrentMeterData]"
            sql &= "  Where [MemberSession_ID] = " & membersessionid.ToString
            sql &= "  group by [MemberSession_ID]"

            Return DAL.Serv.BPService.Inst.GetDataTableFromsql(sql, Nothing)


        End Function
        ''' <summary>
        ''' Splits each row's funds in into ticket and cash parts before summing. The ticket part is
        ''' TicketedFundsIn, or Tickets_In when that is zero (the same rule as TotalTicketsIn), and
        ''' cash is Debit_Non_Electronic minus the ticket part. A row with 5000 in, TicketedFundsIn
        ''' 0 and Tickets_In 2000 adds 3000 to Cash_In and 2000 to TicketedFundsIn.
        ''' </summary>
        Public Function GetMembersessionTotalTickets(membersessionid As Long) As DataTable

            Dim sql As String

            sql = "      Select "
            sql &= "sum("
            sql &= "  [" & Prop.Debit_Non_Electronic.PropName & "] "
            sql &= " - IIf([TicketedFundsIn] = 0, [Tickets_In], [TicketedFundsIn])"
            sql &= ")"
            sql &= " As Cash_In"
            sql &= "  ,sum(iif([TicketedFundsIn]= 0,[Tickets_In],[TicketedFundsIn])) As TicketedFundsIn"

            sql &= "  ,[MemberSession_ID]"
            sql &= "  From [ValraNia].[dbo].[AACurrentMeterData]"
            sql &= "  Where [MemberSession_ID] = " & membersessionid.ToString
            sql &= "  group by [MemberSession_ID]"

            Return DAL.Serv.BPService.Inst.GetDataTableFromsql(sql, Nothing)


        End Function
        ''' <summary>
        ''' Most recently read row in the whole table, by ReadTime, or Nothing when the table is
        ''' empty.
        ''' </summary>
        Public Function Getlast(Of t As {New, AACurrentMeterData})() As t

            Dim bp = Prop

            Dim q As SelectQuery
            q = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.TOP = 1
            q.OrderDescending(bp.ReadTime, -1)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            If ht.Count > 0 Then
                Return ht.Values(0)


            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Moves every row of the old long session to the new id in one UPDATE, across all EGMs and
        ''' sites, which merges the two long sessions.
        ''' </summary>
        Public Sub UpdateLongSessionIds(newlongwsessionid As Long, OldLongsesionid As Long)

            Dim cmo = New AACurrentMeterData
            Dim Str As String
            Str = "Update AACurrentMeterData "
            Str &= " Set LongSession_ID = " & newlongwsessionid.ToString
            Str &= " Where LongSession_ID = " & OldLongsesionid.ToString

            DAL.Serv.BPService.Inst.Executesql(Str, Nothing)


        End Sub

        ''' <summary>
        ''' Candidate funds-in rows for amc. They must be at the same site, updated from 30 minutes
        ''' before to 90 seconds after amc, and not yet paired with funds out. Their
        ''' Debit_Electronic must end in the given digits and be at least amc's
        ''' Debit_Non_Electronic.
        ''' </summary>
        Public Function GetAmcFundsinByAmount(Of t As {New, AACurrentMeterData})(amc As AACurrentMeterData, last3digs As String) As Dictionary(Of Object, t)

            ' Only digits are kept, and their count sets how many trailing characters are
            ' compared; for example "x123" becomes "123", and the SQL compares Right(...,3) with
            ' 123.
            last3digs = New String(last3digs.Where(Function(ch) ch >= "0"c AndAlso ch <= "9"c).ToArray())
            Dim last3strlen = last3digs.Length
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(Prop.Site_ID, amc.Site_ID, False)

            q.WhereGreaterOrEqual(Prop.UpdateTime, amc.UpdateTime.AddMinutes(-30), False)
            q.WhereLessorEqual(Prop.UpdateTime, amc.UpdateTime.AddSeconds(90), False)
            q.Where(Prop.MatchedFundsOut_ID, 0, False)

            Dim lastthree = "("
            lastthree &= "Right(CAST(Debit_Electronic As VARCHAR(12))," & " " & last3strlen.ToString & ")"
            lastthree &= " = "
            lastthree &= last3digs.ToString

            lastthree &= " And  " & "[Debit_Electronic]" & " >="
            lastthree &= amc.Debit_Non_Electronic.ToString
            lastthree &= ")"
            q.Where(lastthree, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Funds-out counterpart of GetAmcFundsinByAmount, with the same site and time window. It
        ''' returns rows not yet paired with meter data where either HandpayAndVoucher or
        ''' Credit_Electronic ends in the given digits and is no more than amc's
        ''' Debit_Non_Electronic.
        ''' </summary>
        Public Function GetAmcFundsoutByAmount(Of t As {New, AACurrentMeterData})(amc As AACurrentMeterData, last3digs As String) As Dictionary(Of Object, t)


            last3digs = New String(last3digs.Where(Function(ch) ch >= "0"c AndAlso ch <= "9"c).ToArray())
            Dim last3strlen = last3digs.Length


            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(Prop.Site_ID, amc.Site_ID, False)
            q.WhereGreaterOrEqual(Prop.UpdateTime, amc.UpdateTime.AddMinutes(-30), False)
            q.WhereLessorEqual(Prop.UpdateTime, amc.UpdateTime.AddSeconds(90), False)
            q.Where(Prop.MatchedMeterData_ID, 0, False)

            ' The outer brackets keep the Or of the two column tests together, so it cannot loosen
            ' the other filters added to the query.
            Dim lastthree = "("
            lastthree &= "("
            lastthree &= "Right(CAST(HandpayAndVoucher As VARCHAR(12))," & " " & last3strlen.ToString & ")"
            lastthree &= " = "
            lastthree &= last3digs.ToString

            lastthree &= " And  " & "[HandpayAndVoucher]" & " <="
            lastthree &= amc.Debit_Non_Electronic.ToString


            lastthree &= ")"
            lastthree &= " Or "
            lastthree &= "("
            lastthree &= "Right(CAST(Credit_Electronic As VARCHAR(12))," & " " & last3strlen.ToString & ")"
            lastthree &= " = "
            lastthree &= last3digs.ToString

            lastthree &= " And  " & "[Credit_Electronic]" & " <="
            lastthree &= amc.Debit_Non_Electronic.ToString
            lastthree &= ")"
            lastthree &= ")"
            q.Where(lastthree, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function
        Public Function GetReloadFromList(Of t As {New, AACurrentMeterData})(lst As List(Of Long)) As Dictionary(Of Object, t)

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()

            q.Wherein(Prop.PrimaryKey, lst, False, False)
            q.OrderAscending(Prop.PrimaryKey, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Rows at one EGM in the given session with no member session, keyed below currentmeterid,
        ''' oldest update first. A lastupdattime of 1 January 1900 turns the lower time bound off;
        ''' any other value keeps only rows updated strictly after it.
        ''' </summary>
        Public Function GetBetweenatEgmWhereSessionid(Of t As {New, AACurrentMeterData})(egmid As Integer, sessionid As Long, lastupdattime As Date, currentmeterid As Long) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery
            q = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(bp.EGM_ID, egmid, False)
            q.Where(bp.MemberSession_ID, 0, False)
            q.Where(bp.Session_ID, sessionid, False)
            If lastupdattime <> #1/1/1900# Then q.WhereGreaterThan(bp.UpdateTime, lastupdattime, False)
            q.WhereLessThan(bp.PrimaryKey, currentmeterid, False)
            q.OrderAscending(bp.UpdateTime, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function
        ''' <summary>
        ''' Same as GetBetweenatEgmWhereSessionid but without the session filter.
        ''' </summary>
        Public Function GetBetweenatEgmWhereMsIdisZero(Of t As {New, AACurrentMeterData})(egmid As Integer, lastupdattime As Date, currentmeterid As Long) As Dictionary(Of Object, t)

            Dim bp = Prop
            Dim q As SelectQuery
            q = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(bp.EGM_ID, egmid, False)
            q.Where(bp.MemberSession_ID, 0, False)

            If lastupdattime <> #1/1/1900# Then q.WhereGreaterThan(bp.UpdateTime, lastupdattime, False)
            q.WhereLessThan(bp.PrimaryKey, currentmeterid, False)
            q.OrderAscending(bp.UpdateTime, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function

        ''' <summary>
        ''' Rows from the listed sessions whose Cashable is below Minthreshold, including zero or
        ''' negative values, ascending by key.
        ''' </summary>
        Public Function GetFromsessionsCashableBelow(Of t As {New, AACurrentMeterData})(Minthreshold As Long, lstsession As List(Of Long)) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereLessThan(bp.Cashable, Minthreshold, False)

            q.OrderAscending(bp.PrimaryKey, -1)
            q.Wherein(bp.Session_ID, lstsession, False, False)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Rows in one session updated after updatetime whose Cashable lies strictly between 0 and
        ''' Minthreshold, oldest update first.
        ''' </summary>
        Public Function GetInSessionCashableUnderOverzero(Of t As {New, AACurrentMeterData})(updatetime As Date, sessionid As Long, Minthreshold As Long) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterThan(bp.UpdateTime, updatetime, False)
            q.Where(bp.Session_ID, sessionid, False)
            q.WhereLessThan(bp.Cashable, Minthreshold, False)
            q.WhereGreaterThan(bp.Cashable, 0, False)
            q.OrderAscending(bp.UpdateTime, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Paged scan of rows keyed after lastpk with Cashable at least Minthreshold. Each EGM
        ''' bound applies only when it is zero or more, so the default -1 leaves that side open. For
        ''' example, lastpk 1000, firstegmpk 5 and lastEgmpk 9 return keys above 1000 from EGMs 5 to
        ''' 9.
        ''' </summary>
        Public Function GetWithCashable(Of t As {New, AACurrentMeterData})(lastpk As Long, Minthreshold As Long, Optional firstegmpk As Integer = -1, Optional lastEgmpk As Integer = -1) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterThan(bp.PrimaryKey, lastpk, False)
            q.WhereGreaterOrEqual(bp.Cashable, Minthreshold, False)
            q.OrderAscending(bp.PrimaryKey, -1)
            If firstegmpk > -1 Then q.WhereGreaterOrEqual(bp.EGM_ID, firstegmpk, False)
            If lastEgmpk > -1 Then q.WhereLessorEqual(bp.EGM_ID, lastEgmpk, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Same paging and EGM range as GetWithCashable, filtered on GameAndSAPWon instead.
        ''' </summary>
        Public Function GetWithGSAPWon(Of t As {New, AACurrentMeterData})(lastpk As Long, Minthreshold As Long, Optional firstegmpk As Integer = -1, Optional lastEgmpk As Integer = -1) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterThan(bp.PrimaryKey, lastpk, False)
            q.WhereGreaterOrEqual(bp.GameAndSAPWon, Minthreshold, False)
            q.OrderAscending(bp.PrimaryKey, -1)
            If firstegmpk > -1 Then q.WhereGreaterOrEqual(bp.EGM_ID, firstegmpk, False)
            If lastEgmpk > -1 Then q.WhereLessorEqual(bp.EGM_ID, lastEgmpk, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Same paging and EGM range, for rows with FundsOut above zero that are not marked
        ''' FundsOutHandled = True.
        ''' </summary>
        Public Function GetWithfundsout(Of t As {New, AACurrentMeterData})(lastpk As Long, Optional firstegmpk As Integer = -1, Optional lastEgmpk As Integer = -1) As Dictionary(Of Object, t)
            Dim bp = Prop

            'And arenot sent out 

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterThan(bp.PrimaryKey, lastpk, False)
            q.WhereGreaterThan(bp.FundsOut, 0, False)

            q.OrderAscending(bp.PrimaryKey, -1)
            If firstegmpk > -1 Then q.WhereGreaterOrEqual(bp.EGM_ID, firstegmpk, False)
            If lastEgmpk > -1 Then q.WhereLessorEqual(bp.EGM_ID, lastEgmpk, False)
            q.WhereNotEqual(bp.FundsOutHandled, True, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Member session of the newest row at the EGM whose key is at or below pk. It returns 0
        ''' when there is no such row, and also when that row has no member session.
        ''' </summary>
        Public Function GetLastmeterdateMemsessionID(pk As Long, egmid As Short) As Long
            Dim q As SelectQuery

            q = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of AACurrentMeterData)()
            q.TOP = 1
            q.Where(Prop.EGM_ID, egmid, False)
            q.WhereLessorEqual(Prop.PrimaryKey, pk, False)
            q.OrderDescending(Prop.PrimaryKey, -1)
            Dim ht As Dictionary(Of Object, AACurrentMeterData)
            ht = q.GetDictFromQuery(Of AACurrentMeterData)(srv, Nothing)

            If ht.Count > 0 Then
                Return ht.Values(0).MemberSession_ID

            End If
            Return 0
        End Function
        ''' <summary>
        ''' Rows at the listed EGMs with no member session, updated inside the inclusive date range,
        ''' ordered by EGM and then key.
        ''' </summary>
        Public Function GetByDatesWithNoMemberdata(Of t As {New, AACurrentMeterData})(dtstart As Date, dtend As Date, lstegm As List(Of Integer)) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(bp.UpdateTime, dtstart, False)
            q.WhereLessorEqual(bp.UpdateTime, dtend, False)
            q.Where(bp.MemberSession_ID, 0, False)
            q.Wherein(bp.EGM_ID, lstegm, False, False)
            q.OrderAscending(bp.EGM_ID, -1)
            q.OrderAscending(bp.PrimaryKey, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Whole table with no filter, ordered by long session, session and key.
        ''' </summary>
        Public Function GetByPk(Of t As {New, AACurrentMeterData})() As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.OrderAscending(bp.LongSession_ID, -1)
            q.OrderAscending(bp.Session_ID, -1)

            q.OrderAscending(bp.PrimaryKey, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' All rows updated inside the inclusive range, ascending by key.
        ''' </summary>
        Public Function ZGetByDates(Of t As {New, AACurrentMeterData})(dtstart As Date, dtend As Date) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(bp.UpdateTime, dtstart, False)
            q.WhereLessorEqual(bp.UpdateTime, dtend, False)
            q.OrderAscending(bp.PrimaryKey, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        Public Function ByMembersessionidlist(Of t As {New, AACurrentMeterData})(lstmsids As List(Of Long)) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Wherein(bp.MemberSession_ID, lstmsids, False, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Function ByMembersession(Of t As {New, AACurrentMeterData})(mebersesionid As Long, Optional bwastoday As Boolean = True) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(bp.MemberSession_ID, mebersesionid, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Rows updated strictly before dtupto that are not yet in a watch group.
        ''' </summary>
        Public Function GetUpto(Of t As {New, AACurrentMeterData})(dtupto As Date) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()

            q.WhereLessThan(bp.UpdateTime, dtupto, False)
            q.Where(bp.WatchGroupData_ID, 0, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function
        ''' <summary>
        ''' A single row by key, or Nothing; the UpdateTime ordering has no effect on a single key.
        ''' </summary>
        Public Function GetByPk(Of t As {New, AACurrentMeterData})(pk As Long) As t
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(bp.PrimaryKey, pk, False)
            q.OrderAscending(bp.UpdateTime, -1)
            Dim ht As Dictionary(Of Object, t)
            ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            If ht.Count > 0 Then
                Return ht.Values(0)
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Uses the Wherein overload with default arguments and a one-element array, giving the
        ''' rows of one session oldest update first.
        ''' </summary>
        Public Function GetbySession(Of t As {New, AACurrentMeterData})(sessionpk As Long) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Wherein(bp.Session_ID, {sessionpk})
            q.OrderAscending(bp.UpdateTime, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Function GetbySessions(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Wherein(bp.Session_ID, sessionidlst, False, False)

            q.OrderAscending(bp.UpdateTime, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Function GetbylongSessions(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Wherein(bp.LongSession_ID, sessionidlst, False, False)

            q.OrderAscending(bp.UpdateTime, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Two-pass match for a funds-in row near dt. Candidates are within timeinminutes either
        ''' side, at the site, not yet paired with funds out, with Debit_Non_Electronic at least
        ''' amount.
        ''' </summary>
        Public Function ZSearchAllTestFundsInGreaterthan(Of t As {New, AACurrentMeterData})(siteid As Integer, dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As t
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes), False)
            q.WhereLessorEqual(Prop.UpdateTime, dt.AddMinutes(timeinminutes), False)
            q.WhereGreaterOrEqual(Prop.Debit_Non_Electronic, amount, False)

            q.Where(Prop.Site_ID, siteid, False)
            q.Where(Prop.MatchedFundsOut_ID, 0, False)

            q.OrderDescending(bp.PrimaryKey, -1)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            For Each eg In ht.Values
                If eg.Debit_Non_Electronic = amount Then Return eg
            Next
            'if amount does not have 00 at end

            For Each eg In ht.Values
                ' The second pass runs only if no exact amount matched. It accepts a row when
                ' ComparelastPart with length 3 holds and the amount's text does not end in 00. If
                ' neither pass finds a row, the method returns Nothing.
                If eg.Debit_Non_Electronic.ToString.ComparelastPart(amount.ToString, 3) AndAlso Not amount.ToString.EndsWith("00") Then
                    Return eg
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Funds-out counterpart of ZSearchAllTestFundsInGreaterthan. Candidates have
        ''' HandpayAndVoucher above zero and at most amount, at the same site, in another session,
        ''' not yet paired with meter data, within timeinminutes either side of dt. CreateTestgg
        ''' calls it with five minutes.
        ''' </summary>
        Public Function ZSearchAllFundsOutLessthan(Of t As {New, AACurrentMeterData})(siteid As Integer, dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As t
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes), False)
            q.WhereLessorEqual(Prop.UpdateTime, dt.AddMinutes(timeinminutes), False)
            q.WhereGreaterThan(Prop.HandpayAndVoucher, 0, False)
            q.WhereLessorEqual(Prop.HandpayAndVoucher, amount, False)
            q.Where(Prop.Site_ID, siteid, False)
            q.WhereNotEqual(Prop.Session_ID, currentsessionid, False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.Where(Prop.MatchedMeterData_ID, 0, False)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            For Each eg In ht.Values
                ' The exact amount is preferred; only when none matches does the trailing-digit
                ' pass below run.
                If eg.HandpayAndVoucher = amount Then Return eg
            Next

            For Each eg In ht.Values
                ' amount is a Double, but whole amounts print without decimals, so 2550 is
                ' compared as "2550".
                If eg.HandpayAndVoucher.ToString.ComparelastPart(amount.ToString, 3) AndAlso Not amount.ToString.EndsWith("00") Then
                    Return eg

                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' The caller passes the amount column as bp, so one method serves any column; CreateTestgg
        ''' passes HandpayAndVoucher. It returns the highest-key row at the site outside the current
        ''' session, or Nothing.
        ''' </summary>
        Public Function ZSearchTestFundsOut(Of t As {New, AACurrentMeterData})(amount As Double, bp As SQLLib.ObjectBased.Bpobject.BuilderProp, currentsessionid As Long, siteid As Long) As t

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(Prop.Site_ID, siteid, False)
            q.Where(bp, amount, False)

            q.WhereNotEqual(Prop.Session_ID, currentsessionid, False)
            q.OrderDescending(Prop.PrimaryKey, -1)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)

            If ht.Count > 0 Then
                Return ht.Values(0)

            End If

            Return Nothing

        End Function
        Public Function GetBylongsess(Of t As {New, AACurrentMeterData})(longsessionid As Long) As Dictionary(Of Object, t)

            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(bp.LongSession_ID, longsessionid, False)
            q.OrderAscending(bp.UpdateTime, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function

        ''' <summary>
        ''' Funds-out rows at one EGM within mins either side of dt whose HandpayAndVoucher is
        ''' strictly above tickamount. Rows read less than a minute ago are left out.
        ''' </summary>
        Public Function GetFundsOutByEgmAndTime(Of t As {New, AACurrentMeterData})(egm As EGM, dt As Date, mins As Integer, tickamount As Long) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereLessorEqual(bp.ReadTime, Now.AddMinutes(-1), False)
            q.WhereGreaterOrEqual(bp.UpdateTime, dt.AddMinutes(-mins), False)
            q.WhereLessorEqual(bp.UpdateTime, dt.AddMinutes(mins), False)
            q.Where(bp.EGM_ID, egm.PrimaryKey, False)
            q.WhereGreaterThan(bp.HandpayAndVoucher, tickamount, False)
            q.OrderDescending(bp.PrimaryKey, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Funds-in rows at one EGM, from ts before the ticket time onward, with
        ''' Debit_Non_Electronic strictly above ticketamount. Rows read in the last 60 seconds are
        ''' left out, and CInt cuts ts to whole seconds.
        ''' </summary>
        Public Function GetFundsInAtegm(Of t As {New, AACurrentMeterData})(egmid As Integer, TicketInDateTime As Date, ts As TimeSpan, ticketamount As Long) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()

            q.WhereLessorEqual(bp.ReadTime, Now.AddSeconds(-60), False)
            q.WhereGreaterOrEqual(bp.UpdateTime, TicketInDateTime.AddSeconds(CInt(-ts.TotalSeconds)), False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.WhereGreaterThan(bp.Debit_Non_Electronic, ticketamount, False)
            q.Where(bp.EGM_ID, egmid, False)


            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function
        ''' <summary>
        ''' Rows at the EGM on one side of a ticket record. TicketOut uses egmOut, TicketOutDateTime
        ''' and HandpayAndVoucher; TicketIn uses EGMIN, TicketInDateTime and Debit_Non_Electronic.
        ''' </summary>
        Public Function GetallatSameegm(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, ts As TimeSpan, Optional DataType As TicketDataType = TicketDataType.TicketOut) As Dictionary(Of Object, t)


            ' Any other data type, a missing record, a missing EGM or a missing ticket time
            ' returns an empty dictionary without running a query.
            If Not DataType = TicketDataType.TicketOut AndAlso Not DataType = TicketDataType.TicketIn Then Return New Dictionary(Of Object, t)

            If gg Is Nothing Then Return New Dictionary(Of Object, t)
            Dim egmItem As EGM

            If DataType = TicketDataType.TicketOut Then egmItem = gg.egmOut Else egmItem = gg.EGMIN
            If egmItem Is Nothing Then Return New Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()


            Dim ticketdatetime As Nullable(Of Date)
            Dim propertyusing As BuilderProp
            If DataType = TicketDataType.TicketOut Then
                ticketdatetime = gg.TicketOutDateTime
                propertyusing = bp.HandpayAndVoucher
                egmItem = gg.egmOut
            Else
                ticketdatetime = gg.TicketInDateTime
                propertyusing = bp.Debit_Non_Electronic
                egmItem = gg.EGMIN
            End If
            If egmItem Is Nothing Then Return New Dictionary(Of Object, t)
            If Not ticketdatetime.HasValue Then Return New Dictionary(Of Object, t)
            ' Only rows read at least a minute ago, updated from ts before the ticket time onward,
            ' with a positive amount on the chosen side.
            q.WhereLessorEqual(bp.ReadTime, Now.AddSeconds(-60), False)
            q.WhereGreaterOrEqual(bp.UpdateTime, ticketdatetime.Value.AddSeconds(CInt(-ts.TotalSeconds)), False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.WhereGreaterThan(propertyusing, 0, False)
            q.Where(bp.EGM_ID, egmItem.PrimaryKey, False)


            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function

        ''' <summary>
        ''' Same filter as SearchExactUnallocated, but the window is given directly in minutes and
        ''' the column names come bracketed from PropNamewithBrackets.
        ''' </summary>
        Public Function SearchExactUnallocatedFundsIn(Of t As {New, AACurrentMeterData})(egmid As Integer, TicketInDateTime As Date, TicketAmount As Long, totalMinutesBack As Integer) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(bp.UpdateTime, TicketInDateTime.AddMinutes(-totalMinutesBack), False)
            q.Where("(" & bp.Debit_Non_Electronic.PropNamewithBrackets & "-" & bp.TicketedFundsIn.PropNamewithBrackets _
             & " = " & TicketAmount & ")", False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.Where(bp.EGM_ID, egmid, False)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Exact funds-in match at one EGM.
        ''' </summary>
        Public Function SearchExactFundsIn(Of t As {New, AACurrentMeterData})(egmid As Integer, TicketInDateTime As Date, TicketAmount As Long, ts As TimeSpan) As Dictionary(Of Object, t)
            Dim bp = Prop


            'Rope in extra 50 minutes if ticketamount is not divisible by 5000
            'and also bring back unmatched.
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            Dim totalMinutes As Integer = ts.TotalMinutes
            ' Amounts that are not multiples of 5000 look 50 minutes further back. For example,
            ' with ts of 10 minutes, 7500 searches 60 minutes back while 10000 searches 10.
            If Not TicketAmount Mod 5000 = 0 Then totalMinutes += 50
            q.WhereGreaterOrEqual(bp.UpdateTime, TicketInDateTime.AddMinutes(-totalMinutes), False)
            q.Where("(" & bp.Debit_Non_Electronic.PropNamewithBrackets & "-" & bp.TicketedFundsIn.PropNamewithBrackets _
             & " = " & TicketAmount & ")", False)
            q.OrderDescending(bp.PrimaryKey, -1)

            q.Where(bp.EGM_ID, egmid, False)
            'always brings back unmatched
            q.Where(bp.GGPKsIn, "", False)
            q.Where(bp.TicketedFundsIn, 0, False)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Funds-out mirror of SearchExactFundsIn. It uses the same widening rule and an exact
        ''' HandpayAndVoucher, and keeps only rows with empty GGPks and TicketsOut of 0.
        ''' </summary>
        Public Function SearchExactFundsOut(Of t As {New, AACurrentMeterData})(egmid As Integer, TicketOutDateTime As DateTime, TicketOutAmount As Long, ts As TimeSpan) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            Dim totalMinutes As Integer = ts.TotalMinutes
            If Not TicketOutAmount Mod 5000 = 0 Then totalMinutes += 50
            q.WhereGreaterOrEqual(bp.UpdateTime, TicketOutDateTime.AddMinutes(-totalMinutes), False)
            q.Where(bp.HandpayAndVoucher, TicketOutAmount, False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.Where(bp.EGM_ID, egmid, False)
            q.Where(bp.GGPks, "", False)
            q.Where(bp.TicketsOut, 0, False)


            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' All rows updated since minutes before dt, highest key first; Gettoplastminutes returns
        ''' the same thing.
        ''' </summary>
        Public Function GetAllgreaterthan(Of t As {New, AACurrentMeterData})(dt As Date, minutes As Long) As Dictionary(Of Object, t)


            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.OrderDescending(bp.PrimaryKey, -1)

            q.WhereGreaterOrEqual(bp.UpdateTime, dt.AddMinutes(-minutes), False)


            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Function Gettoplastminutes(Of t As {New, AACurrentMeterData})(dt As Date, minutes As Long) As Dictionary(Of Object, t)
            Return GetAllgreaterthan(Of t)(dt, minutes)


        End Function

        ''' <summary>
        ''' Rows with a nonzero HandpayAndVoucher for one ResetNo across all EGMs; the overload
        ''' below narrows this to one EGM.
        ''' </summary>
        Public Function ZSearchLastSession(Of t As {New, AACurrentMeterData})(resetno As Long) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery

            q = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()


            q.WhereNotEqual(bp.HandpayAndVoucher, 0, False)
            q.Where(bp.ResetNo, resetno, False)
            q.OrderAscending(bp.PrimaryKey, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function
        Public Function ZSearchLastSession(Of t As {New, AACurrentMeterData})(egm As EGM, resetno As Long) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery

            q = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()


            q.WhereNotEqual(bp.HandpayAndVoucher, 0, False)
            q.Where(bp.EGM_ID, egm.PrimaryKey, False)
            q.Where(bp.ResetNo, resetno, False)
            q.OrderAscending(bp.PrimaryKey, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function

        ''' <summary>
        ''' Looks for a funds-out row at the ticket's out EGM, within ts either side of dt, whose
        ''' HandpayAndVoucher equals the ticket amount. gg.egmOut must be set.
        ''' </summary>
        Public Function SearchExactWatchFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, gg As TempGlobalGaming, ts As TimeSpan) As t
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereLessorEqual(bp.UpdateTime, dt + ts, False)
            q.WhereGreaterOrEqual(bp.UpdateTime, dt - ts, False)
            q.Where(bp.HandpayAndVoucher, gg.TicketOutAmount, False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.Where(bp.EGM_ID, gg.egmOut.PrimaryKey, False)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            ' A row is returned only when exactly one matches; none or several give Nothing, so an
            ' ambiguous match is never picked.
            If ht.Count = 1 Then Return ht.Values(0)
            Return Nothing

        End Function
        ''' <summary>
        ''' Funds-in rows at egm with nonzero Debit_Non_Electronic, from 20 seconds before the
        ''' record time up to ts after it. gg.RecordedDateTime must have a value, because .Value
        ''' throws otherwise.
        ''' </summary>
        Public Function SearchanyFundsinategm(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, ts As TimeSpan, egm As EGM) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereNotEqual(bp.Debit_Non_Electronic, 0, False)
            q.WhereLessorEqual(bp.UpdateTime, gg.RecordedDateTime.Value + ts, False)
            q.WhereGreaterOrEqual(bp.UpdateTime, gg.RecordedDateTime.Value.AddSeconds(-20), False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.Where(bp.EGM_ID, egm.PrimaryKey, False)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            Return ht

        End Function
        ''' <summary>
        ''' Funds-in version of SearchExactWatchFundsOut. It compares Debit_Non_Electronic with the
        ''' ticket's out amount from 20 seconds before the record time onward, with no upper bound,
        ''' and returns a row only when exactly one matches.
        ''' </summary>
        Public Function SearchExactWatchFundsin(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, egm As EGM) As t
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(bp.UpdateTime, gg.RecordedDateTime.Value.AddSeconds(-20), False)
            q.Where(bp.Debit_Non_Electronic, gg.TicketOutAmount, False)
            q.OrderDescending(bp.PrimaryKey, -1)
            q.Where(bp.EGM_ID, egm.PrimaryKey, False)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            If ht.Count = 1 Then Return ht.Values(0)
            Return Nothing

        End Function
        ''' <summary>
        ''' Looks only backwards, from timeinminutes before dt up to dt, on the column passed as bp,
        ''' and returns the newest match or Nothing.
        ''' </summary>
        Public Function ZSearchWatchAmountFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long, bp As ObjectBased.Bpobject.BuilderProp) As t
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes), False)
            q.WhereLessorEqual(Prop.UpdateTime, dt, False)
            q.Where(bp, amount, False)
            q.OrderDescending(Prop.PrimaryKey, -1)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            If ht.Count > 0 Then Return ht.Values(0)
            Return Nothing

        End Function
        ''' <summary>
        ''' Newest row at any site with Debit_Non_Electronic equal to amount within timeinminutes
        ''' either side of dt.
        ''' </summary>
        Public Function ZSearchWatchAmountFundsin(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As t
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes), False)
            q.WhereLessorEqual(Prop.UpdateTime, dt.AddMinutes(timeinminutes), False)
            q.Where(bp.Debit_Non_Electronic, amount, False)
            q.OrderDescending(bp.PrimaryKey, -1)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            If ht.Count > 0 Then Return ht.Values(0)
            Return Nothing

        End Function
        ''' <summary>
        ''' Newest row with HandpayAndVoucher equal to amount within timeinminutes either side of
        ''' dt, leaving out the current session.
        ''' </summary>
        Public Function ZSearchWatchAmountFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As t
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereGreaterOrEqual(bp.UpdateTime, dt.AddMinutes(-timeinminutes), False)
            q.WhereLessorEqual(bp.UpdateTime, dt.AddMinutes(timeinminutes), False)
            q.Where(bp.HandpayAndVoucher, amount, False)
            q.WhereNotEqual(bp.Session_ID, currentsessionid, False)
            q.OrderDescending(bp.PrimaryKey, -1)
            Dim ht = q.GetDictFromQuery(Of t)(srv, Nothing)
            If ht.Count > 0 Then Return ht.Values(0)
            Return Nothing

        End Function
        ''' <summary>
        ''' Whole table ordered by EGM.
        ''' </summary>
        Public Function GetMeterData(Of t As {New, AACurrentMeterData})() As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.OrderAscending(bp.EGM_ID, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Rows of one session and long session read strictly before datebefore, oldest update
        ''' first.
        ''' </summary>
        Public Function GetDelayedDataByshortandlongsession(Of t As {New, AACurrentMeterData})(sessionid As Long, longsessionid As Long, datebefore As Date) As Dictionary(Of Object, t)

            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()

            q.WhereLessThan(bp.ReadTime, datebefore, False)
            q.Where(bp.Session_ID, sessionid, False)
            q.Where(bp.LongSession_ID, longsessionid, True)

            q.OrderAscending(bp.UpdateTime, -1)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Function GetDatabylongSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As Dictionary(Of Object, t)
            'partial as the object could be just part of a long object in time if readtime is recent.
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Wherein(bp.LongSession_ID, sessionidlst, False, False)
            q.OrderAscending(bp.UpdateTime, -1)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Function GetDatabylongSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long), maxupdateTime As Date) As Dictionary(Of Object, t)
            'this one makes sure that all set is read, so uses update rather than readtime.
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereLessorEqual(bp.UpdateTime, maxupdateTime, False)
            q.Wherein(bp.LongSession_ID, sessionidlst, False, False)
            q.OrderAscending(bp.UpdateTime, -1)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Rows of the listed sessions read at or before dateupto, oldest update first.
        ''' </summary>
        Public Function GetDataSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long), dateupto As Date) As Dictionary(Of Object, t)
            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.WhereLessorEqual(bp.ReadTime, dateupto, False)
            q.Wherein(bp.Session_ID, sessionidlst, False, False)
            q.OrderAscending(bp.UpdateTime, -1)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Rows of one session read strictly before datebefore, oldest update first.
        ''' </summary>
        Public Function GetDelayedDataByshortsession(Of t As {New, AACurrentMeterData})(sessionid As Long, datebefore As Date) As Dictionary(Of Object, t)

            Dim bp = Prop

            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()

            q.WhereLessThan(bp.ReadTime, datebefore, False)
            q.Where(bp.Session_ID, sessionid, False)

            q.OrderAscending(bp.UpdateTime, -1)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Rows of one long session read strictly before datebefore, oldest update first.
        ''' </summary>
        Public Function GetDelayedDataByLongsession(Of t As {New, AACurrentMeterData})(longsessionid As Long, datebefore As Date) As Dictionary(Of Object, t)

            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()

            q.WhereLessThan(bp.ReadTime, datebefore, False)
            q.Where(bp.LongSession_ID, longsessionid, False)

            q.OrderAscending(bp.UpdateTime, -1)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Rows of the listed sessions, ordered by session id.
        ''' </summary>
        Public Function GetDataBysessionlist(Of t As {New, AACurrentMeterData})(lstSessid As List(Of Long)) As Dictionary(Of Object, t)

            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Wherein(bp.Session_ID, lstSessid, False, False)
            q.OrderAscending(bp.Session_ID, -1)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' All rows of one long session.
        ''' </summary>
        Public Function GetDataByLongsession(Of t As {New, AACurrentMeterData})(longsessionid As Long, bincludecurrent As IncludeCurrent) As Dictionary(Of Object, t)

            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            ' With DoNotInclude, rows whose Session_ID equals the long-session id are dropped;
            ' Include adds no extra filter.
            If bincludecurrent = IncludeCurrent.DoNotInclude Then q.WhereNotEqual(bp.Session_ID, longsessionid, False)
            q.Where(bp.LongSession_ID, longsessionid, False)
            q.OrderAscending(bp.UpdateTime, -1)

            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        ''' <summary>
        ''' Rows of one session at one EGM, in no set order.
        ''' </summary>
        Public Function GetDataBysession(Of t As {New, AACurrentMeterData})(sessionid As Long, egmid As Integer) As Dictionary(Of Object, t)
            Dim bp = Prop
            Dim q As SelectQuery = ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
            q.Where(bp.Session_ID, sessionid, False)
            q.Where(bp.EGM_ID, egmid, False)
            Return q.GetDictFromQuery(Of t)(srv, Nothing)

        End Function
        Public Sub saveMe()

        End Sub
    End Class
    ''' <summary>
    ''' Column catalogue: each BuilderProp names one column, and these are what DBF filters and the
    ''' save helpers take. The names must match the strings the properties use; ElectronicFundsIn is
    ''' reached through Debit_Electronic.
    ''' </summary>
    Public Class lProp
        Inherits BPHolder

        Public EGM_ID As New BuilderProp("EGM_ID")

        Public Cash_In As New BuilderProp("Cash_In")
        Public TicketedFundsIn As New BuilderProp("TicketedFundsIn")

        Public Turnover As New BuilderProp("Turnover")
        Public GameAndSAPWon As New BuilderProp("GameAndSAPWon")


        Public Session_ID As New BuilderProp("Session_ID")

        Public Cashable As New BuilderProp("Cashable")
        Public UpdateTime As New BuilderProp("UpdateTime")

        Public ResetNo As New BuilderProp("ResetNo")

        Public LongSession_ID As New BuilderProp("LongSession_ID")
        Public TicketsOut As New BuilderProp("TicketsOut")

        Public WatchGroupData_ID As New BuilderProp("WatchGroupData_ID")
        'TCom will not fill this.
        Public GamesPlayed As New BuilderProp("GamesPlayed")
        Public Debit_Non_Electronic As New BuilderProp("Debit_Non_Electronic")
        Public Debit_Electronic As New BuilderProp("Debit_Electronic")


        Public HandpayAndVoucher As New BuilderProp("HandpayAndVoucher")
        Public Credit_Cash As New BuilderProp("Credit_Cash")

        Public Credit_Electronic As New BuilderProp("Credit_Electronic")


        Public Site_ID As New BuilderProp("Site_ID")

        Public ReadTime As New BuilderProp("ReadTime")
        Public FundsOut As New BuilderProp("FundsOut")
        Public PrevLongSession_ID As New BuilderProp("PrevLongSession_ID")
        Public PreviousUpdateTime As New BuilderProp("PreviousUpdateTime")
        Public GGPks As New BuilderProp("GGPks")
        Public GGPKsIn As New BuilderProp("GGPKsIn")
        Public MatchedMeterData_ID As New BuilderProp("MatchedMeterData_ID")
        Public WasSplit As New BuilderProp("WasSplit")
        Public MatchedFundsOut_ID As New BuilderProp("MatchedFundsOut_ID")


        Public MemberData_Id As New BuilderProp("MemberData_Id")
        Public MemberSession_ID As New BuilderProp("MemberSession_ID")
        Public DailyCount As New BuilderProp("DailyCount")

        Public FundsOutHandled As New BuilderProp("FundsOutHandled")
        Public Tickets_In As New BuilderProp("Tickets_In")


        Public MeterOutPKs As New BuilderProp("MeterOutPKs")

        ''' <summary>
        ''' Ties this catalogue to AACurrentMeterData through the BPHolder base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New(GetType(AACurrentMeterData))
        End Sub
    End Class
End Class
End Namespace
