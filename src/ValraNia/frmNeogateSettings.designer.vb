<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNeogateSettings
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
        Me.barEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.BarTestMessage = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarTelephone = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.IPAddressTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.NeogateSettingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RemotePortSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.ConnectionNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ReceiveBuffLenSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.SMSPortNoSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.UserIdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ReConnectSecondsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RegularConnectSecondsSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.TimeoutMSSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.AlwaysLogReadCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.SMSCentreNoSpinEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DecryptedPasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForIPAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRemotePort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForConnectionName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForReceiveBuffLen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSMSPortNo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSMSCentreNo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUserId = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForReConnectSeconds = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRegularConnectSeconds = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTimeoutMS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAlwaysLogRead = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDecryptedPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.EnabledCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ItemForEnabled = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NeogateSettingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RemotePortSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReceiveBuffLenSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSPortNoSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserIdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReConnectSecondsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RegularConnectSecondsSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeoutMSSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlwaysLogReadCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSCentreNoSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DecryptedPasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForConnectionName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForReceiveBuffLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSMSPortNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSMSCentreNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUserId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForReConnectSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRegularConnectSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlwaysLogRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDecryptedPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barEdit, Me.barTest, Me.BarStaticItem1, Me.BarTestMessage, Me.BarTelephone})
        Me.BarManager1.MaxItemId = 8
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barTest, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.BarTestMessage, "", False, True, True, 198), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.BarTelephone, "", False, True, True, 110, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barEdit
        '
        Me.barEdit.Caption = "Save"
        Me.barEdit.Id = 3
        Me.barEdit.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barEdit.Name = "barEdit"
        '
        'barTest
        '
        Me.barTest.Caption = "Test"
        Me.barTest.Id = 4
        Me.barTest.ImageOptions.Image = My.Resources.Resources.Wizard
        Me.barTest.Name = "barTest"
        '
        'BarTestMessage
        '
        Me.BarTestMessage.Caption = "BarEditItem1"
        Me.BarTestMessage.Edit = Me.RepositoryItemTextEdit1
        Me.BarTestMessage.EditValue = "Test Message"
        Me.BarTestMessage.Id = 6
        Me.BarTestMessage.Name = "BarTestMessage"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'BarTelephone
        '
        Me.BarTelephone.Caption = "SMS Number"
        Me.BarTelephone.Edit = Me.RepositoryItemTextEdit2
        Me.BarTelephone.EditValue = "0400000000"
        Me.BarTelephone.Id = 7
        Me.BarTelephone.Name = "BarTelephone"
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(845, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 782)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(845, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 742)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(845, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 742)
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
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 2
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "Test Mesage"
        Me.BarStaticItem1.Id = 5
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.IPAddressTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RemotePortSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ConnectionNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ReceiveBuffLenSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SMSPortNoSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UserIdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ReConnectSecondsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RegularConnectSecondsSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TimeoutMSSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AlwaysLogReadCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SMSCentreNoSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DecryptedPasswordTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EnabledCheckEdit)
        Me.DataLayoutControl1.DataSource = Me.NeogateSettingBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(54, 59)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(643, 520)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'IPAddressTextEdit
        '
        Me.IPAddressTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "IPAddress", True))
        Me.IPAddressTextEdit.Location = New System.Drawing.Point(157, 20)
        Me.IPAddressTextEdit.MenuManager = Me.BarManager1
        Me.IPAddressTextEdit.Name = "IPAddressTextEdit"
        Me.IPAddressTextEdit.Size = New System.Drawing.Size(466, 20)
        Me.IPAddressTextEdit.StyleController = Me.DataLayoutControl1
        Me.IPAddressTextEdit.TabIndex = 4
        '
        'NeogateSettingBindingSource
        '
        Me.NeogateSettingBindingSource.DataSource = GetType(DAL.OBJ.NeogateSetting)
        '
        'RemotePortSpinEdit
        '
        Me.RemotePortSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "RemotePort", True))
        Me.RemotePortSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.RemotePortSpinEdit.Location = New System.Drawing.Point(157, 60)
        Me.RemotePortSpinEdit.MenuManager = Me.BarManager1
        Me.RemotePortSpinEdit.Name = "RemotePortSpinEdit"
        Me.RemotePortSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RemotePortSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RemotePortSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RemotePortSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.[Default]
        Me.RemotePortSpinEdit.Properties.Mask.EditMask = "N0"
        Me.RemotePortSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RemotePortSpinEdit.Size = New System.Drawing.Size(466, 20)
        Me.RemotePortSpinEdit.StyleController = Me.DataLayoutControl1
        Me.RemotePortSpinEdit.TabIndex = 5
        '
        'ConnectionNameTextEdit
        '
        Me.ConnectionNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "ConnectionName", True))
        Me.ConnectionNameTextEdit.Location = New System.Drawing.Point(157, 100)
        Me.ConnectionNameTextEdit.MenuManager = Me.BarManager1
        Me.ConnectionNameTextEdit.Name = "ConnectionNameTextEdit"
        Me.ConnectionNameTextEdit.Size = New System.Drawing.Size(466, 20)
        Me.ConnectionNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.ConnectionNameTextEdit.TabIndex = 6
        '
        'ReceiveBuffLenSpinEdit
        '
        Me.ReceiveBuffLenSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "ReceiveBuffLen", True))
        Me.ReceiveBuffLenSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ReceiveBuffLenSpinEdit.Location = New System.Drawing.Point(157, 140)
        Me.ReceiveBuffLenSpinEdit.MenuManager = Me.BarManager1
        Me.ReceiveBuffLenSpinEdit.Name = "ReceiveBuffLenSpinEdit"
        Me.ReceiveBuffLenSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ReceiveBuffLenSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ReceiveBuffLenSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ReceiveBuffLenSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.[Default]
        Me.ReceiveBuffLenSpinEdit.Properties.Mask.EditMask = "N0"
        Me.ReceiveBuffLenSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ReceiveBuffLenSpinEdit.Size = New System.Drawing.Size(466, 20)
        Me.ReceiveBuffLenSpinEdit.StyleController = Me.DataLayoutControl1
        Me.ReceiveBuffLenSpinEdit.TabIndex = 7
        '
        'SMSPortNoSpinEdit
        '
        Me.SMSPortNoSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "SMSPortNo", True))
        Me.SMSPortNoSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.SMSPortNoSpinEdit.Location = New System.Drawing.Point(157, 180)
        Me.SMSPortNoSpinEdit.MenuManager = Me.BarManager1
        Me.SMSPortNoSpinEdit.Name = "SMSPortNoSpinEdit"
        Me.SMSPortNoSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.SMSPortNoSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.SMSPortNoSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SMSPortNoSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.[Default]
        Me.SMSPortNoSpinEdit.Properties.Mask.EditMask = "N0"
        Me.SMSPortNoSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.SMSPortNoSpinEdit.Size = New System.Drawing.Size(466, 20)
        Me.SMSPortNoSpinEdit.StyleController = Me.DataLayoutControl1
        Me.SMSPortNoSpinEdit.TabIndex = 8
        '
        'UserIdTextEdit
        '
        Me.UserIdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "UserId", True))
        Me.UserIdTextEdit.Location = New System.Drawing.Point(157, 300)
        Me.UserIdTextEdit.MenuManager = Me.BarManager1
        Me.UserIdTextEdit.Name = "UserIdTextEdit"
        Me.UserIdTextEdit.Size = New System.Drawing.Size(466, 20)
        Me.UserIdTextEdit.StyleController = Me.DataLayoutControl1
        Me.UserIdTextEdit.TabIndex = 11
        '
        'ReConnectSecondsTextEdit
        '
        Me.ReConnectSecondsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "ReConnectSeconds", True))
        Me.ReConnectSecondsTextEdit.Location = New System.Drawing.Point(157, 340)
        Me.ReConnectSecondsTextEdit.MenuManager = Me.BarManager1
        Me.ReConnectSecondsTextEdit.Name = "ReConnectSecondsTextEdit"
        Me.ReConnectSecondsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ReConnectSecondsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ReConnectSecondsTextEdit.Properties.Mask.EditMask = "N0"
        Me.ReConnectSecondsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ReConnectSecondsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ReConnectSecondsTextEdit.Size = New System.Drawing.Size(466, 20)
        Me.ReConnectSecondsTextEdit.StyleController = Me.DataLayoutControl1
        Me.ReConnectSecondsTextEdit.TabIndex = 12
        '
        'RegularConnectSecondsSpinEdit
        '
        Me.RegularConnectSecondsSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "RegularConnectSeconds", True))
        Me.RegularConnectSecondsSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.RegularConnectSecondsSpinEdit.Location = New System.Drawing.Point(157, 380)
        Me.RegularConnectSecondsSpinEdit.MenuManager = Me.BarManager1
        Me.RegularConnectSecondsSpinEdit.Name = "RegularConnectSecondsSpinEdit"
        Me.RegularConnectSecondsSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RegularConnectSecondsSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RegularConnectSecondsSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RegularConnectSecondsSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.[Default]
        Me.RegularConnectSecondsSpinEdit.Properties.Mask.EditMask = "N0"
        Me.RegularConnectSecondsSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RegularConnectSecondsSpinEdit.Size = New System.Drawing.Size(466, 20)
        Me.RegularConnectSecondsSpinEdit.StyleController = Me.DataLayoutControl1
        Me.RegularConnectSecondsSpinEdit.TabIndex = 13
        '
        'TimeoutMSSpinEdit
        '
        Me.TimeoutMSSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "TimeoutMS", True))
        Me.TimeoutMSSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TimeoutMSSpinEdit.Location = New System.Drawing.Point(157, 420)
        Me.TimeoutMSSpinEdit.MenuManager = Me.BarManager1
        Me.TimeoutMSSpinEdit.Name = "TimeoutMSSpinEdit"
        Me.TimeoutMSSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TimeoutMSSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TimeoutMSSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TimeoutMSSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.[Default]
        Me.TimeoutMSSpinEdit.Properties.Mask.EditMask = "N0"
        Me.TimeoutMSSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeoutMSSpinEdit.Size = New System.Drawing.Size(466, 20)
        Me.TimeoutMSSpinEdit.StyleController = Me.DataLayoutControl1
        Me.TimeoutMSSpinEdit.TabIndex = 14
        '
        'AlwaysLogReadCheckEdit
        '
        Me.AlwaysLogReadCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "AlwaysLogRead", True))
        Me.AlwaysLogReadCheckEdit.Location = New System.Drawing.Point(157, 460)
        Me.AlwaysLogReadCheckEdit.MenuManager = Me.BarManager1
        Me.AlwaysLogReadCheckEdit.Name = "AlwaysLogReadCheckEdit"
        Me.AlwaysLogReadCheckEdit.Properties.Caption = ""
        Me.AlwaysLogReadCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.AlwaysLogReadCheckEdit.Size = New System.Drawing.Size(154, 20)
        Me.AlwaysLogReadCheckEdit.StyleController = Me.DataLayoutControl1
        Me.AlwaysLogReadCheckEdit.TabIndex = 15
        '
        'SMSCentreNoSpinEdit
        '
        Me.SMSCentreNoSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "SMSCentreNo", True))
        Me.SMSCentreNoSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.SMSCentreNoSpinEdit.Location = New System.Drawing.Point(157, 220)
        Me.SMSCentreNoSpinEdit.MenuManager = Me.BarManager1
        Me.SMSCentreNoSpinEdit.Name = "SMSCentreNoSpinEdit"
        Me.SMSCentreNoSpinEdit.Size = New System.Drawing.Size(466, 20)
        Me.SMSCentreNoSpinEdit.StyleController = Me.DataLayoutControl1
        Me.SMSCentreNoSpinEdit.TabIndex = 9
        '
        'DecryptedPasswordTextEdit
        '
        Me.DecryptedPasswordTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "DecryptedPassword", True))
        Me.DecryptedPasswordTextEdit.Location = New System.Drawing.Point(157, 260)
        Me.DecryptedPasswordTextEdit.MenuManager = Me.BarManager1
        Me.DecryptedPasswordTextEdit.Name = "DecryptedPasswordTextEdit"
        Me.DecryptedPasswordTextEdit.Properties.UseSystemPasswordChar = True
        Me.DecryptedPasswordTextEdit.Size = New System.Drawing.Size(466, 20)
        Me.DecryptedPasswordTextEdit.StyleController = Me.DataLayoutControl1
        Me.DecryptedPasswordTextEdit.TabIndex = 16
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(643, 520)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForIPAddress, Me.ItemForRemotePort, Me.ItemForConnectionName, Me.ItemForReceiveBuffLen, Me.ItemForSMSPortNo, Me.ItemForSMSCentreNo, Me.ItemForUserId, Me.ItemForReConnectSeconds, Me.ItemForRegularConnectSeconds, Me.ItemForTimeoutMS, Me.ItemForAlwaysLogRead, Me.ItemForDecryptedPassword, Me.ItemForEnabled})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(623, 500)
        '
        'ItemForIPAddress
        '
        Me.ItemForIPAddress.Control = Me.IPAddressTextEdit
        Me.ItemForIPAddress.Location = New System.Drawing.Point(0, 0)
        Me.ItemForIPAddress.Name = "ItemForIPAddress"
        Me.ItemForIPAddress.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForIPAddress.Size = New System.Drawing.Size(623, 40)
        Me.ItemForIPAddress.Text = "IP Address"
        Me.ItemForIPAddress.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForRemotePort
        '
        Me.ItemForRemotePort.Control = Me.RemotePortSpinEdit
        Me.ItemForRemotePort.Location = New System.Drawing.Point(0, 40)
        Me.ItemForRemotePort.Name = "ItemForRemotePort"
        Me.ItemForRemotePort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRemotePort.Size = New System.Drawing.Size(623, 40)
        Me.ItemForRemotePort.Text = "Remote Port"
        Me.ItemForRemotePort.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForConnectionName
        '
        Me.ItemForConnectionName.Control = Me.ConnectionNameTextEdit
        Me.ItemForConnectionName.Location = New System.Drawing.Point(0, 80)
        Me.ItemForConnectionName.Name = "ItemForConnectionName"
        Me.ItemForConnectionName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForConnectionName.Size = New System.Drawing.Size(623, 40)
        Me.ItemForConnectionName.Text = "Connection Name"
        Me.ItemForConnectionName.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForReceiveBuffLen
        '
        Me.ItemForReceiveBuffLen.Control = Me.ReceiveBuffLenSpinEdit
        Me.ItemForReceiveBuffLen.Location = New System.Drawing.Point(0, 120)
        Me.ItemForReceiveBuffLen.Name = "ItemForReceiveBuffLen"
        Me.ItemForReceiveBuffLen.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForReceiveBuffLen.Size = New System.Drawing.Size(623, 40)
        Me.ItemForReceiveBuffLen.Text = "Receive Buff Len"
        Me.ItemForReceiveBuffLen.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForSMSPortNo
        '
        Me.ItemForSMSPortNo.Control = Me.SMSPortNoSpinEdit
        Me.ItemForSMSPortNo.Location = New System.Drawing.Point(0, 160)
        Me.ItemForSMSPortNo.Name = "ItemForSMSPortNo"
        Me.ItemForSMSPortNo.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSMSPortNo.Size = New System.Drawing.Size(623, 40)
        Me.ItemForSMSPortNo.Text = "SMS Port No"
        Me.ItemForSMSPortNo.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForSMSCentreNo
        '
        Me.ItemForSMSCentreNo.Control = Me.SMSCentreNoSpinEdit
        Me.ItemForSMSCentreNo.Location = New System.Drawing.Point(0, 200)
        Me.ItemForSMSCentreNo.Name = "ItemForSMSCentreNo"
        Me.ItemForSMSCentreNo.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSMSCentreNo.Size = New System.Drawing.Size(623, 40)
        Me.ItemForSMSCentreNo.Text = "SMS Centre No"
        Me.ItemForSMSCentreNo.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForUserId
        '
        Me.ItemForUserId.Control = Me.UserIdTextEdit
        Me.ItemForUserId.Location = New System.Drawing.Point(0, 280)
        Me.ItemForUserId.Name = "ItemForUserId"
        Me.ItemForUserId.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUserId.Size = New System.Drawing.Size(623, 40)
        Me.ItemForUserId.Text = "User Id"
        Me.ItemForUserId.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForReConnectSeconds
        '
        Me.ItemForReConnectSeconds.Control = Me.ReConnectSecondsTextEdit
        Me.ItemForReConnectSeconds.Location = New System.Drawing.Point(0, 320)
        Me.ItemForReConnectSeconds.Name = "ItemForReConnectSeconds"
        Me.ItemForReConnectSeconds.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForReConnectSeconds.Size = New System.Drawing.Size(623, 40)
        Me.ItemForReConnectSeconds.Text = "Re Connect Seconds"
        Me.ItemForReConnectSeconds.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForRegularConnectSeconds
        '
        Me.ItemForRegularConnectSeconds.Control = Me.RegularConnectSecondsSpinEdit
        Me.ItemForRegularConnectSeconds.Location = New System.Drawing.Point(0, 360)
        Me.ItemForRegularConnectSeconds.Name = "ItemForRegularConnectSeconds"
        Me.ItemForRegularConnectSeconds.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRegularConnectSeconds.Size = New System.Drawing.Size(623, 40)
        Me.ItemForRegularConnectSeconds.Text = "Regular Connect Seconds"
        Me.ItemForRegularConnectSeconds.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForTimeoutMS
        '
        Me.ItemForTimeoutMS.Control = Me.TimeoutMSSpinEdit
        Me.ItemForTimeoutMS.Location = New System.Drawing.Point(0, 400)
        Me.ItemForTimeoutMS.Name = "ItemForTimeoutMS"
        Me.ItemForTimeoutMS.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTimeoutMS.Size = New System.Drawing.Size(623, 40)
        Me.ItemForTimeoutMS.Text = "Timeout MS"
        Me.ItemForTimeoutMS.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForAlwaysLogRead
        '
        Me.ItemForAlwaysLogRead.Control = Me.AlwaysLogReadCheckEdit
        Me.ItemForAlwaysLogRead.Location = New System.Drawing.Point(0, 440)
        Me.ItemForAlwaysLogRead.Name = "ItemForAlwaysLogRead"
        Me.ItemForAlwaysLogRead.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAlwaysLogRead.Size = New System.Drawing.Size(311, 60)
        Me.ItemForAlwaysLogRead.Text = "Always Log Read"
        Me.ItemForAlwaysLogRead.TextSize = New System.Drawing.Size(125, 13)
        '
        'ItemForDecryptedPassword
        '
        Me.ItemForDecryptedPassword.Control = Me.DecryptedPasswordTextEdit
        Me.ItemForDecryptedPassword.Location = New System.Drawing.Point(0, 240)
        Me.ItemForDecryptedPassword.Name = "ItemForDecryptedPassword"
        Me.ItemForDecryptedPassword.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDecryptedPassword.Size = New System.Drawing.Size(623, 40)
        Me.ItemForDecryptedPassword.Text = "Password"
        Me.ItemForDecryptedPassword.TextSize = New System.Drawing.Size(125, 13)
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 635)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(845, 147)
        Me.ListBox1.TabIndex = 9
        '
        'EnabledCheckEdit
        '
        Me.EnabledCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NeogateSettingBindingSource, "Enabled", True))
        Me.EnabledCheckEdit.Location = New System.Drawing.Point(468, 460)
        Me.EnabledCheckEdit.MenuManager = Me.BarManager1
        Me.EnabledCheckEdit.Name = "EnabledCheckEdit"
        Me.EnabledCheckEdit.Properties.Caption = ""
        Me.EnabledCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.EnabledCheckEdit.Size = New System.Drawing.Size(155, 20)
        Me.EnabledCheckEdit.StyleController = Me.DataLayoutControl1
        Me.EnabledCheckEdit.TabIndex = 17
        '
        'ItemForEnabled
        '
        Me.ItemForEnabled.Control = Me.EnabledCheckEdit
        Me.ItemForEnabled.Location = New System.Drawing.Point(311, 440)
        Me.ItemForEnabled.Name = "ItemForEnabled"
        Me.ItemForEnabled.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForEnabled.Size = New System.Drawing.Size(312, 60)
        Me.ItemForEnabled.Text = "Enabled"
        Me.ItemForEnabled.TextSize = New System.Drawing.Size(125, 13)
        '
        'frmNeogateSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(845, 782)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmNeogateSettings"
        Me.Text = "SMS Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NeogateSettingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RemotePortSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReceiveBuffLenSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSPortNoSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserIdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReConnectSecondsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RegularConnectSecondsSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeoutMSSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlwaysLogReadCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSCentreNoSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DecryptedPasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForConnectionName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForReceiveBuffLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSMSPortNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSMSCentreNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUserId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForReConnectSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRegularConnectSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlwaysLogRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDecryptedPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents NeogateSettingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents IPAddressTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RemotePortSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ConnectionNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ReceiveBuffLenSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents SMSPortNoSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents UserIdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ReConnectSecondsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RegularConnectSecondsSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents TimeoutMSSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents AlwaysLogReadCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForIPAddress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRemotePort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForConnectionName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForReceiveBuffLen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSMSPortNo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSMSCentreNo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForUserId As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForReConnectSeconds As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRegularConnectSeconds As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForTimeoutMS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAlwaysLogRead As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SMSCentreNoSpinEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DecryptedPasswordTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForDecryptedPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarTestMessage As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarTelephone As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents EnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForEnabled As DevExpress.XtraLayout.LayoutControlItem
End Class
