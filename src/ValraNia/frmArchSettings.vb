''' <summary>
''' Form for editing archive settings: on load it builds enum lookups and spin editors for the
''' settings type into a layout group, reads the stored values and binds them. Save commits the
''' pending edits, writes and rereads the settings, reinitializes the watch group data and refreshes
''' the parent main form's version string before closing. Test connection checks the bound settings
''' without saving them.
''' </summary>
Public Class frmArchSettings


    Private Sub frmRegistry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim builder = New CRD.EditorBuilder

        builder.BuildEnumLookupandSpins(Of NMPApp.ArchiveSettings)(LayoutControlGroup2)


        Dim Registry = New NMPApp.ArchiveSettings()
        Registry.ReadAll()
        ArchiveSettingsBindingSource.DataSource = Registry
#If CT = 1 Then
#Else
        ' Unless compiled with CT = 1, the title-bar control box is hidden, leaving the bar
        ' buttons to close the form.
        ControlBox = False
#End If
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.Close()
    End Sub

    Private Sub barexit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barSave_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick

        ' Pushes pending edits from the bound controls into the settings object, so the last
        ' edited value is included in the save.
        ArchiveSettingsBindingSource.EndEdit()
        Dim ReportSetting = CType(ArchiveSettingsBindingSource.DataSource, NMPApp.ArchiveSettings)
        ReportSetting.SaveAll()
        ReportSetting.ReadAll()
        LorbeZo.TempMainArchived.AllWatchGroupData.Inst.Init()
        ' TryCast gives Nothing when the form is not hosted in a frmMain, and then the version
        ' refresh is skipped.
        Dim frm As frmMain = TryCast((Me.MdiParent), frmMain)
        If Not frm Is Nothing Then
            frm.SetversionString()
        End If
        Me.Close()
    End Sub

    Private Sub BarsetPath_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarTestCon.ItemClick
        ArchiveSettingsBindingSource.EndEdit()
        Dim RegSetting = CType(ArchiveSettingsBindingSource.DataSource, NMPApp.ArchiveSettings)
        Dim ErrStr As String = ""

        If DAL.Serv.GeneralService.Inst.TestConnection(RegSetting, ErrStr) = False Then
            ' A failed test that leaves ErrStr empty shows no message.
            If ErrStr <> "" Then
                MsgBox(ErrStr)
            End If
        Else
            MsgBox("Connection OK")

        End If
    End Sub

End Class
