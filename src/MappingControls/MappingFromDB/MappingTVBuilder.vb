' Manages a TreeView of map nodes, loaded either through a Decoder and a service or from a
' supplied list. Nodes can be added, pasted as clones and removed. Deletion is deferred:
' DeleteNode takes a node out of the tree at once and queues it. SaveAll then saves each remaining
' top-level node, deletes the queued nodes and clears the queue.
Imports DecodeSettings
Imports MsgDecoding

Namespace MappingFromDB
Public Class MappingTVBuilder
    Private WithEvents _tv As TreeView
    Private MIDummyParent As MapNode
    Private _ctl As Control
    Private _serv As IServ
    Private _decoder As New Decoder
    Private _deletelist As New List(Of MapNode)

    Public Sub New(tv As TreeView, ctl As Control, serv As IServ)
        _tv = tv
        _ctl = ctl
        _serv = serv

    End Sub

    ''' <summary>
    ''' Holds only the holders of the top-level nodes. Their children are reachable through those
    ''' holders.
    ''' </summary>
    Public ReadOnly Property MapList() As List(Of MapItemHolder)
        Get
            Dim lst As New List(Of MapItemHolder)
            For Each n As MapNode In _tv.Nodes
                lst.Add(n.MH)
            Next
            Return lst
        End Get
    End Property

    Public Sub AddToplevelNode(Optional con As Object = Nothing)
        _tv.Nodes.Add(New MapNode("New Node", con))
    End Sub
    ''' <summary>
    ''' If no node is given, uses the selected node. If nothing is selected either, adds a new
    ''' top-level node that carries the connection.
    ''' </summary>
    Public Sub AddNode(node As MapNode, Optional con As Object = Nothing)

        If node Is Nothing Then
            node = _tv.SelectedNode
        End If
        If node IsNot Nothing Then
            node.AddNode()
            node.ExpandAll()
        Else
            _tv.Nodes.Add(New MapNode("New Node", con))
        End If



    End Sub

    ''' <summary>
    ''' Inserts a clone, so the copied node stays where it is. When hitnode is Nothing, the clone is
    ''' added at the root.
    ''' </summary>
    Public Sub PasteAdd(node As MapNode, hitnode As MapNode, serr As String)
        Dim mio As IMapItem = node.Tag
        If hitnode Is Nothing Then
            _tv.Nodes.Add(node.CloneMe)
        Else
            hitnode.Nodes.Add(node.CloneMe)
        End If
    End Sub


    ''' <summary>
    ''' When no list is supplied, the items are fetched through the service for the given
    ''' connection.
    ''' </summary>
    Public Sub LoadmapItems(Optional con As Object = Nothing, Optional lst As List(Of MapItemHolder) = Nothing)
        If lst Is Nothing Then lst = decoder.LoadmapItems(_serv, con)
        For Each n As MapItemHolder In lst
            _tv.Nodes.Add(New MapNode(n))
        Next
    End Sub


    Public Sub SaveAll()

        For Each n As MapNode In _tv.Nodes
            n.Save()
        Next
        For Each n As MapNode In _deletelist
            n.Delete()
        Next
        _deletelist.Clear()
    End Sub

    Public Sub Serialise()

    End Sub

    ''' <summary>
    ''' The node is only queued here, and its holder's Delete runs later, in SaveAll.
    ''' </summary>
    Public Sub DeleteNode(Optional node As MapNode = Nothing)
        If node Is Nothing Then
            node = _tv.SelectedNode
        End If
        If node Is Nothing Then Exit Sub
        _deletelist.Add(node)
        If node.Parent Is Nothing Then
            _tv.Nodes.Remove(node)

        Else
            node.Parent.Nodes.Remove(node)
        End If
    End Sub


End Class
End Namespace
