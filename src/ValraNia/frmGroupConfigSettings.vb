' Loads the site configuration from the service, binds it to editors built for the
' SiteConfigSetting type, and saves it back only when it is valid.
Imports CRD
Imports DAL
Imports DAL.OBJ
Imports DevExpress.XtraEditors

Public Class frmGroupConfigSettings

    Private Sub frmRegistry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MachineConfigSettings As SiteConfigSetting
        Dim Editorb As EditorBuilder

        Editorb = New EditorBuilder()
        Editorb.BuildEnumLookupandSpins(Of SiteConfigSetting)(LayoutControlGroup2)

        MachineConfigSettings = Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
        MachineConfigSettingsBindingSource.DataSource = MachineConfigSettings

        ' Hiding the title-bar buttons leaves the Exit and Save bar items as the ways to close the
        ' form.
        Me.ControlBox = False

    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Me.Close()
    End Sub

    Private Sub barexit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barSave_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick


        Dim MachineConfigSettings As SiteConfigSetting
        ' EndEdit commits pending edits from the bound controls into the object before it is read
        ' and checked.
        MachineConfigSettingsBindingSource.EndEdit()


        MachineConfigSettings = CType(MachineConfigSettingsBindingSource.DataSource, SiteConfigSetting)
        ' When the settings are invalid, nothing is saved and the form stays open.
        If MachineConfigSettings.IsValid Then
            Serv.SiteConfigSettingSv.Inst.SaveObject(MachineConfigSettings)
            Me.Close()
        End If

    End Sub

End Class
