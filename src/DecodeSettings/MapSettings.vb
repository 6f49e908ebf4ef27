' The settings of one decode map item, shared by the decoder (MsgDecoding.MapItemHolder), the
' stored map rows (DAL.OBJ.MapItem) and the mapping editor (MappingControls).

''' <summary>One part of a message map: where the part sits in its parent's text and how it is
''' cut, trimmed and written to the decoded object.</summary>
Public Interface IMapItem
    Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

    Sub Delete()
    Sub Save()
    Function GetNewClone() As IMapItem
    ReadOnly Property [Error] As String

    Property Delimiter As Delimiters
    Property DelimitedFixed As MSGStructure
    Property Expectedlength As Short
    Property GeneralPartName As String
    Property MessageLen As Short
    Property MessageStart As Short
    Property TrimStartChar As TrimCharacters
    Property TrimEndChar As TrimCharacters
    Property PartName As Short
    Property Orientation As Orientation
    Property CanEdit As Editibility
    Property ItemIndex As Short
    Property Connection_Parent As Object
    Property DBColumnName As String
    Property FillStartChars As String
    Property FillEndChars As String
    Property SeperationString As String
    Property MultiMessage As Boolean
    Property Tag As Object
    Property PrimaryKey As Object
    Property MapParent_ID As Integer
End Interface

''' <summary>What the program that owns the maps supplies: its map items and holders, and the
''' names of the parts (PartName is a value of the program's own parts enum).</summary>
Public Interface IMapBuilder
    Function setInt16Value(str As String) As Short
    Function GetEnumStringValue(int As Short) As String
    Function GetIntvalue(obj As Object) As Short
    Function GetPropertyName(int As Short) As String
    Function GetnewMapItem() As IMapItem
    Function GetNewMapHolder(mi As IMapItem) As Object
    Function GetNewMapHolder(generalpartName As String) As Object
End Interface

''' <summary>The store of the map items.</summary>
Public Interface IServ
    Sub DeletefromConnection(ByVal nmcon As Object)
    Function GetMapItems(Optional con As Object = Nothing) As IList
    Function HasCreationTime() As Boolean
End Interface

''' <summary>The store of the connections that maps belong to.</summary>
Public Interface IConnectionServ
    ReadOnly Property ConnectionNameProperty As Object
    Function GetConnections(Optional bincludefiles As Boolean = False) As IList
End Interface

''' <summary>A decoded object that is told when the message had the wrong length for its map.</summary>
Public Interface IUnnaceptable
    Property IsUnaccepdableLength As Boolean
End Interface

''' <summary>The character that splits a delimited message; the value is the character code.</summary>
Public Enum Delimiters As Short
    NOTSET = -1
    Tab = 9
    Space = 32
    Comma = 44
    SemiColon = 59
    Pipe = 124
End Enum

''' <summary>A character trimmed from the start or end of a part; the value is the character code.</summary>
Public Enum TrimCharacters As Short
    NOTSET = 0
    Space = 32
    Zero = 48
End Enum

''' <summary>How a map item's children are found in its text.</summary>
Public Enum MSGStructure As Short
    NOTSET = -1
    NoStructure = 0
    Delimited = 1
    Fixed = 2
    Token = 3
End Enum

''' <summary>Where MessageStart is counted from: the front of the text, or back from its end.</summary>
Public Enum Orientation As Short
    Startorientated = 0
    Endorientated = 1
End Enum

Public Enum Editibility As Short
    Editable = 0
    NotEditable = 1
End Enum
