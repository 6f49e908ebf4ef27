''' <summary>
''' Form showing averaged funds-in turnover for one machine group. The constructor stores the group
''' and puts its name in the title, and the Load handler later uses that group.
''' </summary>
Public Class frmMachineGroupAverages

    Private _mg As DAL.OBJ.MachineGroup

    Public Sub New(ByVal mg As DAL.OBJ.MachineGroup)
        InitializeComponent()
        _mg = mg
        Me.Text = Me.Text & " " & _mg.GroupName
    End Sub

    Private Sub BarExit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub frmMachineGroupAverages_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sc As DAL.OBJ.SiteConfigSetting
        sc = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig
        ' The group and the site's StatisticsDayCount go to ZGetTop, and GetAverages turns the
        ' returned records into one Averages object for binding.
        Dim averages As DAL.OBJ.FundsInTurnover.Averages = DAL.OBJ.FundsInTurnover.GetAverages(DAL.Serv.FundsInTurnoverSv.Inst.ZGetTop(_mg, sc.StatisticsDayCount))
        Me.FundsInTurnover_AveragesBindingSource.DataSource = averages
    End Sub

End Class
