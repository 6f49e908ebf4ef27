' Two record classes, each mapped to one table through the BPDRObject base, with typed properties
' that read and write values through GetPropertyvalue and Setvalue under string keys matching
' their column names. Each class lazily creates one shared DBF that builds and runs its queries
' and one shared lProp whose BuilderProp fields name the columns those queries filter and sort on.
' The save methods on an instance all hand the object to the shared DBF. AMLMiscAlert holds
' configurable alert settings and exposes them through alert and naming interfaces. EbetCardData
' holds per-machine card events, and its queries search time windows around a given moment, mostly
' for rows whose MeterData_ID is still null or 0.
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports DAL.Serv
Imports CR
Imports SQLLib.ClassExtensions
Imports NMPApp
Imports NMPApp.PlaySafe
Imports NMPApp.Ebet

Namespace OBJ
    ''' <summary>
    ''' A row of AMLMiscAlerts keyed by AMLMiscAlert_ID. It implements the alert-source and naming
    ''' interfaces so code working with those interfaces can read its NotificationID, name and
    ''' Site_ID without knowing this type.
    ''' </summary>
    Public Class AMLMiscAlert
        Inherits BPDRObject
        Implements IAlertSourceType
        Implements INameObject
        Implements ICoreObject

#Region "Required Code For Everything system"
        Public Sub New()
            MyBase.new()
        End Sub
        ''' <summary>
        ''' The shared DBF is created on first access to DB and reused afterwards by every
        ''' AMLMiscAlert instance and every caller of DB.
        ''' </summary>
        Private Shared _dbf As AMLMiscAlert.DBF
        Public Shared ReadOnly Property DB() As AMLMiscAlert.DBF
            Get
                If _dbf Is Nothing Then
                    _dbf = New AMLMiscAlert.DBF()
                End If
                Return _dbf
            End Get
        End Property

        ''' <summary>
        ''' SaveParamProps and SaveProps pass their chosen properties to DB.SaveObject,
        ''' SaveoneProperty passes a single property to DB.SaveOneproperty, and SaveMe passes
        ''' Nothing in place of a property list.
        ''' </summary>
        Public Overloads Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub
        Public Overloads Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub
        Public Overloads Sub SaveoneProperty(sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub
        Public Overloads Sub SaveMe()
            DB.SaveObject(Me, Nothing)
        End Sub
#End Region


        ''' <summary>
        ''' This table name and the primary key name below must match the database schema, because
        ''' the query builder reads them from here.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "AMLMiscAlerts"
            End Get
        End Property


        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "AMLMiscAlert_ID"
            End Get
        End Property


        ''' <summary>
        ''' Returns a new lProp each call rather than the shared Prop instance.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As BPHolder
            Return New lProp
        End Function

        Public Class DBF
            Inherits AMDBFGen(Of AMLMiscAlert)
            ''' <summary>
            ''' Filters only on AlertType equal to stype. The generic t lets callers get a subclass
            ''' of AMLMiscAlert back in the dictionary.
            ''' </summary>
            Public Function GetallfByType(Of t As {New, AMLMiscAlert})(stype As AmlMiscAlertType) As Dictionary(Of Object, t)
                Dim x As SelectQuery = GetNewSelectquery()
                x.Where(Prop.AlertType, stype)
                Return x.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Matches FundsThreshold exactly against an Integer, while the property is a Double,
            ''' so a stored 500.5 can never match. With no rows it returns Nothing. With several
            ''' rows it returns the first dictionary value, and no ordering is set on the query.
            ''' </summary>
            Public Function GetOneBythreshold(Of t As {New, AMLMiscAlert})(threshold As Integer) As t
                Dim x As SelectQuery = GetNewSelectquery()
                x.Where(Prop.FundsThreshold, threshold)
                Dim d = x.GetDictFromQuery(Of t)(srv)
                If d.Count > 0 Then
                    Return d.Values(0)
                Else
                    Return Nothing
                End If
            End Function

            ''' <summary>
            ''' Runs a select with no filter, so every row of the table is loaded.
            ''' </summary>
            Public Function SampleSelecttDictionary(Of t As {New, AMLMiscAlert})() As Dictionary(Of Object, t)
                Dim x As SelectQuery = GetNewSelectquery()
                Return x.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' The delete and update queries here are executed with no conditions added in this
            ''' method.
            ''' </summary>
            Public Sub SampleDelete()
                Dim u As DeleteQuery = GetNewDeletequery()
                srv.ExecuteCommand(u.GetComand())
                u = Nothing
            End Sub

            Public Sub SampleUpdate()
                Dim u As Updatequery = GetNewUpdatequery()
                srv.ExecuteCommand(u.GetComand())
                u = Nothing
            End Sub

        End Class


        ''' <summary>
        ''' Created lazily like DB. The DBF queries use its BuilderProp fields to name columns.
        ''' </summary>
        Private Shared _Prop As lProp
        Public Shared ReadOnly Property Prop() As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp
                End If
                Return _Prop
            End Get
        End Property
        Public Class lProp
            Inherits BPHolder
            Public Sub New()
                MyBase.new(GetType(AMLMiscAlert))
            End Sub

            ''' <summary>
            ''' Each BuilderProp string must equal the key used by the matching property below. For
            ''' example, Prop.AlertName and both AlertName and Name use "AlertName".
            ''' </summary>
            Public FundsThreshold As New BuilderProp("FundsThreshold")

            Public AlertName As New BuilderProp("AlertName")
            Public NotificationID As New BuilderProp("NotificationID")
            Public AlertType As New BuilderProp("AlertType")
            Public ColourValue As New BuilderProp("ColourValue")
            Public Enabled As New BuilderProp("Enabled")

            Public MachineType As New BuilderProp("MachineType")
            Public CountThreshold As New BuilderProp("CountThreshold")

            ''' <summary>
            ''' The two reserved columns have no direct meaning here. They back
            ''' AlertOnlyWhenTicketsOutAreFromDifferentMachine and TicketOutMinimum.
            ''' </summary>
            Public ReservedBool As New BuilderProp("ReservedBool")
            Public ReservedSingle As New BuilderProp("ReservedSingle")

        End Class

        ''' <summary>
        ''' Stored in the ReservedBool column, so setting this property or ReservedBool changes the
        ''' same value.
        ''' </summary>
        Public Property AlertOnlyWhenTicketsOutAreFromDifferentMachine As Boolean
            Get
                Return ReservedBool
            End Get
            Set(value As Boolean)
                ReservedBool = value
            End Set
        End Property


        ''' <summary>
        ''' Stored in the ReservedSingle column. Writing TicketOutMinimum = 20 makes ReservedSingle
        ''' read 20.
        ''' </summary>
        Public Property TicketOutMinimum As Single
            Get
                Return ReservedSingle
            End Get
            Set(value As Single)
                ReservedSingle = value
            End Set
        End Property

        Public Overridable Property ReservedSingle As Single
            Get
                Return GetPropertyvalue(Nothing, "ReservedSingle")
            End Get
            Set(ByVal value As Single)
                Setvalue(value, "ReservedSingle")
            End Set
        End Property
        ''' <summary>
        ''' Unlike most getters here, which pass Nothing, this one passes True as the first argument
        ''' to GetPropertyvalue.
        ''' </summary>
        Public Overridable Property ReservedBool As Boolean
            Get
                Return GetPropertyvalue(True, "ReservedBool")
            End Get
            Set(ByVal value As Boolean)
                Setvalue(value, "ReservedBool")
            End Set
        End Property

        Property CountThreshold() As Integer
            Get
                Return GetPropertyvalue(Nothing, "CountThreshold")
            End Get
            Set(value As Integer)
                Setvalue(value, "CountThreshold")
            End Set
        End Property

        ''' <summary>
        ''' Passes MachineAlertTypes.Everything as the first argument where most other getters pass
        ''' Nothing.
        ''' </summary>
        Property MachineType() As MachineAlertTypes
            Get
                Return GetPropertyvalue(MachineAlertTypes.Everything, "MachineType")
            End Get
            Set(value As MachineAlertTypes)
                Setvalue(value, "MachineType")
            End Set
        End Property

        Property Enabled() As Boolean
            Get
                Return GetPropertyvalue(Nothing, "Enabled")
            End Get
            Set(value As Boolean)
                Setvalue(value, "Enabled")
            End Set
        End Property

        Property ColourValue() As Integer
            Get
                Return GetPropertyvalue(Nothing, "ColourValue")
            End Get
            Set(value As Integer)
                Setvalue(value, "ColourValue")
            End Set
        End Property

        Property AlertType As AmlMiscAlertType
            Get
                Return GetPropertyvalue(Nothing, "AlertType")
            End Get
            Set(value As AmlMiscAlertType)
                Setvalue(value, "AlertType")
            End Set
        End Property

        Public Property NotificationID() As Integer Implements IAlertSourceType.NotificationID
            Get
                Return GetPropertyvalue(Nothing, "NotificationID")
            End Get
            Set(ByVal value As Integer)
                Setvalue(value, "NotificationID")
            End Set
        End Property

        ''' <summary>
        ''' AlertName and Name both read and write the same "AlertName" key. Name is the one bound
        ''' to the interfaces, so code using either interface and code using AlertName see the same
        ''' value.
        ''' </summary>
        Public Property AlertName() As String
            Get
                Return GetPropertyvalue(Nothing, "AlertName")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "AlertName")
            End Set
        End Property

        Public Property Name() As String Implements IAlertSourceType.AlertName, INameObject.Name
            Get
                Return GetPropertyvalue(Nothing, "AlertName")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "AlertName")
            End Set
        End Property

        ''' <summary>
        ''' Stored as Double, while GetOneBythreshold queries it with an Integer.
        ''' </summary>
        Public Overridable Property FundsThreshold() As Double
            Get
                Return GetPropertyvalue(Nothing, "FundsThreshold")
            End Get
            Set(ByVal value As Double)
                Setvalue(value, "FundsThreshold")
            End Set
        End Property

        ''' <summary>
        ''' A fixed label identifying this alert source, the same for every row.
        ''' </summary>
        Public ReadOnly Property SourceName As String Implements IAlertSourceType.SourceName
            Get
                Return "AML Alert"
            End Get
        End Property

        ''' <summary>
        ''' Gives naming code the column that holds the name, taken from the shared Prop so it stays
        ''' in step with the BuilderProp string.
        ''' </summary>
        Public ReadOnly Property NameProperty As String Implements INameObject.NameProperty
            Get
                Return Prop.AlertName.PropName
            End Get
        End Property

        Public ReadOnly Property Caption As String Implements INameObject.Caption
            Get
                Return "AMLMiscAlert"
            End Get
        End Property

        ''' <summary>
        ''' An auto-implemented property that keeps its value in a plain field, unlike the other
        ''' properties, which go through Setvalue and GetPropertyvalue.
        ''' </summary>
        Public Property Site_ID As Integer Implements ICoreObject.Site_ID, IAlertSourceType.Site_ID
    End Class

    ''' <summary>
    ''' A row of EbetCardDatas keyed by EbetCardData_ID that records a card event per machine. The
    ''' row has an amount, an event time, an event type and an optional link to a MeterData_ID.
    ''' </summary>
    Public Class EbetCardData
        Inherits BPDRObject

#Region "Required Code For Everything system"
        Public Sub New()
            MyBase.new()
        End Sub
        ''' <summary>
        ''' Lazily created on first access to DB and then shared by all EbetCardData instances.
        ''' </summary>
        Private Shared _dbf As DBF
        Public Shared ReadOnly Property DB() As DBF
            Get
                If _dbf Is Nothing Then
                    _dbf = New DBF()
                End If
                Return _dbf
            End Get
        End Property

        Public Overloads Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub
        Public Overloads Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub
        Public Overloads Sub SaveoneProperty(sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub
        Public Overloads Sub SaveMe()
            DB.SaveObject(Me, Nothing)
        End Sub
#End Region

        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "EbetCardDatas"
            End Get
        End Property


        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "EbetCardData_ID"
            End Get
        End Property


        Public Overrides Function GetNewBPholder() As BPHolder
            Return New lProp
        End Function

        Public Class DBF
            Inherits AMDBFGen(Of EbetCardData)
            ''' <summary>
            ''' Returns the newest row (Top 1, by EventTime descending) for one machine in the 20
            ''' minutes up to and beyond dtnow that already has MeterData_ID &gt; 0. For dtnow 10:30
            ''' it looks at EventTime &gt;= 10:10. With no match the Else branch is empty and the
            ''' function ends, so the caller gets Nothing.
            ''' </summary>
            Public Function GetLastMovementActionedOnMachine(Of t As {New, EbetCardData})(ByVal dtnow As Date, egmid As Integer) As t
                Dim x = GetNewSelectquery()
                x.Top = 1
                x.Where(EbetCardData.Prop.EGM_ID, egmid)
                x.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20))
                x.WhereGreaterThan(Prop.MeterData_ID, 0)

                x.OrderDescending(Prop.EventTime)
                Dim d = x.GetDictFromQuery(Of t)(srv)
                If d.Count > 0 Then
                    Return d.Values(0)
                Else

                End If
            End Function
            ''' <summary>
            ''' A symmetric window of ±minutes around dt, restricted to CashOut events on one
            ''' machine, with the highest primary key first. For dt 14:00 and minutes 5 it covers
            ''' 13:55 through 14:05 inclusive. A minutes value of 0 matches only the exact time, and
            ''' a negative value makes the lower bound later than the upper one, so nothing matches.
            ''' </summary>
            Public Function GetCardOutAt(Of t As {New, EbetCardData})(ByVal dt As Date, ByVal minutes As Integer, ByVal egmid As Integer) As Dictionary(Of Object, t)
                Dim x = SQLLib.ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
                x.OrderDescending(Prop.PrimaryKey)
                x.WhereLessorEqual(Prop.EventTime, dt.AddMinutes(minutes))
                x.WhereGreaterOrEqual(Prop.EventTime, dt.AddMinutes(-minutes))
                x.Where(Prop.CardDataType, SelteToEventTypes.CashOut)
                x.Where(Prop.EGM_ID, egmid)
                Return x.GetDictFromQuery(Of t)(srv)
            End Function


            ''' <summary>
            ''' Every row of any machine and type with EventTime at or after dt minus minutes,
            ''' ordered highest primary key first. Nothing limits how late an EventTime can be.
            ''' </summary>
            Public Function GetAllGreater(Of t As {New, EbetCardData})(ByVal dt As Date, ByVal minutes As Integer) As Dictionary(Of Object, t)
                Dim x = SQLLib.ObjectBased.Bpobject.BPQuery.GetNewSelectquery(Of t)()
                x.OrderDescending(Prop.PrimaryKey)
                x.WhereGreaterOrEqual(Prop.EventTime, dt.AddMinutes(-minutes))
                Return x.GetDictFromQuery(Of t)(srv)
            End Function
            ''' <summary>
            ''' Finds events with no known machine (EGM_ID 0) of the given type within one minute
            ''' either side of dtupdate, whose stored MVTAmount equals amount exactly and which are
            ''' not yet linked to meter data. For dtupdate 09:00:30 the window is 08:59:30 to
            ''' 09:01:30. The amount is compared in the raw stored unit, not the /100 value of
            ''' MVTAmountDec.
            ''' </summary>
            Public Function GetExactfundsforamountNOEGM(Of t As {New, EbetCardData})(ByVal dtupdate As Date, ByVal amount As Double, ByVal eventtype As SelteToEventTypes) As Dictionary(Of Object, t)
                Dim tx As New EbetCardData
                Dim x As SelectQuery = GetNewSelectquery()
                x.Where(Prop.EGM_ID, 0) 'shows that the egmid is unknown.
                x.Where(Prop.CardDataType, eventtype)
                x.WhereGreaterOrEqual(Prop.EventTime, dtupdate.AddMinutes(-1))
                x.WhereLessorEqual(Prop.EventTime, dtupdate.AddMinutes(1))
                x.Where(Prop.MVTAmount, amount)
                ' A raw condition string built from the column name treats both null and 0 as not
                ' linked, because a plain equality filter would not match null.
                x.Where("(" & Prop.MeterData_ID.PropName & " is Null or " & Prop.MeterData_ID.PropName & " = 0)")

                Return x.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' CashOut events from any machine in egmidlst within the same 20-minute lookback as
            ''' the other recent queries, not yet linked to meter data, ordered oldest first.
            ''' </summary>
            Public Function GetRecentNotUpdatedFromlist(Of t As {New, EbetCardData})(ByVal dtnow As Date, egmidlst As List(Of Integer)) As Dictionary(Of Object, t)
                Dim x = GetNewSelectquery()
                x.Wherein(EbetCardData.Prop.EGM_ID, egmidlst)
                x.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20))
                x.Where(Prop.CardDataType, SelteToEventTypes.CashOut)
                x.Where("(" & Prop.MeterData_ID.PropName & " is Null or " & Prop.MeterData_ID.PropName & " = 0)")
                x.OrderAscending(Prop.EventTime)
                Return x.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Any machine and any event type, unlinked, within 20 minutes before dtnow. No
            ''' ordering is set.
            ''' </summary>
            Public Function GetallRecentNotUpdated(Of t As {New, EbetCardData})(ByVal dtnow As Date) As Dictionary(Of Object, t)
                Dim x = GetNewSelectquery()
                x.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20))
                x.Where("(" & Prop.MeterData_ID.PropName & " is Null or " & Prop.MeterData_ID.PropName & " = 0)")
                Return x.GetDictFromQuery(Of t)(srv)
            End Function


            ''' <summary>
            ''' Like GetallRecentNotUpdated but for one machine, still with any event type. The
            ''' 20-minute lookback is repeated in several methods, so changing one leaves the others
            ''' on the old window.
            ''' </summary>
            Public Function GetRecentNotUpdated(Of t As {New, EbetCardData})(ByVal dtnow As Date, egmid As Integer) As Dictionary(Of Object, t)
                Dim x = GetNewSelectquery()
                x.Where(EbetCardData.Prop.EGM_ID, egmid)
                x.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20))
                x.Where("(" & Prop.MeterData_ID.PropName & " is Null or " & Prop.MeterData_ID.PropName & " = 0)")
                Return x.GetDictFromQuery(Of t)(srv)
            End Function
            ''' <summary>
            ''' An unfiltered select of every row. SampleDelete and SampleUpdate below likewise run
            ''' with no conditions added here.
            ''' </summary>
            Public Function SampleSelecttDictionary(Of t As {New, EbetCardData})() As Dictionary(Of Object, t)
                Dim x As SelectQuery = GetNewSelectquery()
                Return x.GetDictFromQuery(Of t)(srv)
            End Function

            Public Sub SampleDelete()
                Dim u As DeleteQuery = GetNewDeletequery()
                srv.ExecuteCommand(u.GetComand())
                u = Nothing
            End Sub

            Public Sub SampleUpdate()
                Dim u As Updatequery = GetNewUpdatequery()
                srv.ExecuteCommand(u.GetComand())
                u = Nothing
            End Sub

        End Class


        Private Shared _Prop As lProp
        Public Shared ReadOnly Property Prop() As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp
                End If
                Return _Prop
            End Get
        End Property
        ''' <summary>
        ''' Holds the column names used by the DBF queries. Each string must match the key used by
        ''' its property getter and setter.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder
            Public Sub New()
                MyBase.new(GetType(EbetCardData))
            End Sub

            Public EventTime As New BuilderProp("EventTime")
            Public MVTAmount As New BuilderProp("MVTAmount")
            Public Badge As New BuilderProp("Badge")
            Public MembName As New BuilderProp("MembName")
            Public MchnLocn As New BuilderProp("MchnLocn")
            Public VenueId As New BuilderProp("VenueId")
            Public CardDataType As New BuilderProp("CardDataType")
            Public EventCode As New BuilderProp("EventCode")
            Public SubType As New BuilderProp("SubType")
            Public EGM_ID As New BuilderProp("EGM_ID")
            Public MeterData_ID As New BuilderProp("MeterData_ID")
            Public ReadTime As New BuilderProp("ReadTime")
        End Class
#Region ""
        ''' <summary>
        ''' Kept apart from EventTime. Every time filter in DBF uses EventTime, not ReadTime.
        ''' </summary>
        Public Overridable Property ReadTime() As DateTime
            Get
                Return GetPropertyvalue(Nothing, "ReadTime")
            End Get
            Set(ByVal value As DateTime)
                Setvalue(value, "ReadTime")
            End Set
        End Property
        Public Overridable Property EventTime() As DateTime
            Get
                Return GetPropertyvalue(Nothing, "EventTime")
            End Get
            Set(ByVal value As DateTime)
                Setvalue(value, "EventTime")
            End Set
        End Property
        Public Overridable Property MVTAmount() As Double
            Get
                Return GetPropertyvalue(Nothing, "MVTAmount")
            End Get
            Set(ByVal value As Double)
                Setvalue(value, "MVTAmount")
            End Set
        End Property
        Public Overridable Property Badge() As Integer
            Get
                Return GetPropertyvalue(Nothing, "Badge")
            End Get
            Set(ByVal value As Integer)
                Setvalue(value, "Badge")
            End Set
        End Property
        Public Overridable Property MembName() As String
            Get
                Return GetPropertyvalue(Nothing, "MembName")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "MembName")
            End Set
        End Property
        Public Overridable Property MchnLocn() As Integer
            Get
                Return GetPropertyvalue(Nothing, "MchnLocn")
            End Get
            Set(ByVal value As Integer)
                Setvalue(value, "MchnLocn")
            End Set
        End Property
        Public Overridable Property VenueId() As String
            Get
                Return GetPropertyvalue(Nothing, "VenueId")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "VenueId")
            End Set
        End Property
        ''' <summary>
        ''' Stored as a SelteToEventTypes value. GetCardOutAt and GetRecentNotUpdatedFromlist
        ''' compare it with CashOut.
        ''' </summary>
        Public Overridable Property CardDataType() As SelteToEventTypes
            Get
                Return GetPropertyvalue(Nothing, "CardDataType")
            End Get
            Set(ByVal value As SelteToEventTypes)
                Setvalue(value, "CardDataType")
            End Set
        End Property
        Public Overridable Property EventCode() As Double
            Get
                Return GetPropertyvalue(Nothing, "EventCode")
            End Get
            Set(ByVal value As Double)
                Setvalue(value, "EventCode")
            End Set
        End Property
        Public Overridable Property SubType() As Double
            Get
                Return GetPropertyvalue(Nothing, "SubType")
            End Get
            Set(ByVal value As Double)
                Setvalue(value, "SubType")
            End Set
        End Property


        ''' <summary>
        ''' GetExactfundsforamountNOEGM treats 0 here as an unknown machine.
        ''' </summary>
        Public Overridable Property EGM_ID() As Integer
            Get
                Return GetPropertyvalue(Nothing, "EGM_ID")
            End Get
            Set(ByVal value As Integer)
                Setvalue(value, "EGM_ID")
            End Set
        End Property

        ''' <summary>
        ''' The DBF queries treat a value above 0 as linked to meter data, and null or 0 as not yet
        ''' linked.
        ''' </summary>
        Public Overridable Property MeterData_ID() As Long
            Get
                Return GetPropertyvalue(Nothing, "MeterData_ID")
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "MeterData_ID")
            End Set
        End Property

        ''' <summary>
        ''' Divides the stored amount by 100, so a stored 2550 reads as 25.5. Queries filter on the
        ''' raw MVTAmount, never on this value.
        ''' </summary>
        Public ReadOnly Property MVTAmountDec As Double
            Get
                Return MVTAmount / 100
            End Get
        End Property

#End Region
    End Class
End Namespace
