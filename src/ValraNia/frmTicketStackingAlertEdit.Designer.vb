<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTicketStackingAlertEdit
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForCountThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMachineType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAlertType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForNotificationID = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAlertName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForColour = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEnabled = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TicketOutMinimumTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForTicketOutMinimum = New DevExpress.XtraLayout.LayoutControlItem()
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
        CType(Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCountThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMachineType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForNotificationID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TicketOutMinimumTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTicketOutMinimum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockWindowTabFont = New System.Drawing.Font("Microsoft Sans Serif", 4.125!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.barDockControlTop.Size = New System.Drawing.Size(1460, 78)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1302)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1460, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 78)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 1224)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1460, 78)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 1224)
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
        Me.DataLayoutControl1.Controls.Add(Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TicketOutMinimumTextEdit)
        Me.DataLayoutControl1.DataSource = Me.AMLMiscAlertBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(42, 88)
        Me.DataLayoutControl1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.Root = Me.Root
        Me.DataLayoutControl1.Size = New System.Drawing.Size(1186, 1043)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'CountThresholdTextEdit
        '
        Me.CountThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "CountThreshold", True))
        Me.CountThresholdTextEdit.Location = New System.Drawing.Point(614, 244)
        Me.CountThresholdTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CountThresholdTextEdit.MenuManager = Me.BarManager1
        Me.CountThresholdTextEdit.Name = "CountThresholdTextEdit"
        Me.CountThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CountThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CountThresholdTextEdit.Properties.Mask.EditMask = "N0"
        Me.CountThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.CountThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.CountThresholdTextEdit.Size = New System.Drawing.Size(522, 40)
        Me.CountThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.CountThresholdTextEdit.TabIndex = 4
        '
        'AMLMiscAlertBindingSource
        '
        Me.AMLMiscAlertBindingSource.DataSource = GetType(ValraNia.frmAMLMiscAlerts.AMLMisc)
        '
        'MachineTypeLookUpEdit
        '
        Me.MachineTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "MachineType", True))
        Me.MachineTypeLookUpEdit.Location = New System.Drawing.Point(614, 542)
        Me.MachineTypeLookUpEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.MachineTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.MachineTypeLookUpEdit.Name = "MachineTypeLookUpEdit"
        Me.MachineTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MachineTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MachineTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MachineTypeLookUpEdit.Properties.NullText = ""
        Me.MachineTypeLookUpEdit.Properties.PopupSizeable = False
        Me.MachineTypeLookUpEdit.Size = New System.Drawing.Size(522, 40)
        Me.MachineTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.MachineTypeLookUpEdit.TabIndex = 5
        '
        'AlertTypeLookUpEdit
        '
        Me.AlertTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "AlertType", True))
        Me.AlertTypeLookUpEdit.Location = New System.Drawing.Point(614, 640)
        Me.AlertTypeLookUpEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.AlertTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.AlertTypeLookUpEdit.Name = "AlertTypeLookUpEdit"
        Me.AlertTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AlertTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AlertTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AlertTypeLookUpEdit.Properties.NullText = ""
        Me.AlertTypeLookUpEdit.Properties.PopupSizeable = False
        Me.AlertTypeLookUpEdit.Size = New System.Drawing.Size(522, 40)
        Me.AlertTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.AlertTypeLookUpEdit.TabIndex = 6
        '
        'NotificationIDTextEdit
        '
        Me.NotificationIDTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "NotificationID", True))
        Me.NotificationIDTextEdit.Location = New System.Drawing.Point(614, 738)
        Me.NotificationIDTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.NotificationIDTextEdit.MenuManager = Me.BarManager1
        Me.NotificationIDTextEdit.Name = "NotificationIDTextEdit"
        Me.NotificationIDTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.NotificationIDTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.NotificationIDTextEdit.Properties.Mask.EditMask = "N0"
        Me.NotificationIDTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.NotificationIDTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.NotificationIDTextEdit.Size = New System.Drawing.Size(522, 40)
        Me.NotificationIDTextEdit.StyleController = Me.DataLayoutControl1
        Me.NotificationIDTextEdit.TabIndex = 7
        '
        'AlertNameTextEdit
        '
        Me.AlertNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "AlertName", True))
        Me.AlertNameTextEdit.Location = New System.Drawing.Point(614, 48)
        Me.AlertNameTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.AlertNameTextEdit.MenuManager = Me.BarManager1
        Me.AlertNameTextEdit.Name = "AlertNameTextEdit"
        Me.AlertNameTextEdit.Size = New System.Drawing.Size(522, 40)
        Me.AlertNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AlertNameTextEdit.TabIndex = 8
        '
        'FundsThresholdTextEdit
        '
        Me.FundsThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "FundsThreshold", True))
        Me.FundsThresholdTextEdit.Location = New System.Drawing.Point(614, 146)
        Me.FundsThresholdTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.FundsThresholdTextEdit.MenuManager = Me.BarManager1
        Me.FundsThresholdTextEdit.Name = "FundsThresholdTextEdit"
        Me.FundsThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsThresholdTextEdit.Properties.Mask.EditMask = "F"
        Me.FundsThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsThresholdTextEdit.Size = New System.Drawing.Size(522, 40)
        Me.FundsThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsThresholdTextEdit.TabIndex = 9
        '
        'ColourColorEdit
        '
        Me.ColourColorEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "Colour", True))
        Me.ColourColorEdit.EditValue = System.Drawing.Color.Empty
        Me.ColourColorEdit.Location = New System.Drawing.Point(614, 836)
        Me.ColourColorEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ColourColorEdit.MenuManager = Me.BarManager1
        Me.ColourColorEdit.Name = "ColourColorEdit"
        Me.ColourColorEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ColourColorEdit.Size = New System.Drawing.Size(522, 40)
        Me.ColourColorEdit.StyleController = Me.DataLayoutControl1
        Me.ColourColorEdit.TabIndex = 10
        '
        'EnabledCheckEdit
        '
        Me.EnabledCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "Enabled", True))
        Me.EnabledCheckEdit.Location = New System.Drawing.Point(614, 934)
        Me.EnabledCheckEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.EnabledCheckEdit.MenuManager = Me.BarManager1
        Me.EnabledCheckEdit.Name = "EnabledCheckEdit"
        Me.EnabledCheckEdit.Properties.Caption = ""
        Me.EnabledCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.EnabledCheckEdit.Size = New System.Drawing.Size(522, 40)
        Me.EnabledCheckEdit.StyleController = Me.DataLayoutControl1
        Me.EnabledCheckEdit.TabIndex = 11
        '
        'AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit
        '
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "AlertOnlyWhenTicketsOutAreFromDifferentMachine", True))
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.Location = New System.Drawing.Point(614, 444)
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.MenuManager = Me.BarManager1
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.Name = "AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit"
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.Properties.Caption = ""
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.Size = New System.Drawing.Size(522, 40)
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.StyleController = Me.DataLayoutControl1
        Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.TabIndex = 12
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(1186, 1043)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowDrawBackground = False
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForCountThreshold, Me.ItemForMachineType, Me.ItemForAlertType, Me.ItemForNotificationID, Me.ItemForAlertName, Me.ItemForFundsThreshold, Me.ItemForColour, Me.ItemForEnabled, Me.ItemForTicketOutMinimum, Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1146, 1005)
        '
        'ItemForCountThreshold
        '
        Me.ItemForCountThreshold.Control = Me.CountThresholdTextEdit
        Me.ItemForCountThreshold.Location = New System.Drawing.Point(0, 196)
        Me.ItemForCountThreshold.Name = "ItemForCountThreshold"
        Me.ItemForCountThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForCountThreshold.Size = New System.Drawing.Size(1146, 98)
        Me.ItemForCountThreshold.Text = "Count Threshold"
        Me.ItemForCountThreshold.TextSize = New System.Drawing.Size(540, 25)
        '
        'ItemForMachineType
        '
        Me.ItemForMachineType.Control = Me.MachineTypeLookUpEdit
        Me.ItemForMachineType.Location = New System.Drawing.Point(0, 494)
        Me.ItemForMachineType.Name = "ItemForMachineType"
        Me.ItemForMachineType.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForMachineType.Size = New System.Drawing.Size(1146, 98)
        Me.ItemForMachineType.Text = "Machine Type"
        Me.ItemForMachineType.TextSize = New System.Drawing.Size(540, 25)
        '
        'ItemForAlertType
        '
        Me.ItemForAlertType.Control = Me.AlertTypeLookUpEdit
        Me.ItemForAlertType.Location = New System.Drawing.Point(0, 592)
        Me.ItemForAlertType.Name = "ItemForAlertType"
        Me.ItemForAlertType.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForAlertType.Size = New System.Drawing.Size(1146, 98)
        Me.ItemForAlertType.Text = "Alert Type"
        Me.ItemForAlertType.TextSize = New System.Drawing.Size(540, 25)
        '
        'ItemForNotificationID
        '
        Me.ItemForNotificationID.Control = Me.NotificationIDTextEdit
        Me.ItemForNotificationID.Location = New System.Drawing.Point(0, 690)
        Me.ItemForNotificationID.Name = "ItemForNotificationID"
        Me.ItemForNotificationID.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForNotificationID.Size = New System.Drawing.Size(1146, 98)
        Me.ItemForNotificationID.Text = "Notification ID"
        Me.ItemForNotificationID.TextSize = New System.Drawing.Size(540, 25)
        '
        'ItemForAlertName
        '
        Me.ItemForAlertName.Control = Me.AlertNameTextEdit
        Me.ItemForAlertName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAlertName.Name = "ItemForAlertName"
        Me.ItemForAlertName.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForAlertName.Size = New System.Drawing.Size(1146, 98)
        Me.ItemForAlertName.Text = "Alert Name"
        Me.ItemForAlertName.TextSize = New System.Drawing.Size(540, 25)
        '
        'ItemForFundsThreshold
        '
        Me.ItemForFundsThreshold.Control = Me.FundsThresholdTextEdit
        Me.ItemForFundsThreshold.Location = New System.Drawing.Point(0, 98)
        Me.ItemForFundsThreshold.Name = "ItemForFundsThreshold"
        Me.ItemForFundsThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForFundsThreshold.Size = New System.Drawing.Size(1146, 98)
        Me.ItemForFundsThreshold.Text = "Funds Threshold"
        Me.ItemForFundsThreshold.TextSize = New System.Drawing.Size(540, 25)
        '
        'ItemForColour
        '
        Me.ItemForColour.Control = Me.ColourColorEdit
        Me.ItemForColour.Location = New System.Drawing.Point(0, 788)
        Me.ItemForColour.Name = "ItemForColour"
        Me.ItemForColour.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForColour.Size = New System.Drawing.Size(1146, 98)
        Me.ItemForColour.Text = "Colour"
        Me.ItemForColour.TextSize = New System.Drawing.Size(540, 25)
        '
        'ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine
        '
        Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine.Control = Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit
        Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine.Location = New System.Drawing.Point(0, 396)
        Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine.Name = "ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine"
        Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine.Size = New System.Drawing.Size(1146, 98)
        Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine.Text = "Alert Only When Tickets Out Are From Different Machine"
        Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine.TextSize = New System.Drawing.Size(540, 25)
        '
        'ItemForEnabled
        '
        Me.ItemForEnabled.Control = Me.EnabledCheckEdit
        Me.ItemForEnabled.Location = New System.Drawing.Point(0, 886)
        Me.ItemForEnabled.Name = "ItemForEnabled"
        Me.ItemForEnabled.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForEnabled.Size = New System.Drawing.Size(1146, 119)
        Me.ItemForEnabled.Text = "Enabled"
        Me.ItemForEnabled.TextSize = New System.Drawing.Size(540, 25)
        '
        'TicketOutMinimumTextEdit
        '
        Me.TicketOutMinimumTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLMiscAlertBindingSource, "TicketOutMinimum", True))
        Me.TicketOutMinimumTextEdit.Location = New System.Drawing.Point(614, 344)
        Me.TicketOutMinimumTextEdit.MenuManager = Me.BarManager1
        Me.TicketOutMinimumTextEdit.Name = "TicketOutMinimumTextEdit"
        Me.TicketOutMinimumTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TicketOutMinimumTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TicketOutMinimumTextEdit.Properties.Mask.EditMask = "F"
        Me.TicketOutMinimumTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TicketOutMinimumTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TicketOutMinimumTextEdit.Size = New System.Drawing.Size(522, 40)
        Me.TicketOutMinimumTextEdit.StyleController = Me.DataLayoutControl1
        Me.TicketOutMinimumTextEdit.TabIndex = 13
        '
        'ItemForTicketOutMinimum
        '
        Me.ItemForTicketOutMinimum.Control = Me.TicketOutMinimumTextEdit
        Me.ItemForTicketOutMinimum.Location = New System.Drawing.Point(0, 294)
        Me.ItemForTicketOutMinimum.Name = "ItemForTicketOutMinimum"
        Me.ItemForTicketOutMinimum.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 31, 31)
        Me.ItemForTicketOutMinimum.Size = New System.Drawing.Size(1146, 102)
        Me.ItemForTicketOutMinimum.Text = "Ticket Out Minimum"
        Me.ItemForTicketOutMinimum.TextSize = New System.Drawing.Size(540, 25)
        '
        'frmTicketStackingAlertEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1460, 1302)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "frmTicketStackingAlertEdit"
        Me.Text = "Edit Ticket Stacking Alert"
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
        CType(Me.AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCountThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMachineType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForNotificationID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TicketOutMinimumTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTicketOutMinimum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents AMLMiscAlertBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents barsave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CountThresholdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MachineTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents AlertTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents NotificationIDTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AlertNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FundsThresholdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForCountThreshold As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMachineType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAlertType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForNotificationID As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAlertName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForFundsThreshold As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ColourColorEdit As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents ItemForColour As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForEnabled As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AlertOnlyWhenTicketsOutAreFromDifferentMachineCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForAlertOnlyWhenTicketsOutAreFromDifferentMachine As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TicketOutMinimumTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForTicketOutMinimum As DevExpress.XtraLayout.LayoutControlItem
End Class
