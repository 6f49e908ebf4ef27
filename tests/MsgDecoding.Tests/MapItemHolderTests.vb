Imports DecodeSettings

''' <summary>
''' Covers Decoder without the control: LoadmapItems builds holders from a flat store, and
''' Decodelist cuts a line into Ticket properties by delimiter or by fixed positions, recording
''' length errors on the map instead of throwing.
''' </summary>
Public Class MapItemHolderTests

    ''' <summary>
    ''' Part numbers; every name except None is also a Ticket property, which is how a decoded field
    ''' finds its property.
    ''' </summary>
    Public Enum Parts As Short
        None = 0
        NotifyChars = 1
        MachineId = 2
        Amount = 3
    End Enum

    ''' <summary>The decoded message: one property per part.</summary>
    Public Class Ticket
        Implements IUnnaceptable
        Public Property NotifyChars As String
        Public Property MachineId As String
        Public Property Amount As String
        ''' <summary>
        ''' Set by Decodelist when the number of delimited fields differs from Expectedlength.
        ''' </summary>
        Public Property IsUnaccepdableLength As Boolean Implements IUnnaceptable.IsUnaccepdableLength
    End Class

    ''' <summary>A stored map row, as the map store hands it over.</summary>
    Public Class Item
        Implements IMapItem
        Public Event PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Implements IMapItem.PropertyChanged
        Public Sub Delete() Implements IMapItem.Delete
        End Sub
        Public Sub Save() Implements IMapItem.Save
        End Sub
        Public Function AddToLst() As IList
            Return Nothing
        End Function
        Public ReadOnly Property GetBytes As String
        Public Function GeneralPartnames(Optional lst As List(Of String) = Nothing) As List(Of String)
            Return lst
        End Function
        Public Function GetNewClone() As IMapItem Implements IMapItem.GetNewClone
            Return DirectCast(MemberwiseClone(), IMapItem)
        End Function
        Public ReadOnly Property [Error] As String = "" Implements IMapItem.Error
        Public Property Delimiter As Delimiters = Delimiters.NOTSET Implements IMapItem.Delimiter
        Public Property DelimitedFixed As MSGStructure Implements IMapItem.DelimitedFixed
        Public Property Expectedlength As Short = -1 Implements IMapItem.Expectedlength
        Public Property GeneralPartName As String Implements IMapItem.GeneralPartName
        ''' <summary>
        ''' No initializer, so 0 when not set; Part passes -1 unless a length is given.
        ''' </summary>
        Public Property MessageLen As Short Implements IMapItem.MessageLen
        Public Property MessageStart As Short Implements IMapItem.MessageStart
        Public Property TrimStartChar As TrimCharacters Implements IMapItem.TrimStartChar
        Public Property TrimEndChar As TrimCharacters Implements IMapItem.TrimEndChar
        Public Property PartName As Short Implements IMapItem.PartName
        Public Property Orientation As Orientation Implements IMapItem.Orientation
        Public Property CanEdit As Editibility Implements IMapItem.CanEdit
        Public Property ItemIndex As Short Implements IMapItem.ItemIndex
        Public Property Connection_Parent As Object Implements IMapItem.Connection_Parent
        Public Property DBColumnName As String Implements IMapItem.DBColumnName
        Public Property FillStartChars As String = "" Implements IMapItem.FillStartChars
        Public Property FillEndChars As String = "" Implements IMapItem.FillEndChars
        Public Property SeperationString As String = "" Implements IMapItem.SeperationString
        Public Property MultiMessage As Boolean Implements IMapItem.MultiMessage
        Public Property Tag As Object Implements IMapItem.Tag
        Public Property PrimaryKey As Object Implements IMapItem.PrimaryKey
        Public Property MapParent_ID As Integer Implements IMapItem.MapParent_ID
    End Class

    ''' <summary>The map store: the rows of one connection, flat, children before parents.</summary>
    Private Class Store
        Implements IServ
        ''' <summary>
        ''' Flat rows in the order added; only Connection_Parent filters them.
        ''' </summary>
        Public Rows As New List(Of Item)
        Public Sub DeletefromConnection(nmcon As Object) Implements IServ.DeletefromConnection
        End Sub
        Public Function GetMapItems(Optional con As Object = Nothing) As IList Implements IServ.GetMapItems
            ' With con Nothing, which Load passes, all rows come back.
            Return Rows.Where(Function(r) con Is Nothing OrElse r.Connection_Parent Is con).ToList
        End Function
        Public Function HasCreationTime() As Boolean Implements IServ.HasCreationTime
            Return False
        End Function
    End Class

    ''' <summary>The program's side: part numbers are values of Parts, named as the Ticket properties.</summary>
    Private Class Builder
        Implements IMapBuilder
        Public Function setInt16Value(str As String) As Short Implements IMapBuilder.setInt16Value
            ' Case-sensitive Enum.Parse after spaces become underscores; a name Parts lacks
            ' throws.
            Return CShort([Enum].Parse(GetType(Parts), str.Replace(" ", "_")))
        End Function
        Public Function GetEnumStringValue(int As Short) As String Implements IMapBuilder.GetEnumStringValue
            Return GetPropertyName(int).Replace("_", " ")
        End Function
        Public Function GetIntvalue(obj As Object) As Short Implements IMapBuilder.GetIntvalue
            Return CShort(obj)
        End Function
        Public Function GetPropertyName(int As Short) As String Implements IMapBuilder.GetPropertyName
            ' None has no property, so part 0 sets nothing.
            If int = Parts.None Then Return ""
            ' Values outside Parts give their digits as the name.
            Return CType(int, Parts).ToString
        End Function
        Public Function GetnewMapItem() As IMapItem Implements IMapBuilder.GetnewMapItem
            Return New Item
        End Function
        Public Function GetNewMapHolder(mi As IMapItem) As Object Implements IMapBuilder.GetNewMapHolder
            Return New MapItemHolder(mi)
        End Function
        Public Function GetNewMapHolder(generalpartName As String) As Object Implements IMapBuilder.GetNewMapHolder
            Return New MapItemHolder(generalpartName)
        End Function
    End Class

    ''' <summary>
    ''' parent is the parent row's PrimaryKey and ItemIndex equals MessageStart; len defaults to -1,
    ''' which leaves MessageLen at -1 for parts whose length a test doesn't fix.
    ''' </summary>
    Private Shared Function Part(key As Integer, parent As Integer, name As Parts, start As Short, Optional len As Short = -1) As Item
        Return New Item With {.PrimaryKey = key, .MapParent_ID = parent, .GeneralPartName = name.ToString,
            .PartName = name, .MessageStart = start, .ItemIndex = start, .MessageLen = len}
    End Function

    ''' <summary>
    ''' Sets the shared builder before LoadmapItems, which creates holders through it; the first
    ''' returned holder is the parent, read later as maps(0).
    ''' </summary>
    Private Shared Function Load(ParamArray rows As Item()) As List(Of MapItemHolder)
        MapItemHolder.Builder = New Builder
        Dim s As New Store
        s.Rows.AddRange(rows)
        Return Decoder.LoadmapItems(s, Nothing)
    End Function

    <Fact>
    Public Sub DecodesADelimitedLineByItsStoredMap()
        ' Stored flat, children first and out of order, as the map store may hand them over.
        Dim maps = Load(
            Part(12, 10, Parts.Amount, 2),
            Part(11, 10, Parts.MachineId, 1),
            New Item With {.PrimaryKey = 10, .GeneralPartName = "Ticket line", .DelimitedFixed = MSGStructure.Delimited, .Delimiter = Delimiters.Comma, .Expectedlength = 4},
            Part(13, 10, Parts.NotifyChars, 0))

        ' Four comma fields match Expectedlength 4; the fourth, "x", has no part at index 3 and is
        ' dropped, while fields 0 to 2 go to NotifyChars, MachineId and Amount.
        Dim t = Decoder.Decodelist(Of Ticket)(maps, "TKO,0208,12.50,x", GetType(Parts)).Single

        Assert.False(t.IsUnaccepdableLength)
        Assert.Equal("TKO", t.NotifyChars)
        Assert.Equal("0208", t.MachineId)
        Assert.Equal("12.50", t.Amount)
    End Sub

    <Fact>
    Public Sub FixedMapCutsTrailerFromTheEndThenTrimsAndFills()
        ' "TKO" at the front, a 4-character machine number at the end, the amount between them.
        Dim maps = Load(
            New Item With {.PrimaryKey = 1, .GeneralPartName = "Fixed", .DelimitedFixed = MSGStructure.Fixed},
            Part(2, 1, Parts.NotifyChars, 0, 3),
            New Item With {.PrimaryKey = 3, .MapParent_ID = 1, .PartName = Parts.MachineId, .MessageStart = -4, .MessageLen = 4, .ItemIndex = 9,
                           .Orientation = Orientation.Endorientated, .TrimStartChar = TrimCharacters.Zero, .FillStartChars = "#"},
            Part(4, 1, Parts.Amount, 3))

        Dim t = Decoder.Decodelist(Of Ticket)(maps, "TKO12.500208", GetType(Parts)).Single

        Assert.Equal("TKO", t.NotifyChars)
        Assert.Equal("#208", t.MachineId)
        Assert.Equal("12.50", t.Amount)
    End Sub

    <Fact>
    Public Sub FixedMessageShorterThanItsTrailerGivesALengthErrorNotAnException()
        ' The machine number is the last 4 characters; "TK1" is shorter than that.
        Dim maps = Load(
            New Item With {.PrimaryKey = 1, .GeneralPartName = "Fixed", .DelimitedFixed = MSGStructure.Fixed},
            New Item With {.PrimaryKey = 3, .MapParent_ID = 1, .PartName = Parts.MachineId, .MessageStart = -4, .MessageLen = 4, .ItemIndex = 9,
                           .Orientation = Orientation.Endorientated})

        ' "TK1" has 3 characters, fewer than the 4 the end-oriented part needs.
        Dim t = Decoder.Decodelist(Of Ticket)(maps, "TK1", GetType(Parts)).Single

        ' The part is skipped, leaving the property Nothing, and the call still returns one
        ' Ticket.
        Assert.Null(t.MachineId)
        ' The error is read from the parent holder, not from the Ticket.
        Assert.Contains("message length error", maps(0).GetError(""))
    End Sub

    <Fact>
    Public Sub WrongPartCountMarksTheTicketAndTheMapAndSetsNoParts()
        Dim maps = Load(
            New Item With {.PrimaryKey = 10, .GeneralPartName = "Ticket line", .DelimitedFixed = MSGStructure.Delimited, .Delimiter = Delimiters.Comma, .Expectedlength = 3},
            Part(11, 10, Parts.NotifyChars, 0))

        ' "TKO,0208" has 2 fields against Expectedlength 3, so the Ticket is flagged and the
        ' parent holder records the error.
        Dim t = Decoder.Decodelist(Of Ticket)(maps, "TKO,0208", GetType(Parts)).Single

        Assert.True(t.IsUnaccepdableLength)
        ' Even field 0, which exists, is not copied once the count is wrong.
        Assert.Null(t.NotifyChars)
        Assert.Contains("Unnaceptable length", maps(0).GetError(""))
    End Sub

End Class
