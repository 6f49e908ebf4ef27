' Lists site connection data that a three-second timer refetches on each tick, while a toolbar
' button pauses or resumes the refresh by flipping its caption.
Imports DAL

Public Class frmSiteConnectionData

    Private Sub frmSiteConnectionData_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.PMConnection_DataBindingSource.DataSource = Serv.Connection_DataSv.Inst.GetBysiteName()
        Timer1.Interval = 3000
        Timer1.Enabled = True
        Me.ControlBox = False
    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Close()
    End Sub

    Private Sub BarUpdateaddmg_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarPause.ItemClick
        ' The caption is the only pause flag, since Timer1_Tick compares against this exact text;
        ' editing either string here changes whether refreshing runs.
        If BarPause.Caption = "Pause Updating" Then
            BarPause.Caption = "Resume Updating"
        Else
            BarPause.Caption = "Pause Updating"
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The whole data source is replaced on each tick rather than updated row by row.
        If BarPause.Caption = "Pause Updating" Then Me.PMConnection_DataBindingSource.DataSource = Serv.Connection_DataSv.Inst.GetBysiteName()
    End Sub
End Class
