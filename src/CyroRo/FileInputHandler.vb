' Reads file and byte-stream input for member information. FileInputHandler loads every connection
' whose InputType is FileInput into FileInputConnecton objects and starts them all with one shared
' date. It then forwards each main-thread tick and any logger change to them. For byte input,
' SplitDecoder feeds chunks through an optional splitter, turns each message into a member-info
' record with MsgDataDecoder, looks up the machine by its id and saves the record against that
' machine's info. MsgDataDecoder reads messages through map items; MapBuilder, installed as the
' shared builder in MsgDataDecoder.Init, converts between MessageParts values and names, and
' MapIHolder parses the notification date with the connection's format. SyncQue holds
' BuffandSplitter entries that pair received bytes with the splitter and address that will handle
' them.
Partial Public Class ServiceFuncs
    Partial Public Class InputConHandler

        Public Class FileInputHandler
            Inherits CR.Logging.LoggingClasswithName

            ''' <summary>
            ''' Second choice for the start date in Init, used only when SI is not set; when both
            ''' are unset the local clock is used.
            ''' </summary>
            Private _Dategetter As CR.IDateGetter

            Public Property Dategetter() As CR.IDateGetter

                Get
                    Return _Dategetter
                End Get

                Set
                    _Dategetter = Value
                End Set

            End Property

            Private _parent As InputConHandler
            Sub New()
            End Sub

            Sub New(parent As InputConHandler)
                _parent = parent
            End Sub

            ''' <summary>
            ''' Filled only by Init, one entry per matching connection; Logger and RunonMainThread
            ''' walk this same list, so calls made before Init reach no connection.
            ''' </summary>
            Private _lst As List(Of FileInputConnecton) = New List(Of FileInputConnecton)
            Private Sub AddConnection(amcon As FileInputConnecton.AMFileconnection)
                Dim c = New FileInputConnecton(Me, amcon)
                _lst.Add(c)
            End Sub

            Public Sub Init()
                ' Keeps only the connections whose InputType is FileInput; each is wrapped with Me
                ' as owner here and initialised later in a second pass.
                For Each amcon As DAL.OBJ.AMConnection In DAL.Serv.AMConnectionSv.Inst.GetFileInputConnections(Of FileInputConnecton.AMFileconnection)()
                    If amcon.InputType = NMPApp.ConInputTypes.FileInput Then
                        Me.AddConnection(amcon)
                    End If
                Next

                ' One start date is chosen for all connections: SI.GetDate when SI is set, else
                ' Dategetter.getdate, else Now, so with SI unset an assigned Dategetter fixes the
                ' date every connection starts from.
                Dim dt As DateTime
                If SI Is Nothing = False Then
                    dt = SI.GetDate
                ElseIf Dategetter IsNot Nothing Then
                    dt = Dategetter.getdate
                Else
                    dt = Now
                End If
                ' Runs only after every connection has been added, so all of them receive the same
                ' dt.
                For Each c In _lst
                    c.Init(dt)
                Next

            End Sub

            ''' <summary>
            ''' Setting the logger also pushes it to each connection already in _lst; connections
            ''' that a later Init adds are not reached by this setter.
            ''' </summary>
            Public Overrides Property Logger As CR.Logging.ALogBase
                Get
                    Return MyBase.Logger
                End Get
                Set(value As CR.Logging.ALogBase)
                    MyBase.Logger = value
                    For Each l In _lst
                        l.Logger = value
                    Next
                End Set
            End Property

            ''' <summary>
            ''' Passes the caller's time unchanged to each connection in list order, so all of them
            ''' judge file ages and archive cleanup against one clock reading.
            ''' </summary>
            Public Sub RunonMainThread(dtnow As DateTime)
                For Each c In _lst
                    c.RunonMainThread(dtnow)
                Next
            End Sub

        End Class


        ''' <summary>
        ''' Holds a received byte chunk together with the splitter that must handle it and the
        ''' address it came from; SyncQue.Que carries these.
        ''' </summary>
        Public Class BuffandSplitter
            Inherits CR.Bytes.ByteAppender
            Private _ba As CR.Bytes.ByteAppender
            Private _Splitter As ISplitDecodeFunc
            Private _ipdaddress As String
            Friend Sub New(ba As CR.Bytes.ByteAppender, splitter As ISplitDecodeFunc, ipaddress As String)
                ' The chunk's Buff becomes this appender's _buff, so the queued item carries the
                ' received bytes itself.
                _buff = ba.Buff
                _Splitter = splitter
                _ipdaddress = ipaddress
            End Sub

            Friend ReadOnly Property ipdaddress() As String
                Get
                    Return _ipdaddress
                End Get
            End Property

            Friend ReadOnly Property Splitter() As ISplitDecodeFunc
                Get
                    Return _Splitter
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Handles one connection's byte input from chunk to saved record; t must be creatable with
        ''' New and expose member-info fields such as NotifyType, MemberId, MachineId and ResetNo.
        ''' </summary>
        Public Class SplitDecoder(Of t As {ServiceFuncs.Overriders.ITLogicMemberInfo, New, DecodeSettings.IUnnaceptable})
            Implements ISplitDecodeFunc
            Private _nmcon As DAL.OBJ.AMConnection
            Private _parent As InputConHandler
            Private _splitter As Splitterbase
            Private _decoder As MsgDataDecoder(Of t)

            Private _ISTEST As Boolean
            Public Property ISTEST() As Boolean Implements ISplitDecodeFunc.ISTEST
                Get
                    Return _ISTEST
                End Get

                Set
                    _ISTEST = Value
                End Set

            End Property

            Sub New(amcon As DAL.OBJ.AMConnection, parent As InputConHandler)
                _nmcon = amcon
                _parent = parent
                ' A connection without Splitter_Parent gets no splitter, which makes
                ' SplitandDecode treat each chunk as one whole message.
                If amcon.Splitter_Parent IsNot Nothing Then
                    _splitter = Splitterbase.GetNewSplitter(amcon.Splitter_Parent)
                End If
                _decoder = New MsgDataDecoder(Of t)(amcon)
            End Sub

            ''' <summary>
            ''' Must run before SplitandDecode so the decoder has its notification lookup and map
            ''' items loaded.
            ''' </summary>
            Public Sub Init() Implements ISplitDecodeFunc.Init
                _decoder.Init()
            End Sub

            ''' <summary>
            ''' Saves a record that already passed the checks in AfterDecode or SplitandDecode; pk
            ''' is used only in the log line when holder is Nothing, and a holder without
            ''' PMMachineInfo makes the call do nothing at all.
            ''' </summary>
            Public Shared Sub SaveMemberInfo(holder As ServiceFuncs.PMMachineInfoHandler.EGMHolder, mi As t, pk As Integer)

                If holder Is Nothing = False Then

                    Dim pmm = holder.PMMachineInfo
                    If pmm Is Nothing = False Then
                        mi.EGM_ID = holder.PMMachineInfo.EGM_Parent.PrimaryKey

                        ' ResetNo rule: a machine that is not SeedingOnly gives Event records its
                        ' ResetNo plus one (a machine at 4 gives 5) and leaves other types as
                        ' decoded; a SeedingOnly machine gives every record its current ResetNo (4
                        ' stays 4).
                        If pmm.Status <> NMPApp.MachineStatus.SeedingOnly Then
                            If mi.NotifyType = NMPApp.NotifyTypes.Event Then
                                mi.ResetNo = holder.PMMachineInfo.ResetNo + 1
                            End If
                        Else
                            mi.ResetNo = pmm.ResetNo
                        End If


                        ' A failed save is logged and the record is dropped, so the machine's
                        ' member link is not updated then.
                        Try
                            SI.LogInDebug("Creating " & mi.ToString)
                            ' The session id is set on mi before SaveMe writes it, so the stored
                            ' record carries it.
                            holder.ADL.UpdateMemberdatasessionid(mi)
                            mi.SaveMe()
                        Catch ex As Exception
                            SI.LogException("SplitandDecode  save ", ex)
                            Return
                        End Try


                        ' After a successful save the record is linked to the machine and queued
                        ' on the holder's updater, and then only the MemberData_Parent property of
                        ' the machine is written back.
                        mi.SetPmMemberParent(pmm)

                        holder.AddToMemberDataUpdater(mi)

                        DAL.Serv.PMMachineInfoSv.Inst.SaveObjectOneProperty(pmm, DAL.OBJ.PMMachineInfo.Prop.MemberData_Parent)

                    End If
                Else

                    SI.LogInDebug("cannot find holder for primary key " & pk.ToString)
                End If

            End Sub

            ''' <summary>
            ''' Validates a decoded record and saves it, for callers that already resolved pk and
            ''' holder: records with NotifyType None, an empty MemberId or MachineId, or a pk of -1
            ''' are dropped, the last three with a debug log.
            ''' </summary>
            Public Shared Sub AfterDecode(mi As t, holder As PMMachineInfoHandler.EGMHolder, pk As Integer)

                If mi.NotifyType = NMPApp.NotifyTypes.None Then Return

                If mi.MemberId = "" Then
                    SI.LogInDebug("No Member id " & mi.MemberName)
                    Return
                End If

                If mi.MachineId = "" Then
                    SI.LogInDebug("No Machine id " & mi.MemberName)
                    Return
                End If
                ' Called once both ids are known to be non-empty and before pk is tested; pk was
                ' computed by the caller, so no machine lookup is redone here.
                mi.CheckMachineId()
                If pk = -1 Then
                    SI.LogInDebug("Cannot find machine " & mi.MachineId)
                    Return
                End If

                If holder Is Nothing = False Then

                    Dim pmm = holder.PMMachineInfo
                    If pmm Is Nothing = False Then
                        mi.EGM_ID = holder.PMMachineInfo.EGM_Parent.PrimaryKey

                        ' Same ResetNo rule as SaveMemberInfo: Event records on a machine that is
                        ' not SeedingOnly take ResetNo + 1, and SeedingOnly copies the machine's
                        ' value.
                        If pmm.Status <> NMPApp.MachineStatus.SeedingOnly Then
                            If mi.NotifyType = NMPApp.NotifyTypes.Event Then
                                mi.ResetNo = holder.PMMachineInfo.ResetNo + 1
                            End If
                        Else
                            mi.ResetNo = pmm.ResetNo
                        End If


                        Try
                            SI.LogInDebug("Creating " & mi.ToString)
                            holder.ADL.UpdateMemberdatasessionid(mi)
                            mi.SaveMe()
                        Catch ex As Exception
                            SI.LogException("SplitandDecode  save ", ex)
                            Return
                        End Try

                        ' Here the record is queued on the updater before SetPmMemberParent links
                        ' it; the machine's MemberData_Parent is then saved as a single property.
                        holder.AddToMemberDataUpdater(mi)

                        mi.SetPmMemberParent(pmm)

                        DAL.Serv.PMMachineInfoSv.Inst.SaveObjectOneProperty(pmm, DAL.OBJ.PMMachineInfo.Prop.MemberData_Parent)

                    End If
                Else

                    SI.LogInDebug("cannot find holder for primary key " & pk.ToString)
                End If


            End Sub

            ''' <summary>
            ''' Turns one received chunk into zero or more saved records. Each message is decoded,
            ''' stamped with ReadTime and validated, then matched to a machine through the
            ''' grandparent's EGM lookup and holder table. It is saved with the same ResetNo rule
            ''' and save order as AfterDecode.
            ''' </summary>
            Public Sub SplitandDecode(ba As CR.Bytes.ByteAppender) Implements ISplitDecodeFunc.SplitandDecode

                ' Messages returned by RemoveMessages are no longer held by the splitter.
                ' Without a splitter, the chunk is handled as a single message.
                Dim lst As New List(Of CR.Bytes.ByteAppender)
                If _splitter Is Nothing Then
                    lst.Add(ba)
                Else
                    _splitter.AddBa(ba)
                    lst = _splitter.RemoveMessages()
                End If
                For Each bb In lst
                    Dim mi = _decoder.Decode(bb)
                    ' This and the checks below use Continue For, so only the failing message is
                    ' skipped and the rest of lst, already removed from the splitter, is still
                    ' handled.
                    If mi Is Nothing Then Continue For

                    ' ReadTime is overwritten with the current time here even when Decode already
                    ' set it.
                    mi.ReadTime = DateAndTime.Now

                    If mi.NotifyType = NMPApp.NotifyTypes.None Then Continue For

                    If mi.MemberId = "" Then
                        SI.LogInDebug("No Member id " & mi.MemberName)
                        Continue For
                    End If

                    If mi.MachineId = "" Then
                        SI.LogInDebug("No Machine id " & mi.MemberName)
                        Continue For
                    End If
                    mi.CheckMachineId()

                    ' The machine key comes from the InputConHandler's own parent; -1 means no
                    ' machine matches the id, and that message is skipped.
                    Dim pk As Integer = _parent._parent._EgmPkGetter.GetEGMPKFromMachine(mi.MachineId)
                    If pk = -1 Then
                        SI.LogInDebug("Cannot find machine " & mi.MachineId)
                        Continue For
                    End If

                    ' A pk with no holder is logged and skipped; a holder whose PMMachineInfo is
                    ' Nothing is skipped with no log.
                    Dim holder = _parent._parent._PMMachineInfoHandler.GetHolder(pk)
                    If holder Is Nothing = False Then

                        Dim pmm = holder.PMMachineInfo
                        If pmm Is Nothing = False Then
                            mi.EGM_ID = holder.PMMachineInfo.EGM_Parent.PrimaryKey

                            If pmm.Status <> NMPApp.MachineStatus.SeedingOnly Then
                                If mi.NotifyType = NMPApp.NotifyTypes.Event Then
                                    mi.ResetNo = holder.PMMachineInfo.ResetNo + 1
                                End If
                            Else
                                mi.ResetNo = pmm.ResetNo
                            End If


                            Try
                                SI.LogInDebug("Creating " & mi.ToString)
                                holder.ADL.UpdateMemberdatasessionid(mi)
                                mi.SaveMe()
                            Catch ex As Exception
                                SI.LogException("SplitandDecode  save ", ex)
                                ' Ends only this message on a failed save, so later messages in
                                ' lst are still saved.
                                Continue For
                            End Try

                            holder.AddToMemberDataUpdater(mi)

                            mi.SetPmMemberParent(pmm)

                            DAL.Serv.PMMachineInfoSv.Inst.SaveObjectOneProperty(pmm, DAL.OBJ.PMMachineInfo.Prop.MemberData_Parent)

                        End If
                    Else

                        SI.LogInDebug("cannot find holder for primary key " & pk.ToString)
                    End If


                Next


            End Sub

        End Class

        ''' <summary>
        ''' Decodes one message text into a t using the connection's map items, then sets its
        ''' NotifyType from the connection's notification table, keyed by the characters read from
        ''' the message.
        ''' </summary>
        Public Class MsgDataDecoder(Of t As {NMPApp.ITMemberInfo, New, DecodeSettings.IUnnaceptable})
            ''' <summary>
            ''' Keyed by Notification.InputField and filled in Init.
            ''' </summary>
            Dim _dict As New Dictionary(Of String, DAL.OBJ.Notification)
            Private _amcon As DAL.OBJ.AMConnection
            Private _lst As New List(Of MsgDecoding.MapItemHolder)
            Private _serv As DAL.Serv.MapItemSv = DAL.Serv.MapItemSv.Inst
            Sub New(amcon As DAL.OBJ.AMConnection)
                _amcon = amcon
            End Sub
            ''' <summary>
            ''' Must run before Decode, because until then _dict and _lst are empty and no
            ''' NotifyChars can match. When two notifications share an InputField, the first one
            ''' returned is kept and later ones are ignored.
            ''' </summary>
            Public Sub Init()
                ' Assigns the builder shared by all MapItemHolder instances before the map items
                ' are loaded.
                MsgDecoding.MapItemHolder.Builder = MapBuilder.Inst
                For Each n In DAL.Serv.NotificationSv.Inst.GetFromAMCON(_amcon)
                    If _dict.ContainsKey(n.InputField) = False Then
                        _dict.Add(n.InputField, n)
                    End If
                Next
                _lst = MsgDecoding.Decoder.LoadmapItems(_serv, _amcon)
            End Sub
            Public Overridable ReadOnly Property Lst() As List(Of MsgDecoding.MapItemHolder)
                Get
                    Return _lst
                End Get
            End Property

            ''' <summary>
            ''' Only the first item yielded by Decodelist is looked at, since each path through the
            ''' loop body returns; when Decodelist yields nothing the function ends with the default
            ''' value of t.
            ''' </summary>
            Public Function Decode(ba As CR.Bytes.ByteAppender) As t


                For Each mi In MsgDecoding.Decoder.Decodelist(Of t)(_lst, ba.GetstringNoZeros(), GetType(NMPApp.MessageParts))
                    ' Known NotifyChars replace NotifyType with the configured one. A record that
                    ' then fails IscompletOk is returned at once with ReadTime set, skipping the
                    ' NOT_SET_ check, and SplitandDecode then applies its own checks to it.
                    If _dict.ContainsKey(mi.NotifyChars) Then
                        mi.NotifyType = _dict(mi.NotifyChars).NotifyType
                        If mi.IscompletOk = False Then
                            mi.ReadTime = DateAndTime.Now
                            Return mi
                        End If
                    End If

                    ' Reached by complete records and by ones whose NotifyChars had no entry. If
                    ' NotifyType is still NOT_SET_, the error is recorded on the Notification_Type
                    ' map item when one exists, and the message yields Nothing, which
                    ' SplitandDecode skips.
                    If mi.NotifyType = NMPApp.NotifyTypes.NOT_SET_ Then
                        Dim mapitem = MsgDecoding.MapItemHolder.GetMappedpart(NMPApp.MessageParts.Notification_Type, _lst)
                        If mapitem IsNot Nothing Then
                            mapitem.SetError("Notification Type not found")
                        End If
                        Return Nothing
                    End If

                    Return mi

                Next

            End Function

        End Class

        ''' <summary>
        ''' Converts between MessageParts values and the names that map items use, and creates the
        ''' DAL map item and MapIHolder objects for the decoding library.
        ''' </summary>
        Public Class MapBuilder
            Implements DecodeSettings.IMapBuilder
            Private Sub New()
            End Sub

            Private Shared _inst As MapBuilder
            ''' <summary>
            ''' Created lazily on first read; the private constructor leaves this property as the
            ''' only way to get an instance.
            ''' </summary>
            Public Shared ReadOnly Property Inst() As MapBuilder
                Get
                    If _inst Is Nothing Then
                        _inst = New MapBuilder
                    End If
                    Return _inst
                End Get

            End Property

            ''' <summary>
            ''' Spaces become underscores before Enum.Parse, so "Notification Type" resolves to
            ''' MessageParts.Notification_Type; a name that matches no member makes Enum.Parse throw
            ''' ArgumentException, and the result is narrowed to Short.
            ''' </summary>
            Public Function setInt16Value(str As String) As Short Implements DecodeSettings.IMapBuilder.setInt16Value
                str = str.Replace(" ", "_")
                Return CInt([Enum].Parse(GetType(NMPApp.MessageParts), str))
            End Function

            ''' <summary>
            ''' Inverse of setInt16Value for display: None gives an empty string, and
            ''' Notification_Type comes back as "Notification Type".
            ''' </summary>
            Public Function GetEnumStringValue(int As Short) As String Implements DecodeSettings.IMapBuilder.GetEnumStringValue
                If int = NMPApp.MessageParts.None Then Return ""
                Dim ms = CType(int, NMPApp.MessageParts)
                Return ms.ToString.Replace("_", " ")
            End Function
            ''' <summary>
            ''' Relies on VB's implicit conversion of obj to Short, which throws when obj cannot be
            ''' converted or is outside the Short range.
            ''' </summary>
            Public Function GetIntvalue(obj As Object) As Short Implements DecodeSettings.IMapBuilder.GetIntvalue
                Return obj
            End Function

            ''' <summary>
            ''' Unlike GetEnumStringValue, this keeps underscores and returns the enum member's
            ''' name, such as Notification_DateTime, the same string MapIHolder compares
            ''' PartProperty against.
            ''' </summary>
            Public Function GetPropertyName(int As Short) As String Implements DecodeSettings.IMapBuilder.GetPropertyName
                If int = NMPApp.MessageParts.None Then Return ""
                Dim ms = CType(int, NMPApp.MessageParts)
                Return ms.ToString
            End Function
            Public Function GetnewMapItem() As DecodeSettings.IMapItem Implements DecodeSettings.IMapBuilder.GetnewMapItem
                Return New DAL.OBJ.MapItem
            End Function


            ''' <summary>
            ''' Both overloads build a MapIHolder, so every holder made through this builder gets
            ''' the date-parsing hook.
            ''' </summary>
            Public Function GetNewMapHolder(mi As DecodeSettings.IMapItem) As Object Implements DecodeSettings.IMapBuilder.GetNewMapHolder
                Return New MapIHolder(mi)
            End Function
            Public Function GetNewMapHolder(generalpartName As String) As Object Implements DecodeSettings.IMapBuilder.GetNewMapHolder
                Return New MapIHolder(generalpartName)
            End Function

        End Class

        Public Class MapIHolder
            Inherits MsgDecoding.MapItemHolder
            Sub New(generalpartName As String)
                MyBase.New(generalpartName)
            End Sub

            Public Sub New(m As DecodeSettings.IMapItem)
                MyBase.New(m)
            End Sub

            ''' <summary>
            ''' Only the Notification_DateTime part is handled, and only when Connection_Parent is
            ''' an AMConnection and obj is an ITMemberInfo; other parts pass through unchanged.
            ''' </summary>
            Protected Overrides Sub AftersetValue(Of t)(PartProperty As String, tw As MivaLio.STypes.TDWrapper, obj As t, newvalue As String)
                If PartProperty = NMPApp.MessageParts.Notification_DateTime.ToString Then
                    Dim connection = TryCast(Connection_Parent, DAL.OBJ.AMConnection)
                    If connection IsNot Nothing Then
                        Dim member = TryCast(obj, NMPApp.ITMemberInfo)
                        If member IsNot Nothing Then
                            ' Parses with the connection's DateFormat exactly, in invariant
                            ' culture, and passing the TimeCreated property ByRef lets VB write
                            ' the parsed value back. On failure TimeCreated gets the year-1900
                            ' placeholder and the holder records an error, for example when the
                            ' text has seconds but DateFormat has none.
                            If Date.TryParseExact(newvalue, connection.DateFormat, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, member.TimeCreated) = False Then
                                member.TimeCreated = New DateTime(1900, 1, 1)

                                SetError("invalid date format")
                            End If
                        End If
                    End If

                End If
            End Sub

        End Class


        Partial Public Class SyncQue

            Inherits CR.ThreadClasses.Safe2022Thread


            ''' <summary>
            ''' Each entry pairs a chunk with its splitter and source address.
            ''' </summary>
            Friend Que As New CR.SyncQue.SyncQueue(Of BuffandSplitter)


            Public Const ETX As Byte = 3
            Private _lastba As New CR.Bytes.ByteAppender

            ''' <summary>
            ''' Starts a new worker thread only when the stopped-or-shutting-down flag is set; the
            ''' flag is cleared first, and a call while the thread is already running does nothing.
            ''' </summary>
            Public Overrides Sub Start()
                If Me._IsStoppedorShuttingDown Then
                    Me._IsStoppedorShuttingDown = False
                    Me._th = New Threading.Thread(AddressOf workerFunc)
                    Me._th.Start()
                End If
            End Sub


        End Class

    End Class
End Class
