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
  ''' <summary>
  ''' These are plain private fields rather than properties or WithEvents fields, so events raised
  ''' by these objects cannot be handled through Handles clauses.
  ''' </summary>
  Private _OldAMlSetting As ServiceFuncs.AMLS
  Private _user As DAL.OBJ.AnUser
#End Region

End Class
