' Represents one stored ticket or member-card event row for a venue. Typed properties read and
' write through the base class's named value store, using names that match the fields of the
' shared lProp holder. The nested DBF class builds filtered, ordered selects on the
' TempGlobalGamings table, keyed by GlobalGaming_ID. It runs them through the shared Serv and
' returns keyed dictionaries or lists of the requested subtype. SetCommand turns the raw
' TicketCommand text into the Cmd enum. Cmd needs to be set that way before saving, because every
' DBF finder filters on Cmd rather than on the text.
Imports DAL.Serv
Imports SQLLib.ObjectBased
Imports NMPApp
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace OBJ

    Public Class TempGlobalGaming
        Inherits BPDRObject
        ''' <summary>
        ''' Shared by every instance and created on the first read of DB, so all records and callers
        ''' use one query helper, including its ISTEST flag.
        ''' </summary>
        Private Shared _dbf As DBF
        Private Shared _Prop As lProp
        Protected _PrimaryKey As Long
        Shared ReadOnly Property Serv As BPService = BPService.Inst

#Region "partial"

#Region "DB"

        ''' <summary>
        ''' Lazily creates the shared DBF on first access; later reads return the same object.
        ''' </summary>
        Public Shared ReadOnly Property DB As DBF
            Get
                If _dbf Is Nothing Then _dbf = New DBF
                Return _dbf
            End Get
        End Property

        ''' <summary>
        ''' Delegates to DBF to write only the given property of this record, rather than the whole
        ''' object as SaveMe does.
        ''' </summary>
        Public Sub SaveoneProperty(sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        Public Sub SaveMe()
            DB.SaveObject(Me)
        End Sub


#End Region

#Region "Props"

        ''' <summary>
        ''' Lazily creates one shared lProp; the DBF queries take their column names from its
        ''' fields.
        ''' </summary>
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' Each property below reads through GetPropertyvalue, whose first argument is the default,
        ''' and writes through Setvalue under a name string equal to the lProp field of the same
        ''' name, so keep the string and that field in step when renaming.
        ''' </summary>
        Public Property MemberName As String
            Get
                Return GetPropertyvalue(Nothing, "MemberName")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "MemberName")
            End Set
        End Property

        Public Property MemberId As String
            Get
                Return GetPropertyvalue(Nothing, "MemberId")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "MemberId")
            End Set
        End Property

        Public Property TicketOutDelaySeconds As Double
            Get
                Return GetPropertyvalue(Nothing, "TicketOutDelaySeconds")
            End Get
            Set(ByVal value As Double)
                Setvalue(value, "TicketOutDelaySeconds")
            End Set
        End Property

        Public Property TicketInDelaySeconds As Double
            Get
                Return GetPropertyvalue(Nothing, "TicketInDelaySeconds")
            End Get
            Set(ByVal value As Double)
                Setvalue(value, "TicketInDelaySeconds")
            End Set
        End Property

        Public Property BothFound As Boolean
            Get
                Return GetPropertyvalue(Nothing, "BothFound")
            End Get
            Set(ByVal value As Boolean)
                Setvalue(value, "BothFound")
            End Set
        End Property

        Public Overridable Property MeterData_IDIn As Long?
            Get
                Return GetPropertyvalue(Nothing, "MeterData_IDIn")
            End Get
            Set(ByVal value As Long?)
                Setvalue(value, "MeterData_IDIn")
            End Set
        End Property

        Public Overridable Property MeterData_IDOut As Long?
            Get
                Return GetPropertyvalue(Nothing, "MeterData_IDOut")
            End Get
            Set(ByVal value As Long?)
                Setvalue(value, "MeterData_IDOut")
            End Set
        End Property

        ''' <summary>
        ''' Date properties pass 1 January 1900 as the default instead of Nothing.
        ''' </summary>
        Public Overridable Property Readtime As DateTime?
            Get
                Return GetPropertyvalue(#1/1/1900#, "Readtime")
            End Get
            Set(ByVal value As DateTime?)
                Setvalue(value, "Readtime")
            End Set
        End Property

        Public Overridable Property RecordedDateTime As DateTime?
            Get
                Return GetPropertyvalue(#1/1/1900#, "RecordedDateTime")
            End Get
            Set(ByVal value As DateTime?)
                Setvalue(value, "RecordedDateTime")
            End Set
        End Property

        Public Overridable Property VenueId As String
            Get
                Return GetPropertyvalue(Nothing, "VenueId")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "VenueId")
            End Set
        End Property

        Public Overridable Property TicketCommand As String
            Get
                Return GetPropertyvalue(Nothing, "TicketCommand")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "TicketCommand")
            End Set
        End Property


        Public Overridable Property TicketInDateTime As DateTime?
            Get
                Return GetPropertyvalue(#1/1/1900#, "TicketInDateTime")
            End Get
            Set(ByVal value As DateTime?)
                Setvalue(value, "TicketInDateTime")
            End Set
        End Property

        Public Overridable Property TicketOutDateTime As DateTime?
            Get
                Return GetPropertyvalue(#1/1/1900#, "TicketOutDateTime")
            End Get
            Set(ByVal value As DateTime?)
                Setvalue(value, "TicketOutDateTime")
            End Set
        End Property

        Public Overridable Property TicketOutBarcode As String
            Get
                Return GetPropertyvalue(Nothing, "TicketOutBarcode")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "TicketOutBarcode")
            End Set
        End Property

        Public Overridable Property TicketOutMachineNo As String
            Get
                Return GetPropertyvalue(Nothing, "TicketOutMachineNo")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "TicketOutMachineNo")
            End Set
        End Property

        Public Overridable Property TicketOutGMID As String
            Get
                Return GetPropertyvalue(Nothing, "TicketOutGMID")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "TicketOutGMID")
            End Set
        End Property

        Public Overridable Property TicketOutAmount As Long?
            Get
                Return GetPropertyvalue(Nothing, "TicketOutAmount")
            End Get
            Set(ByVal value As Long?)
                Setvalue(value, "TicketOutAmount")
            End Set
        End Property

        Public Overridable Property TicketinMachineNo As String
            Get
                Return GetPropertyvalue(Nothing, "TicketinMachineNo")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "TicketinMachineNo")
            End Set
        End Property


        Public Overridable Property TicketInGMID As String
            Get
                Return GetPropertyvalue(Nothing, "TicketInGMID")
            End Get
            Set(ByVal value As String)
                Setvalue(value, "TicketInGMID")
            End Set
        End Property

        Public Overridable Property TicketInMeter As Long?
            Get
                Return GetPropertyvalue(Nothing, "TicketInMeter")
            End Get
            Set(ByVal value As Long?)
                Setvalue(value, "TicketInMeter")
            End Set
        End Property


        Public Overridable Property CrtId As Integer?
            Get
                Return GetPropertyvalue(Nothing, "CrtId")
            End Get
            Set(ByVal value As Integer?)
                Setvalue(value, "CrtId")
            End Set
        End Property

        Public Overridable Property CrtPaidAmount As Long?
            Get
                Return GetPropertyvalue(Nothing, "CrtPaidAmount")
            End Get
            Set(ByVal value As Long?)
                Setvalue(value, "CrtPaidAmount")
            End Set
        End Property

        Public Overridable Property ScannedDateTime As DateTime?
            Get
                Return GetPropertyvalue(#1/1/1900#, "ScannedDateTime")
            End Get
            Set(ByVal value As DateTime?)
                Setvalue(value, "ScannedDateTime")
            End Set
        End Property

        ''' <summary>
        ''' Stored as the enum, normally filled by SetCommand from TicketCommand; DBF queries filter
        ''' on this value.
        ''' </summary>
        Public Overridable Property Cmd As Tickets.Commands
            Get
                Return GetPropertyvalue(Nothing, "Cmd")
            End Get
            Set(ByVal value As Tickets.Commands)
                Setvalue(value, "Cmd")
            End Set
        End Property


#End Region
#End Region

#Region "Pk"

        ''' <summary>
        ''' NotMapped keeps this key out of the data-annotations column mapping; the getter passes
        ''' its own name as the default argument.
        ''' </summary>
        <NotMapped>
        Public Overrides Property PrimaryKey As Object
            Get
                Return GetPropertyvalue("PrimaryKey", "PrimaryKey")

            End Get
            Set(ByVal value As Object)
                Setvalue(value, "PrimaryKey")
            End Set
        End Property
#End Region


#Region "New"

#End Region


#Region "Public"

        ''' <summary>
        ''' Spaces in TicketCommand become underscores before parsing, so text "A B" parses as the
        ''' enum member A_B. The result of TryParse is ignored: unknown text leaves _cmd at the
        ''' enum's zero value, and that value is stored. A null TicketCommand throws on Replace.
        ''' </summary>
        Public Sub SetCommand()
            Dim _cmd As Tickets.Commands
            System.Enum.TryParse(Of Tickets.Commands)(TicketCommand.Replace(" ", "_"), _cmd)
            Cmd = _cmd
        End Sub

        ''' <summary>
        ''' Table name the base class uses for this type's queries and saves.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "TempGlobalGamings"
            End Get
        End Property

        Public Shared ReadOnly Property Srv As teggSv
            Get
                Return teggSv.Inst
            End Get
        End Property

        ''' <summary>
        ''' Key column name; DBF orders and filters by Prop.PrimaryKey.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "GlobalGaming_ID"
            End Get
        End Property

        ''' <summary>
        ''' Truncates RecordedDateTime to whole seconds, so 10:15:30.750 becomes 10:15:30. With no
        ''' value it returns Nothing, which as a DateTime is DateTime.MinValue.
        ''' </summary>
        Public ReadOnly Property RoundedDownTime As DateTime
            Get
                Dim _date = RecordedDateTime
                If _date.HasValue Then
                    Return _date.Value.Date.AddSeconds(Math.Floor(_date.Value.TimeOfDay.TotalSeconds))
                End If
                Return Nothing

            End Get
        End Property

