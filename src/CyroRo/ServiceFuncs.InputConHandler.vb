' Turns raw bytes from input connections into ticket and member-card records. Socket holders hand
' each received block, with the sender's IP, to a queue along with a split decoder. The split
' decoder cuts the bytes into messages, decodes each into a MappingObject through the connection's
' map items, and routes it by notify type to a ticket handler or a member handler. The ticket
' handler resolves machines by id and IP and saves ticket-in or ticket-out records. The member
' handler links member data to a machine's reset number. Decoders need Init before use, and the
' socket holders and AddTestmessage call it right after building one.
Imports System.Net
Imports CR.Bytes
Imports DAL.Interfaces
Imports DAL.OBJ
Imports DAL.Serv
Imports DecodeSettings
Imports MsgDecoding
Imports NMPApp
Imports SintDelImport
Imports SintDelImport.Splitting
Imports SQLLib.SqlObject
Imports TComm.ANewHope
Imports TComm.ANewHope.Server.ASocServerwithDict.ADictBase
Imports TComm.Sock
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Public Class InputConHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class MappingObject
            Implements DecodeSettings.IUnnaceptable

            ''' <summary>
            ''' Raw amount text from the message. IscompletOk treats an empty value as missing for
            ''' ticket messages, and TicktAmountToLong converts it to cents.
            ''' </summary>
            Private _Ticket_InOut_Amount As String
            ''' <summary>
            ''' Decode sets this from the notify characters or from the connection default. An
            ''' object still at NOT_SET_ is never returned by Decode, so it never reaches a handler.
            ''' </summary>
            Private _NotifyType As NotifyTypes

            Public Property Ticket_InOut_Amount As String
                Get
                    Return _Ticket_InOut_Amount
                End Get
                Set(ByVal value As String)
                    _Ticket_InOut_Amount = value
                End Set
            End Property

            ''' <summary>
            ''' When True, IscompletOk is False whatever the notify type and fields are.
            ''' </summary>
            Public Property IsUnaccepdableLength As Boolean Implements IUnnaceptable.IsUnaccepdableLength
                Get
                    Return _IsUnaccepdableLength
                End Get
                Set(ByVal value As Boolean)
                    _IsUnaccepdableLength = value
                End Set
            End Property

            Public Property NotifyType As NotifyTypes
                Get
                    Return _NotifyType
                End Get
                Set(ByVal value As NotifyTypes)
                    _NotifyType = value
                End Set
            End Property

            ''' <summary>
            ''' Setting Nothing (the Date default, 01/01/0001) is ignored. So a failed date parse in
            ''' Decode leaves the earlier value in place.
            ''' </summary>
            Public Property TimeCreated() As Date
                Get
                    Return _TimeCreated
                End Get
                Set(ByVal value As Date)
                    If value <> Nothing Then _TimeCreated = value
                End Set
            End Property
            Private _BarCode As String
            Public Property BarCode() As String
                Get

                    Return _BarCode
                End Get
                Set(ByVal value As String)
                    _BarCode = value
                End Set
            End Property

            ''' <summary>
            ''' Builds a log line of the key fields. Underscores in the notify type name become
            ''' spaces, so TICKET_IN prints as "TICKET IN".
            ''' </summary>
            Public Overrides Function ToString() As String
                Return "" &
                            " barcode " & Me.BarCode &
                            " NotifyChars " & Me.NotifyChars &
                            " MemberName " & Me.MemberName &
                            " UnacceptableLength " & Me.IsUnaccepdableLength &
                            " machinid " & Me.MachineId &
                            " NotifyType " & Me.NotifyType.ToString.Replace("_", " ")
            End Function
            ''' <summary>
            ''' returns ticket amount in cents
            ''' </summary>
            ''' <returns></returns>
            Public ReadOnly Property TicktAmountToLong As Long
                Get
                    Dim d As Double = 0
                    Double.TryParse(Me.Ticket_InOut_Amount, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.InvariantCulture, d)
                    ' The parse uses the invariant culture, and a failed parse leaves d at 0, so the
                    ' amount becomes 0 cents. The Double is rounded to the nearest Long, not
                    ' truncated. So "12.50" gives 1250, and "19.99" gives 1999 even though 19.99 *
                    ' 100 is 1998.9999… as a Double.
                    Return d * 100
                End Get
            End Property

            ''' <summary>
            ''' An object with an unacceptable length is never complete. Otherwise NOT_SET_ fails.
            ''' TICKET_IN and TICKET_OUT need time text, amount and machine id. ACTIVATE and
            ''' DEACIVATE need member id and machine id. Any other type passes with no field checks.
            ''' For example, a TICKET_OUT with amount "5.00" and machine "12" but empty time text is
            ''' rejected.
            ''' </summary>
            Public Overloads ReadOnly Property IscompletOk As Boolean
                Get
                    If Me.IsUnaccepdableLength = False Then
                        Select Case Me.NotifyType
                            Case NotifyTypes.NOT_SET_

                                Return False

                            Case NotifyTypes.TICKET_IN, NotifyTypes.TICKET_OUT
                                If Me.TimeCreatedString = "" Then Return False

                                If Me.Ticket_InOut_Amount = "" Then Return False

                                If Me.MachineId = "" Then Return False


                            Case NotifyTypes.ACTIVATE, NotifyTypes.DEACIVATE
                                If Me.MemberId = "" Then Return False
                                If Me.MachineId = "" Then Return False

                        End Select

                    End If
                    ' Reached when every check for the type passed, or when the length flag is
                    ' set. In both cases the result follows the length flag alone.
                    Return Me.IsUnaccepdableLength = False
                End Get
            End Property

            ''' <summary>
            ''' A non-empty MachineOut sends a ticket down the transfer path in Tickethandler.
            ''' </summary>
            Public ReadOnly Property HasMachineOut As Boolean
                Get
                    Return Me.MachineOut <> ""
                End Get
            End Property

            ''' <summary>
            ''' Both 1900-01-01 midnight and Nothing count as unset. The ticket handlers then use
            ''' Now for the ticket and recorded times.
            ''' </summary>
            Public ReadOnly Property HasTimeCreated As Boolean
                Get
                    Dim chk As Date = Me._TimeCreated
                    Return chk <> New Date(1900, 1, 1, 0, 0, 0, 0) And chk <> Nothing
                End Get
            End Property


        End Class

        ''' <summary>
        ''' Decodes one message's bytes into an object of type t. It uses the map items and
        ''' notification table loaded for one connection.
        ''' </summary>
        Public Class MsgDataDecoderGeneric(Of t As {MappingObject, New})

            ''' <summary>
            ''' Keyed by each notification's InputField, which is compared with a decoded object's
            ''' NotifyChars to find its notify type.
            ''' </summary>
            Private _dict As New Dictionary(Of String, Notification)

            Private _amcon As AMConnection

            Protected _lst As List(Of MapItemHolder)

            ''' <summary>
            ''' The shared map item service, passed to LoadmapItems when the map list is built.
            ''' </summary>
            Private _serv As MapItemSv = MapItemSv.Inst

            Public Sub New(amcon As AMConnection)
                _amcon = amcon
            End Sub


            ''' <summary>
            ''' Loads state once; later calls do nothing because _lst is then no longer Nothing. For
            ''' notifications that share an InputField, the first one read is kept. The empty list
            ''' made first is replaced by the one from LoadmapItems.
            ''' </summary>
            Public Sub Init()
                If _lst Is Nothing Then

                    _lst = New List(Of MapItemHolder)

                    ' Builder is set on the MapItemHolder type itself, so the assignment applies
                    ' to every decoder, not just this one.
                    MapItemHolder.Builder = MapBuilder.Inst

                    For Each n In NotificationSv.Inst.GetFromAMCON(_amcon)
                        If _dict.ContainsKey(n.InputField) = False Then
                            _dict.Add(n.InputField, n)
                        End If

                    Next


                    _lst = Decoder.LoadmapItems(_serv, _amcon)
                End If


            End Sub

            Public Overridable ReadOnly Property MAPList As List(Of MapItemHolder)
                Get
                    Return Me._lst
                End Get
            End Property

            ''' <summary>
            ''' Decodes the message text, with zero bytes removed, into candidates. It returns the
            ''' first candidate with a known notify type that passes IscompletOk. The type comes
            ''' from the notification table by NotifyChars, or else from the connection default.
            ''' When neither gives one, the NotifyType map item is marked with an error and the next
            ''' candidate is tried. Init must have run first so the table and map list are loaded.
            ''' </summary>
            Public Overridable Function Decode(ba As ByteAppender) As t
                Dim DefaultNotification As NotifyTypes = _amcon.DefaultNotifyType

                Dim tl As List(Of t) = Decoder.Decodelist(Of t)(MAPList, ba.GetstringNoZeros, GetType(MessageParts))
                For Each mo In tl
                    If _dict.ContainsKey(mo.NotifyChars) Then
                        mo.NotifyType = _dict(mo.NotifyChars).NotifyType
                    ElseIf DefaultNotification <> NotifyTypes.NOT_SET_ Then
                        mo.NotifyType = DefaultNotification
                    End If

                    If mo.NotifyType = NotifyTypes.NOT_SET_ Then
                        ' The error is attached only when the map list has a NotifyType part.
                        ' Without one, the failure leaves no mark.
                        Dim mi As MapItemHolder = MapItemHolder.GetMappedpart(MessageParts.NotifyType, _lst)
                        If mi Is Nothing = False Then
                            mi.SetError("Notification Type not found")

                        End If

                    Else
                        If mo.IscompletOk Then
                            If mo.TimeCreatedString <> "" Then
                                Dim d As Date = #01/01/1900#
                                ' On a failed parse, TryParseExact sets d to Date.MinValue, which
                                ' equals Nothing. The TimeCreated setter then keeps its previous
                                ' value, so the 1900 start value never reaches it.
                                Date.TryParseExact(mo.TimeCreatedString, _amcon.DateFormat, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d)
                                mo.TimeCreated = d
                            End If

                            Return mo
                        End If
                    End If

                Next
                ' Nothing means no candidate was complete. SplitandDecode skips this message
                ' and goes on with the rest of the batch.
                Return Nothing

            End Function

        End Class

        ''' <summary>
        ''' Per-connection pipeline that splits incoming bytes into messages, decodes them and
        ''' passes each to the handler registered for its notify type. t is the member-info record
        ''' type that the member handler creates.
        ''' </summary>
        Public Class SplitDecodergeneric(Of t As {New, Overriders.ITLogicMemberInfowithMapObject})
            Implements InputConHandler.ISplitDecodeFunc

            ''' <summary>
            ''' Saves ticket movements as GGLogic records. The shape of each record depends on
            ''' MachineOut and the notify type.
            ''' </summary>
            Private Class Tickethandler
                Inherits DeCodehandlerBase

                Public Sub New(parent As InputConHandler)
                    MyBase.New(parent)
                End Sub

                ''' <summary>
                ''' Handles a ticket that names both an in machine (MachineId) and an out machine
                ''' (MachineOut). Both are looked up with the same sender IP, and one ticket-in
                ''' record carrying both sides is saved. If either lookup fails, it is logged and
                ''' nothing is saved.
                ''' </summary>
                Friend Sub UpdateGGFromMapedoutEegm(mo As MappingObject, ipaddress As String)
                    Dim egm As EGM = SI._EgmPkGetter.GetEGMFromMIdIP(mo.MachineId, ipaddress)
                    If egm Is Nothing = False Then
                        Dim egmOut As EGM = SI._EgmPkGetter.GetEGMFromMIdIP(mo.MachineOut, ipaddress)

                        If egmOut Is Nothing = False Then
                            Dim gg As New PMMachineInfoHandler.EGMHolder.ADLHolder.GGLogic

                            gg.Readtime = Now
                            gg.SetShouldInsert(True)
                            ' A non-numeric amount string gives an amount of 0 cents.
                            gg.TicketOutAmount = mo.TicktAmountToLong
                            gg.TicketOutMachineNo = mo.MachineOut
                            gg.TicketOutGMID = egmOut.egmElectronicId
                            ' The message's single time goes to the ticket-in side. The out time
                            ' is fixed at 1900-01-01, the value HasTimeCreated treats as unset.
                            gg.TicketOutDateTime = New Date(1900, 1, 1, 0, 0, 0, 0)
                            gg.TicketOutBarcode = mo.BarCode

                            gg.TicketinMachineNo = mo.MachineId
                            If mo.HasTimeCreated Then
                                gg.TicketInDateTime = mo.TimeCreated
                                gg.RecordedDateTime = mo.TimeCreated

                            Else
                                gg.TicketInDateTime = Now
                                gg.RecordedDateTime = Now

                            End If



                            gg.VenueId = egm.VenueId
                            gg.EGMIN = egm
                            gg.TicketInGMID = egm.egmElectronicId
                            gg.Cmd = Tickets.Commands.Insert_Ticket_In_Barcode_to_Machine
                            gg.TicketCommand = gg.Cmd.ToString.Replace("_", " ")
                            gg.SaveMe()

                        Else
                            SI.LogAlways("Ticketing Cannot find egm out " & mo.MachineOut)
                        End If
                    Else
                        SI.LogAlways("Cannot find egm for ticket in " & mo.ToString)
                    End If

                End Sub

                ''' <summary>
                ''' A MachineOut value takes the transfer path whatever the direction. Otherwise the
                ''' machine is resolved by id and sender IP. TICKET_OUT saves a print record with
                ''' the out fields. TICKET_IN needs the matching ticket-out record and saves a
                ''' ticket-in record built on it. Other types resolve the machine and save nothing.
                ''' </summary>
                Friend Overrides Sub Handleobject(mo As MappingObject, ipaddress As String)
                    If mo.HasMachineOut Then

                        UpdateGGFromMapedoutEegm(mo, ipaddress)

                        Return
                    End If

                    Dim egm As EGM = SI._EgmPkGetter.GetEGMFromMIdIP(mo.MachineId, ipaddress)

                    If egm Is Nothing = False Then
                        Dim gg As New PMMachineInfoHandler.EGMHolder.ADLHolder.GGLogic
                        gg.SetShouldInsert(True)
                        gg.VenueId = egm.VenueId

                        If mo.NotifyType = NotifyTypes.TICKET_OUT Then
                            gg.Cmd = Tickets.Commands.Print_Existing_Ticket_Barcode
                            gg.TicketCommand = gg.Cmd.ToString.Replace("_", " ")
                            gg.TicketOutAmount = mo.TicktAmountToLong
                            gg.TicketOutMachineNo = mo.MachineId

                            gg.TicketOutGMID = egm.egmElectronicId

                            If mo.HasTimeCreated Then
                                gg.TicketOutDateTime = mo.TimeCreated
                                gg.RecordedDateTime = mo.TimeCreated
                            Else
                                gg.TicketOutDateTime = Now
                                gg.RecordedDateTime = Now

                            End If
                            gg.egmOut = egm
                            gg.TicketOutBarcode = mo.BarCode
                            gg.VenueId = egm.VenueId
                            gg.Readtime = Now
                            ' The in side gets 1900-01-01, the same value HasTimeCreated treats as
                            ' unset.
                            gg.TicketInDateTime = New Date(1900, 1, 1, 0, 0, 0, 0)
                            gg.SaveMe()

                        ElseIf mo.NotifyType = NotifyTypes.TICKET_IN Then
                            ' A ticket-in is saved only when this lookup by barcode and the
                            ' machine's venue returns a record. Otherwise it is logged and
                            ' dropped.
                            Dim s As PMMachineInfoHandler.EGMHolder.ADLHolder.GGLogic = TempGlobalGaming.DB.GetTicketoutFromBarcode(Of PMMachineInfoHandler.EGMHolder.ADLHolder.GGLogic)(mo.BarCode, egm.VenueId)

                            If s Is Nothing = False Then
                                gg = New PMMachineInfoHandler.EGMHolder.ADLHolder.GGLogic
                                gg.Readtime = Now
                                gg.SetShouldInsert(True)


                                ' Called before the in-side fields are set. TicketOutDateTime and
                                ' TicketOutMachineNo are then taken from s explicitly.
                                gg.SetTicketOut(s)


                                gg.TicketinMachineNo = mo.MachineId

                                If mo.HasTimeCreated Then
                                    gg.TicketInDateTime = mo.TimeCreated
                                    gg.RecordedDateTime = mo.TimeCreated

                                Else
                                    gg.TicketInDateTime = Now
                                    gg.RecordedDateTime = Now

                                End If

                                gg.TicketOutDateTime = s.TicketOutDateTime
                                gg.VenueId = egm.VenueId
                                gg.TicketOutMachineNo = s.TicketOutMachineNo
                                gg.EGMIN = egm
                                gg.TicketInGMID = egm.egmElectronicId
                                gg.Cmd = Tickets.Commands.Insert_Ticket_In_Barcode_to_Machine
                                gg.TicketCommand = gg.Cmd.ToString.Replace("_", " ")
                                gg.SaveMe()
                            Else
                                SI.LogAlways("Cannot find tggin " & mo.ToString)
                            End If

                        End If

                    Else
                        SI.LogAlways("Cannot find egm for ticket in " & mo.ToString)

                    End If

                End Sub
            End Class

            ''' <summary>
            ''' Records a member activation or deactivation against a machine and links the new
            ''' member record to that machine's info.
            ''' </summary>
            Private Class Memberinfohandler
                Inherits DeCodehandlerBase

                Public Sub New(parent As InputConHandler)
                    MyBase.New(parent)
                End Sub

                ''' <summary>
                ''' Each failed check ends the call with no save. NOT_SET_ ends it silently. A
                ''' missing member or machine id, an unknown machine (pk of -1) or a missing holder
                ''' each log a debug line. A holder without PMMachineInfo ends it silently.
                ''' </summary>
                Friend Overrides Sub Handleobject(mo As MappingObject, ipaddress As String)
                    Dim tp As t = Activator.CreateInstance(Of t)()
                    tp.MappingObject = mo

                    If tp Is Nothing = False Then
                        tp.ReadTime = Now
                        If mo.NotifyType = NotifyTypes.NOT_SET_ Then
                            Return
                        ElseIf mo.MemberId = "" Then
                            SI.LogInDebug("No Member id " & tp.MemberName)
                            Return
                        ElseIf mo.MachineId = "" Then
                            SI.LogInDebug("No Machine id " & tp.MemberName)
                            Return
                        End If

                        ' CheckMachineId runs before the key lookup, and the lookup then uses
                        ' tp.MachineId, not mo.MachineId.
                        tp.CheckMachineId()
                        Dim pk As Integer = Me._parent._parent._EgmPkGetter.GetEGMPKFromMachine(tp.MachineId)

                        If pk = -1 Then
                            SI.LogInDebug("Cannot find machine " & tp.MachineId)

                            Return
                        End If

                        Dim eh As PMMachineInfoHandler.EGMHolder = Me._parent._parent._PMMachineInfoHandler.GetHolder(pk)

                        If eh Is Nothing Then
                            SI.LogInDebug("cannot find holder for primary key " & pk.ToString)
                            Return
                        End If

                        Dim Pm As PMMachineInfo = eh.PMMachineInfo

                        If Pm Is Nothing Then
                            Return

                        End If


                        ' The primary key of the machine's parent EGM record, converted to
                        ' Integer.
                        tp.EGM_ID = CType(eh.PMMachineInfo.EGM_Parent.PrimaryKey, Integer)

                        ' On a machine that is not deactivated, ACTIVATE takes the current reset
                        ' number plus one (4 becomes 5), and DEACIVATE keeps tp's own value. On a
                        ' deactivated machine, both types copy the current number unchanged.
                        If Pm.Status <> MachineStatus.Deactivated Then
                            If tp.NotifyType = NotifyTypes.ACTIVATE Then


                                tp.ResetNo = eh.PMMachineInfo.ResetNo + 1
                            End If
                        Else
                            tp.ResetNo = Pm.ResetNo
                        End If

                        ' A failed save is logged and the message is dropped, so the machine's
                        ' member link is not updated then.
                        Try
                            SI.LogInDebug("Creating " & tp.ToString)
                            tp.TimeCreated = Date.Now
                            tp.ReadTime = Now
                            ' The session update runs before SaveMe. An exception from either goes
                            ' to the catch below.
                            eh.ADL.UpdateMemberdatasessionid(tp)
                            tp.SaveMe()

                        Catch ex As Exception
                            SI.LogException("SplitandDecode  save ", ex)
                            Return
                        End Try

                        ' Reached only after a successful save. Then only the MemberData_Parent
                        ' property of the machine info is written back.
                        eh.AddToMemberDataUpdater(tp)
                        tp.SetPmMemberParent(Pm)
                        PMMachineInfoSv.Inst.SaveObjectOneProperty(Pm, PMMachineInfo.Prop.MemberData_Parent)


                    End If

                End Sub
            End Class


            ''' <summary>
            ''' Base for notify-type handlers. _parent is the InputConHandler given at construction;
            ''' Memberinfohandler reaches the machine lookups and holders through it.
            ''' </summary>
            Private MustInherit Class DeCodehandlerBase
                Protected _parent As InputConHandler

                Friend MustOverride Sub Handleobject(mo As MappingObject, ipaddress As String)

                Public Sub New(parent As InputConHandler)
                    Me._parent = parent
                End Sub

            End Class

            Private _nmcon As AMConnection
            Private _parent As InputConHandler
            Private _splitter As Splitterbase
            Private _decoder As MsgDataDecoderGeneric(Of MappingObject)

            ''' <summary>
            ''' Maps each handled notify type to its handler. A type not in it is logged in debug
            ''' and skipped.
            ''' </summary>
            Private _dict As New Dictionary(Of NotifyTypes, DeCodehandlerBase)

            Public Sub New(amcon As AMConnection, parent As InputConHandler)
                Me._nmcon = amcon
                Me._parent = parent
                ' The splitter is chosen from the connection's Splitter_Parent. When none is
                ' returned, SplitandDecode treats each byte block as one whole message.
                _splitter = Splitterbase.GetNewSplitter(amcon.Splitter_Parent)
                Me._decoder = New MsgDataDecoderGeneric(Of MappingObject)(amcon)

                ' ACTIVATE and DEACIVATE share one Memberinfohandler instance, and TICKET_IN and
                ' TICKET_OUT share one Tickethandler. Each handler branches on the type itself.
                _dict.Add(NotifyTypes.ACTIVATE, New Memberinfohandler(parent))
                _dict.Add(NotifyTypes.DEACIVATE, _dict(NotifyTypes.ACTIVATE))

                _dict.Add(NotifyTypes.TICKET_IN, New Tickethandler(parent))
                _dict.Add(NotifyTypes.TICKET_OUT, _dict(NotifyTypes.TICKET_IN))


            End Sub

            ''' <summary>
            ''' Only the decoder needs loading, and its Init does nothing after the first call.
            ''' </summary>
            Public Sub Init() Implements ISplitDecodeFunc.Init
                _decoder.Init()

            End Sub

            ''' <summary>
            ''' When True, SplitandDecode appends a line feed to each incoming block after handing
            ''' it to the splitter.
            ''' </summary>
            Public Property ISTEST As Boolean Implements ISplitDecodeFunc.ISTEST

            ''' <summary>
            ''' Splits, decodes and processes if ready
            ''' </summary>
            ''' <param name="ba"></param>
            Public Sub SplitandDecode(ba As ByteAppender) Implements ISplitDecodeFunc.SplitandDecode
                ' The sender IP is known only when a splitter exists and the block is a
                ' BuffandSplitter. In every other case the handlers get an empty IP for their
                ' machine lookups.
                Dim lst As New List(Of ByteAppender)
                Dim ip As String = ""
                If _splitter Is Nothing = False Then
                    _splitter.AddBa(ba)

                    Dim bp As BuffandSplitter = TryCast(ba, BuffandSplitter)
                    If bp Is Nothing = False Then
                        ip = bp.ipdaddress
                    End If

                    If ISTEST Then
                        ba.Append(vbLf)
                    End If


                    ' Only the messages the splitter returns here are decoded in this call.
                    lst = _splitter.RemoveMessages

                Else
                    lst.Add(ba)
                End If

                For Each msgBa In lst
                    Dim m As MappingObject = _decoder.Decode(msgBa)
                    ' A skip: messages after one that fails to decode are still handled in
                    ' this call.
                    If m Is Nothing Then
                        Continue For
                    End If

                    If m.NotifyType = NotifyTypes.NOT_SET_ Then
                        Continue For
                    End If
                    ' Handlers run on the calling thread, one message after another in list order.
                    If _dict.ContainsKey(m.NotifyType) Then
                        _dict(m.NotifyType).Handleobject(m, ip)
                    Else
                        SI.LogInDebug("cannot find notifytype " & m.ToString)
                    End If

                Next

            End Sub

        End Class


        ''' <summary>
        ''' Socket server for an input connection. Each accepted socket gets a holder that queues
        ''' received blocks on this server's SyncQue, together with a split decoder and the sender
        ''' IP.
        ''' </summary>
        Public Class InputServerSock
            Inherits TComm.ANewHope.Server.ASocServerwithDict
            Implements InputConHandler.IStartStop

            Protected _parent As InputConHandler

            ''' <summary>
            ''' Created in the constructor. Connect and StartQueue start it; Close and StopQue close
            ''' it.
            ''' </summary>
            Private _que As SyncQue

            Private _SplitDecoder As ISplitDecodeFunc

            Private Sub IStartStop_StartQueue() Implements IStartStop.StartQueue
                StartQueue()

            End Sub

            Private Sub IStartStop_Stopque() Implements IStartStop.Stopque
                StopQue()
            End Sub

            Public Sub StartQueue()

                _que.Start()
            End Sub

            Public Sub StopQue()
                _que.Close()
            End Sub


            ''' <summary>
            ''' The queue exists from construction but is only started by Connect or StartQueue.
            ''' </summary>
            Public Sub New(amcon As AMConnection, parent As InputConHandler)
                MyBase.New(amcon)
                Dim port As Integer = amcon.ListeningPort

                _parent = parent
                _que = New SyncQue
                Me.LogReadandWrite = True

            End Sub

            ''' <summary>
            ''' Gets the appropriate ip address to listen on
            ''' </summary>
            ''' <param name="pv"></param>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Protected Overrides Function Getipaddress(pv As IPVersion) As System.Net.IPAddress

                ' Listens on the address from the connection settings.
                Return IPFunctions.FetchServerIP(_settings.IPAddress)

            End Function

            ''' <summary>
            ''' Runs the base handling, then pushes the same bytes to the member pass-through output
            ''' queue. DirectCast throws if ba is not a ByteAppender at runtime.
            ''' </summary>
            Public Overrides Function OnReceiveBytes(ba As BawithSoc) As BawithSoc
                Dim ret As BawithSoc = MyBase.OnReceiveBytes(ba)

                SI._MemberPassThroughConnections.AddtoOutputque(DirectCast(ba, ByteAppender))

                Return ret

            End Function

            ''' <summary>
            ''' Gets or sets the Log type
            ''' </summary>
            ''' <value></value>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Overrides Property Logger() As CR.Logging.ALogBase Implements IConnection.Logger
                Get
                    Return MyBase.Logger
                End Get
                Set(ByVal value As CR.Logging.ALogBase)
                    ' The queue gets the same logger, so both write to one log.
                    MyBase.Logger = value
                    _que.Logger = value
                End Set
            End Property

            Public Overrides Sub Close() Implements IConnection.Close
                ' Asynchronous close is chosen before the queue is closed, and the base server is
                ' closed last.
                _que.UseSyncronousClose = False
                _que.Close()
                MyBase.Close()
            End Sub

            Public Overrides Function Connect() As Boolean Implements IConnection.Connect
                _que.Start()
                Return MyBase.Connect
            End Function
            ''' <summary>
            ''' Every accepted socket gets an SHHoldertest, whose decoder is built from the
            ''' pass-through scanner connection.
            ''' </summary>
            Public Overrides Function GetNewSocHolder(soc As System.Net.Sockets.Socket) As TComm.ANewHope.Server.ASocServerwithDict.ADictBase.ASocHolder
                Return New SHHoldertest(soc, _ADictBase)
            End Function

            Private ReadOnly Property AMCon As AMConnection
                Get
                    Return Settings

                End Get
            End Property

            ''' <summary>
            ''' The test decoder is created and initialised on the first call, then reused. Test
            ''' messages are queued with an empty IP.
            ''' </summary>
            Public Sub AddTestmessage(msg As String)
                If _SplitDecoder Is Nothing Then

                    _SplitDecoder = New SplitDecoder(Of Overriders.Temp.TMD)(AMCon, _parent)
                    _SplitDecoder.Init()
                End If

                _que.AddToQue(_SplitDecoder, New ByteAppender(msg), "")

            End Sub

            ''' <summary>
            ''' Socket holder that builds its own split decoder for each socket from the server's
            ''' connection settings.
            ''' </summary>
            Private Class SHolder
                Inherits TComm.ANewHope.Server.ASocServerwithDict.ADictBase.ASocHolder
                Implements ISplitDecoder

                Private _SplitDecoder As ISplitDecodeFunc

                Private _serverParent As InputServerSock

                Public Sub New(soc As System.Net.Sockets.Socket, parent As TComm.ANewHope.Server.ASocServerwithDict.ASocketDict)

                    MyBase.New(soc, parent)
                    _serverParent = CType(parent.parent, InputServerSock)
                    _SplitDecoder = New SplitDecoder(Of Overriders.Temp.TMD)(_serverParent.AMCon, _serverParent._parent)
                    _SplitDecoder.Init()
                End Sub

                Public Sub SplitandDecode(ba As ByteAppender) Implements ISplitDecoder.SplitandDecode
                    SI.LogInDebug("SplitandDecode " & ba.GetCPlusPlusString(False))

                    _SplitDecoder.SplitandDecode(ba)

                End Sub

                Public Sub Init() Implements ISplitDecoder.Init
                    _SplitDecoder.Init()

                End Sub


                ''' <summary>
                ''' Blocks with a remote IP are queued on the server's queue, and Nothing is
                ''' returned. A block without one is logged through LogFirst and dropped.
                ''' </summary>
                Public Overrides Function OnReceiveBytes(ba As BawithSoc) As BawithSoc


                    Dim i As String = ba.GetRemoteIp()
                    If String.IsNullOrEmpty(i) Then
                        If ba Is Nothing = False Then
                            SI.LogFirst("isNullOrEmpty remoteip " & ba.ToString)

                        End If

                    Else
                        _serverParent._que.AddToQue(_SplitDecoder, ba, i)

                    End If

                    Return Nothing

                End Function

            End Class
            ''' <summary>
            ''' Socket holder whose decoder is always built from the first
            ''' Member_Pass_Through_Scanner input connection, whatever connection the server was
            ''' built from.
            ''' </summary>
            Public Class SHHoldertest
                Inherits TComm.ANewHope.Server.ASocServerwithDict.ADictBase.ASocHolder
                Implements ISplitDecoder

                Private _SplitDecoder As ISplitDecodeFunc
                Private _ich As InputConHandler
                Private _ss As InputServerSock

                ''' <summary>
                ''' Passes through to the decoder, so setting it switches the line-feed test mode in
                ''' SplitandDecode.
                ''' </summary>
                Public Property ISTEST As Boolean
                    Get
                        Return _SplitDecoder.ISTEST
                    End Get
                    Set(value As Boolean)
                        _SplitDecoder.ISTEST = value
                    End Set
                End Property

                Public Sub New(soc As System.Net.Sockets.Socket, parent As TComm.ANewHope.Server.ASocServerwithDict.ASocketDict)

                    MyBase.New(soc, parent)

                    Dim ich As InputConHandler = SI.InputHandler
                    _ss = ich.Serversock
                    Dim amcon As AMConnection = AMConnectionSv.Inst.GetoneInputConnections(Of AMConnection)(ConnectionTypes.Member_Pass_Through_Scanner)

                    _SplitDecoder = New SplitDecodergeneric(Of Overriders.Temp.TMD)(amcon, ich)
                    _SplitDecoder.Init()

                End Sub

                ''' <summary>
                ''' Builds the same decoder as the socket constructor, but gives the base class no
                ''' socket or dictionary.
                ''' </summary>
                Public Sub New()

                    Dim ich As InputConHandler = SI.InputHandler
                    _ss = ich.Serversock
                    Dim amcon As AMConnection = AMConnectionSv.Inst.GetoneInputConnections(Of AMConnection)(ConnectionTypes.Member_Pass_Through_Scanner)

                    _SplitDecoder = New SplitDecodergeneric(Of Overriders.Temp.TMD)(amcon, ich)
                    _SplitDecoder.Init()

                End Sub

                Public Sub SplitandDecode(ba As ByteAppender) Implements ISplitDecoder.SplitandDecode
                    SI.LogInDebug("SplitandDecode " & ba.GetCPlusPlusString(False))

                    _SplitDecoder.SplitandDecode(ba)

                End Sub

                Public Sub Init() Implements ISplitDecoder.Init
                    _SplitDecoder.Init()

                End Sub

                ''' <summary>
                ''' Blocks without a remote IP are logged and dropped. Others go to the queue of the
                ''' input handler's Serversock, which may differ from the server that accepted the
                ''' socket.
                ''' </summary>
                Public Overrides Function OnReceiveBytes(ba As BawithSoc) As BawithSoc


                    Dim i As String = ba.GetRemoteIp()
                    If String.IsNullOrEmpty(i) Then
                        If ba Is Nothing = False Then
                            SI.LogFirst("isNullOrEmpty remoteip " & ba.ToString)

                        End If

                    Else
                        _ss._que.AddToQue(_SplitDecoder, ba, i)

                    End If

                    Return Nothing

                End Function

            End Class

        End Class

        Partial Public Class FileInputConnecton
            Inherits CR.Logging.LoggingClasswithName

            Private _parent As FileInputHandler
            Private _fileImporter As New SintDelImport.DelimitedFileImporter

            Private _VenueId As String = ""
            Private _lastDeleteArchiveFiles As Date = #01/01/1900#

            ''' <summary>
            ''' With no connection given, the first FILE_IMPORT input connection is used. The venue
            ''' id is copied from whichever connection results.
            ''' </summary>
            Public Sub New(ByVal parent As FileInputHandler, amcon As AMFileconnection)
                If amcon Is Nothing Then
                    _amcon = AMConnectionSv.Inst.GetoneInputConnections(Of AMFileconnection)(ConnectionTypes.FILE_IMPORT)
                Else
                    _amcon = amcon

                End If
                _VenueId = _amcon.VenueId

            End Sub


        End Class

    End Class


End Class
