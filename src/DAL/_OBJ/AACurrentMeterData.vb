Imports NMPApp.Tickets
Imports SQLLib.ObjectBased

Namespace OBJ

    ''' <summary>
    ''' One row of meter data for one gaming machine at one moment, with its session links and its
    ''' ticket-matching state. Every column is read and written by name through the base class, so
    ''' each property's name string must match both the column and the BuilderProp of the same name
    ''' in lProp. The nested DBF class holds the queries that load these rows; lProp gives them
    ''' typed column handles.
    ''' </summary>
    Public Class AACurrentMeterData
        Inherits SQLLib.ObjectBased.BPDRObject
        Implements NMPApp.IWatchGroupData


        ''' <summary>
        ''' Shared by all instances and created on first use by the DB property, so every row uses
        ''' one query object.
        ''' </summary>
        Private Shared _dbf As DBF
        ''' <summary>
        ''' Created on first use by the Prop property and shared, so queries everywhere refer to the
        ''' same column-handle objects.
        ''' </summary>
        Private Shared _Prop As lProp


        ''' <summary>
        ''' Defaults to the real table but can be changed per instance through SetTableName. The
        ''' hand-written SQL strings in DBF name their table directly and do not read this field.
        ''' </summary>
        Private _tableName As String = "AACurrentMeterData"

        ''' <summary>
        ''' Read by IncludePKInInsert and set only by Forceinsert. It stays False unless Forceinsert
        ''' is called, so by default an insert leaves the key out of the column list.
        ''' </summary>
        Protected _insertIncludesPk As Boolean


        Protected _GGOutList As List(Of TempGlobalGaming)
        Protected _GGinList As List(Of TempGlobalGaming)
        ''' <summary>
        ''' Set by CreateTestgg from the machine lookup table and read by GMID and CreateTestgg
        ''' itself. It is a plain field, not a column, so it is never saved with the row.
        ''' </summary>
        Public EGM_Parent As EGM


        ''' <summary>
        ''' A process-wide counter held only in memory. It is not stored, so it starts again at zero
        ''' whenever the process restarts.
        ''' </summary>
        Private Shared _DailyCounter As Integer = 0


        'Increments the daily counter
        Public Shared Function GetDailyCountInc() As Integer
            ' Adds one and then returns the new value, so the first call after ResetDailyCounter
            ' returns 1.
            _DailyCounter += 1
            Return _DailyCounter
        End Function

        Public Shared Sub ResetDailyCounter()
            ' Sets the counter back to zero, so the next GetDailyCountInc call starts again at 1.
            _DailyCounter = 0
        End Sub


        ''' <summary>
        ''' Lazily built singleton of the column handles. Queries pass its BuilderProp members in
        ''' place of column-name strings.
        ''' </summary>
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp()
                End If
                Return _Prop
            End Get
        End Property


        ''' <summary>
        ''' Returns a new lProp filled from this instance through Getdict, not the shared Prop.
        ''' State bound to this row therefore does not leak into the holder every query shares.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As SQLLib.ObjectBased.BPObject.BPHolder

            Dim res As New lProp
            res.Getdict(Me)
            Return res

        End Function


        ''' <summary>
        ''' Saves only the named columns. This is the ParamArray form of SaveProps, and both go
        ''' through the same DB.SaveObject overload.
        ''' </summary>
        Public Sub SaveParamProps(ParamArray sprops() As BPObject.BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub

        Public Sub SaveProps(sprops As IEnumerable(Of BPObject.BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub

        ''' <summary>
        ''' Writes a single column through the one-property path instead of the whole object.
        ''' </summary>
        Public Sub SaveoneProperty(sprop As BPObject.BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        ''' <summary>
        ''' Saves the whole object through the shared DBF instance.
        ''' </summary>
        Public Sub SaveMe()
            DB.SaveObject(Me)
        End Sub


#Region "--prop--"


        ''' <summary>
        ''' Lazy singleton query factory. All instances share one DBF, and with it whatever
        ''' connection state the base class keeps.
        ''' </summary>
        Public Shared ReadOnly Property DB As DBF
            Get
                If _dbf Is Nothing Then
                    _dbf = New DBF()
                End If
                Return _dbf
            End Get
        End Property


        ''' <summary>
        ''' Prefers TicketedFundsIn and falls back to the raw Tickets_In meter only when the
        ''' ticketed figure is zero. For example, TicketedFundsIn 0 and Tickets_In 2000 gives 2000,
        ''' while TicketedFundsIn 1500 gives 1500 whatever Tickets_In holds.
        ''' </summary>
        Public ReadOnly Property TotalTicketsIn As Long
            Get
                Dim res As Long
                Dim temp = TicketedFundsIn
                ' Comparing a Long with Nothing in VB compares it with 0, so this branch runs for
                ' any nonzero TicketedFundsIn, negative values included.
                If temp <> Nothing Then
                    res = temp
                Else
                    res = Tickets_In
                End If
                Return res
            End Get
        End Property


        ''' <summary>
        ''' Text column that ClearTicketsdata resets to an empty string along with the other match
        ''' fields.
        ''' </summary>
        Public Property MeterOutPKs As String
            Get
                Return CStr(GetPropertyvalue("", "MeterOutPKs"))
            End Get
            Set(value As String)
                Setvalue(value, "MeterOutPKs")
            End Set
        End Property

        Public Property Tickets_In As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "Tickets_In"))
            End Get
            Set(value As Long)
                Setvalue(value, "Tickets_In")
            End Set
        End Property


        ''' <summary>
        ''' Rows with this set to True are left out of GetWithfundsout, so setting it marks a
        ''' funds-out row as dealt with.
        ''' </summary>
        Public Property FundsOutHandled As Boolean
            Get
                Return GetPropertyvalue(False, "FundsOutHandled")
            End Get
            Set(value As Boolean)
                Setvalue(value, "FundsOutHandled")
            End Set
        End Property

        Public Property DailyCount As Integer
            Get
                Return GetPropertyvalue(Nothing, "DailyCount")
            End Get
            Set(value As Integer)
                Setvalue(value, "DailyCount")
            End Set
        End Property

        ''' <summary>
        ''' Zero means the row is not yet tied to a member session. Several DBF queries select on
        ''' MemberSession_ID = 0 to find rows still to be assigned.
        ''' </summary>
        Public Overridable Property MemberSession_ID As Long
            Get
                Return GetPropertyvalue(Nothing, "MemberSession_ID")
            End Get
            Set(value As Long)
                Setvalue(value, "MemberSession_ID")
            End Set
        End Property


        Public Property MemberData_Id As Long
            Get
                Return GetPropertyvalue(Nothing, "MemberData_Id")
            End Get
            Set(value As Long)
                Setvalue(value, "MemberData_Id")
            End Set
        End Property


        ''' <summary>
        ''' Zero means no funds-out has been matched to this row yet. The funds-in searches filter
        ''' on 0, and ClearTicketsdata sets it back to 0.
        ''' </summary>
        Public Property MatchedFundsOut_ID As Long
            Get
                Return GetPropertyvalue(Nothing, "MatchedFundsOut_ID")
            End Get
            Set(value As Long)
                Setvalue(value, "MatchedFundsOut_ID")
            End Set
        End Property

        ''' <summary>
        ''' Zero means this row has not yet been matched to a funds-in meter row. The funds-out
        ''' searches filter on 0, and ClearTicketsdata resets it.
        ''' </summary>
        Public Property MatchedMeterData_ID As Long
            Get
                Return GetPropertyvalue(Nothing, "MatchedMeterData_ID")
            End Get
            Set(value As Long)
                Setvalue(value, "MatchedMeterData_ID")
            End Set
        End Property


        Public Property WasSplit As Boolean
            Get
                Return GetPropertyvalue(False, "WasSplit")
            End Get
            Set(value As Boolean)
                Setvalue(value, "WasSplit")
            End Set
        End Property


        ''' <summary>
        ''' Zero means the row is not yet in a watch group. GetUpto loads only rows still at 0.
        ''' </summary>
        Public Property WatchGroupData_ID As Long
            Get
                Return GetPropertyvalue(0, "WatchGroupData_ID")
            End Get
            Set(value As Long)
                Setvalue(value, "WatchGroupData_ID")
            End Set
        End Property

        ''' <summary>
        ''' GetTicketsOutByPKsExculdingEGM compares this against a minimum. SearchExactFundsOut
        ''' requires it to be 0, and ClearTicketsdata resets it to 0.
        ''' </summary>
        Public Property TicketsOut As Long
            Get
                Return GetPropertyvalue(0, "TicketsOut")
            End Get
            Set(value As Long)
                Setvalue(value, "TicketsOut")
            End Set
        End Property

        ''' <summary>
        ''' Non-empty once ticket-in records are linked to this row. HasGGData tests it, and
        ''' SearchExactFundsIn requires it to be empty.
        ''' </summary>
        Public Overridable Property GGPKsIn As String
            Get
                Return CStr(GetPropertyvalue("", "GGPKsIn"))
            End Get
            Set(value As String)
                Setvalue(value, "GGPKsIn")
            End Set
        End Property


        ''' <summary>
        ''' Non-empty once ticket-out records are linked. SearchExactFundsOut requires it to be
        ''' empty, and HasGGData tests it.
        ''' </summary>
        Public Property GGPks As String
            Get
                Return CStr(GetPropertyvalue("", "GGPks"))
            End Get
            Set(value As String)
                Setvalue(value, "GGPks")
            End Set
        End Property


        Public Property PreviousUpdateTime As DateTime
            Get
                Return GetPropertyvalue(Nothing, "PreviousUpdateTime")
            End Get
            Set(value As DateTime)
                Setvalue(value, "PreviousUpdateTime")
            End Set
        End Property

        Public Overridable Property Cash_In As Long Implements NMPApp.IWatchGroupData.Cash_In
            Get
                Return GetPropertyvalue(Nothing, "Cash_In")
            End Get
            Set(value As Long)
                Setvalue(value, "Cash_In")
            End Set
        End Property


        ''' <summary>
        ''' The part of Debit_Non_Electronic already explained by tickets. Several queries subtract
        ''' it from Debit_Non_Electronic to get the amount still unexplained.
        ''' </summary>
        Public Overridable Property TicketedFundsIn As Long Implements NMPApp.IWatchGroupData.TicketedFundsIn
            Get
                Return GetPropertyvalue(Nothing, "TicketedFundsIn")
            End Get
            Set(value As Long)
                Setvalue(value, "TicketedFundsIn")
            End Set
        End Property

        Public Property PrevLongSession_ID As Long
            Get
                Return GetPropertyvalue(Nothing, "PrevLongSession_ID")
            End Get
            Set(value As Long)
                Setvalue(value, "PrevLongSession_ID")
            End Set
        End Property


        ''' <summary>
        ''' Used with HandpayAndVoucher in ZSearchLastSession to pick the funds-out rows that share
        ''' one reset number.
        ''' </summary>
        Public Property ResetNo As Long
            Get
                Return GetPropertyvalue(Nothing, "ResetNo")
            End Get
            Set(value As Long)
                Setvalue(value, "ResetNo")
            End Set
        End Property


        Public Property LongSession_ID As Long
            Get
                Return GetPropertyvalue(Nothing, "LongSession_ID")
            End Get
            Set(value As Long)
                Setvalue(value, "LongSession_ID")
            End Set
        End Property


        ''' <summary>
        ''' Derived, not read from the machine: Setfundsout fills it. GetWithfundsout scans for rows
        ''' where it is above 0.
        ''' </summary>
        Public Property FundsOut As Long Implements NMPApp.IWatchGroupData.FundsOut
            Get
                Return GetPropertyvalue(Nothing, "FundsOut")
            End Get
            Set(value As Long)
                Setvalue(value, "FundsOut")
            End Set
        End Property

        Public Property Session_ID As Long
            Get
                Return GetPropertyvalue(Nothing, "Session_ID")
            End Get
            Set(value As Long)
                Setvalue(value, "Session_ID")
            End Set
        End Property

        Public Overridable Property GamesPlayed As Long Implements NMPApp.IWatchGroupData.GamesPlayed
            Get
                Return GetPropertyvalue(Nothing, "GamesPlayed")
            End Get
            Set(value As Long)
                Setvalue(value, "GamesPlayed")
            End Set
        End Property


        ''' <summary>
        ''' Newtonsoft reads the dotted name as one literal JSON key, not a nested path, so incoming
        ''' JSON must carry the whole dotted string as a key. This is the non-electronic funds-in
        ''' meter that all the ticket-in matching compares amounts against.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsIn.Debit.NonElectronic")>
        Public Overridable Property Debit_Non_Electronic As Long
            Get
                Return GetPropertyvalue(Nothing, "Debit_Non_Electronic")
            End Get
            Set(value As Long)
                Setvalue(value, "Debit_Non_Electronic")
            End Set
        End Property

        ''' <summary>
        ''' The property name differs from its column: it reads and writes the Debit_Electronic
        ''' column, which is the name lProp and the raw SQL in GetAmcFundsinByAmount use.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsIn.Debit.Electronic")>
        Public Overridable Property ElectronicFundsIn As Long Implements NMPApp.IWatchGroupData.ElectronicFundsIn
            Get
                Return GetPropertyvalue(Nothing, "Debit_Electronic")
            End Get
            Set(value As Long)
                Setvalue(value, "Debit_Electronic")
            End Set
        End Property

        ''' <summary>
        ''' The funds-out meter that ticket-out matching compares against. It is summed into
        ''' FundsOut by Setfundsout.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.HandpayAndVoucher")>
        Public Overridable Property HandpayAndVoucher As Long
            Get
                Return GetPropertyvalue(Nothing, "HandpayAndVoucher")
            End Get
            Set(value As Long)
                Setvalue(value, "HandpayAndVoucher")
            End Set
        End Property


        <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.Cash")>
        Public Overridable Property Credit_Cash As Long
            Get
                Return GetPropertyvalue(Nothing, "Credit_Cash")
            End Get
            Set(value As Long)
                Setvalue(value, "Credit_Cash")
            End Set
        End Property

        <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.FundsOut.Credit.Electronic")>
        Public Overridable Property Credit_Electronic As Long
            Get
                Return GetPropertyvalue(Nothing, "Credit_Electronic")
            End Get
            Set(value As Long)
                Setvalue(value, "Credit_Electronic")
            End Set
        End Property

        Public Overridable Property Turnover As Long Implements NMPApp.IWatchGroupData.Turnover
            Get
                Return GetPropertyvalue(Nothing, "Turnover")
            End Get
            Set(value As Long)
                Setvalue(value, "Turnover")
            End Set
        End Property
        Public Overridable Property GameAndSAPWon As Long Implements NMPApp.IWatchGroupData.GameAndSAPWon
            Get
                Return GetPropertyvalue(Nothing, "GameAndSAPWon")
            End Get
            Set(value As Long)
                Setvalue(value, "GameAndSAPWon")
            End Set
        End Property

        ''' <summary>
        ''' Compared against thresholds in the Cashable scans of DBF, both as a lower bound and as a
        ''' strict upper bound.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="protocol.Credit.Credit.Cashable")>
        Public Overridable Property Cashable As Long
            Get
                Return GetPropertyvalue(Nothing, "Cashable")
            End Get
            Set(value As Long)
                Setvalue(value, "Cashable")
            End Set
        End Property


        ''' <summary>
        ''' Left out of JSON. It travels as the text form in UpdateTimeString instead, so its text
        ''' format controls parsing.
        ''' </summary>
        <Newtonsoft.Json.JsonIgnore>
        Public Overridable Property UpdateTime As DateTime
            Get
                Return GetPropertyvalue(Nothing, "UpdateTime")
            End Get
            Set(value As DateTime)
                Setvalue(value, "UpdateTime")
            End Set
        End Property


        ''' <summary>
        ''' Left out of JSON because ReadTimeString carries it under the key ReadTime. Several DBF
        ''' queries use it to skip rows read less than a minute ago.
        ''' </summary>
        <Newtonsoft.Json.JsonIgnore>
        Public Overridable Property ReadTime As DateTime
            Get
                Return GetPropertyvalue(Nothing, "ReadTime")
            End Get
            Set(value As DateTime)
                Setvalue(value, "ReadTime")
            End Set
        End Property


        Public Overridable Property EGM_ID As Integer
            Get
                Return GetPropertyvalue(Nothing, "EGM_ID")
            End Get
            Set(value As Integer)
                Setvalue(value, "EGM_ID")
            End Set
        End Property

        Public Overridable Property Site_ID As Integer
            Get
                Return GetPropertyvalue(Nothing, "Site_ID")
            End Get
            Set(value As Integer)
                Setvalue(value, "Site_ID")
            End Set
        End Property


        ''' <summary>
        ''' Lets this instance map to a table other than the default. Queries built from the object
        ''' see the new name through GetTableName.
        ''' </summary>
        Public Sub SetTableName(tableName As String)
            _tableName = tableName
        End Sub

        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return _tableName
            End Get
        End Property

        ''' <summary>
        ''' The key column name that the base class and Prop.PrimaryKey use in every key-based
        ''' filter and sort.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "MeterData_ID"
            End Get
        End Property

        ''' <summary>
        ''' Text form of ReadTime under the JSON key ReadTime, using day, month, year, then a
        ''' 24-hour time with milliseconds.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="ReadTime")>
        Public Property ReadTimeString() As String
            Get
                Return Me.ReadTime.ToString("dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)

            End Get
            Set(ByVal Value As String)
                Dim dt As DateTime
                ' Starting value for the parse target. It is never assigned to ReadTime, because
                ' ReadTime changes only when the parse succeeds.
                dt = #1/1/1900#
                ' Exact parse with the invariant culture. Any other layout, such as a missing
                ' millisecond part, fails, and ReadTime keeps its previous value without an error.
                If DateTime.TryParseExact(Value, "dd/MM/yyyy HH:mm:ss.fff",
                                                System.Globalization.CultureInfo.InvariantCulture,
                                                System.Globalization.DateTimeStyles.None, dt) Then
                    Me.ReadTime = dt

                End If
            End Set
        End Property



        ''' <summary>
        ''' Text form of UpdateTime under the JSON key from.updatedTime. It uses the same format and
        ''' the same keep-old-value-on-failure rule as ReadTimeString.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="from.updatedTime")>
        Public Property UpdateTimeString() As String
            Get
                Return Me.UpdateTime.ToString("dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)
            End Get
            Set(ByVal Value As String)
                Dim dt As DateTime
                dt = #1/1/1900#
                If DateTime.TryParseExact(Value, "dd/MM/yyyy HH:mm:ss.fff",
                                                System.Globalization.CultureInfo.InvariantCulture,
                                                System.Globalization.DateTimeStyles.None, dt) Then
                    Me.UpdateTime = dt
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sets FundsOut to Credit_Electronic plus HandpayAndVoucher. For example, 1500 electronic
        ''' plus 2000 handpay or voucher stores 3500. Call it after those meters are loaded and
        ''' before GetWithfundsout is expected to find the row.
        ''' </summary>
        Public Sub Setfundsout()
            Dim funds As Long = 0
            Dim cashout As Long = Me.Credit_Cash
            funds += Me.Credit_Electronic
            funds += Me.HandpayAndVoucher

            Me.FundsOut = funds

        End Sub

        ''' <summary>
        ''' The base class reads this when it builds an insert, to decide whether the key column is
        ''' written explicitly.
        ''' </summary>
        Public Overrides ReadOnly Property IncludePKInInsert As Boolean
            Get
                Return _insertIncludesPk
            End Get
        End Property


        ''' <summary>
        ''' One-way switch: once called, every later insert from this instance carries its own key
        ''' value, so the key must already be set and unique.
        ''' </summary>
        Public Sub Forceinsert()

            Me._insertIncludesPk = True

        End Sub



        ''' <summary>
        ''' The parent machine's electronic id, or Nothing while EGM_Parent is unset.
        ''' </summary>
        Public ReadOnly Property GMID As String
            Get
                Dim res As String = Nothing
                If EGM_Parent IsNot Nothing Then
                    res = Me.EGM_Parent.egmElectronicId
                End If
                Return res
            End Get
        End Property


        ''' <summary>
        ''' True when either the ticket-out or the ticket-in link list is non-empty. VB string
        ''' equality treats Nothing as an empty string, so an unset column counts as no data.
        ''' </summary>
        Public ReadOnly Property HasGGData As Boolean
            Get
                Return GGPks <> "" Or GGPKsIn <> ""
            End Get
        End Property

        ''' <summary>
        ''' Returns UpdateTime unchanged here. It is Overridable so that subclasses implementing the
        ''' interface can supply a shifted time.
        ''' </summary>
        Public Overridable ReadOnly Property UpdateTimeMinus As Date
            Get
                Return UpdateTime
            End Get
        End Property

        ''' <summary>
        ''' Builds and saves a test TempGlobalGaming record that pairs this funds-in row with a
        ''' funds-out on another machine. It reports failure through serr instead of throwing.
        ''' </summary>
        Public Sub CreateTestgg(egmht As Hashtable, ByRef serr As String)
            Dim gg As New TempGlobalGaming
            ' The lookup table is keyed by machine id. When the machine is found it supplies the
            ' venue and the ticket-in machine id, and it becomes EGM_Parent for the rest of this
            ' method.
            If egmht.ContainsKey(EGM_ID) Then
                Dim egm As EGM = egmht(EGM_ID)
                gg.VenueId = egm.VenueId

                gg.TicketInGMID = egm.egmElectronicId
                Me.EGM_Parent = egm

            End If
            If Me.EGM_Parent Is Nothing Then
                serr = "cannot find EGM"
                Return
            End If
            gg.EGMIN = Me.EGM_Parent
            ' The test ticket-in is stamped one minute before this meter's update time.
            gg.TicketInDateTime = Me.UpdateTime.AddMinutes(-1)
            gg.TicketInGMID = GMID
            ' First try: the newest row at the same site, in a different session, whose
            ' HandpayAndVoucher exactly equals this row's non-electronic funds-in.
            Dim fndout = DB.ZSearchTestFundsOut(Of AACurrentMeterData)(Debit_Non_Electronic, AACurrentMeterData.Prop.HandpayAndVoucher, Session_ID, EGM_Parent.Site_ID)
            If fndout Is Nothing Then
                Dim lth As Long = Debit_Non_Electronic
                ' True only when the amount is not a whole multiple of 100. For example, 2550
                ' gives 25.5 against 25 and takes the wider search, while 2500 gives 25 against 25
                ' and skips it.
                If Math.Round((lth / 100), 2) <> Math.Floor(lth / 100) Then
                    ' Wider search: a funds-out of at most this amount within 5 minutes of
                    ' UpdateTime at the same site, in another session.
                    fndout = DB.ZSearchAllFundsOutLessthan(Of AACurrentMeterData)(EGM_Parent.Site_ID, Me.UpdateTime, Debit_Non_Electronic, 5, Session_ID)
                End If
            End If
            If fndout IsNot Nothing Then
                ' The funds-out side is filled only when its machine is in the lookup table.
                ' Otherwise the record is still saved, with only the ticket-in side set.
                If egmht.ContainsKey(fndout.EGM_ID) Then
                    fndout.EGM_Parent = egmht(fndout.EGM_ID)
                    gg.TicketOutGMID = fndout.EGM_Parent.egmElectronicId
                    gg.egmOut = fndout.EGM_Parent
                    ' Ticket-out time and recorded time are both set 30 seconds before the matched
                    ' row's update time.
                    gg.TicketOutDateTime = fndout.UpdateTime.AddSeconds(-30)
                    gg.RecordedDateTime = fndout.UpdateTime.AddSeconds(-30)
                    gg.TicketOutAmount = fndout.FundsOut
                End If
                ' Marked as a test command and flagged for insert before saving, so SaveMe writes
                ' a new row.
                gg.Cmd = Commands.TestWatchFail
                gg.SetShouldInsert(True)

                gg.SaveMe()
            Else
                ' No candidate in either search: nothing is saved, and the caller gets this
                ' message in serr.
                serr = "cannot find Matched funds out"

            End If


        End Sub


        ''' <summary>
        ''' Total funds-in is non-electronic plus electronic. For example, 3000 plus 1200 gives
        ''' 4200.
        ''' </summary>
        Public ReadOnly Property TotalFundsIn As Long
            Get
                Return Debit_Non_Electronic + ElectronicFundsIn
            End Get
        End Property


        ''' <summary>
        ''' Always returns 0, and a value assigned to it is discarded.
        ''' </summary>
        Public Property WinsMeter As Long Implements NMPApp.IWatchGroupData.WinsMeter
            Get
                Return 0
            End Get
            Set(value As Long)

            End Set
        End Property


#End Region


        ''' <summary>
        ''' Query factory for meter rows. Most methods are generic over t, which must derive from
        ''' AACurrentMeterData and have a parameterless constructor, so subclasses can be loaded
        ''' through the same filters. Each method builds a select query, adds conditions, and
        ''' returns the rows from GetDictFromQuery. Callers that read Values(0) depend on the
        ''' dictionary keeping the order the query sorted by.
        ''' </summary>
        Public Class DBF
            Inherits DAL.Serv.AMDBFGen(Of AACurrentMeterData)


            ''' <summary>
            ''' Used only by GetDataByLongsession to choose whether rows whose Session_ID equals the
            ''' long session id are kept.
            ''' </summary>
            Public Enum IncludeCurrent
                [Include] = 1
                DoNotInclude = 2
            End Enum


            ''' <summary>
            ''' Loads the given keys whose TicketsOut is strictly greater than minticketout. The
            ''' machine exclusion applies only when egmidexclude is above 0, so 0 or a negative id
            ''' excludes nothing.
            ''' </summary>
            Function GetTicketsOutByPKsExculdingEGM(Of t As {New, AACurrentMeterData})(lstpk As IEnumerable(Of Long), egmidexclude As Integer, minticketout As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                If egmidexclude > 0 Then
                    q.WhereNotEqual(AACurrentMeterData.Prop.EGM_ID, egmidexclude)
                End If
                q.Wherein(AACurrentMeterData.Prop.PrimaryKey, lstpk)
                q.WhereGreaterThan(AACurrentMeterData.Prop.TicketsOut, minticketout)

                Return q.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' Other rows in the same session, not the current one, that already have ticket-in
            ''' links and a positive ticketed funds-in.
            ''' </summary>
            Function GetTicketsBySession(Of t As {New, AACurrentMeterData})(sessionId As Integer, currentamcpk As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(AACurrentMeterData.Prop.Session_ID, sessionId)
                q.WhereNotEqual(AACurrentMeterData.Prop.PrimaryKey, currentamcpk)
                q.WhereNotEqual(AACurrentMeterData.Prop.GGPKsIn, "")
                q.WhereGreaterThan(AACurrentMeterData.Prop.TicketedFundsIn, 0)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' Resets every ticket-match field on the listed keys in one UPDATE. The rows then pass
            ''' the MatchedFundsOut_ID = 0, MatchedMeterData_ID = 0 and TicketedFundsIn = 0 filters
            ''' of the search methods again. GGPks, GGPKsIn and FundsOutHandled are not touched, so
            ''' searches that need those empty or unset still skip these rows.
            ''' </summary>
            Public Sub ClearTicketsdata(lst As List(Of Long))
                Dim u As BPObject.Updatequery = BPObject.BPQuery.GetNewUpdatequery(Of AACurrentMeterData)()
                u.Update(AACurrentMeterData.Prop.MatchedMeterData_ID, 0)
                u.Update(AACurrentMeterData.Prop.MatchedFundsOut_ID, 0)
                u.Update(AACurrentMeterData.Prop.MeterOutPKs, "")
                u.Update(AACurrentMeterData.Prop.TicketedFundsIn, 0)
                u.Update(AACurrentMeterData.Prop.TicketsOut, 0)
                u.Wherein(AACurrentMeterData.Prop.PrimaryKey, lst)

                Me.ExecuteQuery(u.GetMe)
                u = Nothing

            End Sub


            ''' <summary>
            ''' Finds the AMC that its GSAPWon is >= gsapwon and within
            '''    5 minutes of Updatetime
            ''' </summary>
            ''' <typeparam name="t"></typeparam>
            ''' <param name="LstEgmid"></param>
            ''' <param name="gsapwon"></param>
            ''' <param name="updateTime"></param>
            ''' <returns></returns>
            ''' <remarks>
            ''' Returns the one with the exact gameandsapwon if found,
            '''   if not the one closest in time
            '''</remarks>
            Function FindEGMsForGamesandSAPWONAmount(Of t As {New, AACurrentMeterData})(LstEgmid As List(Of Integer), gsapwon As Long, updateTime As Date) As t

                ' Candidates are rows on the listed machines whose GameAndSAPWon is at least the
                ' target, updated within 5 minutes either side of updateTime, newest key first.
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.GameAndSAPWon, gsapwon)
                q.WhereLessorEqual(Prop.UpdateTime, updateTime.AddMinutes(5))
                q.WhereGreaterOrEqual(Prop.UpdateTime, updateTime.AddMinutes(-5))
                q.OrderDescending(Prop.PrimaryKey)
                q.Wherein(Prop.EGM_ID, LstEgmid)


                Dim res As t
                Dim ht = q.GetDictFromQuery(Of t)(srv)

                ' The first pass returns an exact amount match at once. Because of the key order,
                ' that is the newest exact match.
                For Each tm As AACurrentMeterData In ht.Values
                    If tm.GameAndSAPWon = gsapwon Then
                        Return tm
                    End If
                Next
                ' With no exact match, return the candidate nearest in time. Strict less-than
                ' keeps the earlier one on a tie, so the newer key wins. For example, with rows at
                ' +1 and −3 minutes, the +1 row is returned. With no candidates at all, the result
                ' is Nothing.
                Dim tspn As TimeSpan
                Dim tstmin As Double = Double.MaxValue
                Dim resnear As t
                For Each tm As t In ht.Values
                    tspn = tm.UpdateTime.Subtract(updateTime)
                    Dim tmsmin = Math.Abs(tspn.TotalMinutes)
                    If tmsmin < tstmin Then
                        tstmin = tmsmin
                        resnear = tm
                    End If
                Next

                Return resnear
            End Function


            ''' <summary>
            ''' Finds rows on one machine, updated no earlier than ts before the ticket time, whose
            ''' non-electronic funds-in not yet explained by tickets equals the ticket total
            ''' exactly. There is no upper time bound.
            ''' </summary>
            Public Function SearchExactUnallocated(Of t As {New, AACurrentMeterData})(egmid As Integer,
                                                                                      TicketInDateTime As Date,
                                                                                      TicketAmountTotal As Long,
                                                                                      ts As TimeSpan) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                ' CInt rounds half to even, so a 90-second span becomes 2 minutes and a 150-second
                ' span also becomes 2.
                Dim timeinminutes As Integer = CInt(ts.TotalMinutes)
                q.WhereGreaterOrEqual(Prop.UpdateTime, TicketInDateTime.AddMinutes(-timeinminutes))
                ' Raw condition on the unexplained remainder. For example, Debit_Non_Electronic
                ' 5000 with TicketedFundsIn 2000 leaves 3000, which matches a 3000 ticket. Only a
                ' numeric value is concatenated into the text.
                q.Where("([" & Prop.Debit_Non_Electronic.PropName & "] - [" & Prop.TicketedFundsIn.PropName & "] = " & TicketAmountTotal.ToString() & ")")
                q.OrderDescending(Prop.PrimaryKey, -1)

                q.Where(Prop.EGM_ID, egmid)

                Return q.GetDictFromQuery(Of t)(srv)


            End Function

            ''' <summary>
            ''' Returns rows whose unexplained funds-in is not a multiple of 500.
            ''' </summary>
            Public Function GetHasModulusFivehundred(Of t As {New, AACurrentMeterData})(lastchecktime As Date, bgetall As Boolean) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)


                ' For example, 2750 minus 0 leaves a remainder of 250 and is kept, while 3000
                ' leaves 0 and is not. In SQL Server the remainder takes the sign of the left
                ' operand, so a negative difference is never above 0 and is left out.
                q.Where("([" & Prop.Debit_Non_Electronic.PropName & "] - [" & Prop.TicketedFundsIn.PropName & "]) % 500 > 0")
                ' With bgetall False, only rows read at or before lastchecktime are returned. With
                ' True the time filter is dropped.
                If bgetall = False Then
                    q.WhereLessorEqual(Prop.ReadTime, lastchecktime)
                End If
                Return q.GetDictFromQuery(Of t)(srv)


            End Function


            ''' <summary>
            ''' Loads the listed keys in ascending key order. GetReloadFromList builds the same
            ''' query.
            ''' </summary>
            Public Function GetByPks(Of t As {New, AACurrentMeterData})(lst As List(Of Long)) As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Wherein(Prop.PrimaryKey, lst)
                q.OrderAscending(Prop.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' Hand-written SQL against a fixed database and table name, so SetTableName does not
            ''' affect it. It returns one row holding the summed TicketsOut, or no rows when the
            ''' member session has no meter data.
            ''' </summary>
            Public Function GetMembersessionTotalTicketsOut(membersessionid As Long) As DataTable


                Dim q As String


                q = "      Select "
                q &= "  sum(" & Prop.TicketsOut.PropName & ") As TicketsOut"
                ' The three-part name fixes the database as well as the table, so this query does
                ' not follow the connection's default database.
                q &= "  From [ValraNia].[dbo].[AACurrentMeterData]"
                q &= "  Where [MemberSession_ID] = " & membersessionid.ToString()
                q &= "  group by [MemberSession_ID]"
                Return Serv.BPService.Inst.GetDataTableFromsql(q)


            End Function


            ''' <summary>
            ''' Per row, the ticket figure is TicketedFundsIn, or Tickets_In when that is 0, as
            ''' TotalTicketsIn does. Cash is non-electronic funds-in minus that figure. Both are
            ''' summed per member session.
            ''' </summary>
            Public Function GetMembersessionTotalTickets(membersessionid As Long) As DataTable


                Dim q As String


                q = "      Select "
                q &= "sum("
                q &= "  [" & Prop.Debit_Non_Electronic.PropName & "] "
                ' For example, a row with 5000 non-electronic, TicketedFundsIn 0 and Tickets_In
                ' 2000 adds 3000 to Cash_In and 2000 to TicketedFundsIn.
                q &= " - IIf([TicketedFundsIn] = 0, [Tickets_In], [TicketedFundsIn])"
                q &= ")"
                q &= " As Cash_In"
                q &= "  ,sum(iif([TicketedFundsIn]= 0,[Tickets_In],[TicketedFundsIn])) As TicketedFundsIn"
                q &= "  ,[MemberSession_ID]"
                q &= "  From [ValraNia].[dbo].[AACurrentMeterData]"
                q &= "  Where [MemberSession_ID] = " & membersessionid.ToString()
                q &= "  group by [MemberSession_ID]"
                Return Serv.BPService.Inst.GetDataTableFromsql(q)


            End Function

            ''' <summary>
            ''' The single row with the latest ReadTime, or Nothing when the table is empty.
            ''' </summary>
            Function Getlast(Of t As {New, AACurrentMeterData})() As t
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.TOP = 1
                q.OrderDescending(Prop.ReadTime)
                Dim htAMS = q.GetDictFromQuery(Of t)(srv)
                Dim res As t
                If htAMS.Count > 0 Then
                    res = htAMS.Values(0)
                End If
                Return res

            End Function
            ''' <summary>
            ''' Moves every row of the table from the old long session id to the new one in one
            ''' statement, whatever machine or date the rows have.
            ''' </summary>
            Public Sub UpdateLongSessionIds(newlongwsessionid As Long, OldLongsesionid As Long)
                Dim t As New AACurrentMeterData()

                Dim q = "Update AACurrentMeterData  " _
                    & "Set LongSession_ID = " & newlongwsessionid.ToString() _
                    & " Where LongSession_ID = " & OldLongsesionid.ToString()


                Serv.BPService.Inst.Executesql(q)

            End Sub

            ''' <summary>
            ''' Looks at the same site for unmatched funds-in whose Debit_Electronic text ends with
            ''' the given digits and is at least this row's non-electronic funds-in.
            ''' </summary>
            Public Function GetAmcFundsinByAmount(Of t As {New, AACurrentMeterData})(amc As AACurrentMeterData, last3digs As String) As Dictionary(Of Object, t)
                Dim lgth As Integer = last3digs.Length

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.Site_ID, amc.Site_ID)
                q.WhereGreaterOrEqual(Prop.UpdateTime, amc.UpdateTime.AddMinutes(-30))
                q.WhereLessorEqual(Prop.UpdateTime, amc.UpdateTime.AddSeconds(90))
                q.Where(Prop.MatchedFundsOut_ID, 0)
                ' The suffix length comes from the digit string, so "50" compares the last two
                ' characters. For example, "250" matches a Debit_Electronic of 12250. Single
                ' quotes in the digits are doubled to keep the literal closed.
                Dim sql = "("
                sql &= "Right(CAST(Debit_Electronic As VARCHAR(12)), " & lgth.ToString() & ")"
                sql &= " = "
                sql &= "'" & last3digs.Replace("'", "''") & "'"

                sql &= " And  [Debit_Electronic] >="
                sql &= amc.Debit_Non_Electronic.ToString()
                sql &= ")"


                q.Where(sql)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Same site and unmatched funds-out rows, updated from 30 minutes before to 90 seconds
            ''' after this row, where either HandpayAndVoucher or Credit_Electronic ends with the
            ''' given digits and does not exceed this row's non-electronic funds-in.
            ''' </summary>
            Public Function GetAmcFundsoutByAmount(Of t As {New, AACurrentMeterData})(amc As AACurrentMeterData, last3digs As String) As Dictionary(Of Object, t)
                Dim lgth As Integer = last3digs.Length

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.Site_ID, amc.Site_ID)
                q.WhereGreaterOrEqual(Prop.UpdateTime, amc.UpdateTime.AddMinutes(-30))
                q.WhereLessorEqual(Prop.UpdateTime, amc.UpdateTime.AddSeconds(90))
                q.Where(Prop.MatchedMeterData_ID, 0)
                ' The two suffix tests are joined with OR inside one outer pair of parentheses, so
                ' they stay grouped against the other AND conditions of the query. For example,
                ' digits "500" with funds-in 2500 accept a 1500 voucher but not a 3500 one.
                Dim sql = "("
                sql &= "("
                sql &= "Right(CAST(HandpayAndVoucher As VARCHAR(12)), " & lgth.ToString() & ")"
                sql &= " = "
                sql &= "'" & last3digs.Replace("'", "''") & "'"

                sql &= " And  [HandpayAndVoucher] <="
                sql &= amc.Debit_Non_Electronic.ToString()
                sql &= ")"
                sql &= " Or "
                sql &= "("
                sql &= "Right(CAST(Credit_Electronic As VARCHAR(12)), " & lgth.ToString() & ")"
                sql &= " = "
                sql &= "'" & last3digs.Replace("'", "''") & "'"

                sql &= " And  [Credit_Electronic] <="
                sql &= amc.Debit_Non_Electronic.ToString()
                sql &= ")"
                sql &= ")"

                q.Where(sql)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function
            ''' <summary>
            ''' Same query as GetByPks, used to reload rows that are already in memory.
            ''' </summary>
            Function GetReloadFromList(Of t As {New, AACurrentMeterData})(lst As List(Of Long)) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Wherein(Prop.PrimaryKey, lst)
                q.OrderAscending(Prop.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' Rows on one machine and in one session that are not yet assigned a member session,
            ''' are older than the current row by key, and are newer than lastupdattime, oldest
            ''' first.
            ''' </summary>
            Function GetBetweenatEgmWhereSessionid(Of t As {New, AACurrentMeterData})(egmid As Integer, sessionid As Long, lastupdattime As Date, currentmeterid As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.EGM_ID, egmid)
                q.Where(Prop.MemberSession_ID, 0)
                q.Where(Prop.Session_ID, sessionid)


                ' The value 1/1/1900 means no lower time bound, so the filter is added only for a
                ' real time.
                If lastupdattime <> #1/1/1900# Then
                    q.WhereGreaterThan(Prop.UpdateTime, lastupdattime)
                End If
                q.WhereLessThan(Prop.PrimaryKey, currentmeterid)


                q.OrderAscending(Prop.UpdateTime)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' Same as GetBetweenatEgmWhereSessionid without the session condition, so it covers
            ''' every unassigned row before the current key on the machine.
            ''' </summary>
            Function GetBetweenatEgmWhereMsIdisZero(Of t As {New, AACurrentMeterData})(egmid As Integer, lastupdattime As Date, currentmeterid As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.EGM_ID, egmid)
                q.Where(Prop.MemberSession_ID, 0)
                If lastupdattime <> #1/1/1900# Then
                    q.WhereGreaterThan(Prop.UpdateTime, lastupdattime)
                End If
                q.WhereLessThan(Prop.PrimaryKey, currentmeterid)

                q.OrderAscending(Prop.UpdateTime)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function




            ''' <summary>
            ''' Rows in any of the listed sessions whose Cashable is strictly below the threshold,
            ''' in key order.
            ''' </summary>
            Public Function GetFromsessionsCashableBelow(Of t As {New, AACurrentMeterData})(Minthreshold As Long,
                                                                        lstsession As List(Of Long)) As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessThan(Prop.Cashable, Minthreshold)
                q.OrderAscending(Prop.PrimaryKey)
                q.Wherein(Prop.Session_ID, lstsession)
                Return q.GetDictFromQuery(Of t)(srv)


            End Function

            ''' <summary>
            ''' Rows of one session after updatetime whose Cashable is above 0 and below the
            ''' threshold, in time order. A zero Cashable is left out.
            ''' </summary>
            Public Function GetInSessionCashableUnderOverzero(Of t As {New, AACurrentMeterData})(
                                                                              updatetime As Date,
                                                                              sessionid As Long,
                                                                              Minthreshold As Long) As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)

                q.WhereGreaterThan(Prop.UpdateTime, updatetime)
                q.Where(Prop.Session_ID, sessionid)
                q.WhereLessThan(Prop.Cashable, Minthreshold)
                q.WhereGreaterThan(Prop.Cashable, 0)
                q.OrderAscending(Prop.UpdateTime)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function


            ''' <summary>
            ''' Incremental scan: callers pass the highest key already handled as lastpk, so each
            ''' call returns only newer rows with Cashable at or above the threshold.
            ''' </summary>
            Public Function GetWithCashable(Of t As {New, AACurrentMeterData})(
                                                                               ByVal lastpk As Long,
                                                                               ByVal Minthreshold As Long, Optional firstegmpk As Integer = -1, Optional lastEgmpk As Integer = -1) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)

                ' Strictly greater than, so the row at lastpk itself is not returned again.
                q.WhereGreaterThan(Prop.PrimaryKey, lastpk)
                q.WhereGreaterOrEqual(Prop.Cashable, Minthreshold)
                q.OrderAscending(Prop.PrimaryKey)
                ' Optional machine range. −1 leaves that end open, and both bounds are inclusive.
                If firstegmpk > -1 Then
                    q.WhereGreaterOrEqual(Prop.EGM_ID, firstegmpk)
                End If
                If lastEgmpk > -1 Then
                    q.WhereLessorEqual(Prop.EGM_ID, lastEgmpk)
                End If
                Return q.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' Same incremental scan as GetWithCashable, with GameAndSAPWon as the thresholded
            ''' column.
            ''' </summary>
            Public Function GetWithGSAPWon(Of t As {New, AACurrentMeterData})(
                                                                  ByVal lastpk As Long,
                                                                  ByVal Minthreshold As Long, Optional firstegmpk As Integer = -1, Optional lastEgmpk As Integer = -1) As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)

                q.WhereGreaterThan(Prop.PrimaryKey, lastpk)
                q.WhereGreaterOrEqual(Prop.GameAndSAPWon, Minthreshold)
                q.OrderAscending(Prop.PrimaryKey)
                If firstegmpk > -1 Then
                    q.WhereGreaterOrEqual(Prop.EGM_ID, firstegmpk)
                End If
                If lastEgmpk > -1 Then
                    q.WhereLessorEqual(Prop.EGM_ID, lastEgmpk)
                End If
                Return q.GetDictFromQuery(Of t)(srv)
            End Function


            ''' <summary>
            ''' Incremental scan of rows with positive FundsOut that are not yet marked handled.
            ''' FundsOut is filled by Setfundsout.
            ''' </summary>
            Public Function GetWithfundsout(Of t As {New, AACurrentMeterData})(
                                                              ByVal lastpk As Long, Optional firstegmpk As Integer = -1, Optional lastEgmpk As Integer = -1) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)

                q.WhereGreaterThan(Prop.PrimaryKey, lastpk)
                q.WhereGreaterThan(Prop.FundsOut, 0)
                q.OrderAscending(Prop.PrimaryKey)
                If firstegmpk > -1 Then
                    q.WhereGreaterOrEqual(Prop.EGM_ID, firstegmpk)
                End If
                If lastEgmpk > -1 Then
                    q.WhereLessorEqual(Prop.EGM_ID, lastEgmpk)
                End If
                ' Excludes rows flagged True, so setting FundsOutHandled keeps a row out of later
                ' scans.
                q.WhereNotEqual(Prop.FundsOutHandled, True)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function


            ''' <summary>
            ''' Returns the MemberSession_ID of the highest Pk that is less than or equal to the provided
            '''   pk and has an Egm id = egmid
            ''' </summary>
            ''' <param name="pk"></param>
            ''' <param name="egmid"></param>
            ''' <returns></returns>
            Function GetLastmeterdateMemsessionID(pk As Long, egmid As Short) As Long
                ' Newest row by key at or below pk on the machine. Only its member session id is
                ' used.
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of AACurrentMeterData)
                q.TOP = 1
                q.Where(Prop.EGM_ID, egmid)
                q.WhereLessorEqual(Prop.PrimaryKey, pk)
                q.OrderDescending(Prop.PrimaryKey)

                Dim htms = q.GetDictFromQuery(Of AACurrentMeterData)(srv)
                Dim res As Long
                If htms.Count > 0 Then
                    res = htms.Values(0).MemberSession_ID
                Else
                    ' Assigning Nothing to a Long stores 0, so a caller gets 0 both when no row
                    ' exists and when the row has no member session.
                    res = Nothing
                End If
                Return res

            End Function
            ''' <summary>
            ''' Rows on the listed machines updated from dtstart to dtend that still have no member
            ''' session, grouped by machine, then by key.
            ''' </summary>
            Public Function GetByDatesWithNoMemberdata(Of t As {New, AACurrentMeterData})(ByVal dtstart As DateTime,
                                                                      ByVal dtend As DateTime,
                                                                        ByVal lstegm As List(Of Integer)) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dtstart)
                q.WhereLessorEqual(Prop.UpdateTime, dtend)
                q.Where(Prop.MemberSession_ID, 0)
                q.Wherein(Prop.EGM_ID, lstegm)
                q.OrderAscending(Prop.EGM_ID)
                q.OrderAscending(Prop.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Every row, sorted by long session, session, then key. The overload with a key
            ''' argument returns a single row.
            ''' </summary>
            Public Function GetByPk(Of t As {New, AACurrentMeterData})() As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.OrderAscending(Prop.LongSession_ID)

                q.OrderAscending(Prop.Session_ID)
                q.OrderAscending(Prop.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)


            End Function

            ''' <summary>
            ''' Rows with UpdateTime inside the inclusive range from dtstart to dtend, in key order.
            ''' </summary>
            Public Function ZGetByDates(Of t As {New, AACurrentMeterData})(ByVal dtstart As DateTime,
                                                                          ByVal dtend As DateTime) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dtstart)
                q.WhereLessorEqual(Prop.UpdateTime, dtend)
                q.OrderAscending(Prop.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' All rows belonging to any of the listed member sessions, with no ordering.
            ''' </summary>
            Public Function ByMembersessionidlist(Of t As {New, AACurrentMeterData})(lstmsids As List(Of Long)) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Wherein(Prop.MemberSession_ID, lstmsids)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function
            ''' <summary>
            ''' All rows of one member session, with no ordering.
            ''' </summary>
            Public Function ByMembersession(Of t As {New, AACurrentMeterData})(mebersesionid As Long, Optional bwastoday As Boolean = True) As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.MemberSession_ID, mebersesionid)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Rows updated before dtupto that are not yet in a watch group.
            ''' </summary>
            Public Function GetUpto(Of t As {New, AACurrentMeterData})(
                                                                    ByVal dtupto As DateTime) As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessThan(Prop.UpdateTime, dtupto)
                q.Where(Prop.WatchGroupData_ID, 0)

                Return q.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' A single row by key, or Nothing when the key does not exist.
            ''' </summary>
            Public Function GetByPk(Of t As {New, AACurrentMeterData})(pk As Long) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.PrimaryKey, pk)
                q.OrderAscending(Prop.UpdateTime)
                Dim htms = q.GetDictFromQuery(Of t)(srv)
                If htms.Count > 0 Then
                    Return htms.Values(0)
                Else
                    Return Nothing
                End If

            End Function


            ''' <summary>
            ''' One session's rows in update-time order.
            ''' </summary>
            Public Function GetbySession(Of t As {New, AACurrentMeterData})(sessionpk As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.Session_ID, sessionpk)
                q.OrderAscending(Prop.UpdateTime)

                Return q.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' Rows of all listed sessions, interleaved by update time rather than grouped by
            ''' session.
            ''' </summary>
            Public Function GetbySessions(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Wherein(Prop.Session_ID, sessionidlst)
                q.OrderAscending(Prop.UpdateTime)

                Return q.GetDictFromQuery(Of t)(srv)

            End Function
            ''' <summary>
            ''' Rows of all listed long sessions in update-time order. GetDatabylongSesslist without
            ''' a time limit builds the same query.
            ''' </summary>
            Public Function GetbylongSessions(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Wherein(Prop.LongSession_ID, sessionidlst)
                q.OrderAscending(Prop.UpdateTime)

                Return q.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' Finds an unmatched funds-in at a site within timeinminutes either side of dt whose
            ''' non-electronic amount is at least the target. Candidates are newest first.
            ''' </summary>
            Public Function ZSearchAllTestFundsInGreaterthan(Of t As {New, AACurrentMeterData})(siteid As Integer, dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
                q.WhereLessorEqual(Prop.UpdateTime, dt.AddMinutes(timeinminutes))
                q.WhereGreaterOrEqual(Prop.Debit_Non_Electronic, amount)
                q.Where(Prop.Site_ID, siteid)
                q.Where(Prop.MatchedFundsOut_ID, 0)
                q.OrderDescending(Prop.PrimaryKey)

                Dim dct = q.GetDictFromQuery(Of t)(srv)

                ' An exact amount match is returned first, and the newest one is taken.
                For Each meter As t In dct.Values
                    If meter.Debit_Non_Electronic = amount Then
                        Return meter
                    End If
                Next
                ' Otherwise the first candidate that passes ComparelastPart with 3 is returned,
                ' but only when the amount's text does not end in "00". For example, 2500 only
                ' ever matches exactly, while 2550 can take the fallback.
                For Each meter As t In dct.Values
                    If meter.Debit_Non_Electronic.ToString().ComparelastPart(amount.ToString(), 3) = True Then
                        If amount.ToString().EndsWith("00") = False Then
                            Return meter
                        End If
                    End If
                Next
                Return Nothing

            End Function


            ''' <summary>
            ''' Finds a funds-out at the site, in a session other than currentsessionid, within
            ''' timeinminutes either side of dt, with HandpayAndVoucher above 0 and at most the
            ''' amount, and not yet matched to a funds-in.
            ''' </summary>
            Public Function ZSearchAllFundsOutLessthan(Of t As {New, AACurrentMeterData})(siteid As Integer, dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
                q.WhereLessorEqual(Prop.UpdateTime, dt.AddMinutes(timeinminutes))
                q.WhereGreaterThan(Prop.HandpayAndVoucher, 0)
                q.WhereLessorEqual(Prop.HandpayAndVoucher, amount)
                q.Where(Prop.Site_ID, siteid)
                q.WhereNotEqual(Prop.Session_ID, currentsessionid)
                q.OrderDescending(Prop.PrimaryKey)
                q.Where(Prop.MatchedMeterData_ID, 0)
                Dim dct = q.GetDictFromQuery(Of t)(srv)

                ' Exact amount first, newest first. After that the same ComparelastPart fallback
                ' applies, and it is skipped for amounts ending in "00".
                For Each meter As t In dct.Values
                    If meter.HandpayAndVoucher = amount Then
                        Return meter
                    End If
                Next
                For Each meter As t In dct.Values
                    If meter.HandpayAndVoucher.ToString().ComparelastPart(amount.ToString(), 3) = True Then
                        If amount.ToString().EndsWith("00") = False Then
                            Return meter
                        End If
                    End If
                Next
                Return Nothing

            End Function


            ''' <summary>
            ''' Newest row at the site, outside the current session, whose chosen column bp equals
            ''' amount exactly. CreateTestgg passes HandpayAndVoucher here.
            ''' </summary>
            Public Function ZSearchTestFundsOut(Of t As {New, AACurrentMeterData})(amount As Double, bp As BPObject.BuilderProp, currentsessionid As Long, siteid As Long) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.Site_ID, siteid)
                q.Where(bp, amount)
                q.WhereNotEqual(Prop.Session_ID, currentsessionid)
                q.OrderDescending(Prop.PrimaryKey)
                Dim Amcids = q.GetDictFromQuery(Of t)(srv)
                If Amcids.Count > 0 Then
                    Return Amcids.Values(0)
                Else
                    Return Nothing
                End If

            End Function

            ''' <summary>
            ''' One long session's rows in update-time order.
            ''' </summary>
            Public Function GetBylongsess(Of t As {New, AACurrentMeterData})(longsessionid As Long) As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Where(Prop.LongSession_ID, longsessionid)
                q.OrderAscending(Prop.UpdateTime)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' Funds-out on one machine within mins either side of dt, with HandpayAndVoucher
            ''' strictly above tickamount. Rows read in the last minute are left out.
            ''' </summary>
            Public Function GetFundsOutByEgmAndTime(Of t As {New, AACurrentMeterData})(egm As EGM, dt As DateTime, mins As Integer, tickamount As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                ' Compares against local Now, so ReadTime must be stored in local time for this
                ' one-minute delay to mean one minute.
                q.WhereLessorEqual(Prop.ReadTime, Now.AddMinutes(-1))
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-mins))
                q.WhereLessorEqual(Prop.UpdateTime, dt.AddMinutes(mins))
                q.Where(Prop.EGM_ID, egm.PrimaryKey)
                q.WhereGreaterThan(Prop.HandpayAndVoucher, tickamount)
                q.OrderDescending(Prop.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function
            ''' <summary>
            ''' Funds-in on one machine updated no earlier than ts before the ticket time, with
            ''' non-electronic funds-in strictly above the ticket amount, and read at least 60
            ''' seconds ago.
            ''' </summary>
            Public Function GetFundsInAtegm(Of t As {New, AACurrentMeterData})(egmid As Integer, TicketInDateTime As Date, ts As TimeSpan, ticketamount As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessorEqual(Prop.ReadTime, Now.AddSeconds(-60))
                q.WhereGreaterOrEqual(Prop.UpdateTime, TicketInDateTime.AddSeconds(CInt(-ts.TotalSeconds)))
                q.OrderDescending(Prop.PrimaryKey)
                q.WhereGreaterThan(Prop.Debit_Non_Electronic, ticketamount)
                q.Where(Prop.EGM_ID, egmid)
                Return q.GetDictFromQuery(Of t)(srv)


            End Function

            ''' <summary>
            ''' Rows on the ticket's own machine updated no earlier than ts before the ticket time.
            ''' The direction decides which machine, time and amount column apply. An empty
            ''' dictionary is returned, rather than Nothing, for an unsupported direction, a missing
            ''' ticket, machine or time.
            ''' </summary>
            Public Function GetallatSameegm(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, ts As TimeSpan, Optional DataType As TicketDataType = TicketDataType.TicketOut) As Dictionary(Of Object, t)
                ' Only TicketOut and TicketIn are handled. Any other value returns no rows.
                If Not DataType = TicketDataType.TicketOut And Not DataType = TicketDataType.TicketIn Then
                    Return New Dictionary(Of Object, t)
                End If
                If gg Is Nothing Then
                    Return New Dictionary(Of Object, t)

                End If
                Dim egm As EGM
                If DataType = TicketDataType.TicketOut Then
                    egm = gg.egmOut
                Else
                    egm = gg.EGMIN
                End If
                If egm Is Nothing Then
                    Return New Dictionary(Of Object, t)

                End If

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                Dim dt As Date?
                Dim tamnt As BPObject.BuilderProp

                ' Ticket-out uses the out machine, the out time and HandpayAndVoucher. Ticket-in
                ' uses the in machine, the in time and Debit_Non_Electronic.
                If DataType = TicketDataType.TicketOut Then
                    dt = gg.TicketOutDateTime
                    tamnt = Prop.HandpayAndVoucher
                    egm = gg.egmOut
                Else
                    dt = gg.TicketInDateTime
                    tamnt = Prop.Debit_Non_Electronic
                    egm = gg.EGMIN
                End If
                If egm Is Nothing Then
                    Return New Dictionary(Of Object, t)
                ElseIf Not dt.HasValue Then
                    Return New Dictionary(Of Object, t)
                End If
                ' Rows read in the last 60 seconds are skipped, and only rows with a positive
                ' amount in the chosen column are kept.
                q.WhereLessorEqual(Prop.ReadTime, Now.AddSeconds(-60))
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.Value.AddSeconds(CInt(-ts.TotalSeconds)))
                q.OrderDescending(Prop.PrimaryKey)
                q.WhereGreaterThan(tamnt, 0)


                q.Where(Prop.EGM_ID, egm.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Same remainder test as SearchExactUnallocated, but the look-back is given directly
            ''' in whole minutes, so no rounding applies.
            ''' </summary>
            Public Function SearchExactUnallocatedFundsIn(Of t As {New, AACurrentMeterData})(egmid As Integer,
                                                                                      TicketInDateTime As Date,
                                                                                      TicketAmount As Long,
                                                                                      totalMinutesBack As Integer) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, TicketInDateTime.AddMinutes(-totalMinutesBack))
                q.Where("(" & Prop.Debit_Non_Electronic.PropNamewithBrackets & "-" & Prop.TicketedFundsIn.PropNamewithBrackets & " = " & TicketAmount & ")")
                q.OrderDescending(Prop.PrimaryKey)

                q.Where(Prop.EGM_ID, egmid)


                Return q.GetDictFromQuery(Of t)(srv)


            End Function

            ''' <summary>
            ''' Unallocated funds-in on one machine whose unexplained remainder equals the ticket
            ''' amount. Only rows with no ticket-in links and zero ticketed funds-in qualify.
            ''' </summary>
            Public Function SearchExactFundsIn(Of t As {New, AACurrentMeterData})(egmid As Integer,
                                                                                      TicketInDateTime As Date,
                                                                                      TicketAmount As Long,
                                                                                      ts As TimeSpan) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                Dim timeinminutes As Integer = CInt(ts.TotalMinutes)
                ' Amounts that are not multiples of 5000 get 50 more minutes of look-back. For
                ' example, a 10-minute span with 7500 searches 60 minutes back, while with 10000
                ' it searches only 10.
                If TicketAmount Mod 5000 <> 0 Then
                    timeinminutes = timeinminutes + 50

                End If
                q.WhereGreaterOrEqual(Prop.UpdateTime, TicketInDateTime.AddMinutes(-timeinminutes))
                q.Where("(" & Prop.Debit_Non_Electronic.PropNamewithBrackets & "-" & Prop.TicketedFundsIn.PropNamewithBrackets & " = " & TicketAmount & ")")
                q.OrderDescending(Prop.PrimaryKey)

                q.Where(Prop.EGM_ID, egmid)
                q.Where(Prop.GGPKsIn, "")
                q.Where(Prop.TicketedFundsIn, 0)


                Return q.GetDictFromQuery(Of t)(srv)


            End Function


            ''' <summary>
            ''' Mirror of SearchExactFundsIn for ticket-out: HandpayAndVoucher must equal the amount
            ''' exactly, and the row must have no ticket-out links and zero TicketsOut.
            ''' </summary>
            Public Function SearchExactFundsOut(Of t As {New, AACurrentMeterData})(egmid As Integer,
                                                                                      TicketOutDateTime As Date,
                                                                                      TicketOutAmount As Long,
                                                                                      ts As TimeSpan) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                Dim timeinminutes As Integer = CInt(ts.TotalMinutes)
                ' Same widening rule: a non-multiple of 5000 adds 50 minutes to the look-back.
                If TicketOutAmount Mod 5000 <> 0 Then
                    timeinminutes = timeinminutes + 50

                End If
                q.WhereGreaterOrEqual(Prop.UpdateTime, TicketOutDateTime.AddMinutes(-timeinminutes))
                q.Where(Prop.HandpayAndVoucher, TicketOutAmount)
                q.OrderDescending(Prop.PrimaryKey)

                q.Where(Prop.EGM_ID, egmid)
                q.Where(Prop.GGPks, "")
                q.Where(Prop.TicketsOut, 0)

                Return q.GetDictFromQuery(Of t)(srv)


            End Function
            ''' <summary>
            ''' Every row updated within the given minutes before dt, newest key first.
            ''' Gettoplastminutes builds the same query.
            ''' </summary>
            Public Function GetAllgreaterthan(Of t As {New, AACurrentMeterData})(dt As Date, minutes As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.OrderDescending(Prop.PrimaryKey)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-minutes))
                Return q.GetDictFromQuery(Of t)(srv)

            End Function
            Public Function Gettoplastminutes(Of t As {New, AACurrentMeterData})(dt As Date, minutes As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.OrderDescending(Prop.PrimaryKey)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-minutes))
                Return q.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' Rows with a nonzero HandpayAndVoucher under the given reset number, in key order,
            ''' across all machines.
            ''' </summary>
            Public Function ZSearchLastSession(Of t As {New, AACurrentMeterData})(resetno As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereNotEqual(Prop.HandpayAndVoucher, 0)
                q.Where(Prop.ResetNo, resetno)
                q.OrderAscending(Prop.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)


            End Function


            ''' <summary>
            ''' As the other ZSearchLastSession overload, limited to one machine.
            ''' </summary>
            Public Function ZSearchLastSession(Of t As {New, AACurrentMeterData})(egm As EGM, resetno As Long) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereNotEqual(Prop.HandpayAndVoucher, 0)
                q.Where(Prop.EGM_ID, egm.PrimaryKey)
                q.Where(Prop.ResetNo, resetno)
                q.OrderAscending(Prop.PrimaryKey)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' Looks for the ticket's out machine within ts either side of dt, for
            ''' HandpayAndVoucher equal to the ticket-out amount. gg.egmOut must be set.
            ''' </summary>
            Public Function SearchExactWatchFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, gg As TempGlobalGaming, ts As TimeSpan) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessorEqual(Prop.UpdateTime, dt + ts)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt - ts)
                q.Where(Prop.HandpayAndVoucher, gg.TicketOutAmount)
                q.OrderDescending(Prop.PrimaryKey)
                q.Where(Prop.EGM_ID, gg.egmOut.PrimaryKey)
                Dim amcs = q.GetDictFromQuery(Of t)(srv)
                ' A row comes back only when exactly one matches. Two or more candidates count as
                ' ambiguous and give Nothing.
                If amcs.Count = 1 Then
                    Return amcs.Values(0)

                Else
                    Return Nothing
                End If

            End Function

            ''' <summary>
            ''' Any nonzero non-electronic funds-in on the given machine, from 20 seconds before the
            ''' ticket's recorded time up to ts after it.
            ''' </summary>
            Public Function SearchanyFundsinategm(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, ts As TimeSpan, egm As EGM) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereNotEqual(Prop.Debit_Non_Electronic, 0)
                ' RecordedDateTime must have a value. Reading Value of an empty nullable date
                ' throws InvalidOperationException.
                q.WhereLessorEqual(Prop.UpdateTime, gg.RecordedDateTime.Value + ts)
                q.WhereGreaterOrEqual(Prop.UpdateTime, gg.RecordedDateTime.Value.AddSeconds(-20))

                q.OrderDescending(Prop.PrimaryKey)

                q.Where(Prop.EGM_ID, egm.PrimaryKey)

                Return q.GetDictFromQuery(Of t)(srv)


            End Function


            ''' <summary>
            ''' Funds-in on the given machine equal to the ticket-out amount, from 20 seconds before
            ''' the recorded time onward, with no upper bound.
            ''' </summary>
            Public Function SearchExactWatchFundsin(Of t As {New, AACurrentMeterData})(gg As TempGlobalGaming, egm As EGM) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, gg.RecordedDateTime.Value.AddSeconds(-20))
                q.Where(Prop.Debit_Non_Electronic, gg.TicketOutAmount)
                q.OrderDescending(Prop.PrimaryKey)
                q.Where(Prop.EGM_ID, egm.PrimaryKey)
                Dim amcs = q.GetDictFromQuery(Of t)(srv)
                ' Returns a row only for a single match, like SearchExactWatchFundsOut.
                If amcs.Count = 1 Then
                    Return amcs.Values(0)

                Else
                    Return Nothing
                End If

            End Function

            ''' <summary>
            ''' Newest row whose bp column equals amount within timeinminutes before dt. Rows after
            ''' dt are not included, and no site or session filter applies.
            ''' </summary>
            Public Function ZSearchWatchAmountFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double,
                                                                                       timeinminutes As Integer,
                                                                                       currentsessionid As Long, bp As BPObject.BuilderProp) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
                q.WhereLessorEqual(Prop.UpdateTime, dt)
                q.Where(bp, amount)
                q.OrderDescending(Prop.PrimaryKey)
                Dim mts = q.GetDictFromQuery(Of t)(srv)
                If mts.Count > 0 Then
                    Return mts.Values(0)
                Else
                    Return Nothing

                End If


            End Function
            ''' <summary>
            ''' Newest row with non-electronic funds-in equal to amount within timeinminutes either
            ''' side of dt, at any site and in any session.
            ''' </summary>
            Public Function ZSearchWatchAmountFundsin(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double,
                                                                                       timeinminutes As Integer,
                                                                                       currentsessionid As Long) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
                q.WhereLessorEqual(Prop.UpdateTime, dt.AddMinutes(timeinminutes))
                q.Where(Prop.Debit_Non_Electronic, amount)
                q.OrderDescending(Prop.PrimaryKey)
                Dim mts = q.GetDictFromQuery(Of t)(srv)
                If mts.Count > 0 Then
                    Return mts.Values(0)
                Else
                    Return Nothing

                End If


            End Function


            ''' <summary>
            ''' Newest row with HandpayAndVoucher equal to amount within timeinminutes either side
            ''' of dt, in a session other than currentsessionid.
            ''' </summary>
            Public Function ZSearchWatchAmountFundsOut(Of t As {New, AACurrentMeterData})(dt As Date, amount As Double,
                                                                                        timeinminutes As Integer,
                                                                                        currentsessionid As Long) As t

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes))
                q.WhereLessorEqual(Prop.UpdateTime, dt.AddMinutes(timeinminutes))
                q.Where(Prop.HandpayAndVoucher, amount)
                q.WhereNotEqual(Prop.Session_ID, currentsessionid)
                q.OrderDescending(Prop.PrimaryKey)
                Dim mts = q.GetDictFromQuery(Of t)(srv)
                If mts.Count > 0 Then
                    Return mts.Values(0)
                Else
                    Return Nothing

                End If


            End Function

            ''' <summary>
            ''' Every row, ordered by machine id only.
            ''' </summary>
            Public Function GetMeterData(Of t As {New, AACurrentMeterData})() As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.OrderAscending(Prop.EGM_ID)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' Rows of one session, with an additional long session condition, that were read
            ''' before datebefore, in update-time order.
            ''' </summary>
            Public Function GetDelayedDataByshortandlongsession(Of t As {New, AACurrentMeterData})(sessionid As Long, longsessionid As Long, datebefore As Date) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessThan(Prop.ReadTime, datebefore)
                q.Where(Prop.Session_ID, sessionid)
                q.Where(Prop.LongSession_ID, longsessionid, True)
                q.OrderAscending(Prop.UpdateTime)

                Return q.GetDictFromQuery(Of t)(srv)


            End Function
            Public Function GetDatabylongSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long)) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)

                q.Wherein(Prop.LongSession_ID, sessionidlst)

                q.OrderAscending(Prop.UpdateTime)

                Return q.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' As the overload without a time limit, but only rows updated at or before
            ''' maxupdateTime.
            ''' </summary>
            Public Function GetDatabylongSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long), maxupdateTime As Date) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessorEqual(Prop.UpdateTime, maxupdateTime)
                q.Wherein(Prop.LongSession_ID, sessionidlst)

                q.OrderAscending(Prop.UpdateTime)

                Return q.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' Rows of the listed sessions read at or before dateupto, in update-time order.
            ''' </summary>
            Public Function GetDataSesslist(Of t As {New, AACurrentMeterData})(sessionidlst As List(Of Long), dateupto As Date) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessorEqual(Prop.ReadTime, dateupto)

                q.Wherein(Prop.Session_ID, sessionidlst)

                q.OrderAscending(Prop.UpdateTime)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' One session's rows read strictly before datebefore, in update-time order.
            ''' </summary>
            Public Function GetDelayedDataByshortsession(Of t As {New, AACurrentMeterData})(sessionid As Long, datebefore As Date) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessThan(Prop.ReadTime, datebefore)
                q.Where(Prop.Session_ID, sessionid)

                q.OrderAscending(Prop.UpdateTime)

                Return q.GetDictFromQuery(Of t)(srv)


            End Function

            ''' <summary>
            ''' One long session's rows read strictly before datebefore, in update-time order.
            ''' </summary>
            Public Function GetDelayedDataByLongsession(Of t As {New, AACurrentMeterData})(longsessionid As Long, datebefore As Date) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.WhereLessThan(Prop.ReadTime, datebefore)
                q.Where(Prop.LongSession_ID, longsessionid)

                q.OrderAscending(Prop.UpdateTime)

                Return q.GetDictFromQuery(Of t)(srv)


            End Function

            ''' <summary>
            ''' Rows of the listed sessions, grouped by session id.
            ''' </summary>
            Public Function GetDataBysessionlist(Of t As {New, AACurrentMeterData})(lstSessid As List(Of Long)) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                q.Wherein(Prop.Session_ID, lstSessid)
                q.OrderAscending(Prop.Session_ID)

                Return q.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' One long session's rows in time order. DoNotInclude also drops rows whose Session_ID
            ''' equals the long session id.
            ''' </summary>
            Public Function GetDataByLongsession(Of t As {New, AACurrentMeterData})(longsessionid As Long, bincludecurrent As IncludeCurrent) As Dictionary(Of Object, t)
                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)
                If bincludecurrent = AACurrentMeterData.DBF.IncludeCurrent.DoNotInclude Then
                    q.WhereNotEqual(Prop.Session_ID, longsessionid)

                End If
                q.Where(Prop.LongSession_ID, longsessionid)

                q.OrderAscending(Prop.UpdateTime)
                Return q.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' One session's rows on one machine, with no ordering.
            ''' </summary>
            Public Function GetDataBysession(Of t As {New, AACurrentMeterData})(sessionid As Long, egmid As Integer) As Dictionary(Of Object, t)

                Dim q As SQLLib.ObjectBased.BPObject.SelectQuery = SQLLib.ObjectBased.BPObject.BPQuery.GetNewSelectquery(Of t)

                q.Where(Prop.Session_ID, sessionid)
                q.Where(Prop.EGM_ID, egmid)

                Return q.GetDictFromQuery(Of t)(srv)
            End Function

            Public Sub saveMe()

            End Sub
        End Class

        ''' <summary>
        ''' Typed column handles that the queries pass in place of strings. Each name must match a
        ''' column name used by the property getters and setters.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.ObjectBased.BPObject.BPHolder

            Public EGM_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("EGM_ID")

            Public Cash_In As New SQLLib.ObjectBased.BPObject.BuilderProp("Cash_In")
            Public TicketedFundsIn As New SQLLib.ObjectBased.BPObject.BuilderProp("TicketedFundsIn")
            Public Turnover As New SQLLib.ObjectBased.BPObject.BuilderProp("Turnover")


            Public GameAndSAPWon As New SQLLib.ObjectBased.BPObject.BuilderProp("GameAndSAPWon")
            Public Session_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("Session_ID")
            Public Cashable As New SQLLib.ObjectBased.BPObject.BuilderProp("Cashable")
            Public UpdateTime As New SQLLib.ObjectBased.BPObject.BuilderProp("UpdateTime")

            Public ResetNo As New SQLLib.ObjectBased.BPObject.BuilderProp("ResetNo")
            Public LongSession_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("LongSession_ID")


            Public TicketsOut As New SQLLib.ObjectBased.BPObject.BuilderProp("TicketsOut")
            Public WatchGroupData_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("WatchGroupData_ID")

            Public GamesPlayed As New SQLLib.ObjectBased.BPObject.BuilderProp("GamesPlayed")
            Public Debit_Non_Electronic As New SQLLib.ObjectBased.BPObject.BuilderProp("Debit_Non_Electronic")
            ''' <summary>
            ''' The column behind the ElectronicFundsIn property. There is no handle named after the
            ''' property.
            ''' </summary>
            Public Debit_Electronic As New SQLLib.ObjectBased.BPObject.BuilderProp("Debit_Electronic")
            Public HandpayAndVoucher As New SQLLib.ObjectBased.BPObject.BuilderProp("HandpayAndVoucher")
            Public Credit_Cash As New SQLLib.ObjectBased.BPObject.BuilderProp("Credit_Cash")
            Public Credit_Electronic As New SQLLib.ObjectBased.BPObject.BuilderProp("Credit_Electronic")
            Public Site_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("Site_ID")
            Public ReadTime As New SQLLib.ObjectBased.BPObject.BuilderProp("ReadTime")
            Public FundsOut As New SQLLib.ObjectBased.BPObject.BuilderProp("FundsOut")
            Public PrevLongSession_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("PrevLongSession_ID")

            Public PreviousUpdateTime As New SQLLib.ObjectBased.BPObject.BuilderProp("PreviousUpdateTime")
            Public GGPks As New SQLLib.ObjectBased.BPObject.BuilderProp("GGPks")
            Public GGPKsIn As New SQLLib.ObjectBased.BPObject.BuilderProp("GGPKsIn")

            Public MatchedMeterData_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("MatchedMeterData_ID")
            Public WasSplit As New SQLLib.ObjectBased.BPObject.BuilderProp("WasSplit")
            Public MatchedFundsOut_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("MatchedFundsOut_ID")

            Public MemberData_Id As New SQLLib.ObjectBased.BPObject.BuilderProp("MemberData_Id")
            Public MemberSession_ID As New SQLLib.ObjectBased.BPObject.BuilderProp("MemberSession_ID")

            Public DailyCount As New SQLLib.ObjectBased.BPObject.BuilderProp("DailyCount")

            Public FundsOutHandled As New SQLLib.ObjectBased.BPObject.BuilderProp("FundsOutHandled")
            Public Tickets_In As New SQLLib.ObjectBased.BPObject.BuilderProp("Tickets_In")
            Public MeterOutPKs As New SQLLib.ObjectBased.BPObject.BuilderProp("MeterOutPKs")


            ''' <summary>
            ''' Binds the holder to the meter row type so the base class can resolve table and key
            ''' details from it.
            ''' </summary>
            Sub New()
                MyBase.New(GetType(AACurrentMeterData))
            End Sub

        End Class
    End Class


End Namespace
