' Wraps each outgoing payload (jackpots, PSO increments, fund and turnover summaries, AML and
' player alerts) in an Outputdata object that carries the payload, its output type, a
' per-connection send filter and a JSON serialiser. The nested queue class takes items off its
' queue one per pass and hands each to the delegate given by its owner. For a given AMConnection,
' a connection may first replace the payload through ManipulateJpobject, AllowConnectiontosend
' then decides whether that connection gets it, and GetBa or GetJsonString renders the wire text.
' JpData also reports readiness so that VGT jackpots stay not-ready until an AMC match is found or
' two minutes pass. The PSO classes are JSON data shapes filled from jackpot level records, whose
' JsonProperty Order attributes fix the position of some fields in the output.
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Public Class OutputConnectionHandler2
        Inherits CR.Logging.LoggingClass

        Partial Public Class Outputdata
            ''' <summary>
            ''' The payload itself. Subclasses cast it to their own type, and ManipulateJpobject can
            ''' overwrite it, so every serialiser and accessor reads whatever value is current at
            ''' that moment.
            ''' </summary>
            Protected _jpdataobj As Object
            Public ReadOnly Property jpdataobj As Object
                Get
                    Return _jpdataobj
                End Get
            End Property
            ''' <summary>
            ''' AlertType is stored next to the payload and handed back to the connection in
            ''' ManipulateJpobject, which lets the connection decide how to rewrite the object for
            ''' this kind of output.
            ''' </summary>
            Public Sub New(jpdataobj As Object, at As NMPApp.Output.OutPutdataTypes)
                _jpdataobj = jpdataobj
                AlertType = at
            End Sub
            ''' <summary>
            ''' Hook with no action in the base class; JpData overrides it to write the
            ''' per-connection JSON to the jackpot debug log.
            ''' </summary>
            Public Overridable Sub LogSometimes(amcon As DAL.OBJ.AMConnection)

            End Sub

            ''' <summary>
            ''' Supplies the object that GetJsonString and GetBa serialise. Override it to send a
            ''' projection of the payload rather than the stored object, as AMLMiscAlertData does
            ''' with its holder's GetJsonObject.
            ''' </summary>
            Protected Overridable Function getjasonobject() As Object
                Return _jpdataobj
            End Function

            ''' <summary>
            ''' The base filter returns True on every path, so overrides that call MyBase first can
            ''' only narrow the set of connections from there.
            ''' </summary>
            Public Overridable Function AllowConnectiontosend(otherCon As DAL.OBJ.AMConnection)
                If (AMCon Is Nothing) Then
                    Return True
                Else
                    If AMCon.PrimaryKey = otherCon.PrimaryKey Then
                    End If
                    Return True
                End If
            End Function

            ''' <summary>
            ''' Formatting.None keeps the JSON on a single line. Any serialisation exception is
            ''' logged and turned into an empty string, so callers must treat "" as a failure, not
            ''' as valid output.
            ''' </summary>
            Public Function GetJsonString() As String
                Dim dbstfmt As Newtonsoft.Json.Formatting = Newtonsoft.Json.Formatting.None
                Try
                    Return Newtonsoft.Json.JsonConvert.SerializeObject(getjasonobject(), dbstfmt)
                Catch ex As Exception
                    SI.LogException("JpData GetJsonString", ex)
                    Return ""
                End Try
            End Function
            ''' <summary>
            ''' Same serialisation as GetJsonString, but the text goes into a ByteAppender and a
            ''' single byte of value 3 is appended after it. On any exception it logs and returns
            ''' Nothing, so callers must check for Nothing before sending.
            ''' </summary>
            Public Function GetBa() As CR.Bytes.ByteAppender
                Dim dbstfmt As Newtonsoft.Json.Formatting = Newtonsoft.Json.Formatting.None
                Dim jsonstr As String = ""
                Try
                    jsonstr = Newtonsoft.Json.JsonConvert.SerializeObject(getjasonobject(), dbstfmt)
                    Dim ba As New CR.Bytes.ByteAppender(jsonstr)
                    ba.Append(CByte(3))
                    Return ba
                Catch ex As Exception
                    SI.LogException("JpData GetBa", ex)
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Used in log lines; falls back to "Empty data" when there is no payload.
            ''' </summary>
            Public Overrides Function ToString() As String
                If _jpdataobj IsNot Nothing Then
                    Return _jpdataobj.ToString
                Else
                    Return "Empty data"
                End If
            End Function
            ''' <summary>
            ''' Overwrites the shared payload with the connection's result for this AlertType. The
            ''' replacement stays for every later reader, including other connections, and it must
            ''' happen before GetBa or GetJsonString if that connection's form is wanted.
            ''' </summary>
            Public Sub ManipulateJpobject(con As IConnection2)
                _jpdataobj = con.ManipulateObjForSending(_jpdataobj, AlertType)
            End Sub
        End Class

        ''' <summary>
        ''' Jackpot output that records its creation time and reports readiness through
        ''' IReadyForAction, so that the release of VGT jackpots can wait on an AMC lookup.
        ''' </summary>
        Public Class JpData
            Inherits Outputdata
            Implements CR.Sync.IReadyForAction
            ''' <summary>
            ''' Local time at construction; the 120-second timeout in IsReadyForAction is measured
            ''' from it.
            ''' </summary>
            Private _TimeAdded As Date

            Public Sub New(jp As PMMachineInfoHandler.EGMHolder.EgmJackpotUpdater.LastJLHolder.Jackpot)
                MyBase.New(jp, NMPApp.Output.OutPutdataTypes.JackpotData)
                _TimeAdded = Now
            End Sub
            Public ReadOnly Property Jackpot() As PMMachineInfoHandler.EGMHolder.EgmJackpotUpdater.LastJLHolder.Jackpot
                Get
                    Return TryCast(_jpdataobj, PMMachineInfoHandler.EGMHolder.EgmJackpotUpdater.LastJLHolder.Jackpot)
                End Get
            End Property

            ''' <summary>
            ''' Non-VGT jackpots are ready at once. A VGT jackpot becomes ready when 120 seconds
            ''' have passed since construction (logged as a timeout), when the link dictionary
            ''' returns an AMC (attached through Setamc), or when the lookup leaves allready True.
            ''' Lookups run at most once per 15 seconds: added at t=0, a check at t=1 queries, a
            ''' check at t=10 returns False without querying, and a check at t=16 queries again.
            ''' </summary>
            Public ReadOnly Property IsReadyForAction As Boolean Implements CR.Sync.IReadyForAction.IsReadyForAction
                Get
                    If Jackpot.EGMMachinetype <> NMPApp.MachineTypes.VGT Then
                        Return True
                    End If
                    Dim jp = Jackpot

                    ' The timeout is tested before the throttle, so a timed-out jackpot is
                    ' released even inside a 15-second wait.
                    If Now > _TimeAdded.AddSeconds(120) Then
                        SI.LogJackpot("No AMC found for controllerEgmId timed out : " & CStr(jp.ParentEGM_ID) & " with SAPWON amount: " & jp.lw.ToString & " and updateTime: " & jp.UpdateTime.ToString)
                        Return True
                    End If
                    Dim allready As Boolean = False

                    ' The 1900-01-01 value means no lookup has run yet, so the first check always
                    ' queries.
                    If _lastSqlcheck <> New Date(1900, 1, 1) AndAlso Now < _lastSqlcheck.AddSeconds(15) Then
                        Return False
                    End If
                    ' The stamp is written before the lookup, so a lookup that throws still counts
                    ' against the 15-second throttle.
                    _lastSqlcheck = Now


                    ' allready starts False and only this call can change it; a True afterwards
                    ' means the lookup reports the jackpot as already handled, which also counts
                    ' as ready.
                    Dim acmlogic = SI._PMMachineInfoHandler.Linkdictionary.GetFoundAMCWithGSAPWon(jp.ParentEGM_ID, jp.UpdateTime, jp.RawJackpot, jp.JackpotLevel, allready)
                    If acmlogic IsNot Nothing Then
                        jp.Setamc(acmlogic)
                        Return True
                    ElseIf allready Then
                        Return True
                    Else
                        Return False
                    End If

                End Get
            End Property
            ''' <summary>
            ''' Throttle timestamp for the AMC lookup in IsReadyForAction; it starts at the same
            ''' 1900-01-01 sentinel value.
            ''' </summary>
            Private _lastSqlcheck As Date = New Date(1900, 1, 1)
            ''' <summary>
            ''' After the base filter, the connection must accept the jackpot's machine type and
            ''' link type and have MinJackpot no greater than RawJackpot. With MinJackpot 500, a
            ''' RawJackpot of 500 is sent and 499 is not.
            ''' </summary>
            Public Overrides Function AllowConnectiontosend(amcon As DAL.OBJ.AMConnection)
                If Not MyBase.AllowConnectiontosend(amcon) Then
                    Return False
                End If
                Dim jp = Jackpot
                ' TryCast yields Nothing when the payload is not a Jackpot, for example after
                ' ManipulateJpobject has replaced it; such payloads skip the type and amount
                ' filters.
                If jp Is Nothing Then
                    Return True
                End If
                If Not amcon.SendMachineTypeAndLinkType(jp.EGMMachinetype, jp.EJLinkType) Then
                    Return False
                End If
                If jp.RawJackpot >= amcon.MinJackpot Then
                    Return True
                End If
                Return False
            End Function
            ''' <summary>
            ''' Writes the connection name and the full JSON at debug level and does nothing when SI
            ''' or amcon is Nothing. Each call serialises the payload again.
            ''' </summary>
            Public Overrides Sub LogSometimes(amcon As DAL.OBJ.AMConnection)

                If SI Is Nothing OrElse amcon Is Nothing Then
                    Return
                End If
                Logging.JackpotLogger.Inst.Logindebug(amcon.AMName & ":" & GetJsonString)
            End Sub

        End Class
        ''' <summary>
        ''' PSO increment output that keeps the EGM and jackpot level records it was built from, so
        ''' that sending can be filtered by machine type and link type.
        ''' </summary>
        Public Class PsoData
            Inherits Outputdata
            Public JackpotMessageType As NMPApp.Output.JackpotMessageTypes
            Public Sub New(pso As PSOIncrements, JackpotMessageType As NMPApp.Output.JackpotMessageTypes, egm As DAL.OBJ.EGM, ejl As DAL.OBJ.EGMJackpotLevel)
                MyBase.New(pso, NMPApp.Output.OutPutdataTypes.psodata)
                Me.JackpotMessageType = JackpotMessageType
                Me.egm = egm
                Me.ejl = ejl
            End Sub
            Dim egm As DAL.OBJ.EGM
            Dim ejl As DAL.OBJ.EGMJackpotLevel
            ''' <summary>
            ''' Sends only to connections that accept the constructor's EGM machine type together
            ''' with its level's link type.
            ''' </summary>
            Public Overrides Function AllowConnectiontosend(amcon As DAL.OBJ.AMConnection)
                If Not MyBase.AllowConnectiontosend(amcon) Then
                    Return False
                End If
                If amcon.SendMachineTypeAndLinkType(egm.MachineType, ejl.LinkType) Then
                Else

                    Return False
                End If
                Return True
            End Function
            ''' <summary>
            ''' Log text built from the stored EGM and level plus the payload's own ToString.
            ''' </summary>
            Public Overrides Function ToString() As String
                Return egm.MachineTypeString & " gmid " & egm.egmElectronicId & " LinkType " & ejl.LinkType & " " & _jpdataobj.ToString
            End Function


        End Class
        ''' <summary>
        ''' Fund summary output that goes to every connection without filtering.
        ''' </summary>
        Public Class FundSmmaryOutputData
            Inherits Outputdata
            Public Sub New(fsl As Overriders.FundSummaryList)
                MyBase.New(fsl, NMPApp.Output.OutPutdataTypes.FITSummary)
            End Sub
            ''' <summary>
            ''' Returns Nothing whenever the current payload is not an Overriders.FITSummary.
            ''' </summary>
            Public ReadOnly Property FITSum As Overriders.FITSummary
                Get
                    Return TryCast(_jpdataobj, Overriders.FITSummary)
                End Get
            End Property
            Public Overrides Function AllowConnectiontosend(amcon As DAL.OBJ.AMConnection)
                Return True
            End Function
            ''' <summary>
            ''' Returns the full JSON, so each log call costs a serialisation, and an empty string
            ''' if serialisation fails.
            ''' </summary>
            Public Overrides Function ToString() As String
                Return GetJsonString()
            End Function
        End Class
        ''' <summary>
        ''' Turnover summary output that goes to every connection without filtering.
        ''' </summary>
        Public Class TurnoverSmmaryOutputData
            Inherits Outputdata
            Public Sub New(lst As Overriders.TurnoverSummaryList)
                MyBase.New(lst, NMPApp.Output.OutPutdataTypes.turnoversummary)
            End Sub
            ''' <summary>
            ''' Returns Nothing whenever the current payload is not a List(Of
            ''' Overriders.TurnoverSummary).
            ''' </summary>
            Public ReadOnly Property TurnSumList As List(Of Overriders.TurnoverSummary)
                Get
                    Return TryCast(_jpdataobj, List(Of Overriders.TurnoverSummary))
                End Get
            End Property


            Public Overrides Function AllowConnectiontosend(amcon As DAL.OBJ.AMConnection)
                Return True
            End Function
            ''' <summary>
            ''' Returns the full JSON, so each log call costs a serialisation, and an empty string
            ''' if serialisation fails.
            ''' </summary>
            Public Overrides Function ToString() As String
                Return GetJsonString()
            End Function
        End Class
        ''' <summary>
        ''' AML alert built from a funds-out session holder; the base constructor takes the output
        ''' type from the holder's OutPutdataType.
        ''' </summary>
        Public Class AMLMiscAlertData
            Inherits OutputConnectionHandler2.AinfotDataAML

            Public Sub New(jpdataobj As PMMachineInfoHandler.EGMHolder.ADLHolder.FundsOutSessionHolder3)
                MyBase.New(jpdataobj)

            End Sub
            ''' <summary>
            ''' Sends the holder's GetJsonObject result instead of the holder. CType throws if the
            ''' payload has been replaced by an object of another type.
            ''' </summary>
            Protected Overrides Function getjasonobject() As Object
                Return CType(_jpdataobj, PMMachineInfoHandler.EGMHolder.ADLHolder.FundsOutSessionHolder3).GetJsonObject
            End Function
        End Class
        ''' <summary>
        ''' AML alert wrapper whose output type comes from the alert itself; it goes to every
        ''' connection.
        ''' </summary>
        Public Class AinfotDataAML
            Inherits OutputConnectionHandler2.Outputdata
            Public Sub New(ainfo As OutputConnectionHandler2.IAlertInfoAML)
                MyBase.New(ainfo, ainfo.OutPutdataType)
            End Sub

            Public Overrides Function AllowConnectiontosend(amcon As DAL.OBJ.AMConnection)

                Return True
            End Function
            ''' <summary>
            ''' CType throws InvalidCastException if the payload no longer implements IAlertInfoAML.
            ''' </summary>
            Public ReadOnly Property Ainfo As OutputConnectionHandler2.IAlertInfoAML
                Get
                    Return CType(_jpdataobj, OutputConnectionHandler2.IAlertInfoAML)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Player alert wrapper whose output type comes from the alert itself; it goes to every
        ''' connection.
        ''' </summary>
        Public Class AinfoPlayerData
            Inherits OutputConnectionHandler2.Outputdata
            Public Sub New(ainfo As OutputConnectionHandler2.IPlayerAlertInfo)
                MyBase.New(ainfo, ainfo.OutPutdataType)
            End Sub

            Public Overrides Function AllowConnectiontosend(amcon As DAL.OBJ.AMConnection)

                Return True
            End Function
            ''' <summary>
            ''' CType throws InvalidCastException if the payload no longer implements
            ''' IPlayerAlertInfo.
            ''' </summary>
            Public ReadOnly Property Ainfo As OutputConnectionHandler2.IPlayerAlertInfo
                Get
                    Return CType(_jpdataobj, OutputConnectionHandler2.IPlayerAlertInfo)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Worker queue for output items; the delegate given to the constructor receives each item
        ''' that is dequeued.
        ''' </summary>
        Protected Class queueoutputdata
            Inherits MivaLio.ThreadQueue.ThreadQueue(Of OutputConnectionHandler2.Outputdata)
            Private _parent As OutputConnectionHandler2
            Public Sub New(del As Action(Of OutputConnectionHandler2.Outputdata), parent As OutputConnectionHandler2)
                MyBase.new(del)
                _parent = parent
            End Sub
            Protected Overrides ReadOnly Property Name As String
                Get
                    Return "OutputMessage queue"
                End Get
            End Property
            ''' <summary>
            ''' Each pass removes at most one item, so a backlog drains one item per call. Items are
            ''' handed on in the order RemoveFirst returns them.
            ''' </summary>
            Protected Overrides Sub ThreadFunctions()
                If Que.Count > 0 Then
                    Dim val = Que.RemoveFirst


                    If val IsNot Nothing Then
                        ' Guards against non-Outputdata entries, which are logged with their type
                        ' and dropped instead of reaching the delegate.
                        If TypeOf (val) Is OutputConnectionHandler2.Outputdata Then
                            _del(val)
                        Else
                            SI.LogAlways("Invalid object in output data queue " & val.ToString & " " & val.GetType.ToString)
                        End If
                    Else
                        ' Nothing entries are dropped with only a debug log line.
                        LogInDebug("a nothing object was added to queue")
                    End If
                End If
            End Sub

        End Class

        ''' <summary>
        ''' Controller-level PSO record that adds the link name and the machines on that link to the
        ''' base increment data.
        ''' </summary>
        Public Class PSOControllerDataBase
            Inherits PSOIncrements
            Private _LinkName As String
            <Newtonsoft.Json.JsonProperty(Order:=1)>
            Public Property LinkName() As String
                Get
                    Return _LinkName
                End Get
                Set(ByVal value As String)
                    _LinkName = value
                End Set
            End Property
            Private _LinkedMachines As List(Of PSOLinkedIncrements.MachineatLevelBase)

            <Newtonsoft.Json.JsonProperty(Order:=7)>
            Public Property LinkedMachines() As List(Of PSOLinkedIncrements.MachineatLevelBase)
                Get
                    Return _LinkedMachines
                End Get
                Set(ByVal value As List(Of PSOLinkedIncrements.MachineatLevelBase))
                    _LinkedMachines = value
                End Set
            End Property
            ''' <summary>
            ''' Copies only the EGM's link name.
            ''' </summary>
            Public Overrides Sub SetLink(egm As DAL.OBJ.EGM)
                LinkName = egm.LinkName
            End Sub

            ''' <summary>
            ''' A Nothing list leaves LinkedMachines as it was, possibly Nothing. Otherwise it is
            ''' replaced with one entry per JCLinkMachine in input order, with no sort, unlike the
            ''' SetlinkedValues overrides.
            ''' </summary>
            Public Sub SetLinkedMachines(lst As List(Of DAL.OBJ.JCLinkMachine))
                If lst Is Nothing Then
                    Return
                End If
                LinkedMachines = New List(Of OutputConnectionHandler2.PSOLinkedIncrements.MachineatLevelBase)
                For Each lm In lst
                    Dim mb As New PSOLinkedIncrements.MachineatLevelBase
                    mb.GMID = lm.ChildGMID
                    mb.MachineID = lm.ChildMachineId
                    mb.MachineType = lm.ChildMachineTypeString

                    LinkedMachines.Add(mb)
                Next
            End Sub
        End Class
        ''' <summary>
        ''' Controller record that carries the controller level's own gauge value and no per-level
        ''' list.
        ''' </summary>
        Public Class PSOControllerData
            Inherits OutputConnectionHandler2.PSOControllerDataBase

            Private _CurrentValueGauge As Double

            <Newtonsoft.Json.JsonProperty(Order:=5)>
            Public Property CurrentValueGauge() As Double
                Get
                    Return _CurrentValueGauge
                End Get
                Set(ByVal value As Double)
                    _CurrentValueGauge = value
                End Set
            End Property

            ''' <summary>
            ''' Runs the base fill first, then stores the gauge rounded to two decimals; 1234.567
            ''' becomes 1234.57.
            ''' </summary>
            Public Overrides Sub SetPsoData(ejl As DAL.OBJ.EGMJackpotLevel, updatetime As Date, lastejl As DAL.OBJ.EGMJackpotLevel, egm As DAL.OBJ.EGM)

                MyBase.SetPsoData(ejl, updatetime, lastejl, egm)

                CurrentValueGauge = Math.Round(ejl.currentValueGaugeDec, 2)
            End Sub
            ''' <summary>
            ''' Does nothing, so this shape never builds a per-level list.
            ''' </summary>
            Public Overrides Sub SetlinkedValues(lst As List(Of DAL.OBJ.EGMJackpotLevel))

            End Sub
        End Class

        ''' <summary>
        ''' Controller record that lists every level and their summed gauge.
        ''' </summary>
        Public Class PSOControllerDataAllLevels
            Inherits OutputConnectionHandler2.PSOControllerDataBase

            Private _ValueAtAllLevelsTotal As Double

            <Newtonsoft.Json.JsonProperty(Order:=5)>
            Public Property ValueAtAllLevelsTotal() As Double
                Get
                    Return _ValueAtAllLevelsTotal
                End Get
                Set(ByVal value As Double)
                    _ValueAtAllLevelsTotal = value
                End Set
            End Property
            Private _Levels As List(Of PSOLinkedIncrementsatGameType.Machinewithlevels.mLevels)

            <Newtonsoft.Json.JsonProperty(Order:=6)>
            Public Property Levels() As List(Of PSOLinkedIncrementsatGameType.Machinewithlevels.mLevels)
                Get
                    Return _Levels
                End Get
                Set(ByVal value As List(Of PSOLinkedIncrementsatGameType.Machinewithlevels.mLevels))
                    _Levels = value
                End Set
            End Property

            ''' <summary>
            ''' Replaces Levels but adds into ValueAtAllLevelsTotal without resetting it, so a
            ''' second call double-counts. Each gauge is rounded before it is added: 1.234 and 2.341
            ''' give 1.23 + 2.34, about 3.57. A Nothing list throws at the For Each.
            ''' </summary>
            Public Overrides Sub SetlinkedValues(lst As List(Of DAL.OBJ.EGMJackpotLevel))
                Levels = New List(Of PSOLinkedIncrementsatGameType.Machinewithlevels.mLevels)
                For Each lvl In lst
                    Levels.Add(New PSOLinkedIncrementsatGameType.Machinewithlevels.mLevels(lvl))
                    ValueAtAllLevelsTotal += Math.Round(lvl.currentValueGaugeDec, 2)
                Next
                Levels.Sort()
            End Sub
        End Class
        ''' <summary>
        ''' Base PSO record describing one jackpot level's change between two readings, with its
        ''' venue, machine and link identity.
        ''' </summary>
        Public Class PSOIncrements
            Private _VenueId As String
            Public Property VenueId() As String
                Get
                    Return _VenueId
                End Get
                Set(ByVal value As String)
                    _VenueId = value
                End Set
            End Property
            Private _UpdateTime As Date
            Public Property UpdateTime() As Date
                Get
                    Return _UpdateTime
                End Get
                Set(ByVal value As Date)
                    _UpdateTime = value
                End Set
            End Property
            Private _GMID As String

            Public Property GMID() As String
                Get
                    Return _GMID
                End Get
                Set(ByVal value As String)
                    _GMID = value
                End Set
            End Property

            Private _MachineType As String

            Public Property MachineType() As String
                Get
                    Return _MachineType
                End Get
                Set(ByVal value As String)
                    _MachineType = value
                End Set
            End Property

            Private _Level As Integer
            Public Property Level() As Integer
                Get
                    Return _Level
                End Get
                Set(ByVal value As Integer)
                    _Level = value
                End Set
            End Property


            ''' <summary>
            ''' Fills identity from egm and the deltas from the two level readings. hitsCounter 12
            ''' against 10 gives HitCounterDelta 2, and gauges 150.256 and 100.1 give
            ''' CurrentValueDelta 50.16. WinValue is the rounded wins-meter delta, while
            ''' WinsMeterCurrent is the rounded current meter.
            ''' </summary>
            Public Overridable Sub SetPsoData(ejl As DAL.OBJ.EGMJackpotLevel, updatedAt As Date, lastejl As DAL.OBJ.EGMJackpotLevel, egm As DAL.OBJ.EGM)
                Level = ejl.JackpotLevel
                VenueId = egm.VenueId
                UpdateTime = updatedAt
                GMID = egm.egmElectronicId
                HitCounterDelta = ejl.hitsCounter - lastejl.hitsCounter

                ' Written through the backing field because CurrentValueDelta is read-only.
                _CurrentValueDelta = Math.Round(ejl.currentValueGaugeDec - lastejl.currentValueGaugeDec, 2)
                WinValue = Math.Round(ejl.WinsMeterDec - lastejl.WinsMeterDec, 2)
                WinsMeterCurrent = Math.Round(ejl.WinsMeterDec, 2)
                MachineType = egm.MachineTypeString
                LinkLevelName = ejl.LevelName
                LinkType = ejl.LikTypeString
                ' The jackpot state is set only when the EGM has a Site_Parent; otherwise it stays
                ' Null and JackpotLevelState returns Nothing.
                If egm.Site_Parent IsNot Nothing Then
                    _JackpotState = ejl.GetJackpotState(egm.Site_Parent)
                End If
            End Sub
            ''' <summary>
            ''' Hook with no action here; controller records override it to copy the link name.
            ''' </summary>
            Public Overridable Sub SetLink(egm As DAL.OBJ.EGM)

            End Sub
            ''' <summary>
            ''' Hook with no action here; subclasses that list machines or levels override it.
            ''' </summary>
            Public Overridable Sub SetlinkedValues(lst As List(Of DAL.OBJ.EGMJackpotLevel))

            End Sub
            Public Property HitCounterDelta As Long = 0
            Private _CurrentValueDelta As Double
            Public ReadOnly Property CurrentValueDelta As Double
                Get
                    Return _CurrentValueDelta
                End Get
            End Property

            Private _WinsMeterCurrent As Double
            Public Property WinsMeterCurrent() As Double
                Get
                    Return _WinsMeterCurrent
                End Get
                Set(ByVal value As Double)
                    _WinsMeterCurrent = value
                End Set
            End Property

            Private _WinValue As Double
            Public Property WinValue() As Double
                Get
                    Return _WinValue
                End Get
                Set(ByVal value As Double)
                    _WinValue = value
                End Set
            End Property
            Private _LinkLevelName As String = ""
            Public Property LinkLevelName() As String
                Get
                    Return _LinkLevelName
                End Get
                Set(ByVal value As String)
                    _LinkLevelName = value
                End Set
            End Property
            Private _LinkType As String = ""
            Public Property LinkType() As String
                Get
                    Return _LinkType
                End Get
                Set(ByVal value As String)
                    _LinkType = value
                End Set
            End Property
            ''' <summary>
            ''' Null is the sentinel meaning no state was set, and JackpotLevelState checks for it.
            ''' </summary>
            Private _JackpotState As NMPApp.JackpotLevelState = NMPApp.JackpotLevelState.Null
            ''' <summary>
            ''' Gives the enum member's name with underscores turned into spaces, so a member named
            ''' A_B reads "A B"; it gives Nothing while the state is Null.
            ''' </summary>
            Public ReadOnly Property JackpotLevelState() As String
                Get
                    If _JackpotState = NMPApp.JackpotLevelState.Null Then
                        Return Nothing
                    End If
                    Return _JackpotState.ToString.Replace("_", " ")
                End Get
            End Property
            Public Overrides Function ToString() As String
                Return GMID & "level " & Level & " WinValue " & WinValue.ToString & " HitCounterDelta " & HitCounterDelta & "cv delta " & _CurrentValueDelta & " linktype " & LinkType
            End Function


        End Class
        ''' <summary>
        ''' Adds machine ID, game type and a machine list to the base increment record.
        ''' </summary>
        Public Class PSOLinkedIncrementsBase
            Inherits OutputConnectionHandler2.PSOIncrements
            Private _MachineID As String
            <Newtonsoft.Json.JsonProperty(Order:=1)>
            Public Property MachineID() As String
                Get
                    Return _MachineID
                End Get
                Set(ByVal value As String)
                    _MachineID = value
                End Set
            End Property
            Private _GameType As String
            <Newtonsoft.Json.JsonProperty(Order:=2)>
            Public Property GameType() As String
                Get
                    Return _GameType
                End Get
                Set(ByVal value As String)
                    _GameType = value
                End Set
            End Property
            Private _Machines As List(Of OutputConnectionHandler2.PSOLinkedIncrements.MachineatLevelBase)
            <Newtonsoft.Json.JsonProperty(Order:=4)>
            Public Property Machines() As List(Of OutputConnectionHandler2.PSOLinkedIncrements.MachineatLevelBase)
                Get
                    Return _Machines
                End Get
                Set(ByVal value As List(Of OutputConnectionHandler2.PSOLinkedIncrements.MachineatLevelBase))
                    _Machines = value
                End Set
            End Property
            ''' <summary>
            ''' Runs the base fill, then copies the EGM's game type and machine ID.
            ''' </summary>
            Public Overrides Sub SetPsoData(ejl As DAL.OBJ.EGMJackpotLevel, updatetime As Date, lastejl As DAL.OBJ.EGMJackpotLevel, egm As DAL.OBJ.EGM)
                MyBase.SetPsoData(ejl, updatetime, lastejl, egm)
                GameType = egm.GameType
                MachineID = egm.MachineID
            End Sub
        End Class


        ''' <summary>
        ''' Per-level record listing every machine on that level with their summed gauge.
        ''' </summary>
        Public Class PSOLinkedIncrements
            Inherits OutputConnectionHandler2.PSOLinkedIncrementsBase
            Private _ValueatLevelTotal As Double
            ''' <summary>
            ''' The total is summed without rounding and rounded only when read, unlike
            ''' PSOControllerDataAllLevels, which rounds each value before adding it.
            ''' </summary>
            Public Property ValueatLevelTotal() As Double
                Get
                    Return Math.Round(_ValueatLevelTotal, 2)
                End Get
                Set(ByVal value As Double)
                    _ValueatLevelTotal = value
                End Set
            End Property
            Public Overridable Function GetNewmacinebase()

            End Function

            ''' <summary>
            ''' Replaces Machines with one MachineatLevel per record, adds raw gauges into the total
            ''' without resetting it, and sorts by GMID through CompareTo.
            ''' </summary>
            Public Overrides Sub SetlinkedValues(lst As List(Of DAL.OBJ.EGMJackpotLevel))
                Machines = New List(Of OutputConnectionHandler2.PSOLinkedIncrements.MachineatLevelBase)
                For Each m In lst
                    Machines.Add(New PSOLinkedIncrements.MachineatLevel(m))
                    _ValueatLevelTotal += m.currentValueGaugeDec
                Next
                Machines.Sort()
            End Sub

            ''' <summary>
            ''' Machine identity entry; its CompareTo orders machines by GMID when lists are sorted.
            ''' </summary>
            Public Class MachineatLevelBase
                Implements IComparable(Of PSOLinkedIncrements.MachineatLevelBase)

                Private _GMID As String
                <Newtonsoft.Json.JsonProperty(Order:=1)>
                Public Property GMID() As String
                    Get
                        Return _GMID
                    End Get
                    Set(ByVal value As String)
                        _GMID = value
                    End Set
                End Property
                Private _MachineID As String
                <Newtonsoft.Json.JsonProperty(Order:=2)>
                Public Property MachineID() As String
                    Get
                        Return _MachineID
                    End Get
                    Set(ByVal value As String)
                        _MachineID = value
                    End Set
                End Property
                Private _MachineType As String
                <Newtonsoft.Json.JsonProperty(Order:=3)>
                Public Property MachineType() As String
                    Get
                        Return _MachineType
                    End Get
                    Set(ByVal value As String)
                        _MachineType = value
                    End Set
                End Property

                ''' <summary>
                ''' Compares GMID strings with VB operators, which follow the Option Compare
                ''' setting; under binary comparison "10" sorts before "9". VB treats a Nothing
                ''' string like "", so a Nothing GMID equals "".
                ''' </summary>
                Public Function CompareTo(other As PSOLinkedIncrements.MachineatLevelBase) As Integer Implements IComparable(Of PSOLinkedIncrements.MachineatLevelBase).CompareTo
                    If GMID > other.GMID Then
                        Return 1
                    ElseIf GMID = other.GMID Then
                        Return 0
                    Else
                        Return -1
                    End If
                End Function


            End Class

            ''' <summary>
            ''' Machine entry that also carries that machine's gauge for the level.
            ''' </summary>
            Public Class MachineatLevel
                Inherits PSOLinkedIncrements.MachineatLevelBase

                Private _CurrentValueGauge As Double

                <Newtonsoft.Json.JsonProperty(Order:=4)>
                Public Property CurrentValueGauge() As Double
                    Get
                        Return _CurrentValueGauge
                    End Get
                    Set(ByVal value As Double)
                        _CurrentValueGauge = value
                    End Set
                End Property
                Public Sub New()

                End Sub
                ''' <summary>
                ''' Copies the machine identity from the level record and rounds its gauge to two
                ''' decimals.
                ''' </summary>
                Public Sub New(ejl As DAL.OBJ.EGMJackpotLevel)
                    GMID = ejl.GMID
                    MachineID = ejl.MachineID
                    MachineType = ejl.MachineTypeString
                    CurrentValueGauge = Math.Round(ejl.currentValueGaugeDec, 2)
                End Sub

            End Class
        End Class


        Partial Public Class PSOLinkedIncrementsatGameType
            Inherits OutputConnectionHandler2.PSOLinkedIncrementsBase

            Private _GrandTotalatGameType As Double

        End Class

    End Class


End Class