#End Region

        ''' <summary>
        ''' egmOut and EGMIN are plain fields outside the Setvalue store, so they hold only
        ''' in-memory links for callers.
        ''' </summary>
        Private _egmOut As EGM
        Public Property egmOut() As EGM
            Get
                Return _egmOut
            End Get
            Set(ByVal value As EGM)
                _egmOut = value
            End Set
        End Property

        Public EGMIN As EGM


#Region "Classes"

        ''' <summary>
        ''' Each finder starts a fresh select for subtype t, adds filters and ordering from the
        ''' shared Prop columns, and runs it on Serv.
        ''' </summary>
        Public Class DBF
            Inherits AMDBF


            ''' <summary>
            ''' Filters on barcode, venue and CashableTicketOut, ordered by key descending. It
            ''' returns the first dictionary value, which is the highest-key match when the
            ''' dictionary keeps the query's row order. It returns Nothing when no row matches.
            ''' </summary>
            Public Function GetTicketoutFromBarcode(Of t As {New, TempGlobalGaming})(barcode As String, venueid As String) As t
                Dim sq = BPQuery.GetNewSelectquery(Of t)()
                sq.OrderDescending(Prop.PrimaryKey)
                sq.Where(Prop.TicketOutBarcode, barcode)
                sq.Where(Prop.Cmd, Tickets.Commands.CashableTicketOut)
                sq.Where(Prop.VenueId, venueid)
                Dim _dict = sq.GetDictFromQuery(Of t)(Serv)
                If _dict.Values.Count > 0 Then
                    Return _dict.Values.ElementAtOrDefault(0)
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Returns rows recorded at or after dt minus the given minutes; dt 12:00 with 30 gives
            ''' 11:30 onward. There is no upper bound, and the result is ordered newest key first.
            ''' </summary>
            Public Function GetFrom(Of t As {New, TempGlobalGaming})(dt As DateTime, minutes As Long) As Dictionary(Of Object, t)
                Dim sq = BPQuery.GetNewSelectquery(Of t)()
                sq.OrderDescending(Prop.PrimaryKey)
                sq.WhereGreaterOrEqual(Prop.RecordedDateTime, dt.AddMinutes(-minutes))
                Return sq.GetDictFromQuery(Of t)(Serv)
            End Function

            ''' <summary>
            ''' Despite the parameter name, dtupto is only the anchor of a lower bound.
            ''' TicketInDateTime must be later than dtupto minus 13 minutes (minus 120 when ISTEST),
            ''' so 14:00 gives rows after 13:47. There is no upper limit. Only unpaired member card
            ''' in or out rows match.
            ''' </summary>
            Public Function FindmemberMovementsRecentsbefore(Of t As {New, TempGlobalGaming})(dtupto As DateTime) As Dictionary(Of Object, t)
                Dim sq = BPQuery.GetNewSelectquery(Of t)()

                If ISTEST = False Then
                    sq.WhereGreaterThan(Prop.TicketInDateTime, dtupto.AddMinutes(-13))

                Else
                    sq.WhereGreaterThan(Prop.TicketInDateTime, dtupto.AddMinutes(-120))

                End If

                sq.Where(Prop.BothFound, False)


                sq.Wherein(Prop.Cmd, Tickets.Commands.MemberCardIn, Tickets.Commands.MemberCardOut)

                Return sq.GetDictFromQuery(Of t)(Serv)

            End Function

            'This is when there is no meeter_id_in 
            Public Function FindTicketsinAfterwhereNomemeterIn(Of t As {New, TempGlobalGaming})(dtfrom As DateTime) As Dictionary(Of Object, t)
                ' Both branches apply the same bound, strictly after dtfrom.
                Dim sq = BPQuery.GetNewSelectquery(Of t)()
                If ISTEST = False Then
                    sq.WhereGreaterThan(Prop.TicketInDateTime, dtfrom)

                Else
                    sq.WhereGreaterThan(Prop.TicketInDateTime, dtfrom)
                End If

                ' Raw SQL text built from the column name, since the query helper here has no null
                ' comparison of its own.
                sq.Where(Prop.MeterData_IDIn.PropName & " IS NULL")


                sq.Wherein(Prop.Cmd, Tickets.Commands.CashableTicketIn, Tickets.Commands.CashablePCLose)

                ' Ordering by machine then time groups each machine's ticket-ins chronologically
                ' for callers walking the result.
                sq.OrderAscending(Prop.TicketinMachineNo)
                sq.OrderAscending(Prop.TicketInDateTime)
                Return sq.GetDictFromQuery(Of t)(Serv)

            End Function


            ''' <summary>
            ''' Instance field on the shared DB object, so setting it changes the time windows for
            ''' every caller of DB.
            ''' </summary>
            Public ISTEST As Boolean = False

            ''' <summary>
            ''' Returns unpaired cashable ticket-in or PC-close rows after dtfrom where either meter
            ''' link is missing or zero, oldest recorded first.
            ''' </summary>
            Public Function FindTicketsinRecentsAfter(Of t As {New, TempGlobalGaming})(dtfrom As DateTime) As Dictionary(Of Object, t)
                Dim sq = BPQuery.GetNewSelectquery(Of t)()
                If ISTEST = False Then
                    sq.WhereGreaterThan(Prop.TicketInDateTime, dtfrom)

                Else
                    sq.WhereGreaterThan(Prop.TicketInDateTime, dtfrom)
                End If

                sq.Where(Prop.BothFound, False)

                Dim lthn = "(" & Prop.MeterData_IDIn.PropName & " IS NULL OR " & Prop.MeterData_IDOut.PropName & " IS NULL"

                ' A zero meter link counts as missing, the same as a null one.
                lthn &= " or " & Prop.MeterData_IDIn.PropName & " = 0 or " & Prop.MeterData_IDOut.PropName & " = 0)"

                sq.Where(lthn)


                sq.Wherein(Prop.Cmd, Tickets.Commands.CashableTicketIn, Tickets.Commands.CashablePCLose)

                sq.OrderAscending(Prop.RecordedDateTime)
                Return sq.GetDictFromQuery(Of t)(Serv)

            End Function

            ''' <summary>
            ''' Fetches the rows whose primary key is in lst, returned as a list rather than a keyed
            ''' dictionary.
            ''' </summary>
            Public Function FindFrompks(Of t As {New, TempGlobalGaming})(lst As IEnumerable(Of Long)) As List(Of t)
                Dim s = BPQuery.GetNewSelectquery(Of t)()
                s.Wherein(Prop.PrimaryKey, lst)
                Return s.GetListFromQuery(Of t)(Serv)
            End Function

#Region "Finders"


            ''' <summary>
            ''' Range is inclusive at both ends on TicketInDateTime, limited to CashableTicketIn
            ''' rows whose TicketInGMID equals the machine's electronic id; a null egm throws.
            ''' </summary>
            Public Function FindFromTickeInTimeTo(Of t As {New, TempGlobalGaming})(start As DateTime, enddate As DateTime, egm As EGM) As Dictionary(Of Object, t)
                Dim _s = BPQuery.GetNewSelectquery(Of t)
                _s.WhereGreaterOrEqual(Prop.TicketInDateTime, start)

                _s.WhereLessorEqual(Prop.TicketInDateTime, enddate)

                _s.Where(Prop.Cmd, Tickets.Commands.CashableTicketIn)
                _s.Where(Prop.TicketInGMID, egm.egmElectronicId)
                Return _s.GetDictFromQuery(Of t)(Serv)

            End Function


            ''' <summary>
            ''' Mirror of the ticket-in finder, using the ticket-out time, command and machine id
            ''' columns.
            ''' </summary>
            Public Function FindFromTickeOutTimeTo(Of t As {New, TempGlobalGaming})(start As DateTime, enddate As DateTime, egmout As EGM) As Dictionary(Of Object, t)
                Dim _s = BPQuery.GetNewSelectquery(Of t)
                _s.WhereGreaterOrEqual(Prop.TicketOutDateTime, start)

                _s.WhereLessorEqual(Prop.TicketOutDateTime, enddate)

                _s.Where(Prop.Cmd, Tickets.Commands.CashableTicketOut)
                _s.Where(Prop.TicketOutGMID, egmout.egmElectronicId)
                Return _s.GetDictFromQuery(Of t)(Serv)

            End Function


#End Region

        End Class

        ''' <summary>
        ''' Each BuilderProp holds a property or column name used to build queries and to save
        ''' single properties; the constructor ties the holder to this class's type.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder


            Public Readtime As New BuilderProp("Readtime")
            Public RecordedDateTime As New BuilderProp("RecordedDateTime")
            Public TicketCommand As New BuilderProp("TicketCommand")
            Public TicketOutDateTime As New BuilderProp("TicketOutDateTime")
            Public TicketOutBarcode As New BuilderProp("TicketOutBarcode")
            Public TicketOutMachineNo As New BuilderProp("TicketOutMachineNo")
            Public TicketOutGMID As New BuilderProp("TicketOutGMID")
            Public TicketOutAmount As New BuilderProp("TicketOutAmount")
            Public TicketinMachineNo As New BuilderProp("TicketinMachineNo")
            Public TicketInGMID As New BuilderProp("TicketInGMID")
            Public TicketInDateTime As New BuilderProp("TicketInDateTime")
            Public TicketInMeter As New BuilderProp("TicketInMeter")

            Public CrtId As New BuilderProp("CrtId")
            Public CrtPaidAmount As New BuilderProp("CrtPaidAmount")
            Public ScannedDateTime As New BuilderProp("ScannedDateTime")
            Public Cmd As New BuilderProp("Cmd")
            Public VenueId As New BuilderProp("VenueId")
            Public MeterData_IDIn As New BuilderProp("MeterData_IDIn")
            Public MeterData_IDOut As New BuilderProp("MeterData_IDOut")
            Public BothFound As New BuilderProp("BothFound")
            Public TicketInDelaySeconds As New BuilderProp("TicketInDelaySeconds")
            Public TicketOutDelaySeconds As New BuilderProp("TicketOutDelaySeconds")
            Public MemberId As New BuilderProp("MemberId")
            Public MemberName As New BuilderProp("MemberName")

            Public Sub New()
                MyBase.New(GetType(TempGlobalGaming))
            End Sub

        End Class


