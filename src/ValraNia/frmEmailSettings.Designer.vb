<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailSettings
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
		Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
		Me.AddressFromTextEdit = New DevExpress.XtraEditors.TextEdit()
		Me.EmailSettingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
		Me.HostnameTextEdit = New DevExpress.XtraEditors.TextEdit()
		Me.UserNameTextEdit = New DevExpress.XtraEditors.TextEdit()
		Me.PortTextEdit = New DevExpress.XtraEditors.TextEdit()
		Me.IsGmailCheckEdit = New DevExpress.XtraEditors.CheckEdit()
		Me.DecryptedPasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
		Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.ItemForAddressFrom = New DevExpress.XtraLayout.LayoutControlItem()
		Me.ItemForHostname = New DevExpress.XtraLayout.LayoutControlItem()
		Me.ItemForUserName = New DevExpress.XtraLayout.LayoutControlItem()
		Me.ItemForPort = New DevExpress.XtraLayout.LayoutControlItem()
		Me.ItemForIsGmail = New DevExpress.XtraLayout.LayoutControlItem()
		Me.ItemForDecryptedPassword = New DevExpress.XtraLayout.LayoutControlItem()
		Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
		Me.Bar1 = New DevExpress.XtraBars.Bar()
		Me.barSave = New DevExpress.XtraBars.BarButtonItem()
		Me.BarMailAddress = New DevExpress.XtraBars.BarEditItem()
		Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
		Me.barTestEmail = New DevExpress.XtraBars.BarButtonItem()
		Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
		Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
		Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
		Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
		CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.DataLayoutControl1.SuspendLayout()
		CType(Me.AddressFromTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.EmailSettingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.HostnameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UserNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.IsGmailCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DecryptedPasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ItemForAddressFrom, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ItemForHostname, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ItemForUserName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ItemForPort, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ItemForIsGmail, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ItemForDecryptedPassword, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DataLayoutControl1
		'
		Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
		Me.DataLayoutControl1.Controls.Add(Me.AddressFromTextEdit)
		Me.DataLayoutControl1.Controls.Add(Me.HostnameTextEdit)
		Me.DataLayoutControl1.Controls.Add(Me.UserNameTextEdit)
		Me.DataLayoutControl1.Controls.Add(Me.PortTextEdit)
		Me.DataLayoutControl1.Controls.Add(Me.IsGmailCheckEdit)
		Me.DataLayoutControl1.Controls.Add(Me.DecryptedPasswordTextEdit)
		Me.DataLayoutControl1.DataSource = Me.EmailSettingBindingSource
		Me.DataLayoutControl1.Location = New System.Drawing.Point(54, 76)
		Me.DataLayoutControl1.Name = "DataLayoutControl1"
		Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
		Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
		Me.DataLayoutControl1.Size = New System.Drawing.Size(643, 349)
		Me.DataLayoutControl1.TabIndex = 4
		Me.DataLayoutControl1.Text = "DataLayoutControl1"
		'
		'AddressFromTextEdit
		'
		Me.AddressFromTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EmailSettingBindingSource, "AddressFrom", True))
		Me.AddressFromTextEdit.Location = New System.Drawing.Point(94, 25)
		Me.AddressFromTextEdit.Name = "AddressFromTextEdit"
		Me.AddressFromTextEdit.Size = New System.Drawing.Size(524, 20)
		Me.AddressFromTextEdit.StyleController = Me.DataLayoutControl1
		Me.AddressFromTextEdit.TabIndex = 4
		'
		'EmailSettingBindingSource
		'
		Me.EmailSettingBindingSource.DataSource = GetType(DAL.OBJ.EmailSetting)
		'
		'HostnameTextEdit
		'
		Me.HostnameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EmailSettingBindingSource, "Hostname", True))
		Me.HostnameTextEdit.Location = New System.Drawing.Point(94, 75)
		Me.HostnameTextEdit.Name = "HostnameTextEdit"
		Me.HostnameTextEdit.Size = New System.Drawing.Size(524, 20)
		Me.HostnameTextEdit.StyleController = Me.DataLayoutControl1
		Me.HostnameTextEdit.TabIndex = 5
		'
		'UserNameTextEdit
		'
		Me.UserNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EmailSettingBindingSource, "UserName", True))
		Me.UserNameTextEdit.Location = New System.Drawing.Point(94, 125)
		Me.UserNameTextEdit.Name = "UserNameTextEdit"
		Me.UserNameTextEdit.Size = New System.Drawing.Size(524, 20)
		Me.UserNameTextEdit.StyleController = Me.DataLayoutControl1
		Me.UserNameTextEdit.TabIndex = 6
		'
		'PortTextEdit
		'
		Me.PortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EmailSettingBindingSource, "Port", True))
		Me.PortTextEdit.Location = New System.Drawing.Point(94, 175)
		Me.PortTextEdit.Name = "PortTextEdit"
		Me.PortTextEdit.Properties.Appearance.Options.UseTextOptions = True
		Me.PortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.PortTextEdit.Properties.Mask.EditMask = "N0"
		Me.PortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
		Me.PortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
		Me.PortTextEdit.Size = New System.Drawing.Size(524, 20)
		Me.PortTextEdit.StyleController = Me.DataLayoutControl1
		Me.PortTextEdit.TabIndex = 8
		'
		'IsGmailCheckEdit
		'
		Me.IsGmailCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EmailSettingBindingSource, "IsGmail", True))
		Me.IsGmailCheckEdit.Location = New System.Drawing.Point(94, 225)
		Me.IsGmailCheckEdit.Name = "IsGmailCheckEdit"
		Me.IsGmailCheckEdit.Properties.Caption = ""
		Me.IsGmailCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
		Me.IsGmailCheckEdit.Size = New System.Drawing.Size(524, 19)
		Me.IsGmailCheckEdit.StyleController = Me.DataLayoutControl1
		Me.IsGmailCheckEdit.TabIndex = 9
		'
		'DecryptedPasswordTextEdit
		'
		Me.DecryptedPasswordTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EmailSettingBindingSource, "DecryptedPassword", True))
		Me.DecryptedPasswordTextEdit.Location = New System.Drawing.Point(94, 274)
		Me.DecryptedPasswordTextEdit.Name = "DecryptedPasswordTextEdit"
		Me.DecryptedPasswordTextEdit.Properties.UseSystemPasswordChar = True
		Me.DecryptedPasswordTextEdit.Size = New System.Drawing.Size(524, 20)
		Me.DecryptedPasswordTextEdit.StyleController = Me.DataLayoutControl1
		Me.DecryptedPasswordTextEdit.TabIndex = 10
		'
		'LayoutControlGroup1
		'
		Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
		Me.LayoutControlGroup1.GroupBordersVisible = False
		Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
		Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
		Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
		Me.LayoutControlGroup1.Size = New System.Drawing.Size(643, 349)
		Me.LayoutControlGroup1.TextVisible = False
		'
		'LayoutControlGroup2
		'
		Me.LayoutControlGroup2.AllowDrawBackground = False
		Me.LayoutControlGroup2.GroupBordersVisible = False
		Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForAddressFrom, Me.ItemForHostname, Me.ItemForUserName, Me.ItemForPort, Me.ItemForIsGmail, Me.ItemForDecryptedPassword})
		Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
		Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
		Me.LayoutControlGroup2.Size = New System.Drawing.Size(623, 329)
		'
		'ItemForAddressFrom
		'
		Me.ItemForAddressFrom.Control = Me.AddressFromTextEdit
		Me.ItemForAddressFrom.Location = New System.Drawing.Point(0, 0)
		Me.ItemForAddressFrom.Name = "ItemForAddressFrom"
		Me.ItemForAddressFrom.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
		Me.ItemForAddressFrom.Size = New System.Drawing.Size(623, 50)
		Me.ItemForAddressFrom.Text = "Address From"
		Me.ItemForAddressFrom.TextSize = New System.Drawing.Size(66, 13)
		'
		'ItemForHostname
		'
		Me.ItemForHostname.Control = Me.HostnameTextEdit
		Me.ItemForHostname.Location = New System.Drawing.Point(0, 50)
		Me.ItemForHostname.Name = "ItemForHostname"
		Me.ItemForHostname.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
		Me.ItemForHostname.Size = New System.Drawing.Size(623, 50)
		Me.ItemForHostname.Text = "Hostname"
		Me.ItemForHostname.TextSize = New System.Drawing.Size(66, 13)
		'
		'ItemForUserName
		'
		Me.ItemForUserName.Control = Me.UserNameTextEdit
		Me.ItemForUserName.Location = New System.Drawing.Point(0, 100)
		Me.ItemForUserName.Name = "ItemForUserName"
		Me.ItemForUserName.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
		Me.ItemForUserName.Size = New System.Drawing.Size(623, 50)
		Me.ItemForUserName.Text = "User Name"
		Me.ItemForUserName.TextSize = New System.Drawing.Size(66, 13)
		'
		'ItemForPort
		'
		Me.ItemForPort.Control = Me.PortTextEdit
		Me.ItemForPort.Location = New System.Drawing.Point(0, 150)
		Me.ItemForPort.Name = "ItemForPort"
		Me.ItemForPort.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
		Me.ItemForPort.Size = New System.Drawing.Size(623, 50)
		Me.ItemForPort.Text = "Port"
		Me.ItemForPort.TextSize = New System.Drawing.Size(66, 13)
		'
		'ItemForIsGmail
		'
		Me.ItemForIsGmail.Control = Me.IsGmailCheckEdit
		Me.ItemForIsGmail.Location = New System.Drawing.Point(0, 200)
		Me.ItemForIsGmail.Name = "ItemForIsGmail"
		Me.ItemForIsGmail.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
		Me.ItemForIsGmail.Size = New System.Drawing.Size(623, 49)
		Me.ItemForIsGmail.Text = "Is Gmail"
		Me.ItemForIsGmail.TextSize = New System.Drawing.Size(66, 13)
		'
		'ItemForDecryptedPassword
		'
		Me.ItemForDecryptedPassword.Control = Me.DecryptedPasswordTextEdit
		Me.ItemForDecryptedPassword.Location = New System.Drawing.Point(0, 249)
		Me.ItemForDecryptedPassword.Name = "ItemForDecryptedPassword"
		Me.ItemForDecryptedPassword.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
		Me.ItemForDecryptedPassword.Size = New System.Drawing.Size(623, 80)
		Me.ItemForDecryptedPassword.Text = "Password"
		Me.ItemForDecryptedPassword.TextSize = New System.Drawing.Size(66, 13)
		'
		'BarManager1
		'
		Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
		Me.BarManager1.DockControls.Add(Me.barDockControlTop)
		Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
		Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
		Me.BarManager1.DockControls.Add(Me.barDockControlRight)
		Me.BarManager1.Form = Me
		Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave, Me.barTestEmail, Me.BarMailAddress})
		Me.BarManager1.MaxItemId = 6
		Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1})
		'
		'Bar1
		'
		Me.Bar1.BarName = "Tools"
		Me.Bar1.DockCol = 0
		Me.Bar1.DockRow = 0
		Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
		Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.BarMailAddress, "", False, True, True, 171, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barTestEmail, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
		Me.Bar1.Text = "Tools"
		'
		'barSave
		'
		Me.barSave.Caption = "Save"
		Me.barSave.Id = 3
		Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
		Me.barSave.Name = "barSave"
		'
		'BarMailAddress
		'
		Me.BarMailAddress.Caption = "Test Email Address"
		Me.BarMailAddress.Edit = Me.RepositoryItemTextEdit1
		Me.BarMailAddress.Id = 5
		Me.BarMailAddress.Name = "BarMailAddress"
		'
		'RepositoryItemTextEdit1
		'
		Me.RepositoryItemTextEdit1.AutoHeight = False
		Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
		'
		'barTestEmail
		'
		Me.barTestEmail.Caption = "Test Email"
		Me.barTestEmail.Id = 4
		Me.barTestEmail.ImageOptions.Image = My.Resources.Resources._32_Mail
		Me.barTestEmail.Name = "barTestEmail"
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
		Me.barDockControlTop.Size = New System.Drawing.Size(833, 47)
		'
		'barDockControlBottom
		'
		Me.barDockControlBottom.CausesValidation = False
		Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.barDockControlBottom.Location = New System.Drawing.Point(0, 485)
		Me.barDockControlBottom.Manager = Me.BarManager1
		Me.barDockControlBottom.Size = New System.Drawing.Size(833, 0)
		'
		'barDockControlLeft
		'
		Me.barDockControlLeft.CausesValidation = False
		Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
		Me.barDockControlLeft.Location = New System.Drawing.Point(0, 47)
		Me.barDockControlLeft.Manager = Me.BarManager1
		Me.barDockControlLeft.Size = New System.Drawing.Size(0, 438)
		'
		'barDockControlRight
		'
		Me.barDockControlRight.CausesValidation = False
		Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
		Me.barDockControlRight.Location = New System.Drawing.Point(833, 47)
		Me.barDockControlRight.Manager = Me.BarManager1
		Me.barDockControlRight.Size = New System.Drawing.Size(0, 438)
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
		'frmEmailSettings
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.ClientSize = New System.Drawing.Size(833, 485)
		Me.Controls.Add(Me.DataLayoutControl1)
		Me.Controls.Add(Me.barDockControlLeft)
		Me.Controls.Add(Me.barDockControlRight)
		Me.Controls.Add(Me.barDockControlBottom)
		Me.Controls.Add(Me.barDockControlTop)
		Me.Name = "frmEmailSettings"
		Me.Text = "Edit Email Settings"
		CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.DataLayoutControl1.ResumeLayout(False)
		CType(Me.AddressFromTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.EmailSettingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.HostnameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UserNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IsGmailCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DecryptedPasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ItemForAddressFrom, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ItemForHostname, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ItemForUserName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ItemForPort, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ItemForIsGmail, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ItemForDecryptedPassword, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
	Friend WithEvents EmailSettingBindingSource As System.Windows.Forms.BindingSource
	Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents AddressFromTextEdit As DevExpress.XtraEditors.TextEdit
	Friend WithEvents HostnameTextEdit As DevExpress.XtraEditors.TextEdit
	Friend WithEvents UserNameTextEdit As DevExpress.XtraEditors.TextEdit
	Friend WithEvents PortTextEdit As DevExpress.XtraEditors.TextEdit
	Friend WithEvents IsGmailCheckEdit As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents ItemForAddressFrom As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents ItemForHostname As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents ItemForUserName As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents ItemForPort As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents ItemForIsGmail As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents DecryptedPasswordTextEdit As DevExpress.XtraEditors.TextEdit
	Friend WithEvents ItemForDecryptedPassword As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
	Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
	Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarMailAddress As DevExpress.XtraBars.BarEditItem
	Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
	Friend WithEvents barTestEmail As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
End Class
