' Represents one row of EGM meter counters that can live in any of three tables chosen per
' instance, with typed properties that read and write the inherited BPDRObject values by column
' name. The nested lProp lists those column names as BuilderProp handles, and the shared Prop
' instance feeds them to the query helpers of the nested DBF class, which build BPQuery selects
' and return dictionaries of rows. Saving goes through the shared DB instance with Me as the
' target. JSON mapping renames the counters to dotted protocol keys and carries the two Date
' fields as fixed-format strings, while the GG lists lazily load TempGlobalGaming rows from key
' lists stored as strings.
Imports System.ComponentModel.DataAnnotations
Imports SQLLib
Imports SQLLib.Connection
Imports SQLLib.KVP
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports DALVIRIX
Imports CodeRepository
Imports DAL.Serv
Imports Newtonsoft.Json
Imports System.Globalization

Namespace OBJ
Public Class AAMeterdata
    Inherits BPDRObject

    ''' <summary>
    ''' Created on first use by the DB property and then shared by every instance and by all DBF
    ''' queries.
    ''' </summary>
    Private Shared _dbf As DBFuncs
    ''' <summary>
    ''' The three table-name constants are the values meant for SetTableName; the primary key name
    ''' stays MeterData_ID whichever table is chosen.
    ''' </summary>
    Public Const LastMeterDataTable As String = "AALastMeterData"
    Public Const CurrentMeterDataTable As String = "AACurrentMeterData"
    Public Const ResetMeterDataTable As String = "AAResetMeterData"

    ''' <summary>
    ''' Created on first use by Prop; holds the column handles that the DBF queries pass to Where
    ''' and Order calls.
    ''' </summary>
    Private Shared _Prop As lProp


    ''' <summary>
    ''' Each new instance targets the current-meter table until SetTableName points it elsewhere, so
    ''' the same object type can be used for the last, current and reset tables.
    ''' </summary>
    Dim _tableName As String = CurrentMeterDataTable
    ''' <summary>
    ''' Starts False and is only set by Forceinsert; exposed through IncludePKInInsert.
    ''' </summary>
    Protected _insertIncludesPk As Boolean


    Shared _Serv As BPService = BPService.Inst

    Public Shared ReadOnly Property Serv As BPService
        Get
            Return _Serv
        End Get
    End Property
    ''' <summary>
    ''' Lazily creates the DBF on the first call, so the static query helpers never need explicit
    ''' setup.
    ''' </summary>
    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property


    ''' <summary>
    ''' Passes only the given property handles to SaveObject, so a caller can limit which columns
    ''' the save touches.
    ''' </summary>
    Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops, Nothing)
    End Sub
    Public Sub SaveoneProperty(sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    ''' <summary>
    ''' Passes Nothing for the property list, leaving SaveObject to choose which columns to write.
    ''' </summary>
    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing, Nothing)
    End Sub
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp

            Return _Prop
        End Get

    End Property


    ''' <summary>
    ''' Builds a fresh lProp on each call and fills it from this instance, rather than handing out
    ''' the shared Prop holder.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
        Dim bph As New lProp
        bph.Getdict(Me, Nothing, False)
        Return bph
    End Function
    ''' <summary>
    ''' Each BuilderProp string must match the name that the matching property passes to
    ''' GetPropertyvalue and Setvalue, because queries refer to columns only through these handles.
    ''' </summary>
    Public Class lProp
        Inherits BPHolder

        Public Sub New()
            MyBase.New(GetType(AAMeterdata))
        End Sub

        Public GamesPlayed As New BuilderProp("GamesPlayed")

        Public Debit_Non_Electronic As New BuilderProp("Debit_Non_Electronic")
        Public Debit_Electronic As New BuilderProp("Debit_Electronic")

        Public HandpayAndVoucher As New BuilderProp("HandpayAndVoucher")
        Public Credit_Cash As New BuilderProp("Credit_Cash")
        Public Credit_Electronic As New BuilderProp("Credit_Electronic")

        Public Turnover As New BuilderProp("Turnover")
        Public GameAndSAPWon As New BuilderProp("GameAndSAPWon")
        Public Cashable As New BuilderProp("Cashable")

        Public UpdateTime As New BuilderProp("UpdateTime")
        Public EGM_ID As New BuilderProp("EGM_ID")
        Public Site_ID As New BuilderProp("Site_ID")
        Public ReadTime As New BuilderProp("ReadTime")
        Public LastUpdatedTime As New BuilderProp("LastUpdatedTime")
        Public LastResetTime As New BuilderProp("LastResetTime")
        Public Session_ID As New BuilderProp("Session_ID")
        Public FundsOut As New BuilderProp("FundsOut")
        Public LongSession_ID As New BuilderProp("LongSession_ID")
        Public ResetNo As New BuilderProp("ResetNo")
        Public PrevLongSession_ID As New BuilderProp("PrevLongSession_ID")
        Public PreviousUpdateTime As New BuilderProp("PreviousUpdateTime")
        Public TicketedFundsIn As New BuilderProp("TicketedFundsIn")
        Public GGPks As New BuilderProp("GGPks")
        Public GGPKsIn As New BuilderProp("GGPKsIn")

    End Class

    ''' <summary>
    ''' Holds a string of keys that GGINList turns into a list of longs and loads; an empty string
    ''' means no incoming rows.
    ''' </summary>
    Public Property GGPKsIn As String
        Get
            Return GetPropertyvalue("", "GGPKsIn")
        End Get
        Set(value As String)
            Setvalue(value, "GGPKsIn")
        End Set
    End Property
    ''' <summary>
    ''' Key string behind GGOutList, read only when that list has not yet been loaded or assigned.
    ''' </summary>
    Public Property GGPks As String
        Get
            Return GetPropertyvalue("", "GGPks")
        End Get
        Set(value As String)
            Setvalue(value, "GGPks")
        End Set
    End Property
    Public Property PreviousUpdateTime As Date
        Get
            Return GetPropertyvalue(Nothing, "PreviousUpdateTime")
        End Get
        Set(value As Date)
            Setvalue(value, "PreviousUpdateTime")
        End Set
    End Property

    ''' <summary>
    ''' Getters pass Nothing as the default and the column name to GetPropertyvalue; the result is
    ''' converted to the property's declared type on return.
    ''' </summary>
    Public Property Cash_In As Long
        Get
            Return GetPropertyvalue(Nothing, "Cash_In")
        End Get
        Set(value As Long)
            Setvalue(value, "Cash_In")
        End Set
    End Property

    Public Property TicketedFundsIn As Long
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

    Public Property FundsOut As Long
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

    Public Property LastUpdatedTime As Date
        Get
            Return GetPropertyvalue(Nothing, "LastUpdatedTime")
        End Get
        Set(value As Date)
            Setvalue(value, "LastUpdatedTime")
        End Set
    End Property

    Public Property LastResetTime As Date
        Get
            Return GetPropertyvalue(Nothing, "LastResetTime")
        End Get
        Set(value As Date)
            Setvalue(value, "LastResetTime")
        End Set
    End Property

    ''' <summary>
    ''' The JSON names are literal dotted keys; Newtonsoft.Json treats them as single flat property
    ''' names, not as nested objects.
    ''' </summary>
    <JsonProperty(PropertyName:="protocol.GamePlay.NonMonetary.GamesPlayedCount")>
    Public Overridable Property GamesPlayed As Long
        Get
            Return GetPropertyvalue(Nothing, "GamesPlayed")
        End Get
        Set(value As Long)
            Setvalue(value, "GamesPlayed")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.FundsIn.Debit.NonElectronic")>
    Public Overridable Property Debit_Non_Electronic As Long
        Get
            Return GetPropertyvalue(Nothing, "Debit_Non_Electronic")
        End Get
        Set(value As Long)
            Setvalue(value, "Debit_Non_Electronic")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.FundsIn.Debit.Electronic")>
    Public Overridable Property Debit_Electronic As Long
        Get
            Return GetPropertyvalue(Nothing, "Debit_Electronic")
        End Get
        Set(value As Long)
            Setvalue(value, "Debit_Electronic")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.HandpayAndVoucher")>
    Public Overridable Property HandpayAndVoucher As Long
        Get
            Return GetPropertyvalue(Nothing, "HandpayAndVoucher")
        End Get
        Set(value As Long)
            Setvalue(value, "HandpayAndVoucher")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.Cash")>
    Public Overridable Property Credit_Cash As Long
        Get
            Return GetPropertyvalue(Nothing, "Credit_Cash")
        End Get
        Set(value As Long)
            Setvalue(value, "Credit_Cash")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.FundsOut.Credit.Electronic")>
    Public Overridable Property Credit_Electronic As Long
        Get
            Return GetPropertyvalue(Nothing, "Credit_Electronic")
        End Get
        Set(value As Long)
            Setvalue(value, "Credit_Electronic")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.GamePlay.Credit.Turnover")>
    Public Overridable Property Turnover As Long
        Get
            Return GetPropertyvalue(Nothing, "Turnover")
        End Get
        Set(value As Long)
            Setvalue(value, "Turnover")
        End Set
    End Property

    <JsonProperty(PropertyName:="protocol.GamePlay.Debit.GameAndSAPWon")>
    Public Overridable Property GameAndSAPWon As Long
        Get
            Return GetPropertyvalue(Nothing, "GameAndSAPWon")
        End Get
        Set(value As Long)
            Setvalue(value, "GameAndSAPWon")
        End Set
    End Property

    ''' <summary>
    ''' Cashable is read and written independently here; Setfundsout does not include it in
    ''' FundsOut.
    ''' </summary>
    <JsonProperty(PropertyName:="protocol.Credit.Credit.Cashable")>
    Public Overridable Property Cashable As Long
        Get
            Return GetPropertyvalue(Nothing, "Cashable")
        End Get
        Set(value As Long)
            Setvalue(value, "Cashable")
        End Set
    End Property

    ''' <summary>
    ''' Hidden from JSON because UpdateTimeString carries this value under the key from.updatedTime
    ''' in a fixed text format.
    ''' </summary>
    <JsonIgnore>
    Public Overridable Property UpdateTime As Date
        Get
            Return GetPropertyvalue(Nothing, "UpdateTime")
        End Get
        Set(value As Date)
            Setvalue(value, "UpdateTime")

        End Set
    End Property

    ''' <summary>
    ''' Hidden from JSON because ReadTimeString carries this value under the key ReadTime.
    ''' </summary>
    <JsonIgnore>
    Public Overridable Property ReadTime As Date
        Get
            Return GetPropertyvalue(Nothing, "ReadTime")
        End Get
        Set(value As Date)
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
    ''' Changes only this instance's target table; it does not affect the other instances or the
    ''' shared DB helper.
    ''' </summary>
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
    ''' Formats with the invariant culture so the text is the same on any machine, day first, with
    ''' milliseconds.
    ''' </summary>
    <JsonProperty(PropertyName:="ReadTime")>
    Public Property ReadTimeString As String
        Get
            Dim read = ReadTime.ToString("dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture)
            Return read
        End Get
        Set(value As String)
            ' The 1900 value is only a placeholder for the out argument; TryParseExact overwrites
            ' it, and on failure it is never assigned.
            Dim dt As Date = #1/1/1900#
            ' The input must match the pattern exactly, so text without the .fff milliseconds part
            ' or with a month-first order fails and leaves ReadTime unchanged instead of throwing.
            If DateTime.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture, Nothing, dt) Then
                ReadTime = dt
            End If
        End Set
    End Property

    <JsonProperty(PropertyName:="from.updatedTime")>
    Public Property UpdateTimeString As String
        Get
            Dim read = UpdateTime.ToString("dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture)
            Return read
        End Get
        Set(value As String)
            Dim dt As Date = #1/1/1900#
            ' Same exact-format rule as ReadTimeString: a mismatched string silently keeps the
            ' previous UpdateTime.
            If DateTime.TryParseExact(value, "dd/MM/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture, Nothing, dt) Then
                UpdateTime = dt
            End If
        End Set
    End Property


    ''' <summary>
    ''' Recomputes FundsOut from the three credit-out counters and overwrites any earlier value; for
    ''' example, Credit_Cash 100, Credit_Electronic 50 and HandpayAndVoucher 25 give FundsOut 175.
    ''' </summary>
    Public Sub Setfundsout()
        Dim total As Long
        total += Me.Credit_Cash
        total += Me.Credit_Electronic
        total += Me.HandpayAndVoucher
        Me.FundsOut = total
    End Sub

    ''' <summary>
    ''' Reports the flag set by Forceinsert so the base save logic can decide whether the key column
    ''' is written on insert.
    ''' </summary>
    Public Overrides ReadOnly Property IncludePKInInsert As Boolean
        Get
            Return _insertIncludesPk
        End Get
    End Property

    ''' <summary>
    ''' One-way switch: nothing in this class turns it back off, so it applies to every later insert
    ''' of this instance.
    ''' </summary>
    Public Sub Forceinsert()
        _insertIncludesPk = True
    End Sub
    ''' <summary>
    ''' Backing caches for the GG lists; Nothing means not loaded yet, which triggers a database
    ''' lookup on the next get.
    ''' </summary>
    Dim _GGOutList As List(Of TempGlobalGaming)
    Dim _GGinList As List(Of TempGlobalGaming)
    ''' <summary>
    ''' Set by callers; GMID reads through it and yields Nothing while it is unset.
    ''' </summary>
    Public EGM_Parent As EGM


    Public Property GGOutList As List(Of TempGlobalGaming)
        Get
            ' Loads only once: after a list has been loaded or assigned, later changes to GGPks
            ' are not re-read.
            If _GGOutList Is Nothing Then
                Dim pks As String = Me.GGPks
                If pks <> "" Then
                    _GGOutList = TempGlobalGaming.DB.FindFrompks(Of TempGlobalGaming)(CR.CSV.Converter.Getlonglist(pks))
                End If
            End If
            ' Also covers the case where the lookup itself returns Nothing, so callers always get
            ' a list to iterate.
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
            ' An empty GGPKsIn gives an empty list that is cached, so a key string filled in later
            ' is not picked up until the list is set to Nothing.
            If _GGinList Is Nothing Then
                Dim pks As String = Me.GGPKsIn
                If pks <> "" Then
                    _GGinList = TempGlobalGaming.DB.FindFrompks(Of TempGlobalGaming)(CR.CSV.Converter.Getlonglist(pks))
                Else
                    'logic hole since we dont have all pks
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
            ' The null-conditional operator returns Nothing instead of throwing when no parent EGM
            ' is attached.
            Return Me.EGM_Parent?.egmElectronicId
        End Get
    End Property


    Public Class DBF : Inherits AMDBF

        ''' <summary>
        ''' Only DoNotInclude changes the query in GetDataByLongsession; Include adds no filter.
        ''' </summary>
        Public Enum IncludeCurrent
            Include = 1
            DoNotInclude = 2
        End Enum
        ''' <summary>
        ''' Returns the first matching row, or Nothing when no row has that key.
        ''' </summary>
        Public Function GetOneByPK(Of t As {AAMeterdata, New})(pk As Long) As t
            Dim _q = BPQuery.GetNewSelectquery(Of t)()
            _q.Where(Prop.PrimaryKey, pk, False)

            Dim dic As Dictionary(Of Object, t) = _q.GetDictFromQuery(Of t)(Serv, Nothing)
            Dim OutObj As t
            If dic.Count > 0 Then
                OutObj = dic.Values(0)
            End If
            Return OutObj
        End Function

        ''' <summary>
        ''' Returns rows updated in roughly the last 50 minutes, highest key first; at 10:00 that
        ''' means UpdateTime after 09:10.
        ''' </summary>
        Public Function Gettoplastminutes(Of t As {AAMeterdata, New})() As Dictionary(Of Object, t)
            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            sq.OrderDescending(Prop.PrimaryKey, -1)
            sq.WhereGreaterThan(Prop.UpdateTime, Now.AddMinutes(-50), False)
            'add query
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)
        End Function

        ''' <summary>
        ''' Rows for one reset number whose HandpayAndVoucher is non-zero, ordered by ascending key;
        ''' rows from every EGM are included.
        ''' </summary>
        Public Function ZSearchLastSession(Of t As {AAMeterdata, New})(resetno As Long) As Dictionary(Of Object, t)


            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            sq.WhereNotEqual(Prop.HandpayAndVoucher, 0, False)
            sq.Where(Prop.ResetNo, resetno, False)
            sq.OrderAscending(Prop.PrimaryKey, -1)
            'add query
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)
        End Function

        ''' <summary>
        ''' Same filter as the other overload but limited to one EGM, so egm must not be Nothing.
        ''' </summary>
        Public Function ZSearchLastSession(Of t As {AAMeterdata, New})(egm As EGM, resetno As Long) As Dictionary(Of Object, t)
            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            sq.WhereNotEqual(Prop.HandpayAndVoucher, 0, False)
            sq.Where(Prop.EGM_ID, egm.PrimaryKey, False)
            sq.Where(Prop.ResetNo, resetno, False)
            sq.OrderAscending(Prop.PrimaryKey, -1)
            'add query
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)
        End Function


        ''' <summary>
        ''' Finds rows for egmout whose UpdateTime lies within ts either side of dt and whose
        ''' FundsOut does not exceed the ticket amount; with dt 12:00 and ts two minutes the window
        ''' is 11:58 to 12:02, both ends included.
        ''' </summary>
        Public Function GetallatSameegm(Of t As {AAMeterdata, New})(dt As Date, gg As TempGlobalGaming, egmout As EGM, ts As TimeSpan) As Dictionary(Of Object, t)
            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            sq.WhereLessorEqual(Prop.UpdateTime, dt + ts, False)
            sq.WhereGreaterOrEqual(Prop.UpdateTime, dt - ts, False)
            sq.OrderDescending(Prop.PrimaryKey, -1)
            sq.WhereLessorEqual(Prop.FundsOut, gg.TicketOutAmount, False)

            'add query
            sq.Where(Prop.EGM_ID, egmout.PrimaryKey, False)
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)
        End Function


        ''' <summary>
        ''' Uses the same two-sided time window but needs HandpayAndVoucher to equal the ticket
        ''' amount exactly, on the EGM found through gg.egmOut.
        ''' </summary>
        Public Function SearchExactWatchFundsOut(Of t As {AAMeterdata, New})(dt As Date, gg As TempGlobalGaming, ts As TimeSpan) As t

            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            sq.WhereLessorEqual(Prop.UpdateTime, dt + ts, False)
            sq.WhereGreaterOrEqual(Prop.UpdateTime, dt - ts, False)
            sq.Where(Prop.HandpayAndVoucher, gg.TicketOutAmount, False)
            sq.OrderDescending(Prop.PrimaryKey, -1)

            'add query
            sq.Where(Prop.EGM_ID, gg.egmOut.PrimaryKey, False)

            Dim dic As Dictionary(Of Object, t) = sq.GetDictFromQuery(Of t)(Serv, Nothing)
            ' Returns a row only when the match is unique; zero or several matches both yield
            ' Nothing, so the caller cannot tell those cases apart.
            If dic.Count = 1 Then
                Return dic.Values(0)
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Looks back only: the window runs from timeinminutes before dt up to dt, so with dt 12:00
        ''' and 5 minutes it spans 11:55 to 12:00.
        ''' </summary>
        Public Function ZSearchWatchAmountFundsOut(Of t As {AAMeterdata, New})(dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As t

            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            sq.WhereGreaterOrEqual(Prop.UpdateTime, dt.AddMinutes(0 - timeinminutes), False)
            sq.WhereLessorEqual(Prop.UpdateTime, dt, False)
            sq.Where(Prop.HandpayAndVoucher, amount, False)
            ' Leaves out rows from the caller's current session so only an earlier session can
            ' match.
            sq.WhereNotEqual(Prop.Session_ID, currentsessionid, False)

            sq.OrderDescending(Prop.PrimaryKey, -1)

            'add query
            Dim dic As Dictionary(Of Object, t) = sq.GetDictFromQuery(Of t)(Serv, Nothing)
            ' Several matches are possible; the first entry of the dictionary built from the
            ' descending-key query is returned.
            If dic.Count > 0 Then
                Return dic.Values(0)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Reads every row with no filter, ordered by EGM_ID, so the result grows with the whole
        ''' table.
        ''' </summary>
        Public Function GetMeterData(Of t As {AAMeterdata, New})() As Dictionary(Of Object, t)
            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            sq.OrderAscending(Prop.EGM_ID, -1)
            'add query
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)
        End Function
        ''' <summary>
        ''' Filters on LongSession_ID; with DoNotInclude it also drops rows whose Session_ID equals
        ''' the same id value.
        ''' </summary>
        Public Function GetDataByLongsession(Of t As {AAMeterdata, New})(longsessionid As Long, bincludecurrent As AAMeterdata.DBF.IncludeCurrent) As Dictionary(Of Object, t)
            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            If bincludecurrent = AAMeterdata.DBF.IncludeCurrent.DoNotInclude Then
                sq.WhereNotEqual(Prop.Session_ID, longsessionid, False)
            End If
            sq.Where(Prop.LongSession_ID, longsessionid, False)

            'add query
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)

        End Function

        ''' <summary>
        ''' Both the session id and the EGM id must match; an empty dictionary means no readings for
        ''' that pair.
        ''' </summary>
        Public Function GetDataBysession(Of t As {AAMeterdata, New})(sessionid As Long, egmid As Integer) As Dictionary(Of Object, t)
            Dim sq = BPQuery.GetNewSelectquery(Of t)()
            sq.Where(Prop.Session_ID, sessionid, False)
            sq.Where(Prop.EGM_ID, egmid, False)

            'add query
            Return sq.GetDictFromQuery(Of t)(Serv, Nothing)

        End Function

        Public Sub saveMe()
        End Sub

    End Class

End Class
End Namespace
