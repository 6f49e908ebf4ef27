Imports System.Windows.Forms
Imports DAL.OBJ
Imports SQLLib.ObjectBased

Public Class frmAMLMiscEdit


    ''' <summary>
    ''' Binds the editors to the object returned by amls.DBCloneMe rather than to amls, and seeds
    ''' both enum lookups with the alert's current values.
    ''' </summary>
    Public Sub New(amls As AMLMiscAlert)
        InitializeComponent()
        AMLMiscAlertBindingSource.DataSource = amls.DBCloneMe

        Dim alTypeCbo = New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(Me.AlertTypeLookUpEdit)
        alTypeCbo.UpdateLookup(Of NMPApp.AmlMiscAlertType)(amls.AlertType)

        Dim machTypeCbo = New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(Me.MachineTypeLookUpEdit)
        machTypeCbo.UpdateLookup(Of NMPApp.PlaySafe.MachineAlertTypes)(amls.MachineType)

        Dim a = CType(AMLMiscAlertBindingSource.DataSource, AMLMiscAlert).NotificationID

    End Sub
    ''' <summary>
    ''' Creates a blank alert: both lookups are built and seeded with 0 before a new
    ''' frmAMLMiscAlerts.AMLMisc becomes the binding source.
    ''' </summary>
    Public Sub New()

        InitializeComponent()


        Dim alTypeCbo = New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(Me.AlertTypeLookUpEdit)
        alTypeCbo.UpdateLookup(Of NMPApp.AmlMiscAlertType)(0)

        Dim machTypeCbo = New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(Me.MachineTypeLookUpEdit)
        machTypeCbo.UpdateLookup(Of NMPApp.PlaySafe.MachineAlertTypes)(0)

        AMLMiscAlertBindingSource.DataSource = New frmAMLMiscAlerts.AMLMisc


    End Sub

    Private Sub frmAmlSettingsAddOne_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barsave.ItemClick
        ' Commits any value still pending in an editor to the bound object, so validation and
        ' saving see the last edit.
        AMLMiscAlertBindingSource.EndEdit()
        Dim aml As AMLMiscAlert = CType(AMLMiscAlertBindingSource.DataSource, AMLMiscAlert)
        ' When validation fails, the dialog stays open and shows the object's Error text, so the
        ' user can correct it.
        If aml.IsValid Then
            aml.SaveMe()
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        Else
            MsgBox(aml.Error)
        End If
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        ' Cancel tells the caller nothing was saved.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
