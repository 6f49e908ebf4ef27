<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWirelyOutputTCPIP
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
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BasrSendTest = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.BarTest = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.AMNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AMConnectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EnabledCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.AlertTypesCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.EGMJackpotLevelsCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.JackpotThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForAMName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEnabled = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAlertTypes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEGMJackpotLevels = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForJackpotThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.IPlayerAlertBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EkeyValueBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.SocketTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ItemForSocketType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RemotePortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForRemotePort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.IPAddressTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForIPAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ListeningPortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForListeningPort = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EGMJackpotLevelsCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JackpotThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEGMJackpotLevels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForJackpotThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EkeyValueBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SocketTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSocketType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RemotePortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave, Me.BarTest, Me.BasrSendTest})
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BasrSendTest, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'BasrSendTest
        '
        Me.BasrSendTest.Caption = "Send Test Data"
        Me.BasrSendTest.Id = 5
        Me.BasrSendTest.ImageOptions.Image = My.Resources.Resources.Internet
        Me.BasrSendTest.Name = "BasrSendTest"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(867, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 778)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(867, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 738)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(867, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 738)
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "AddLinkEgm Notification"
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
        'BarTest
        '
        Me.BarTest.Caption = "Test"
        Me.BarTest.Id = 4
        Me.BarTest.ImageOptions.Image = My.Resources.Resources.Validation
        Me.BarTest.Name = "BarTest"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.AMNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EnabledCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AlertTypesCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EGMJackpotLevelsCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.JackpotThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SocketTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RemotePortTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.IPAddressTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ListeningPortTextEdit)
        Me.DataLayoutControl1.DataSource = Me.AMConnectionBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(60, 46)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(528, 522)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'AMNameTextEdit
        '
        Me.AMNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AMName", True))
        Me.AMNameTextEdit.Location = New System.Drawing.Point(131, 20)
        Me.AMNameTextEdit.MenuManager = Me.BarManager1
        Me.AMNameTextEdit.Name = "AMNameTextEdit"
        Me.AMNameTextEdit.Size = New System.Drawing.Size(377, 20)
        Me.AMNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AMNameTextEdit.TabIndex = 6
        '
        'AMConnectionBindingSource
        '
        Me.AMConnectionBindingSource.DataSource = GetType(DAL.OBJ.AMConnection)
        '
        'EnabledCheckEdit
        '
        Me.EnabledCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "Enabled", True))
        Me.EnabledCheckEdit.Location = New System.Drawing.Point(131, 100)
        Me.EnabledCheckEdit.MenuManager = Me.BarManager1
        Me.EnabledCheckEdit.Name = "EnabledCheckEdit"
        Me.EnabledCheckEdit.Properties.Caption = ""
        Me.EnabledCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.EnabledCheckEdit.Size = New System.Drawing.Size(377, 20)
        Me.EnabledCheckEdit.StyleController = Me.DataLayoutControl1
        Me.EnabledCheckEdit.TabIndex = 17
        '
        'AlertTypesCheckedComboBoxEdit
        '
        Me.AlertTypesCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AlertTypes", True))
        Me.AlertTypesCheckedComboBoxEdit.Location = New System.Drawing.Point(131, 60)
        Me.AlertTypesCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.AlertTypesCheckedComboBoxEdit.Name = "AlertTypesCheckedComboBoxEdit"
        Me.AlertTypesCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AlertTypesCheckedComboBoxEdit.Size = New System.Drawing.Size(377, 20)
        Me.AlertTypesCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.AlertTypesCheckedComboBoxEdit.TabIndex = 21
        '
        'EGMJackpotLevelsCheckedComboBoxEdit
        '
        Me.EGMJackpotLevelsCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "EGMJackpotLevels", True))
        Me.EGMJackpotLevelsCheckedComboBoxEdit.Location = New System.Drawing.Point(131, 140)
        Me.EGMJackpotLevelsCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.EGMJackpotLevelsCheckedComboBoxEdit.Name = "EGMJackpotLevelsCheckedComboBoxEdit"
        Me.EGMJackpotLevelsCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EGMJackpotLevelsCheckedComboBoxEdit.Size = New System.Drawing.Size(377, 20)
        Me.EGMJackpotLevelsCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.EGMJackpotLevelsCheckedComboBoxEdit.TabIndex = 31
        '
        'JackpotThresholdTextEdit
        '
        Me.JackpotThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "JackpotThreshold", True))
        Me.JackpotThresholdTextEdit.Location = New System.Drawing.Point(131, 180)
        Me.JackpotThresholdTextEdit.MenuManager = Me.BarManager1
        Me.JackpotThresholdTextEdit.Name = "JackpotThresholdTextEdit"
        Me.JackpotThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.JackpotThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.JackpotThresholdTextEdit.Properties.Mask.EditMask = "F"
        Me.JackpotThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.JackpotThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.JackpotThresholdTextEdit.Size = New System.Drawing.Size(377, 20)
        Me.JackpotThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.JackpotThresholdTextEdit.TabIndex = 32
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(528, 522)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForAMName, Me.ItemForEnabled, Me.ItemForAlertTypes, Me.ItemForEGMJackpotLevels, Me.ItemForJackpotThreshold, Me.ItemForSocketType, Me.ItemForRemotePort, Me.ItemForIPAddress, Me.ItemForListeningPort})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(508, 502)
        '
        'ItemForAMName
        '
        Me.ItemForAMName.Control = Me.AMNameTextEdit
        Me.ItemForAMName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAMName.Name = "ItemForAMName"
        Me.ItemForAMName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAMName.Size = New System.Drawing.Size(508, 40)
        Me.ItemForAMName.Text = "Connection  Name"
        Me.ItemForAMName.TextSize = New System.Drawing.Size(99, 13)
        '
        'ItemForEnabled
        '
        Me.ItemForEnabled.Control = Me.EnabledCheckEdit
        Me.ItemForEnabled.Location = New System.Drawing.Point(0, 80)
        Me.ItemForEnabled.Name = "ItemForEnabled"
        Me.ItemForEnabled.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForEnabled.Size = New System.Drawing.Size(508, 40)
        Me.ItemForEnabled.Text = "Enabled"
        Me.ItemForEnabled.TextSize = New System.Drawing.Size(99, 13)
        '
        'ItemForAlertTypes
        '
        Me.ItemForAlertTypes.Control = Me.AlertTypesCheckedComboBoxEdit
        Me.ItemForAlertTypes.Location = New System.Drawing.Point(0, 40)
        Me.ItemForAlertTypes.Name = "ItemForAlertTypes"
        Me.ItemForAlertTypes.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAlertTypes.Size = New System.Drawing.Size(508, 40)
        Me.ItemForAlertTypes.Text = "Output Types"
        Me.ItemForAlertTypes.TextSize = New System.Drawing.Size(99, 13)
        '
        'ItemForEGMJackpotLevels
        '
        Me.ItemForEGMJackpotLevels.Control = Me.EGMJackpotLevelsCheckedComboBoxEdit
        Me.ItemForEGMJackpotLevels.Location = New System.Drawing.Point(0, 120)
        Me.ItemForEGMJackpotLevels.Name = "ItemForEGMJackpotLevels"
        Me.ItemForEGMJackpotLevels.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForEGMJackpotLevels.Size = New System.Drawing.Size(508, 40)
        Me.ItemForEGMJackpotLevels.Text = "EGM Jackpot Levels"
        Me.ItemForEGMJackpotLevels.TextSize = New System.Drawing.Size(99, 13)
        '
        'ItemForJackpotThreshold
        '
        Me.ItemForJackpotThreshold.Control = Me.JackpotThresholdTextEdit
        Me.ItemForJackpotThreshold.Location = New System.Drawing.Point(0, 160)
        Me.ItemForJackpotThreshold.Name = "ItemForJackpotThreshold"
        Me.ItemForJackpotThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForJackpotThreshold.Size = New System.Drawing.Size(508, 40)
        Me.ItemForJackpotThreshold.Text = "Jackpot Threshold"
        Me.ItemForJackpotThreshold.TextSize = New System.Drawing.Size(99, 13)
        '
        'IPlayerAlertBindingSource
        '
        Me.IPlayerAlertBindingSource.DataSource = GetType(PSApp.IPlayerAlert)
        '
        'EkeyValueBindingSource
        '
        Me.EkeyValueBindingSource.DataSource = GetType(CR.KV.EKeyValue)
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 670)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(867, 108)
        Me.ListBox1.TabIndex = 10
        '
        'SocketTypeLookUpEdit
        '
        Me.SocketTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "SocketType", True))
        Me.SocketTypeLookUpEdit.Location = New System.Drawing.Point(131, 220)
        Me.SocketTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.SocketTypeLookUpEdit.Name = "SocketTypeLookUpEdit"
        Me.SocketTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.SocketTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.SocketTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SocketTypeLookUpEdit.Properties.NullText = ""
        Me.SocketTypeLookUpEdit.Properties.PopupSizeable = False
        Me.SocketTypeLookUpEdit.Size = New System.Drawing.Size(377, 20)
        Me.SocketTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.SocketTypeLookUpEdit.TabIndex = 33
        '
        'ItemForSocketType
        '
        Me.ItemForSocketType.Control = Me.SocketTypeLookUpEdit
        Me.ItemForSocketType.Location = New System.Drawing.Point(0, 200)
        Me.ItemForSocketType.Name = "ItemForSocketType"
        Me.ItemForSocketType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSocketType.Size = New System.Drawing.Size(508, 40)
        Me.ItemForSocketType.Text = "Socket Type"
        Me.ItemForSocketType.TextSize = New System.Drawing.Size(99, 13)
        '
        'RemotePortTextEdit
        '
        Me.RemotePortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RemotePort", True))
        Me.RemotePortTextEdit.Location = New System.Drawing.Point(131, 300)
        Me.RemotePortTextEdit.MenuManager = Me.BarManager1
        Me.RemotePortTextEdit.Name = "RemotePortTextEdit"
        Me.RemotePortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RemotePortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RemotePortTextEdit.Properties.Mask.EditMask = "N0"
        Me.RemotePortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RemotePortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RemotePortTextEdit.Size = New System.Drawing.Size(377, 20)
        Me.RemotePortTextEdit.StyleController = Me.DataLayoutControl1
        Me.RemotePortTextEdit.TabIndex = 34
        '
        'ItemForRemotePort
        '
        Me.ItemForRemotePort.Control = Me.RemotePortTextEdit
        Me.ItemForRemotePort.Location = New System.Drawing.Point(0, 280)
        Me.ItemForRemotePort.Name = "ItemForRemotePort"
        Me.ItemForRemotePort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRemotePort.Size = New System.Drawing.Size(508, 40)
        Me.ItemForRemotePort.Text = "Remote Port"
        Me.ItemForRemotePort.TextSize = New System.Drawing.Size(99, 13)
        '
        'IPAddressTextEdit
        '
        Me.IPAddressTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "IPAddress", True))
        Me.IPAddressTextEdit.Location = New System.Drawing.Point(131, 260)
        Me.IPAddressTextEdit.MenuManager = Me.BarManager1
        Me.IPAddressTextEdit.Name = "IPAddressTextEdit"
        Me.IPAddressTextEdit.Size = New System.Drawing.Size(377, 20)
        Me.IPAddressTextEdit.StyleController = Me.DataLayoutControl1
        Me.IPAddressTextEdit.TabIndex = 35
        '
        'ItemForIPAddress
        '
        Me.ItemForIPAddress.Control = Me.IPAddressTextEdit
        Me.ItemForIPAddress.Location = New System.Drawing.Point(0, 240)
        Me.ItemForIPAddress.Name = "ItemForIPAddress"
        Me.ItemForIPAddress.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForIPAddress.Size = New System.Drawing.Size(508, 40)
        Me.ItemForIPAddress.Text = "IP Address"
        Me.ItemForIPAddress.TextSize = New System.Drawing.Size(99, 13)
        '
        'ListeningPortTextEdit
        '
        Me.ListeningPortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "ListeningPort", True))
        Me.ListeningPortTextEdit.Location = New System.Drawing.Point(131, 340)
        Me.ListeningPortTextEdit.MenuManager = Me.BarManager1
        Me.ListeningPortTextEdit.Name = "ListeningPortTextEdit"
        Me.ListeningPortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ListeningPortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ListeningPortTextEdit.Properties.Mask.EditMask = "N0"
        Me.ListeningPortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ListeningPortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ListeningPortTextEdit.Size = New System.Drawing.Size(377, 20)
        Me.ListeningPortTextEdit.StyleController = Me.DataLayoutControl1
        Me.ListeningPortTextEdit.TabIndex = 36
        '
        'ItemForListeningPort
        '
        Me.ItemForListeningPort.Control = Me.ListeningPortTextEdit
        Me.ItemForListeningPort.Location = New System.Drawing.Point(0, 320)
        Me.ItemForListeningPort.Name = "ItemForListeningPort"
        Me.ItemForListeningPort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForListeningPort.Size = New System.Drawing.Size(508, 182)
        Me.ItemForListeningPort.Text = "Listening Port"
        Me.ItemForListeningPort.TextSize = New System.Drawing.Size(99, 13)
        '
        'frmWirelyOutputTCPIP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(867, 778)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmWirelyOutputTCPIP"
        Me.Text = "Edit Wirely Output Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EGMJackpotLevelsCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JackpotThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEGMJackpotLevels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForJackpotThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EkeyValueBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SocketTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSocketType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RemotePortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents AMConnectionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents AMNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForAMName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EkeyValueBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents IPlayerAlertBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents EnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForEnabled As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AlertTypesCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ItemForAlertTypes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents BasrSendTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EGMJackpotLevelsCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ItemForEGMJackpotLevels As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents JackpotThresholdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForJackpotThreshold As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SocketTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents RemotePortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IPAddressTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForSocketType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRemotePort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForIPAddress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ListeningPortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForListeningPort As DevExpress.XtraLayout.LayoutControlItem
End Class
