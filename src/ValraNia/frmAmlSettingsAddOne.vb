''' <summary>
''' A dialog edits one AML setting held in AMLSettingBindingSource, either supplied by the caller or
''' newly created. On load it fills the site lookup, and if the entity already has a site it limits
''' the machine group lookup to that site's groups and enables it. Picking a site writes it to the
''' entity at once and reloads the group list. Save commits pending edits, validates, persists and
''' closes with OK, while an invalid entity shows its error and keeps the dialog open.
''' </summary>
Public Class frmAmlSettingsAddOne

    Public Sub New(amls As DAL.OBJ.AMLSetting)
        InitializeComponent()
        AMLSettingBindingSource.DataSource = amls
    End Sub
    Public Sub New()
        InitializeComponent()
        AMLSettingBindingSource.DataSource = New DAL.OBJ.AMLSetting()
    End Sub

    Private Sub frmAmlSettingsAddOne_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim machineGroups = DAL.Serv.MachineGroupSv.Inst.GetAllByName()
        ' The row count comes from every group, but it is replaced below when the entity already
        ' has a site.
        Me.MachineGroup_ParentLookUpEdit.Properties.DropDownRows = machineGroups.Count

        Dim entity As DAL.OBJ.AMLSetting = AMLSettingBindingSource.DataSource
        If entity IsNot Nothing AndAlso entity.Site_Parent IsNot Nothing Then
            Dim siteGroups = DAL.Serv.MachineGroupSv.Inst.ZGetFromSite(entity.Site_Parent)
            Me.MachineGroup_ParentLookUpEdit.Properties.DropDownRows = siteGroups.Count
            Me.MachineGroupBindingSource.DataSource = siteGroups
            Me.ItemForMachineGroup_Parent.Enabled = True
        End If

        Dim sites = DAL.Serv.Sitesv.Inst.GetAllByName()
        Me.SiteBindingSource.DataSource = sites
        Me.Site_ParentLookupEdit.Properties.DropDownRows = sites.Count

    End Sub

    Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        ' EndEdit pushes pending control values into the entity, so IsValid and SaveObject see the
        ' last edited field.
        AMLSettingBindingSource.EndEdit()
        Dim entity As DAL.OBJ.AMLSetting = AMLSettingBindingSource.DataSource
        If (entity.IsValid) Then
            DAL.Serv.AMLSettingSv.Inst.SaveObject(entity)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox(entity.Error)
        End If
    End Sub

    Private Sub Site_ParentTextEdit_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles Site_ParentLookupEdit.EditValueChanging
        Dim entity As DAL.OBJ.AMLSetting = AMLSettingBindingSource.DataSource

        If entity Is Nothing Then Exit Sub
        ' The site is written during EditValueChanging, before binding would commit it, so the
        ' group list can be reloaded for the new site straight away. Clearing the site exits
        ' without touching the group list.
        entity.Site_Parent = e.NewValue
        If entity.Site_Parent Is Nothing Then Exit Sub

        Dim machineGroups = DAL.Serv.MachineGroupSv.Inst.ZGetFromSite(entity.Site_Parent)
        Me.MachineGroup_ParentLookUpEdit.Properties.DropDownRows = machineGroups.Count
        Me.MachineGroupBindingSource.DataSource = machineGroups

        Me.ItemForMachineGroup_Parent.Enabled = True

    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
