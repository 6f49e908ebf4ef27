<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAlertChecking
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.BarFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.AlertCheckingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.CheckAllPSAlertsCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.AmlAlertsToCheckCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.PsAlertsTocheckCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.IPlayerAlertBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CheckAllAMLAlertsCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForCheckAllPSAlerts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAmlAlertsToCheck = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPsAlertsTocheck = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCheckAllAMLAlerts = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertCheckingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.CheckAllPSAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmlAlertsToCheckCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PsAlertsTocheckCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckAllAMLAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCheckAllPSAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAmlAlertsToCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPsAlertsTocheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCheckAllAMLAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave, Me.BarFilter, Me.barTest})
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.CausesValidation = True
        Me.barSave.Id = 3
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 2
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(663, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 462)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(663, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 422)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(663, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 422)
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "Add Notification"
        Me.BarAdd.Id = 0
        Me.BarAdd.ImageOptions.Image = My.Resources.Resources.Plus
        Me.BarAdd.Name = "BarAdd"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Notification"
        Me.barDelete.Id = 1
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'BarFilter
        '
        Me.BarFilter.Caption = "Filter"
        Me.BarFilter.Id = 4
        Me.BarFilter.ImageOptions.Image = My.Resources.Resources.Filter_Auto
        Me.BarFilter.Name = "BarFilter"
        '
        'barTest
        '
        Me.barTest.Caption = "Test report"
        Me.barTest.Id = 5
        Me.barTest.ImageOptions.Image = My.Resources.Resources._32_Information
        Me.barTest.Name = "barTest"
        '
        'AlertCheckingBindingSource
        '
        Me.AlertCheckingBindingSource.DataSource = GetType(CyroRo.ServiceFuncs.AlertChecking)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.Controls.Add(Me.CheckAllPSAlertsCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AmlAlertsToCheckCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.PsAlertsTocheckCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CheckAllAMLAlertsCheckEdit)
        Me.DataLayoutControl1.DataSource = Me.AlertCheckingBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(40, 79)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.Root = Me.Root
        Me.DataLayoutControl1.Size = New System.Drawing.Size(518, 286)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'CheckAllPSAlertsCheckEdit
        '
        Me.CheckAllPSAlertsCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AlertCheckingBindingSource, "CheckAllPSAlerts", True))
        Me.CheckAllPSAlertsCheckEdit.Location = New System.Drawing.Point(25, 125)
        Me.CheckAllPSAlertsCheckEdit.MenuManager = Me.BarManager1
        Me.CheckAllPSAlertsCheckEdit.Name = "CheckAllPSAlertsCheckEdit"
        Me.CheckAllPSAlertsCheckEdit.Properties.Caption = "Check All PS Alerts"
        Me.CheckAllPSAlertsCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.CheckAllPSAlertsCheckEdit.Size = New System.Drawing.Size(468, 20)
        Me.CheckAllPSAlertsCheckEdit.StyleController = Me.DataLayoutControl1
        Me.CheckAllPSAlertsCheckEdit.TabIndex = 4
        '
        'AmlAlertsToCheckCheckedComboBoxEdit
        '
        Me.AmlAlertsToCheckCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AlertCheckingBindingSource, "AmlAlertsToCheck", True))
        Me.AmlAlertsToCheckCheckedComboBoxEdit.Location = New System.Drawing.Point(133, 25)
        Me.AmlAlertsToCheckCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.AmlAlertsToCheckCheckedComboBoxEdit.Name = "AmlAlertsToCheckCheckedComboBoxEdit"
        Me.AmlAlertsToCheckCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AmlAlertsToCheckCheckedComboBoxEdit.Size = New System.Drawing.Size(360, 20)
        Me.AmlAlertsToCheckCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.AmlAlertsToCheckCheckedComboBoxEdit.TabIndex = 6
        '
        'PsAlertsTocheckCheckedComboBoxEdit
        '
        Me.PsAlertsTocheckCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AlertCheckingBindingSource, "PsAlertsTocheck", True))
        Me.PsAlertsTocheckCheckedComboBoxEdit.Location = New System.Drawing.Point(133, 75)
        Me.PsAlertsTocheckCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.PsAlertsTocheckCheckedComboBoxEdit.Name = "PsAlertsTocheckCheckedComboBoxEdit"
        Me.PsAlertsTocheckCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PsAlertsTocheckCheckedComboBoxEdit.Properties.DataSource = Me.IPlayerAlertBindingSource
        Me.PsAlertsTocheckCheckedComboBoxEdit.Properties.DisplayMember = "AlertName"
        Me.PsAlertsTocheckCheckedComboBoxEdit.Properties.ValueMember = "PrimaryKey"
        Me.PsAlertsTocheckCheckedComboBoxEdit.Size = New System.Drawing.Size(360, 20)
        Me.PsAlertsTocheckCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.PsAlertsTocheckCheckedComboBoxEdit.TabIndex = 5
        '
        'IPlayerAlertBindingSource
        '
        Me.IPlayerAlertBindingSource.DataSource = GetType(PSApp.IPlayerAlert)
        '
        'CheckAllAMLAlertsCheckEdit
        '
        Me.CheckAllAMLAlertsCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AlertCheckingBindingSource, "CheckAllAMLAlerts", True))
        Me.CheckAllAMLAlertsCheckEdit.Location = New System.Drawing.Point(25, 175)
        Me.CheckAllAMLAlertsCheckEdit.MenuManager = Me.BarManager1
        Me.CheckAllAMLAlertsCheckEdit.Name = "CheckAllAMLAlertsCheckEdit"
        Me.CheckAllAMLAlertsCheckEdit.Properties.Caption = "Check All AML Alerts"
        Me.CheckAllAMLAlertsCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.CheckAllAMLAlertsCheckEdit.Size = New System.Drawing.Size(468, 20)
        Me.CheckAllAMLAlertsCheckEdit.StyleController = Me.DataLayoutControl1
        Me.CheckAllAMLAlertsCheckEdit.TabIndex = 7
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(518, 286)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowDrawBackground = False
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForCheckAllPSAlerts, Me.ItemForAmlAlertsToCheck, Me.ItemForPsAlertsTocheck, Me.ItemForCheckAllAMLAlerts})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(498, 266)
        '
        'ItemForCheckAllPSAlerts
        '
        Me.ItemForCheckAllPSAlerts.Control = Me.CheckAllPSAlertsCheckEdit
        Me.ItemForCheckAllPSAlerts.Location = New System.Drawing.Point(0, 100)
        Me.ItemForCheckAllPSAlerts.Name = "ItemForCheckAllPSAlerts"
        Me.ItemForCheckAllPSAlerts.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForCheckAllPSAlerts.Size = New System.Drawing.Size(498, 50)
        Me.ItemForCheckAllPSAlerts.Text = "Check All PS Alerts"
        Me.ItemForCheckAllPSAlerts.TextSize = New System.Drawing.Size(0, 0)
        Me.ItemForCheckAllPSAlerts.TextVisible = False
        '
        'ItemForAmlAlertsToCheck
        '
        Me.ItemForAmlAlertsToCheck.Control = Me.AmlAlertsToCheckCheckedComboBoxEdit
        Me.ItemForAmlAlertsToCheck.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAmlAlertsToCheck.Name = "ItemForAmlAlertsToCheck"
        Me.ItemForAmlAlertsToCheck.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAmlAlertsToCheck.Size = New System.Drawing.Size(498, 50)
        Me.ItemForAmlAlertsToCheck.Text = "Aml Alerts To Check"
        Me.ItemForAmlAlertsToCheck.TextSize = New System.Drawing.Size(96, 13)
        '
        'ItemForPsAlertsTocheck
        '
        Me.ItemForPsAlertsTocheck.Control = Me.PsAlertsTocheckCheckedComboBoxEdit
        Me.ItemForPsAlertsTocheck.Location = New System.Drawing.Point(0, 50)
        Me.ItemForPsAlertsTocheck.Name = "ItemForPsAlertsTocheck"
        Me.ItemForPsAlertsTocheck.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForPsAlertsTocheck.Size = New System.Drawing.Size(498, 50)
        Me.ItemForPsAlertsTocheck.Text = "Ps Alerts Tocheck"
        Me.ItemForPsAlertsTocheck.TextSize = New System.Drawing.Size(96, 13)
        '
        'ItemForCheckAllAMLAlerts
        '
        Me.ItemForCheckAllAMLAlerts.Control = Me.CheckAllAMLAlertsCheckEdit
        Me.ItemForCheckAllAMLAlerts.Location = New System.Drawing.Point(0, 150)
        Me.ItemForCheckAllAMLAlerts.Name = "ItemForCheckAllAMLAlerts"
        Me.ItemForCheckAllAMLAlerts.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForCheckAllAMLAlerts.Size = New System.Drawing.Size(498, 116)
        Me.ItemForCheckAllAMLAlerts.Text = "Check All AML Alerts"
        Me.ItemForCheckAllAMLAlerts.TextSize = New System.Drawing.Size(0, 0)
        Me.ItemForCheckAllAMLAlerts.TextVisible = False
        '
        'frmAlertChecking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(663, 462)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmAlertChecking"
        Me.Text = "frmAlertChecking"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertCheckingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.CheckAllPSAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmlAlertsToCheckCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PsAlertsTocheckCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckAllAMLAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCheckAllPSAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAmlAlertsToCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPsAlertsTocheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCheckAllAMLAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AlertCheckingBindingSource As BindingSource
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents CheckAllPSAlertsCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForCheckAllPSAlerts As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForPsAlertsTocheck As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAmlAlertsToCheck As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AmlAlertsToCheckCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents PsAlertsTocheckCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents IPlayerAlertBindingSource As BindingSource
    Friend WithEvents CheckAllAMLAlertsCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForCheckAllAMLAlerts As DevExpress.XtraLayout.LayoutControlItem
End Class