#End Region

#Region "Functions"

        ''' <summary>
        ''' Unlike the shared Prop, each call builds a fresh holder and runs Getdict on it before
        ''' returning it.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
            Dim _new = New lProp
            _new.Getdict()
            Return _new
        End Function

        ''' <summary>
        ''' The TicketInDateTime case has an empty body, so every property takes the same path
        ''' below.
        ''' </summary>
        Public Overrides Function GetDBObject(prop As Bpobject.BuilderProp) As Object
            Select Case prop.PropName
                Case "TicketInDateTime"


            End Select
            ' Reads the raw column value from the current data row. A DBNull falls back first to
            ' the parent object's key for this property, then to the default for the property's
            ' declared type.
            Dim val = _dr(prop.DrColumnName)
            If val Is DBNull.Value Then val = prop.GetParentObjectPK(Me)
            If val Is DBNull.Value Then val = _dr.GetDefaultValue(prop.PD.PropertyType, val)
            Return val
        End Function

#End Region


        Public Sub New()


        End Sub

        ''' <summary>
        ''' Reverses SetCommand's mapping: underscores in the enum name turn back into spaces, so
        ''' A_B reads as "A B".
        ''' </summary>
        Public ReadOnly Property CmdString As String
            Get
                Return Cmd.ToString.Replace("_", " ")
            End Get
        End Property

    End Class
End Namespace
