' Edits one AmRegistry settings object through NMPRegistryBindingSource: loading generates its
' editors and binds a new instance, the folder picker changes its LogFilePath, and Save commits
' and writes it. Exit closes without calling WriteAll.
Imports NMPApp
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraDataLayout
Imports CyroRo
Imports DevExpress.XtraBars
Imports NMPDAL
Imports CR
Imports CyroRo.AppParamsHandler
Imports CRD

Public Class frmSettings

    Private Sub frmRegistry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim where As New CRD.EditorBuilder
        ' Editors are generated from the AmRegistry type into LayoutControlGroup2 before any
        ' instance is bound.
        where.BuildEnumLookupandSpins(Of AmRegistry)(LayoutControlGroup2)

        Dim mar As NMPApp.AmRegistry = New NMPApp.AmRegistry()
        NMPRegistryBindingSource.DataSource = mar
        mar.ShouldWrite = False

        Me.ControlBox = False
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As ItemClickEventArgs)
        Me.Close()
    End Sub

    Private Sub BarSetDoc_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarsetPath.ItemClick
        Dim mar As NMPApp.AmRegistry = NMPRegistryBindingSource.DataSource
        Dim dlg As System.Windows.Forms.FolderBrowserDialog = New FolderBrowserDialog
        ' The dialog opens at the current LogFilePath; cancelling leaves the path unchanged.
        dlg.SelectedPath = mar.LogFilePath
        Dim result As Windows.Forms.DialogResult = dlg.ShowDialog
        If result = DialogResult.OK Then
            mar.LogFilePath = dlg.SelectedPath
            ' The text editor is also set directly so it shows the chosen path.
            LogFilePathTextEdit.Text = mar.LogFilePath
        End If
    End Sub


    Private Sub barexit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barSave_ItemClick_1(sender As Object, e As ItemClickEventArgs) Handles barSave.ItemClick
        ' EndEdit pushes any in-progress field edit into the object, so WriteAll sees it.
        NMPRegistryBindingSource.EndEdit()
        Dim mar As NMPApp.AmRegistry = NMPRegistryBindingSource.DataSource
        mar.WriteAll()
        Me.Close()
    End Sub

    Private Sub frmSettings_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(13) Then
        End If
    End Sub

    Private Sub ListeningPortTextEdit_DoubleClick(sender As Object, e As EventArgs) Handles ListeningPortTextEdit.DoubleClick
        ' TryCast yields Nothing unless the MDI parent is frmMain, and then the double-click does
        ' nothing.
        Dim frm As frmMain = TryCast(Me.MdiParent, frmMain)
        If frm IsNot Nothing Then
            frm.rpDebug.Visible = Not frm.rpDebug.Visible

        End If

    End Sub

End Class
