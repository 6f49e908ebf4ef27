' Turns meter changes read from CSV/JSON machine data into watch-group totals, and builds a keyed
' tree of MachineData children from JSON tokens. WatchdataBuilder gathers IncrementObj entries
' through Addincrement, and BuildWgd then folds them into a TWGDLogic record while checking the
' summed balance movement against the cashable net change. TotalIncrement.UpdatePMS copies one
' watch group's value into a PMSLogic and appends each changed property name to the caller's list.
' The Listbase subclasses choose which JSON tokens become children and which IndexObject keys them
' in _DataList.
Imports System.Data.SqlClient
Imports SQLLib
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports NMPApp
Imports NMPDAL
Imports ReflectHelper
Imports SULogic


Partial Public Class ServiceFuncs

    Partial Public Class CSVTranslater

        Partial Public MustInherit Class MachineData

            Public Interface IUpdater
                Sub Peek(ui As Updateinfo)
                Function AddUpdate(ui As Updateinfo) As IUpdater
                Sub AddToDict(fud As ServiceFuncs.PMSLogic.IFundUpdterDict)
            End Interface

            Public Interface IUpgdaterGetter
                Function GetUpdateobject(name As String, sprop As String) As IUpdater

            End Interface
            Partial Public Class Updateinfo

                Partial Private Class TotalIncrement

                    ''' <summary>
                    ''' Picks the value by WatchGroup: Cashable takes vc.current, TicketedFundsIn
                    ''' and Cash_In prefer the session totals, and every other group takes
                    ''' vc.TotalIncrement. Each property written is named in lst so the caller can
                    ''' tell which fields changed.
                    ''' </summary>
                    Public Sub UpdatePMS(pms As ServiceFuncs.PMSLogic, lst As List(Of String))
                        ' Cashable is a running balance, so the current value is stored rather
                        ' than an increment.
                        If WatchGroup = WatchGoups.Cashable Then
                            _pd.SetValue(pms, vc.current)
                            lst.Add(_pd.Name)
                        Else
                            ' Funds_Out is not one of the groups tested below, so it also reaches
                            ' the final Else, which sets the same value again and adds _pd.Name to
                            ' lst.
                            If WatchGroup = WatchGoups.Funds_Out Then
                                _pd.SetValue(pms, vc.TotalIncrement)
                            End If
                            If WatchGroup = WatchGoups.TicketedFundsIn Or WatchGroup = WatchGoups.Cash_In Then
                                ' When vc carries session figures, both the ticket and cash
                                ' session totals are written, and both names are listed, whichever
                                ' of the two groups triggered this call.
                                Dim csin As ServiceFuncs.PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValuesFundsIn.ValueMvtsFundsin = TryCast(vc, ServiceFuncs.PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValuesFundsIn.ValueMvtsFundsin)
                                If csin IsNot Nothing Then
                                    pms.TicketedFundsIn = csin.SessionTicketsIn
                                    pms.Cash_In = csin.Sessioncashin
                                    lst.Add(DAL.OBJ.PMMachineInfo.Prop.TicketedFundsIn)
                                    lst.Add(DAL.OBJ.PMMachineInfo.Prop.FundsIn)
                                Else
                                    ' Without session figures only the triggering group is set,
                                    ' from its own TotalIncrement.
                                    If WatchGroup = WatchGoups.TicketedFundsIn Then
                                        pms.TicketedFundsIn = vc.TotalIncrement
                                        lst.Add(DAL.OBJ.PMMachineInfo.Prop.TicketedFundsIn)

                                    Else
                                        pms.Cash_In = vc.TotalIncrement
                                        lst.Add(DAL.OBJ.PMMachineInfo.Prop.FundsIn)

                                    End If
                                End If
                            Else
                                ' Covers every group other than Cashable, TicketedFundsIn and
                                ' Cash_In, including Funds_Out.
                                _pd.SetValue(pms, vc.TotalIncrement)
                                lst.Add(_pd.Name)
                            End If


                        End If
                    End Sub

                End Class


                ''' <summary>
                ''' Collects increments for one update through Addincrement, then turns them into a
                ''' single TWGDLogic record in BuildWgd.
                ''' </summary>
                Public Class WatchdataBuilder
                    Dim _parent As Updateinfo

                    Private _lstInc As List(Of IncrementObj) = New List(Of IncrementObj)
                    ''' <summary>
                    ''' Only read in this class. It lets a changed cashable value count as a data
                    ''' change and permits a synthesized funds-out in BuildWgd.
                    ''' </summary>
                    Public CashableFoundinMsg As Boolean

                    Public Sub New(parent As Updateinfo)
                        _parent = parent

                    End Sub

                    ''' <summary>
                    ''' True if any increment is queued, or if the message held a cashable value and
                    ''' cv reports it changed. A null cv only counts when increments exist.
                    ''' </summary>
                    Public ReadOnly Property HasdataChanges(cv As ServiceFuncs.PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.CVCashable.CashableValue) As Boolean
                        Get
                            If _lstInc.Count > 0 Then
                                Return True
                            Else
                                If CashableFoundinMsg AndAlso cv IsNot Nothing AndAlso cv.WasChanged Then
                                    Return True
                                Else
                                    Return False

                                End If

                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' Entries keep their arrival order, and BuildWgd reads them in that order.
                    ''' </summary>
                    Public Sub Addincrement(increment As Long, parent As ServiceFuncs.PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues, wg As NMPApp.WatchGoups)
                        _lstInc.Add(New IncrementObj(increment, parent, wg))
                    End Sub
                    ''' <summary>
                    ''' Money-in groups (Cash_In, TicketedFundsIn, EFT_FundsIn, GameAndSAPWon) add
                    ''' to totalbalchange, and Funds_Out and Turnover subtract. Example: Cash_In
                    ''' 500, Turnover 200, GameAndSAPWon 100 gives 500 - 200 + 100 = 400, which is
                    ''' compared with cv.NetChange. bfound is ByRef and is only ever set True here,
                    ''' so the caller's starting value survives when nothing relevant is queued.
                    ''' </summary>
                    Public Function BuildWgd(cv As ServiceFuncs.PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.CVCashable.CashableValue, wgd As ServiceFuncs.Overriders.Temp.TWGDLogic, egm As DAL.OBJ.EGM, ByRef bfound As Boolean) As ServiceFuncs.Overriders.Temp.TWGDLogic

                        If cv IsNot Nothing Then wgd.Cashable = cv.Currentvalue
                        Dim totalbalchange As Long
                        For Each i In _lstInc
                            Select Case i.wg
                                Case WatchGoups.Cash_In
                                    wgd.Cash_In = i.increment
                                    bfound = True
                                    totalbalchange += i.increment
                                Case WatchGoups.Cashable

                                    wgd.Cashable = cv.Currentvalue
                                Case WatchGoups.Funds_Out
                                    ' FundsOut accumulates over several entries. The other groups
                                    ' assign, so the last entry of a group wins.
                                    wgd.FundsOut += i.increment
                                    bfound = True
                                    totalbalchange -= i.increment
                                Case WatchGoups.GameAndSAPWon
                                    wgd.GameAndSAPWon = i.increment
                                    bfound = True
                                    totalbalchange += i.increment
                                ' Games played are a count, not money, so they leave
                                ' totalbalchange unchanged.
                                Case WatchGoups.Games_Played


                                    wgd.GamesPlayed = i.increment
                                    bfound = True

                                Case WatchGoups.TicketedFundsIn
                                    wgd.TicketedFundsIn = i.increment
                                    bfound = True
                                    totalbalchange += i.increment
                                Case WatchGoups.EFT_FundsIn
                                    wgd.ElectronicFundsIn = i.increment
                                    bfound = True
                                    totalbalchange += i.increment

                                Case WatchGoups.Turnover
                                    wgd.Turnover = i.increment
                                    bfound = True
                                    totalbalchange -= i.increment


                            End Select
                        Next
                        ' No metered money moved but the cashable balance fell, so the drop is
                        ' recorded as funds out. Example: NetChange -300 gives FundsOut += 300 and
                        ' marks bfound.
                        If CashableFoundinMsg AndAlso (totalbalchange = 0 And (cv.NetChange < 0)) Then

                            wgd.FundsOut -= cv.NetChange
                            si.LogAlways("Creating funds out " & egm.ToString & " totalbalchange " & totalbalchange & " " & cv.ToString())
                            bfound = True
                        End If
                        ' A mismatch is only logged, together with the queued funds-out entries.
                        ' The record is still returned unchanged.
                        If cv IsNot Nothing AndAlso totalbalchange <> cv.NetChange Then
                            si.LogAlways("Fundsout : " & GetAllFundsoutString())

                            si.LogAlways("Unbalanced " & egm.ToString() & " totalbalchange " & totalbalchange & " " & cv.ToString())

                        End If


                        If SI.ISTEST Then
                            wgd.IsTestData = True
                        End If
                        Return wgd
                    End Function
                    ''' <summary>
                    ''' Joins the ToString of every Funds_Out entry, each preceded by a space, for
                    ''' the unbalanced-log message. It returns "" when there are none.
                    ''' </summary>
                    Public Function GetAllFundsoutString() As String
                        Dim s As String = ""
                        For Each i In _lstInc
                            If i.wg =  WatchGoups.Funds_Out Then
                                s &= " " & i.ToString()
                            End If
                        Next
                        Return s

                    End Function
                End Class
                ''' <summary>
                ''' One queued meter movement: its amount, its watch group and the ChangeValues it
                ''' came from, whose Name appears in log text.
                ''' </summary>
                Public Class IncrementObj
                    Public increment As Long
                    Private _parent As ServiceFuncs.PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues
                    Public wg As WatchGoups

                    Public Sub New(increment As Long, parent As ServiceFuncs.PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues, wg As NMPApp.WatchGoups)
                        Me.increment = increment
                        _parent = parent
                        Me.wg = wg

                    End Sub

                    Public Overrides Function ToString() As String
                        Return wg.ToString() & " " & _parent.Name & " increment " & increment
                    End Function
                End Class
            End Class
        End Class
        'has a collection of children using updaterthing
        Public MustInherit Class Listbase
            Inherits MachineData
            ''' <summary>
            ''' Children keyed by their own IndexObject. It stays Nothing until BuildChildren finds
            ''' at least one value.
            ''' </summary>
            Protected _DataList As Dictionary(Of Object, MachineData)
            Public ReadOnly Property DataKeys As Dictionary(Of Object, MachineData).KeyCollection
                Get
                    Return _DataList.Keys
                End Get
            End Property
            Public ReadOnly Property DataValues As Dictionary(Of Object, MachineData).ValueCollection
                Get
                    Return _DataList.Values
                End Get
            End Property

            ''' <summary>
            ''' Tries an exact key first. Otherwise it returns the first key, in dictionary
            ''' enumeration order, whose string contains obj's string, so "Level1" can match a key
            ''' "Level10". Returns Nothing when neither lookup matches.
            ''' </summary>
            Public Function GetMd(obj As Object) As MachineData
                If _DataList.ContainsKey(obj) Then
                    Return _DataList(obj)
                Else

                    For Each i In _DataList.Keys
                        If i.ToString.Contains(obj.ToString) Then
                            Return _DataList(i)
                        End If
                    Next
                End If
                Return Nothing
            End Function
            ''' <summary>
            ''' BuildChildren is overridable and runs from here, so subclass overrides execute
            ''' before the subclass constructor body and before its field initializers.
            ''' </summary>
            Public Sub New(jtk As JToken, fdgetter As IFielddataGetter, index As Integer, parent As MachineData, Optional Otherobject As Object = Nothing)
                MyBase.New(jtk, fdgetter, index, parent, Otherobject)
                BuildChildren()
            End Sub

            ''' <summary>
            ''' Treats the wrapped token as a JArray; the conversion fails for any other token kind.
            ''' </summary>
            Protected ReadOnly Property Jarr As JArray
                Get
                    Return _jtk
                End Get
            End Property

            ''' <summary>
            ''' The default source of child tokens. ComplexArray overrides it to use the array items
            ''' themselves, and ComplexChild overrides it to use the object's properties.
            ''' </summary>
            Protected Overridable Function GetValues() As IJEnumerable(Of JToken)
                Return Jarr.Values
            End Function
            Protected Overridable Sub BuildChildren()
                Dim values As IJEnumerable(Of JToken) = GetValues()
                ' An empty source leaves _DataList as Nothing.
                If values.Count > 0 Then
                    Createlist()
                End If
                Dim index As Integer
                For Each Hkeyobject As JToken In values
                    ' index is the token's position in the enumeration. It is incremented for
                    ' skipped tokens too, so positions stay aligned with the source.
                    Dim uit = GetMachineData(Hkeyobject, _fdgetter, index, Me)

                    If uit IsNot Nothing Then
                        Dim pkobj = uit.IndexObject
                        If pkobj IsNot Nothing Then
                            ' Children whose IndexObject is Nothing are dropped. Dictionary.Add
                            ' throws on a repeated key, unlike the ComplexArray version.
                            _DataList.Add(pkobj, uit)
                        End If
                    End If

                    index += 1
                Next

            End Sub
            Protected Sub Createlist()
                If _DataList Is Nothing Then
                    _DataList = New Dictionary(Of Object, MachineData)
                End If
            End Sub
        End Class

        'leaf list
        Public Class SimpleArray
            Inherits Listbase
            Public Sub New(jtk As JToken, fdgetter As IFielddataGetter, index As Integer, parent As MachineData)
                MyBase.New(jtk, fdgetter, index, parent)

            End Sub
            ''' <summary>
            ''' Keyed by FullPath, so the parent list tells arrays apart by their path.
            ''' </summary>
            Public Overrides ReadOnly Property IndexObject As Object
                Get
                    Return FullPath
                End Get
            End Property

        End Class
        'has childinfo
        Public Class ComplexArray
            Inherits Listbase
            Public Sub New(jtk As JToken, fdgetter As IFielddataGetter, index As Integer, parent As MachineData)
                MyBase.New(jtk, fdgetter, index, parent)

            End Sub
            ''' <summary>
            ''' Enumerates the array's items directly rather than Jarr.Values.
            ''' </summary>
            Protected Overrides Function GetValues() As IJEnumerable(Of JToken)
                Return Jarr
            End Function
            Protected Overrides Sub BuildChildren()
                Dim values As IJEnumerable(Of JToken) = GetValues()
                If values.Count > 0 Then
                    Createlist()
                End If
                Dim index As Integer
                For Each Hkeyobject As JToken In values
                    Dim uit = GetMachineData(Hkeyobject, _fdgetter, index, Me)

                    If uit IsNot Nothing Then
                        Dim pkobj = uit.IndexObject
                        ' Duplicate keys are skipped, so the first child with a given IndexObject
                        ' is kept.
                        If pkobj IsNot Nothing AndAlso (Not _DataList.ContainsKey(pkobj)) Then

                            _DataList.Add(pkobj, uit)
                        End If
                    End If

                    index += 1
                Next

            End Sub
            Public Overrides ReadOnly Property IndexObject As Object
                Get

                    Return FullPath
                End Get
            End Property
        End Class
        'both represent child table entry
        Public Class simpleobject
            Inherits MachineData
            Public Sub New(jtk As JToken, fdgetter As IFielddataGetter, index As Integer, parent As MachineData)
                MyBase.New(jtk, fdgetter, index, parent, Nothing)

            End Sub
            ''' <summary>
            ''' Keyed by position, so sibling entries are told apart only by their order in the
            ''' source.
            ''' </summary>
            Public Overrides ReadOnly Property IndexObject As Object
                Get
                    Return _index
                End Get
            End Property
        End Class
        'represents a parent table
        Public Class NormalObject

            Inherits MachineData
            Public Sub New(jtk As JToken, fdgetter As IFielddataGetter, index As Integer, parent As MachineData)
                MyBase.New(jtk, fdgetter, index, parent, Nothing)
            End Sub

            Public Overrides ReadOnly Property IndexObject As Object
                Get
                    Return FullPath
                End Get
            End Property

            ''' <summary>
            ''' The type test is exact, so a parent that subclasses ComplexChild gets 0.
            ''' </summary>
            Public Overrides ReadOnly Property Level As Integer
                Get
                    If _parent.GetType Is GetType(ComplexChild) Then
                        Return _parent.Level
                    Else
                        Return 0
                    End If
                End Get
            End Property
        End Class
        'has proerties in list and represents a parent table
        Public Class ComplexChild
            Inherits Listbase

            Public Sub New(jtk As JToken, fdgetter As IFielddataGetter, index As Integer, parent As MachineData, Optional Otherobject As Object = Nothing)
                MyBase.New(jtk, fdgetter, index, parent, Otherobject)

            End Sub

            ''' <summary>
            ''' Treats the parent token as a JArray, meaning this object is expected to sit inside
            ''' an array.
            ''' </summary>
            Protected ReadOnly Property JparentArray As JArray
                Get
                    Return _jtk.Parent
                End Get
            End Property
            Protected ReadOnly Property Jobj As JObject
                Get
                    Return _jtk
                End Get
            End Property
            ''' <summary>
            ''' Children come from the object's properties.
            ''' </summary>
            Protected Overrides Function GetValues() As IJEnumerable(Of JToken)
                Return Jobj
            End Function

            ''' <summary>
            ''' Uses the first property holding a numeric value, minus one, as the key. Example:
            ''' {"name":"x","n":3} gives 2. Numeric strings pass IsNumeric too, and an object with
            ''' no numeric property gets 0.
            ''' </summary>
            Public Overrides ReadOnly Property IndexObject As Object
                Get
                    For Each child In GetValues()
                        Dim jprop = TryCast(child, JProperty)
                        If jprop IsNot Nothing Then
                            Dim jval = TryCast(jprop.Value, JValue)
                            If jval IsNot Nothing Then
                                If IsNumeric(jval.Value) Then
                                    Return (jval.Value - 1)
                                End If
                            End If
                        End If
                    Next
                    Return 0
                End Get
            End Property

            ''' <summary>
            ''' Returns the levelNumber value unadjusted, or 0 when absent. So a first numeric
            ''' property levelNumber = 3 yields IndexObject 2 and Level 3.
            ''' </summary>
            Public Overrides ReadOnly Property Level As Integer
                Get

                    For Each child In GetValues()
                        Dim jprop = TryCast(child, JProperty)

                        If jprop IsNot Nothing AndAlso jprop.Name.EndsWith("JackpotLinkLevelMeters.levelNumber") Then
                            Dim jval = TryCast(jprop.Value, JValue)
                            If jval IsNot Nothing Then
                                If IsNumeric(jval.Value) Then
                                    Return (jval.Value)
                                End If
                            End If
                        End If
                    Next
                    Return 0
                End Get
            End Property
        End Class
    End Class

End Class
