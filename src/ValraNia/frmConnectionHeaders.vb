' Shows the headers of one connection in an editable grid and saves each change straight away. The
' constructor loads the connection's headers and points each one at that connection. It also fills
' the site lookup and binds the header list to the grid. The handlers share that bound list
' through AMConHeaderList: add and delete change it and then refresh the grid. Cell edits and site
' clearing work on whichever row has focus.
Imports CRD.GridUtilities
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base

Public Class frmConnectionHeaders
    Private _ct As CRD.GridUtilities.GridViewcontext(Of DAL.OBJ.AMConHeader)
    Private _AMConnection As DAL.OBJ.AMConnection
    Public Sub New(con As DAL.OBJ.AMConnection)
        _AMConnection = con
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Text = "Edit headers for " & con.AMName
        ' Each loaded header gets this connection instance as its parent, the same one that new
        ' rows receive in BarAdd_ItemClick.
        Dim lst = DAL.OBJ.AMConHeader.Srv.Getwithparent(Of DAL.OBJ.AMConHeader)(con)
        For Each item In lst
            item.AMConnection_Parent = con
        Next
        Call New CRD.Redesign.EditForm.Solo.SQLObjectREItemLookUpEditBuilder(RepositoryItemLookUpEdit1).CreateDatasource(Of DAL.OBJ.Site)(DAL.Serv.Sitesv.Inst)
        ' This list is what AMConHeaderList later returns, so it must stay a List(Of AMConHeader)
        ' for add and delete to work.
        AMConHeaderBindingSource.DataSource = lst
        _ct = New CRD.GridUtilities.GridViewcontext(Of DAL.OBJ.AMConHeader)(GridView1)
        _ct.AddButtons(False, BarAdd, False)
        _ct.AddButtons(True, barDelete, False)
        _ct.AddButtons(True, BarClearSite, False)
    End Sub

    Private ReadOnly Property FocusAMConHeader As DAL.OBJ.AMConHeader
        Get
            Return TryCast(GridView1.FocusedRowObject, DAL.OBJ.AMConHeader)
        End Get
    End Property

    Private Sub bardelete1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bardelete1.ItemClick
        Dim hdr = FocusAMConHeader
        If hdr Is Nothing Then Exit Sub
        DAL.OBJ.AMConHeader.Srv.Delete(hdr)
        AMConHeaderList.Remove(hdr)
        GridView1.RefreshData()
    End Sub

    Private Sub GridView1_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles GridView1.CellValueChanged
        Dim hdr = FocusAMConHeader
        If hdr Is Nothing Then Exit Sub
        ' A newly added blank header stays in the list unsaved until an edit makes it valid.
        If Not hdr.IsValid Then Exit Sub
        hdr.SaveMe()
    End Sub

    Private ReadOnly Property AMConHeaderList As List(Of DAL.OBJ.AMConHeader)
        Get
            Return TryCast(AMConHeaderBindingSource.DataSource, List(Of DAL.OBJ.AMConHeader))
        End Get
    End Property

    Private Sub BarAdd_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarAdd.ItemClick
        ' The new header is only added to the list here; it is first saved by
        ' GridView1_CellValueChanged.
        Dim cd As New DAL.OBJ.AMConHeader
        cd.AMConnection_Parent = _AMConnection
        AMConHeaderList.Add(cd)
        GridView1.RefreshData()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim hdr = FocusAMConHeader
        If hdr Is Nothing Then Exit Sub
        ' The caption names the focused header's key and is left as it was when no row has focus.
        barDelete.Caption = "Delete " & hdr.HeaderKey
    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub BarClearSite_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarClearSite.ItemClick
        Dim hdr = FocusAMConHeader
        If hdr Is Nothing Then Exit Sub
        ' Unlike cell edits, this save runs without checking IsValid.
        hdr.Site_Parent = Nothing
        hdr.SaveMe()
    End Sub
End Class
