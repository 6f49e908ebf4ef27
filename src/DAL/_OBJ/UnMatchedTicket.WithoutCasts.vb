' Maps one row of the UnMatchedTickets table, keyed by GlobalGaming_ID, onto an object with
' nineteen typed properties, all read and written by column name through the BPDRObject base. The
' properties cover a ticket-out side (barcode, machine number, GMID, amount, date-time) and a
' ticket-in side (machine number, GMID, date-time, meter). They also cover CRT and scan fields,
' two meter-data links and a BothFound flag. A shared DBF instance builds the select, update and
' delete queries and performs saves. Prop's BuilderProp fields name the columns for the partial
' save methods. DB and Prop are created on first access and then reused by every instance.
Imports SQLLib
Imports SQLLib.Bpcollection
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports SQLLib.Utility
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports DAL.Serv

Namespace OBJ
Public Class UnMatchedTicket
    Inherits BPDRObject

    
    ''' <summary>
    ''' Backing field for DB; it is filled on the first DB access and shared by all UnMatchedTicket
    ''' instances from then on.
    ''' </summary>
    Private Shared _dbf As DBF
    Public Shared ReadOnly Property DB() As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' For example, SaveParamProps(Prop.BothFound, Prop.MeterData_IDIn) passes just those two
    ''' BuilderProps to DB.SaveObject.
    ''' </summary>
    Public Sub SaveParamProps(ParamArray sprops() As BuilderProp)
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveoneProperty(sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        ' Passing Nothing rather than a list leaves the choice of columns to DB.SaveObject.
        DB.SaveObject(Me, Nothing)
    End Sub

    Class DBF
        Inherits AMDBFGen(Of UnMatchedTicket)

        ''' <summary>
        ''' Builds an unfiltered select with GetNewSelectquery and runs it on srv, returning t
        ''' objects in a dictionary keyed by Object.
        ''' </summary>
        Function SampleSelecttDictionary(Of t As {UnMatchedTicket, New})() As Dictionary(Of Object, t)
            Dim oq = GetNewSelectquery()
            Return DirectCast(oq, Bpobject.BPQuery).GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Sub SampleDelete()
            ' The delete query runs exactly as GetNewDeletequery returns it, because no conditions
            ' are added here, so the rows affected depend on that query alone.
            Dim query As Bpobject.DeleteQuery = GetNewDeletequery()
            srv.ExecuteCommand(query.GetComand)
            query = Nothing
        End Sub

        Public Sub SampleUpdate()
            ' The update query runs exactly as GetNewUpdatequery returns it; no values or
            ' conditions are set before ExecuteCommand.
            Dim query As Bpobject.Updatequery = GetNewUpdatequery()
            srv.ExecuteCommand(query.GetComand)
            query = Nothing
        End Sub
    End Class
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "UnMatchedTickets"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            ' GlobalGaming_ID has no lProp field or typed property in this class, so it cannot be
            ' read through a property declared here.
            Return "GlobalGaming_ID"
        End Get
    End Property

    Public Overrides Function GetNewBPholder() As BPHolder
        ' Each call returns a new lProp, separate from the shared Prop.
        Return New lProp
    End Function

    Shared _Prop As lProp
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
            MyBase.New(GetType(UnMatchedTicket))
        End Sub
        ''' <summary>
        ''' These names must match the property key strings exactly as written. That includes the
        ''' lowercase "i" in TicketinMachineNo, which differs from TicketInGMID.
        ''' </summary>
        Public Readtime As New BuilderProp("Readtime")
        Public RecordedDateTime As New BuilderProp("RecordedDateTime")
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
        ''' <summary>
        ''' MeterData_IDIn and MeterData_IDOut share their base name with UnmatchedMeterTicket's key
        ''' column MeterData_ID.
        ''' </summary>
        Public MeterData_IDIn As New BuilderProp("MeterData_IDIn")
        Public MeterData_IDOut As New BuilderProp("MeterData_IDOut")
        Public BothFound As New BuilderProp("BothFound")
    End Class
    Public Overridable Property Readtime As Date
        Get
            ' VB's implicit conversion turns the stored value into Date. A value that cannot
            ' convert raises InvalidCastException when the property is read.
            Return GetPropertyvalue(Nothing, "Readtime")
        End Get
        Set(value As Date)
            Setvalue(value, "Readtime")
        End Set
    End Property
    Public Overridable Property RecordedDateTime As Date
        Get
            Return GetPropertyvalue(Nothing, "RecordedDateTime")
        End Get
        Set(value As Date)
            Setvalue(value, "RecordedDateTime")
        End Set
    End Property
    Public Overridable Property TicketOutDateTime As Date
        Get
            Return GetPropertyvalue(Nothing, "TicketOutDateTime")
        End Get
        Set(value As Date)
            Setvalue(value, "TicketOutDateTime")
        End Set
    End Property
    Public Overridable Property TicketOutBarcode As String
        Get
            ' The stored value is converted implicitly to String, and a Nothing value stays
            ' Nothing.
            Return GetPropertyvalue(Nothing, "TicketOutBarcode")
        End Get
        Set(value As String)
            Setvalue(value, "TicketOutBarcode")
        End Set
    End Property
    Public Overridable Property TicketOutMachineNo As String
        Get
            Return GetPropertyvalue(Nothing, "TicketOutMachineNo")
        End Get
        Set(value As String)
            Setvalue(value, "TicketOutMachineNo")
        End Set
    End Property
    Public Overridable Property TicketOutGMID As String
        Get
            Return GetPropertyvalue(Nothing, "TicketOutGMID")
        End Get
        Set(value As String)
            Setvalue(value, "TicketOutGMID")
        End Set
    End Property
    Public Overridable Property TicketOutAmount As Long
        Get
            ' The amount is held as a Long, so only whole numbers survive. VB rounds a fractional
            ' stored value to the nearest even number, so 2.5 reads back as 2 and 3.5 as 4.
            Return GetPropertyvalue(Nothing, "TicketOutAmount")
        End Get
        Set(value As Long)
            Setvalue(value, "TicketOutAmount")
        End Set
    End Property
    Public Overridable Property TicketinMachineNo As String
        Get
            Return GetPropertyvalue(Nothing, "TicketinMachineNo")
        End Get
        Set(value As String)
            Setvalue(value, "TicketinMachineNo")
        End Set
    End Property
    Public Overridable Property TicketInGMID As String
        Get
            Return GetPropertyvalue(Nothing, "TicketInGMID")
        End Get
        Set(value As String)
            Setvalue(value, "TicketInGMID")
        End Set
    End Property
    Public Overridable Property TicketInDateTime As Date
        Get
            Return GetPropertyvalue(Nothing, "TicketInDateTime")
        End Get
        Set(value As Date)
            Setvalue(value, "TicketInDateTime")
        End Set
    End Property
    Public Overridable Property TicketInMeter As Long
        Get
            Return GetPropertyvalue(Nothing, "TicketInMeter")
        End Get
        Set(value As Long)
            Setvalue(value, "TicketInMeter")
        End Set
    End Property
    Public Overridable Property CrtId As Integer
        Get
            ' CrtId is an Integer, so a stored value above 2147483647 raises OverflowException
            ' when read.
            Return GetPropertyvalue(Nothing, "CrtId")
        End Get
        Set(value As Integer)
            Setvalue(value, "CrtId")
        End Set
    End Property
    Public Overridable Property CrtPaidAmount As Long
        Get
            Return GetPropertyvalue(Nothing, "CrtPaidAmount")
        End Get
        Set(value As Long)
            Setvalue(value, "CrtPaidAmount")
        End Set
    End Property
    Public Overridable Property ScannedDateTime As Date
        Get
            Return GetPropertyvalue(Nothing, "ScannedDateTime")
        End Get
        Set(value As Date)
            Setvalue(value, "ScannedDateTime")
        End Set
    End Property
    Public Overridable Property Cmd As Short
        Get
            ' Cmd is a Short, limited to -32768 through 32767. A stored 40000, for example, raises
            ' OverflowException on read.
            Return GetPropertyvalue(Nothing, "Cmd")
        End Get
        Set(value As Short)
            Setvalue(value, "Cmd")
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
    Public Overridable Property MeterData_IDIn As Long
        Get
            Return GetPropertyvalue(Nothing, "MeterData_IDIn")
        End Get
        Set(value As Long)
            Setvalue(value, "MeterData_IDIn")
        End Set
    End Property
    Public Overridable Property MeterData_IDOut As Long
        Get
            Return GetPropertyvalue(Nothing, "MeterData_IDOut")
        End Get
        Set(value As Long)
            Setvalue(value, "MeterData_IDOut")
        End Set
    End Property
    Public Overridable Property BothFound As Boolean
        Get
            ' VB's Boolean conversion reads any non-zero number as True and 0 as False.
            Return GetPropertyvalue(Nothing, "BothFound")
        End Get
        Set(value As Boolean)
            Setvalue(value, "BothFound")
        End Set
    End Property
End Class
End Namespace
