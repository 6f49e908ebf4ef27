' Shows grouped rows from a multi-session report maker, which is built from a session id and an
' update time, and a second grid of member data for whichever row has focus. On load, grid columns
' are built, any saved layout is restored, and then the data is bound. The window title takes the
' maker's lower header. Toolbar items save or reset the grid layout, build a previewed report from
' the grid's current columns, and open an edit dialog fed with totals of the shown rows.
Imports LorbeZo
Imports LorbeZo.ReportObjects
Imports DAL.OBJ
Imports DAL.Serv
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class frmMultiSessionMachineHistory

    ''' <summary>
    ''' Created once in the constructor and shared by every handler; it supplies both grids' data,
    ''' the title text and the previewed report.
    ''' </summary>
    Private _rptMaker As LorbeZo.Reportmakers.MachineDataOnly.MultiSessionReportMaker

    Sub New(longsessionid As Long, updateTime As DateTime)
        InitializeComponent()
        _rptMaker = New Reportmakers.MachineDataOnly.MultiSessionReportMaker(longsessionid, updateTime)
    End Sub

    ''' <summary>
    ''' Only the two amount columns are tinted: tickets-out cells pale red and ticketed-funds-in
    ''' cells pale green, when the row's value is above zero. Zero or negative values keep the
    ''' default colour, and rows that are not WGD are skipped.
    ''' </summary>
    Private Sub gvGroupData_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles gvGroupData.CustomDrawCell

        Dim rowData As WGD = TryCast(gvGroupData.GetRow(e.RowHandle), WGD)
        If rowData Is Nothing Then Exit Sub
        If e.Column.FieldName = ReportObjects.WGD.EProp.TicketsOutDec Then
            If rowData.TicketsOut > 0 Then
                e.Appearance.BackColor = Color.FromArgb(255, 200, 200)
                Exit Sub
            End If
        ElseIf e.Column.FieldName = ReportObjects.WGD.EProp.TicketedFundsInDec Then
            If rowData.TicketedFundsIn > 0 Then
                e.Appearance.BackColor = Color.FromArgb(200, 255, 200)
                Exit Sub
            End If
        End If

    End Sub

    Private Sub gvGroupData_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvGroupData.FocusedRowChanged

        Dim gv As GridView = CType(sender, GridView)
        Dim rowData As ReportObjects.WGD = gv.GetRow(gv.FocusedRowHandle)
        If rowData Is Nothing Then Exit Sub
        ' The member grid is reloaded for the focused row's session each time focus moves, with
        ' Nothing passed as the second argument.
        MemberDataDirectBindingSource.DataSource = _rptMaker.GetMemberdata(rowData.Session_ID, Nothing)
        gvMemberData.RefreshData()

    End Sub


    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Sub SetDatasource()
        WatchGroupDataBindingSource.DataSource = _rptMaker.Getdatasource1
        ' Groups are expanded after binding so that grouping restored from a saved layout shows
        ' every row.
        gvGroupData.ExpandAllGroups()
    End Sub

    Private Sub BarSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSaveLayout.ItemClick
        GridTools.GridLayoutSaver.SaveLayout(gvGroupData, Me, "")
    End Sub

    Private Sub BarResetLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarResetLayout.ItemClick
        ' Deleting the saved layout and then rebuilding the default columns returns the grid to
        ' its default look without reloading data.
        GridTools.GridLayoutSaver.DeleteLayout(gvGroupData, Me, "")
        Dim bc As New NewColumnBuilder.DefaultColumnBuilder(gvGroupData, gcGroupData)
        bc.Buildgridcolumns(Me)
    End Sub


    ''' <summary>
    ''' Order matters: columns must exist before the restored layout can apply to them, and data is
    ''' bound last.
    ''' </summary>
    Private Sub frmMachineHistoryClean_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim bc As New NewColumnBuilder.DefaultColumnBuilder(gvGroupData, gcGroupData)
        bc.Buildgridcolumns(Me)
        GridTools.GridLayoutSaver.RestoreLayout(gvGroupData, Me)
        SetDatasource()
        Me.Text = "Multi Session Machine History " & _rptMaker.GetLowerHeader
        Me.ControlBox = False


    End Sub

    Private Sub barViewreport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewreport.ItemClick

        If _rptMaker IsNot Nothing Then

            ' Report columns are taken from the grid view as it is now, so the report follows the
            ' user's current column layout.
            Dim columns As Dictionary(Of String, ERIColumn) = New GridTools.ReportcolumnBuilder(gvGroupData).BuildReportColumns2
            _rptMaker.SetColumns(columns.Values.ToList)
            _rptMaker.BuildReport()
            Using rptPreviewer As New frmReportPreview(_rptMaker)
                rptPreviewer.ShowDialog()
            End Using
        End If

    End Sub

    Private Sub BartestAml_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BartestAml.ItemClick

        Dim sessionTotWGD As CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.TotalsWGDAmlSesstion =
            New CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.TotalsWGDAmlSesstion
        ' Proceeds only when the bound data is a List(Of WGD); otherwise the click does nothing.
        Dim wgdList = TryCast(WatchGroupDataBindingSource.DataSource, List(Of WGD))
        If wgdList IsNot Nothing Then
            sessionTotWGD.AddFromlst(wgdList)

            Dim egmid = sessionTotWGD.LastEGM_ID
            ' A LastEGM_ID of 0 stops here, so no machine is looked up and no dialog opens.
            If egmid = 0 Then
                Exit Sub
            End If
            Dim egmItem As EGM = EGMSv.Inst.GetwithParent(Of EGM)(CInt(egmid))
            Using amlForm As New frmAmlSettingEdit2(sessionTotWGD, egmItem)
                amlForm.ShowDialog()
            End Using

        End If

    End Sub

End Class
