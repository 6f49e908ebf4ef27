' Edits a tree of mapping items in a WinForms control and shows the selected item's properties in
' a data layout. Loadme sets everything up: it records the service, unhooks any earlier
' context-menu handler, clears the tree, builds a new tree builder and menu handler over the same
' tree, creates the lookup and spin editors, and then loads the items. Selecting a node binds its
' holder to MapItemBindingSource, and getMapItem reads that holder back for moves and structure
' edits. Which layout fields are visible depends on the parent item's structure type and on two
' check boxes. The decode methods run text through the decoder together with the builder's map
' list.
Option Strict Off
Imports MsgDecoding
Imports MsgDecoding.Decoder
Imports DecodeSettings
Imports CR
Imports CR.Logging
Imports System.IO

Public Class DbMappControl

    ''' <summary>
    ''' Shared, so it is one flag for every instance: a Loadme on any control clears it, and a
    ''' DelimitedFixed edit on any control sets it.
    ''' </summary>
    Private Shared CheckForSave As Boolean


    ''' <summary>
    ''' Replaced on each Loadme. TVB, MapList, Decodelist and the context-menu handler all read the
    ''' current builder.
    ''' </summary>
    Private _TvBuilder As MappingFromDB.MappingTVBuilder
    Private _decoder As IDecoder
    Private _isFilesource As Boolean
    Private MIserv As IServ
    Public ReadOnly Property TVB As MappingFromDB.MappingTVBuilder
        Get
            Return _TvBuilder
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing until Loadme has created a builder.
    ''' </summary>
    Public ReadOnly Property MapList As List(Of MapItemHolder)
        Get
            If _TvBuilder IsNot Nothing Then
                Return _TvBuilder.MapList
            End If

            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Dereferences _TvBuilder without a check, so Loadme must run first.
    ''' </summary>
    Public Function Decodelist(Of t As {IUnnaceptable, New})(str As String, stype As Object) As System.Collections.Generic.List(Of t)
        Return Decoder.Decodelist(Of t)(Me._TvBuilder.MapList, str, stype)
    End Function
    Public Sub RefreshDecoder()
        If _decoder IsNot Nothing Then
            _decoder.Refresh()
        End If
    End Sub

    Dim _isLoaded As Boolean
