' An edit dialog for a file-import connection that works on a clone of the passed connection, so
' the original changes only when Save is clicked and the clone is valid. The constructor fills the
' notify-type and parent-site lookups before binding the clone. Save copies the clone's values
' onto the original, while Exit closes with Cancel and copies nothing. The directory and
' clear-site buttons write straight to the bound clone and set their editors by hand.
Imports CR
Imports CRD.Redesign

Public Class frmFileImportConnectionEdit
    Private _amconold As DAL.OBJ.AMConnection
    Sub New(amcon As DAL.OBJ.AMConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Edit " & amcon.AMName
        _amconold = amcon

        Dim be As New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(DefaultNotifyTypeLookUpEdit)

        be.UpdateLookup(Of NMPApp.NotifyTypes)(Nothing)


        Dim bo As New CRD.Redesign.EditForm.Solo.SQLObjectLookupBuilderLookUpEdit(FileImportSiteParentLookUpEdit)

        bo.CreateDatasource(Of DAL.OBJ.Site)(DAL.Serv.Sitesv.Inst)

        Dim cloned As SQLLib.SqlObject = amcon.DBCloneMe()
        AMConnectionBindingSource.DataSource = cloned
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        ' EndEdit pushes pending editor values into the clone before validation, so the last
        ' edited field is included.
        AMConnectionBindingSource.EndEdit()
        Dim amcon As DAL.OBJ.AMConnection = TryCast(AMConnectionBindingSource.DataSource, DAL.OBJ.AMConnection)
        ' If the clone is not valid, the dialog stays open and nothing is copied or saved.
        If amcon IsNot Nothing AndAlso amcon.IsValid Then
            ' The clone's values go back onto the object the caller passed in.
            amcon.DBCopymeToTarget(_amconold)
            amcon.SaveMe()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub barsetDirectory_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barsetDirectory.ItemClick
        Using fbd As New FolderBrowserDialog()

        Dim amcon As DAL.OBJ.AMConnection = TryCast(AMConnectionBindingSource.DataSource, DAL.OBJ.AMConnection)

        If amcon IsNot Nothing Then
            fbd.SelectedPath = amcon.ImportDirectory

        End If

        If fbd.ShowDialog = DialogResult.OK Then
            amcon.ImportDirectory = fbd.SelectedPath
            ' The text editor is set as well as the property, so the chosen path shows at once.
            ImportDirectoryTextEdit.Text = fbd.SelectedPath
        End If
        End Using

    End Sub

    Private Sub barSetSiteNull_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSetSiteNull.ItemClick
        Dim amcon As DAL.OBJ.AMConnection = TryCast(AMConnectionBindingSource.DataSource, DAL.OBJ.AMConnection)

        If amcon IsNot Nothing Then
            amcon.FileImportSiteParent = Nothing
            ' The lookup is cleared as well, as a repaint would still show the old site.
            FileImportSiteParentLookUpEdit.EditValue = Nothing
        End If
    End Sub
End Class
