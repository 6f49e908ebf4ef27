' Wraps map item holders in tree nodes so that a TreeView mirrors their hierarchy. Building a node
' from a holder recursively adds one child node for each entry in MapItem_List, then expands it.
' Building a node from a name asks the shared holder builder for a fresh holder instead. The node
' text follows the holder's GeneralPartName through its PropertyChanged event, and saving,
' deleting and cloning are passed on to the wrapped holder.
Imports System.ComponentModel
Imports DecodeSettings
Imports MsgDecoding
Imports CR

Public Interface iMapNodeBuilder
    Function GetnewMapNode() As MapNode
End Interface
Public Class MapNode
    Inherits TreeNode
    Public Shared NB As iMapNodeBuilder
    Public Shared MB As DecodeSettings.IMapBuilder
    Private WithEvents _mi As MapItemHolder
    Public Property MH() As MapItemHolder
        Get
            Return _mi
        End Get
        Set(value As MapItemHolder)
            _mi = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves the holder unset, so MH must be assigned before Save, Delete, AddNode or CloneMe are
    ''' called.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(mi As MapItemHolder)
        MyBase.New()
        _mi = mi
        Me.Text = mi.GeneralPartName
        If mi.MapItem_List IsNot Nothing Then
            For Each item As MapItemHolder In mi.MapItem_List
                Nodes.Add(New MapNode(item))
            Next
            Expand()
        End If
    End Sub
    Public Sub New(generalName As String, Optional con As Object = Nothing)
        MyBase.New(generalName)
        _mi = MapItemHolder.Builder.GetNewMapHolder(generalName)
        _mi.Connection_Parent = con
    End Sub

    ''' <summary>
    ''' Renumbers the child holders 0, 1, 2 and so on in display order, because the counter starts
    ''' at zero by default.
    ''' </summary>
    Public Sub ReindexNodes()
        Dim i As Integer
        For Each N As MapNode In Nodes
            N._mi.ItemIndex = i
            i = i + 1
        Next
    End Sub

    Public Sub Save()
        _mi.Save()
    End Sub

    Public Sub Delete()
        _mi.Delete()
    End Sub

    Public Sub AddNode()

        ' For example, if the top index is 3, the new child gets ItemIndex 4 and MessageStart 4.
        Dim nxtint As Integer = _mi.GetTopIndex + 1
        Dim n As New MapNode("New Node")
        Nodes.Add(n)
        With n.MH
            .ItemIndex = nxtint
            .DelimitedFixed = MSGStructure.NoStructure
            .Delimiter = Delimiters.NotSet
            .FailOnWrongLength = False
            .ReadToEnd = True
            .MessageStart = nxtint
        End With
        ' Registers the new holder with this node's holder, so the child exists in the item list
        ' as well as in the tree.
        _mi.AddHolder(n.MH)


    End Sub

    ''' <summary>
    ''' Keeps the displayed text in step with the holder's name whenever the holder raises
    ''' PropertyChanged.
    ''' </summary>
    Private Sub _mi_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles _mi.PropertyChanged
        Text = _mi.GeneralPartName
    End Sub

    Public Function CloneMe() As MapNode
        Return New MapNode(_mi.cloneme)
    End Function
    ''' <summary>
    ''' Pairs the nodes returned by AddToNode with holders by position. Nodes past the end of
    ''' MapItem_List keep their existing holder and are not recursed into.
    ''' </summary>
    Private Sub AddNodesfromchildren()
        Dim idx As Integer
        Dim nkidnodes = _mi.AddToNode(Of MapNode)(Me)
        For Each n As MapNode In nkidnodes
            If _mi.MapItem_List IsNot Nothing AndAlso idx < _mi.MapItem_List.Count Then
                n.MH = _mi.MapItem_List.Item(idx)
                n.AddNodesfromchildren()
            End If
            idx = idx + 1
        Next

    End Sub

End Class
