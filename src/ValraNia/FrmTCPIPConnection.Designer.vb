<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTCPIPConnection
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
        Me.SocketTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ListeningPortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RegularWaitSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RemotePortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RetryConnectwaitSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.IPAddressTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TimeoutMSTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RemoteIPsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PlayerTraxFilterCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.IPlayerAlertBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FilterCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.EkeyValueBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EnabledCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.MnimumJackPotDecTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DisablePlayerAlertsCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.DisableAMLAlertsCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForAMName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSocketType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForListeningPort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRegularWaitSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRemotePort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRetryConnectwaitSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForIPAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTimeoutMS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRemoteIPs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPlayerTraxFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEnabled = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMnimumJackPotDec = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDisableAMLAlerts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDisablePlayerAlerts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.AlertTypesCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.ItemForAlertTypes = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SocketTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RegularWaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RemotePortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RetryConnectwaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeoutMSTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RemoteIPsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PlayerTraxFilterCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EkeyValueBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MnimumJackPotDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DisablePlayerAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DisableAMLAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSocketType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRegularWaitSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRetryConnectwaitSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRemoteIPs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPlayerTraxFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMnimumJackPotDec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDisableAMLAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDisablePlayerAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertTypes, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave, Me.BarTest})
        Me.BarManager1.MaxItemId = 5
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
        Me.barDockControlTop.Size = New System.Drawing.Size(840, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 768)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(840, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 728)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(840, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 728)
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
        Me.DataLayoutControl1.Controls.Add(Me.SocketTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ListeningPortTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RegularWaitSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RemotePortTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RetryConnectwaitSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.IPAddressTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TimeoutMSTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RemoteIPsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.PlayerTraxFilterCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FilterCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EnabledCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MnimumJackPotDecTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DisablePlayerAlertsCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DisableAMLAlertsCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AlertTypesCheckedComboBoxEdit)
        Me.DataLayoutControl1.DataSource = Me.AMConnectionBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(54, 76)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(643, 638)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'AMNameTextEdit
        '
        Me.AMNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AMName", True))
        Me.AMNameTextEdit.Location = New System.Drawing.Point(151, 25)
        Me.AMNameTextEdit.MenuManager = Me.BarManager1
        Me.AMNameTextEdit.Name = "AMNameTextEdit"
        Me.AMNameTextEdit.Size = New System.Drawing.Size(467, 20)
        Me.AMNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AMNameTextEdit.TabIndex = 6
        '
        'AMConnectionBindingSource
        '
        Me.AMConnectionBindingSource.DataSource = GetType(DAL.OBJ.AMConnection)
        '
        'SocketTypeLookUpEdit
        '
        Me.SocketTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "SocketType", True))
        Me.SocketTypeLookUpEdit.Location = New System.Drawing.Point(146, 120)
        Me.SocketTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.SocketTypeLookUpEdit.Name = "SocketTypeLookUpEdit"
        Me.SocketTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.SocketTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.SocketTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SocketTypeLookUpEdit.Properties.NullText = ""
        Me.SocketTypeLookUpEdit.Properties.PopupSizeable = False
        Me.SocketTypeLookUpEdit.Size = New System.Drawing.Size(477, 20)
        Me.SocketTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.SocketTypeLookUpEdit.TabIndex = 7
        '
        'ListeningPortTextEdit
        '
        Me.ListeningPortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "ListeningPort", True))
        Me.ListeningPortTextEdit.Location = New System.Drawing.Point(146, 160)
        Me.ListeningPortTextEdit.MenuManager = Me.BarManager1
        Me.ListeningPortTextEdit.Name = "ListeningPortTextEdit"
        Me.ListeningPortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ListeningPortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ListeningPortTextEdit.Properties.Mask.EditMask = "N0"
        Me.ListeningPortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ListeningPortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ListeningPortTextEdit.Size = New System.Drawing.Size(477, 20)
        Me.ListeningPortTextEdit.StyleController = Me.DataLayoutControl1
        Me.ListeningPortTextEdit.TabIndex = 8
        '
        'RegularWaitSecsTextEdit
        '
        Me.RegularWaitSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RegularWaitSecs", True))
        Me.RegularWaitSecsTextEdit.Location = New System.Drawing.Point(146, 200)
        Me.RegularWaitSecsTextEdit.MenuManager = Me.BarManager1
        Me.RegularWaitSecsTextEdit.Name = "RegularWaitSecsTextEdit"
        Me.RegularWaitSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RegularWaitSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RegularWaitSecsTextEdit.Properties.Mask.EditMask = "N0"
        Me.RegularWaitSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RegularWaitSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RegularWaitSecsTextEdit.Size = New System.Drawing.Size(477, 20)
        Me.RegularWaitSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.RegularWaitSecsTextEdit.TabIndex = 9
        '
        'RemotePortTextEdit
        '
        Me.RemotePortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RemotePort", True))
        Me.RemotePortTextEdit.Location = New System.Drawing.Point(146, 240)
        Me.RemotePortTextEdit.MenuManager = Me.BarManager1
        Me.RemotePortTextEdit.Name = "RemotePortTextEdit"
        Me.RemotePortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RemotePortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RemotePortTextEdit.Properties.Mask.EditMask = "N0"
        Me.RemotePortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RemotePortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RemotePortTextEdit.Size = New System.Drawing.Size(477, 20)
        Me.RemotePortTextEdit.StyleController = Me.DataLayoutControl1
        Me.RemotePortTextEdit.TabIndex = 10
        '
        'RetryConnectwaitSecsTextEdit
        '
        Me.RetryConnectwaitSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RetryConnectwaitSecs", True))
        Me.RetryConnectwaitSecsTextEdit.Location = New System.Drawing.Point(146, 280)
        Me.RetryConnectwaitSecsTextEdit.MenuManager = Me.BarManager1
        Me.RetryConnectwaitSecsTextEdit.Name = "RetryConnectwaitSecsTextEdit"
        Me.RetryConnectwaitSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RetryConnectwaitSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.EditMask = "N0"
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RetryConnectwaitSecsTextEdit.Size = New System.Drawing.Size(477, 20)
        Me.RetryConnectwaitSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.RetryConnectwaitSecsTextEdit.TabIndex = 11
        '
        'IPAddressTextEdit
        '
        Me.IPAddressTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "IPAddress", True))
        Me.IPAddressTextEdit.Location = New System.Drawing.Point(146, 320)
        Me.IPAddressTextEdit.MenuManager = Me.BarManager1
        Me.IPAddressTextEdit.Name = "IPAddressTextEdit"
        Me.IPAddressTextEdit.Size = New System.Drawing.Size(477, 20)
        Me.IPAddressTextEdit.StyleController = Me.DataLayoutControl1
        Me.IPAddressTextEdit.TabIndex = 12
        '
        'TimeoutMSTextEdit
        '
        Me.TimeoutMSTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "TimeoutMS", True))
        Me.TimeoutMSTextEdit.Location = New System.Drawing.Point(146, 360)
        Me.TimeoutMSTextEdit.MenuManager = Me.BarManager1
        Me.TimeoutMSTextEdit.Name = "TimeoutMSTextEdit"
        Me.TimeoutMSTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TimeoutMSTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TimeoutMSTextEdit.Properties.Mask.EditMask = "N0"
        Me.TimeoutMSTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TimeoutMSTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeoutMSTextEdit.Size = New System.Drawing.Size(477, 20)
        Me.TimeoutMSTextEdit.StyleController = Me.DataLayoutControl1
        Me.TimeoutMSTextEdit.TabIndex = 13
        '
        'RemoteIPsTextEdit
        '
        Me.RemoteIPsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RemoteIPs", True))
        Me.RemoteIPsTextEdit.Location = New System.Drawing.Point(146, 400)
        Me.RemoteIPsTextEdit.MenuManager = Me.BarManager1
        Me.RemoteIPsTextEdit.Name = "RemoteIPsTextEdit"
        Me.RemoteIPsTextEdit.Size = New System.Drawing.Size(477, 20)
        Me.RemoteIPsTextEdit.StyleController = Me.DataLayoutControl1
        Me.RemoteIPsTextEdit.TabIndex = 14
        '
        'PlayerTraxFilterCheckedComboBoxEdit
        '
        Me.PlayerTraxFilterCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "PlayerTraxFilter", True))
        Me.PlayerTraxFilterCheckedComboBoxEdit.Location = New System.Drawing.Point(146, 480)
        Me.PlayerTraxFilterCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.PlayerTraxFilterCheckedComboBoxEdit.Name = "PlayerTraxFilterCheckedComboBoxEdit"
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.DataSource = Me.IPlayerAlertBindingSource
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.DisplayMember = "AlertName"
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.ValueMember = "PrimaryKey"
        Me.PlayerTraxFilterCheckedComboBoxEdit.Size = New System.Drawing.Size(477, 20)
        Me.PlayerTraxFilterCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.PlayerTraxFilterCheckedComboBoxEdit.TabIndex = 15
        '
        'IPlayerAlertBindingSource
        '
        Me.IPlayerAlertBindingSource.DataSource = GetType(PSApp.IPlayerAlert)
        '
        'FilterCheckedComboBoxEdit
        '
        Me.FilterCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "Filter", True))
        Me.FilterCheckedComboBoxEdit.Location = New System.Drawing.Point(146, 440)
        Me.FilterCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.FilterCheckedComboBoxEdit.Name = "FilterCheckedComboBoxEdit"
        Me.FilterCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FilterCheckedComboBoxEdit.Properties.DataSource = Me.EkeyValueBindingSource
        Me.FilterCheckedComboBoxEdit.Properties.DisplayMember = "Value"
        Me.FilterCheckedComboBoxEdit.Properties.ValueMember = "Key"
        Me.FilterCheckedComboBoxEdit.Size = New System.Drawing.Size(477, 20)
        Me.FilterCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.FilterCheckedComboBoxEdit.TabIndex = 16
        '
        'EkeyValueBindingSource
        '
        Me.EkeyValueBindingSource.DataSource = GetType(CR.KV.EKeyValue)
        '
        'EnabledCheckEdit
        '
        Me.EnabledCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "Enabled", True))
        Me.EnabledCheckEdit.Location = New System.Drawing.Point(146, 520)
        Me.EnabledCheckEdit.MenuManager = Me.BarManager1
        Me.EnabledCheckEdit.Name = "EnabledCheckEdit"
        Me.EnabledCheckEdit.Properties.Caption = ""
        Me.EnabledCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.EnabledCheckEdit.Size = New System.Drawing.Size(60, 20)
        Me.EnabledCheckEdit.StyleController = Me.DataLayoutControl1
        Me.EnabledCheckEdit.TabIndex = 17
        '
        'MnimumJackPotDecTextEdit
        '
        Me.MnimumJackPotDecTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "MnimumJackPotDec", True))
        Me.MnimumJackPotDecTextEdit.Location = New System.Drawing.Point(146, 560)
        Me.MnimumJackPotDecTextEdit.MenuManager = Me.BarManager1
        Me.MnimumJackPotDecTextEdit.Name = "MnimumJackPotDecTextEdit"
        Me.MnimumJackPotDecTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MnimumJackPotDecTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MnimumJackPotDecTextEdit.Properties.Mask.EditMask = "F"
        Me.MnimumJackPotDecTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MnimumJackPotDecTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MnimumJackPotDecTextEdit.Size = New System.Drawing.Size(477, 20)
        Me.MnimumJackPotDecTextEdit.StyleController = Me.DataLayoutControl1
        Me.MnimumJackPotDecTextEdit.TabIndex = 18
        '
        'DisablePlayerAlertsCheckEdit
        '
        Me.DisablePlayerAlertsCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "DisablePlayerAlerts", True))
        Me.DisablePlayerAlertsCheckEdit.Location = New System.Drawing.Point(352, 520)
        Me.DisablePlayerAlertsCheckEdit.MenuManager = Me.BarManager1
        Me.DisablePlayerAlertsCheckEdit.Name = "DisablePlayerAlertsCheckEdit"
        Me.DisablePlayerAlertsCheckEdit.Properties.Caption = ""
        Me.DisablePlayerAlertsCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.DisablePlayerAlertsCheckEdit.Size = New System.Drawing.Size(61, 20)
        Me.DisablePlayerAlertsCheckEdit.StyleController = Me.DataLayoutControl1
        Me.DisablePlayerAlertsCheckEdit.TabIndex = 19
        '
        'DisableAMLAlertsCheckEdit
        '
        Me.DisableAMLAlertsCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "DisableAMLAlerts", True))
        Me.DisableAMLAlertsCheckEdit.Location = New System.Drawing.Point(559, 520)
        Me.DisableAMLAlertsCheckEdit.MenuManager = Me.BarManager1
        Me.DisableAMLAlertsCheckEdit.Name = "DisableAMLAlertsCheckEdit"
        Me.DisableAMLAlertsCheckEdit.Properties.Caption = ""
        Me.DisableAMLAlertsCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.DisableAMLAlertsCheckEdit.Size = New System.Drawing.Size(64, 20)
        Me.DisableAMLAlertsCheckEdit.StyleController = Me.DataLayoutControl1
        Me.DisableAMLAlertsCheckEdit.TabIndex = 20
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(643, 638)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForAMName, Me.ItemForSocketType, Me.ItemForListeningPort, Me.ItemForRegularWaitSecs, Me.ItemForRemotePort, Me.ItemForRetryConnectwaitSecs, Me.ItemForIPAddress, Me.ItemForTimeoutMS, Me.ItemForRemoteIPs, Me.ItemForPlayerTraxFilter, Me.ItemForFilter, Me.ItemForEnabled, Me.ItemForMnimumJackPotDec, Me.ItemForDisableAMLAlerts, Me.ItemForDisablePlayerAlerts, Me.ItemForAlertTypes})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(623, 618)
        '
        'ItemForAMName
        '
        Me.ItemForAMName.Control = Me.AMNameTextEdit
        Me.ItemForAMName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAMName.Name = "ItemForAMName"
        Me.ItemForAMName.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAMName.Size = New System.Drawing.Size(623, 50)
        Me.ItemForAMName.Text = "Connection  Name"
        Me.ItemForAMName.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForSocketType
        '
        Me.ItemForSocketType.Control = Me.SocketTypeLookUpEdit
        Me.ItemForSocketType.Location = New System.Drawing.Point(0, 100)
        Me.ItemForSocketType.Name = "ItemForSocketType"
        Me.ItemForSocketType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSocketType.Size = New System.Drawing.Size(623, 40)
        Me.ItemForSocketType.Text = "Socket Type"
        Me.ItemForSocketType.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForListeningPort
        '
        Me.ItemForListeningPort.Control = Me.ListeningPortTextEdit
        Me.ItemForListeningPort.Location = New System.Drawing.Point(0, 140)
        Me.ItemForListeningPort.Name = "ItemForListeningPort"
        Me.ItemForListeningPort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForListeningPort.Size = New System.Drawing.Size(623, 40)
        Me.ItemForListeningPort.Text = "Listening Port"
        Me.ItemForListeningPort.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRegularWaitSecs
        '
        Me.ItemForRegularWaitSecs.Control = Me.RegularWaitSecsTextEdit
        Me.ItemForRegularWaitSecs.Location = New System.Drawing.Point(0, 180)
        Me.ItemForRegularWaitSecs.Name = "ItemForRegularWaitSecs"
        Me.ItemForRegularWaitSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRegularWaitSecs.Size = New System.Drawing.Size(623, 40)
        Me.ItemForRegularWaitSecs.Text = "Regular Wait Secs"
        Me.ItemForRegularWaitSecs.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRemotePort
        '
        Me.ItemForRemotePort.Control = Me.RemotePortTextEdit
        Me.ItemForRemotePort.Location = New System.Drawing.Point(0, 220)
        Me.ItemForRemotePort.Name = "ItemForRemotePort"
        Me.ItemForRemotePort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRemotePort.Size = New System.Drawing.Size(623, 40)
        Me.ItemForRemotePort.Text = "Remote Port"
        Me.ItemForRemotePort.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRetryConnectwaitSecs
        '
        Me.ItemForRetryConnectwaitSecs.Control = Me.RetryConnectwaitSecsTextEdit
        Me.ItemForRetryConnectwaitSecs.Location = New System.Drawing.Point(0, 260)
        Me.ItemForRetryConnectwaitSecs.Name = "ItemForRetryConnectwaitSecs"
        Me.ItemForRetryConnectwaitSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRetryConnectwaitSecs.Size = New System.Drawing.Size(623, 40)
        Me.ItemForRetryConnectwaitSecs.Text = "Retry Connectwait Secs"
        Me.ItemForRetryConnectwaitSecs.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForIPAddress
        '
        Me.ItemForIPAddress.Control = Me.IPAddressTextEdit
        Me.ItemForIPAddress.Location = New System.Drawing.Point(0, 300)
        Me.ItemForIPAddress.Name = "ItemForIPAddress"
        Me.ItemForIPAddress.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForIPAddress.Size = New System.Drawing.Size(623, 40)
        Me.ItemForIPAddress.Text = "IP Address"
        Me.ItemForIPAddress.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForTimeoutMS
        '
        Me.ItemForTimeoutMS.Control = Me.TimeoutMSTextEdit
        Me.ItemForTimeoutMS.Location = New System.Drawing.Point(0, 340)
        Me.ItemForTimeoutMS.Name = "ItemForTimeoutMS"
        Me.ItemForTimeoutMS.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTimeoutMS.Size = New System.Drawing.Size(623, 40)
        Me.ItemForTimeoutMS.Text = "Timeout MS"
        Me.ItemForTimeoutMS.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRemoteIPs
        '
        Me.ItemForRemoteIPs.Control = Me.RemoteIPsTextEdit
        Me.ItemForRemoteIPs.Location = New System.Drawing.Point(0, 380)
        Me.ItemForRemoteIPs.Name = "ItemForRemoteIPs"
        Me.ItemForRemoteIPs.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRemoteIPs.Size = New System.Drawing.Size(623, 40)
        Me.ItemForRemoteIPs.Text = "Remote IPs"
        Me.ItemForRemoteIPs.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForPlayerTraxFilter
        '
        Me.ItemForPlayerTraxFilter.Control = Me.PlayerTraxFilterCheckedComboBoxEdit
        Me.ItemForPlayerTraxFilter.Location = New System.Drawing.Point(0, 460)
        Me.ItemForPlayerTraxFilter.Name = "ItemForPlayerTraxFilter"
        Me.ItemForPlayerTraxFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForPlayerTraxFilter.Size = New System.Drawing.Size(623, 40)
        Me.ItemForPlayerTraxFilter.Text = "PlayTrax Filter"
        Me.ItemForPlayerTraxFilter.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForFilter
        '
        Me.ItemForFilter.Control = Me.FilterCheckedComboBoxEdit
        Me.ItemForFilter.Location = New System.Drawing.Point(0, 420)
        Me.ItemForFilter.Name = "ItemForFilter"
        Me.ItemForFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFilter.Size = New System.Drawing.Size(623, 40)
        Me.ItemForFilter.Text = "AML Filter"
        Me.ItemForFilter.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForEnabled
        '
        Me.ItemForEnabled.Control = Me.EnabledCheckEdit
        Me.ItemForEnabled.Location = New System.Drawing.Point(0, 500)
        Me.ItemForEnabled.Name = "ItemForEnabled"
        Me.ItemForEnabled.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForEnabled.Size = New System.Drawing.Size(206, 40)
        Me.ItemForEnabled.Text = "Enabled"
        Me.ItemForEnabled.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForMnimumJackPotDec
        '
        Me.ItemForMnimumJackPotDec.Control = Me.MnimumJackPotDecTextEdit
        Me.ItemForMnimumJackPotDec.Location = New System.Drawing.Point(0, 540)
        Me.ItemForMnimumJackPotDec.Name = "ItemForMnimumJackPotDec"
        Me.ItemForMnimumJackPotDec.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMnimumJackPotDec.Size = New System.Drawing.Size(623, 78)
        Me.ItemForMnimumJackPotDec.Text = "Minimum Jackpot"
        Me.ItemForMnimumJackPotDec.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForDisableAMLAlerts
        '
        Me.ItemForDisableAMLAlerts.Control = Me.DisableAMLAlertsCheckEdit
        Me.ItemForDisableAMLAlerts.Location = New System.Drawing.Point(413, 500)
        Me.ItemForDisableAMLAlerts.Name = "ItemForDisableAMLAlerts"
        Me.ItemForDisableAMLAlerts.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDisableAMLAlerts.Size = New System.Drawing.Size(210, 40)
        Me.ItemForDisableAMLAlerts.Text = "Disable AML Alerts"
        Me.ItemForDisableAMLAlerts.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForDisablePlayerAlerts
        '
        Me.ItemForDisablePlayerAlerts.Control = Me.DisablePlayerAlertsCheckEdit
        Me.ItemForDisablePlayerAlerts.Location = New System.Drawing.Point(206, 500)
        Me.ItemForDisablePlayerAlerts.Name = "ItemForDisablePlayerAlerts"
        Me.ItemForDisablePlayerAlerts.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDisablePlayerAlerts.Size = New System.Drawing.Size(207, 40)
        Me.ItemForDisablePlayerAlerts.Text = "Disable Player Alerts"
        Me.ItemForDisablePlayerAlerts.TextSize = New System.Drawing.Size(114, 13)
        '
        'AlertTypesCheckedComboBoxEdit
        '
        Me.AlertTypesCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AlertTypes", True))
        Me.AlertTypesCheckedComboBoxEdit.Location = New System.Drawing.Point(151, 75)
        Me.AlertTypesCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.AlertTypesCheckedComboBoxEdit.Name = "AlertTypesCheckedComboBoxEdit"
        Me.AlertTypesCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AlertTypesCheckedComboBoxEdit.Size = New System.Drawing.Size(467, 20)
        Me.AlertTypesCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.AlertTypesCheckedComboBoxEdit.TabIndex = 21
        '
        'ItemForAlertTypes
        '
        Me.ItemForAlertTypes.Control = Me.AlertTypesCheckedComboBoxEdit
        Me.ItemForAlertTypes.Location = New System.Drawing.Point(0, 50)
        Me.ItemForAlertTypes.Name = "ItemForAlertTypes"
        Me.ItemForAlertTypes.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAlertTypes.Size = New System.Drawing.Size(623, 50)
        Me.ItemForAlertTypes.Text = "Alert Types"
        Me.ItemForAlertTypes.TextSize = New System.Drawing.Size(114, 13)
        '
        'FrmTCPIPConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(840, 768)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "FrmTCPIPConnection"
        Me.Text = "Edit Connection Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SocketTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RegularWaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RemotePortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RetryConnectwaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeoutMSTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RemoteIPsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PlayerTraxFilterCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EkeyValueBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MnimumJackPotDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DisablePlayerAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DisableAMLAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSocketType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRegularWaitSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRetryConnectwaitSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRemoteIPs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPlayerTraxFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMnimumJackPotDec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDisableAMLAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDisablePlayerAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertTypes, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents AMConnectionBindingSource As BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents AMNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForAMName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SocketTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ListeningPortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RegularWaitSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RemotePortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RetryConnectwaitSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IPAddressTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TimeoutMSTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForSocketType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForListeningPort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRegularWaitSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRemotePort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRetryConnectwaitSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForIPAddress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForTimeoutMS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RemoteIPsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForRemoteIPs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PlayerTraxFilterCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ItemForPlayerTraxFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EkeyValueBindingSource As BindingSource
    Friend WithEvents IPlayerAlertBindingSource As BindingSource
    Friend WithEvents FilterCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ItemForFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForEnabled As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MnimumJackPotDecTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMnimumJackPotDec As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DisablePlayerAlertsCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents DisableAMLAlertsCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForDisableAMLAlerts As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForDisablePlayerAlerts As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AlertTypesCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ItemForAlertTypes As DevExpress.XtraLayout.LayoutControlItem
End Class
