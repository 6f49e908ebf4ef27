' Holds one mapping item, stored as a row of the MapItems table and exposed through IMapItem. Its
' fields describe one part of a message: start, length, delimiter, trimming, fill characters and
' the target column. Values sit in backing fields with preset defaults, and the PartName setter
' can also rename the item. Save and Delete pass the object to the MapItemSv singleton. For files,
' items are flattened into MapItemX snapshots with enum values stored as plain numbers and written
' as a list by the XML serialiser. Reading them back builds new MapItem objects, each keeping its
' old key in OldPrimaryKey and all attached to one connection.
Imports SQLLib
Imports NMPApp
Imports DecodeSettings
Imports DAL.Serv

Namespace OBJ

Partial Public Class MapItem
    Inherits sqlobject
    Implements IMapItem
    Private Shared _Prop As lProp

    ''' <summary>
    ''' Flat snapshot used for XML files. Enum-typed values are held as Short numbers and the key as
    ''' an Integer. It carries no connection reference, so the parent connection must be supplied
    ''' again when a file is read back.
    ''' </summary>
    Public Class MapItemX

        ''' <summary>
        ''' Holds the database key of the source item. On reading back it goes into OldPrimaryKey,
        ''' not into PrimaryKey.
        ''' </summary>
        Property PrimaryKey As Integer
        Public Property MapParent_ID As Integer

        Public Overridable Property Delimiter As Short
        Public Overridable Property DelimitedFixed As Short
        Public Overridable Property Expectedlength As Short
        Public Overridable Property GeneralPartName As String
        Public Overridable Property MessageLen As Short
        Public Overridable Property MessageStart As Short
        Public Overridable Property TrimStartChar As Short
        Public Overridable Property TrimEndChar As Short
        Public Overridable Property PartName As Short
        Public Overridable Property Orientation As Short
        Public Overridable Property CanEdit As Short
        Public Overridable Property ItemIndex As Short
        Public Overridable Property DBColumnName As String
        Public Overridable Property FillStartChars As String
        Public Overridable Property FillEndChars As String
        Public Overridable Property SeperationString As String
        Public Overridable Property MultiMessage As Boolean
    End Class

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    Public Property MapParent_ID As Integer Implements IMapItem.MapParent_ID

    ''' <summary>
    ''' These are the defaults a newly constructed item starts with. GetNewClone and GetmeFromSerial
    ''' overwrite every one of them through the property setters, so the defaults only survive on
    ''' items built some other way.
    ''' </summary>
    Private _DelimitedFixed As MSGStructure = MSGStructure.NoStructure
    Protected _Expectedlength As Short = -1
    Protected _GeneralPartName As String
    Protected _MessageLen As Short
    Protected _MessageStart As Short
    Protected _TrimStartChar As TrimCharacters = TrimCharacters.NOTSET
    Protected _TrimEndChar As TrimCharacters = TrimCharacters.NOTSET
    Protected _PartName As Short
    Protected _Orientation As Orientation = DecodeSettings.Orientation.Startorientated
    Protected _CanEdit As Editibility
    Protected _ItemIndex As Short

    Public Overridable Property Delimiter As Delimiters Implements IMapItem.Delimiter 'Deliminator
        Get
            Return _Delimiter
        End Get
        Set
            _Delimiter = Value
        End Set
    End Property
    Public Overridable Property DelimitedFixed As MSGStructure Implements IMapItem.DelimitedFixed
        Get
            Return _DelimitedFixed
        End Get
        Set(value As MSGStructure)
            _DelimitedFixed = value
        End Set
    End Property
    Public Overridable Property Expectedlength As Short Implements IMapItem.Expectedlength 'LenEXP
        Get
            Return _Expectedlength
        End Get
        Set(value As Short)
            _Expectedlength = value
        End Set
    End Property
    Public Overridable Property GeneralPartName As String Implements IMapItem.GeneralPartName 'Known
        Get
            Return _GeneralPartName
        End Get
        Set(value As String)
            _GeneralPartName = value
        End Set
    End Property
    Public Overridable Property MessageLen As Short Implements IMapItem.MessageLen ' Len
        Get
            Return _MessageLen
        End Get
        Set(value As Short)
            _MessageLen = value
        End Set
    End Property
    Public Overridable Property MessageStart As Short Implements IMapItem.MessageStart 'Start
        Get
            Return _MessageStart
        End Get
        Set(value As Short)
            _MessageStart = value
        End Set
    End Property
    Public Overridable Property TrimStartChar As TrimCharacters Implements IMapItem.TrimStartChar
        Get
            Return _TrimStartChar
        End Get
        Set(value As TrimCharacters)
            _TrimStartChar = value
        End Set
    End Property
    Public Overridable Property TrimEndChar As TrimCharacters Implements IMapItem.TrimEndChar
        Get
            Return _TrimEndChar
        End Get
        Set(value As TrimCharacters)
            _TrimEndChar = value
        End Set
    End Property
    Public Overridable Property PartName As Short Implements IMapItem.PartName
        Get
            Return _PartName
        End Get
        Set(value As Short)
            ' The number is always stored first. A value of zero skips the rename check entirely.
            _PartName = value
            If value <> 0 Then
                ' The cast succeeds even when MessageParts has no member with this value. In that
                ' case ToString yields the digits, and those digits would become the name.
                Dim mp As MessageParts = CType(value, MessageParts)
                ' The rename happens only while the name is still exactly "New Node" and the part
                ' is not None, so any other name is kept. The new name is the member name with
                ' underscores turned into spaces; a member X_Y, for example, gives "X Y". The
                ' field is written directly, so an override of the GeneralPartName setter does not
                ' run.
                If GeneralPartName = "New Node" AndAlso mp <> MessageParts.None Then
                    _GeneralPartName = mp.ToString().Replace("_", " ")
                End If
            End If
        End Set
    End Property
    Public Overridable Property Orientation As Orientation Implements IMapItem.Orientation
        Get
            Return _Orientation
        End Get
        Set(value As Orientation)
            _Orientation = value
        End Set
    End Property
    Public Overridable Property CanEdit As Editibility Implements IMapItem.CanEdit
        Get
            Return _CanEdit
        End Get
        Set(value As Editibility)
            _CanEdit = value
        End Set
    End Property
    Public Overridable Property ItemIndex As Short Implements IMapItem.ItemIndex
        Get
            Return _ItemIndex
        End Get
        Set(value As Short)
            _ItemIndex = value
        End Set
    End Property

    ''' <summary>
    ''' The parent connection is not part of MapItemX, so GetDeserialisedList restores it after
    ''' reading.
    ''' </summary>
    Protected _AMConnection_Parent As AMConnection
    Public Overridable Property AMConnection_Parent As AMConnection
        Get
            Return _AMConnection_Parent
        End Get
        Set(value As AMConnection)
            _AMConnection_Parent = value
        End Set
    End Property

    Protected _DBColumnName As String
    Protected _FillStartChars As String = ""
    Protected _FillEndChars As String = ""
    Protected _SeperationString As String = ""
    Protected _MultiMessage As Boolean
    Private _Delimiter As Delimiters = CType(-1, Delimiters)

    Public Overridable Property DBColumnName As String Implements IMapItem.DBColumnName
        Get
            Return _DBColumnName
        End Get
        Set(value As String)
            _DBColumnName = value
        End Set
    End Property
    Public Overridable Property FillStartChars As String Implements IMapItem.FillStartChars
        Get
            Return _FillStartChars
        End Get
        Set(value As String)
            _FillStartChars = value
        End Set
    End Property
    Public Overridable Property FillEndChars As String Implements IMapItem.FillEndChars
        Get
            Return _FillEndChars
        End Get
        Set(value As String)
            _FillEndChars = value
        End Set
    End Property
    Public Overridable Property SeperationString As String Implements IMapItem.SeperationString
        Get
            Return _SeperationString
        End Get
        Set(value As String)
            _SeperationString = value
        End Set
    End Property


