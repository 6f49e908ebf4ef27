Imports System.ComponentModel.DataAnnotations
Imports DAL.Serv
Imports DAL.OBJ
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject

Namespace OBJ
Partial Public Class UnMatchedTicket
    Inherits BPDRObject

    ''' <summary>
    ''' One DBF and one lProp are shared by all UnMatchedTicket instances. The DB and Prop
    ''' properties create them lazily on first use.
    ''' </summary>
    Private Shared _dbf As DBF
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property DB As DBF
        Get
            ' The DBF is created only on the first call; later calls, and every save method, use
            ' the same object.
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' The columns to write come as BuilderProps from the shared holder, for example
    ''' SaveParamProps(Prop.TicketOutBarcode, Prop.TicketOutAmount).
    ''' </summary>
    Public Sub SaveParamProps(ParamArray sprops As BuilderProp())
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub

    ''' <summary>
    ''' Goes through DB.SaveOneproperty, a different DBF call from the list-based save methods
    ''' around it.
    ''' </summary>
    Public Sub SaveoneProperty(sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing)
    End Sub

    ''' <summary>
    ''' The base class gets these table and key literals through overrides, so both must match the
    ''' SQL Server schema.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "UnMatchedTickets"
        End Get
    End Property

    ''' <summary>
    ''' The key is GlobalGaming_ID, and this class declares no typed property or BuilderProp of that
    ''' name.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "GlobalGaming_ID"
        End Get
    End Property

    ''' <summary>
    ''' Returns a new lProp on each call, separate from the shared Prop instance.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As BPHolder
        Return New lProp
    End Function

    ''' <summary>
    ''' The shared holder's BuilderProps are what callers hand to SaveParamProps, SaveProps and
    ''' SaveoneProperty.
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
    ''' CDate turns a Nothing value into DateTime.MinValue (1 January 0001). A DBNull value would
    ''' make CDate throw InvalidCastException.
    ''' </summary>
    Public Overridable Property Readtime As DateTime
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "Readtime"))
        End Get
        Set(value As DateTime)
            MyBase.Setvalue(value, "Readtime")
        End Set
    End Property

    Public Overridable Property RecordedDateTime As DateTime
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "RecordedDateTime"))
        End Get
        Set(value As DateTime)
            MyBase.Setvalue(value, "RecordedDateTime")
        End Set
    End Property

    Public Overridable Property TicketOutDateTime As DateTime
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "TicketOutDateTime"))
        End Get
        Set(value As DateTime)
            MyBase.Setvalue(value, "TicketOutDateTime")
        End Set
    End Property

    ''' <summary>
    ''' CStr of Nothing returns Nothing, so the string properties can read as Nothing rather than as
    ''' an empty string.
    ''' </summary>
    Public Overridable Property TicketOutBarcode As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketOutBarcode"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketOutBarcode")
        End Set
    End Property

    Public Overridable Property TicketOutMachineNo As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketOutMachineNo"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketOutMachineNo")
        End Set
    End Property

    Public Overridable Property TicketOutGMID As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketOutGMID"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketOutGMID")
        End Set
    End Property

    ''' <summary>
    ''' The amount is read with CLng: a non-numeric value throws InvalidCastException, and a value
    ''' beyond the Long range throws OverflowException.
    ''' </summary>
    Public Overridable Property TicketOutAmount As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "TicketOutAmount"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "TicketOutAmount")
        End Set
    End Property

    ''' <summary>
    ''' The key is spelled TicketinMachineNo, with a lowercase i, here and in lProp. Both places
    ''' must keep the same spelling.
    ''' </summary>
    Public Overridable Property TicketinMachineNo As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketinMachineNo"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketinMachineNo")
        End Set
    End Property

    Public Overridable Property TicketInGMID As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "TicketInGMID"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "TicketInGMID")
        End Set
    End Property

    Public Overridable Property TicketInDateTime As DateTime
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "TicketInDateTime"))
        End Get
        Set(value As DateTime)
            MyBase.Setvalue(value, "TicketInDateTime")
        End Set
    End Property

    Public Overridable Property TicketInMeter As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "TicketInMeter"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "TicketInMeter")
        End Set
    End Property

    ''' <summary>
    ''' CrtId is read with CInt, so it is limited to the Integer range. A stored value above
    ''' 2,147,483,647 throws OverflowException, whereas the Long fields would accept it.
    ''' </summary>
    Public Overridable Property CrtId As Integer
        Get
            Return CInt(MyBase.GetPropertyvalue(Nothing, "CrtId"))
        End Get
        Set(value As Integer)
            MyBase.Setvalue(value, "CrtId")
        End Set
    End Property

    Public Overridable Property CrtPaidAmount As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "CrtPaidAmount"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "CrtPaidAmount")
        End Set
    End Property

    Public Overridable Property ScannedDateTime As DateTime
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "ScannedDateTime"))
        End Get
        Set(value As DateTime)
            MyBase.Setvalue(value, "ScannedDateTime")
        End Set
    End Property

    ''' <summary>
    ''' Cmd is read with CShort, so only values from -32,768 to 32,767 convert; anything larger
    ''' throws OverflowException.
    ''' </summary>
    Public Overridable Property Cmd As Short
        Get
            Return CShort(MyBase.GetPropertyvalue(Nothing, "Cmd"))
        End Get
        Set(value As Short)
            MyBase.Setvalue(value, "Cmd")
        End Set
    End Property

    Public Overridable Property VenueId As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "VenueId"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "VenueId")
        End Set
    End Property

    Public Overridable Property MeterData_IDIn As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "MeterData_IDIn"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "MeterData_IDIn")
        End Set
    End Property

    Public Overridable Property MeterData_IDOut As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "MeterData_IDOut"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "MeterData_IDOut")
        End Set
    End Property

    ''' <summary>
    ''' CBool reads Nothing as False and any nonzero number as True.
    ''' </summary>
    Public Overridable Property BothFound As Boolean
        Get
            Return CBool(MyBase.GetPropertyvalue(Nothing, "BothFound"))
        End Get
        Set(value As Boolean)
            MyBase.Setvalue(value, "BothFound")
        End Set
    End Property

#Region "DBF"

    Public Class DBF
        Inherits AMDBFGen(Of UnMatchedTicket)

        Public Function SampleSelecttDictionary(Of t As {New, UnMatchedTicket})() As Dictionary(Of Object, t)
            ' The select is used with no condition added. The type t can be any UnMatchedTicket
            ' subclass that has a parameterless constructor, and the dictionary keys are typed as
            ' Object.
            Dim q As SelectQuery = GetNewSelectquery()
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        Public Sub SampleDelete()
            Dim q As DeleteQuery = Me.GetNewDeletequery
            ' Runs the delete exactly as GetNewDeletequery builds it. Clearing q afterwards only
            ' releases the local reference.
            srv.ExecuteCommand(q.GetComand)
            q = Nothing
        End Sub

        Public Sub SampleUpdate()
            ' Uses the shared UnMatchedTicket.DB instead of Me, so a DBF constructed on its own
            ' still builds from the shared instance.
            Dim q As Updatequery = UnMatchedTicket.DB.GetNewUpdatequery

            srv.ExecuteCommand(q.GetComand)
            q = Nothing
        End Sub

    End Class

    Public Class lProp
        Inherits BPHolder

        Public Readtime As BuilderProp
        Public RecordedDateTime As BuilderProp
        Public TicketOutDateTime As BuilderProp
        Public TicketOutBarcode As BuilderProp
        Public TicketOutMachineNo As BuilderProp
        Public TicketOutGMID As BuilderProp
        Public TicketOutAmount As BuilderProp
        Public TicketinMachineNo As BuilderProp
        Public TicketInGMID As BuilderProp
        Public TicketInDateTime As BuilderProp
        Public TicketInMeter As BuilderProp
        Public CrtId As BuilderProp
        Public CrtPaidAmount As BuilderProp
        Public ScannedDateTime As BuilderProp
        Public Cmd As BuilderProp
        Public VenueId As BuilderProp
        Public MeterData_IDIn As BuilderProp
        Public MeterData_IDOut As BuilderProp
        Public BothFound As BuilderProp

        Public Sub New()
            ' Passes GetType(UnMatchedTicket) to the base, then names one BuilderProp per typed
            ' property. Each name here must equal the string key that property passes to
            ' GetPropertyvalue and Setvalue.
            MyBase.New(GetType(UnMatchedTicket))
            Readtime = New BuilderProp("Readtime")
            RecordedDateTime = New BuilderProp("RecordedDateTime")
            TicketOutDateTime = New BuilderProp("TicketOutDateTime")
            TicketOutBarcode = New BuilderProp("TicketOutBarcode")
            TicketOutMachineNo = New BuilderProp("TicketOutMachineNo")
            TicketOutGMID = New BuilderProp("TicketOutGMID")
            TicketOutAmount = New BuilderProp("TicketOutAmount")
            TicketinMachineNo = New BuilderProp("TicketinMachineNo")
            TicketInGMID = New BuilderProp("TicketInGMID")
            TicketInDateTime = New BuilderProp("TicketInDateTime")
            TicketInMeter = New BuilderProp("TicketInMeter")
            CrtId = New BuilderProp("CrtId")
            CrtPaidAmount = New BuilderProp("CrtPaidAmount")
            ScannedDateTime = New BuilderProp("ScannedDateTime")
            Cmd = New BuilderProp("Cmd")
            VenueId = New BuilderProp("VenueId")
            MeterData_IDIn = New BuilderProp("MeterData_IDIn")
            MeterData_IDOut = New BuilderProp("MeterData_IDOut")
            BothFound = New BuilderProp("BothFound")
        End Sub

    End Class
#End Region

End Class
End Namespace
