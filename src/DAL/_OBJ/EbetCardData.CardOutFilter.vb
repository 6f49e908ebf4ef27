' Maps rows of the EbetCardDatas table to EbetCardData objects and provides ready-made queries
' over them. Each property reads and writes the BPDRObject property store under a string key. The
' nested lProp holds one BuilderProp per column, so queries and partial saves can name columns
' without literal strings. The shared DB instance builds SelectQuery objects, runs them against
' srv and returns dictionaries of typed rows, and the Save methods on each row hand the row back
' to that same DB. Every query except SampleSelecttDictionary filters EventTime relative to a
' supplied time, and five of them also split rows on whether MeterData_ID is above zero or is null
' or zero.
Imports SQLLib
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Imports DAL.Serv
Imports SQLLib.DBFuncs
Imports SQLLib.ObjectBased
Imports NMPApp.Ebet
Imports SQLLib.DR
Imports SQLLib.ObjectBased.Bpobject

Namespace OBJ


    ''' <summary>
    ''' Column values live in the base class property store rather than in fields, so every property
    ''' get and set goes through GetPropertyvalue or Setvalue with the column name as key.
    ''' </summary>
    Public Class EbetCardData

        Inherits BPDRObject
        ''' <summary>
        ''' Passes this row and the listed BuilderProps to DB.SaveObject; the ParamArray form lets a
        ''' caller list columns inline, e.g. SaveParamProps(Prop.MeterData_ID), where SaveProps
        ''' needs a collection.
        ''' </summary>
        Public Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub
        Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub
        ''' <summary>
        ''' Single-column variant that goes to DB.SaveOneproperty instead of SaveObject.
        ''' </summary>
        Public Sub SaveoneProperty(sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        ''' <summary>
        ''' Calls SaveObject with no property list, unlike the overloads above.
        ''' </summary>
        Public Sub SaveMe()
            DB.SaveObject(Me)

        End Sub
        ''' <summary>
        ''' Query helper reached through the shared DB property; its methods use the query factories
        ''' and the srv connection inherited from AMDBFGen.
        ''' </summary>
        Public Class DBF
            Inherits AMDBFGen(Of EbetCardData)

            ''' <summary>
            ''' Returns the newest row for one machine whose EventTime is at most 20 minutes before
            ''' dtnow and whose MeterData_ID is above zero. When nothing matches, the empty Else
            ''' lets the function end without Return, so it yields Nothing. There is no upper time
            ''' bound, so rows stamped after dtnow also qualify. Example: dtnow 12:30 and egmid 7
            ''' look at EGM 7 rows from 12:10 onward.
            ''' </summary>
            Public Function GetLastMovementActionedOnMachine(Of t As {New, EbetCardData})(dtnow As Date, egmid As Integer) As t

                Dim qry As SelectQuery = GetNewSelectquery()

                ' Top 1 together with the descending EventTime order makes the single fetched row
                ' the latest match; without the ordering the row returned would be unspecified.
                qry.Top = 1
                qry.Where(Prop.EGM_ID, egmid)
                qry.WhereGreaterOrEqual(EbetCardData.Prop.EventTime, dtnow.AddMinutes(-20))
                qry.WhereGreaterThan(Prop.MeterData_ID, 0)
                qry.OrderDescending(Prop.EventTime)


                Dim lst = qry.GetDictFromQuery(Of t)(srv)
                ' The dictionary holds at most one entry because of Top 1, so Values(0) is that
                ' row.
                If lst.Count > 0 Then
                    Return lst.Values(0)
                Else

                End If

            End Function
            ''' <summary>
            ''' Returns CardOut rows for one machine with EventTime in the closed window dt minus
            ''' minutes to dt plus minutes, highest primary key first. Example: dt 10:00 and minutes
            ''' 5 give 09:55 through 10:05. A negative minutes puts the lower bound after the upper
            ''' one, so nothing matches.
            ''' </summary>
            Public Function GetCardOutAt(Of t As {New, EbetCardData})(dt As Date, minutes As Integer, egmid As Integer) As Dictionary(Of Object, t)
                ' Builds the query through BPQuery for type t, where the other methods use the
                ' inherited GetNewSelectquery.
                Dim qry As SelectQuery = BPQuery.GetNewSelectquery(Of t)()
                qry.OrderDescending(Prop.PrimaryKey)
                qry.WhereLessorEqual(Prop.EventTime, dt.AddMinutes(minutes))
                qry.WhereGreaterOrEqual(Prop.EventTime, dt.AddMinutes(-minutes))
                qry.Where(Prop.CardDataType, NMPApp.Ebet.SelteToEventTypes.CardOut)
                qry.Where(Prop.EGM_ID, egmid)

                Dim lst = qry.GetDictFromQuery(Of t)(srv)
                Return lst

            End Function
            ''' <summary>
            ''' Returns every row, of any machine or CardDataType, with EventTime at or after dt
            ''' minus minutes, highest primary key first. Example: dt 08:00 and minutes 30 start at
            ''' 07:30, with no upper bound.
            ''' </summary>
            Public Function GetAllGreater(Of t As {New, EbetCardData})(dt As Date, minutes As Integer) As Dictionary(Of Object, t)
                Dim qry As SelectQuery = BPQuery.GetNewSelectquery(Of t)()
                qry.OrderDescending(Prop.PrimaryKey)
                qry.WhereGreaterOrEqual(Prop.EventTime, dt.AddMinutes(-minutes))
                Dim lst = qry.GetDictFromQuery(Of t)(srv)
                Return lst
            End Function

            ''' <summary>
            ''' Finds rows of the given event type that have EGM_ID 0, MeterData_ID null or zero,
            ''' and an MVTAmount exactly equal to amount, within one minute either side of dtupdate.
            ''' Example: dtupdate 14:00:30 covers 13:59:30 to 14:01:30. amount is compared with the
            ''' stored MVTAmount, not with the value divided by 100 that MVTAmountDec returns.
            ''' </summary>
            Public Function GetExactfundsforamountNOEGM(Of t As {New, EbetCardData})(dtupdate As Date, amount As Double, eventtype As SelteToEventTypes) As Dictionary(Of Object, t)
                Dim drw As New EbetCardData
                Dim qry As SelectQuery = GetNewSelectquery()

                qry.Where(Prop.EGM_ID, 0)
                qry.Where(Prop.CardDataType, eventtype)
                qry.WhereGreaterOrEqual(Prop.EventTime, dtupdate.AddMinutes(-1))
                qry.WhereLessorEqual(Prop.EventTime, dtupdate.AddMinutes(1))
                qry.Where(Prop.MVTAmount, amount)
                ' A raw SQL fragment is used because the condition has to accept both NULL and 0,
                ' which one equality Where cannot express; building it from PropName keeps the
                ' column name tied to lProp.
                qry.Where($"({Prop.MeterData_ID.PropName} is Null or {Prop.MeterData_ID.PropName} = 0)")

                Return qry.GetDictFromQuery(Of t)(srv)

            End Function

            ''' <summary>
            ''' Returns CardOut rows with MeterData_ID null or zero for any machine in egmidlst,
            ''' from 20 minutes before dtnow onward, sorted by ascending EventTime in the query.
            ''' </summary>
            Public Function GetRecentNotUpdatedFromlist(Of t As {New, EbetCardData})(dtnow As Date, egmidlst As List(Of Integer)) As Dictionary(Of Object, t)
                Dim qry As SelectQuery = GetNewSelectquery()
                qry.Wherein(Prop.EGM_ID, egmidlst)
                qry.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20))

                qry.Where(Prop.CardDataType, SelteToEventTypes.CardOut)

                qry.Where($"({Prop.MeterData_ID.PropName} is Null or {Prop.MeterData_ID.PropName} = 0)")
                qry.OrderAscending(EbetCardData.Prop.EventTime)
                Return qry.GetDictFromQuery(Of t)(srv)
            End Function
            ''' <summary>
            ''' Uses the same null-or-zero MeterData_ID test and 20-minute look-back as the method
            ''' below, but across every machine and every CardDataType, with no ordering.
            ''' </summary>
            Public Function GetallRecentNotUpdated(Of t As {New, EbetCardData})(dtnow As Date) As Dictionary(Of Object, t)
                Dim qry As SelectQuery = GetNewSelectquery()
                qry.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20))
                qry.Where($"({Prop.MeterData_ID.PropName} is Null or {Prop.MeterData_ID.PropName} = 0)")

                Return qry.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Returns rows for one machine from dtnow minus 20 minutes onward with MeterData_ID
            ''' null or zero; unlike GetRecentNotUpdatedFromlist it accepts any CardDataType, not
            ''' only CardOut.
            ''' </summary>
            Public Function GetRecentNotUpdated(Of t As {New, EbetCardData})(dtnow As Date, egmid As Integer) As Dictionary(Of Object, t)
                Dim qry As SelectQuery = GetNewSelectquery()
                qry.Where(Prop.EGM_ID, egmid)
                qry.WhereGreaterOrEqual(Prop.EventTime, dtnow.AddMinutes(-20))
                qry.Where($"({Prop.MeterData_ID.PropName} is Null or {Prop.MeterData_ID.PropName} = 0)")

                Return qry.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Runs the select factory with no conditions added here.
            ''' </summary>
            Public Function SampleSelecttDictionary(Of t As {New, EbetCardData})() As System.Collections.Generic.Dictionary(Of Object, t)
                Dim qry As SelectQuery = GetNewSelectquery()
                Dim lst = qry.GetDictFromQuery(Of t)(srv)
                Return lst
            End Function
            ''' <summary>
            ''' Executes the delete command exactly as GetNewDeletequery builds it; this method adds
            ''' no conditions.
            ''' </summary>
            Public Sub SampleDelete()
                Dim cmd As DeleteQuery = GetNewDeletequery()
                srv.ExecuteCommand(cmd.GetComand)
                cmd = Nothing
            End Sub

            ''' <summary>
            ''' Executes the update command as GetNewUpdatequery returns it; nothing is set or
            ''' filtered here first.
            ''' </summary>
            Public Sub SampleUpdate()
                Dim cmd As Updatequery = GetNewUpdatequery()

                srv.ExecuteCommand(cmd.GetComand)
                cmd = Nothing
            End Sub
        End Class

#Region "Members"
        Private Shared _dbf As DBF
        ''' <summary>
        ''' Created on first read and then shared by every EbetCardData and every caller; the Save
        ''' methods above all depend on it.
        ''' </summary>
        Public Shared ReadOnly Property DB As DBF
            Get
                If _dbf Is Nothing Then
                    _dbf = New DBF
                End If
                Return _dbf
            End Get
        End Property


#End Region
#Region "Properties"
        ''' <summary>
        ''' The BPDRObject base uses this table name and the key column below for this type.
        ''' </summary>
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
        ''' Returns a fresh lProp on each call, separate from the shared Prop instance below.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
            Return New lProp
        End Function

        Private Shared _Prop As lProp
        ''' <summary>
        ''' Lazily created column catalogue used in query calls such as qry.Where(Prop.EGM_ID,
        ''' egmid).
        ''' </summary>
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp
                End If
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' Each BuilderProp name is the same string the matching property passes to
        ''' GetPropertyvalue and Setvalue, so a column rename has to change both places together.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder

            ''' <summary>
            ''' Hands the owning type to BPHolder.
            ''' </summary>
            Sub New()
                MyBase.New(GetType(EbetCardData))
            End Sub

            Public EventTime As Bpobject.BuilderProp = New Bpobject.BuilderProp("EventTime")
            Public MVTAmount As Bpobject.BuilderProp = New Bpobject.BuilderProp("MVTAmount")
            Public Badge As Bpobject.BuilderProp = New Bpobject.BuilderProp("Badge")
            Public MembName As Bpobject.BuilderProp = New Bpobject.BuilderProp("MembName")
            Public MchnLocn As Bpobject.BuilderProp = New Bpobject.BuilderProp("MchnLocn")
            Public VenueId As Bpobject.BuilderProp = New Bpobject.BuilderProp("VenueId")
            Public CardDataType As Bpobject.BuilderProp = New Bpobject.BuilderProp("CardDataType")
            Public EventCode As Bpobject.BuilderProp = New Bpobject.BuilderProp("EventCode")
            Public SubType As Bpobject.BuilderProp = New Bpobject.BuilderProp("SubType")
            Public EGM_ID As Bpobject.BuilderProp = New Bpobject.BuilderProp("EGM_ID")
            Public MeterData_ID As Bpobject.BuilderProp = New Bpobject.BuilderProp("MeterData_ID")

            Public ReadTime As Bpobject.BuilderProp = New Bpobject.BuilderProp("ReadTime")

        End Class

        Public Overridable Property ReadTime As Date
            Get
                Return GetPropertyvalue(Nothing, "ReadTime")
            End Get
            Set(value As Date)
                Setvalue(value, "ReadTime")
            End Set
        End Property

        Public Overridable Property EventTime As Date
            Get
                Return GetPropertyvalue(Nothing, "EventTime")
            End Get
            Set(value As Date)
                Setvalue(value, "EventTime")
            End Set
        End Property

        Public Overridable Property MVTAmount As Double
            Get
                Return GetPropertyvalue(Nothing, "MVTAmount")
            End Get
            Set(value As Double)
                Setvalue(value, "MVTAmount")
            End Set
        End Property
        ''' <summary>
        ''' Returns the stored MVTAmount divided by 100, e.g. a stored 2550 reads as 25.5. It is
        ''' read-only and has no store key of its own.
        ''' </summary>
        Public ReadOnly Property MVTAmountDec As Double
            Get
                Return MVTAmount / 100
            End Get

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
        ''' The stored value is converted to the SelteToEventTypes enum on read; the queries compare
        ''' this column with members such as CardOut.
        ''' </summary>
        Public Overridable Property CardDataType As SelteToEventTypes
            Get
                Return GetPropertyvalue(Nothing, "CardDataType")
            End Get
            Set(value As SelteToEventTypes)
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
        ''' The queries depend on this value: null or 0 is what the NotUpdated and NOEGM searches
        ''' select, and a value above zero is what GetLastMovementActionedOnMachine requires.
        ''' </summary>
        Public Overridable Property MeterData_ID As Long
            Get
                Return GetPropertyvalue(Nothing, "MeterData_ID")
            End Get
            Set(value As Long)
                Setvalue(value, "MeterData_ID")
            End Set
        End Property

#End Region
    End Class
End Namespace
