' Holds one row of the TempGlobalGamings table, keyed by GlobalGaming_ID, describing a ticket's
' out side (amount, barcode, machine, GMID, time) and its in side, plus meter, venue, member and
' delay figures. Unlike the BPDRObject classes, each value sits in its own Protected backing
' field. The nested lProp is a list of plain string constants equal to the property names. Saving
' goes through the shared service exposed as Srv, either for the whole object or for one property
' named by an lProp string. SetTicketOut merges the out side of another record into this one.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Imports SQLLib
Imports SQLLib.ObjectBased
Imports DAL.Serv

Namespace OBJ
    Public Class tgg

        Inherits SqlObject

#Region "Prop Pattern -- Use of Property names for avoiding errors"

        Public Overrides ReadOnly Property GetTableName() As String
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
        ''' Built on first read and then shared, so tgg.Prop.TicketOutAmount yields the string
        ''' "TicketOutAmount" for every caller.
        ''' </summary>
        Private Shared _Prop As lProp
        Public Shared ReadOnly Property Prop() As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp()
                End If
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' Each field holds its own name as text. Callers can therefore write
        ''' SaveProperty(tgg.Prop.TicketOutAmount), and a mistyped field name fails at compile time,
        ''' whereas a mistyped literal would not. Each value must be changed whenever the matching
        ''' property below is renamed.
        ''' </summary>
        Public Class lProp
            Inherits PropListBase

            Public Readtime As String = "Readtime"
            Public RecordedDateTime As String = "RecordedDateTime"
            Public TicketCommand As String = "TicketCommand"
            Public TicketOutDateTime As String = "TicketOutDateTime"
            Public TicketOutBarcode As String = "TicketOutBarcode"
            Public TicketOutMachineNo As String = "TicketOutMachineNo"
            Public TicketOutGMID As String = "TicketOutGMID"
            Public TicketOutAmount As String = "TicketOutAmount"
            ''' <summary>
            ''' The lower-case i is kept in both the constant and the property, so the string sent
            ''' for this column is "TicketinMachineNo".
            ''' </summary>
            Public TicketinMachineNo As String = "TicketinMachineNo"
            Public TicketInGMID As String = "TicketInGMID"
            Public TicketInDateTime As String = "TicketInDateTime"
            Public TicketInMeter As String = "TicketInMeter"
            Public CrtId As String = "CrtId"
            Public CrtPaidAmount As String = "CrtPaidAmount"
            Public ScannedDateTime As String = "ScannedDateTime"
            Public Cmd As String = "Cmd"
            Public VenueId As String = "VenueId"
            Public MeterData_IDIn As String = "MeterData_IDIn"
            Public MeterData_IDOut As String = "MeterData_IDOut"
            Public BothFound As String = "BothFound"
            Public TicketInDelaySeconds As String = "TicketInDelaySeconds"
            Public TicketOutDelaySeconds As String = "TicketOutDelaySeconds"
            Public MemberId As String = "MemberId"
            Public MemberName As String = "MemberName"

        End Class

#End Region


#Region "Get-Set Old "
        ''' <summary>
        ''' Backing fields are Protected so subclasses can set them without going through the
        ''' Overridable setters. Until they are assigned, DateTime fields hold DateTime.MinValue,
        ''' Long and Double fields hold 0, Boolean fields hold False and String fields hold Nothing.
        ''' </summary>
        Protected _Readtime As DateTime
        Public Overridable Property Readtime() As DateTime
            Get
                Return _Readtime
            End Get
            Set(value As DateTime)
                _Readtime = value
            End Set
        End Property

        ''' <summary>
        ''' Readtime, RecordedDateTime and ScannedDateTime are three independent timestamps, and no
        ''' code in this class sets one from another.
        ''' </summary>
        Protected _RecordedDateTime As DateTime
        Public Overridable Property RecordedDateTime() As DateTime
            Get
                Return _RecordedDateTime
            End Get
            Set(value As DateTime)
                _RecordedDateTime = value
            End Set
        End Property

        Protected _TicketCommand As String
        Public Overridable Property TicketCommand() As String
            Get
                Return _TicketCommand
            End Get
            Set(value As String)
                _TicketCommand = value
            End Set
        End Property

        Protected _TicketOutDateTime As DateTime
        Public Overridable Property TicketOutDateTime() As DateTime
            Get
                Return _TicketOutDateTime
            End Get
            Set(value As DateTime)
                _TicketOutDateTime = value
            End Set
        End Property

        Protected _TicketOutBarcode As String
        Public Overridable Property TicketOutBarcode() As String
            Get
                Return _TicketOutBarcode
            End Get
            Set(value As String)
                _TicketOutBarcode = value
            End Set
        End Property

        Protected _TicketOutMachineNo As String
        Public Overridable Property TicketOutMachineNo() As String
            Get
                Return _TicketOutMachineNo
            End Get
            Set(value As String)
                _TicketOutMachineNo = value
            End Set
        End Property

        Protected _TicketOutGMID As String
        Public Overridable Property TicketOutGMID() As String
            Get
                Return _TicketOutGMID
            End Get
            Set(value As String)
                _TicketOutGMID = value
            End Set
        End Property

        ''' <summary>
        ''' Also printed by ToString; as a Long it shows as plain digits, such as 500.
        ''' </summary>
        Protected _TicketOutAmount As Long
        Public Overridable Property TicketOutAmount() As Long
            Get
                Return _TicketOutAmount
            End Get
            Set(value As Long)
                _TicketOutAmount = value
            End Set
        End Property

        Protected _TicketinMachineNo As String
        Public Overridable Property TicketinMachineNo() As String
            Get
                Return _TicketinMachineNo
            End Get
            Set(value As String)
                _TicketinMachineNo = value
            End Set
        End Property

        Protected _TicketInGMID As String
        Public Overridable Property TicketInGMID() As String
            Get
                Return _TicketInGMID
            End Get
            Set(value As String)
                _TicketInGMID = value
            End Set
        End Property

        Protected _TicketInDateTime As DateTime
        Public Overridable Property TicketInDateTime() As DateTime
            Get
                Return _TicketInDateTime
            End Get
            Set(value As DateTime)
                _TicketInDateTime = value
            End Set
        End Property

        Protected _TicketInMeter As Long
        Public Overridable Property TicketInMeter() As Long
            Get
                Return _TicketInMeter
            End Get
            Set(value As Long)
                _TicketInMeter = value
            End Set
        End Property

        ''' <summary>
        ''' CrtId is an Integer while CrtPaidAmount is a Long, so the paid amount can go beyond the
        ''' Integer limit of 2147483647 without overflow.
        ''' </summary>
        Protected _CrtId As Integer
        Public Overridable Property CrtId() As Integer
            Get
                Return _CrtId
            End Get
            Set(value As Integer)
                _CrtId = value
            End Set
        End Property

        Protected _CrtPaidAmount As Long
        Public Overridable Property CrtPaidAmount() As Long
            Get
                Return _CrtPaidAmount
            End Get
            Set(value As Long)
                _CrtPaidAmount = value
            End Set
        End Property

        Protected _ScannedDateTime As DateTime
        Public Overridable Property ScannedDateTime() As DateTime
            Get
                Return _ScannedDateTime
            End Get
            Set(value As DateTime)
                _ScannedDateTime = value
            End Set
        End Property

        ''' <summary>
        ''' Cmd is a Short, holding -32768 to 32767, and is kept separate from the String
        ''' TicketCommand.
        ''' </summary>
        Protected _Cmd As Short
        Public Overridable Property Cmd() As Short
            Get
                Return _Cmd
            End Get
            Set(value As Short)
                _Cmd = value
            End Set
        End Property

        Protected _VenueId As String
        Public Overridable Property VenueId() As String
            Get
                Return _VenueId
            End Get
            Set(value As String)
                _VenueId = value
            End Set
        End Property

        ''' <summary>
        ''' MeterData_IDIn and MeterData_IDOut are plain Long values with no link to another object
        ''' enforced here, and 0 is what they hold until assigned.
        ''' </summary>
        Protected _MeterData_IDIn As Long
        Public Overridable Property MeterData_IDIn() As Long
            Get
                Return _MeterData_IDIn
            End Get
            Set(value As Long)
                _MeterData_IDIn = value
            End Set
        End Property

        Protected _MeterData_IDOut As Long
        Public Overridable Property MeterData_IDOut() As Long
            Get
                Return _MeterData_IDOut
            End Get
            Set(value As Long)
                _MeterData_IDOut = value
            End Set
        End Property

        ''' <summary>
        ''' BothFound is a stored flag that nothing in this class sets from the ticket-in or
        ''' ticket-out fields.
        ''' </summary>
        Protected _BothFound As Boolean
        Public Overridable Property BothFound() As Boolean
            Get
                Return _BothFound
            End Get
            Set(value As Boolean)
                _BothFound = value
            End Set
        End Property

        ''' <summary>
        ''' The two delay figures are Double values supplied by callers, and no code here computes
        ''' them from the date fields.
        ''' </summary>
        Protected _TicketInDelaySeconds As Double
        Public Overridable Property TicketInDelaySeconds() As Double
            Get
                Return _TicketInDelaySeconds
            End Get
            Set(value As Double)
                _TicketInDelaySeconds = value
            End Set
        End Property

        Protected _TicketOutDelaySeconds As Double
        Public Overridable Property TicketOutDelaySeconds() As Double
            Get
                Return _TicketOutDelaySeconds
            End Get
            Set(value As Double)
                _TicketOutDelaySeconds = value
            End Set
        End Property

        Protected _MemberId As String
        Public Overridable Property MemberId() As String
            Get
                Return _MemberId
            End Get
            Set(value As String)
                _MemberId = value
            End Set
        End Property

        Protected _MemberName As String
        Public Overridable Property MemberName() As String
            Get
                Return _MemberName
            End Get
            Set(value As String)
                _MemberName = value
            End Set
        End Property

#End Region

#Region "Service Pattern"

        '    The line below returns the service instance directly, so callers need not know that it is a singleton
        Public Shared ReadOnly Property Srv As TggSv
            Get
                ' Every tgg shares whatever TggSv.Inst returns, so SaveMe and SaveProperty on
                ' different rows work through the same service object.
                Return TggSv.Inst
            End Get
        End Property

#End Region

#Region "DB Operations "

        ''' <summary>
        ''' Sends the whole object to the service in one call, while SaveProperty sends a single
        ''' column named by a string.
        ''' </summary>
        Sub SaveMe()
            Srv.SaveObject(Me)
        End Sub

        ''' <summary>
        ''' Example: row.SaveProperty(tgg.Prop.TicketInMeter) sends only "TicketInMeter". A
        ''' hand-typed literal with a typo would compile but match no property.
        ''' </summary>
        Sub SaveProperty(ByVal sprop As String)
            Srv.SaveObjectOneProperty(Me, sprop)
        End Sub

        ''' <summary>
        ''' Copies the five ticket-out values from gg into this row and leaves the ticket-in, meter,
        ''' venue, member, delay and BothFound values unchanged. gg must not be Nothing, because
        ''' reading gg.TicketOutAmount would then throw a NullReferenceException. Nothing is saved
        ''' here, so persisting the merge is a separate SaveMe or SaveProperty call.
        ''' </summary>
        Public Sub SetTicketOut(gg As DAL.OBJ.tgg)
            Me.TicketOutAmount = gg.TicketOutAmount
            Me.TicketOutMachineNo = gg.TicketOutMachineNo
            Me.TicketOutGMID = gg.TicketOutGMID
            Me.TicketOutDateTime = gg.TicketOutDateTime
            Me.TicketOutBarcode = gg.TicketOutBarcode
            Me.TicketOutDateTime = gg.TicketOutDateTime
        End Sub

#End Region

#Region "Overrides "

        ''' <summary>
        ''' Joins four labelled fields, and under &amp; a Nothing string joins as empty. With
        ''' TicketinMachineNo "12", TicketOutMachineNo Nothing, TicketOutBarcode "B7" and
        ''' TicketOutAmount 500, the result is "TicketinMachineNo 12 TicketOutMachineNo
        ''' TicketOutBarcode B7 TicketOutAmount 500", with two spaces where the value is missing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim rs As String = String.Empty
            rs &= "TicketinMachineNo " & TicketinMachineNo
            rs &= " TicketOutMachineNo " & TicketOutMachineNo
            rs &= " TicketOutBarcode " & TicketOutBarcode
            rs &= " TicketOutAmount " & TicketOutAmount

            Return rs
        End Function

#End Region

    End Class


End Namespace
