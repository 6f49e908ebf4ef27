' Loads the saved alert-checking filter, or a new one if none is stored, and binds it to the form
' together with the alert list and severity choices. Save writes the edited filter back and closes
' with OK; exit closes with Cancel.
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports PSApp
Imports PSDAL
Imports SQLLib
Imports CyroRo.ServiceFuncs

Public Class frmAlertChecking
    Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Set at load and replaced on save, so AlertCheckingFilter returns the loaded filter even
    ''' after Cancel.
    ''' </summary>
    Private _AlertCheckingFilter As AlertChecking
    Private Sub frmAlertChecking_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim retfilter As AlertChecking = AlertChecking.Deserialise
        ' A default filter keeps the binding source from being bound to Nothing.
        If retfilter Is Nothing Then
            retfilter = New AlertChecking
        End If

        Me.IPlayerAlertBindingSource.DataSource = PSDAL.Serv.PSAlertSv.Inst.GetAllByName
        CRD.Redesign.FormBuilderBB.SetCheckBox(Of NMPApp.AlertdataSeverity)(AmlAlertsToCheckCheckedComboBoxEdit, Nothing)

        Me.AlertCheckingBindingSource.DataSource = retfilter
        _AlertCheckingFilter = retfilter
    End Sub

    Private Sub barSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        ' This is the object assigned at load, edited in place through the bound controls.
        Dim ret As AlertChecking = Me.AlertCheckingBindingSource.DataSource
        ret.Serialise()
        _AlertCheckingFilter = ret
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Public ReadOnly Property AlertCheckingFilter() As AlertChecking
        Get
            Return _AlertCheckingFilter
        End Get
    End Property
End Class
