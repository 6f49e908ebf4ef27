''' <summary>
''' Edit dialog for a miscellaneous AML alert. Either constructor binds an object to the form and
''' fills the alert-type and machine-type lookups. Save validates the bound object, persists it and
''' closes with OK. Exit closes with Cancel.
''' </summary>
Public Class frmAMLMiscEdit
    Sub New(ByVal amls As DAL.OBJ.AMLMiscAlert)
        InitializeComponent()


        ' The form edits whatever DBCloneMe returns, and the passed alert is only read afterwards
        ' for the lookup values.
        Me.AMLMiscAlertBindingSource.DataSource = amls.DBCloneMe

        Dim enumBuilder = New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(AlertTypeLookUpEdit)
        ' The stored numeric type is cast to the enum before it is passed to the lookup builder.
        enumBuilder.UpdateLookup(CType(amls.AlertType, NMPApp.AmlMiscAlertType))

        Dim enumBuilder2 = New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(MachineTypeLookUpEdit)
        enumBuilder2.UpdateLookup(CType(amls.MachineType, NMPApp.PlaySafe.MachineAlertTypes))

        Dim nid As Integer = (CType(Me.AMLMiscAlertBindingSource.DataSource, DAL.OBJ.AMLMiscAlert)).NotificationID

    End Sub

    Sub New()
        InitializeComponent()

        Dim enumBuilder = New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(AlertTypeLookUpEdit)
        ' CType(Nothing, enum) yields the enum's zero value, so a new record passes that member to
        ' the lookup.
        enumBuilder.UpdateLookup(CType(Nothing, NMPApp.AmlMiscAlertType))

        Dim enumBuilder2 = New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(MachineTypeLookUpEdit)
        enumBuilder2.UpdateLookup(CType(Nothing, NMPApp.PlaySafe.MachineAlertTypes))

        Me.AMLMiscAlertBindingSource.DataSource = New frmAMLMiscAlerts.AMLMisc
    End Sub

    Private Sub frmAmlSettingsAddOne_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barsave.ItemClick

        'update
        Me.AMLMiscAlertBindingSource.EndEdit()
        Dim amlmisc As DAL.OBJ.AMLMiscAlert = Me.AMLMiscAlertBindingSource.DataSource
        If amlmisc.IsValid Then
            amlmisc.SaveMe()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' When the object is invalid, the form stays open and shows the object's Error text.
            MsgBox(amlmisc.Error)
        End If
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        ' The caller sees Cancel, and this form has saved nothing on this path.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


End Class
