' Turns the JSON tokens of one machine message into a tree of MachineData nodes, and collects the
' meter changes found while walking that tree so they can be saved. CSVMessage.SetData copies
' known header properties into fields and passes every other token to AddToList. AddToList asks
' MachineData.GetMachineData to choose a node kind from the token's shape and the kind of its
' parent, then keys the node by its IndexObject. Each node shows its JSON value as a long, float,
' text, date or boolean view. Updateinfo gathers increments, name/current pairs and watch data for
' one message, then writes them out through UpdatePMS, SaveLastData and SaveWatchData.
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent
    Partial Public Class CSVTranslater
        Partial Public Class CSVMessage
            Inherits ComplexChild
            Implements NMPApp.ICsvMessage

            ''' <summary>
            ''' Header fields are matched by their exact property names, including dotted ones such
            ''' as "from.venueId". A property is sent to AddToList and becomes a data node when its
            ''' name is not one of these or its value is not a scalar JValue.
            ''' </summary>
            Public Sub SetData(jtsub As Newtonsoft.Json.Linq.JToken, fdgetter As IFielddataGetter)
                Dim prop As Newtonsoft.Json.Linq.JProperty = TryCast(jtsub, Newtonsoft.Json.Linq.JProperty)
                ' Value is Nothing when the property holds an array or an object, so those tokens
                ' take the Else branch and are added as data nodes.
                Dim Value As Newtonsoft.Json.Linq.JValue = TryCast(prop.Value, Newtonsoft.Json.Linq.JValue)
                If Value IsNot Nothing Then
                    If prop IsNot Nothing Then
                        Select Case prop.Name
                            Case "Name"
                                MsgTypeName = Value.Value
                            Case "from.venueId"
                                VenueId = Value.Value
                            Case "from.updatedTime"
                                ' updatedTime is later copied to LastMeterVal.UpdateTime in
                                ' SaveLastData and to the watch record in SaveWatchData. A text
                                ' that does not match the expected format gives the not-set date,
                                ' not an error.
                                updatedTime = MachineData.getDateFromString(Value.Value)
                            Case "MessageGroup_ID"
                                MessageGroupId = Value.Value
                            Case "Message_ID"
                                Message_ID = Value.Value
                            Case "from.scId"
                                scId = Value.Value
                            Case "from.interfaceId"
                                interfaceId = Value.Value
                            Case "from.egmElectronicId"
                                egmElectronicId = Value.Value
                            Case "ReadTime"
                                ReadTimeDate = MachineData.getDateFromString(Value.Value)
                            Case Else
                                ' A scalar property whose name is not a known header field becomes
                                ' an ordinary data node.
                                AddToList(jtsub, fdgetter)
                        End Select
                    End If
                Else
                    AddToList(jtsub, fdgetter)
                End If
            End Sub
            ''' <summary>
            ''' The current _DataList count is passed as the new node's index, so nodes are numbered
            ''' in the order they are stored. A token that gives no node, or a node whose
            ''' IndexObject is Nothing, is dropped and does not use up an index. Passing Me as
            ''' parent makes every node's Message property lead back to this CSVMessage.
            ''' </summary>
            Private Sub AddToList(jtsub As Newtonsoft.Json.Linq.JToken, fdgetter As IFielddataGetter)
                Dim md As MachineData = MachineData.GetMachineData(jtsub, fdgetter, _DataList.Count, Me)
                If md IsNot Nothing Then
                    Dim obj = md.IndexObject
                    If obj IsNot Nothing Then
                        _DataList.Add(obj, md)
                    End If
                End If
            End Sub

            Public Overrides Function ToString() As String
                ' Returns the raw JSON text of the wrapped token.
                Return _jtk.ToString
            End Function

        End Class
        Partial Public MustInherit Class MachineData
            ''' <summary>
            ''' TotalSincePreviousFunds treats -1 here as "no previous value".
            ''' </summary>
            Public PreviousFunds As Long
            ''' <summary>
            ''' The JSON token this node wraps. The value views below read it through JProp and
            ''' Jval.
            ''' </summary>
            Protected _jtk As Newtonsoft.Json.Linq.JToken
            Protected _fdgetter As IFielddataGetter
            Protected _index As Integer
            ''' <summary>
            ''' The parent link that Message follows up to the root CSVMessage. It is Nothing only
            ''' at the root.
            ''' </summary>
            Protected _parent As MachineData
            ''' <summary>
            ''' The key under which CSVMessage.AddToList stores this node. Returning Nothing keeps
            ''' the node out of the list.
            ''' </summary>
            Public MustOverride ReadOnly Property IndexObject As Object
            ''' <summary>
            ''' SetOtherObject runs after all base fields are set, so an override can read them. It
            ''' runs before any derived constructor body.
            ''' </summary>
            Public Sub New(jtk As Newtonsoft.Json.Linq.JToken, fdgetter As IFielddataGetter, index As Integer, parent As MachineData, Optional Otherobject As Object = Nothing)
                _jtk = jtk
                _fdgetter = fdgetter
                _index = index
                _parent = parent
                SetOtherObject(Otherobject)
            End Sub
            Public Overridable ReadOnly Property Level As Integer
                Get
                    Return 0
                End Get
            End Property
            Public Overridable Sub SetOtherObject(Otherobject As Object)
            End Sub
            ''' <summary>
            ''' Newtonsoft's Values extension returns scalar elements as themselves and returns the
            ''' JProperty children of object elements. The first such item decides the list kind:
            ''' [1,2] gives SimpleArray and [{"a":1}] gives ComplexArray. An empty array, or one
            ''' that yields neither kind, gives Nothing.
            ''' </summary>
            Private Shared Function GetlistTypefrom(jarr As Newtonsoft.Json.Linq.JArray, fdgetter As IFielddataGetter, index As Integer, parent As MachineData) As Listbase

                For Each jtk As Newtonsoft.Json.Linq.JToken In Newtonsoft.Json.Linq.Extensions.Values(jarr)
                    If TypeOf (jtk) Is Newtonsoft.Json.Linq.JValue Then
                        Return New SimpleArray(jarr, fdgetter, index, parent)
                    ElseIf TypeOf (jtk) Is Newtonsoft.Json.Linq.JProperty Then
                        Return New ComplexArray(jarr, fdgetter, index, parent)
                    End If
                Next
                Return Nothing
            End Function
            ''' <summary>
            ''' The parent's kind is checked before the token's shape. Children of a SimpleArray
            ''' always become simpleobject and children of a ComplexArray always become
            ''' ComplexChild. Otherwise a scalar inside a property becomes NormalObject, and an
            ''' array or array-valued property becomes a list. Any other property becomes
            ''' NormalObject over its value. Shapes that match none of these give no node, and
            ''' AddToList skips them.
            ''' </summary>
            Public Shared Function GetMachineData(jtk As Newtonsoft.Json.Linq.JToken, fdgetter As IFielddataGetter, index As Integer, parent As MachineData) As MachineData
                ' This is Nothing when there is no parent. The type tests below are exact matches,
                ' so a CSVMessage parent takes neither array branch.
                Dim jtkparent = parent?.GetType
                Dim res As MachineData
                If Not jtkparent Is Nothing AndAlso jtkparent Is GetType(SimpleArray) Then
                    Return New simpleobject(jtk, fdgetter, index, parent)
                ElseIf Not jtkparent Is Nothing AndAlso jtkparent Is GetType(ComplexArray) Then
                    Return New ComplexChild(jtk, fdgetter, index, parent, Nothing)
                ElseIf TypeOf (jtk) Is Newtonsoft.Json.Linq.JValue Then
                    Dim jproperty As Newtonsoft.Json.Linq.JProperty = TryCast(jtk.Parent, Newtonsoft.Json.Linq.JProperty)
                    If jproperty IsNot Nothing Then
                        Return New NormalObject(jtk, fdgetter, index, parent)
                    End If
                ElseIf TypeOf (jtk) Is Newtonsoft.Json.Linq.JArray Then
                    Dim jarr As Newtonsoft.Json.Linq.JArray = jtk
                    Return GetlistTypefrom(jarr, fdgetter, index, parent)
                Else
                    Dim jproperty As Newtonsoft.Json.Linq.JProperty = TryCast(jtk, Newtonsoft.Json.Linq.JProperty)
                    If jproperty IsNot Nothing Then
                        If jproperty.Value.GetType Is GetType(Newtonsoft.Json.Linq.JArray) Then
                            Return GetlistTypefrom(jproperty.Value, fdgetter, index, parent)
                        Else
                            ' Example: for {"meters.bill": 5} the node wraps the JValue 5. That
                            ' value's Parent is the property again, so JProp and FullPath give
                            ' "meters.bill".
                            Return New NormalObject(jproperty.Value, fdgetter, index, parent)
                        End If
                    End If
                End If

                Return res

            End Function
            ''' <summary>
            ''' Returns the name of the first child of the parent's token when that child is a
            ''' property, and "" otherwise. It needs a parent, so it is not meant for the root
            ''' message.
            ''' </summary>
            Public ReadOnly Property ParentFirstPropName As String
                Get
                    Dim fp As Newtonsoft.Json.Linq.JProperty = TryCast(_parent._jtk.First, Newtonsoft.Json.Linq.JProperty)
                    If fp IsNot Nothing Then
                        Return fp.Name
                    End If
                    Return ""
                End Get
            End Property

            ''' <summary>
            ''' Returns the first property's JToken value, or the Integer 0 when the parent's first
            ''' child is not a property.
            ''' </summary>
            Public ReadOnly Property ParentFirstValue As Object
                Get
                    Dim fp As Newtonsoft.Json.Linq.JProperty = TryCast(_parent._jtk.First, Newtonsoft.Json.Linq.JProperty)
                    If fp IsNot Nothing Then
                            Return fp.Value
                        End If
                    Return 0
                End Get

            End Property
            ''' <summary>
            ''' The base version treats the wrapped token's Parent as the property. Subclasses can
            ''' override this for tokens that sit elsewhere.
            ''' </summary>
            Protected Overridable ReadOnly Property JProp As Newtonsoft.Json.Linq.JProperty
                Get
                    Return _jtk.Parent
                End Get
            End Property
            Protected Overridable ReadOnly Property Jval As Newtonsoft.Json.Linq.JValue
                Get
                    Return _jtk
                End Get
            End Property
            ''' <summary>
            ''' The JSON property name as written, which is a dotted path.
            ''' </summary>
            Public ReadOnly Property FullPath As String
                Get
                    Return JProp.Name
                End Get
            End Property
            ''' <summary>
            ''' Example: the name "meters.bill.count" gives "meters.bill" here and "count" from
            ''' Fieldname. A name without a dot, or a missing property, throws.
            ''' </summary>
            Public ReadOnly Property UniquePath As String
                Get
                    If JProp IsNot Nothing Then
                        Dim index = JProp.Name.LastIndexOf(".")
                        If index <> -1 Then
                            Return JProp.Name.Remove(index)
                        End If
                    End If
                    Throw New Exception("invalid uniquepath")
                End Get
            End Property
            Public ReadOnly Property Fieldname As String
                Get
                    If JProp IsNot Nothing Then
                        Dim index = JProp.Name.LastIndexOf(".")
                        If index <> -1 Then
                            Return JProp.Name.Substring(index + 1)
                        End If
                    End If
                    Throw New Exception("invalid fieldname ")
                End Get
            End Property
            ''' <summary>
            ''' The split is textual. A non-string value whose invariant-culture text has no "."
            ''' counts as a long: 42 gives 42, and 4.5 gives DBNull because its text is "4.5". A
            ''' JSON string "42" or a null value also gives DBNull, and a missing Jval gives 0.
            ''' </summary>
            Public ReadOnly Property LongValue As Object
                Get
                    If Jval Is Nothing Then
                        Return 0
                    ElseIf Not Jval.Value Is Nothing AndAlso Not Jval.Value.GetType Is GetType(String) AndAlso Not Convert.ToString(Jval.Value, System.Globalization.CultureInfo.InvariantCulture).Contains(".") Then
                        Return Jval.Value
                    End If
                    Return DBNull.Value
                End Get
            End Property
            ''' <summary>
            ''' This is the counterpart of LongValue: a non-string value with a "." in its invariant
            ''' text is returned, and any other value gives DBNull.
            ''' </summary>
            Public ReadOnly Property FloatValue As Object
                Get
                    If Not Jval.Value Is Nothing AndAlso Not Jval.Value.GetType Is GetType(String) AndAlso Convert.ToString(Jval.Value, System.Globalization.CultureInfo.InvariantCulture).Contains(".") Then
                        Return Jval.Value
                    End If
                    Return DBNull.Value
                End Get
            End Property
            ''' <summary>
            ''' A string is text only when its property name does not end in "Time" and the string
            ''' does not parse as a Boolean. So "readTime" values go to Datevalue, and a string like
            ''' "true" goes to BoolValue.
            ''' </summary>
            Public ReadOnly Property TextValue As Object
                Get
                    Dim bvalue As Boolean
                    If Not Jval.Value Is Nothing AndAlso Jval.Value.GetType Is GetType(String) AndAlso Not JProp.Name.EndsWith("Time") AndAlso
                        Not Boolean.TryParse(CStr(Jval.Value), bvalue) Then
                        Return Jval.Value
                    End If
                    Return DBNull.Value
                End Get
            End Property
            ''' <summary>
            ''' The date is parsed only for string values whose property name ends in "Time"
            ''' (case-sensitive). A string that does not match the format gives the not-set date
            ''' instead of DBNull.
            ''' </summary>
            Public ReadOnly Property Datevalue As Object
                Get
                    If Not Jval.Value Is Nothing AndAlso Jval.Value.GetType Is GetType(String) AndAlso JProp.Name.EndsWith("Time") Then
                        Return getDateFromString(Jval.Value)
                    End If
                    Return DBNull.Value
                End Get
            End Property
            ''' <summary>
            ''' The value is turned into text before parsing, so both a JSON true and the strings
            ''' "true" or "FALSE" count, since Boolean.TryParse ignores case. A number such as 1
            ''' becomes "1", which does not parse and gives DBNull.
            ''' </summary>
            Public ReadOnly Property BoolValue As Object
                Get
                    Dim bvalue As Boolean
                    If Not Jval.Value Is Nothing AndAlso Boolean.TryParse(CStr(Jval.Value), bvalue) Then
                        Return bvalue
                    End If
                    Return DBNull.Value

                End Get
            End Property
            ''' <summary>
            ''' The text must exactly match the ExtraLongDate format, parsed with the invariant
            ''' culture.
            ''' </summary>
            Friend Shared Function getDateFromString(datestr As String) As DateTime
                Dim tmpdate As Date = CDate(CR.DateFMT.DATENOTSET)
                If Not Date.TryParseExact(datestr, CR.DateFMT.ExtraLongDate, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, tmpdate) Then
                    ' A failed TryParseExact writes DateTime.MinValue into tmpdate, so the not-set
                    ' value has to be restored here.
                    tmpdate = CDate(CR.DateFMT.DATENOTSET)
                End If

                Return tmpdate

            End Function
            ''' <summary>
            ''' Follows the _parent links up to the root. The root must be a CSVMessage, or the
            ''' CType throws an InvalidCastException.
            ''' </summary>
            Public Overridable ReadOnly Property Message As CSVMessage
                Get
                    If _parent Is Nothing Then
                        Return CType(Me, CSVMessage)
                    End If
                    Return _parent.Message
                End Get
            End Property
            ''' <summary>
            ''' Example: with PreviousFunds 1000 and current 1250 the result is 250. With
            ''' PreviousFunds -1 the result is 0, and a current value below PreviousFunds gives a
            ''' negative result.
            ''' </summary>
            Public Function TotalSincePreviousFunds(current As Long) As Long
                If Not PreviousFunds = -1 Then
                    Return current - PreviousFunds
                End If
                Return 0
            End Function
            Partial Public Class Updateinfo
                ''' <summary>
                ''' Collects the increments that are later written to the PMS record by UpdatePMS.
                ''' The watch-data increments are kept apart in _WatchdataBuilder.
                ''' </summary>
                Private _PmUpdater As New PmUpdater
                Public Class PmUpdater
                    Private _lstInc As New List(Of IncrementObj)

                    Public Sub AddIncrement(totalincrement As Long, parent As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues, wg As NMPApp.WatchGoups)
                        _lstInc.Add(New IncrementObj(totalincrement, parent, wg))
                    End Sub

                    Public CashableFoundinMsg As Boolean
                    ''' <summary>
                    ''' Each increment's watch group sets one PMS field, and the field's property
                    ''' name is added to lst so that only those fields are saved. A repeated group
                    ''' overwrites the field with its later value, and its name is added to lst
                    ''' again. BILLOUT increments are summed instead.
                    ''' </summary>
                    Public Sub UpdatePMS(pms As PMSLogic, lst As List(Of String), cv As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.CVCashable.CashableValue)
                        Dim pmprop = DAL.OBJ.PMMachineInfo.Prop
                        If CashableFoundinMsg Then
                            pms.Cashable = cv.Currentvalue
                            lst.Add(pmprop.Cashable)
                        End If
                        ' The -1 start tells "no BILLOUT seen" apart from a BILLOUT total of 0.
                        ' Example: BILLOUT increments of 500 and 200 give FundsOut 700, and a
                        ' single 0 still writes FundsOut 0.
                        Dim fundsout As Long = -1
                        With pmprop
                            For Each Inc In _lstInc
                                Select Case Inc.wg
                                    Case NMPApp.WatchGoups.ecbillin
                                        pms.Cash_In = Inc.Totalincrement
                                        lst.Add(.FundsIn)
                                    Case NMPApp.WatchGoups.BILLOUT
                                        If fundsout = -1 Then
                                            fundsout = 0
                                        End If
                                        fundsout += Inc.Totalincrement
                                    Case NMPApp.WatchGoups.sapaftgames
                                        pms.GameAndSAPWon = Inc.Totalincrement
                                        lst.Add(.GameAndSAPWon)
                                    Case NMPApp.WatchGoups.Wins
                                        pms.GamesPlayed = Inc.Totalincrement
                                        lst.Add(.GamesPlayed)
                                    Case NMPApp.WatchGoups.ticketin
                                        pms.TicketedFundsIn = Inc.Totalincrement
                                        lst.Add(.TicketedFundsIn)
                                    Case NMPApp.WatchGoups.hpin
                                        pms.ElectronicFundsIn = Inc.Totalincrement
                                        lst.Add(.ElectronicFundsIn)
                                    Case NMPApp.WatchGoups.gamesplayed
                                        pms.Turnover = Inc.Totalincrement
                                        lst.Add(.Turnover)
                                End Select
                            Next
                        End With
                        If fundsout <> -1 Then
                            pms.FundsOut = fundsout
                            lst.Add(pmprop.FundsOut)
                        End If
                    End Sub
                    ''' <summary>
                    ''' Holds one increment with its watch group. ToString gives text such as
                    ''' "BILLOUT Totalincrement 500".
                    ''' </summary>
                    Public Class IncrementObj
                        Public Totalincrement As Long
                        Private _parent As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues
                        Public wg As NMPApp.WatchGoups
                        Public Sub New(Totalincrement As Long, parent As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues, wg As NMPApp.WatchGoups)
                            Me.Totalincrement = Totalincrement
                            _parent = parent
                            Me.wg = wg
                        End Sub
                        Public Overrides Function ToString() As String
                            Return wg.ToString & " Totalincrement " & Totalincrement
                        End Function
                    End Class
                End Class
                ''' <summary>
                ''' md is the node currently being handled and MDMain is the node it started from.
                ''' resettoStart moves md back to MDMain.
                ''' </summary>
                Public md As MachineData
                Public MDMain As MachineData
                ''' <summary>
                ''' Takes the watch group from the ChangeValues. AddpmTotalInc below lets the caller
                ''' pass a different group.
                ''' </summary>
                Public Sub AddPMIncrement(totalincrement As Long, parent As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues)
                    _PmUpdater.AddIncrement(totalincrement, parent, parent.wg)
                End Sub
                Public Sub AddpmTotalInc(totalincrement As Long, parent As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues, wg As NMPApp.WatchGoups)
                    _PmUpdater.AddIncrement(totalincrement, parent, wg)
                End Sub
                ''' <summary>
                ''' Sets the flag only on the PMS side. Setcashablefound sets it on both the PMS and
                ''' watch-data sides.
                ''' </summary>
                Public Sub SetCashsBalFound()
                    _PmUpdater.CashableFoundinMsg = True
                End Sub
                ''' <summary>
                ''' The current CashableValue is passed along so the PMS cashable field can be set.
                ''' The object is saved only when at least one field was set, and then only with the
                ''' listed property names.
                ''' </summary>
                Public Sub UpdatePMS(pms As PMSLogic)
                    Dim lst As New List(Of String)
                    _PmUpdater.UpdatePMS(pms, lst, CashableValue)
                    If lst.Count > 0 Then
                        pms.SaveObjectwithprops(lst)
                    End If
                End Sub
                ''' <summary>
                ''' Holds the value written through the Valuechanged setter.
                ''' </summary>
                Private _bvaluechanged As Boolean = False

                Public bSaveWatchData As Boolean
                Public lstWatchData As New List(Of DAL.OBJ.PMWatchData)
                Public bApprovalDescriptionchanged As Boolean = False
                Public CashableValue As New ServiceFuncs.PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.CVCashable.CashableValue
                Public HasNonFundsoutData, HasFundsIn, HasFundsOut As Boolean
                ''' <summary>
                ''' Holds one TotalIncrement per watch group. AddIncrement merges a repeated group
                ''' into the existing entry.
                ''' </summary>
                Private _dictIncrement As New Dictionary(Of NMPApp.WatchGoups, TotalIncrement)
                Private _ListNC As New List(Of PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements.NameCurrent)
                Private _WatchdataBuilder As New WatchdataBuilder(Me)
                Public Sub New(md As MachineData)
                    Me.md = md
                    Me.MDMain = md
                End Sub
                Public Sub resettoStart()
                    md = MDMain
                End Sub
                ''' <summary>
                ''' Merges a child Updateinfo into this one. A change or pending watch data in the
                ''' child marks this one as changed, and the child's watch records are appended.
                ''' This merge never clears the flag.
                ''' </summary>
                Public Sub UpdateChangesAddToList(uif As Updateinfo)
                    If uif.Valuechanged Then
                        Valuechanged = True
                    End If
                    If uif.bSaveWatchData Then
                        Valuechanged = True
                    End If
                    For Each wd In uif.lstWatchData
                        lstWatchData.Add(wd)
                    Next

                End Sub
                Friend Sub AddWatch(wd As DAL.OBJ.PMWatchData)
                    lstWatchData.Add(wd)
                End Sub

                ''' <summary>
                ''' The flags are checked first. The watch-data builder is asked about cashable
                ''' changes only when no flag is set.
                ''' </summary>
                Public ReadOnly Property HasAnydata As Boolean
                    Get
                        If HasNonFundsoutData Then
                            Return True
                        ElseIf HasFundsIn Then
                            Return True
                        ElseIf HasFundsOut Then
                            Return True
                        ElseIf _WatchdataBuilder.HasdataChanges(CashableValue) Then
                            Return True
                        End If
                        Return False
                    End Get

                End Property
                Public ReadOnly Property HasIncrements As Boolean
                    Get
                        If _dictIncrement Is Nothing Then
                            Return False
                        Else
                            Return _dictIncrement.Count > 0
                        End If

                    End Get
                End Property
                ''' <summary>
                ''' Setting False clears only the stored flag. Any recorded increment still makes
                ''' this read True.
                ''' </summary>
                Public Property Valuechanged As Boolean
                    Get
                        ' While _dictIncrement exists, the value is whether the stored flag is set
                        ' or any increment was recorded.
                        If _dictIncrement Is Nothing Then
                            Return _bvaluechanged
                        Else
                            Return _bvaluechanged OrElse _dictIncrement.Count > 0
                        End If

                    End Get
                    Set(value As Boolean)
                        _bvaluechanged = value
                    End Set
                End Property

                ''' <summary>
                ''' Each stored name/current pair is pushed into lv, and SetValues adds the names of
                ''' the properties it touches to lstProps. Only when something was touched are
                ''' WasResetVal and the message's update time added and saved with it.
                ''' </summary>
                Public Sub SaveLastData(egm As DAL.OBJ.EGM, msg As CSVMessage, lv As DAL.OBJ.LastMeterVal)
                    Dim lstProps As New List(Of String)
                    For Each Namecur In _ListNC
                        lv.SetValues(Namecur.Name, Namecur.current, lstProps)
                    Next
                    If lstProps.Count > 0 Then
                        lstProps.Add(DAL.OBJ.LastMeterVal.Prop.WasResetVal)
                        lv.UpdateTime = msg.updatedTime
                        lstProps.Add(DAL.OBJ.LastMeterVal.Prop.UpdateTime)
                        lv.SaveMeWithProps(lstProps)
                    End If


                End Sub
                ''' <summary>
                ''' A Nothing entry is ignored, so SaveLastData never sees one.
                ''' </summary>
                Public Sub addnamecur(Namecur As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements.NameCurrent)
                    If Not Namecur Is Nothing Then
                        _ListNC.Add(Namecur)
                    End If
                End Sub
                ''' <summary>
                ''' Example: two hpin movements leave one dictionary entry. The second is merged
                ''' into the first one's ValueMovements, and the pd passed with it is not kept. Both
                ''' movements' name/current pairs are still added for SaveLastData.
                ''' </summary>
                Public Sub AddIncrement(wgtype As NMPApp.WatchGoups, pd As System.ComponentModel.PropertyDescriptor, vc As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements)
                    If Not vc.namecur Is Nothing Then
                        _ListNC.Add(vc.namecur)
                    End If
                    If _dictIncrement Is Nothing Then
                        _dictIncrement = New Dictionary(Of NMPApp.WatchGoups, TotalIncrement)
                    End If
                    If Not _dictIncrement.ContainsKey(wgtype) Then
                        _dictIncrement.Add(wgtype, New TotalIncrement(wgtype, pd, vc))
                    Else
                        _dictIncrement.Item(wgtype).AddIncrement(vc)
                    End If
                End Sub
                ''' <summary>
                ''' Sets the cashable flag on both the watch-data builder and the PMS updater.
                ''' </summary>
                Public Sub Setcashablefound()
                    _WatchdataBuilder.CashableFoundinMsg = True
                    _PmUpdater.CashableFoundinMsg = True
                End Sub
                ''' <summary>
                ''' Example: a PreviousValue of 12345 gives 123.45. The PMMachineInfo value is used
                ''' only when CashableValue has been set to Nothing, since the field starts with a
                ''' new instance.
                ''' </summary>
                Public Function LastCashableValueDec(pm As DAL.OBJ.PMMachineInfo) As Double
                    If Not CashableValue Is Nothing Then
                        Return CashableValue.PreviousValue / 100
                    Else
                        Return pm.CashableDec
                    End If
                End Function
                ''' <summary>
                ''' These increments go to the watch-data builder, separate from the PMS increments
                ''' added through AddPMIncrement.
                ''' </summary>
                Public Sub AddWGIncrement(increment As Long, parent As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues)
                    _WatchdataBuilder.Addincrement(increment, parent, parent.wg)
                End Sub
                Public Sub AddWGIncrement(increment As Long, parent As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues, wg As NMPApp.WatchGoups)
                    _WatchdataBuilder.Addincrement(increment, parent, wg)
                End Sub

                ''' <summary>
                ''' Fills the header of a new watch record from the message that md leads to (id and
                ''' update time), plus the given reset number and the handler's current session. The
                ''' record is saved and returned only when bvalueChanged is True after BuildWgd. A
                ''' missing md, no change, or an exception (which is logged) returns Nothing.
                ''' </summary>
                Public Function SaveWatchData(ResetNo As Long, egm As DAL.OBJ.EGM, sh As PMMachineInfoHandler.EGMHolder.SessionHandler) As Overriders.ITWGD
                    Dim bvalueChanged As Boolean
                    Try
                        Dim twgd As New Overriders.Temp.TWGDLogic
                        If md Is Nothing Then
                            Return Nothing
                        End If
                        Dim msg = md.Message

                        twgd.Message_ID = msg.Message_ID
                        twgd.EGM_Parent = egm
                        twgd.UpdateTime = msg.updatedTime
                        twgd.ResetNo = ResetNo
                        twgd.Session_ID = sh.CurrentSessionId

                        SI.LastAction = "BuildWgd"
                        _WatchdataBuilder.BuildWgd(CashableValue, twgd, egm, bvalueChanged)
                        If bvalueChanged Then
                            SI.LastAction = "wgd.SaveMe()"
                            twgd.SaveMe()
                            Return twgd
                        End If
                    Catch ex As Exception
                        SI.LogException("savewatchdata", ex)
                    End Try
                    Return Nothing
                End Function
                Partial Private Class TotalIncrement
                    ''' <summary>
                    ''' The watch group this total belongs to, the same key used in _dictIncrement.
                    ''' </summary>
                    Public WatchGroup As NMPApp.WatchGoups
                    ''' <summary>
                    ''' The first movement recorded for the group. Later movements for the same
                    ''' group are merged into it.
                    ''' </summary>
                    Public vc As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements
                    Private _pd As System.ComponentModel.PropertyDescriptor
                    Public Sub New(wgtype As NMPApp.WatchGoups, pd As System.ComponentModel.PropertyDescriptor, vc As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements)
                        WatchGroup = wgtype
                        _pd = pd
                        Me.vc = vc
                    End Sub

                    ''' <summary>
                    ''' Merges another movement into the first one stored for this group rather than
                    ''' keeping it separately.
                    ''' </summary>
                    Public Sub AddIncrement(vc As PMMachineInfoHandler.EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements)
                        Me.vc.Addincrement(vc)
                    End Sub
                End Class
            End Class
        End Class
    End Class
End Class
