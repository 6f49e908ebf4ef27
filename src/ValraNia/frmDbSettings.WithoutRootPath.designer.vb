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
        Me.barsavePlayerTrax = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DataBaseSettingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.SQLServiceNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DatabaseTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ServerNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.User_IdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.UseWindowsAuthenticationCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.IsMainAppClientCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForSQLServiceName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDatabase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForServerName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUser_Id = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUseWindowsAuthentication = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForIsMainAppClient = New DevExpress.XtraLayout.LayoutControlItem()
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
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSQLServiceName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForServerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUser_Id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUseWindowsAuthentication, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForIsMainAppClient, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSave, Me.BarExit, Me.BarTestCon, Me.barsavePlayerTrax})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarTestCon, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.Id = 0
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarTestCon
        '
        Me.BarTestCon.Caption = "Test Connection"
        Me.BarTestCon.Id = 2
        Me.BarTestCon.ImageOptions.Image = My.Resources.Resources.Shape_Perpendicular_Line
        Me.BarTestCon.Name = "BarTestCon"
        '
        'barsavePlayerTrax
        '
        Me.barsavePlayerTrax.Caption = "Save PlayerTrax DataBase Settings"
        Me.barsavePlayerTrax.Id = 3
        Me.barsavePlayerTrax.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barsavePlayerTrax.Name = "barsavePlayerTrax"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 1
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(651, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 450)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(651, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 410)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(651, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 410)
        '
        'DataBaseSettingsBindingSource
        '
        Me.DataBaseSettingsBindingSource.DataSource = GetType(ELTENORApp.AmRegistry.DataBaseSettings)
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
        Me.DataLayoutControl1.DataSource = Me.DataBaseSettingsBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(44, 99)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(546, 308)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'SQLServiceNameTextEdit
        '
        Me.SQLServiceNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "SQLServiceName", True))
        Me.SQLServiceNameTextEdit.Location = New System.Drawing.Point(169, 20)
        Me.SQLServiceNameTextEdit.MenuManager = Me.BarManager1
        Me.SQLServiceNameTextEdit.Name = "SQLServiceNameTextEdit"
        Me.SQLServiceNameTextEdit.Size = New System.Drawing.Size(357, 20)
        Me.SQLServiceNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.SQLServiceNameTextEdit.TabIndex = 4
        '
        'DatabaseTextEdit
        '
        Me.DatabaseTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "Database", True))
        Me.DatabaseTextEdit.Location = New System.Drawing.Point(169, 60)
        Me.DatabaseTextEdit.MenuManager = Me.BarManager1
        Me.DatabaseTextEdit.Name = "DatabaseTextEdit"
        Me.DatabaseTextEdit.Size = New System.Drawing.Size(357, 20)
        Me.DatabaseTextEdit.StyleController = Me.DataLayoutControl1
        Me.DatabaseTextEdit.TabIndex = 5
        '
        'PasswordTextEdit
        '
        Me.PasswordTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "Password", True))
        Me.PasswordTextEdit.Location = New System.Drawing.Point(169, 100)
        Me.PasswordTextEdit.MenuManager = Me.BarManager1
        Me.PasswordTextEdit.Name = "PasswordTextEdit"
        Me.PasswordTextEdit.Properties.UseSystemPasswordChar = True
        Me.PasswordTextEdit.Size = New System.Drawing.Size(357, 20)
        Me.PasswordTextEdit.StyleController = Me.DataLayoutControl1
        Me.PasswordTextEdit.TabIndex = 6
        '
        'ServerNameTextEdit
        '
        Me.ServerNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "ServerName", True))
        Me.ServerNameTextEdit.Location = New System.Drawing.Point(169, 140)
        Me.ServerNameTextEdit.MenuManager = Me.BarManager1
        Me.ServerNameTextEdit.Name = "ServerNameTextEdit"
        Me.ServerNameTextEdit.Size = New System.Drawing.Size(357, 20)
        Me.ServerNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.ServerNameTextEdit.TabIndex = 7
        '
        'User_IdTextEdit
        '
        Me.User_IdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "User_Id", True))
        Me.User_IdTextEdit.Location = New System.Drawing.Point(169, 180)
        Me.User_IdTextEdit.MenuManager = Me.BarManager1
        Me.User_IdTextEdit.Name = "User_IdTextEdit"
        Me.User_IdTextEdit.Size = New System.Drawing.Size(357, 20)
        Me.User_IdTextEdit.StyleController = Me.DataLayoutControl1
        Me.User_IdTextEdit.TabIndex = 8
        '
        'UseWindowsAuthenticationCheckEdit
        '
        Me.UseWindowsAuthenticationCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "UseWindowsAuthentication", True))
        Me.UseWindowsAuthenticationCheckEdit.Location = New System.Drawing.Point(169, 220)
        Me.UseWindowsAuthenticationCheckEdit.MenuManager = Me.BarManager1
        Me.UseWindowsAuthenticationCheckEdit.Name = "UseWindowsAuthenticationCheckEdit"
        Me.UseWindowsAuthenticationCheckEdit.Properties.Caption = ""
        Me.UseWindowsAuthenticationCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.UseWindowsAuthenticationCheckEdit.Size = New System.Drawing.Size(357, 20)
        Me.UseWindowsAuthenticationCheckEdit.StyleController = Me.DataLayoutControl1
        Me.UseWindowsAuthenticationCheckEdit.TabIndex = 9
        '
        'IsMainAppClientCheckEdit
        '
        Me.IsMainAppClientCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.DataBaseSettingsBindingSource, "IsMainAppClient", True))
        Me.IsMainAppClientCheckEdit.Location = New System.Drawing.Point(169, 260)
        Me.IsMainAppClientCheckEdit.MenuManager = Me.BarManager1
        Me.IsMainAppClientCheckEdit.Name = "IsMainAppClientCheckEdit"
        Me.IsMainAppClientCheckEdit.Properties.Caption = ""
        Me.IsMainAppClientCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.IsMainAppClientCheckEdit.Size = New System.Drawing.Size(357, 20)
        Me.IsMainAppClientCheckEdit.StyleController = Me.DataLayoutControl1
        Me.IsMainAppClientCheckEdit.TabIndex = 10
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(546, 308)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForSQLServiceName, Me.ItemForDatabase, Me.ItemForPassword, Me.ItemForServerName, Me.ItemForUser_Id, Me.ItemForUseWindowsAuthentication, Me.ItemForIsMainAppClient})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(526, 288)
        '
        'ItemForSQLServiceName
        '
        Me.ItemForSQLServiceName.Control = Me.SQLServiceNameTextEdit
        Me.ItemForSQLServiceName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForSQLServiceName.Name = "ItemForSQLServiceName"
        Me.ItemForSQLServiceName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSQLServiceName.Size = New System.Drawing.Size(526, 40)
        Me.ItemForSQLServiceName.Text = "SQL Service Name"
        Me.ItemForSQLServiceName.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForDatabase
        '
        Me.ItemForDatabase.Control = Me.DatabaseTextEdit
        Me.ItemForDatabase.Location = New System.Drawing.Point(0, 40)
        Me.ItemForDatabase.Name = "ItemForDatabase"
        Me.ItemForDatabase.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDatabase.Size = New System.Drawing.Size(526, 40)
        Me.ItemForDatabase.Text = "Database"
        Me.ItemForDatabase.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForPassword
        '
        Me.ItemForPassword.Control = Me.PasswordTextEdit
        Me.ItemForPassword.Location = New System.Drawing.Point(0, 80)
        Me.ItemForPassword.Name = "ItemForPassword"
        Me.ItemForPassword.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForPassword.Size = New System.Drawing.Size(526, 40)
        Me.ItemForPassword.Text = "Password"
        Me.ItemForPassword.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForServerName
        '
        Me.ItemForServerName.Control = Me.ServerNameTextEdit
        Me.ItemForServerName.Location = New System.Drawing.Point(0, 120)
        Me.ItemForServerName.Name = "ItemForServerName"
        Me.ItemForServerName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForServerName.Size = New System.Drawing.Size(526, 40)
        Me.ItemForServerName.Text = "Server Name"
        Me.ItemForServerName.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForUser_Id
        '
        Me.ItemForUser_Id.Control = Me.User_IdTextEdit
        Me.ItemForUser_Id.Location = New System.Drawing.Point(0, 160)
        Me.ItemForUser_Id.Name = "ItemForUser_Id"
        Me.ItemForUser_Id.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUser_Id.Size = New System.Drawing.Size(526, 40)
        Me.ItemForUser_Id.Text = "User_Id"
        Me.ItemForUser_Id.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForUseWindowsAuthentication
        '
        Me.ItemForUseWindowsAuthentication.Control = Me.UseWindowsAuthenticationCheckEdit
        Me.ItemForUseWindowsAuthentication.Location = New System.Drawing.Point(0, 200)
        Me.ItemForUseWindowsAuthentication.Name = "ItemForUseWindowsAuthentication"
        Me.ItemForUseWindowsAuthentication.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUseWindowsAuthentication.Size = New System.Drawing.Size(526, 40)
        Me.ItemForUseWindowsAuthentication.Text = "Use Windows Authentication"
        Me.ItemForUseWindowsAuthentication.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForIsMainAppClient
        '
        Me.ItemForIsMainAppClient.Control = Me.IsMainAppClientCheckEdit
        Me.ItemForIsMainAppClient.Location = New System.Drawing.Point(0, 240)
        Me.ItemForIsMainAppClient.Name = "ItemForIsMainAppClient"
        Me.ItemForIsMainAppClient.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForIsMainAppClient.Size = New System.Drawing.Size(526, 48)
        Me.ItemForIsMainAppClient.Text = "Is Main App Client"
        Me.ItemForIsMainAppClient.TextSize = New System.Drawing.Size(137, 13)
        '
        'frmDbSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(651, 450)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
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
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSQLServiceName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForServerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUser_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUseWindowsAuthentication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForIsMainAppClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