''' <summary>
''' Order matters here. Detaching the old handler sets its WithEvents fields to Nothing, which
''' unhooks its menu and tree events. Without that, a reload would leave two handlers acting on
''' every click.
''' </summary>
Public Sub Loadme(serv As IServ, conserv As IConnectionServ, enumntype As Type, Con As Object, Optional lst As List(Of MapItemHolder) = Nothing)
    MIserv = serv
    _isFilesource = False
    CheckForSave = False

    If _CmHandler IsNot Nothing Then _CmHandler.Detach()
    tvMapp.Nodes.Clear()
    _TvBuilder = New MappingFromDB.MappingTVBuilder(tvMapp, Me, serv)
    _CmHandler = New CmHandler(tvMapp, ContextMenuStrip1, _TvBuilder, Me)
    Dim B As editbuilder
    B = New editbuilder(conserv, enumntype)
    B.SetService(serv)

    ' The editbuilder below supplies the lookup lists for Connection_Parent and PartNameString
    ' while the editors are generated.
    B.BuildEnumLookupandSpins(Of MapItemHolder)(LayoutControlGroup2)

    _TvBuilder.LoadmapItems(Con, lst)
    _isLoaded = True
End Sub

    ''' <summary>
    ''' Changes where the base editor builder gets its lookup lists, using the connection service
    ''' and the enum type passed to Loadme.
    ''' </summary>
    Private Class editbuilder
        Inherits CRD.EditorBuilder

        Private serv As IConnectionServ
        Private senumtype As Type

        Public Sub New(serv As IConnectionServ, senumtype As Type)
            MyBase.New()
            Me.serv = serv
            Me.senumtype = senumtype
        End Sub


        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode
        End Function
        ''' <summary>
        ''' Connection_Parent lists the service's connections by their name property. PartNameString
        ''' lists the values of senumtype and uses the spaced string as both display and value, so
        ''' the bound property stores that text. Any other property returns Nothing.
        ''' </summary>
        Protected Overrides Function GetLookUpEditList(Of t As CR.IGetAllerByName)(sproperty As String, ph As CR.PropertyHelper(Of t)) As CRD.EditorBuilder.ListData
            If sproperty = "Connection_Parent" Then
                Return New ListData With {
                 .DisplayMember = serv.ConnectionNameProperty,
                .Lst = serv.GetConnections(False)}

            ElseIf sproperty = "PartNameString" Then
                Return New ListData With {
                     .DisplayMember = EnumWrapper.prop.SpacedString,
                     .Lst = EnumWrapper.CreateListFromEnum(senumtype),
                    .ValueMember = EnumWrapper.prop.SpacedString}
            End If
            Return Nothing
        End Function

        Protected Overrides Function GetList(service As IGetAllerByName, iname As INameObject, sproperty As String) As IList
            Return MyBase.GetList(service, iname, sproperty)
        End Function

      
    End Class
    Private Class EB
        Inherits CRD.EditorBuilder

        Public Sub New()

        End Sub
    End Class

    ''' <summary>
    ''' Clears the file-source flag, refreshes the decoder and expands every tree node.
    ''' </summary>
    Public Sub LoadMapitems(nmcon As Object)
        _isFilesource = False
        _decoder.Refresh()
        tvMapp.ExpandAll()
    End Sub
    Public ReadOnly Property isFileSource As Boolean
        Get
            Return _isFilesource
        End Get
    End Property

    Public Sub DeleteExisting(nmcon As Object)
        MIserv.DeletefromConnection(nmcon)
    End Sub

    ''' <summary>
    ''' Moves the holder currently bound to the editor by +1, and DecrementByOne moves it by -1.
    ''' Both do nothing when no holder is bound.
    ''' </summary>
    Public Sub IncrementByOne()
        Dim mi As MapItemHolder = getMapItem()
        If mi IsNot Nothing Then
            mi.Move(1)
        End If
    End Sub

    Public Sub DecrementByOne()
        Dim mi As MapItemHolder = getMapItem()
        If mi IsNot Nothing Then
            mi.Move(-1)
        End If
    End Sub

    ''' <summary>
    ''' Each member's numeric value is used as an index into ContextMenuStrip1.Items (Add_Item 0
    ''' through BreakdownMessage_By_Item 4), so this order must match the menu's item order.
    ''' Underscores in a name become spaces in the item text.
    ''' </summary>
    Private Enum CMAction
        Add_Item
        Delete
        Copy
        Paste
        BreakdownMessage_By_Item
    End Enum

    Private _CmHandler As CmHandler

    Private Class CmHandler
        ''' <summary>
        ''' Result of the last mouse-down hit test. Every menu action uses it as its target node.
        ''' </summary>
        Dim hti As TreeViewHitTestInfo
        WithEvents _cm As ContextMenuStrip
        WithEvents tvMapp As TreeView
        Dim pt As Point
        Private _tvBuilder As MappingFromDB.MappingTVBuilder
        ''' <summary>
        ''' Source node kept by Copy until the next Copy. While it is set, the menu also opens over
        ''' empty space so Paste can be reached.
        ''' </summary>
        Dim CopyNode As TreeNode

        Private _parent As DbMappControl


        ''' <summary>
        ''' Casts the action to its ordinal, so the menu needs at least as many items as CMAction
        ''' has members, or this indexing throws.
        ''' </summary>
        Private Function GetItem(cma As CMAction) As ToolStripItem
            Return _cm.Items(CInt(cma))
        End Function
        ''' <summary>
        ''' Tags each menu item with its action so that ItemClicked can recover the action from
        ''' e.ClickedItem.Tag.
        ''' </summary>
        Public Sub New(tv As TreeView, cm As ContextMenuStrip, tvBuilder As MappingFromDB.MappingTVBuilder, parent As DbMappControl)
            Me.tvMapp = tv
            Me._cm = cm
            _tvBuilder = tvBuilder
            Dim W

            For Each W In [Enum].GetValues(GetType(CMAction))
                Dim cma As CMAction = W
                GetItem(cma).Tag = cma
            Next
            _parent = parent
        End Sub

        ''' <summary>
        ''' Setting the WithEvents fields to Nothing removes this handler's subscriptions to the
        ''' menu and tree events.
        ''' </summary>
        Public Sub Detach()
            _cm = Nothing
            tvMapp = Nothing
        End Sub


        ''' <summary>
        ''' Mouse-down fires before the context menu opens, so the node under the pointer is known
        ''' by the time Opening and ItemClicked run.
        ''' </summary>
        Private Sub tvMapp_MouseDown(sender As Object, e As MouseEventArgs) Handles tvMapp.MouseDown
            pt = e.Location
            hti = tvMapp.HitTest(pt)

        End Sub

        Private Function hasHitnode() As Boolean
            If hti Is Nothing Then Return False
            If hti.Node Is Nothing Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Refreshes all item texts, then cancels the menu only when nothing has been copied and no
        ''' node is under the pointer.
        ''' </summary>
        Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _cm.Opening
            Dim cm As ContextMenuStrip
            cm = sender

            setvisible()

            SetAllItemText()


            If CopyNode Is Nothing Then
                If Not hasHitnode() Then
                    e.Cancel = True
                End If
            End If


        End Sub
        Private Sub setvisible()


        End Sub

        Private Sub SetAllItemText()
            Dim W
            For Each W In [Enum].GetValues(GetType(CMAction))
                Dim ac As CMAction = W
                setitemtext(ac)
            Next

        End Sub

        Private Sub setitemtext(cma As CMAction)
            Dim tsm As ToolStripItem = GetItem(cma)
            ' For example, Add_Item becomes "Add Item". With a hit node whose text is "Header",
            ' Delete becomes "Delete Header". Without a hit node the text is only the base text.
            tsm.Text = cma.ToString.Replace("_", " ")
            If hasHitnode() = False Then Exit Sub
            Select Case cma
                Case CMAction.Delete, CMAction.Copy
                    tsm.Text &= " " & hti.Node.Text
                Case CMAction.Paste
                    If CopyNode IsNot Nothing Then
                        tsm.Text &= " " & CopyNode.Text
                    End If
            End Select

        End Sub

        Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles _cm.ItemClicked
            Dim cm As ContextMenuStrip
            cm = sender
            ' Stores the target node on the menu itself.
            _cm.Tag = hti.Node

            Dim cma As CMAction = e.ClickedItem.Tag

            Select Case cma

                ' Remembers the hit node as the source for a later Paste.
                Case CMAction.Copy
                    If Not hasHitnode() Then Return
                    setitemtext(CMAction.Paste)
                    CopyNode = hti.Node

                Case CMAction.Paste
                    Dim s As String = ""
                    ' PasteAdd reports a problem through s by reference. An empty string means
                    ' success, and any other text is shown in a message box.
                    _tvBuilder.PasteAdd(CopyNode, hti.Node, s)
                    If s = "" Then Return
                    MsgBox(s)
                    Return

                Case CMAction.Delete
                    If hasHitnode() = False Then Return
                    _tvBuilder.DeleteNode(hti.Node)

                ' Adds a new node under the hit node. BreakdownMessage_By_Item has no branch here,
                ' so clicking it does nothing in this handler.
                Case CMAction.Add_Item
                    If hasHitnode() = False Then Return
                    _tvBuilder.AddNode(hti.Node, Nothing)

            End Select

        End Sub

        Public Overridable ReadOnly Property MapList As List(Of MapItemHolder)
            Get
                Return _tvBuilder.MapList
            End Get
        End Property
    End Class

   
    ''' <summary>
    ''' Points the decoder at the given logger, decodes the file one line at a time, and keeps only
    ''' results that are not Nothing. An empty file yields an empty list. The Finally block closes
    ''' the reader even when a decode throws.
    ''' </summary>
    Public Function DeocodeFile(Of t)(spath As String, logger As ALog) As List(Of t)
        _decoder.Logger = logger

        Dim sr As New StreamReader(spath)
        Dim line As String
        Dim lstt As New List(Of t)
        Try
            While Not sr.EndOfStream

                line = sr.ReadLine
                Dim decoded As t = _decoder.Decode(Of t)(line)
                If decoded IsNot Nothing Then lstt.Add(decoded)

            End While
        Finally
            sr.Close()
        End Try
        Return lstt

    End Function
   
    ''' <summary>
    ''' Binds the node's holder to the editor and updates field visibility from the holder's parent
    ''' structure. A MapNode without a holder leaves the editor unchanged.
    ''' </summary>
    Private Sub tvMapp_AfterSelect(sender As Object, e As TreeViewEventArgs) _
        Handles tvMapp.AfterSelect
        Dim mn As MapNode
        mn = e.Node

        If mn.MH IsNot Nothing Then
            MapItemBindingSource.DataSource = mn.MH
            If mn.MH.HolderParent Is Nothing Then
                SetVisbleByParentType(mn.MH)
            Else
                SetVisbleByParentType(mn.MH)
            End If

            DataLayoutControl1.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Marks the shared save flag. A cleared lookup gives DBNull, which is skipped. Otherwise the
    ''' value is stored as an integer on the bound item and the field visibility is recomputed.
    ''' </summary>
    Private Sub DelimitedFixedLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles DelimitedFixedLookUpEdit.EditValueChanged
        CheckForSave = True
        Dim editValue As Object = DelimitedFixedLookUpEdit.EditValue
        Dim mi As MapItemHolder
        mi = getMapItem()

        If editValue IsNot System.DBNull.Value Then
            If mi IsNot Nothing Then
                mi.DelimitedFixed = CInt(DelimitedFixedLookUpEdit.EditValue)
                SetVisbleByParentType(getMapItem)
            End If
        End If

    End Sub


    Private Sub SetVisbleByParentType(mi As MapItemHolder)

        ' Visibility follows the parent's DelimitedFixed, not the item's own. An item with no
        ' parent uses NoStructure.
        Dim par As MSGStructure = MSGStructure.NoStructure
        If mi.HolderParent IsNot Nothing Then par = mi.HolderParent.m.DelimitedFixed

        ' Delimited hides start, length and read-to-end. Fixed shows start as a character position
        ' and hides length when ReadToEnd is set. Token shows start as an index and hides the
        ' others. In every branch the expected-length field follows FailOnWrongLength. NoStructure
        ' matches no case, so the visibility left by the previous selection stays as it was.
        Select Case par

            Case MSGStructure.Delimited

                ItemForMessageStart.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForMessageLen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForReadToEnd.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

                If mi.FailOnWrongLength Then
                    ItemForExpectedlength.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Else
                    ItemForExpectedlength.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                End If
                ItemForOrientation.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

            Case MSGStructure.Fixed
                ItemForMessageStart.Text = "Item position in Characters"
                ItemForMessageStart.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForReadToEnd.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

                If mi.ReadToEnd Then
                    ItemForMessageLen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                Else
                    ItemForMessageLen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                End If

              
                If mi.FailOnWrongLength Then
                    ItemForExpectedlength.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Else
                    ItemForExpectedlength.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                End If

                ItemForOrientation.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always


            Case MSGStructure.Token
                ItemForMessageStart.Text = "Item Position Index"
                ItemForMessageStart.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForReadToEnd.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForOrientation.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForMessageLen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForMessageLen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
              
                If mi.FailOnWrongLength Then
                    ItemForExpectedlength.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Else
                    ItemForExpectedlength.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Returns Nothing when nothing is bound or when the bound object is not a MapItemHolder.
    ''' </summary>
    Private Function getMapItem() As MapItemHolder
        Return TryCast(MapItemBindingSource.DataSource, MapItemHolder)
    End Function

    ''' <summary>
    ''' Applies the same length rule as the Fixed branch as soon as the box changes, without waiting
    ''' for the item to be reselected.
    ''' </summary>
    Private Sub ReadToEndCheckEdit_CheckStateChanged(sender As Object, e As EventArgs) Handles ReadToEndCheckEdit.EditValueChanged
        If ReadToEndCheckEdit.Checked Then
            ItemForMessageLen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Else
            ItemForMessageLen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If
    End Sub

    ''' <summary>
    ''' Shows the expected-length field only while the box is checked, matching the rule used in
    ''' SetVisbleByParentType.
    ''' </summary>
    Private Sub FailOnWrongLengthCheckEdit_CheckedChanged(sender As Object, e As EventArgs) Handles FailOnWrongLengthCheckEdit.CheckedChanged
        If FailOnWrongLengthCheckEdit.Checked = False Then
            ItemForExpectedlength.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Else
            ItemForExpectedlength.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If


    End Sub

    Private Sub NMPartNameLookupEdit_EditValueChanged(sender As Object, e As EventArgs)

    End Sub
End Class
