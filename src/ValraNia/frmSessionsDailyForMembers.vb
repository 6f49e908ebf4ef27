' Shows one day's member session rows in a grouped grid and opens a modal detail form for the
' focused row. Choosing a date reloads the rows. Days before the last deletion come from a one-day
' window, and other days come from the current data. That choice sets a flag, which decides which
' detail form opens. Each row is linked to its parent EGM through a lookup table, and the grid
' layout can be saved to and restored from an XML file.
Imports DAL.Serv

Public Class frmSessionsDailyForMembers
    ''' <summary>
    ''' EGM lookup keyed by EGM id, reloaded on each data load and used to fill EGM_Parent on the
    ''' rows.
    ''' </summary>
    Private _htegm As Hashtable

    ''' <summary>
    ''' True when the grid holds current data rather than a past window; the detail handlers use it
    ''' to pick between the two dialogs.
    ''' </summary>
    Private _bwastoday As Boolean = True
    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Close()
    End Sub

    ''' <summary>
    ''' Queries the rows for dt, folds each member's rows into that member's first row, links EGMs
    ''' and rebinds the grid.
    ''' </summary>
    Private Sub UpdatdataSource(ByVal dt As Date)
        Dim tt As DAL.OBJ.TempTableData = TempTableDataSv.Inst.GetTT
        ' In demo mode the name column is bound to Initials instead of the member name.
        Dim z = New NMPApp.AmRegistry()
        If z.DemoMode Then
            colMemberName.FieldName = "Initials"
        Else
            colMemberName.FieldName = DAL.OBJ.TempMemSessDirect.Prop.MemberName
        End If
        Dim qryrecs As List(Of LorbeZo.DebugViews.PresMemberSession)
        ' The window starts at the deletion's time of day. Example: a deletion at 06:00 on the
        ' 10th with the 8th picked queries 8th 06:00 to 9th 06:00; the 10th or later uses the
        ' unfiltered query.
        If dt.Date < tt.TimeLastDelete.Date Then

            Dim std As Date = dt.Date + tt.TimeLastDelete.TimeOfDay
            Dim entd As Date = std.AddDays(1)
            qryrecs = TempMemSessDirectSv.Inst.ZGetAllForView(Of LorbeZo.DebugViews.PresMemberSession)(std, entd)
            _bwastoday = False
        Else
            qryrecs = TempMemSessDirectSv.Inst.ZGetAllForView(Of LorbeZo.DebugViews.PresMemberSession)()
            _bwastoday = True
        End If
        _htegm = EGMSv.Inst.ZGetInner
        Dim htmems As Dictionary(Of String, LorbeZo.DebugViews.PresMemberSession) = New Dictionary(Of String, LorbeZo.DebugViews.PresMemberSession)
        Dim mp As LorbeZo.DebugViews.PresMemberSession
        For Each tmpsem As LorbeZo.DebugViews.PresMemberSession In qryrecs
            ' The first row seen for a MemberId becomes the aggregate, and every row for that
            ' member, including the first, is passed to its AddPress.
            If htmems.ContainsKey(tmpsem.MemberId) Then
                mp = htmems(tmpsem.MemberId)
            Else
                htmems.Add(tmpsem.MemberId, tmpsem)
                mp = tmpsem
            End If
            mp.AddPress(tmpsem)
            ' Rows whose EGM id is not in the lookup keep their existing EGM_Parent.
            If _htegm.ContainsKey(tmpsem.EGM_ID) Then
                tmpsem.EGM_Parent = CType(_htegm(tmpsem.EGM_ID), DAL.OBJ.EGM)
            End If

        Next
        ' The binding source receives every queried row, not only the per-member aggregates.
        PresMemberSessionBindingSource.DataSource = qryrecs
        GridView1.ExpandAllGroups()
    End Sub


    Private Sub frmSessionsForMembers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim z = New NMPApp.AmRegistry()
        If z.DemoMode Then
            colMemberName.FieldName = "Initials"
        Else
            colMemberName.FieldName = DAL.OBJ.TempMemSessDirect.Prop.MemberName
        End If
        BarDate.EditValue = Now.Date
        UpdatdataSource(CDate(BarDate.EditValue))
        Dim qryrecs As List(Of LorbeZo.DebugViews.PresMemberSession) = TempMemSessDirectSv.Inst.ZGetAllForView(Of LorbeZo.DebugViews.PresMemberSession)()

        _htegm = EGMSv.Inst.ZGetInner
        Dim htmems As Dictionary(Of String, LorbeZo.DebugViews.PresMemberSession) = New Dictionary(Of String, LorbeZo.DebugViews.PresMemberSession)
        Dim mp As LorbeZo.DebugViews.PresMemberSession
        For Each tmpsem As LorbeZo.DebugViews.PresMemberSession In qryrecs
            If htmems.ContainsKey(tmpsem.MemberId) Then
                mp = htmems(tmpsem.MemberId)
            Else
                htmems.Add(tmpsem.MemberId, tmpsem)
                mp = tmpsem
            End If
            mp.AddPress(tmpsem)
            If _htegm.ContainsKey(tmpsem.EGM_ID) Then
                tmpsem.EGM_Parent = CType(_htegm(tmpsem.EGM_ID), DAL.OBJ.EGM)
            End If

        Next
        PresMemberSessionBindingSource.DataSource = qryrecs
        GridView1.ExpandAllGroups()
        ' Restores the layout only when a saved file exists; the relative name resolves against
        ' the current working directory.
        If IO.File.Exists("SessionForMembersnew.xml") Then
            GridView1.RestoreLayoutFromXml("SessionForMembersnew.xml")
        End If
        ' Hides the title-bar buttons, leaving the Exit bar item as the way to close.
        ControlBox = False
    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        GridView1.SaveLayoutToXml("SessionForMembersnew.xml")
    End Sub

    Private Sub barViewsessiondata_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewsessiondata.ItemClick
        Dim mps As LorbeZo.DebugViews.PresMemberSession = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), LorbeZo.DebugViews.PresMemberSession)
        ' The dialog type follows the most recent load, not the date currently shown in the bar.
        If _bwastoday Then
            Using z As New frmSessionforMembersData(mps)
                z.ShowDialog(Me)
            End Using
        Else
            Using z As New frmWGDSessFromemberData(mps)
                z.ShowDialog(Me)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the grid behaves like the view-data bar item.
    ''' </summary>
    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick
        Dim mps As LorbeZo.DebugViews.PresMemberSession = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), LorbeZo.DebugViews.PresMemberSession)
        If _bwastoday Then
            Using z As New frmSessionforMembersData(mps)
                z.ShowDialog(Me)
            End Using
        Else
            Using z As New frmWGDSessFromemberData(mps)
                z.ShowDialog(Me)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Every date change reloads the grid and resets the current-data flag.
    ''' </summary>
    Private Sub BarDate_EditValueChanged(sender As Object, e As EventArgs) Handles BarDate.EditValueChanged
        Dim dt As Date = CDate(BarDate.EditValue)
        UpdatdataSource(dt)
    End Sub
End Class
