<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDbSettings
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
        Me.BarTestCon = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSetRootPath = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barsavePlayerTrax = New DevExpress.XtraBars.BarButtonItem()
        Me.DataBaseSettingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.SQLServiceNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DatabaseTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ServerNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.User_IdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.UseWindowsAuthenticationCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.IsMainAppClientCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.CashTaxRootPathTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForSQLServiceName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDatabase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForServerName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUser_Id = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUseWindowsAuthentication = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForIsMainAppClient = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCashTaxRootPath = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataBaseSettingsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.SQLServiceNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServerNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.User_IdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseWindowsAuthenticationCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsMainAppClientCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CashTaxRootPathTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSQLServiceName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForServerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUser_Id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUseWindowsAuthentication, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForIsMainAppClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCashTaxRootPath, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSave, Me.BarExit, Me.BarTestCon, Me.barsavePlayerTrax, Me.BarSetRootPath})
        Me.BarManager1.MaxItemId = 5
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarTestCon, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSetRootPath, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.CausesValidation = True
        Me.barSave.Id = 0
        Me.barSave.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarTestCon
        '
        Me.BarTestCon.Caption = "Test Connection"
        Me.BarTestCon.Id = 2
        Me.BarTestCon.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Shape_Perpendicular_Line
        Me.BarTestCon.Name = "BarTestCon"
        '
        'BarSetRootPath
        '
        Me.BarSetRootPath.Caption = "Set SelteTo Root Path"
        Me.BarSetRootPath.Id = 4
        Me.BarSetRootPath.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Folder_Open
        Me.BarSetRootPath.Name = "BarSetRootPath"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 1
        Me.BarExit.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.barDockControlTop.Size = New System.Drawing.Size(1298, 78)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 969)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1298, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 78)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 891)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1298, 78)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 891)
        '
        'barsavePlayerTrax
        '
        Me.barsavePlayerTrax.Caption = "Save PlayerTrax DataBase Settings"
        Me.barsavePlayerTrax.Id = 3
        Me.barsavePlayerTrax.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Save
        Me.barsavePlayerTrax.Name = "barsavePlayerTrax"
        '
        'DataBaseSettingsBindingSource
        '
        Me.DataBaseSettingsBindingSource.DataSource = GetType(NMPApp.AmRegistry.DataBaseSettings)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.SQLServiceNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DatabaseTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.PasswordTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ServerNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.User_IdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UseWindowsAuthenticationCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.IsMainAppClientCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CashTaxRootPathTextEdit)
        Me.DataLayoutControl1.DataSource = Me.DataBaseSettingsBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(88, 190)
        Me.DataLayoutControl1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(1144, 715)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'SQLServiceNameTextEdit
        '
        Me.SQLServiceNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "SQLServiceName", True))
        Me.SQLServiceNameTextEdit.Location = New System.Drawing.Point(338, 38)
        Me.SQLServiceNameTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.SQLServiceNameTextEdit.MenuManager = Me.BarManager1
        Me.SQLServiceNameTextEdit.Name = "SQLServiceNameTextEdit"
        Me.SQLServiceNameTextEdit.Size = New System.Drawing.Size(766, 40)
        Me.SQLServiceNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.SQLServiceNameTextEdit.TabIndex = 4
        '
        'DatabaseTextEdit
        '
        Me.DatabaseTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "Database", True))
        Me.DatabaseTextEdit.Location = New System.Drawing.Point(338, 116)
        Me.DatabaseTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.DatabaseTextEdit.MenuManager = Me.BarManager1
        Me.DatabaseTextEdit.Name = "DatabaseTextEdit"
        Me.DatabaseTextEdit.Size = New System.Drawing.Size(766, 40)
        Me.DatabaseTextEdit.StyleController = Me.DataLayoutControl1
        Me.DatabaseTextEdit.TabIndex = 5
        '
        'PasswordTextEdit
        '
        Me.PasswordTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "Password", True))
        Me.PasswordTextEdit.Location = New System.Drawing.Point(338, 194)
        Me.PasswordTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.PasswordTextEdit.MenuManager = Me.BarManager1
        Me.PasswordTextEdit.Name = "PasswordTextEdit"
        Me.PasswordTextEdit.Properties.UseSystemPasswordChar = True
        Me.PasswordTextEdit.Size = New System.Drawing.Size(766, 40)
        Me.PasswordTextEdit.StyleController = Me.DataLayoutControl1
        Me.PasswordTextEdit.TabIndex = 6
        '
        'ServerNameTextEdit
        '
        Me.ServerNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "ServerName", True))
        Me.ServerNameTextEdit.Location = New System.Drawing.Point(338, 272)
        Me.ServerNameTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ServerNameTextEdit.MenuManager = Me.BarManager1
        Me.ServerNameTextEdit.Name = "ServerNameTextEdit"
        Me.ServerNameTextEdit.Size = New System.Drawing.Size(766, 40)
        Me.ServerNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.ServerNameTextEdit.TabIndex = 7
        '
        'User_IdTextEdit
        '
        Me.User_IdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "User_Id", True))
        Me.User_IdTextEdit.Location = New System.Drawing.Point(338, 350)
        Me.User_IdTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.User_IdTextEdit.MenuManager = Me.BarManager1
        Me.User_IdTextEdit.Name = "User_IdTextEdit"
        Me.User_IdTextEdit.Size = New System.Drawing.Size(766, 40)
        Me.User_IdTextEdit.StyleController = Me.DataLayoutControl1
        Me.User_IdTextEdit.TabIndex = 8
        '
        'UseWindowsAuthenticationCheckEdit
        '
        Me.UseWindowsAuthenticationCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "UseWindowsAuthentication", True))
        Me.UseWindowsAuthenticationCheckEdit.Location = New System.Drawing.Point(338, 428)
        Me.UseWindowsAuthenticationCheckEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UseWindowsAuthenticationCheckEdit.MenuManager = Me.BarManager1
        Me.UseWindowsAuthenticationCheckEdit.Name = "UseWindowsAuthenticationCheckEdit"
        Me.UseWindowsAuthenticationCheckEdit.Properties.Caption = ""
        Me.UseWindowsAuthenticationCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.UseWindowsAuthenticationCheckEdit.Size = New System.Drawing.Size(766, 40)
        Me.UseWindowsAuthenticationCheckEdit.StyleController = Me.DataLayoutControl1
        Me.UseWindowsAuthenticationCheckEdit.TabIndex = 9
        '
        'IsMainAppClientCheckEdit
        '
        Me.IsMainAppClientCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "IsMainAppClient", True))
        Me.IsMainAppClientCheckEdit.Location = New System.Drawing.Point(338, 506)
        Me.IsMainAppClientCheckEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.IsMainAppClientCheckEdit.MenuManager = Me.BarManager1
        Me.IsMainAppClientCheckEdit.Name = "IsMainAppClientCheckEdit"
        Me.IsMainAppClientCheckEdit.Properties.Caption = ""
        Me.IsMainAppClientCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.IsMainAppClientCheckEdit.Size = New System.Drawing.Size(766, 40)
        Me.IsMainAppClientCheckEdit.StyleController = Me.DataLayoutControl1
        Me.IsMainAppClientCheckEdit.TabIndex = 10
        '
        'CashTaxRootPathTextEdit
        '
        Me.CashTaxRootPathTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "CashTaxRootPath", True))
        Me.CashTaxRootPathTextEdit.Location = New System.Drawing.Point(348, 594)
        Me.CashTaxRootPathTextEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CashTaxRootPathTextEdit.MenuManager = Me.BarManager1
        Me.CashTaxRootPathTextEdit.Name = "CashTaxRootPathTextEdit"
        Me.CashTaxRootPathTextEdit.Size = New System.Drawing.Size(746, 40)
        Me.CashTaxRootPathTextEdit.StyleController = Me.DataLayoutControl1
        Me.CashTaxRootPathTextEdit.TabIndex = 11
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1144, 715)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForSQLServiceName, Me.ItemForDatabase, Me.ItemForPassword, Me.ItemForServerName, Me.ItemForUser_Id, Me.ItemForUseWindowsAuthentication, Me.ItemForIsMainAppClient, Me.ItemForCashTaxRootPath})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1104, 677)
        '
        'ItemForSQLServiceName
        '
        Me.ItemForSQLServiceName.Control = Me.SQLServiceNameTextEdit
        Me.ItemForSQLServiceName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForSQLServiceName.Name = "ItemForSQLServiceName"
        Me.ItemForSQLServiceName.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 19, 19)
        Me.ItemForSQLServiceName.Size = New System.Drawing.Size(1104, 78)
        Me.ItemForSQLServiceName.Text = "SQL Service Name"
        Me.ItemForSQLServiceName.TextSize = New System.Drawing.Size(274, 25)
        '
        'ItemForDatabase
        '
        Me.ItemForDatabase.Control = Me.DatabaseTextEdit
        Me.ItemForDatabase.Location = New System.Drawing.Point(0, 78)
        Me.ItemForDatabase.Name = "ItemForDatabase"
        Me.ItemForDatabase.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 19, 19)
        Me.ItemForDatabase.Size = New System.Drawing.Size(1104, 78)
        Me.ItemForDatabase.Text = "Database"
        Me.ItemForDatabase.TextSize = New System.Drawing.Size(274, 25)
        '
        'ItemForPassword
        '
        Me.ItemForPassword.Control = Me.PasswordTextEdit
        Me.ItemForPassword.Location = New System.Drawing.Point(0, 156)
        Me.ItemForPassword.Name = "ItemForPassword"
        Me.ItemForPassword.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 19, 19)
        Me.ItemForPassword.Size = New System.Drawing.Size(1104, 78)
        Me.ItemForPassword.Text = "Password"
        Me.ItemForPassword.TextSize = New System.Drawing.Size(274, 25)
        '
        'ItemForServerName
        '
        Me.ItemForServerName.Control = Me.ServerNameTextEdit
        Me.ItemForServerName.Location = New System.Drawing.Point(0, 234)
        Me.ItemForServerName.Name = "ItemForServerName"
        Me.ItemForServerName.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 19, 19)
        Me.ItemForServerName.Size = New System.Drawing.Size(1104, 78)
        Me.ItemForServerName.Text = "Server Name"
        Me.ItemForServerName.TextSize = New System.Drawing.Size(274, 25)
        '
        'ItemForUser_Id
        '
        Me.ItemForUser_Id.Control = Me.User_IdTextEdit
        Me.ItemForUser_Id.Location = New System.Drawing.Point(0, 312)
        Me.ItemForUser_Id.Name = "ItemForUser_Id"
        Me.ItemForUser_Id.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 19, 19)
        Me.ItemForUser_Id.Size = New System.Drawing.Size(1104, 78)
        Me.ItemForUser_Id.Text = "User_Id"
        Me.ItemForUser_Id.TextSize = New System.Drawing.Size(274, 25)
        '
        'ItemForUseWindowsAuthentication
        '
        Me.ItemForUseWindowsAuthentication.Control = Me.UseWindowsAuthenticationCheckEdit
        Me.ItemForUseWindowsAuthentication.Location = New System.Drawing.Point(0, 390)
        Me.ItemForUseWindowsAuthentication.Name = "ItemForUseWindowsAuthentication"
        Me.ItemForUseWindowsAuthentication.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 19, 19)
        Me.ItemForUseWindowsAuthentication.Size = New System.Drawing.Size(1104, 78)
        Me.ItemForUseWindowsAuthentication.Text = "Use Windows Authentication"
        Me.ItemForUseWindowsAuthentication.TextSize = New System.Drawing.Size(274, 25)
        '
        'ItemForIsMainAppClient
        '
        Me.ItemForIsMainAppClient.Control = Me.IsMainAppClientCheckEdit
        Me.ItemForIsMainAppClient.Location = New System.Drawing.Point(0, 468)
        Me.ItemForIsMainAppClient.Name = "ItemForIsMainAppClient"
        Me.ItemForIsMainAppClient.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 19, 19)
        Me.ItemForIsMainAppClient.Size = New System.Drawing.Size(1104, 78)
        Me.ItemForIsMainAppClient.Text = "Is Main App Client"
        Me.ItemForIsMainAppClient.TextSize = New System.Drawing.Size(274, 25)
        '
        'ItemForCashTaxRootPath
        '
        Me.ItemForCashTaxRootPath.Control = Me.CashTaxRootPathTextEdit
        Me.ItemForCashTaxRootPath.Location = New System.Drawing.Point(0, 546)
        Me.ItemForCashTaxRootPath.Name = "ItemForCashTaxRootPath"
        Me.ItemForCashTaxRootPath.Padding = New DevExpress.XtraLayout.Utils.Padding(30, 30, 29, 29)
        Me.ItemForCashTaxRootPath.Size = New System.Drawing.Size(1104, 131)
        Me.ItemForCashTaxRootPath.Text = "Cash Tax Root Path"
        Me.ItemForCashTaxRootPath.TextSize = New System.Drawing.Size(274, 25)
        '
        'frmDbSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ValraNia.My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1298, 969)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "frmDbSettings"
        Me.Text = "Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataBaseSettingsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.SQLServiceNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServerNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.User_IdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseWindowsAuthenticationCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsMainAppClientCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CashTaxRootPathTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSQLServiceName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForServerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUser_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUseWindowsAuthentication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForIsMainAppClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCashTaxRootPath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarTestCon As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents DataBaseSettingsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SQLServiceNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DatabaseTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PasswordTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ServerNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents User_IdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents UseWindowsAuthenticationCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForSQLServiceName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForDatabase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForServerName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForUser_Id As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForUseWindowsAuthentication As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents IsMainAppClientCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForIsMainAppClient As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents barsavePlayerTrax As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CashTaxRootPathTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForCashTaxRootPath As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarSetRootPath As DevExpress.XtraBars.BarButtonItem
End Class
