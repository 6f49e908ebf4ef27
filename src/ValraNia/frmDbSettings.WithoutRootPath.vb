''' <summary>
''' A dialog for editing the database settings: on load it builds editors from the settings type and
''' binds a fresh settings object. Save commits edits, writes the settings and tests the connection.
''' Only when the test passes does it flag a reinit, hand the settings to both alert services and
''' return OK. Exit returns Cancel, and Test Connection runs the same test without saving.
''' </summary>
Public Class frmDbSettings

    Private Sub frmRegistry_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ed As New CRD.EditorBuilder
        ed.BuildEnumLookupandSpins(Of ELTENORApp.AmRegistry.DataBaseSettings)(LayoutControlGroup2)
        Dim dbs As New ELTENORApp.AmRegistry.DataBaseSettings
        DataBaseSettingsBindingSource.DataSource = dbs
        dbs.ShouldWrite = False
        ' Hiding the control box leaves the bar buttons as the only way to close the form.
        Me.ControlBox = False

    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.Close()
    End Sub

    Private Sub barexit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub barSave_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        ' EndEdit pushes any value still in an editor into dbs, so WriteAll saves it.
        Me.DataBaseSettingsBindingSource.EndEdit()

        Dim dbs As ELTENORApp.AmRegistry.DataBaseSettings = DataBaseSettingsBindingSource.DataSource
        dbs.WriteAll()

        ' The settings as saved are always tested here, even after an earlier Test Connection.
        _bwastestedOK = testcon()

        If _bwastestedOK Then
            LorbeZo.Egmdict.Inst.ReInitRequired = True

            Dim ps As PSApp.PsSettings = PSApp.PsSettings.Inst
            PSDAL.Serv.PSAlertDataSv.Inst.setReg(ps)
            DAL.Serv.AlertDataSv.Inst.setReg(dbs)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        ' The form closes even when the test fails, but DialogResult is OK only after a passing
        ' test.
        Me.Close()

    End Sub

 
    Private Sub BarTestCon_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarTestCon.ItemClick
        _bwastestedOK = testcon()
    End Sub
    ''' <summary>
    ''' Both Test Connection and Save set this, and only Save reads it.
    ''' </summary>
    Private _bwastestedOK As Boolean


    Public Function testcon() As Boolean
        Me.DataBaseSettingsBindingSource.EndEdit()
        Dim dbs As ELTENORApp.AmRegistry.DataBaseSettings = DataBaseSettingsBindingSource.DataSource
        Dim sret As String = ""
        If DAL.Serv.GeneralService.Inst.TestConnection(dbs, sret) Then
            MsgBox("Connection OK")
            Return True
        Else
            ' A failed test with an empty message fails silently.
            If sret <> "" Then MsgBox(sret)
            Return False
        End If

    End Function

   
End Class
