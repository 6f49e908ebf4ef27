<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAMLMiscEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAMLMiscEdit))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barsave = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.CountThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AMLMiscAlertBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MachineTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.AlertTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.NotificationIDTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AlertNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ColourColorEdit = New DevExpress.XtraEditors.ColorEdit()
        Me.EnabledCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForCountThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMachineType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAlertType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForNotificationID = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAlertName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForColour = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEnabled = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.CountThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMLMiscAlertBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NotificationIDTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColourColorEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCountThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMachineType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForNotificationID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barsave, Me.barExit})
        Me.BarManager1.MaxItemId = 2
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barsave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barsave
        '
        Me.barsave.Caption = "Save"
        Me.barsave.CausesValidation = True
        Me.barsave.Id = 0
        Me.barsave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barsave.Name = "barsave"
        '
        'barExit
        '
        Me.barExit.Caption = "Exit"
        Me.barExit.Id = 1
        Me.barExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barExit.Name = "barExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(692, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 537)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(692, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 497)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(692, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 497)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.Controls.Add(Me.CountThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MachineTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AlertTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.NotificationIDTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AlertNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FundsThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ColourColorEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EnabledCheckEdit)
        Me.DataLayoutControl1.DataSource = Me.AMLMiscAlertBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(21, 46)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.Root = Me.Root
        Me.DataLayoutControl1.Size = New System.Drawing.Size(593, 441)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'CountThresholdTextEdit
        '
        Me.CountThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "CountThreshold", True))
        Me.CountThresholdTextEdit.Location = New System.Drawing.Point(116, 125)
        Me.CountThresholdTextEdit.MenuManager = Me.BarManager1
        Me.CountThresholdTextEdit.Name = "CountThresholdTextEdit"
        Me.CountThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CountThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CountThresholdTextEdit.Properties.Mask.EditMask = "N0"
        Me.CountThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.CountThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.CountThresholdTextEdit.Size = New System.Drawing.Size(452, 20)
        Me.CountThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.CountThresholdTextEdit.TabIndex = 4
        '
        'AMLMiscAlertBindingSource
        '
        Me.AMLMiscAlertBindingSource.DataSource = GetType(Global.ValraNia.frmAMLMiscAlerts.AMLMisc)
        '
        'MachineTypeLookUpEdit
        '
        Me.MachineTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "MachineType", True))
        Me.MachineTypeLookUpEdit.Location = New System.Drawing.Point(116, 175)
        Me.MachineTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.MachineTypeLookUpEdit.Name = "MachineTypeLookUpEdit"
        Me.MachineTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MachineTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MachineTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MachineTypeLookUpEdit.Properties.NullText = ""
        Me.MachineTypeLookUpEdit.Properties.PopupSizeable = False
        Me.MachineTypeLookUpEdit.Size = New System.Drawing.Size(452, 20)
        Me.MachineTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.MachineTypeLookUpEdit.TabIndex = 5
        '
        'AlertTypeLookUpEdit
        '
        Me.AlertTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "AlertType", True))
        Me.AlertTypeLookUpEdit.Location = New System.Drawing.Point(116, 225)
        Me.AlertTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.AlertTypeLookUpEdit.Name = "AlertTypeLookUpEdit"
        Me.AlertTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AlertTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AlertTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AlertTypeLookUpEdit.Properties.NullText = ""
        Me.AlertTypeLookUpEdit.Properties.PopupSizeable = False
        Me.AlertTypeLookUpEdit.Size = New System.Drawing.Size(452, 20)
        Me.AlertTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.AlertTypeLookUpEdit.TabIndex = 6
        '
        'NotificationIDTextEdit
        '
        Me.NotificationIDTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "NotificationID", True))
        Me.NotificationIDTextEdit.Location = New System.Drawing.Point(116, 275)
        Me.NotificationIDTextEdit.MenuManager = Me.BarManager1
        Me.NotificationIDTextEdit.Name = "NotificationIDTextEdit"
        Me.NotificationIDTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.NotificationIDTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.NotificationIDTextEdit.Properties.Mask.EditMask = "N0"
        Me.NotificationIDTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.NotificationIDTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.NotificationIDTextEdit.Size = New System.Drawing.Size(452, 20)
        Me.NotificationIDTextEdit.StyleController = Me.DataLayoutControl1
        Me.NotificationIDTextEdit.TabIndex = 7
        '
        'AlertNameTextEdit
        '
        Me.AlertNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "AlertName", True))
        Me.AlertNameTextEdit.Location = New System.Drawing.Point(116, 25)
        Me.AlertNameTextEdit.MenuManager = Me.BarManager1
        Me.AlertNameTextEdit.Name = "AlertNameTextEdit"
        Me.AlertNameTextEdit.Size = New System.Drawing.Size(452, 20)
        Me.AlertNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AlertNameTextEdit.TabIndex = 8
        '
        'FundsThresholdTextEdit
        '
        Me.FundsThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "FundsThreshold", True))
        Me.FundsThresholdTextEdit.Location = New System.Drawing.Point(116, 75)
        Me.FundsThresholdTextEdit.MenuManager = Me.BarManager1
        Me.FundsThresholdTextEdit.Name = "FundsThresholdTextEdit"
        Me.FundsThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsThresholdTextEdit.Properties.Mask.EditMask = "F"
        Me.FundsThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsThresholdTextEdit.Size = New System.Drawing.Size(452, 20)
        Me.FundsThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsThresholdTextEdit.TabIndex = 9
        '
        'ColourColorEdit
        '
        Me.ColourColorEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "Colour", True))
        Me.ColourColorEdit.EditValue = System.Drawing.Color.Empty
        Me.ColourColorEdit.Location = New System.Drawing.Point(116, 325)
        Me.ColourColorEdit.MenuManager = Me.BarManager1
        Me.ColourColorEdit.Name = "ColourColorEdit"
        Me.ColourColorEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ColourColorEdit.Size = New System.Drawing.Size(452, 20)
        Me.ColourColorEdit.StyleController = Me.DataLayoutControl1
        Me.ColourColorEdit.TabIndex = 10
        '
        'EnabledCheckEdit
        '
        Me.EnabledCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "Enabled", True))
        Me.EnabledCheckEdit.Location = New System.Drawing.Point(116, 375)
        Me.EnabledCheckEdit.MenuManager = Me.BarManager1
        Me.EnabledCheckEdit.Name = "EnabledCheckEdit"
        Me.EnabledCheckEdit.Properties.Caption = ""
        Me.EnabledCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.EnabledCheckEdit.Size = New System.Drawing.Size(452, 20)
        Me.EnabledCheckEdit.StyleController = Me.DataLayoutControl1
        Me.EnabledCheckEdit.TabIndex = 11
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(593, 441)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowDrawBackground = False
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForCountThreshold, Me.ItemForMachineType, Me.ItemForAlertType, Me.ItemForNotificationID, Me.ItemForAlertName, Me.ItemForFundsThreshold, Me.ItemForColour, Me.ItemForEnabled})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(573, 421)
        '
        'ItemForCountThreshold
        '
        Me.ItemForCountThreshold.Control = Me.CountThresholdTextEdit
        Me.ItemForCountThreshold.Location = New System.Drawing.Point(0, 100)
        Me.ItemForCountThreshold.Name = "ItemForCountThreshold"
        Me.ItemForCountThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForCountThreshold.Size = New System.Drawing.Size(573, 50)
        Me.ItemForCountThreshold.Text = "Count Threshold"
        Me.ItemForCountThreshold.TextSize = New System.Drawing.Size(79, 13)
        '
        'ItemForMachineType
        '
        Me.ItemForMachineType.Control = Me.MachineTypeLookUpEdit
        Me.ItemForMachineType.Location = New System.Drawing.Point(0, 150)
        Me.ItemForMachineType.Name = "ItemForMachineType"
        Me.ItemForMachineType.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMachineType.Size = New System.Drawing.Size(573, 50)
        Me.ItemForMachineType.Text = "Machine Type"
        Me.ItemForMachineType.TextSize = New System.Drawing.Size(79, 13)
        '
        'ItemForAlertType
        '
        Me.ItemForAlertType.Control = Me.AlertTypeLookUpEdit
        Me.ItemForAlertType.Location = New System.Drawing.Point(0, 200)
        Me.ItemForAlertType.Name = "ItemForAlertType"
        Me.ItemForAlertType.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAlertType.Size = New System.Drawing.Size(573, 50)
        Me.ItemForAlertType.Text = "Alert Type"
        Me.ItemForAlertType.TextSize = New System.Drawing.Size(79, 13)
        '
        'ItemForNotificationID
        '
        Me.ItemForNotificationID.Control = Me.NotificationIDTextEdit
        Me.ItemForNotificationID.Location = New System.Drawing.Point(0, 250)
        Me.ItemForNotificationID.Name = "ItemForNotificationID"
        Me.ItemForNotificationID.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForNotificationID.Size = New System.Drawing.Size(573, 50)
        Me.ItemForNotificationID.Text = "Notification ID"
        Me.ItemForNotificationID.TextSize = New System.Drawing.Size(79, 13)
        '
        'ItemForAlertName
        '
        Me.ItemForAlertName.Control = Me.AlertNameTextEdit
        Me.ItemForAlertName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAlertName.Name = "ItemForAlertName"
        Me.ItemForAlertName.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAlertName.Size = New System.Drawing.Size(573, 50)
        Me.ItemForAlertName.Text = "Alert Name"
        Me.ItemForAlertName.TextSize = New System.Drawing.Size(79, 13)
        '
        'ItemForFundsThreshold
        '
        Me.ItemForFundsThreshold.Control = Me.FundsThresholdTextEdit
        Me.ItemForFundsThreshold.Location = New System.Drawing.Point(0, 50)
        Me.ItemForFundsThreshold.Name = "ItemForFundsThreshold"
        Me.ItemForFundsThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForFundsThreshold.Size = New System.Drawing.Size(573, 50)
        Me.ItemForFundsThreshold.Text = "Funds Threshold"
        Me.ItemForFundsThreshold.TextSize = New System.Drawing.Size(79, 13)
        '
        'ItemForColour
        '
        Me.ItemForColour.Control = Me.ColourColorEdit
        Me.ItemForColour.Location = New System.Drawing.Point(0, 300)
        Me.ItemForColour.Name = "ItemForColour"
        Me.ItemForColour.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForColour.Size = New System.Drawing.Size(573, 50)
        Me.ItemForColour.Text = "Colour"
        Me.ItemForColour.TextSize = New System.Drawing.Size(79, 13)
        '
        'ItemForEnabled
        '
        Me.ItemForEnabled.Control = Me.EnabledCheckEdit
        Me.ItemForEnabled.Location = New System.Drawing.Point(0, 350)
        Me.ItemForEnabled.Name = "ItemForEnabled"
        Me.ItemForEnabled.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForEnabled.Size = New System.Drawing.Size(573, 71)
        Me.ItemForEnabled.Text = "Enabled"
        Me.ItemForEnabled.TextSize = New System.Drawing.Size(79, 13)
        '
        'frmAMLMiscEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 537)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAMLMiscEdit"
        Me.Text = "Edit AML Miscellaneous Alert"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.CountThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMLMiscAlertBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NotificationIDTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColourColorEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCountThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMachineType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForNotificationID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents AMLMiscAlertBindingSource As BindingSource
    Friend WithEvents barsave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MachineTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents AlertTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents NotificationIDTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AlertNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FundsThresholdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForMachineType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAlertType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForNotificationID As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAlertName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForFundsThreshold As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ColourColorEdit As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents ItemForColour As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForEnabled As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CountThresholdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForCountThreshold As DevExpress.XtraLayout.LayoutControlItem
End Class
