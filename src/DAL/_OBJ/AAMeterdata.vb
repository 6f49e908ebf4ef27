' Holds one snapshot of meter counters for an EGM (turnover, funds in and out, games played,
' session and reset numbers) and stores it through one shared DBF instance in one of three tables.
' Every persisted property reads and writes its value through GetPropertyvalue and Setvalue under
' a key equal to its own name. The nested lProp holds a BuilderProp for each of those same names,
' and the nested DBF builds its select queries from the shared Prop instance. JSON serialization
' maps the counters to dotted protocol paths and carries the two timestamps as fixed-format
' strings. The GG key strings are turned lazily into lists of TempGlobalGaming records.
Imports System.Globalization
Imports Newtonsoft.Json
Imports SQLLib
Imports SQLLib.ObjectBased
Namespace OBJ
Public Class AAMeterdata
    Inherits BPDRObject

    ''' <summary>
    ''' Declared as DBFuncs, but the DB getter is the only code here that assigns it, and it assigns
    ''' a DBF, so the cast in that getter holds. Being Shared, it is one instance for every
    ''' AAMeterdata.
    ''' </summary>
    Private Shared _dbf As DBFuncs
    ''' <summary>
    ''' The three table-name constants are the targets SetTableName can switch to, so one class can
    ''' be saved to the current, last or reset table.
    ''' </summary>
    Public Const LastMeterDataTable As String = "AALastMeterData"
    Public Const CurrentMeterDataTable As String = "AACurrentMeterData"
    Public Const ResetMeterDataTable As String = "AAResetMeterData"
    Private Shared _Prop As lProp
    ''' <summary>
    ''' Starts as CurrentMeterDataTable in the constructor and is what GetTableName reports, so the
    ''' table this instance is saved to is whatever was set last.
    ''' </summary>
    Private _tableName As String
    ''' <summary>
    ''' False by default and read by IncludePKInInsert. Forceinsert sets it to True, and nothing in
    ''' this class sets it back.
    ''' </summary>
    Protected _insertIncludesPk As Boolean
    Private _GGOutList As List(Of TempGlobalGaming)
    Private _GGinList As List(Of TempGlobalGaming)
    ''' <summary>
    ''' A plain field that is neither read nor written through Setvalue. GMID depends on it being
    ''' set by the caller.
    ''' </summary>
    Public EGM_Parent As EGM
    ''' <summary>
    ''' Shared service instance passed to every query in DBF.
    ''' </summary>
    Private Shared _Serv As DAL.Serv.BPService = DAL.Serv.BPService.Inst
    Public Sub New()
        _tableName = CurrentMeterDataTable
    End Sub

    Public Shared ReadOnly Property Serv As DAL.Serv.BPService
        Get
            Return _Serv
        End Get
    End Property

    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then _dbf = New DBF
            Return CType(_dbf, DBF)
        End Get
    End Property
    ''' <summary>
    ''' Saves only the given properties. SaveMe passes Nothing instead, which hands the whole choice
    ''' to DBF.SaveObject.
    ''' </summary>
    Public Sub SaveProps(sprops As IEnumerable(Of Bpobject.BuilderProp))
        DB.SaveObject(Me, sprops, Nothing)
    End Sub
    Public Sub SaveoneProperty(sprop As Bpobject.BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub
    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' cache a instance of lProp to have quick access to properties name in code
    ''' </summary>
    ''' <returns></returns>
    Public Shared ReadOnly Property Prop As lProp
        Get
            ' Created once and shared. DBF queries use its BuilderProp fields to name the columns
            ' they filter and sort on.
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Returns a fresh lProp filled from this instance through Getdict, not the shared Prop cache.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
        Dim holder As New lProp
        holder.Getdict(Me, Nothing, False)
        Return holder
    End Function

    ''' <summary>
    ''' Stores the inbound TempGlobalGaming keys as a single string. GGINList parses it when that
    ''' list is first read.
    ''' </summary>
    Public Property GGPKsIn As String
        Get
            Return CStr(GetPropertyvalue("", "GGPKsIn"))
        End Get
        Set(value As String)
            Setvalue(value, "GGPKsIn")
        End Set
    End Property
    ''' <summary>
    ''' Same as GGPKsIn, but for the outbound list read by GGOutList.
    ''' </summary>
    Public Property GGPks As String
        Get
            Return CStr(GetPropertyvalue("", "GGPks"))
        End Get
        Set(value As String)
            Setvalue(value, "GGPks")
        End Set
    End Property
    Public Property PreviousUpdateTime As Date
        Get
            Return CDate(GetPropertyvalue(Nothing, "PreviousUpdateTime"))
        End Get
        Set(value As Date)
            Setvalue(value, "PreviousUpdateTime")
        End Set
    End Property
    Public Property Cash_In As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "Cash_In"))
        End Get
        Set(value As Long)
            Setvalue(value, "Cash_In")
        End Set
    End Property
    Public Property TicketedFundsIn As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "TicketedFundsIn"))
        End Get
        Set(value As Long)
            Setvalue(value, "TicketedFundsIn")
        End Set
    End Property
    Public Property PrevLongSession_ID As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "PrevLongSession_ID"))
        End Get
        Set(value As Long)
            Setvalue(value, "PrevLongSession_ID")
        End Set
    End Property
    Public Property ResetNo As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "ResetNo"))
        End Get
        Set(value As Long)
            Setvalue(value, "ResetNo")
        End Set
    End Property
    Public Property LongSession_ID As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "LongSession_ID"))
        End Get
        Set(value As Long)
            Setvalue(value, "LongSession_ID")
        End Set
    End Property
    Public Property FundsOut As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "FundsOut"))
        End Get
        Set(value As Long)
            Setvalue(value, "FundsOut")
        End Set
    End Property
    Public Property Session_ID As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "Session_ID"))
        End Get
        Set(value As Long)
            Setvalue(value, "Session_ID")
        End Set
    End Property
    Public Property LastUpdatedTime As Date
        Get
            Return CDate(GetPropertyvalue(Nothing, "LastUpdatedTime"))
        End Get
        Set(value As Date)
            Setvalue(value, "LastUpdatedTime")
        End Set
    End Property
    Public Property LastResetTime As Date
        Get
            Return CDate(GetPropertyvalue(Nothing, "LastResetTime"))
        End Get
        Set(value As Date)
            Setvalue(value, "LastResetTime")
        End Set
    End Property
    ''' <summary>
    ''' The counter properties below are serialized under these dotted paths instead of their own
    ''' names, so the JSON field names and the stored property keys differ.
    ''' </summary>
    <JsonProperty(PropertyName:="protocol.GamePlay.NonMonetary.GamesPlayedCount")>
    Public Overridable Property GamesPlayed As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "GamesPlayed"))
        End Get
        Set(value As Long)
            Setvalue(value, "GamesPlayed")
        End Set
    End Property
    <JsonProperty(PropertyName:="protocol.FundsIn.Debit.NonElectronic")>
    Public Overridable Property Debit_Non_Electronic As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "Debit_Non_Electronic"))
        End Get
        Set(value As Long)
            Setvalue(value, "Debit_Non_Electronic")
        End Set
    End Property
    <JsonProperty(PropertyName:="protocol.FundsIn.Debit.Electronic")>
    Public Overridable Property Debit_Electronic As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "Debit_Electronic"))
        End Get
        Set(value As Long)
            Setvalue(value, "Debit_Electronic")
        End Set
    End Property
    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.HandpayAndVoucher")>
    Public Overridable Property HandpayAndVoucher As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "HandpayAndVoucher"))
        End Get
        Set(value As Long)
            Setvalue(value, "HandpayAndVoucher")
        End Set
    End Property
    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.Cash")>
    Public Overridable Property Credit_Cash As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "Credit_Cash"))
        End Get
        Set(value As Long)
            Setvalue(value, "Credit_Cash")
        End Set
    End Property
    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.Electronic")>
    Public Overridable Property Credit_Electronic As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "Credit_Electronic"))
        End Get
        Set(value As Long)
            Setvalue(value, "Credit_Electronic")
        End Set
    End Property
    <JsonProperty(PropertyName:="protocol.GamePlay.Credit.Turnover")>
    Public Overridable Property Turnover As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "Turnover"))
        End Get
        Set(value As Long)
            Setvalue(value, "Turnover")
        End Set
    End Property
    <JsonProperty(PropertyName:="protocol.GamePlay.Debit.GameAndSAPWon")>
    Public Overridable Property GameAndSAPWon As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "GameAndSAPWon"))
        End Get
        Set(value As Long)
            Setvalue(value, "GameAndSAPWon")
        End Set
    End Property
    <JsonProperty(PropertyName:="protocol.Credit.Credit.Cashable")>
    Public Overridable Property Cashable As Long
        Get
            Return CLng(GetPropertyvalue(Nothing, "Cashable"))
        End Get
        Set(value As Long)
            Setvalue(value, "Cashable")
        End Set
    End Property
    ''' <summary>
    ''' Left out of JSON directly and carried instead by UpdateTimeString under the name
    ''' "from.updatedTime".
    ''' </summary>
    <JsonIgnore>
    Public Overridable Property UpdateTime As Date
        Get
            Return CDate(GetPropertyvalue(Nothing, "UpdateTime"))
        End Get
        Set(value As Date)
            Setvalue(value, "UpdateTime")
        End Set
    End Property
    ''' <summary>
    ''' Left out of JSON directly and carried instead by ReadTimeString under the name "ReadTime".
    ''' </summary>
    <JsonIgnore>
    Public Overridable Property ReadTime As Date
        Get
            Return CDate(GetPropertyvalue(Nothing, "ReadTime"))
        End Get
        Set(value As Date)
            Setvalue(value, "ReadTime")
        End Set
    End Property
    Public Overridable Property EGM_ID As Integer
        Get
            Return CInt(GetPropertyvalue(Nothing, "EGM_ID"))
        End Get
        Set(value As Integer)
            Setvalue(value, "EGM_ID")
        End Set
    End Property
    Public Overridable Property Site_ID As Integer
        Get
            Return CInt(GetPropertyvalue(Nothing, "Site_ID"))
        End Get
        Set(value As Integer)
            Setvalue(value, "Site_ID")
        End Set
    End Property

    ''' <summary>
    ''' Changes only the name GetTableName reports. It must be called before a save for that save to
    ''' target another table.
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
    ''' Every table this class is saved to uses the same key column name.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MeterData_ID"
        End Get
    End Property

    <JsonProperty(PropertyName:="ReadTime")>
    Public Property ReadTimeString As String
        Get
            ' Formatted and parsed with the invariant culture, so "/" stays the separator whatever
            ' the current culture is.
            Return ReadTime.ToString("dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture)
        End Get
        Set(value As String)
            ' The initial value is only a placeholder for the out argument. If the parse fails,
            ' ReadTime is not assigned and keeps its previous value.
            Dim d As Date = #1/1/1900#
            ' The pattern must match exactly. A value without the three millisecond digits, or
            ' with a single-digit day, fails to parse and is ignored.
            If Date.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                ReadTime = d
            End If
        End Set
    End Property
    <JsonProperty(PropertyName:="from.updatedTime")>
    Public Property UpdateTimeString As String
        Get
            Return UpdateTime.ToString("dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture)
        End Get
        Set(value As String)
            ' As with ReadTimeString, a string that does not parse leaves UpdateTime unchanged.
            Dim d As Date = #1/1/1900#
            If Date.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                UpdateTime = d
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds FundsOut from the three credit-side counters only, so the debit counters and Turnover
    ''' play no part. For example, Credit_Cash 500, Credit_Electronic 200 and HandpayAndVoucher 300
    ''' give FundsOut 1000. It must be called again after any of the three changes, because FundsOut
    ''' is stored and not computed on read.
    ''' </summary>
    Public Sub Setfundsout()
        Dim total As Long
        total += Credit_Cash
        total += Credit_Electronic
        total += HandpayAndVoucher
        FundsOut = total
    End Sub

    Public Overrides ReadOnly Property IncludePKInInsert As Boolean
        Get
            Return _insertIncludesPk
        End Get
    End Property
    Public Sub Forceinsert()
        _insertIncludesPk = True
    End Sub

    Public Property GGOutList As List(Of TempGlobalGaming)
        Get
            ' Loaded only on first read and then cached. Changing GGPks later has no effect until
            ' the list is reset through the setter.
            If _GGOutList Is Nothing Then
                Dim pks As String = GGPks
                ' In Visual Basic, comparing a Nothing string with "" counts as equal, so an unset
                ' GGPks is also treated as empty and no lookup runs.
                If pks <> "" Then
                    _GGOutList = TempGlobalGaming.DB.FindFrompks(Of TempGlobalGaming)(CR.CSV.Converter.Getlonglist(pks))
                End If
            End If
            ' Also covers the case where the lookup itself returned Nothing, so this getter does
            ' not hand back Nothing.
            If _GGOutList Is Nothing Then
                _GGOutList = New List(Of TempGlobalGaming)
            End If
            Return _GGOutList
        End Get
        Set(value As List(Of TempGlobalGaming))
            _GGOutList = value
        End Set
    End Property
    Public Property GGINList As List(Of TempGlobalGaming)
        Get
            ' Lazy and cached like GGOutList. Here only an empty key string produces an empty
            ' list, and whatever the lookup returns is kept as it is.
            If _GGinList Is Nothing Then
                Dim pks As String = GGPKsIn
                If pks <> "" Then
                    _GGinList = TempGlobalGaming.DB.FindFrompks(Of TempGlobalGaming)(CR.CSV.Converter.Getlonglist(pks))
                Else
                    _GGinList = New List(Of TempGlobalGaming)
                End If
            End If
            Return _GGinList
        End Get
        Set(value As List(Of TempGlobalGaming))
            _GGinList = value
        End Set
    End Property
    Public ReadOnly Property GMID As String
        Get
            ' Returns Nothing when EGM_Parent has not been set, instead of throwing.
            Return EGM_Parent?.egmElectronicId
        End Get
    End Property

    ''' <summary>
    ''' Each field's name string matches the key its property above uses with GetPropertyvalue and
    ''' Setvalue, so a new persisted property needs a matching field here to be usable in DBF
    ''' queries.
    ''' </summary>
    Public Class lProp
        Inherits Bpobject.BPHolder
        Public Sub New()
            MyBase.New(GetType(AAMeterdata))
        End Sub
        Public GamesPlayed As New Bpobject.BuilderProp("GamesPlayed")
        Public Debit_Non_Electronic As New Bpobject.BuilderProp("Debit_Non_Electronic")
        Public Debit_Electronic As New Bpobject.BuilderProp("Debit_Electronic")
        Public HandpayAndVoucher As New Bpobject.BuilderProp("HandpayAndVoucher")
        Public Credit_Cash As New Bpobject.BuilderProp("Credit_Cash")
        Public Credit_Electronic As New Bpobject.BuilderProp("Credit_Electronic")
        Public Turnover As New Bpobject.BuilderProp("Turnover")
        Public GameAndSAPWon As New Bpobject.BuilderProp("GameAndSAPWon")
        Public Cashable As New Bpobject.BuilderProp("Cashable")
        Public UpdateTime As New Bpobject.BuilderProp("UpdateTime")
        Public EGM_ID As New Bpobject.BuilderProp("EGM_ID")
        Public Site_ID As New Bpobject.BuilderProp("Site_ID")
        Public ReadTime As New Bpobject.BuilderProp("ReadTime")
        Public LastUpdatedTime As New Bpobject.BuilderProp("LastUpdatedTime")
        Public LastResetTime As New Bpobject.BuilderProp("LastResetTime")
        Public Session_ID As New Bpobject.BuilderProp("Session_ID")
        Public FundsOut As New Bpobject.BuilderProp("FundsOut")
        Public LongSession_ID As New Bpobject.BuilderProp("LongSession_ID")
        Public ResetNo As New Bpobject.BuilderProp("ResetNo")
        Public PrevLongSession_ID As New Bpobject.BuilderProp("PrevLongSession_ID")
        Public PreviousUpdateTime As New Bpobject.BuilderProp("PreviousUpdateTime")
        Public TicketedFundsIn As New Bpobject.BuilderProp("TicketedFundsIn")
        Public GGPks As New Bpobject.BuilderProp("GGPks")
        Public GGPKsIn As New Bpobject.BuilderProp("GGPKsIn")
    End Class

    Public Class DBF
        Inherits DAL.Serv.AMDBF
        ''' <summary>
        ''' Include is 1 and DoNotInclude is 2. Only DoNotInclude changes the query in
        ''' GetDataByLongsession.
        ''' </summary>
        Public Enum IncludeCurrent
            Include = 1
            DoNotInclude
        End Enum
        ''' <summary>
        ''' Returns the first value of the result, or Nothing when no row has that key.
        ''' </summary>
        Public Function GetOneByPK(Of t As {New, AAMeterdata})(pk As Long) As t

            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            sq.Where(Prop.PrimaryKey, pk, False)
            Dim dict As Dictionary(Of Object, t) = sq.GetDictFromQuery(Of t)(Serv, Nothing)
            If dict.Count > 0 Then
                Return dict.Values(0)
            Else
                Return Nothing
            End If
        End Function

        Public Function Gettoplastminutes(Of t As {New, AAMeterdata})() As Dictionary(Of Object, t)
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            sq.OrderDescending(Prop.PrimaryKey, -1)

            ' Keeps rows updated within the last 50 minutes of the local clock. A call at 12:00
            ' returns rows with UpdateTime after 11:10, highest primary key first.
            sq.WhereGreaterThan(Prop.UpdateTime, Now.AddMinutes(-50), False)
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)

        End Function

        ''' <summary>
        ''' Selects rows for this reset number that have a nonzero HandpayAndVoucher, across every
        ''' EGM, in ascending key order. The overload below adds an EGM filter.
        ''' </summary>
        Public Function ZSearchLastSession(Of t As {New, AAMeterdata})(resetno As Long) As Dictionary(Of Object, t)
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            sq.WhereNotEqual(Prop.HandpayAndVoucher, 0, False)

            sq.Where(Prop.ResetNo, resetno, False)
            sq.OrderAscending(Prop.PrimaryKey, -1)

            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)

        End Function
        Public Function ZSearchLastSession(Of t As {New, AAMeterdata})(egm As EGM, resetno As Long) As Dictionary(Of Object, t)
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            sq.WhereNotEqual(Prop.HandpayAndVoucher, 0, False)
            ' Reads egm.PrimaryKey directly, so passing Nothing for egm throws before any query
            ' runs.
            sq.Where(Prop.EGM_ID, egm.PrimaryKey, False)
            sq.Where(Prop.ResetNo, resetno, False)
            sq.OrderAscending(Prop.PrimaryKey, -1)

            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)


        End Function
        ''' <summary>
        ''' Collects rows for egmout whose UpdateTime lies within ts either side of dt, with both
        ''' ends included, and whose FundsOut does not exceed the ticket amount. With dt at 10:00
        ''' and ts of 2 minutes, the window runs from 9:58 to 10:02.
        ''' </summary>
        Public Function GetallatSameegm(Of t As {New, AAMeterdata})(dt As Date, gg As TempGlobalGaming, egmout As EGM, ts As TimeSpan) As Dictionary(Of Object, t)
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            sq.WhereLessorEqual(Prop.UpdateTime, dt.Add(ts), False)
            sq.WhereGreaterOrEqual(Prop.UpdateTime, dt.Subtract(ts), False)
            sq.OrderDescending(Prop.PrimaryKey, -1)

            sq.WhereLessorEqual(Prop.FundsOut, gg.TicketOutAmount, False)
            sq.Where(Prop.EGM_ID, egmout.PrimaryKey, False)
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)

        End Function

        ''' <summary>
        ''' Uses the same window as GetallatSameegm, but needs HandpayAndVoucher to equal the ticket
        ''' amount exactly, and takes the EGM from gg.egmOut.
        ''' </summary>
        Public Function SearchExactWatchFundsOut(Of t As {New, AAMeterdata})(dt As Date, gg As TempGlobalGaming, ts As TimeSpan) As t
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            sq.WhereLessorEqual(Prop.UpdateTime, dt.Add(ts), False)
            sq.WhereGreaterOrEqual(Prop.UpdateTime, dt.Subtract(ts), False)
            sq.Where(Prop.HandpayAndVoucher, gg.TicketOutAmount, False)
            sq.OrderDescending(Prop.PrimaryKey, -1)

            sq.Where(Prop.EGM_ID, gg.egmOut.PrimaryKey, False)
            Dim dict As Dictionary(Of Object, t) = sq.GetDictFromQuery(Of t)(Serv, Nothing)
            ' Succeeds only on a unique match. Zero rows or two or more rows both give Nothing, so
            ' callers cannot tell "none" from "ambiguous".
            If dict.Count = 1 Then
                Return dict.Values(0)
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' The window runs back from dt, not around it. With dt at 10:00 and timeinminutes 15, rows
        ''' from 9:45 to 10:00 inclusive qualify. Rows from currentsessionid are excluded.
        ''' </summary>
        Public Function ZSearchWatchAmountFundsOut(Of t As {New, AAMeterdata})(dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As t
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            sq.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(-timeinminutes), False)
            sq.WhereLessorEqual(Prop.UpdateTime, dt, False)
            ' The Double amount is compared with the Long HandpayAndVoucher column, so an amount
            ' with a fractional part matches no whole-number counter.
            sq.Where(Prop.HandpayAndVoucher, amount, False)

            sq.WhereNotEqual(Prop.Session_ID, currentsessionid, False)

            sq.OrderDescending(Prop.PrimaryKey, -1)
            Dim dict As Dictionary(Of Object, t) = sq.GetDictFromQuery(Of t)(Serv, Nothing)
            ' Any number of matches is accepted, and the first entry of the result is returned.
            ' Rows are requested highest key first.
            If dict.Count > 0 Then
                Return dict.Values(0)
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' No filter, so every row the query reads is returned, ordered by EGM_ID.
        ''' </summary>
        Public Function GetMeterData(Of t As {New, AAMeterdata})() As Dictionary(Of Object, t)
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()

            sq.OrderAscending(Prop.EGM_ID, -1)

            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)
        End Function
        Public Function GetDataByLongsession(Of t As {New, AAMeterdata})(longsessionid As Long, bincludecurrent As IncludeCurrent) As Dictionary(Of Object, t)
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            ' With DoNotInclude, rows whose Session_ID equals the same longsessionid value are
            ' dropped. No separate current-session id is taken.
            If bincludecurrent = IncludeCurrent.DoNotInclude Then
                sq.WhereNotEqual(Prop.Session_ID, longsessionid, False)
            End If
            sq.Where(Prop.LongSession_ID, longsessionid, False)

            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)
        End Function
        Public Function GetDataBysession(Of t As {New, AAMeterdata})(sessionid As Long, egmid As Integer) As Dictionary(Of Object, t)
            Dim sq As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            ' Both conditions apply together, so a session number is matched only within the given
            ' EGM.
            sq.Where(Prop.Session_ID, sessionid, False)
            sq.Where(Prop.EGM_ID, egmid, False)

            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)
        End Function
        Public Sub saveMe()

        End Sub
    End Class
End Class
End Namespace
