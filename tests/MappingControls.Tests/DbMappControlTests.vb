''' <summary>
''' Checks that DbMappControl turns the flat rows of a map store into its tree, fills its editors'
''' lookups and decodes a line by the loaded map. It also checks that deleting a part and then
''' saving twice deletes the stored row only once. Store serves as both the map store and the
''' connection store. Builder turns part numbers into Parts names, which are also Ticket's property
''' names, so each decoded field lands on the property of the same name. Each test sets the shared
''' MapItemHolder.Builder before Loadme, and reads TVB, decodes or deletes nodes only after Loadme.
''' </summary>
Public Class DbMappControlTests

    ''' <summary>
    ''' Part numbers stored in Item.PartName; each name other than None is also a Ticket property
    ''' name, which is how Builder.GetPropertyName links a part to the property that receives it.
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
        ''' Stays False in this file because the decoded line has as many fields as the parent's
        ''' Expectedlength.
        ''' </summary>
        Public Property IsUnaccepdableLength As Boolean Implements IUnnaceptable.IsUnaccepdableLength
    End Class

    ''' <summary>A stored map row.</summary>
    Public Class Item
        Implements IMapItem
        Public Event PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Implements IMapItem.PropertyChanged
        ''' <summary>
        ''' Public counter rather than a mock: the second test asserts it is exactly 1 after two
        ''' saves.
        ''' </summary>
        Public Deletes As Integer
        Public Sub Delete() Implements IMapItem.Delete
            Deletes += 1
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
        ''' <summary>
        ''' MemberwiseClone copies fields shallowly: the clone shares the same Connection_Parent,
        ''' Tag and PrimaryKey objects, while Deletes is copied as a number and then counts
        ''' separately.
        ''' </summary>
        Public Function GetNewClone() As IMapItem Implements IMapItem.GetNewClone
            Return DirectCast(MemberwiseClone(), IMapItem)
        End Function
        Public ReadOnly Property [Error] As String = "" Implements IMapItem.Error
        Public Property Delimiter As Delimiters = Delimiters.NOTSET Implements IMapItem.Delimiter
        Public Property DelimitedFixed As MSGStructure Implements IMapItem.DelimitedFixed
        ''' <summary>
        ''' -1 stays for every row built by Part, which sets neither Expectedlength nor MessageLen.
        ''' </summary>
        Public Property Expectedlength As Short = -1 Implements IMapItem.Expectedlength
        Public Property GeneralPartName As String Implements IMapItem.GeneralPartName
        Public Property MessageLen As Short = -1 Implements IMapItem.MessageLen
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

    ''' <summary>The map store and the connection store of the mapping screen.</summary>
    Private Class Store
        Implements IServ, IConnectionServ
        ''' <summary>
        ''' Rows are kept in the order added; the tests add children before and after their parent
        ''' and still expect all of them under it.
        ''' </summary>
        Public Rows As New List(Of Item)
        Public Connections As New List(Of String) From {"Ticket printer"}
        Public Sub DeletefromConnection(nmcon As Object) Implements IServ.DeletefromConnection
        End Sub
        Public Function GetMapItems(Optional con As Object = Nothing) As IList Implements IServ.GetMapItems
            ' With con Nothing every row is returned; otherwise Is compares references, so only
            ' rows holding that very object as Connection_Parent match, not an equal copy.
            Return Rows.Where(Function(r) con Is Nothing OrElse r.Connection_Parent Is con).ToList
        End Function
        Public Function HasCreationTime() As Boolean Implements IServ.HasCreationTime
            Return False
        End Function
        Public ReadOnly Property ConnectionNameProperty As Object Implements IConnectionServ.ConnectionNameProperty
            Get
                Return "Length"
            End Get
        End Property
        Public Function GetConnections(Optional bincludefiles As Boolean = False) As IList Implements IConnectionServ.GetConnections
            Return Connections
        End Function
    End Class

    ''' <summary>The program's side: part numbers are values of Parts, named as the Ticket properties.</summary>
    Private Class Builder
        Implements IMapBuilder
        Public Function setInt16Value(str As String) As Short Implements IMapBuilder.setInt16Value
            ' Spaces become underscores before Enum.Parse, which is case-sensitive here and throws
            ' ArgumentException for a name Parts lacks; "Amount" gives 3.
            Return CShort([Enum].Parse(GetType(Parts), str.Replace(" ", "_")))
        End Function
        Public Function GetEnumStringValue(int As Short) As String Implements IMapBuilder.GetEnumStringValue
            ' Inverse of setInt16Value: underscores turn back into spaces, and None gives an empty
            ' string.
            Return GetPropertyName(int).Replace("_", " ")
        End Function
        Public Function GetIntvalue(obj As Object) As Short Implements IMapBuilder.GetIntvalue
            Return CShort(obj)
        End Function
        Public Function GetPropertyName(int As Short) As String Implements IMapBuilder.GetPropertyName
            ' None maps to no property, so a part numbered 0 sets nothing on the Ticket.
            If int = Parts.None Then Return ""
            ' A number outside Parts is not an error: Enum.ToString gives its digits, e.g. 7 gives
            ' "7".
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
    ''' Every part is a child of key 10, the parent row both tests add, and its ItemIndex equals
    ''' MessageStart; Part(12, Parts.Amount, 2) is the third comma field, index 2, and fills
    ''' Ticket.Amount.
    ''' </summary>
    Private Shared Function Part(key As Integer, name As Parts, start As Short) As Item
        Return New Item With {.PrimaryKey = key, .MapParent_ID = 10, .GeneralPartName = name.ToString,
            .PartName = name, .MessageStart = start, .ItemIndex = start}
    End Function

    <Fact>
    Public Sub LoadsTheStoredMapIntoTheTreeAndDecodesALine()
        ' The builder is shared state read while Loadme builds holders, so it must be set first;
        ' each test sets its own so neither depends on run order.
        MapItemHolder.Builder = New Builder
        Dim s As New Store
        ' Amount comes before its parent and NotifyChars last, yet the assertions below expect one
        ' top node holding all three parts.
        s.Rows.AddRange({
            Part(12, Parts.Amount, 2),
            New Item With {.PrimaryKey = 10, .GeneralPartName = "Ticket line", .DelimitedFixed = MSGStructure.Delimited, .Delimiter = Delimiters.Comma, .Expectedlength = 3},
            Part(11, Parts.MachineId, 1),
            Part(13, Parts.NotifyChars, 0)})

        Using ctl As New MappingControls.DbMappControl
            ' The same Store is passed as both the map store and the connection store.
            ctl.Loadme(s, s, GetType(Parts), Nothing)

            ' Single also asserts that no child became a top-level entry.
            Dim top = ctl.TVB.MapList.Single
            Assert.Equal("Ticket line", top.GeneralPartName)
            Assert.Equal(3, top.MapItem_List.Count)

            ' The editors' lookups: the connections from the connection store, the enums' values.
            Dim conLookup = DirectCast(ctl.Controls.Find("NMConnectionParentLookUpEdit", True).Single, DevExpress.XtraEditors.LookUpEdit)
            ' Compared element by element, so the lookup must list the store's connections in
            ' their order.
            Assert.Equal(s.Connections, DirectCast(conLookup.Properties.DataSource, System.Windows.Forms.BindingSource).List.Cast(Of String))
            Dim delimLookup = DirectCast(ctl.Controls.Find("DelimiterLookupEdit", True).Single, DevExpress.XtraEditors.LookUpEdit)
            ' One lookup entry per Delimiters value, counted through the BindingSource.
            Assert.Equal([Enum].GetValues(GetType(Delimiters)).Length, DirectCast(delimLookup.Properties.DataSource, System.Windows.Forms.BindingSource).Count)

            ' Split on commas, "TKO,0208,12.50" gives three fields, equal to Expectedlength 3, so
            ' the length flag stays False; field 0 goes to NotifyChars, 1 to MachineId and 2 to
            ' Amount, by MessageStart.
            Dim t = ctl.Decodelist(Of Ticket)("TKO,0208,12.50", GetType(Parts)).Single
            Assert.False(t.IsUnaccepdableLength)
            Assert.Equal("TKO", t.NotifyChars)
            Assert.Equal("0208", t.MachineId)
            Assert.Equal("12.50", t.Amount)
        End Using
    End Sub

    <Fact>
    Public Sub ADeletedPartIsDeletedOnceWhenTheMapIsSavedTwice()
        MapItemHolder.Builder = New Builder
        Dim s As New Store
        ' Kept so its Deletes counter can be read after the control is disposed; the store holds
        ' this same instance.
        Dim amount = Part(12, Parts.Amount, 2)
        s.Rows.AddRange({
            New Item With {.PrimaryKey = 10, .GeneralPartName = "Ticket line", .DelimitedFixed = MSGStructure.Delimited, .Delimiter = Delimiters.Comma},
            amount})

        Using ctl As New MappingControls.DbMappControl
            ctl.Loadme(s, s, GetType(Parts), Nothing)
            ' Found by name through all nested controls; Nodes(0) is the parent, and its only
            ' child is the Amount part.
            Dim tv = DirectCast(ctl.Controls.Find("tvMapp", True).Single, System.Windows.Forms.TreeView)
            ctl.TVB.DeleteNode(DirectCast(tv.Nodes(0).Nodes(0), MappingControls.MapNode))
            ' Two saves in a row: the second must not send the delete to the row again.
            ctl.TVB.SaveAll()
            ctl.TVB.SaveAll()
        End Using

        ' Checked after End Using, so a delete done while the control is disposed would also be
        ' counted.
        Assert.Equal(1, amount.Deletes)
    End Sub

End Class
