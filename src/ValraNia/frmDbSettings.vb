Public Class frmDbSettings
    ''' <summary>
    ''' Nested settings subclass that buffers CashTaxRootPath in a field while ShouldWrite is False,
    ''' so edits made in the form reach the stored root path only when WriteAll runs.
    ''' </summary>
    Private Class dbs : Inherits NMPApp.AmRegistry.DataBaseSettings
        Private _CashTaxRootPath As String = ""

        Public Overrides Property CashTaxRootPath As String
            Get
                If Not ShouldWrite Then
                    ' The buffer is loaded from the stored root path on first read; because an
                    ' empty buffer counts as not loaded, an empty stored value is re-read on every
                    ' get.
                    If _CashTaxRootPath = "" Then
                        _CashTaxRootPath = WeldeTra.Reg.AIShitRegSettings.Inst.SelteToRootPath
                    End If
                    Return _CashTaxRootPath
                End If
                Return WeldeTra.Reg.AIShitRegSettings.Inst.SelteToRootPath
            End Get
            Set(ByVal value As String)
                ' Writes go straight to the stored path when ShouldWrite is True, otherwise only
                ' to the buffer; either way OnValueChanged is raised.
                If ShouldWrite Then
                    WeldeTra.Reg.AIShitRegSettings.Inst.SelteToRootPath = value
                Else
                    _CashTaxRootPath = value
                End If
                OnValueChanged(NameOf(CashTaxRootPath))
            End Set
        End Property

        Public Overrides Sub WriteAll()
            MyBase.WriteAll()
            ' After the base class writes its values, the buffered path is pushed to the stored
            ' setting.
            WeldeTra.Reg.AIShitRegSettings.Inst.SelteToRootPath = _CashTaxRootPath
        End Sub
    End Class

    Private Sub frmRegistry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim builder As CRD.EditorBuilder = New CRD.EditorBuilder
        ' Editors are generated from the dbs type itself, before any instance exists.
        builder.BuildEnumLookupandSpins(Of dbs)(LayoutControlGroup2)
        Dim dbs As dbs = New dbs

        DataBaseSettingsBindingSource.DataSource = dbs
        ' Cleared after binding, so from here on every property set stays in memory until Save
        ' calls WriteAll.
        dbs.ShouldWrite = False
        ControlBox = False
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Close()
    End Sub


    Private Sub barexit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub barSave_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        DataBaseSettingsBindingSource.EndEdit()
        Dim dbs As NMPApp.AmRegistry.DataBaseSettings = DataBaseSettingsBindingSource.DataSource
        dbs.CashTaxRootPath = CashTaxRootPathTextEdit.EditValue.ToString
        ' Settings are written before the connection test, so they stay stored even if the test
        ' fails; the form then closes with DialogResult left unset.
        dbs.WriteAll()
        ' The values are tested again on save, as they may have changed since Test Connection.
        _bwastestedOK = testcon()
        If _bwastestedOK Then
            ' Only after a successful test are the alert services handed the new settings and
            ' reinitialisation flagged.
            LorbeZo.Egmdict.Inst.ReInitRequired = True
            PSDAL.Serv.PSAlertDataSv.Inst.setReg(PSApp.PsSettings.Inst)
            DAL.Serv.AlertDataSv.Inst.setReg(dbs)
            DialogResult = Windows.Forms.DialogResult.OK
        End If
        Close()
    End Sub
    ''' <summary>
    ''' Result of the latest connection test, set by both Test Connection and Save.
    ''' </summary>
    Private _bwastestedOK As Boolean
    Private Sub BarTestCon_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarTestCon.ItemClick
        _bwastestedOK = testcon()
    End Sub

    Public Function testcon() As Boolean
        DataBaseSettingsBindingSource.EndEdit()
        Dim dbs As dbs = DataBaseSettingsBindingSource.DataSource
        Dim smsg As String = ""
        If Not DAL.Serv.GeneralService.Inst.TestConnection(dbs, smsg) Then
            ' A failed test with an empty message is reported silently.
            If smsg <> "" Then
                MsgBox(smsg)
            End If
            testcon = False
        Else
            MsgBox("Connection OK")
            testcon = True
        End If
    End Function

    Private Sub BarSetRootPath_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSetRootPath.ItemClick
        Using fbd As System.Windows.Forms.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        ' TryCast lets the folder dialog open even when the data source is not a dbs; the chosen
        ' path then goes nowhere.
        Dim dbs As dbs = TryCast(DataBaseSettingsBindingSource.DataSource, dbs)
        If dbs IsNot Nothing Then fbd.SelectedPath = dbs.CashTaxRootPath
        If fbd.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso dbs IsNot Nothing Then
            dbs.CashTaxRootPath = fbd.SelectedPath
        End If
        End Using
    End Sub
End Class
