' Dialog for creating or editing a miscellaneous alert. One constructor binds the result of
' DBCloneMe on a given alert and preselects its alert and machine types. The other binds a new
' object and sets both lookups to Unknown. Save validates and saves the bound object, then closes
' with OK, while Exit closes with Cancel.
Imports DevExpress.XtraBars
Imports CRD.Redesign.EditForm.Solo
Imports NMPApp

Public Class frmTicketStackingAlertEdit

    Sub New(ByVal amls As DAL.OBJ.AMLMiscAlert)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AMLMiscAlertBindingSource.DataSource = amls.DBCloneMe()
        Call New SoloEnumLookupBuilder(AlertTypeLookUpEdit).UpdateLookup(Of NMPApp.AmlMiscAlertType)(amls.AlertType)
        Call New SoloEnumLookupBuilder(MachineTypeLookUpEdit).UpdateLookup(Of NMPApp.PlaySafe.MachineAlertTypes)(amls.MachineType)

        Dim ntf = CType(AMLMiscAlertBindingSource.DataSource, DAL.OBJ.AMLMiscAlert).NotificationID
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call New SoloEnumLookupBuilder(AlertTypeLookUpEdit).UpdateLookup(Of NMPApp.AmlMiscAlertType)(NMPApp.AmlMiscAlertType.Unknown)
        Call New SoloEnumLookupBuilder(MachineTypeLookUpEdit).UpdateLookup(Of NMPApp.PlaySafe.MachineAlertTypes)(NMPApp.PlaySafe.MachineAlertTypes.Unknown)

        AMLMiscAlertBindingSource.DataSource = New frmAMLMiscAlerts.AMLMisc
    End Sub

    Private Sub frmTicketStackingAlertEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Private Sub barSave_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barsave.ItemClick
        ' Commits pending control edits into the bound object, so validation and saving see the
        ' latest field values.
        AMLMiscAlertBindingSource.EndEdit()
        Dim aml = DirectCast(AMLMiscAlertBindingSource.DataSource, DAL.OBJ.AMLMiscAlert)
        ' When invalid, nothing is saved and the form stays open showing the object's Error text.
        If aml.IsValid Then
            aml.SaveMe()

            Me.DialogResult = DialogResult.OK

            Me.Close()
        Else
            MsgBox(aml.Error)
        End If
    End Sub


    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barExit.ItemClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
