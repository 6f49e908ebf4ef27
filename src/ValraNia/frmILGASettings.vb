' Loads the stored ILGASetting object, binds it to generated editors, and saves it back when Save
' is clicked.
Imports DAL.OBJ
Imports CRD

Public Class frmILGASettings


    Private Sub frmRegistry_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim B As New EditorBuilder()
        Call B.BuildEnumLookupandSpins(Of ILGASetting)(LayoutControlGroup2)

        Dim z As ILGASetting = ILGASetting.DB.GetSettings
        Me.SGASettingsBindingSource.DataSource = z
        ' Hiding the title-bar control box leaves the bar buttons as the way to close the form.
        ControlBox = False
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Close()
    End Sub

    Private Sub barexit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Close()
    End Sub


    Private Sub barSave_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        ' EndEdit pushes any pending edit in the focused control into the bound object, so SaveMe
        ' sees the last change.
        SGASettingsBindingSource.EndEdit()
        CType(SGASettingsBindingSource.DataSource, ILGASetting).SaveMe()
        Me.Close()
    End Sub
End Class
