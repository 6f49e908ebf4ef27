' Maps rows of the TempGlobalGamings table, keyed by GlobalGaming_ID, to ticket-in, ticket-out,
' cross-credit and movement records, and queries them by barcode, time window, machine and match
' state. Each persisted property reads and writes through GetPropertyvalue and Setvalue using a
' name string that matches a field of the nested lProp. The nested DBF builds select queries from
' those lProp fields and runs them through the shared Serv instance. When a row is loaded,
' GetDBObject fills null columns. SetCommand turns the TicketCommand text into the Cmd enum, and
' CmdString maps it back for display.
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports NMPApp
Namespace OBJ
    Public Class TempGlobalGaming
        Inherits BPDRObject

        ''' <summary>
        ''' Backing store for DB. It is created once on first access and then shared by every
        ''' instance, so DBF state such as ISTEST applies to the whole class.
        ''' </summary>
        Private Shared _dbf As DBF
        Protected _PrimaryKey As Long
        Public Shared ReadOnly Property Serv As DAL.Serv.BPService = DAL.Serv.BPService.Inst
        Public Shared ReadOnly Property DB As DBF
            Get
                If _dbf Is Nothing Then _dbf = New DBF
                Return _dbf
            End Get
        End Property
        ''' <summary>
        ''' Backing store for Prop. It is created lazily and shared by all instances and by the
        ''' queries in DBF.
        ''' </summary>
        Private Shared _Prop As lProp
        ''' <summary>
        ''' Writes a single column, chosen by the lProp field passed in, through the shared DBF;
        ''' SaveMe writes the whole object instead.
        ''' </summary>
        Public Sub SaveoneProperty(sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub
        Public Sub SaveMe()
            DB.SaveObject(Me)
        End Sub
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property
        ''' <summary>
        ''' Returns a new lProp on each call rather than the shared Prop, so each caller gets its
        ''' own holder after Getdict has run on it.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As BPHolder
            Dim bp As lProp = New lProp
            bp.Getdict()
            Return bp
        End Function

        ''' <summary>
        ''' Resolves a column value in three steps. First it takes the raw value from the data row.
        ''' If that is DBNull, it asks the property for the parent object's key. If that is still
        ''' DBNull, it uses the default for the property's declared type. For example, a null key
        ''' column whose parent key is available yields that key instead of DBNull.
        ''' </summary>
        Public Overrides Function GetDBObject(prop As BuilderProp) As Object
            Dim obj = _dr(prop.DrColumnName)

            If obj Is DBNull.Value Then
                obj = prop.GetParentObjectPK(Me)
            End If
            If obj Is DBNull.Value Then
                obj = _dr.GetDefaultValue(prop.PD.PropertyType, obj)
            End If

            Return obj
        End Function

        Public Property MemberName As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "MemberName"))
            End Get
            Set(value As String)
                Setvalue(value, "MemberName")
            End Set
        End Property
        Public Property MemberId As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "MemberId"))
            End Get
            Set(value As String)
                Setvalue(value, "MemberId")
            End Set
        End Property

        Public Property TicketOutDelaySeconds As Double
            Get
                Return CDbl(GetPropertyvalue(Nothing, "TicketOutDelaySeconds"))
            End Get
            Set(value As Double)
                Setvalue(value, "TicketOutDelaySeconds")
            End Set
        End Property
        Public Property TicketInDelaySeconds As Double
            Get
                Return CDbl(GetPropertyvalue(Nothing, "TicketInDelaySeconds"))
            End Get
            Set(value As Double)
                Setvalue(value, "TicketInDelaySeconds")
            End Set
        End Property
        Public Property BothFound As Boolean
            Get
                Return CBool(GetPropertyvalue(Nothing, "BothFound"))
            End Get
            Set(value As Boolean)
                Setvalue(value, "BothFound")
            End Set
        End Property

        Public Overridable Property MeterData_IDIn As Long?
            Get
                Return CType(GetPropertyvalue(Nothing, "MeterData_IDIn"), Long?)
            End Get
            Set(value As Long?)
                Setvalue(value, "MeterData_IDIn")
            End Set
        End Property
        Public Overridable Property MeterData_IDOut As Long?
            Get
                Return CType(GetPropertyvalue(Nothing, "MeterData_IDOut"), Long?)
            End Get
            Set(value As Long?)
                Setvalue(value, "MeterData_IDOut")
            End Set
        End Property
        ''' <summary>
        ''' The first GetPropertyvalue argument here is a fixed date literal, as in
        ''' RecordedDateTime, TicketOutDateTime and ScannedDateTime. TicketInDateTime passes Nothing
        ''' there instead, so date properties are not all read alike.
        ''' </summary>
        Public Overridable Property Readtime As DateTime?
            Get
                Return CType(GetPropertyvalue(#1/1/1900#, "Readtime"), DateTime?)
            End Get
            Set(value As DateTime?)
                Setvalue(value, "Readtime")
            End Set
        End Property
        Public Overridable Property RecordedDateTime As DateTime?
            Get
                Return CType(GetPropertyvalue(#1/1/1900#, "RecordedDateTime"), DateTime?)
            End Get
            Set(value As DateTime?)
                Setvalue(value, "RecordedDateTime")
            End Set
        End Property
        Public Overridable Property VenueId As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "VenueId"))
            End Get
            Set(value As String)
                Setvalue(value, "VenueId")
            End Set
        End Property
        Public Overridable Property TicketCommand As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "TicketCommand"))
            End Get
            Set(value As String)
                Setvalue(value, "TicketCommand")
            End Set
        End Property
        Public Overridable Property TicketOutDateTime As DateTime?
            Get
                Return CType(GetPropertyvalue(#1/1/1900#, "TicketOutDateTime"), DateTime?)
            End Get
            Set(value As DateTime?)
                Setvalue(value, "TicketOutDateTime")
            End Set
        End Property
        Public Overridable Property TicketOutBarcode As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "TicketOutBarcode"))
            End Get
            Set(value As String)
                Setvalue(value, "TicketOutBarcode")
            End Set
        End Property
        Public Overridable Property TicketOutMachineNo As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "TicketOutMachineNo"))
            End Get
            Set(value As String)
                Setvalue(value, "TicketOutMachineNo")
            End Set
        End Property
        Public Overridable Property TicketOutGMID As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "TicketOutGMID"))
            End Get
            Set(value As String)
                Setvalue(value, "TicketOutGMID")
            End Set
        End Property
        Public Overridable Property TicketOutAmount As Long? 'in cents
            Get
                Return CType(GetPropertyvalue(Nothing, "TicketOutAmount"), Long?)
            End Get
            Set(value As Long?)
                Setvalue(value, "TicketOutAmount")
            End Set
        End Property
        Public Overridable Property TicketinMachineNo As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "TicketinMachineNo"))
            End Get
            Set(value As String)
                Setvalue(value, "TicketinMachineNo")
            End Set
        End Property
        Public Overridable Property TicketInGMID As String
            Get
                Return CStr(GetPropertyvalue(Nothing, "TicketInGMID"))
            End Get
            Set(value As String)
                Setvalue(value, "TicketInGMID")
            End Set
        End Property
        Public Overridable Property TicketInDateTime As DateTime?
            Get
                Return CType(GetPropertyvalue(Nothing, "TicketInDateTime"), DateTime?)
            End Get
            Set(value As DateTime?)
                Setvalue(value, "TicketInDateTime")
            End Set
        End Property
        Public Overridable Property TicketInMeter As Long?
            Get
                Return CType(GetPropertyvalue(Nothing, "TicketInMeter"), Long?)
            End Get
            Set(value As Long?)
                Setvalue(value, "TicketInMeter")
            End Set
        End Property
        Public Overridable Property CrtId As Integer?
            Get
                Return CType(GetPropertyvalue(Nothing, "CrtId"), Integer?)
            End Get
            Set(value As Integer?)
                Setvalue(value, "CrtId")
            End Set
        End Property
        Public Overridable Property CrtPaidAmount As Long?
            Get
                Return CType(GetPropertyvalue(Nothing, "CrtPaidAmount"), Long?)
            End Get
            Set(value As Long?)
                Setvalue(value, "CrtPaidAmount")
            End Set
        End Property
        Public Overridable Property ScannedDateTime As DateTime?
            Get
                Return CType(GetPropertyvalue(#1/1/1900#, "ScannedDateTime"), DateTime?)
            End Get
            Set(value As DateTime?)
                Setvalue(value, "ScannedDateTime")
            End Set
        End Property
        ''' <summary>
        ''' DBF queries filter on this enum, not on the TicketCommand text. A record that has only
        ''' TicketCommand set needs SetCommand to run before it can match them.
        ''' </summary>
        Public Overridable Property Cmd As Tickets.Commands
            Get
                Return CType(GetPropertyvalue(Nothing, "Cmd"), Tickets.Commands)
            End Get
            Set(value As Tickets.Commands)
                Setvalue(value, "Cmd")
            End Set
        End Property

        ''' <summary>
        ''' Maps the TicketCommand text to the enum by replacing spaces with underscores, so "A B"
        ''' parses as the member named A_B. TicketCommand must not be Nothing, because Replace is
        ''' called on it. This overload of TryParse is case-sensitive, and when parsing fails it
        ''' leaves the enum's default value, which is still stored in Cmd.
        ''' </summary>
        Public Sub SetCommand()
            Dim parsedCmd As Tickets.Commands
            [Enum].TryParse(TicketCommand.Replace(" ", "_"), parsedCmd)
            Me.Cmd = parsedCmd
        End Sub
        ''' <summary>
        ''' Kept in the property store under the name "PrimaryKey"; PrimaryKeyName below gives the
        ''' table column it maps to.
        ''' </summary>
        Public Overrides Property PrimaryKey As Object
            Get
                Return GetPropertyvalue("PrimaryKey", "PrimaryKey")
            End Get
            Set(value As Object)
                Setvalue(value, "PrimaryKey")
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

        ''' <summary>
        ''' A second shared service handle, separate from Serv; the DBF queries in this class run
        ''' through Serv.
        ''' </summary>
        Public Shared ReadOnly Property Srv As DAL.Serv.teggSv
            Get
                Return DAL.Serv.teggSv.Inst
            End Get
        End Property

        ''' <summary>
        ''' Truncates RecordedDateTime to whole seconds by adding the floored seconds of the day to
        ''' the date at midnight, so 10:15:30.750 becomes 10:15:30. When RecordedDateTime is
        ''' Nothing, the result is the default DateTime, because rdd is not nullable.
        ''' </summary>
        Public ReadOnly Property RoundedDownTime As DateTime
            Get

                Dim rdd As DateTime
                If RecordedDateTime IsNot Nothing Then
                    rdd = RecordedDateTime.Value.Date.AddSeconds(Math.Floor(RecordedDateTime.Value.TimeOfDay.TotalSeconds))
                Else
                    rdd = Nothing
                End If
                Return rdd
            End Get
        End Property

        ''' <summary>
        ''' egmOut and EGMIN are held only on the object, outside the Setvalue store, and have no
        ''' lProp field.
        ''' </summary>
        Public Property egmOut As EGM
        Public EGMIN As EGM
        ''' <summary>
        ''' Reverses the mapping in SetCommand for display, turning A_B back into "A B".
        ''' </summary>
        Public ReadOnly Property CmdString As String
            Get
                Return Cmd.ToString.Replace("_", " ")
            End Get
        End Property

        ''' <summary>
        ''' Query helpers for the table. Each one builds a select over t, which must be
        ''' TempGlobalGaming or a subclass with a parameterless constructor, and runs it through
        ''' Serv.
        ''' </summary>
        Public Class DBF
            Inherits DAL.Serv.AMDBF
            ''' <summary>
            ''' When True, the two Recentsbefore methods look back 120 minutes instead of 13.
            ''' Because DB is a single shared instance, the flag affects every caller.
            ''' </summary>
            Public ISTEST As Boolean = False

            ''' <summary>
            ''' Sorting by primary key descending puts the highest-keyed ticket-out for this barcode
            ''' and venue first. The method returns that first value, or Nothing when no row
            ''' matches.
            ''' </summary>
            Public Function GetTicketoutFromBarcode(Of t As {New, TempGlobalGaming})(barcode As String, venueid As String) As t
                Dim sql As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)

                sql.OrderDescending(Prop.PrimaryKey)
                sql.Where(Prop.TicketOutBarcode, barcode)
                sql.Where(Prop.Cmd, Tickets.Commands.TICKETOUT)
                sql.Where(Prop.VenueId, venueid)
                Dim lst = sql.GetDictFromQuery(Of t)(Serv)
                If lst.Values.Count > 0 Then
                    Return lst.Values(0)
                Else
                    Return Nothing
                End If


            End Function

            ''' <summary>
            ''' Returns rows whose RecordedDateTime lies in the closed window from dt to dt plus
            ''' minutes, so dt 10:00 with minutes 15 covers 10:00 through 10:15 inclusive. A
            ''' negative minutes puts the upper bound below the lower one, and then nothing can
            ''' match.
            ''' </summary>
            Public Function GetFrom(Of t As {New, TempGlobalGaming})(dt As DateTime, minutes As Long) As Dictionary(Of Object, t)
                Dim sql As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)

                sql.OrderDescending(Prop.PrimaryKey)
                sql.WhereGreaterOrEqual(Prop.RecordedDateTime, dt)
                sql.WhereLessorEqual(Prop.RecordedDateTime, dt.AddMinutes(minutes))


                Dim lst = sql.GetDictFromQuery(Of t)(Serv)

                Return lst
            End Function

            ''' <summary>
            ''' Finds where both movements and ticket in and out
            ''' </summary>
            Public Function FindmemberMovementsRecentsbefore(Of t As {New, TempGlobalGaming})(dtupto As DateTime, lastFindPk As Long) As Dictionary(Of Object, t)
                Dim sql As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)


                ' Sets only a lower bound, strictly after dtupto minus 13 minutes (120 minutes
                ' under ISTEST). With dtupto at 12:00, rows with TicketInDateTime after 11:47 are
                ' kept. There is no upper bound, so rows later than dtupto are included as well.
                If ISTEST = False Then
                    sql.WhereGreaterThan(Prop.TicketInDateTime, dtupto.AddMinutes(-13))
                Else
                    sql.WhereGreaterThan(Prop.TicketInDateTime, dtupto.AddMinutes(-120))
                End If


                ' Only rows not yet marked BothFound, limited to the two movement commands.
                sql.Where(Prop.BothFound, False)
                sql.WhereIn(Prop.Cmd, Tickets.Commands.PLAYERMOVEMENT, Tickets.Commands.EGMMOVEMENT)


                Dim lst = sql.GetDictFromQuery(Of t)(Serv)

                Return lst
            End Function
            ''' <summary>
            ''' Finds tickets in or receipts that are not both and do not have a ticket out
            ''' </summary>
            Public Function FindTicketsinRecentsbefore(Of t As {New, TempGlobalGaming})(dtupto As DateTime, lastFindPk As Long) As Dictionary(Of Object, t)
                Dim sql As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)


                ' Uses the same window as FindmemberMovementsRecentsbefore: strictly after dtupto
                ' minus 13 minutes, or 120 under ISTEST, with no upper bound.
                If ISTEST = False Then
                    sql.WhereGreaterThan(Prop.TicketInDateTime, dtupto.AddMinutes(-13))
                Else
                    sql.WhereGreaterThan(Prop.TicketInDateTime, dtupto.AddMinutes(-120))
                End If


                ' Only rows not yet marked BothFound, limited to the ticket-in and cross-credit
                ' commands.
                sql.Where(Prop.BothFound, False)
                sql.WhereIn(Prop.Cmd, Tickets.Commands.TICKETIN, Tickets.Commands.CROSSCREDITTICKET)


                Dim lst = sql.GetDictFromQuery(Of t)(Serv)

                Return lst
            End Function

            ''' <summary>
            ''' Loads the rows whose primary key appears in lst, returned as a list rather than a
            ''' keyed dictionary.
            ''' </summary>
            Public Function FindFrompks(Of t As {New, TempGlobalGaming})(lst As IEnumerable(Of Long)) As List(Of t)
                Dim sql As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)

                sql.WhereIn(Prop.PrimaryKey, lst)

                Dim dict = sql.GetListFromQuery(Of t)(Serv)

                Return dict
            End Function
            ''' <summary>
            ''' Returns ticket-in rows for one machine between start and enddate, both ends
            ''' inclusive, matching TicketInGMID against the EGM's egmElectronicId. egm must not be
            ''' Nothing, because it is dereferenced.
            ''' </summary>
            Public Function FindFromTickeInTimeTo(Of t As {New, TempGlobalGaming})(start As DateTime, enddate As DateTime, egm As EGM) As Dictionary(Of Object, t)
                Dim sql As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)

                sql.WhereGreaterOrEqual(Prop.TicketInDateTime, start)
                sql.WhereLessorEqual(Prop.TicketInDateTime, enddate)
                sql.Where(Prop.Cmd, Tickets.Commands.TICKETIN)
                sql.Where(Prop.TicketInGMID, egm.egmElectronicId)


                Return sql.GetDictFromQuery(Of t)(Serv)

            End Function

            ''' <summary>
            ''' Mirror of FindFromTickeInTimeTo for the ticket-out side, matching on
            ''' TicketOutDateTime and TicketOutGMID.
            ''' </summary>
            Public Function FindFromTickeOutTimeTo(Of t As {New, TempGlobalGaming})(start As DateTime, enddate As DateTime, egmout As EGM) As Dictionary(Of Object, t)
                Dim sql As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)


                sql.WhereGreaterOrEqual(Prop.TicketOutDateTime, start)
                sql.WhereLessorEqual(Prop.TicketOutDateTime, enddate)
                sql.Where(Prop.Cmd, Tickets.Commands.TICKETOUT)
                sql.Where(Prop.TicketOutGMID, egmout.egmElectronicId)


                Return sql.GetDictFromQuery(Of t)(Serv)
            End Function
        End Class

        ''' <summary>
        ''' Column descriptors for the query builder. Each field carries the same name string its
        ''' property passes to GetPropertyvalue and Setvalue, so keep the two in step when renaming.
        ''' Prop.PrimaryKey, used by DBF, is inherited from BPHolder because no such field is
        ''' declared here.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder
            ''' <summary>
            ''' Binds the descriptors to TempGlobalGaming through the base constructor.
            ''' </summary>
            Public Sub New()
                MyBase.New(GetType(TempGlobalGaming))
            End Sub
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
        End Class

    End Class

End Namespace
