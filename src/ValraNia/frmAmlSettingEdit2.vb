' Edits one AML setting object in a form whose fields are bound to it, alongside a set of session
' totals that the setting's results are rated against. Each constructor ends up in the first one,
' which binds the setting, binds empty local totals and computes the results once. The alert and
' machine overloads look up the machine's setting first, and the totals overload then swaps in
' real totals and recomputes. Saving commits the bound edits and persists the same object.
Imports CyroRo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAmlSettingEdit2
  Inherits System.Windows.Forms.Form
  Implements frmMain.IUserAccessForm

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents ItemForAverageBet As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents FundsInCoefficientTextEdit As DevExpress.XtraEditors.TextEdit
  Friend WithEvents ItemForFundsInCoefficient As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents barefreshvalues As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents CashInDecTextEdit As DevExpress.XtraEditors.TextEdit
  Friend WithEvents FundsOutNotToEGMDecTextEdit As DevExpress.XtraEditors.TextEdit
  Friend WithEvents ItemForCashInDec As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents ItemForFundsOutNotToEGMDec As DevExpress.XtraLayout.LayoutControlItem

#Region "Properties"
  Private _OldAMlSetting As ServiceFuncs.AMLS
  Private _user As DAL.OBJ.AnUser
#End Region

  ''' <summary>Edits an AML setting.</summary>
  Public Sub New(aml As ServiceFuncs.AMLS)
    InitializeComponent()
    ' This one object is bound, refreshed and saved, so edits made through the bindings land
    ' directly on what gets persisted.
    _OldAMlSetting = aml
    AMlSettingBindingSource.DataSource = aml
    ' Empty local totals serve as the default rating source until the totals overload replaces
    ' them.
    FrmAmlSettingEdit2_iamlBindingSource.DataSource = New Settings.AML.AmlLocalSessionTotals
    ' The handler is called directly so the results appear before the form is first shown; it
    ' ignores both arguments.
    barefreshvalues_ItemClick(Nothing, Nothing)
  End Sub

  ''' <summary>Edits the AML setting of the alert's machine.</summary>
  Public Sub New(ad As LorbeZo.ReportObjects.ADLogic)
    Me.New(DAL.Serv.AMLSettingSv.Inst.GetAML(Of ServiceFuncs.AMLS)(ad.EGM_Parent))
  End Sub

  ''' <summary>Edits the AML setting of the machine, with the session totals it is tested against.</summary>
  Public Sub New(totals As NMPApp.IAMLSessionTotals, egm As DAL.OBJ.EGM)
    Me.New(DAL.Serv.AMLSettingSv.Inst.GetAML(Of ServiceFuncs.AMLS)(egm))
    ' The chained constructor rated against the empty totals, so the rating must be recomputed
    ' against these.
    FrmAmlSettingEdit2_iamlBindingSource.DataSource = totals
    barefreshvalues_ItemClick(Nothing, Nothing)
  End Sub

  ''' <summary>The factors and rating of the setting for the session totals shown, which the result fields read.</summary>
  Private Sub barefreshvalues_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barefreshvalues.ItemClick
    ' When the setting is not an AMLSPres, the TryCast gives Nothing, and the results are computed
    ' but never stored.
    Dim pres = TryCast(_OldAMlSetting, Settings.AML.AMLSPres), r = _OldAMlSetting.Getamlresults2()
    If pres IsNot Nothing Then pres.Setresult(r, r.GetTotalRating(FrmAmlSettingEdit2_iamlBindingSource.DataSource))
  End Sub

  Public Property User As DAL.OBJ.AnUser Implements frmMain.IUserAccessForm.User
    Get
      Return _user
    End Get
    Set(value As DAL.OBJ.AnUser)
      _user = value
    End Set
  End Property

  Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
    ' EndEdit pushes a still-focused field's pending value into the setting before it is saved.
    AMlSettingBindingSource.EndEdit()
    If DAL.Serv.AMLSettingSv.Inst.SaveObject(_OldAMlSetting) Then
      DialogResult = DialogResult.OK
      Close()
    Else
      MsgBox("The AML setting could not be saved.", MsgBoxStyle.Exclamation)
    End If
  End Sub

  Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
    Close()
  End Sub

  ''' <summary>Opens the averages (bet size, funds in, turnover to funds in) of the setting's machine group.</summary>
  Private Sub barshowAverages_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barshowAverages.ItemClick
    ' The averages window is modal and owned by this form.
    Dim fr As New frmMachineGroupAverages(_OldAMlSetting.MachineGroup_Parent)
    fr.ShowDialog(Me)
  End Sub

End Class
