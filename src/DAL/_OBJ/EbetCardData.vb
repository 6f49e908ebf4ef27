' Maps rows of the EbetCardData table, keyed by EbetCardData_ID, each holding an event time, read
' time, amount, member and machine details and an optional MeterData_ID link. Properties read and
' write column values by name, the shared lProp supplies the same names as BuilderProp fields for
' building queries, and the shared DBF runs those queries. Most DBF lookups work within a time
' window around a supplied moment. They split rows on MeterData_ID: null or 0 counts as not yet
' linked, and a value above 0 counts as linked. Both shared instances are created on first access
' and then reused.
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports DAL.Serv

Namespace OBJ
Public Class EbetCardData
    Inherits BPDRObject
    Private Shared _dbf As DBF
    ''' <summary>
    ''' Created on first read and then shared by every EbetCardData object and caller.
    ''' </summary>
    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    Private Shared _Prop As lProp
    ''' <summary>
    ''' Built once; its fields supply the column names that every DBF lookup below uses.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If

            Return _Prop
        End Get
    End Property

    Public Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveoneProperty(ByVal sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing)
    End Sub

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "EbetCardDatas"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "EbetCardData_ID"
        End Get
    End Property

    ''' <summary>
    ''' Hands back a new lProp, separate from the shared Prop instance.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
        Return New lProp
    End Function

    Public Overridable Property ReadTime As DateTime
        Get
            Return GetPropertyvalue(Nothing, "ReadTime")
        End Get
        Set(value As DateTime)
            Setvalue(value, "ReadTime")
        End Set
    End Property
    Public Overridable Property EventTime As DateTime
        Get
            Return GetPropertyvalue(Nothing, "EventTime")
        End Get
        Set(value As DateTime)
            Setvalue(value, "EventTime")
        End Set
    End Property

    ''' <summary>
    ''' Note thta Dec amount for playsafe is atctually cents so divid by 100 to match magnets decimal
    ''' </summary>
    Public Overridable Property MVTAmount As Double
        Get
            Return GetPropertyvalue(Nothing, "MVTAmount")
        End Get
        Set(value As Double)
            Setvalue(value, "MVTAmount")
        End Set
    End Property

    Public Overridable Property Badge As Integer
        Get
            Return GetPropertyvalue(Nothing, "Badge")
        End Get
        Set(value As Integer)
            Setvalue(value, "Badge")
        End Set
    End Property

    Public Overridable Property MembName As String
        Get
            Return GetPropertyvalue(Nothing, "MembName")
        End Get
        Set(value As String)
            Setvalue(value, "MembName")
        End Set
    End Property

    Public Overridable Property MchnLocn As Integer
        Get
            Return GetPropertyvalue(Nothing, "MchnLocn")
        End Get
        Set(value As Integer)
            Setvalue(value, "MchnLocn")
        End Set
    End Property

    Public Overridable Property VenueId As String
        Get
            Return GetPropertyvalue(Nothing, "VenueId")
        End Get
        Set(value As String)
            Setvalue(value, "VenueId")
        End Set
    End Property

    ''' <summary>
    ''' Several DBF lookups filter this column on SelteToEventTypes.CardOut.
    ''' </summary>
    Public Overridable Property CardDataType As NMPApp.Ebet.SelteToEventTypes
        Get
            Return GetPropertyvalue(Nothing, "CardDataType")
        End Get
        Set(value As NMPApp.Ebet.SelteToEventTypes)
            Setvalue(value, "CardDataType")
        End Set
    End Property

    Public Overridable Property EventCode As Double
        Get
            Return GetPropertyvalue(Nothing, "EventCode")
        End Get
        Set(value As Double)
            Setvalue(value, "EventCode")
        End Set
    End Property

    Public Overridable Property SubType As Double
        Get
            Return GetPropertyvalue(Nothing, "SubType")
        End Get
        Set(value As Double)
            Setvalue(value, "SubType")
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

    ''' <summary>
    ''' The DBF lookups treat zero or a database null here as a row not yet linked, and a value
    ''' above 0 as linked.
    ''' </summary>
    Public Overridable Property MeterData_ID As Long
        Get
            Return GetPropertyvalue(Nothing, "MeterData_ID")
        End Get
        Set(value As Long)
            Setvalue(value, "MeterData_ID")
        End Set
    End Property


    ''' <summary>
    ''' Divides the stored amount by 100, so a stored 2550 reads as 25.5. Queries compare against
    ''' MVTAmount, not against this derived value.
    ''' </summary>
    Public ReadOnly Property MVTAmountDec As Double
        Get
            Return MVTAmount / 100.0
        End Get
    End Property

    Public Class DBF
        Inherits AMDBFGen(Of EbetCardData)


        ''' <summary>
        ''' Takes at most one row for the machine that has an EventTime no earlier than 20 minutes
        ''' before dtnow and a MeterData_ID above 0, newest EventTime first. For dtnow 10:30 the
        ''' window starts at 10:10 and has no upper bound. Returns Nothing when no row qualifies.
        ''' </summary>
        Public Function GetLastMovementActionedOnMachine(Of t As {EbetCardData, New})(ByVal dtnow As Date, ByVal egmid As Integer) As t

            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            comm.TOP = 1
            comm.Where(Prop.EGM_ID, egmid, False)
            comm.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20), False)
            comm.WhereGreaterThan(Prop.MeterData_ID, 0, False)
            comm.OrderDescending(Prop.EventTime, -1)
            Dim dar = comm.GetDictFromQuery(Of t)(srv, Nothing)

            If dar.Count > 0 Then
                Return dar.Values(0)
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Keeps CardOut rows for the machine whose EventTime lies within minutes on either side of
        ''' dt, highest primary key first; dt 14:00 with minutes 5 gives 13:55 to 14:05. A negative
        ''' minutes puts the lower bound above the upper bound, so no row can match.
        ''' </summary>
        Public Function GetCardOutAt(Of t As {EbetCardData, New})(ByVal dt As DateTime, ByVal minutes As Integer, ByVal egmid As Integer) As Dictionary(Of Object, t)
            ' Builds the query through the generic BPQuery helper for t, instead of the DBF's own
            ' GetNewSelectquery that the other lookups use.
            Dim comm As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            comm.OrderDescending(Prop.PrimaryKey, -1)
            comm.WhereLessorEqual(Prop.EventTime, dt.AddMinutes(minutes), False)
            comm.WhereGreaterOrEqual(Prop.EventTime, dt.AddMinutes(-minutes), False)
            comm.Where(Prop.CardDataType, NMPApp.Ebet.SelteToEventTypes.CardOut, False)
            comm.Where(Prop.EGM_ID, egmid, False)
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)
        End Function


        ''' <summary>
        ''' Applies only a lower bound: every row of any machine and type with EventTime at or after
        ''' dt minus minutes, highest primary key first.
        ''' </summary>
        Public Function GetAllGreater(Of t As {EbetCardData, New})(ByVal dt As DateTime, ByVal minutes As Integer) As Dictionary(Of Object, t)
            Dim comm As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            comm.OrderDescending(Prop.PrimaryKey, -1)
            comm.WhereGreaterOrEqual(Prop.EventTime, dt.AddMinutes(-minutes), False)
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Looks for unlinked rows with EGM_ID 0 and the given event type, whose MVTAmount equals
        ''' amount exactly and whose EventTime falls within one minute of dtupdate. The amount must
        ''' be in stored units, not the divided MVTAmountDec value, and as a Double it matches only
        ''' an identical stored value.
        ''' </summary>
        Public Function GetExactfundsforamountNOEGM(Of t As {EbetCardData, New})(ByVal dtupdate As DateTime, ByVal amount As Double, ByVal eventtype As NMPApp.Ebet.SelteToEventTypes) As Dictionary(Of Object, t)
            Dim c0 As New EbetCardData
            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            comm.Where(Prop.EGM_ID, 0, False)
            comm.Where(Prop.CardDataType, eventtype, False)
            comm.WhereGreaterOrEqual(Prop.EventTime, dtupdate.AddMinutes(-1), False)
            comm.WhereLessorEqual(Prop.EventTime, dtupdate.AddMinutes(1), False)
            comm.Where(Prop.MVTAmount, amount, False)
            ' Built as raw text so that both null and 0 pass in one OR condition. Only the column
            ' name from lProp is inserted into the text, never a caller value.
            comm.Where("(" & Prop.MeterData_ID.PropName & " is Null or " & Prop.MeterData_ID.PropName & " = 0)", False)
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)
        End Function


        ''' <summary>
        ''' Uses the same 20-minute lookback and unlinked test as GetRecentNotUpdated, but keeps
        ''' only CardOut rows for the machines in egmidlst, ordered by oldest EventTime first.
        ''' </summary>
        Public Function GetRecentNotUpdatedFromlist(Of t As {EbetCardData, New})(ByVal dtnow As Date, ByVal egmidlst As List(Of Integer)) As Dictionary(Of Object, t)

            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            comm.Wherein(Prop.EGM_ID, egmidlst, False, False)
            comm.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20), False)
            comm.Where(Prop.CardDataType, NMPApp.Ebet.SelteToEventTypes.CardOut, False)
            comm.Where("(" & Prop.MeterData_ID.PropName & " is Null or " & Prop.MeterData_ID.PropName & " = 0)", False)
            comm.OrderAscending(Prop.EventTime, -1)
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)

        End Function

        ''' <summary>
        ''' Returns every unlinked row of any machine and type from the 20 minutes before dtnow,
        ''' with no order set.
        ''' </summary>
        Public Function GetallRecentNotUpdated(Of t As {EbetCardData, New})(ByVal dtnow As Date) As Dictionary(Of Object, t)

            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            comm.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20), False)
            comm.Where("(" & Prop.MeterData_ID.PropName & " is Null or " & Prop.MeterData_ID.PropName & " = 0)", False)
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Returns unlinked rows of any type for one machine from the 20 minutes before dtnow. It
        ''' selects the complement of the MeterData_ID-above-0 test in
        ''' GetLastMovementActionedOnMachine.
        ''' </summary>
        Public Function GetRecentNotUpdated(Of t As {EbetCardData, New})(ByVal dtnow As Date, ByVal egmid As Integer) As Dictionary(Of Object, t)

            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            comm.Where(Prop.EGM_ID, egmid, False)
            comm.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20), False)
            comm.Where("(" & Prop.MeterData_ID.PropName & " is Null or " & Prop.MeterData_ID.PropName & " = 0)", False)
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)

        End Function
        Public Function SampleSelecttDictionary(Of t As {EbetCardData, New})() As Dictionary(Of Object, t)
            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        Public Sub SampleDelete()
            Dim comm As Bpobject.DeleteQuery = GetNewDeletequery()
            srv.ExecuteCommand(comm.GetComand)
            comm = Nothing
        End Sub

        Public Sub SampleUpdate()
            Dim comm As Bpobject.Updatequery = GetNewUpdatequery()
            srv.ExecuteCommand(comm.GetComand)
            comm = Nothing
        End Sub


    End Class

    Public Class lProp
        Inherits Bpobject.BPHolder

        ''' <summary>
        ''' Each string must equal the one the matching property passes to GetPropertyvalue and
        ''' Setvalue, or queries built from these fields would target a different column from the
        ''' one the property reads.
        ''' </summary>
        Public EventTime As New Bpobject.BuilderProp("EventTime")
        Public MVTAmount As New Bpobject.BuilderProp("MVTAmount")
        Public Badge As New Bpobject.BuilderProp("Badge")
        Public MembName As New Bpobject.BuilderProp("MembName")
        Public MchnLocn As New Bpobject.BuilderProp("MchnLocn")
        Public VenueId As New Bpobject.BuilderProp("VenueId")
        Public CardDataType As New Bpobject.BuilderProp("CardDataType")
        Public EventCode As New Bpobject.BuilderProp("EventCode")
        Public SubType As New Bpobject.BuilderProp("SubType")
        Public EGM_ID As New Bpobject.BuilderProp("EGM_ID")
        Public MeterData_ID As New Bpobject.BuilderProp("MeterData_ID")
        Public ReadTime As New Bpobject.BuilderProp("ReadTime")


        ''' <summary>
        ''' Passes the EbetCardData type to the base BPHolder so the holder is tied to this class.
        ''' </summary>
        Public Sub New()
            MyBase.New(GetType(EbetCardData))
        End Sub

    End Class

End Class

End Namespace
