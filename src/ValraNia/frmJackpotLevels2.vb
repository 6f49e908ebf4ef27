''' <summary>
''' Shows EGM jackpot level records in a grid that reloads from the data service every five seconds
''' unless paused, using the pause button's caption as the pause state. Load must run first: it
''' creates the grid context, starts the timer and binds the first data. Deletion goes to
''' frmControllJackpotLinks.DeleteEGM, and focusing a record enables or disables the delete button
''' by its age.
''' </summary>
Public Class frmJackpotLevels2
    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub SetDataSource()
        Dim ut = DAL.Serv.EGMJackpotLevelSv.Inst.GetAllEGMMachineGroupSite()
        EGMJackpotLevelBindingSource.DataSource = ut
    End Sub

    Private _ct As CRD.GridUtilities.GridViewcontext(Of DAL.OBJ.EGMJackpotLevel)
    Private Sub frmJackpotLevels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _ct = New CRD.GridUtilities.GridViewcontext(Of DAL.OBJ.EGMJackpotLevel)(Me.gvEjl)
        _ct.AddButtons(True, BarDelete, True)

        Timer1.Interval = 5000
        Timer1.Enabled = True
        Me.SetDataSource()

        Me.ControlBox = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' A "Pause" caption means updates are running, so the timer rebinds the list and refreshes
        ' the grid; "Resume" skips the reload.
        If BarPause.Caption = "Pause" Then
            SetDataSource()
            gvEjl.RefreshData()
        End If
    End Sub

    Private Sub BarPause_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarPause.ItemClick
        If BarPause.Caption = "Pause" Then
            BarPause.Caption = "Resume"
        Else
            BarPause.Caption = "Pause"
        End If
    End Sub

    Dim _secretkeypressed As Boolean
    Private Sub BarDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarDelete.ItemClick
        frmControllJackpotLinks.DeleteEGM(gvEjl, EGMJackpotLevelBindingSource, _secretkeypressed)
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvEjl.FocusedRowChanged
        Dim ejl = TryCast(gvEjl.GetRow(gvEjl.FocusedRowHandle), DAL.OBJ.EGMJackpotLevel)
        If ejl IsNot Nothing Then
            ' A record last updated three months ago is after the six-month cutoff, so delete is
            ' disabled; one updated seven months ago enables it. If no record object is focused,
            ' the button keeps its previous state.
            If ejl.LastUpdateTime > Now.AddMonths(-6) Then
                BarDelete.Enabled = False
            Else
                BarDelete.Enabled = True
            End If
        End If

    End Sub
End Class
