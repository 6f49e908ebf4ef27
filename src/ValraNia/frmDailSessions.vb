' Lists sessions in a grid, setting each row's EGM_Parent from the hashtable when its EGM_ID is
' found there, and restores the grid layout saved by the layout button. Toolbar buttons and
' double-click read the focused row and open a detail form for its LongSession_ID or Session_ID.
Imports DAL.Serv
Public Class frmDailSessions
    ''' <summary>
    ''' Keyed by EGM ID, filled once in Load and only read there.
    ''' </summary>
    Dim _htegm As Hashtable
    Private Sub frmDailSessions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _htegm = EGMSv.Inst.GetAllHashTable
        Dim ls = PresLongSession.BuidSessList()
        For Each itm As PresLongSession In ls
            ' Rows whose EGM_ID is absent keep EGM_Parent unchanged instead of raising a
            ' missing-key error.
            If _htegm.ContainsKey(itm.EGM_ID) Then
                itm.EGM_Parent = _htegm(itm.EGM_ID)
            End If
        Next

        ' The relative path resolves against the current directory; with no saved file the
        ' designer layout stays.
        If System.IO.File.Exists("frmDailSessionsgrid.xml") Then
            GridView1.RestoreLayoutFromXml("frmDailSessionsgrid.xml")
        End If

        PresLongSessionBindingSource.DataSource = ls
        GridView1.ExpandAllGroups()

        ' Hides the title-bar buttons, leaving barExit as the on-screen way to close.
        ControlBox = False
    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        GridView1.SaveLayoutToXml("frmDailSessionsgrid.xml")
    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Close()
    End Sub

    Private Sub barViewsessionData_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewsessionData.ItemClick

        ' A group row or no focused row gives no PresLongSession, so TryCast returns Nothing and
        ' the handler exits.
        Dim rw As PresLongSession = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), PresLongSession)
        If rw Is Nothing Then Exit Sub

        ' Shown modally and disposed on close, whereas double-click opens the same form
        ' modelessly.
        Using fp As New frmSessionData(rw.LongSession_ID)
            fp.ShowDialog(Me)
        End Using
    End Sub

    Private Sub PresLongSessionGridControl_DoubleClick(sender As Object, e As EventArgs) Handles PresLongSessionGridControl.DoubleClick

        Dim rw As PresLongSession = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), PresLongSession)
        If rw Is Nothing Then Exit Sub

        Dim fp As New frmSessionData(rw.LongSession_ID)
        fp.Show()
    End Sub

    Private Sub barViewPermanentsessionData_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewPermanentsessionData.ItemClick

        Dim rw As PresLongSession = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), PresLongSession)
        If rw Is Nothing Then Exit Sub

        Dim fp As New frmWGDataLongSession(rw.LongSession_ID)
        fp.Show()
    End Sub

    Private Sub barViewshortsessiondata_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewshortsessiondata.ItemClick
        Dim rw As PresLongSession = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), PresLongSession)
        If rw Is Nothing Then Exit Sub

        ' Passes Session_ID with True, unlike the permanent-session button, which passes
        ' LongSession_ID alone.
        Dim fp As New frmWGDataLongSession(rw.Session_ID, True)
        fp.Show()
    End Sub

End Class
