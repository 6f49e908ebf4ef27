<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeatMachineEdit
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
        Me.barEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.PsAlertBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.AlertNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.Notification_IDTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MachineTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.CardedUncardedImageComboBoxEdit = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.ColourColorEdit = New DevExpress.XtraEditors.ColorEdit()
        Me.MaxMinutesAtMachineTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MinMemberSessBreakTimeMinutesTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForAlertName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMachineType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForNotification_ID = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCardedUncarded = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinMemberSessBreakTimeMinutes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForColour = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxMinutesAtMachine = New DevExpress.XtraLayout.LayoutControlItem()
        Me.AlertypeStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForAlertypeString = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PsAlertBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.AlertNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Notification_IDTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardedUncardedImageComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColourColorEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxMinutesAtMachineTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinMemberSessBreakTimeMinutesTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMachineType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForNotification_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCardedUncarded, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinMemberSessBreakTimeMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxMinutesAtMachine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertypeStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertypeString, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barEdit})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barEdit
        '
        Me.barEdit.Caption = "Save"
        Me.barEdit.CausesValidation = True
        Me.barEdit.Id = 3
        Me.barEdit.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barEdit.Name = "barEdit"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(793, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 638)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(793, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 598)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(793, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 598)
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
        'PsAlertBindingSource
        '
        Me.PsAlertBindingSource.DataSource = GetType(PSDAL.OBJ.PSAlert)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.AlertNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.Notification_IDTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MachineTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CardedUncardedImageComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ColourColorEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MaxMinutesAtMachineTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinMemberSessBreakTimeMinutesTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AlertypeStringTextEdit)
        Me.DataLayoutControl1.DataSource = Me.PsAlertBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(94, 62)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(619, 480)
        Me.DataLayoutControl1.TabIndex = 6
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'AlertNameTextEdit
        '
        Me.AlertNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PsAlertBindingSource, "AlertName", True))
        Me.AlertNameTextEdit.Location = New System.Drawing.Point(223, 80)
        Me.AlertNameTextEdit.MenuManager = Me.BarManager1
        Me.AlertNameTextEdit.Name = "AlertNameTextEdit"
        Me.AlertNameTextEdit.Size = New System.Drawing.Size(366, 20)
        Me.AlertNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AlertNameTextEdit.TabIndex = 6
        '
        'Notification_IDTextEdit
        '
        Me.Notification_IDTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PsAlertBindingSource, "Notification_ID", True))
        Me.Notification_IDTextEdit.Location = New System.Drawing.Point(223, 250)
        Me.Notification_IDTextEdit.MenuManager = Me.BarManager1
        Me.Notification_IDTextEdit.Name = "Notification_IDTextEdit"
        Me.Notification_IDTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.Notification_IDTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.Notification_IDTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.Notification_IDTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.Notification_IDTextEdit.Properties.MaskSettings.Set("mask", "N0")
        Me.Notification_IDTextEdit.Size = New System.Drawing.Size(366, 20)
        Me.Notification_IDTextEdit.StyleController = Me.DataLayoutControl1
        Me.Notification_IDTextEdit.TabIndex = 7
        '
        'MachineTypeLookUpEdit
        '
        Me.MachineTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PsAlertBindingSource, "MachineType", True))
        Me.MachineTypeLookUpEdit.Location = New System.Drawing.Point(223, 140)
        Me.MachineTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.MachineTypeLookUpEdit.Name = "MachineTypeLookUpEdit"
        Me.MachineTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MachineTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MachineTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MachineTypeLookUpEdit.Properties.NullText = ""
        Me.MachineTypeLookUpEdit.Properties.PopupSizeable = False
        Me.MachineTypeLookUpEdit.Size = New System.Drawing.Size(366, 20)
        Me.MachineTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.MachineTypeLookUpEdit.TabIndex = 9
        '
        'CardedUncardedImageComboBoxEdit
        '
        Me.CardedUncardedImageComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PsAlertBindingSource, "CardedUncarded", True))
        Me.CardedUncardedImageComboBoxEdit.Location = New System.Drawing.Point(223, 310)
        Me.CardedUncardedImageComboBoxEdit.MenuManager = Me.BarManager1
        Me.CardedUncardedImageComboBoxEdit.Name = "CardedUncardedImageComboBoxEdit"
        Me.CardedUncardedImageComboBoxEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CardedUncardedImageComboBoxEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CardedUncardedImageComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CardedUncardedImageComboBoxEdit.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Carded", PSApp.IsCardedPlay.Carded, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("UnCarded", PSApp.IsCardedPlay.UnCarded, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("CardedandUnCarded", PSApp.IsCardedPlay.CardedandUnCarded, 2)})
        Me.CardedUncardedImageComboBoxEdit.Properties.UseCtrlScroll = True
        Me.CardedUncardedImageComboBoxEdit.Size = New System.Drawing.Size(366, 20)
        Me.CardedUncardedImageComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.CardedUncardedImageComboBoxEdit.TabIndex = 14
        '
        'ColourColorEdit
        '
        Me.ColourColorEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PsAlertBindingSource, "Colour", True))
        Me.ColourColorEdit.EditValue = System.Drawing.Color.Empty
        Me.ColourColorEdit.Location = New System.Drawing.Point(218, 415)
        Me.ColourColorEdit.MenuManager = Me.BarManager1
        Me.ColourColorEdit.Name = "ColourColorEdit"
        Me.ColourColorEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ColourColorEdit.Properties.NullColor = System.Drawing.Color.Empty
        Me.ColourColorEdit.Size = New System.Drawing.Size(376, 20)
        Me.ColourColorEdit.StyleController = Me.DataLayoutControl1
        Me.ColourColorEdit.TabIndex = 17
        '
        'MaxMinutesAtMachineTextEdit
        '
        Me.MaxMinutesAtMachineTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PsAlertBindingSource, "MaxMinutesAtMachine", True))
        Me.MaxMinutesAtMachineTextEdit.Location = New System.Drawing.Point(218, 195)
        Me.MaxMinutesAtMachineTextEdit.MenuManager = Me.BarManager1
        Me.MaxMinutesAtMachineTextEdit.Name = "MaxMinutesAtMachineTextEdit"
        Me.MaxMinutesAtMachineTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxMinutesAtMachineTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxMinutesAtMachineTextEdit.Properties.Mask.EditMask = "N0"
        Me.MaxMinutesAtMachineTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxMinutesAtMachineTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxMinutesAtMachineTextEdit.Size = New System.Drawing.Size(376, 20)
        Me.MaxMinutesAtMachineTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxMinutesAtMachineTextEdit.TabIndex = 18
        '
        'MinMemberSessBreakTimeMinutesTextEdit
        '
        Me.MinMemberSessBreakTimeMinutesTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PsAlertBindingSource, "MinMemberSessBreakTimeMinutes", True))
        Me.MinMemberSessBreakTimeMinutesTextEdit.Location = New System.Drawing.Point(218, 365)
        Me.MinMemberSessBreakTimeMinutesTextEdit.MenuManager = Me.BarManager1
        Me.MinMemberSessBreakTimeMinutesTextEdit.Name = "MinMemberSessBreakTimeMinutesTextEdit"
        Me.MinMemberSessBreakTimeMinutesTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinMemberSessBreakTimeMinutesTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinMemberSessBreakTimeMinutesTextEdit.Size = New System.Drawing.Size(376, 20)
        Me.MinMemberSessBreakTimeMinutesTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinMemberSessBreakTimeMinutesTextEdit.TabIndex = 16
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(619, 480)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForAlertName, Me.ItemForMachineType, Me.ItemForNotification_ID, Me.ItemForCardedUncarded, Me.ItemForMinMemberSessBreakTimeMinutes, Me.ItemForColour, Me.ItemForMaxMinutesAtMachine, Me.ItemForAlertypeString})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(599, 460)
        '
        'ItemForAlertName
        '
        Me.ItemForAlertName.Control = Me.AlertNameTextEdit
        Me.ItemForAlertName.Location = New System.Drawing.Point(0, 50)
        Me.ItemForAlertName.Name = "ItemForAlertName"
        Me.ItemForAlertName.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.ItemForAlertName.Size = New System.Drawing.Size(599, 60)
        Me.ItemForAlertName.Text = "Alert Name"
        Me.ItemForAlertName.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForMachineType
        '
        Me.ItemForMachineType.Control = Me.MachineTypeLookUpEdit
        Me.ItemForMachineType.Location = New System.Drawing.Point(0, 110)
        Me.ItemForMachineType.Name = "ItemForMachineType"
        Me.ItemForMachineType.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.ItemForMachineType.Size = New System.Drawing.Size(599, 60)
        Me.ItemForMachineType.Text = "Machine Type"
        Me.ItemForMachineType.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForNotification_ID
        '
        Me.ItemForNotification_ID.Control = Me.Notification_IDTextEdit
        Me.ItemForNotification_ID.Location = New System.Drawing.Point(0, 220)
        Me.ItemForNotification_ID.Name = "ItemForNotification_ID"
        Me.ItemForNotification_ID.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.ItemForNotification_ID.Size = New System.Drawing.Size(599, 60)
        Me.ItemForNotification_ID.Text = "Notification Number"
        Me.ItemForNotification_ID.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForCardedUncarded
        '
        Me.ItemForCardedUncarded.Control = Me.CardedUncardedImageComboBoxEdit
        Me.ItemForCardedUncarded.Location = New System.Drawing.Point(0, 280)
        Me.ItemForCardedUncarded.Name = "ItemForCardedUncarded"
        Me.ItemForCardedUncarded.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.ItemForCardedUncarded.Size = New System.Drawing.Size(599, 60)
        Me.ItemForCardedUncarded.Text = "Carded Uncarded"
        Me.ItemForCardedUncarded.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForMinMemberSessBreakTimeMinutes
        '
        Me.ItemForMinMemberSessBreakTimeMinutes.Control = Me.MinMemberSessBreakTimeMinutesTextEdit
        Me.ItemForMinMemberSessBreakTimeMinutes.Location = New System.Drawing.Point(0, 340)
        Me.ItemForMinMemberSessBreakTimeMinutes.Name = "ItemForMinMemberSessBreakTimeMinutes"
        Me.ItemForMinMemberSessBreakTimeMinutes.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMinMemberSessBreakTimeMinutes.Size = New System.Drawing.Size(599, 50)
        Me.ItemForMinMemberSessBreakTimeMinutes.Text = "Minimum  Session Break Time Minutes"
        Me.ItemForMinMemberSessBreakTimeMinutes.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForColour
        '
        Me.ItemForColour.Control = Me.ColourColorEdit
        Me.ItemForColour.Location = New System.Drawing.Point(0, 390)
        Me.ItemForColour.Name = "ItemForColour"
        Me.ItemForColour.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForColour.Size = New System.Drawing.Size(599, 70)
        Me.ItemForColour.Text = "Colour"
        Me.ItemForColour.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForMaxMinutesAtMachine
        '
        Me.ItemForMaxMinutesAtMachine.Control = Me.MaxMinutesAtMachineTextEdit
        Me.ItemForMaxMinutesAtMachine.Location = New System.Drawing.Point(0, 170)
        Me.ItemForMaxMinutesAtMachine.Name = "ItemForMaxMinutesAtMachine"
        Me.ItemForMaxMinutesAtMachine.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMaxMinutesAtMachine.Size = New System.Drawing.Size(599, 50)
        Me.ItemForMaxMinutesAtMachine.Text = "Max Minutes At Machine"
        Me.ItemForMaxMinutesAtMachine.TextSize = New System.Drawing.Size(181, 13)
        '
        'AlertypeStringTextEdit
        '
        Me.AlertypeStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PsAlertBindingSource, "AlertypeString", True))
        Me.AlertypeStringTextEdit.Location = New System.Drawing.Point(218, 25)
        Me.AlertypeStringTextEdit.MenuManager = Me.BarManager1
        Me.AlertypeStringTextEdit.Name = "AlertypeStringTextEdit"
        Me.AlertypeStringTextEdit.Properties.ReadOnly = True
        Me.AlertypeStringTextEdit.Size = New System.Drawing.Size(376, 20)
        Me.AlertypeStringTextEdit.StyleController = Me.DataLayoutControl1
        Me.AlertypeStringTextEdit.TabIndex = 19
        '
        'ItemForAlertypeString
        '
        Me.ItemForAlertypeString.Control = Me.AlertypeStringTextEdit
        Me.ItemForAlertypeString.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAlertypeString.Name = "ItemForAlertypeString"
        Me.ItemForAlertypeString.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAlertypeString.Size = New System.Drawing.Size(599, 50)
        Me.ItemForAlertypeString.Text = "Alert Type"
        Me.ItemForAlertypeString.TextSize = New System.Drawing.Size(181, 13)
        '
        'frmTimeatMachineEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(793, 638)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmTimeatMachineEdit"
        Me.Text = "Edit Time At Machine"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PsAlertBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.AlertNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Notification_IDTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardedUncardedImageComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColourColorEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxMinutesAtMachineTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinMemberSessBreakTimeMinutesTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMachineType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForNotification_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCardedUncarded, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinMemberSessBreakTimeMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxMinutesAtMachine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertypeStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertypeString, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PsAlertBindingSource As BindingSource
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents AlertNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Notification_IDTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MachineTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents CardedUncardedImageComboBoxEdit As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents ColourColorEdit As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForAlertName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMachineType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForNotification_ID As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForCardedUncarded As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMinMemberSessBreakTimeMinutes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForColour As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MaxMinutesAtMachineTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMaxMinutesAtMachine As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MinMemberSessBreakTimeMinutesTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AlertypeStringTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForAlertypeString As DevExpress.XtraLayout.LayoutControlItem
End Class
