' Decodes a message string against a tree of map items: each holder wraps one IMapItem in m and
' owns its child holders in MapItem_List. GetString cuts this item's text out of the message
' according to the parent's structure (fixed positions or an already-split delimited part), trims
' and pads it, and stores it in MessageString. It then writes that text into the target object
' through the TDWrapper and calls MapSubItems, which hands pieces to the children, so decoding
' runs recursively down the tree. The shared Builder must be set before any holder is built or
' looked up by part name. Save, Delete, error gathering, clearing and sorting also walk the tree
' recursively.
Imports System.Text
Imports CR.Bytes
Imports CR
Imports DecodeSettings

''' <summary>
''' A holder's children must be attached with AddHolder, or otherwise have HolderParent set, because
''' GetString only extracts a sub-part when HolderParent is present.
''' </summary>
Public Class MapItemHolder
    Inherits NotifyChangeObject
    Implements IComparable(Of MapItemHolder), DecodeSettings.IMapItem

    ''' <summary>
    ''' Wrapped item that holds the stored settings; most properties below read and write it
    ''' directly.
    ''' </summary>
    Public m As IMapItem
    ''' <summary>
    ''' Shared factory and lookup service for every holder; the constructor taking a name,
    ''' ContainsPart, PartProperty, PartNameString and GetNewClone all fail if it has not been
    ''' assigned.
    ''' </summary>
    Public Shared Builder As IMapBuilder

    ''' <summary>
    ''' Items whose Delete runs during Save; nothing in this class adds to it.
    ''' </summary>
    Private _DeleteList As List(Of MapItemHolder)
    Private _HolderParent As MapItemHolder
    ''' <summary>
    ''' Child holders; stays Nothing until the first AddHolder call, so every walk over it checks
    ''' for Nothing first.
    ''' </summary>
    Public MapItem_List As List(Of MapItemHolder)
    ''' <summary>
    ''' Text decoded for this item by the last GetString; the MessageString getter turns Nothing
    ''' into an empty string.
    ''' </summary>
    Protected _MessageString As String = ""
    Private _serror As String = ""

    Property HolderParent As MapItemHolder
        Get
            Return _HolderParent
        End Get
        Set(value As MapItemHolder)
            _HolderParent = value
        End Set
    End Property

    ''' <summary>
    ''' Creates a new item through Builder, so Builder must be set first.
    ''' </summary>
    Public Sub New(ByVal generalname As String)
        m = Builder.GetnewMapItem
        m.GeneralPartName = generalname
    End Sub

    Public Sub New(ByVal m As IMapItem)
        Me.m = m
    End Sub

    ''' <summary>
    ''' Returns the highest MessageStart among the children, or -1 when there are none. For children
    ''' starting at 0, 4 and 9 it returns 9.
    ''' </summary>
    Public Function GetTopIndex() As Integer
        GetTopIndex = -1
        If MapItem_List IsNot Nothing Then
            Dim D As MapItemHolder
            For Each D In MapItem_List
                GetTopIndex = Math.Max(GetTopIndex, D.MessageStart)
            Next
        End If
    End Function

    ''' <summary>
    ''' Adds one new, empty node of type t under node for each child and returns node's child
    ''' collection; the child holders' data is not copied into the nodes.
    ''' </summary>
    Public Function AddToNode(Of t As {New, System.Windows.Forms.TreeNode})(ByVal node As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNodeCollection
        If MapItem_List IsNot Nothing Then
            Dim r As t
            For Each o2 As Object In MapItem_List
                r = New t
                node.Nodes.Add(r)
            Next

        End If
        AddToNode = node.Nodes
    End Function

    ''' <summary>
    ''' Deep copy: the item is cloned through m.GetNewClone, given this holder's Connection_Parent,
    ''' and each child is cloned recursively into a new list.
    ''' </summary>
    Public Function cloneme() As MapItemHolder
        Dim d As IMapItem = m.GetNewClone
        If Connection_Parent IsNot Nothing Then
            d.Connection_Parent = Connection_Parent
        End If
        Dim r As New MapItemHolder(d)
        If MapItem_List IsNot Nothing Then
            r.MapItem_List = New List(Of MapItemHolder)
            For Each mih As MapItemHolder In MapItem_List
                r.MapItem_List.Add(mih.cloneme)
            Next
        End If
        cloneme = r


    End Function

    ''' <summary>
    ''' Depth-first search of lst and its descendants that returns the first holder matching obj, or
    ''' Nothing when lst is Nothing or nothing matches.
    ''' </summary>
    Shared Function GetMappedpart(ByVal obj As Object, ByVal lst As List(Of MapItemHolder)) As MapItemHolder
        Dim tr As MapItemHolder
        If lst IsNot Nothing Then

            For Each MapItem As MapItemHolder In lst

                tr = MapItem.ContainsPart(obj)
                If tr Is Nothing = False Then
                    GetMappedpart = tr
                    Exit Function
                End If

            Next
        End If

        GetMappedpart = Nothing
    End Function

    ''' <summary>
    ''' Matches when this item's PartName equals the integer Builder derives from obj; otherwise the
    ''' children are searched.
    ''' </summary>
    Function ContainsPart(ByVal obj As Object) As MapItemHolder
        If m.PartName = Builder.GetIntvalue(obj) Then
            Return Me
        Else
            Return GetMappedpart(obj, MapItem_List)
        End If

    End Function

    ''' <summary>
    ''' Creates the child list on first use, makes this holder the parent, and gives the child this
    ''' item's Connection_Parent so the whole tree shares one connection.
    ''' </summary>
    Public Function AddHolder(mh As MapItemHolder) As MapItemHolder
        If MapItem_List Is Nothing Then MapItem_List = New List(Of MapItemHolder)
        mh.HolderParent = Me
        mh.m.Connection_Parent = m.Connection_Parent
        MapItem_List.Add(mh)
        Return mh
    End Function

    ''' <summary>
    ''' An item whose MapParent_ID is 0 has no stored parent; Save writes the parent's PrimaryKey
    ''' into each child's MapParent_ID.
    ''' </summary>
    Public ReadOnly Property IsTopLevel As Boolean
        Get
            Return m.MapParent_ID = 0
        End Get
    End Property

    ''' <summary>
    ''' The setter notifies MessageCPPString rather than MessageString, because that derived
    ''' property is computed from the stored text.
    ''' </summary>
    Property MessageString As String
        Get
            If Me._MessageString IsNot Nothing Then
                Return _MessageString
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            _MessageString = value
            OnValueChanged("MessageCPPString")
        End Set
    End Property

    ''' <summary>
    ''' The C++-style rendering of the decoded text comes from ByteAppender; empty text gives an
    ''' empty string without building one.
    ''' </summary>
    ReadOnly Property MessageCPPString As String
        Get
            If _MessageString <> "" Then
                Return New ByteAppender(_MessageString).GetCPlusPlusString(False)
            Else
                Return ""
            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns the first child whose MessageStart equals index, or Nothing when none does. The
    ''' caller must make sure MapItem_List is not Nothing.
    ''' </summary>
    Friend Function GetSubItemFromIndex(ByVal index As Integer) As MapItemHolder

        For Each mi As MapItemHolder In MapItem_List
            If mi.m.MessageStart = index Then
                Return mi
            End If
        Next
    End Function
    ''' <summary>
    ''' Resets only the direct children's error and decoded text. It writes the fields directly, so
    ''' no change notifications are raised. Grandchildren are reset only when their parent decodes
    ''' again.
    ''' </summary>
    Private Sub ClearSubItems()
        If MapItem_List Is Nothing Then Return
        For Each mi As MapItemHolder In MapItem_List
            mi._serror = ""
            mi._MessageString = ""
        Next

    End Sub

    ''' <summary>
    ''' Splits msg among the children and returns obj. A length mismatch marks obj as unacceptable,
    ''' records an error and returns before any child is decoded.
    ''' </summary>
    Public Function MapSubItems(Of T As DecodeSettings.IUnnaceptable)(ByVal msg As String, ByVal ph As MivaLio.STypes.TDWrapper, ByVal obj As T) As T


        ' Clearing first stops children that get no part in this pass, such as a missing delimited
        ' index, from keeping text from an earlier message.
        ClearSubItems()

        With m
            ' Delimited maps split the whole message and hand each part to the child whose
            ' MessageStart equals the part's index; a Delimiter of NOTSET means none was set.
            If .DelimitedFixed = DecodeSettings.MSGStructure.Delimited Then
                Dim s As Char
                If .Delimiter = Delimiters.NOTSET Then
                    SetError(" Delimited but no delimeter set")
                    Return obj
                End If
                s = Chr(.Delimiter)
                Dim msgparts() As String = msg.Split(s)
                ' For delimited maps Expectedlength counts parts, not characters. Splitting
                ' "A|B|C" on '|' gives 3 parts, so an Expectedlength of 4 rejects the message; -1
                ' turns the check off.
                If .Expectedlength <> -1 AndAlso .Expectedlength <> msgparts.Length Then
                    If obj IsNot Nothing Then obj.IsUnaccepdableLength = True
                    SetError(" Unnaceptable length" & msgparts.Length & " found expected  " & .Expectedlength)
                    Return obj
                End If

                If MapItem_List IsNot Nothing Then

                    Dim mi As MapItemHolder
                    ' Parts with no child at their index are ignored, and children whose index is
                    ' past the last part receive nothing.
                    For i = 0 To msgparts.Length - 1
                        mi = GetSubItemFromIndex(i)
                        If mi Is Nothing = False Then
                            mi.GetString(msgparts(i), ph, obj, Nothing)
                        End If
                    Next
                End If
            Else
                ' For fixed maps Expectedlength is compared with the character count of the whole
                ' message.
                If .Expectedlength <> -1 AndAlso .Expectedlength <> msg.Length Then
                    If obj IsNot Nothing Then obj.IsUnaccepdableLength = True
                    SetError(" Unnaceptable length " & msg.Length & " found ")
                    Return obj
                End If
                ' Sort Decoding only used where there is only headers or trailers with a fixed legth cant read "to end of message" for a header
                Dim strmsg As String = msg

                If MapItem_List IsNot Nothing Then

                    Dim mi As MapItemHolder

                    Dim dt As Integer = 0
                    Dim erroredatstartSoStop As Boolean
                    ' First pass, in reverse list order: end-oriented children read their part
                    ' from the full msg and then cut it out of strmsg. When the list is in
                    ' ascending MessageStart order, as sortChildren leaves it, the rightmost
                    ' trailer is removed first, so positions counted from msg's length still point
                    ' to the right place in the shorter strmsg.
                    For index As Integer = MapItem_List.Count - 1 To 0 Step -1
                        mi = MapItem_List.Item(index)
                        ' erroredatstartSoStop is passed ByRef and kept across iterations. A
                        ' trailer that fails to read is left in strmsg.
                        If mi.m.Orientation = Orientation.Endorientated Then
                            mi.GetString(msg, ph, obj, erroredatstartSoStop)

                            If erroredatstartSoStop = False Then
                                ' MessageStart is negative for a trailer. With msg length 20 and
                                ' MessageStart -4, fromEnd is 16. Remove(16, 4) drops the last
                                ' four characters, and a read-to-end trailer drops everything from
                                ' 16 onward.
                                Dim fromEnd As Integer = msg.Length + mi.m.MessageStart
                                dt = dt + (strmsg.Length - fromEnd)
                                If mi.ReadToEnd Then
                                    strmsg = strmsg.Remove(fromEnd)
                                Else
                                    strmsg = strmsg.Remove(fromEnd, mi.m.MessageLen)
                                End If
                            End If


                        End If
                    Next
                    Dim childIndex As Integer = 0
                    ' Second pass: start-oriented children read from strmsg, which has the removed
                    ' trailers cut off, so a read-to-end header stops before them.
                    For Each mi2 As MapItemHolder In MapItem_List
                        If mi2.m.Orientation = Orientation.Startorientated Then
                            mi2.GetString(strmsg, ph, obj, erroredatstartSoStop)
                            mi = mi2
                        End If
                        childIndex = childIndex + 1
                    Next
                End If
            End If

        End With

        Return obj
    End Function

    ''' <summary>
    ''' Checks that str is long enough for this item. pos is str.Length times the orientation's
    ''' numeric value plus MessageStart. With a value of 0 it is MessageStart, and with 1 it is
    ''' Length plus the negative offset, the same position the end-oriented reader uses. A negative
    ''' pos always fails.
    ''' </summary>
    Private Function CheckLen(ByVal str As String) As Boolean
        Dim pos As Integer = str.Length * m.Orientation + m.MessageStart
        If pos < 0 Then
            Return False
        End If

        ' A fixed-length part must end within str. With length 10, start 3 and MessageLen 5 it
        ' ends at 8 and passes, while MessageLen 8 would end at 11 and fail.
        If ReadToEnd = False Then
                If m.MessageLen + pos > str.Length Then
                    Return False
                End If

            Else

                ' A read-to-end part needs at least one character, so a pos equal to str.Length
                ' fails.
                If pos > str.Length - 1 Then
                    Return False
                End If
            End If


        Return True
    End Function

    ''' <summary>
    ''' Suggests where a following sibling would start. Under a delimited parent it is the next part
    ''' index, and under a fixed parent it is the first position after this item. In every other
    ''' case, including a read-to-end item, it is 0.
    ''' </summary>
    Public ReadOnly Property NextMessageStart As Integer
        Get
            Dim parent As MapItemHolder = HolderParent
            If parent Is Nothing = False Then
                If parent.m.DelimitedFixed = MSGStructure.Delimited Then
                    Return m.MessageStart + 1
                ElseIf parent.m.DelimitedFixed = MSGStructure.Fixed Then
                    If ReadToEnd = False Then
                        Return m.MessageStart + m.MessageLen
                    End If
                End If
            End If
            Return 0
        End Get

    End Property
    ''' <summary>
    ''' Numbers the children 0, 1, 2 in list order. This order decides how CompareTo and
    ''' sortChildren arrange them.
    ''' </summary>
    Public Sub ReindexItems()
        If MapItem_List IsNot Nothing Then
            For i As Integer = 0 To MapItem_List.Count - 1
                MapItem_List(i).m.ItemIndex = i
            Next
        End If
    End Sub

    ''' <summary>
    ''' A MessageLen of -1 marks "read to end of message". Setting False changes nothing, so a
    ''' caller clearing it must also give MessageLen a real length.
    ''' </summary>
    Public Property ReadToEnd As Boolean
        Get
            Return m.MessageLen = -1
        End Get
        Set(value As Boolean)
            If value Then
                m.MessageLen = -1
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Expectedlength of -1 turns length checking off in MapSubItems. Setting True changes
    ''' nothing; a real length must be assigned to turn checking on.
    ''' </summary>
    Public Property FailOnWrongLength As Boolean
        Get
            Return m.Expectedlength <> -1
        End Get
        Set(value As Boolean)
            If Not value Then
                m.Expectedlength = -1
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns the substring at MessageStart, either MessageLen characters long or running to the
    ''' end. On a failed CheckLen it records an error, sets berror and returns msg unchanged.
    ''' </summary>
    Private Function GetFromStartOrientedFixedLenString(ByVal msg As String, ByRef berror As Boolean) As String
        If CheckLen(msg) = True Then
            If ReadToEnd = False Then
                GetFromStartOrientedFixedLenString = msg.Substring(m.MessageStart, m.MessageLen)
            Else
                GetFromStartOrientedFixedLenString = msg.Substring(CType(m.MessageStart, Integer))
            End If
            berror = False
        Else
            SetError("message length error " & m.Orientation.ToString)
            berror = True
            Return msg
        End If

    End Function
    ''' <summary>
    ''' Reads a trailer using an offset counted back from the end of msg. The first block guards
    ''' with CheckLen, and the block after it repeats the length test in its own form.
    ''' </summary>
    Private Function GetFromendOrientedFixedLenString(ByVal msg As String, ByRef berror As Boolean) As String
        If CheckLen(msg) = True Then
            If ReadToEnd = False Then
                GetFromendOrientedFixedLenString = msg.Substring(msg.Length + m.MessageStart, m.MessageLen)
            Else
                GetFromendOrientedFixedLenString = msg.Substring(msg.Length + m.MessageStart)
            End If
            berror = False
        Else
            SetError("message length error " & m.Orientation.ToString)
            berror = True
            GetFromendOrientedFixedLenString = msg
        End If

        ' When the first check passes, the value returned comes from this block, which checks the
        ' length again and rejects a positive start on a read-to-end trailer.
        If berror Then Return msg
        If ReadToEnd = False Then
            ' The check amounts to MessageStart + MessageLen > 0. Start -4 with length 4 ends
            ' exactly at the end and passes, while length 5 would run past it and fail.
            If msg.Length < msg.Length + MessageStart + MessageLen Then
                SetError("message length too short ")
                berror = True
                Return msg
            Else
                Return msg.Substring(msg.Length + MessageStart, MessageLen)
            End If

        Else
            If MessageStart > 0 Then
                SetError("postive message stat on endoriented part ")
                berror = True
                Return msg
            Else
                Return msg.Substring(msg.Length + MessageStart)
            End If

        End If
    End Function

    ''' <summary>
    ''' Trim characters are stored as character codes and turned into characters with Chr, and
    ''' NOTSET skips that side. Fill strings are added after trimming, so they are never trimmed
    ''' away.
    ''' </summary>
    Private Function TrimCharsFillExtra(ByVal str As String) As String
        If m.TrimStartChar <> DecodeSettings.TrimCharacters.NOTSET Then
            Dim tr As Char = Chr(m.TrimStartChar)
            str = str.TrimStart(tr)
        End If
        If m.TrimEndChar <> DecodeSettings.TrimCharacters.NOTSET Then
            Dim ch As Char = Chr(m.TrimEndChar)
            str = str.TrimEnd(ch)
        End If
        str = m.FillStartChars & str
        str = str & m.FillEndChars
        Return str
    End Function

    ''' <summary>
    ''' Hook for derived classes. Setting Bhandled to True stops SetValue from writing the property.
    ''' </summary>
    Protected Overridable Sub BeforesetValue(Of t)(ByVal PartProperty As String, ByVal tw As MivaLio.STypes.TDWrapper, ByVal obj As t, ByRef Bhandled As Boolean)

    End Sub
    ''' <summary>
    ''' Hook for derived classes, called with the combined value just written.
    ''' </summary>
    Protected Overridable Sub AftersetValue(Of t)(ByVal PartProperty As String, ByVal tw As MivaLio.STypes.TDWrapper, ByVal obj As t, newvalue As String)

    End Sub

    ''' <summary>
    ''' Writes this item's text into the property Builder names for PartName. A PartName of -1, an
    ''' empty property name or a missing wrapper writes nothing.
    ''' </summary>
    Protected Overridable Sub SetValue(Of t)(ByVal tw As MivaLio.STypes.TDWrapper, ByVal obj As t)
        If tw Is Nothing = False AndAlso m.PartName <> -1 Then
            Dim partProp As String = PartProperty
            If partProp <> "" Then
                Dim B As Boolean
                BeforesetValue(PartProperty, tw, obj, B)
                If B = False Then
                    Dim s As String
                    s = tw.GetValue(partProp, obj)
                    Dim r As String
                    ' Repeated parts mapped to the same property accumulate. With "AB" already
                    ' present, a separator of "," and new text "CD", the property becomes "AB,CD".
                    If s <> "" Then
                        s = s & m.SeperationString
                        r = s & MessageString
                    Else
                        r = MessageString
                    End If
                    tw.SetValue(partProp, obj, r)
                    AftersetValue(PartProperty, tw, obj, r)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Decodes msg for this item: extract, trim and pad, store, write to obj, then decode the
    ''' children. When biserr comes back True nothing is stored, and the returned value is the input
    ''' msg.
    ''' </summary>
    Function GetString(Of T As IUnnaceptable)(ByVal msg As String, ByVal tw As MivaLio.STypes.TDWrapper, ByVal obj As T, ByRef biserr As Boolean) As String

        With Me.m

            ' Only children of a fixed parent cut their own part out. A delimited parent has
            ' already split the message, so msg is already this item's part.
            If HolderParent Is Nothing = False Then
                ' its a map item in a message map 
                If HolderParent.m.DelimitedFixed = DecodeSettings.MSGStructure.Fixed Then
                    If m.Orientation = DecodeSettings.Orientation.Startorientated Then
                        GetString = GetFromStartOrientedFixedLenString(msg, biserr)
                    Else
                        GetString = GetFromendOrientedFixedLenString(msg, biserr)
                    End If

                Else
                    ' biserr keeps the caller's value here; MapSubItems passes Nothing, which is
                    ' False, for delimited parts.
                    GetString = msg
                End If


            Else
                ' With no parent this is the root, so the whole message is its text.
                biserr = False
                GetString = msg
            End If
            If biserr = False Then
                SetError("")
                GetString = TrimCharsFillExtra(GetString)
                MessageString = GetString

                SetValue(tw, obj)

                ' Children are decoded from the trimmed and padded text, not from the raw msg.
                If MapItem_List IsNot Nothing AndAlso MapItem_List.Count > 0 Then
                    MapSubItems(MessageString, tw, obj)

                End If
            End If
        End With

    End Function

    ''' <summary>
    ''' Deletes the children before this item, depth first.
    ''' </summary>
    Sub Delete() Implements IMapItem.Delete

        If MapItem_List IsNot Nothing Then
            For Each mapitem As MapItemHolder In MapItem_List
                mapitem.Delete()
            Next
        End If
        m.Delete()

    End Sub
    ''' <summary>
    ''' This item is saved before its children, so the PrimaryKey written into each child's
    ''' MapParent_ID is the one present after that save.
    ''' </summary>
    Public Sub Save() Implements IMapItem.Save
        m.Save()
        If _DeleteList IsNot Nothing Then
            For Each mih As MapItemHolder In Me._DeleteList
                mih.Delete()
            Next
        End If
        If Me.MapItem_List IsNot Nothing Then
            For Each mapitem As MapItemHolder In Me.MapItem_List
                mapitem.m.MapParent_ID = m.PrimaryKey
                mapitem.Save()
            Next
        End If
    End Sub


    Public Function AddToLst() As IList

    End Function

    ''' <summary>
    ''' Lists the character codes of the decoded text separated by spaces, with no trailing space:
    ''' "AB" gives "65 66".
    ''' </summary>
    Public ReadOnly Property GetBytes As String
        Get

            GetBytes = ""
            For i = 0 To MessageString.Length - 1
                GetBytes = GetBytes & Asc(MessageString.Chars(i)) & " "
            Next
            If GetBytes.Length > 0 Then GetBytes = GetBytes.Remove(GetBytes.Length - 1)
        End Get
    End Property

    ''' <summary>
    ''' Preorder walk that collects each name once, keeping the order of first appearance; the same
    ''' list is passed down and returned.
    ''' </summary>
    Public Function GeneralPartnames(Optional ByVal lst As List(Of String) = Nothing) As List(Of String)
        'gets a list of generalpartnames of this and all child map items if not already added
        If lst Is Nothing Then lst = New List(Of String)
        If Not lst.Contains(m.GeneralPartName) Then lst.Add(m.GeneralPartName)
        If MapItem_List IsNot Nothing Then
            Dim D As MapItemHolder
            For Each D In MapItem_List
                lst = D.GeneralPartnames(lst)
            Next
        End If
        Return lst


    End Function

    ''' <summary>
    ''' Depth-first search returning the first holder with the given name, checking this item before
    ''' its children, or Nothing if none matches.
    ''' </summary>
    Public Function FindItem(ByVal generalPartName As String) As MapItemHolder
        If m.GeneralPartName = generalPartName Then
            Return Me
        Else
            If MapItem_List IsNot Nothing Then
                Dim d As MapItemHolder
                Dim mi As MapItemHolder
                For Each d In MapItem_List
                    mi = d.FindItem(generalPartName)
                    If mi IsNot Nothing Then Return mi
                Next
            End If
        End If
        FindItem = Nothing
    End Function
    ''' <summary>
    ''' Flattens the tree in preorder, parent before children, appending to lst or to a new list.
    ''' </summary>
    Public Function GetOrderList(ByVal lst As List(Of MapItemHolder)) As List(Of MapItemHolder)
        If lst Is Nothing Then lst = New List(Of MapItemHolder)
        lst.Add(Me)
        If MapItem_List IsNot Nothing Then
            Dim D As MapItemHolder
            For Each D In MapItem_List
                lst = D.GetOrderList(lst)
            Next
        End If
        Return lst


    End Function

    ''' <summary>
    ''' index applies only to this holder's node. Children are added with the default -1.
    ''' </summary>
    Public Sub AddNodes(ByVal nodeadder As INodeAdder, Optional ByVal index As Integer = -1)
        nodeadder.AddNodeFromMI(Me, index)
        If MapItem_List IsNot Nothing Then
            For Each mapitem As MapItemHolder In Me.MapItem_List
                mapitem.AddNodes(nodeadder)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Shifts every direct child's MessageStart by value. It writes m directly, so unlike the
    ''' MessageStart property it neither updates ItemIndex nor raises notifications.
    ''' </summary>
    Public Sub Move(ByVal value As Integer)
        If MapItem_List IsNot Nothing Then
            For Each mapitem As MapItemHolder In Me.MapItem_List

                mapitem.m.MessageStart += value
            Next
        End If
    End Sub

    Private Event IMapItem_PropertyChanged As IMapItem.PropertyChangedEventHandler Implements IMapItem.PropertyChanged

    ReadOnly Property SError As String
        Get
            Return _serror
        End Get
    End Property

    ''' <summary>
    ''' Raises a change for SError so bound views refresh.
    ''' </summary>
    Public Sub SetError(ByVal serr As String)
        Me._serror = serr
        OnValueChanged("SError")
    End Sub

    ''' <summary>
    ''' Appends " name error" for this item and every descendant with a non-empty error to
    ''' errorsought and returns the combined text.
    ''' </summary>
    Public Function GetError(ByRef errorsought As String) As String
        If _serror IsNot Nothing AndAlso _serror.Length > 0 Then errorsought = errorsought & " " & m.GeneralPartName & " " & _serror
        If MapItem_List IsNot Nothing Then
            For Each mih As MapItemHolder In Me.MapItem_List
                mih.GetError(errorsought)
            Next
        End If
        Return errorsought
    End Function

    ''' <summary>
    ''' Clears the whole subtree. It goes through the MessageString setter, so each level raises a
    ''' change notification.
    ''' </summary>
    Public Sub ClearErrorsandMappedStrings()
        Me._serror = ""
        MessageString = ""
        If MapItem_List IsNot Nothing Then
            For Each mih As MapItemHolder In Me.MapItem_List
                mih.ClearErrorsandMappedStrings()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Orders holders by ItemIndex alone; equal indexes compare as 0.
    ''' </summary>
    Public Function CompareTo(ByVal other As MapItemHolder) As Integer Implements IComparable(Of MapItemHolder).CompareTo
        If m.ItemIndex > other.m.ItemIndex Then
            Return 1
        ElseIf m.ItemIndex = other.m.ItemIndex Then
            Return 0
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Sorts each child's own children first, then this list, so the whole subtree ends up ordered
    ''' by ItemIndex.
    ''' </summary>
    Public Sub sortChildren()
        If MapItem_List IsNot Nothing Then
            For Each mah As MapItemHolder In MapItem_List
                mah.sortChildren()
            Next
            MapItem_List.Sort()
        End If
    End Sub
    Interface INodeAdder

        Function AddNodeFromMI(mi As MapItemHolder, Optional ByVal index As Integer = -1) As Object

    End Interface

    ''' <summary>
    ''' Cloning the IMapItem side goes through Builder, which receives the wrapped item.
    ''' </summary>
    Public Function GetNewClone() As IMapItem Implements IMapItem.GetNewClone
        Return Builder.GetNewMapHolder(m)
    End Function

    Public Overrides Function ToString() As String
        Return " item index " & CType(ItemIndex, Integer) & " name " & GeneralPartName
    End Function

    ''' <summary>
    ''' Combines this item's own error with each descendant's combined error, prefixed by the
    ''' descendant's name. Because the children's Error also recurses, deeper errors are included.
    ''' </summary>
    Public ReadOnly Property [Error] As String
        Get
            [Error] = ""
            [Error] = m.Error
            Dim s As String
            If MapItem_List IsNot Nothing Then
                For Each mih As MapItemHolder In Me.MapItem_List
                    s = mih.Error
                    If s <> "" Then [Error] = [Error] & " " & mih.m.GeneralPartName & " " & s
                Next
            End If
        End Get

    End Property

    ''' <summary>
    ''' The IMapItem view reports only the wrapped item's own error, without the children.
    ''' </summary>
    Private ReadOnly Property IMapItem_Error As String Implements IMapItem.Error
        Get
            Return m.Error
        End Get
    End Property

    ''' <summary>
    ''' Builder maps the numeric PartName to the name of the property SetValue reads and writes.
    ''' </summary>
    ReadOnly Property PartProperty As String
        Get
            Return Builder.GetPropertyName(m.PartName)
        End Get
    End Property

    ''' <summary>
    ''' The setter parses the name through Builder and also notifies GeneralPartName, which bound
    ''' views list next to the part name.
    ''' </summary>
    Public Property PartNameString As String
        Get
            Return Builder.GetEnumStringValue(m.PartName)
        End Get
        Set(value As String)
            m.PartName = Builder.setInt16Value(value)
            OnValueChanged("PartNameString")
            OnValueChanged("GeneralPartName")
        End Set
    End Property


    ''' <summary>
    ''' Lists the separator's character codes separated by spaces, with no leading or trailing
    ''' space.
    ''' </summary>
    ReadOnly Property SeperationStringChars As String
        Get
            Dim t As Char
            SeperationStringChars = ""
            For i = 0 To m.SeperationString.Length - 1
                t = m.SeperationString.Chars(i)
                If i = 0 Then
                    SeperationStringChars = Asc(t)
                Else
                    SeperationStringChars = SeperationStringChars & " " & Asc(t)
                End If
            Next

        End Get
    End Property

    ''' <summary>
    ''' Changing the delimiter also sets the structure: any real delimiter makes the item Delimited,
    ''' and NOTSET resets it to NOTSET rather than Fixed. Setting the same value leaves the
    ''' structure alone.
    ''' </summary>
    Public Property Delimiter As Delimiters Implements IMapItem.Delimiter
        Get
            Return m.Delimiter
        End Get
        Set(value As Delimiters)
            If m.Delimiter <> value Then
                If value <> Delimiters.NOTSET Then
                    m.DelimitedFixed = MSGStructure.Delimited
                Else
                    m.DelimitedFixed = MSGStructure.NOTSET
                End If
                OnValueChanged("DelimitedFixed")
            End If
            m.Delimiter = value

        End Set
    End Property

    Public Property DelimitedFixed As MSGStructure Implements IMapItem.DelimitedFixed
        Get
            Return m.DelimitedFixed
        End Get
        Set(value As MSGStructure)
            m.DelimitedFixed = value
        End Set
    End Property

    Public Property Expectedlength As Short Implements IMapItem.Expectedlength
        Get
            Return m.Expectedlength
        End Get
        Set(value As Short)
            m.Expectedlength = value
        End Set
    End Property

    Public Overridable Property GeneralPartName As String Implements IMapItem.GeneralPartName
        Get
            Return m.GeneralPartName
        End Get
        Set(value As String)
            m.GeneralPartName = value
            OnValueChanged("GeneralPartName")
        End Set
    End Property

    Public Property MessageLen As Short Implements IMapItem.MessageLen
        Get
            Return m.MessageLen
        End Get
        Set(value As Short)
            m.MessageLen = value
        End Set
    End Property

    ''' <summary>
    ''' The setter also copies the start into ItemIndex, so sorting puts children in position order,
    ''' which the trailer pass in MapSubItems depends on.
    ''' </summary>
    Public Property MessageStart As Short Implements IMapItem.MessageStart
        Get
            Return m.MessageStart
        End Get
        Set(value As Short)
            m.MessageStart = value
            m.ItemIndex = value
            OnValueChanged("MessageStart")
        End Set
    End Property

    Public Property TrimStartChar As TrimCharacters Implements IMapItem.TrimStartChar
        Get
            Return m.TrimStartChar
        End Get
        Set(value As TrimCharacters)
            m.TrimStartChar = value
        End Set
    End Property

    Public Property TrimEndChar As TrimCharacters Implements IMapItem.TrimEndChar
        Get
            Return m.TrimEndChar
        End Get
        Set(value As TrimCharacters)
            m.TrimEndChar = value
        End Set
    End Property

    ''' <summary>
    ''' Changing PartName also notifies GeneralPartName, as the PartNameString setter does.
    ''' </summary>
    Public Property PartName As Short Implements IMapItem.PartName
        Get
            Return m.PartName
        End Get
        Set(value As Short)
            m.PartName = value
            OnValueChanged("PartName")
            OnValueChanged("GeneralPartName")
        End Set
    End Property

    Public Property Orientation As Orientation Implements IMapItem.Orientation
        Get
            Return m.Orientation
        End Get
        Set(value As Orientation)
            m.Orientation = value
        End Set
    End Property

    Public Property CanEdit As Editibility Implements IMapItem.CanEdit
        Get
            Return m.CanEdit
        End Get
        Set(value As Editibility)
            m.CanEdit = value
        End Set
    End Property


    Public Property ItemIndex As Short Implements IMapItem.ItemIndex
        Get
            Return m.ItemIndex
        End Get
        Set(value As Short)
            m.ItemIndex = value
            OnValueChanged("ItemIndex")
        End Set
    End Property

    Public Property Connection_Parent As Object Implements IMapItem.Connection_Parent
        Get
            Return m.Connection_Parent
        End Get
        Set(value As Object)
            m.Connection_Parent = value
        End Set
    End Property

    Public Property DBColumnName As String Implements IMapItem.DBColumnName
        Get
            Return m.DBColumnName
        End Get
        Set(value As String)
            m.DBColumnName = value
        End Set
    End Property

    Public Property FillStartChars As String Implements IMapItem.FillStartChars
        Get
            Return m.FillStartChars
        End Get
        Set(value As String)
            m.FillStartChars = value
        End Set
    End Property

    Public Property FillEndChars As String Implements IMapItem.FillEndChars
        Get
            Return m.FillEndChars
        End Get
        Set(value As String)
            m.FillEndChars = value
        End Set
    End Property

    Public Property SeperationString As String Implements IMapItem.SeperationString
        Get
            Return m.SeperationString
        End Get
        Set(value As String)
            m.SeperationString = value
        End Set
    End Property

    Public Property MultiMessage As Boolean Implements IMapItem.MultiMessage
        Get
            Return m.MultiMessage
        End Get
        Set(value As Boolean)
            m.MultiMessage = value
        End Set
    End Property

    Public Property Tag As Object Implements IMapItem.Tag
        Get
            Return m.Tag
        End Get
        Set(value As Object)
            m.Tag = value
        End Set
    End Property

    Public Property PrimaryKey As Object Implements IMapItem.PrimaryKey
        Get
            Return m.PrimaryKey
        End Get
        Set(value As Object)
            m.PrimaryKey = value
        End Set
    End Property

    Public Property MapParent_ID As Integer Implements IMapItem.MapParent_ID
        Get
            Return m.MapParent_ID
        End Get
        Set(value As Integer)
            m.MapParent_ID = value
        End Set
    End Property
End Class