#Region "IMAPITEM - Rules facade"

    Private Event IMapItem_PropertyChanged As IMapItem.PropertyChangedEventHandler Implements IMapItem.PropertyChanged

#End Region

    Public Overridable Property MultiMessage As Boolean Implements IMapItem.MultiMessage
        Get
            Return _MultiMessage
        End Get
        Set(value As Boolean)
            _MultiMessage = value
        End Set
    End Property

#Region "SQLOBJCT"
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "MapItems"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MapItem_ID"
        End Get
    End Property
    ''' <summary>
    ''' Untyped view of AMConnection_Parent for IMapItem. Nothing is accepted, but assigning an
    ''' object that is not an AMConnection fails its conversion at run time.
    ''' </summary>
    Public Property Connection_Parent As Object Implements IMapItem.Connection_Parent
        Get
            Return AMConnection_Parent
        End Get
        Set(value As Object)
            AMConnection_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' Error and TAG only pass through to the base class, so IMapItem callers reach the same values
    ''' as SqlObject callers.
    ''' </summary>
    Public Overrides ReadOnly Property [Error] As String Implements IMapItem.Error
        Get
            Return MyBase.Error
        End Get
    End Property
    Public Overrides Property TAG As Object Implements IMapItem.Tag
        Get
            Return MyBase.TAG
        End Get
        Set(value As Object)
            MyBase.TAG = value
        End Set
    End Property
