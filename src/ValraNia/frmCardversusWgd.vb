' Shows two live grids of records read over a sliding time window: data rows and member sessions,
' each linked to its EGM parent from a table loaded once at startup. A 2-second timer reloads both
' grids, and a 5-second timer moves the window start forward. The pause button's caption is the
' state both timers check.
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Public Class frmCardversusWgd


    ''' <summary>
    ''' Lookup from EGM_ID to parent; rows whose ID is absent keep their EGM_Parent unchanged.
    ''' </summary>
    Private _htegm As Hashtable



    Private Sub frmCardversusWgd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _htegm = EGMSv.Inst.GetAllHashTable()

        Timer1.Interval = 2000
        Timer1.Enabled = True
        Me.ControlBox = False
        Timer2.Interval = 5000
        Timer2.Enabled = True

        ' The window starts 480 minutes ago and spans 480 minutes, so it ends near the current
        ' time.
        Setdate(Now.AddMinutes(-1 * 480))
        barMinutes.EditValue = 480

    End Sub

    Sub SetDatasource()
        Dim dte As DateTime = Getdate()
        ' The range runs from the start to the start plus barMinutes, e.g. 08:00 with 480 gives
        ' 08:00 to 16:00.
        Dim wgdlist = TempWgdDataDirectSv.Inst.ZGetview(Of TempWGDataDirect)(dte, dte.AddMinutes(CInt(barMinutes.EditValue)))

        For Each wgd As TempWGDataDirect In wgdlist
            If _htegm.ContainsKey(wgd.EGM_ID) Then
                wgd.EGM_Parent = _htegm(wgd.EGM_ID)
            End If
        Next
        Me.TempWGDataDirectBindingSource.DataSource = wgdlist

        Dim sessionlist = TempMemSessDirectSv.Inst.ZGetview(Of TempMemSessDirect)(dte, dte.AddMinutes(CInt(barMinutes.EditValue)))

        For Each sessies As TempMemSessDirect In sessionlist
            If _htegm.ContainsKey(sessies.EGM_ID) Then
                sessies.EGM_Parent = _htegm(sessies.EGM_ID)
                sessies.ToString()
            End If
        Next
        Me.TempMemSessDirectBindingSource.DataSource = sessionlist

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' A caption of "Pause" means the form is running, because the button then offers to pause.
        If barpauseme.Caption = "Pause" Then
            SetDatasource()
        End If
    End Sub

    Private Sub barpauseme_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barpauseme.ItemClick
        If barpauseme.Caption = "Pause" Then
            barpauseme.Caption = "Resume"
        Else
            barpauseme.Caption = "Pause"

        End If
    End Sub

    Private Sub barexitme_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barexitme.ItemClick
        Me.Close()
    End Sub
    Private Function Getdate() As DateTime
        Dim dte As DateTime = Me.BarStartDate.EditValue
        dte = dte.Date
        ' Takes the date from one editor and the time of day from the other.
        dte = dte + CDate(Me.barstartTime.EditValue).TimeOfDay
        Return dte
    End Function
    Private Sub Setdate(ByVal dt As DateTime)
        Me.barstartTime.EditValue = dt
        Me.BarStartDate.EditValue = dt

    End Sub
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick

        If barpauseme.Caption = "Pause" Then
            Dim dte As DateTime = Getdate()
            ' Adds 5000 ms each tick, equal to the timer interval, so the start keeps pace with
            ' real time.
            dte = dte.AddMilliseconds(Me.Timer2.Interval)
            Setdate(dte)
        End If


    End Sub

    Private Sub TempMemSessDirectGridControl_Click(sender As Object, e As EventArgs) Handles TempMemSessDirectGridControl.Click

    End Sub

    Private Sub TempMemSessDirectGridControl_DoubleClick(sender As Object, e As EventArgs) Handles TempMemSessDirectGridControl.DoubleClick
        ' The null check skips the case where no row is focused.
        Dim sessie As TempMemSessDirect = GridView2.GetRow(GridView2.FocusedRowHandle)
        If sessie IsNot Nothing Then
            Dim frm As New frmViewMembersession(sessie)
            frm.Show()
        End If

    End Sub

    Private Sub barCreateTestGgRecord_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barCreateTestGgRecord.ItemClick

    End Sub
End Class
