' Maps one meter reading of a gaming machine to a database row held in the BPDRObject property
' bag, and offers the queries that find such rows by machine, site, session, time window and
' amount. Each property reads and writes its value under a string key, and the nested lProp holds
' a BuilderProp with the same key for each column; the nested DBF uses those as filter and sort
' targets. The shared DB and Prop instances are created on first use and then reused by every
' record. CreateTestgg joins the parts: it resolves the machine, asks DBF for a matching funds-out
' row and saves a TempGlobalGaming record linking the two.
Imports DAL.Serv
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports Newtonsoft
Imports NMPApp

Namespace OBJ
''' <summary>
''' Each property getter passes a first value along with its key to GetPropertyvalue and converts
''' the result with CLng, CInt, CBool, CDate or CStr. In Visual Basic these conversions turn Nothing
''' into 0, False, the zero Date or an empty String, so a getter never yields Nothing.
''' </summary>
Public Class AACurrentMeterData
    Inherits BPDRObject
    Implements IWatchGroupData

    ''' <summary>
    ''' Backing field for DB. Because it is Shared, every instance and every subclass works through
    ''' one DBF.
    ''' </summary>
    Private Shared _dbf As DBF

    ''' <summary>
    ''' Starts as the class name. SetTableName replaces it for this instance only, and GetTableName
    ''' reports whichever value is current.
    ''' </summary>
    Private _tableName As String = "AACurrentMeterData"
    ''' <summary>
    ''' Read by IncludePKInInsert. In this class only Forceinsert sets it, and nothing here sets it
    ''' back to False.
    ''' </summary>
    Protected _insertIncludesPk As Boolean
    Protected _GGOutList As List(Of TempGlobalGaming)
    Protected _GGinList As List(Of TempGlobalGaming)
    ''' <summary>
    ''' Filled by CreateTestgg from the machine table, or by a caller. GMID reads its
    ''' egmElectronicId and yields Nothing while it is unset.
    ''' </summary>
    Public EGM_Parent As EGM
    ''' <summary>
    ''' One running count shared by all instances, not kept per instance or per machine.
    ''' GetDailyCountInc advances it and ResetDailyCounter clears it.
    ''' </summary>
    Private Shared _DailyCounter As Integer = 0


    ''' <summary>
    ''' SaveParamProps, SaveProps and SaveoneProperty write only the columns named by Prop fields
    ''' such as Prop.FundsOut. All of them route through the shared DB.
    ''' </summary>
    Public Sub SaveParamProps(ByVal ParamArray sprops() As Bpobject.BuilderProp)
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveoneProperty(sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        ' Passes Nothing as the property set, unlike SaveProps and SaveParamProps, which name the
        ' columns to write.
        DB.SaveObject(Me, Nothing)
    End Sub

    Public Shared ReadOnly Property DB As DBF
        Get
            ' The DBF is created on the first read, and every later read returns the same
            ' instance.
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property


    Public Shared Function GetDailyCountInc() As Integer
        ' The counter is incremented before it is returned, so the first call after
        ' ResetDailyCounter returns 1, and three calls in a row return 1, 2 and 3.
        _DailyCounter += 1
        Return _DailyCounter
    End Function

    Public Shared Sub ResetDailyCounter()
        ' After this, the next GetDailyCountInc call returns 1.
        _DailyCounter = 0
    End Sub

    ''' <summary>
    ''' One shared lProp that serves as the column catalog in every DBF query. It is created lazily
    ''' by Prop.
    ''' </summary>
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    Public Overrides Function GetNewBPholder() As BPHolder
        ' Unlike Prop, this builds a new lProp on every call and passes this record to Getdict, so
        ' callers receive their own holder rather than the shared catalog.
        Dim bp As New lProp
        bp.Getdict(Me, Nothing, False)
        Return bp
    End Function


    Public Property FundsOutHandled As Boolean
        Get
            ' Read with False as the first argument, as WasSplit is. GetWithfundsout leaves out
            ' rows where this flag is True.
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


    Public Overridable Property MemberSession_ID As Long
        Get
            ' A zero value marks a row with no member session. GetBetweenatEgmWhereSessionid,
            ' GetBetweenatEgmWhereMsIdisZero and GetByDatesWithNoMemberdata all filter on
            ' MemberSession_ID = 0.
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

    Public Property MatchedFundsOut_ID As Long
        Get
            ' A zero value means no funds-out row has been matched yet. GetAmcFundsinByAmount and
            ' ZSearchAllTestFundsInGreaterthan return only rows where this is 0.
            Return CLng(MyBase.GetPropertyvalue(Nothing, "MatchedFundsOut_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "MatchedFundsOut_ID")
        End Set
    End Property

    Public Property MatchedMeterData_ID As Long
        Get
            ' A zero value means no funds-in row has been matched yet. GetAmcFundsoutByAmount and
            ' ZSearchAllFundsOutLessthan return only rows where this is 0.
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

    Public Property WatchGroupData_ID As Long Implements IWatchGroupData.WatchGroupData_ID
        Get
            ' Unlike most Long properties here, this passes 0 rather than Nothing to
            ' GetPropertyvalue. GetUpto returns only rows where this is 0.
            Return CLng(MyBase.GetPropertyvalue(0, "WatchGroupData_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "WatchGroupData_ID")
        End Set
    End Property

    Public Property TicketsOut As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(0, "TicketsOut"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "TicketsOut")
        End Set
    End Property

    ''' <summary>
    ''' Read together with GGPks by HasGGData. Both pass "" to GetPropertyvalue and convert the
    ''' result with CStr.
    ''' </summary>
    Public Property GGPKsIn As String
        Get
            Return CStr(MyBase.GetPropertyvalue("", "GGPKsIn"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "GGPKsIn")
        End Set
    End Property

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

    Public Property TicketedFundsIn As Long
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
    ''' ZSearchLastSession filters on this column in both of its overloads.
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
    ''' Groups readings across short sessions. GetBylongsess, GetbylongSessions,
    ''' GetDatabylongSesslist and GetDataByLongsession select on it.
    ''' </summary>
    Public Property LongSession_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "LongSession_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "LongSession_ID")
        End Set
    End Property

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
    ''' Newtonsoft uses a dotted PropertyName as one literal JSON key, not as a nested path.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsIn.Debit.NonElectronic")>
    Public Overridable Property Debit_Non_Electronic As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Debit_Non_Electronic"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Debit_Non_Electronic")
        End Set
    End Property

    ''' <summary>
    ''' Stored under the key "Debit_Electronic" rather than under its own name. Queries therefore
    ''' reach it through Prop.Debit_Electronic, since lProp has no ElectronicFundsIn field.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsIn.Debit.Electronic")>
    Public Overridable Property ElectronicFundsIn As Long _
        Implements IWatchGroupData.ElectronicFundsIn
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Debit_Electronic"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Debit_Electronic")
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.HandpayAndVoucher")>
    Public Overridable Property HandpayAndVoucher As Long
        Get
            ' Most funds-out searches in DBF match an amount against this column. CreateTestgg
            ' compares it with this row's Debit_Non_Electronic.
            Return CLng(MyBase.GetPropertyvalue(Nothing, "HandpayAndVoucher"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "HandpayAndVoucher")
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.Cash")>
    Public Overridable Property Credit_Cash As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Credit_Cash"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Credit_Cash")
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.Electronic")> _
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

    <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.Credit.Credit.Cashable")> _
    Public Overridable Property Cashable As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Cashable"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Cashable")
        End Set
    End Property

    ''' <summary>
    ''' JsonIgnore keeps this Date out of JSON. UpdateTimeString carries the value instead, as
    ''' formatted text under the name "from.updatedTime".
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore>
    Public Overridable Property UpdateTime As Date
        Get
            ' The time axis for the windowed DBF searches, such as GetAmcFundsinByAmount,
            ' ZGetByDates and the ZSearch methods.
            Return CDate(MyBase.GetPropertyvalue(Nothing, "UpdateTime"))
        End Get
        Set(value As Date)
            MyBase.Setvalue(value, "UpdateTime")
        End Set
    End Property

    ''' <summary>
    ''' Kept out of JSON in the same way. ReadTimeString carries the value under the JSON name
    ''' "ReadTime".
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore>
    Public Overridable Property ReadTime As Date
        Get
            ' The GetDelayedData methods and the dated overloads of GetDatabylongSesslist and
            ' GetDataSesslist filter on ReadTime instead of UpdateTime.
            Return CDate(MyBase.GetPropertyvalue(Nothing, "ReadTime"))
        End Get
        Set(value As Date)
            MyBase.Setvalue(value, "ReadTime")
        End Set
    End Property

    ''' <summary>
    ''' CreateTestgg uses this as the key into the machine Hashtable, and several DBF queries use it
    ''' to restrict results to one machine.
    ''' </summary>
    Public Overridable Property EGM_ID As Integer Implements IWatchGroupData.EGM_ID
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
    ''' Affects only this instance, because _tableName is not Shared. GetTableName returns the new
    ''' value from then on.
    ''' </summary>
    Public Sub SetTableName(ByVal tableName As String)
        _tableName = tableName
    End Sub

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return _tableName
        End Get
    End Property

     ''' <summary>
     ''' No property of this class carries this column. DBF queries reach it through
     ''' Prop.PrimaryKey, which lProp inherits from BPHolder because it does not declare it.
     ''' </summary>
     Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MeterData_ID"
        End Get
    End Property


    <Newtonsoft.Json.JsonProperty(PropertyName:="ReadTime")> _
    Public Property ReadTimeString As String
        Get
            ' The date is written day first and keeps milliseconds, which is the same pattern the
            ' setter parses back.
            Return Format(ReadTime, "dd/MM/yyyy HH:mm:ss.fff")
        End Get


        Set(ByVal value As String)
            ' TryParseExact overwrites dt whatever the outcome, but ReadTime is assigned only on
            ' success. Text that does not fit the pattern exactly, for example one without the
            ' .fff part, leaves ReadTime unchanged.
            Dim dt As DateTime = #1900-01-01#
            If DateTime.TryParseExact(value,
                             "dd/MM/yyyy HH:mm:ss.fff",
                             System.Globalization.CultureInfo.InvariantCulture,
                             System.Globalization.DateTimeStyles.None, dt) Then

                ReadTime = dt
            End If
        End Set

    End Property


    <Newtonsoft.Json.JsonProperty(PropertyName:="from.updatedTime")> _
    Public Property UpdateTimeString As String
        Get
            ' Uses the same day-first pattern with milliseconds as ReadTimeString.
            Return Format(UpdateTime, "dd/MM/yyyy HH:mm:ss.fff")
        End Get


        Set(ByVal value As String)
            Dim dt As DateTime = #1900-01-01#
            ' As in ReadTimeString, a value that is not in the exact pattern is ignored, and
            ' UpdateTime keeps its previous value.
            If DateTime.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture,System.Globalization.DateTimeStyles.None, dt) Then

                UpdateTime = dt
            End If
        End Set

    End Property

    ''' <summary>
    ''' Example: Credit_Cash 500 + Credit_Electronic 0 + HandpayAndVoucher 2350 gives FundsOut 2850.
    ''' FundsOut is not recomputed by itself, so call this after those three columns are set.
    ''' </summary>
    Public Sub Setfundsout()
        Dim amt As Long = Credit_Cash
        amt += Credit_Electronic
        amt += HandpayAndVoucher
        FundsOut = amt
    End Sub

    ''' <summary>
    ''' Reports the flag that Forceinsert raises. It is False for a new instance.
    ''' </summary>
    Public Overrides ReadOnly Property IncludePKInInsert As Boolean
        Get
            Return _insertIncludesPk
        End Get
    End Property


    ''' <summary>
    ''' Implements IWatchGroupData.Forceinsert. From this call on, IncludePKInInsert returns True
    ''' for this instance.
    ''' </summary>
    Public Sub Forceinsert() implements NMPApp.IWatchGroupData.Forceinsert
        _insertIncludesPk = True
    End Sub

    Public ReadOnly Property GMID As String
        Get
            ' Yields Nothing until EGM_Parent is set, for example by CreateTestgg.
            Return If(EGM_Parent Is Nothing, Nothing, EGM_Parent.egmElectronicId)
        End Get
    End Property

    Public ReadOnly Property HasGGData As Boolean
        Get
            ' Or evaluates both sides. The result is True when either GG key string is non-empty.
            Return GGPks <> "" Or GGPKsIn <> ""
        End Get
    End Property

    ''' <summary>
    ''' Returns UpdateTime unchanged here. Because it is Overridable, a subclass can supply a
    ''' shifted time through IWatchGroupData.
    ''' </summary>
    Public Overridable ReadOnly Property UpdateTimeMinus As Date implements IWatchGroupData.UpdateTimeMinus
        Get
            Return UpdateTime
        End Get
    End Property


    ''' <summary>
    ''' Builds a TempGlobalGaming record whose ticket-in side is this row and whose ticket-out side
    ''' is a funds-out row found elsewhere at the same site. On failure it writes a message to serr
    ''' and saves nothing. egmht maps EGM_ID values to EGM objects.
    ''' </summary>
    Public Sub CreateTestgg(egmht As Hashtable, ByRef serr As String)
        Dim gg As New TempGlobalGaming
        ' When the key is missing, EGM_Parent keeps any machine assigned earlier, so a record
        ' whose parent was already set still goes on.
        If egmht.ContainsKey(EGM_ID) Then
            Dim egm As EGM = egmht(EGM_ID)
            gg.VenueId = egm.venueId

            gg.TicketInGMID = egm.egmElectronicId
            EGM_Parent = egm
        End If
        If EGM_Parent Is Nothing Then
            ' serr is ByRef and is written only on failure. On success the caller's value is left
            ' as it was.
            serr = "cannot find EGM"
            Return
        End If

        gg.EGMIN = EGM_Parent
        ' The ticket-in time is set one minute before this row's UpdateTime.
        gg.TicketInDateTime = UpdateTime.AddMinutes(-1)
        ' Sets TicketInGMID again from GMID, which reads EGM_Parent. That is the machine found
        ' above or the one assigned earlier.
        gg.TicketInGMID = GMID
        ' First search: the newest row at the same site, from another session, whose
        ' HandpayAndVoucher equals this row's Debit_Non_Electronic. This search has no time limit.
        Dim orig As AACurrentMeterData = DB.ZSearchTestFundsOut(Of AACurrentMeterData)(
        Debit_Non_Electronic, Prop.HandpayAndVoucher, Session_ID, EGM_Parent.Site_ID)
        If orig Is Nothing Then
            ' The looser search runs only when the amount is not a whole multiple of 100. For
            ' 2350, 2350/100 is 23.5 and Floor gives 23, so the search runs. For 2300 both sides
            ' are 23, so it is skipped. The / operator divides as Double.
            If Debit_Non_Electronic / 100 <> Math.Floor(Debit_Non_Electronic / 100) Then
                ' Looks 5 minutes either side of UpdateTime for unmatched HandpayAndVoucher values
                ' above 0 and up to the amount, in other sessions only.
                orig = DB.ZSearchAllFundsOutLessthan(Of AACurrentMeterData)(
                EGM_Parent.Site_ID, UpdateTime, Debit_Non_Electronic, 5, Session_ID)
            End If
        End If
        If Not orig Is Nothing Then
            ' The out-side fields are filled only when the matched row's machine is in egmht.
            ' Otherwise gg is still saved with only its in side set.
            If egmht.ContainsKey(orig.EGM_ID) Then

                orig.EGM_Parent = egmht(orig.EGM_ID)
                gg.TicketOutGMID = orig.EGM_Parent.egmElectronicId
                gg.egmOut = orig.EGM_Parent

                ' The out time and the recorded time are both set 30 seconds before the matched
                ' row's UpdateTime. TicketOutAmount takes the matched row's FundsOut.
                gg.TicketOutDateTime = orig.UpdateTime.AddSeconds(-30)
                gg.RecordedDateTime = orig.UpdateTime.AddSeconds(-30)
                gg.TicketOutAmount = orig.FundsOut
            End If

            ' The record is marked for insertion under the InsertExactGTup command before SaveMe
            ' writes it.
            gg.Cmd = Tickets.Commands.InsertExactGTup
            gg.SetShouldInsert(True)
            gg.SaveMe()
        Else
            serr = "cannot find Matched funds out"
        End If

    End Sub

    ''' <summary>
    ''' Example: Debit_Non_Electronic 2000 plus ElectronicFundsIn 350 gives 2350. ElectronicFundsIn
    ''' reads the Debit_Electronic key.
    ''' </summary>
    Public ReadOnly Property TotalFundsIn As Long
        Get
            Return Debit_Non_Electronic + ElectronicFundsIn
        End Get
    End Property


    ''' <summary>
    ''' Always reads 0, and the setter discards any value. The property is here to satisfy
    ''' IWatchGroupData.WinsMeter.
    ''' </summary>
    Public Property WinsMeter As Long implements IWatchGroupData.WinsMeter
        Get
           Return 0
        End Get
        Set(value As Long)

        End Set
    End Property

    ''' <summary>
    ''' Each function builds a SelectQuery for t with BPQuery.GetNewSelectquery, adds filters and
    ''' sort order through Prop columns, and runs it on srv with GetDictFromQuery. The t constraint
    ''' lets callers receive subclasses of AACurrentMeterData. Single-row searches either take the
    ''' first value after sorting by descending primary key, or return a row only when exactly one
    ''' matches and Nothing otherwise.
    ''' </summary>
    Public Class DBF
        Inherits AMDBFGen(Of AACurrentMeterData)

        ''' <summary>
        ''' Include is 1 and DoNotInclude is 2 by implicit numbering. In GetDataByLongsession, which
        ''' takes this enum, only DoNotInclude changes the query.
        ''' </summary>
        Public Enum IncludeCurrent
            Include = 1
            DoNotInclude
        End Enum

        ''' <summary>
        ''' Finds unmatched rows at the same site whose Debit_Electronic ends in the given digits
        ''' and is at least this row's Debit_Non_Electronic, within a window of 30 minutes before to
        ''' 90 seconds after amc.UpdateTime.
        ''' </summary>
        Public Function GetAmcFundsinByAmount(Of t As {New, AACurrentMeterData})(amc As AACurrentMeterData _
                                                                        , last3digs As String) As _
            Dictionary(Of Object, t)
            ' The number of digits to compare comes from the length of the input: "350" compares
            ' the last 3 characters.
            Dim incr As Integer = last3digs.Length
            ' Any character that is not a digit returns an empty dictionary before the text is
            ' joined into the SQL clause.
            If Not last3digs.All(AddressOf Char.IsDigit) Then
                Return New Dictionary(Of Object, t)
            End If
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Where(AACurrentMeterData.Prop.Site_ID, amc.Site_ID)
            ' The window is lopsided: it reaches 30 minutes back but only 90 seconds forward from
            ' amc.UpdateTime.
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, amc.UpdateTime.AddMinutes(-30))
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, amc.UpdateTime.AddSeconds(90))
            sqlQ.Where(AACurrentMeterData.Prop.MatchedFundsOut_ID, 0)
            Dim strw As String = "("
            ' Casts the amount to text and keeps its last incr characters. For Debit_Electronic
            ' 12350 with last3digs "350", RIGHT gives "350", which compares equal to the literal
            ' 350.
            strw &= "Right(CAST(Debit_Electronic As VARCHAR(12)), " & incr.ToString & ")"
            strw &= " = "
            strw &= last3digs.ToString
            strw &= " And  [Debit_Electronic] >="
            strw &= amc.Debit_Non_Electronic.ToString
            strw &= ")"
            sqlQ.Where(strw)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' The funds-out counterpart of GetAmcFundsinByAmount. It matches the trailing digits on
        ''' HandpayAndVoucher or Credit_Electronic, each capped at amc.Debit_Non_Electronic, and
        ''' applies the same site and time window to rows with MatchedMeterData_ID = 0.
        ''' </summary>
        Public Function GetAmcFundsoutByAmount(Of t As {New, AACurrentMeterData})(amc As AACurrentMeterData _
                                                                , last3digs As String) As Dictionary(Of Object, t)
            Dim incr As Integer = last3digs.Length
            ' Non-digit input returns an empty dictionary, as in GetAmcFundsinByAmount.
            If Not last3digs.All(AddressOf Char.IsDigit) Then
                Return New Dictionary(Of Object, t)
            End If
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Where(AACurrentMeterData.Prop.Site_ID, amc.Site_ID)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, amc.UpdateTime.AddMinutes(-30))
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, amc.UpdateTime.AddSeconds(90))
            sqlQ.Where(AACurrentMeterData.Prop.MatchedMeterData_ID, 0)
            ' The outer parentheses keep the Or of the two branches together as one predicate, so
            ' the site, time and match filters apply to both branches.
            Dim strw As String = "("
            strw &= "("
            strw &= "Right(CAST(HandpayAndVoucher As VARCHAR(12)), " & incr.ToString & ")"
            strw &= " = "
            strw &= last3digs.ToString
            ' Here the amount is capped from above (<=), whereas the funds-in search sets a lower
            ' bound (>=).
            strw &= " And  [HandpayAndVoucher] <="
            strw &= amc.Debit_Non_Electronic.ToString
            strw &= ")"
            strw &= " Or "
            strw &= "("
            strw &= "Right(CAST(Credit_Electronic As VARCHAR(12)), " & incr.ToString & ")"
            strw &= " = "
            strw &= last3digs.ToString
            strw &= " And  [Credit_Electronic] <="
            strw &= amc.Debit_Non_Electronic.ToString
            strw &= ")"
            strw &= ")"
            sqlQ.Where(strw)

            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Reloads the rows whose primary keys are in lst, sorted by ascending primary key.
        ''' </summary>
        Public Function GetReloadFromList(Of t As {New, AACurrentMeterData})(lst As List(Of Long)) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Wherein(AACurrentMeterData.Prop.PrimaryKey, lst)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.PrimaryKey)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Returns rows of one machine and one session that have no member session and lie before
        ''' currentmeterid by primary key, sorted by UpdateTime.
        ''' </summary>
        Public Function GetBetweenatEgmWhereSessionid(Of t As {New, AACurrentMeterData})(egmid As Integer,
                                                                        sessionid As Long, lastupdattime As Date,
                                                                                        currentmeterid As Long) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egmid)
            sqlQ.Where(AACurrentMeterData.Prop.MemberSession_ID, 0)
            sqlQ.Where(AACurrentMeterData.Prop.Session_ID, sessionid)
            ' The sentinel literal, the same one that seeds dt in the string setters, means no
            ' lower time bound.
            If lastupdattime <> #1900-01-01# Then
                sqlQ.WhereGreaterThan(AACurrentMeterData.Prop.UpdateTime, lastupdattime)
            End If
            ' Restricting by primary key rather than by time leaves out the current reading and
            ' every later one.
            sqlQ.WhereLessThan(AACurrentMeterData.Prop.PrimaryKey, currentmeterid)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Like GetBetweenatEgmWhereSessionid but across all sessions of the machine, sorted by
        ''' primary key instead of UpdateTime.
        ''' </summary>
        Public Function GetBetweenatEgmWhereMsIdisZero(Of t As {New, AACurrentMeterData})(egmid As Integer,
                                                                         lastupdattime As Date, currentmeterid As Long) _
          As Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egmid)
            sqlQ.Where(AACurrentMeterData.Prop.MemberSession_ID, 0)
            If lastupdattime <> #1900-01-01# Then
                sqlQ.WhereGreaterThan(AACurrentMeterData.Prop.UpdateTime, lastupdattime)
            End If
            sqlQ.WhereLessThan(AACurrentMeterData.Prop.PrimaryKey, currentmeterid)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.PrimaryKey)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Pages through rows with FundsOut above 0 that are not flagged FundsOutHandled, starting
        ''' after lastpk. firstegmpk and lastEgmpk bound EGM_ID inclusively, and -1 leaves that side
        ''' open. Example: lastpk 500 with EGM bounds 3 and 7 returns rows 501 and up for machines 3
        ''' to 7.
        ''' </summary>
        Public Function GetWithfundsout(Of t As {New, AACurrentMeterData})(lastpk As Long,
                                                                            Optional firstegmpk As Integer = -1,
                                                                            Optional lastEgmpk As Integer = - _
                1) As Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereGreaterThan(AACurrentMeterData.Prop.PrimaryKey, lastpk)
            sqlQ.WhereGreaterThan(AACurrentMeterData.Prop.FundsOut, 0)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.PrimaryKey)
            If firstegmpk > -1 Then
                sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.EGM_ID, firstegmpk)
            End If
            If lastEgmpk > -1 Then
                sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.EGM_ID, lastEgmpk)
            End If
            sqlQ.WhereNotEqual(AACurrentMeterData.Prop.FundsOutHandled, True)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function


        ''' <summary>
        ''' Returns the MemberSession_ID of the newest reading of the machine at or before pk, or 0
        ''' when there is none. TOP 1 with descending primary key order picks that row.
        ''' </summary>
        Public Function GetLastmeterdateMemsessionID(pk As Long, egmid As Int16) As Long
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of AACurrentMeterData)
            sqlQ.TOP = 1
            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egmid)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.PrimaryKey, pk)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)


            Dim gd As Dictionary(Of Object, AACurrentMeterData) = sqlQ.GetDictFromQuery(Of AACurrentMeterData)(srv)
            If gd.Count > 0 Then
                Return gd.Values(0).MemberSession_ID
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Readings without a member session, within dtstart to dtend inclusive, for the machines
        ''' in lstegm. Rows are grouped by EGM_ID and then sorted by primary key.
        ''' </summary>
        Public Function GetByDatesWithNoMemberdata(Of t As {New, AACurrentMeterData})(dtstart As Date,
                                                                               dtend As Date,
                                                                               lstegm As List(Of Integer)) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dtstart)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dtend)

            sqlQ.Where(AACurrentMeterData.Prop.MemberSession_ID, 0)
            sqlQ.Wherein(AACurrentMeterData.Prop.EGM_ID, lstegm)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.EGM_ID)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.PrimaryKey)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Loads every row with no filter, sorted by long session, then session, then primary key.
        ''' </summary>
        Public Function GetByPk(Of T As {New, AACurrentMeterData})() As Dictionary(Of Object, T)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of T)

            sqlQ.OrderAscending(AACurrentMeterData.Prop.LongSession_ID)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.Session_ID)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.PrimaryKey)
            Return sqlQ.GetDictFromQuery(Of T)(srv)
        End Function

        ''' <summary>
        ''' All rows whose UpdateTime lies within dtstart to dtend inclusive, sorted by primary key.
        ''' </summary>
        Public Function ZGetByDates(Of t As {New, AACurrentMeterData})(dtstart As Date, dtend As Date) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dtstart)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dtend)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.PrimaryKey)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows for any of the given member sessions, with no sort order set.
        ''' </summary>
        Public Function ByMembersessionidlist(Of t As {New, AACurrentMeterData})(lstmsids As List(Of Long)) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Wherein(AACurrentMeterData.Prop.MemberSession_ID, lstmsids)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows of one member session, with no sort order set.
        ''' </summary>
        Public Function ByMembersession(Of t As {New, AACurrentMeterData})(mebersesionid As Long,
                                                                    Optional bwastoday As Boolean = True) _
            As Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Where(AACurrentMeterData.Prop.MemberSession_ID, mebersesionid)

            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function


        ''' <summary>
        ''' Rows strictly before dtupto that carry no watch group yet (WatchGroupData_ID = 0).
        ''' </summary>
        Public Function GetUpto(Of t As {New, AACurrentMeterData})(dtupto As Date) As Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereLessThan(AACurrentMeterData.Prop.UpdateTime, dtupto)
            sqlQ.Where(AACurrentMeterData.Prop.WatchGroupData_ID, 0)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Returns the row with this primary key, or Nothing when no row has it.
        ''' </summary>
        Public Function GetByPk(Of t As {New, AACurrentMeterData})(pk As Long) As t
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Where(AACurrentMeterData.Prop.PrimaryKey, pk)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            If gd.Count > 0 Then
                Return gd.Values(0)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Passes a single session id to Wherein and sorts by UpdateTime. GetbySessions takes a
        ''' list instead.
        ''' </summary>
        Public Function GetbySession(Of t As {New, AACurrentMeterData})(sessionpk As Long) As Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Wherein(AACurrentMeterData.Prop.Session_ID, sessionpk)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        Public Function GetbySessions(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Wherein(AACurrentMeterData.Prop.Session_ID, sessionidlst)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows of any listed long session, sorted by UpdateTime. This is the same filter and order
        ''' as the one-argument GetDatabylongSesslist.
        ''' </summary>
        Public Function GetbylongSessions(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Wherein(AACurrentMeterData.Prop.LongSession_ID, sessionidlst)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Searches unmatched funds-in rows at the site, within timeinminutes either side of dt,
        ''' whose Debit_Non_Electronic is at least amount. Rows are sorted newest first.
        ''' </summary>
        Public Function ZSearchAllTestFundsInGreaterthan(Of t As {New, AACurrentMeterData})(siteid As Integer,
                                                                         dt As Date, amount As Double,
                                                                         timeinminutes As Integer,
                                                                                     currentsessionid As Long) As t
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(timeinminutes))
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.Debit_Non_Electronic, amount)
            sqlQ.Where(AACurrentMeterData.Prop.Site_ID, siteid)
            sqlQ.Where(AACurrentMeterData.Prop.MatchedFundsOut_ID, 0)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)

            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            ' First pass: the newest row with exactly the amount wins.
            For Each item As t In gd.Values
                If item.Debit_Non_Electronic = amount Then
                    Return item
                End If
            Next
            ' Second pass: the newest row whose amount text ComparelastPart pairs with amount over
            ' 3 characters. An amount whose text ends in "00", such as 2300, never takes this
            ' pass, so round amounts need an exact match.
            For Each item As t In gd.Values
                If item.Debit_Non_Electronic.ToString() _
                                   .ComparelastPart(amount.ToString(), 3) AndAlso Not amount.ToString().EndsWith("00") Then
                    Return item
                End If

            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Searches unmatched funds-out rows at the site, from other sessions, within timeinminutes
        ''' either side of dt, whose HandpayAndVoucher is above 0 and at most amount. CreateTestgg
        ''' calls it with 5 minutes.
        ''' </summary>
        Public Function ZSearchAllFundsOutLessthan(Of t As {New, AACurrentMeterData})(siteid As Integer,
                                                                         dt As Date, amount As Double,
                                                                         timeinminutes As Integer,
                                                                        currentsessionid As Long) As t
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(timeinminutes))
            sqlQ.WhereGreaterThan(AACurrentMeterData.Prop.HandpayAndVoucher, 0)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.HandpayAndVoucher, amount)
            sqlQ.Where(AACurrentMeterData.Prop.Site_ID, siteid)
            sqlQ.WhereNotEqual(AACurrentMeterData.Prop.Session_ID, currentsessionid)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            sqlQ.Where(AACurrentMeterData.Prop.MatchedMeterData_ID, 0)

            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            ' An exact match is preferred, and among exact matches the newest wins, because of the
            ' descending primary key order.
            For Each item As t In gd.Values
                If item.HandpayAndVoucher = amount Then
                    Return item
                End If
            Next
            ' If no exact match exists, the newest row that ComparelastPart pairs with amount over
            ' 3 characters is taken, unless amount's text ends in "00". For 2300, only an exact
            ' match can be returned.
            For Each item As t In gd.Values
                If item.HandpayAndVoucher.ToString() _
                                   .ComparelastPart(amount.ToString(), 3) AndAlso
                    Not amount.ToString().EndsWith("00") Then
                    Return item
                End If

            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the newest row at the site, outside currentsessionid, whose column bp equals
        ''' amount, with no time limit. The caller chooses the column, for example
        ''' Prop.HandpayAndVoucher in CreateTestgg.
        ''' </summary>
        Public Function ZSearchTestFundsOut(Of t As {New, AACurrentMeterData})(
                                            amount As Double,
                                            bp As BuilderProp,
                                                     currentsessionid As Long, siteid As Long) As t
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Where(AACurrentMeterData.Prop.Site_ID, siteid)
            sqlQ.Where(bp, amount)
            sqlQ.WhereNotEqual(AACurrentMeterData.Prop.Session_ID, currentsessionid)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            If gd.Count > 0 Then
                Return gd.Values(0)
            End If
            Return Nothing
        End Function


        ''' <summary>
        ''' Rows of one long session, sorted by UpdateTime.
        ''' </summary>
        Public Function GetBylongsess(Of t As {New, AACurrentMeterData})(longsessionid As Long) As Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Where(AACurrentMeterData.Prop.LongSession_ID, longsessionid)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Returns readings on the machine of one ticket side from 20 seconds before that side's
        ''' ticket time onward, limited to rows whose relevant amount is above 0. TicketOut uses
        ''' egmOut, TicketOutDateTime and HandpayAndVoucher. TicketIn uses EGMIN, TicketInDateTime
        ''' and Debit_Non_Electronic.
        ''' </summary>
        Public Function GetallatSameegm(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, ts As TimeSpan,Optional DataType As TicketDataType = TicketDataType.TicketOut) As Dictionary(Of Object, t)
            ' Any other DataType value returns an empty dictionary, as do a missing gg and a
            ' missing machine.
            If DataType <> TicketDataType.TicketOut AndAlso DataType <> TicketDataType.TicketIn Then
                Return New Dictionary(Of Object, t)
            End If
            Dim egm As EGM
            If gg Is Nothing Then
                Return New Dictionary(Of Object, t)
            End If
            If DataType = TicketDataType.TicketOut Then
                egm = gg.egmOut
            Else
                egm = gg.EGMIN
            End If

            If egm Is Nothing Then
                Return New Dictionary(Of Object, t)
            End If
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            Dim dt As Date?
            Dim bp As BuilderProp
            If DataType = TicketDataType.TicketOut Then
                dt = gg.TicketOutDateTime
                bp = AACurrentMeterData.Prop.HandpayAndVoucher
                egm = gg.egmOut
            Else
                dt = gg.TicketInDateTime
                bp = Prop.Debit_Non_Electronic
                egm = gg.EGMIN
            End If

            If egm Is Nothing Then
                Return New Dictionary(Of Object, t)
            End If

            ' There is no upper time bound. The chosen ticket time must have a value, because
            ' .Value is read.
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt.Value.AddSeconds(-20))
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            sqlQ.WhereGreaterThan(bp, 0)
            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egm.PrimaryKey)

            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Returns the single reading on the chosen side's machine, from 20 seconds before that
        ''' side's ticket time, whose side column equals gg.TicketOutAmount. Zero matches or several
        ''' matches both give Nothing. gg must not be Nothing.
        ''' </summary>
        Public Function SearchExactFunds(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, ts As TimeSpan,Optional DataType As TicketDataType = TicketDataType.TicketOut) As t
            Dim egm As EGM
            ' Any DataType other than TicketOut takes the EGMIN side.
            If DataType = TicketDataType.TicketOut Then
                egm = gg.egmOut
            Else
                egm = gg.EGMIN
            End If

            If egm Is Nothing Then
                Return Nothing
            End If
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            Dim dt As Date?
            Dim bp As BuilderProp
            If DataType = TicketDataType.TicketOut Then
                dt = gg.TicketOutDateTime
                bp = AACurrentMeterData.Prop.HandpayAndVoucher
            Else
                dt = gg.TicketInDateTime
                bp = Prop.Debit_Non_Electronic
                egm = gg.EGMIN

            End If
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt.Value.AddSeconds(-20))
            sqlQ.Where(bp, gg.TicketOutAmount)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egm.PrimaryKey)
            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            ' Ambiguity counts as no match: two readings with the same amount in the window return
            ' Nothing.
            If gd.Count = 1 Then
                Return gd.Values(0)
            End If
            Return Nothing

        End Function

        ''' <summary>
        ''' Rows from minutes before dt onward, with no upper bound, sorted newest first.
        ''' </summary>
        Public Function GetAllgreaterthan(Of T As {New, AACurrentMeterData})(dt As Date, minutes As Long) As Dictionary(Of Object, T)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of T)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(-minutes))
            Return sqlQ.GetDictFromQuery(Of T)(srv)
        End Function

        ''' <summary>
        ''' Rows within dt to dt plus minutes inclusive, sorted newest first.
        ''' </summary>
        Public Function Gettoplastminutes(Of t As {New, AACurrentMeterData})(dt As Date, minutes As Long) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(minutes))
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows with a non-zero HandpayAndVoucher under one ResetNo across all machines, sorted
        ''' oldest first.
        ''' </summary>
        Public Function ZSearchLastSession(Of t As {New, AACurrentMeterData})(resetno As Long) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)

            sqlQ.WhereNotEqual(AACurrentMeterData.Prop.HandpayAndVoucher, 0)
            sqlQ.Where(AACurrentMeterData.Prop.ResetNo, resetno)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.PrimaryKey)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Same as the overload above, but limited to one machine. egm must not be Nothing.
        ''' </summary>
        Public Function ZSearchLastSession(Of t As {New, AACurrentMeterData})(egm As EGM, resetno As Long) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)

            sqlQ.WhereNotEqual(AACurrentMeterData.Prop.HandpayAndVoucher, 0)
            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egm.PrimaryKey)

            sqlQ.Where(AACurrentMeterData.Prop.ResetNo, resetno)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.PrimaryKey)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function


        ''' <summary>
        ''' Returns the single reading on gg.egmOut within ts either side of dt whose
        ''' HandpayAndVoucher equals gg.TicketOutAmount. Anything other than exactly one match
        ''' returns Nothing.
        ''' </summary>
        Public Function SearchExactWatchFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, gg As TempGlobalGaming, ts As TimeSpan) As _
            t

            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dt + ts)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt - ts)
            sqlQ.Where(AACurrentMeterData.Prop.HandpayAndVoucher, gg.TicketOutAmount)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, gg.egmOut.PrimaryKey)

            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            If gd.Count = 1 Then
                Return gd.Values(0)
            End If
            Return Nothing

        End Function

        ''' <summary>
        ''' Readings on egm with a non-zero Debit_Non_Electronic, from 20 seconds before
        ''' gg.RecordedDateTime to ts after it, sorted newest first. RecordedDateTime must have a
        ''' value.
        ''' </summary>
        Public Function SearchanyFundsinategm(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, ts As TimeSpan,
                                     egm As EGM) As _
            Dictionary(Of Object, t)

            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereNotEqual(AACurrentMeterData.Prop.Debit_Non_Electronic, 0)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, gg.RecordedDateTime.Value + ts)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, gg.RecordedDateTime.Value.AddSeconds(-20))
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)

            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egm.PrimaryKey)

            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)

            Return gd

        End Function

        ''' <summary>
        ''' Returns the single reading on egm from 20 seconds before gg.RecordedDateTime onward
        ''' whose Debit_Non_Electronic equals gg.TicketOutAmount. Zero or several matches return
        ''' Nothing.
        ''' </summary>
        Public Function SearchExactWatchFundsin(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, egm As EGM) _
            As t

            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, gg.RecordedDateTime.Value.AddSeconds(-20))
            sqlQ.Where(AACurrentMeterData.Prop.Debit_Non_Electronic, gg.TicketOutAmount)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)

            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egm.PrimaryKey)

            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            If gd.Count = 1 Then
                Return gd.Values(0)
            End If
            Return Nothing

        End Function

        ''' <summary>
        ''' The window runs only backward: from timeinminutes before dt up to dt itself. The newest
        ''' row whose column bp equals amount is returned, or Nothing.
        ''' </summary>
        Public Function ZSearchWatchAmountFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double,
                                                                       timeinminutes As Integer,
                                                                       currentsessionid As Long,
                                                                       bp As BuilderProp) As t
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dt)
            sqlQ.Where(bp, amount)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            If gd.Count > 0 Then
                Return gd.Values(0)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Newest row whose Debit_Electronic equals amount within timeinminutes either side of dt,
        ''' at any site and in any session.
        ''' </summary>
        Public Function ZSearchWatchAmountFundsin(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double,
                                                                       timeinminutes As Integer,
                                                                       currentsessionid As Long) As t
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)


            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(timeinminutes))
            sqlQ.Where(AACurrentMeterData.Prop.Debit_Electronic, amount)

            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            If gd.Count > 0 Then
                Return gd.Values(0)
            End If
            Return Nothing
        End Function


        ''' <summary>
        ''' Newest row from another session whose HandpayAndVoucher equals amount within
        ''' timeinminutes either side of dt.
        ''' </summary>
        Public Function ZSearchWatchAmountFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double,
                                                                       timeinminutes As Integer,
                                                                       currentsessionid As Long) As t
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereGreaterOrEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.UpdateTime, dt.AddMinutes(timeinminutes))
            sqlQ.Where(AACurrentMeterData.Prop.HandpayAndVoucher, amount)
            sqlQ.WhereNotEqual(AACurrentMeterData.Prop.Session_ID, currentsessionid)
            sqlQ.OrderDescending(AACurrentMeterData.Prop.PrimaryKey)
            Dim gd As Dictionary(Of Object, t) = sqlQ.GetDictFromQuery(Of t)(srv)
            If gd.Count > 0 Then
                Return gd.Values(0)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Every row, sorted by EGM_ID.
        ''' </summary>
        Public Function GetMeterData(Of t As {New, AACurrentMeterData})() As Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.EGM_ID)

            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows of one session and one long session whose ReadTime is strictly before datebefore,
        ''' sorted by UpdateTime.
        ''' </summary>
        Public Function GetDelayedDataByshortandlongsession(Of t As {New, AACurrentMeterData})(sessionid As Long,
                                                                           longsessionid As Long,
                                                                                   datebefore As Date) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereLessThan(AACurrentMeterData.Prop.ReadTime, datebefore)
            sqlQ.Where(AACurrentMeterData.Prop.Session_ID, sessionid)
            sqlQ.Where(AACurrentMeterData.Prop.LongSession_ID, longsessionid, True)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows of any listed long session, sorted by UpdateTime, with no time filter.
        ''' </summary>
        Public Function GetDatabylongSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.Wherein(AACurrentMeterData.Prop.LongSession_ID, sessionidlst)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Same as the overload above, but keeps only rows with ReadTime at or before dateupto
        ''' (inclusive, unlike the strict bound in the GetDelayedData methods).
        ''' </summary>
        Public Function GetDatabylongSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long), dateupto As Date) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.ReadTime, dateupto)
            sqlQ.Wherein(AACurrentMeterData.Prop.LongSession_ID, sessionidlst)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' The short-session counterpart of the dated GetDatabylongSesslist.
        ''' </summary>
        Public Function GetDataSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long), dateupto As Date) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereLessorEqual(AACurrentMeterData.Prop.ReadTime, dateupto)
            sqlQ.Wherein(AACurrentMeterData.Prop.Session_ID, sessionidlst)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows of one session with ReadTime strictly before datebefore, sorted by UpdateTime.
        ''' </summary>
        Public Function GetDelayedDataByshortsession(Of t As {New, AACurrentMeterData})(sessionid As Long,
                                                                           datebefore As Date) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereLessThan(AACurrentMeterData.Prop.ReadTime, datebefore)
            sqlQ.Where(AACurrentMeterData.Prop.Session_ID, sessionid)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows of one long session with ReadTime strictly before datebefore, sorted by UpdateTime.
        ''' </summary>
        Public Function GetDelayedDataByLongsession(Of t As {New, AACurrentMeterData})(longsessionid As Long,
                                                                           datebefore As Date) As _
          Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            sqlQ.WhereLessThan(AACurrentMeterData.Prop.ReadTime, datebefore)
            sqlQ.Where(AACurrentMeterData.Prop.LongSession_ID, longsessionid)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows of the listed sessions, sorted by Session_ID.
        ''' </summary>
        Public Function GetDataBysessionlist(Of t As {New, AACurrentMeterData})(lstSessid As List(Of Long)) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)

            sqlQ.Wherein(AACurrentMeterData.Prop.Session_ID, lstSessid)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.Session_ID)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' With DoNotInclude, rows whose Session_ID equals the long session id are left out. For
        ''' long session 812 with rows in sessions 812 and 815, only the 815 rows come back.
        ''' </summary>
        Public Function GetDataByLongsession(Of t As {New, AACurrentMeterData})(longsessionid As Long,
                                                                         bincludecurrent As IncludeCurrent) _
            As Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)
            If bincludecurrent = IncludeCurrent.DoNotInclude Then
                sqlQ.WhereNotEqual(AACurrentMeterData.Prop.Session_ID, longsessionid)
            End If
            sqlQ.Where(AACurrentMeterData.Prop.LongSession_ID, longsessionid)
            sqlQ.OrderAscending(AACurrentMeterData.Prop.UpdateTime)
            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function

        ''' <summary>
        ''' Rows of one session on one machine, with no sort order set.
        ''' </summary>
        Public Function GetDataBysession(Of t As {New, AACurrentMeterData})(sessionid As Long, egmid As Integer) As _
            Dictionary(Of Object, t)
            Dim sqlQ As Bpobject.SelectQuery = BPQuery.GetNewSelectquery(Of t)

            sqlQ.Where(AACurrentMeterData.Prop.Session_ID, sessionid)
            sqlQ.Where(AACurrentMeterData.Prop.EGM_ID, egmid)

            Return sqlQ.GetDictFromQuery(Of t)(srv)
        End Function


        Public Sub saveMe()
        End Sub

    End Class

    ''' <summary>
    ''' Column catalog for AACurrentMeterData. Each BuilderProp carries the same key that the
    ''' matching property passes to GetPropertyvalue and Setvalue, so a renamed key must change in
    ''' both places. Debit_Electronic is the column behind the ElectronicFundsIn property.
    ''' </summary>
    Public Class lProp

        Inherits BPHolder


        Sub New()
            ' Binds the holder to AACurrentMeterData, so its BuilderProps refer to this type.
            MyBase.New(GetType(AACurrentMeterData))
        End Sub

        Public EGM_ID As BuilderProp = New BuilderProp("EGM_ID")
        Public Cash_In As BuilderProp = New BuilderProp("Cash_In")
        Public TicketedFundsIn As BuilderProp = New BuilderProp("TicketedFundsIn")
        Public Turnover As BuilderProp = New BuilderProp("Turnover")
        Public GameAndSAPWon As BuilderProp = New BuilderProp("GameAndSAPWon")
        Public Session_ID As BuilderProp = New BuilderProp("Session_ID")
        Public Cashable As BuilderProp = New BuilderProp("Cashable")
        Public UpdateTime As BuilderProp = New BuilderProp("UpdateTime")
        Public ResetNo As BuilderProp = New BuilderProp("ResetNo")
        Public LongSession_ID As BuilderProp = New BuilderProp("LongSession_ID")
        Public TicketsOut As BuilderProp = New BuilderProp("TicketsOut")

        Public WatchGroupData_ID As BuilderProp = New BuilderProp("WatchGroupData_ID")
        Public GamesPlayed As BuilderProp = New BuilderProp("GamesPlayed")

        Public Debit_Non_Electronic As BuilderProp = New BuilderProp("Debit_Non_Electronic")
        Public Debit_Electronic As BuilderProp = New BuilderProp("Debit_Electronic")
        Public HandpayAndVoucher As BuilderProp = New BuilderProp("HandpayAndVoucher")

        Public Credit_Cash As BuilderProp = New BuilderProp("Credit_Cash")
        Public Credit_Electronic As BuilderProp = New BuilderProp("Credit_Electronic")

        Public Site_ID As BuilderProp = New BuilderProp("Site_ID")
        Public ReadTime As BuilderProp = New BuilderProp("ReadTime")

        Public FundsOut As BuilderProp = New BuilderProp("FundsOut")
        Public PrevLongSession_ID As BuilderProp = New BuilderProp("PrevLongSession_ID")
        Public PreviousUpdateTime As BuilderProp = New BuilderProp("PreviousUpdateTime")
        Public GGPks As BuilderProp = New BuilderProp("GGPks")
        Public GGPKsIn As BuilderProp = New BuilderProp("GGPKsIn")
        Public MatchedMeterData_ID As BuilderProp = New BuilderProp("MatchedMeterData_ID")
        Public WasSplit As BuilderProp = New BuilderProp("WasSplit")
        Public MatchedFundsOut_ID As BuilderProp = New BuilderProp("MatchedFundsOut_ID")
        Public MemberData_Id As BuilderProp = New BuilderProp("MemberData_Id")
        Public MemberSession_ID As BuilderProp = New BuilderProp("MemberSession_ID")
        Public DailyCount As BuilderProp = New BuilderProp("DailyCount")
        Public FundsOutHandled As BuilderProp = New BuilderProp("FundsOutHandled")

    End Class

End Class

End Namespace