#End Region

#Region "SQLOBJECT"

    ''' <summary>
    ''' Because this is private, the key is visible as Object only through an IMapItem reference.
    ''' Reads and writes both forward to the base PrimaryKey.
    ''' </summary>
    Private Property IMapItem_PrimaryKey As Object Implements IMapItem.PrimaryKey
        Set(value As Object)
            PrimaryKey = value
        End Set
        Get
            Return PrimaryKey
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Persistence is delegated to the shared MapItemSv instance, which receives this whole object.
    ''' </summary>
    Sub Save() Implements IMapItem.Save
        Serv.MapItemSv.Inst.SaveObject(Me)

    End Sub

    ''' <summary>
    ''' Deletion is likewise left to the shared MapItemSv instance.
    ''' </summary>
    Sub Delete() Implements IMapItem.Delete
        Serv.MapItemSv.Inst.Delete(Me)
    End Sub

    ''' <summary>
    ''' Copies every mapped value into a new item whose key is 0, so the copy does not carry the
    ''' source's key. The connection object is shared, not duplicated, and OldPrimaryKey and TAG are
    ''' not copied. DelimitedFixed is read from the field, bypassing any getter override.
    ''' GeneralPartName is assigned before PartName, so the PartName rename fires only if the copied
    ''' name is still "New Node".
    ''' </summary>
    Function GetNewClone() As IMapItem Implements IMapItem.GetNewClone
        Dim mpx As New MapItem With {
            .PrimaryKey = 0,
        .MapParent_ID = MapParent_ID,
        .Connection_Parent = Connection_Parent,
            .Delimiter = Delimiter,
        .DelimitedFixed = _DelimitedFixed,
        .Expectedlength = Expectedlength,
        .GeneralPartName = GeneralPartName,
        .MessageLen = MessageLen,
        .MessageStart = MessageStart,
        .TrimStartChar = TrimStartChar,
        .TrimEndChar = TrimEndChar,
        .PartName = PartName,
        .Orientation = Orientation,
        .CanEdit = CanEdit,
        .ItemIndex = ItemIndex,
        .DBColumnName = DBColumnName,
        .FillStartChars = FillStartChars,
        .FillEndChars = FillEndChars,
        .SeperationString = SeperationString,
        .MultiMessage = MultiMessage
    }


        Return mpx
    End Function

    ''' <summary>
    ''' Rebuilds an item from a snapshot, with Short values converting back into their enum types.
    ''' The snapshot key goes only into OldPrimaryKey, leaving PrimaryKey at its default, and no
    ''' connection is set here. As in GetNewClone, GeneralPartName is set before PartName, which
    ''' decides whether the rename fires.
    ''' </summary>
    Public Shared Function GetmeFromSerial(mix As MapItemX) As MapItem
        Dim mc As New MapItem With {
            .MapParent_ID = mix.MapParent_ID,
                .Delimiter = mix.Delimiter,
            .DelimitedFixed = mix.DelimitedFixed,
            .Expectedlength = mix.Expectedlength,
            .GeneralPartName = mix.GeneralPartName,
            .MessageLen = mix.MessageLen,
            .MessageStart = mix.MessageStart,
            .TrimStartChar = mix.TrimStartChar,
            .TrimEndChar = mix.TrimEndChar,
            .PartName = mix.PartName,
            .Orientation = mix.Orientation,
            .CanEdit = mix.CanEdit,
            .ItemIndex = mix.ItemIndex,
            .DBColumnName = mix.DBColumnName,
            .FillStartChars = mix.FillStartChars,
            .FillEndChars = mix.FillEndChars,
            .SeperationString = mix.SeperationString,
            .MultiMessage = mix.MultiMessage,
            .OldPrimaryKey = mix.PrimaryKey
            }
        Return mc
    End Function

    ''' <summary>
    ''' The serialisable copy of this item (its key goes into PrimaryKey); GetmeFromSerial reverses it.
    ''' </summary>
    Public Function GetSerialObject() As MapItemX
        ' CInt needs the base key to be numeric; a key of Nothing becomes 0. The connection,
        ' OldPrimaryKey and TAG are not part of the snapshot.
        Return New MapItemX With {
            .PrimaryKey = CInt(PrimaryKey),
            .MapParent_ID = MapParent_ID,
            .Delimiter = Delimiter,
            .DelimitedFixed = DelimitedFixed,
            .Expectedlength = Expectedlength,
            .GeneralPartName = GeneralPartName,
            .MessageLen = MessageLen,
            .MessageStart = MessageStart,
            .TrimStartChar = TrimStartChar,
            .TrimEndChar = TrimEndChar,
            .PartName = PartName,
            .Orientation = Orientation,
            .CanEdit = CanEdit,
            .ItemIndex = ItemIndex,
            .DBColumnName = DBColumnName,
            .FillStartChars = FillStartChars,
            .FillEndChars = FillEndChars,
            .SeperationString = SeperationString,
            .MultiMessage = MultiMessage
            }
    End Function

    ''' <summary>
    ''' Produces one snapshot per item, in list order. An empty list gives an empty list.
    ''' </summary>
    Public Shared Function GetSerialList(lst As List(Of MapItem)) As List(Of MapItemX)
        Dim lstX As New List(Of MapItemX)
        For Each x As MapItem In lst
            lstX.Add(x.GetSerialObject)
        Next

        Return lstX
    End Function

    ''' <summary>
    ''' Every rebuilt item receives the same connection con, because snapshots carry none. Output
    ''' order follows input order.
    ''' </summary>
    Public Shared Function GetDeserialisedList(lst As List(Of MapItemX), con As DAL.OBJ.AMConnection) As List(Of MapItem)
        Dim lstMM As New List(Of MapItem)
        Dim dicMemberX As New Dictionary(Of Integer, [MapItem])
        For Each x As MapItemX In lst
            Dim mc = GetmeFromSerial(x)
            mc.AMConnection_Parent = con
            lstMM.Add(mc)
        Next
        Return lstMM
    End Function

    ''' <summary>
    ''' Items are converted to snapshots first, so the file at path holds MapItemX entries rather
    ''' than MapItem objects.
    ''' </summary>
    Shared Sub Serialise(path As String, lst As List(Of MapItem))
        Dim xs As New CR.Serialisation.XMLSerialiser(path)
        Dim lstX As List(Of MapItemX)
        lstX = DAL.OBJ.MapItem.GetSerialList(lst)
        xs.Serialise(lstX)
    End Sub

    ''' <summary>
    ''' Reads MapItemX entries from path and rebuilds them attached to con. When the serialiser
    ''' yields Nothing, an empty list is returned instead, so callers always get a list.
    ''' </summary>
    Shared Function Desrialise(path As String, con As DAL.OBJ.AMConnection) As List(Of MapItem)
        Dim xs As New CR.Serialisation.XMLSerialiser(path)
        Dim lstX As List(Of MapItemX) = xs.Deserialise(Of List(Of MapItemX))
        Dim lstMM As List(Of MapItem)
        If lstX IsNot Nothing Then
            lstMM = DAL.OBJ.MapItem.GetDeserialisedList(lstX, con)
        Else
            lstMM = New List(Of MapItem)
        End If
        Return lstMM

    End Function

    ''' <summary>
    ''' Set only by GetmeFromSerial, to the key the item had when it was written to file.
    ''' GetNewClone and GetSerialObject ignore it.
    ''' </summary>
    Public OldPrimaryKey As Integer
    ''' <summary>
    ''' Each string holds exactly its own field name, one for every mapped value including the
    ''' parent connection. It is reached through the shared Prop instance.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public Delimiter As String = "Delimiter"
        Public DelimitedFixed As String = "DelimitedFixed"
        Public Expectedlength As String = "Expectedlength"
        Public GeneralPartName As String = "GeneralPartName"
        Public MapParent_ID As String = "MapParent_ID"
        Public MessageLen As String = "MessageLen"
        Public MessageStart As String = "MessageStart"
        Public TrimStartChar As String = "TrimStartChar"
        Public TrimEndChar As String = "TrimEndChar"
        Public PartName As String = "PartName"
        Public Orientation As String = "Orientation"
        Public CanEdit As String = "CanEdit"
        Public ItemIndex As String = "ItemIndex"
        Public AMConnection_Parent As String = "AMConnection_Parent"
        Public DBColumnName As String = "DBColumnName"
        Public FillStartChars As String = "FillStartChars"
        Public FillEndChars As String = "FillEndChars"
        Public SeperationString As String = "SeperationString"
        Public MultiMessage As String = "MultiMessage"
    End Class

End Class

End Namespace
