<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchSettings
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
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ArchiveSettingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.SQLServiceNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DatabaseTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ServerNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.User_IdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.UseWindowsAuthenticationCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.MaxNumberofRecordsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AllowArchivingCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.CurrentRecordCountTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MaxArchiveRecordCountTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RegularArchiveCountTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForSQLServiceName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDatabase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForServerName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUser_Id = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUseWindowsAuthentication = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxNumberofRecords = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAllowArchiving = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCurrentRecordCount = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxArchiveRecordCount = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRegularArchiveCount = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArchiveSettingsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.SQLServiceNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServerNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.User_IdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseWindowsAuthenticationCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxNumberofRecordsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllowArchivingCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrentRecordCountTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxArchiveRecordCountTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RegularArchiveCountTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSQLServiceName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForServerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUser_Id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUseWindowsAuthentication, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxNumberofRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAllowArchiving, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCurrentRecordCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxArchiveRecordCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRegularArchiveCount, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSave, Me.BarExit, Me.BarTestCon})
        Me.BarManager1.MaxItemId = 3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.ImageOptions, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.ImageOptions, Me.BarTestCon, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.ImageOptions, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        Me.barDockControlTop.Size = New System.Drawing.Size(673, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 658)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(673, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 618)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(673, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 618)
        '
        'ArchiveSettingsBindingSource
        '
        Me.ArchiveSettingsBindingSource.DataSource = GetType(NMPApp.ArchiveSettings)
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
        Me.DataLayoutControl1.Controls.Add(Me.MaxNumberofRecordsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AllowArchivingCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CurrentRecordCountTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MaxArchiveRecordCountTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RegularArchiveCountTextEdit)
        Me.DataLayoutControl1.DataSource = Me.ArchiveSettingsBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(44, 46)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(546, 582)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'SQLServiceNameTextEdit
        '
        Me.SQLServiceNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "SQLServiceName", True))
        Me.SQLServiceNameTextEdit.Location = New System.Drawing.Point(221, 271)
        Me.SQLServiceNameTextEdit.MenuManager = Me.BarManager1
        Me.SQLServiceNameTextEdit.Name = "SQLServiceNameTextEdit"
        Me.SQLServiceNameTextEdit.Properties.ReadOnly = True
        Me.SQLServiceNameTextEdit.Size = New System.Drawing.Size(310, 20)
        Me.SQLServiceNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.SQLServiceNameTextEdit.TabIndex = 4
        '
        'DatabaseTextEdit
        '
        Me.DatabaseTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "Database", True))
        Me.DatabaseTextEdit.Location = New System.Drawing.Point(221, 311)
        Me.DatabaseTextEdit.MenuManager = Me.BarManager1
        Me.DatabaseTextEdit.Name = "DatabaseTextEdit"
        Me.DatabaseTextEdit.Properties.ReadOnly = True
        Me.DatabaseTextEdit.Size = New System.Drawing.Size(310, 20)
        Me.DatabaseTextEdit.StyleController = Me.DataLayoutControl1
        Me.DatabaseTextEdit.TabIndex = 5
        '
        'PasswordTextEdit
        '
        Me.PasswordTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "Password", True))
        Me.PasswordTextEdit.Location = New System.Drawing.Point(221, 351)
        Me.PasswordTextEdit.MenuManager = Me.BarManager1
        Me.PasswordTextEdit.Name = "PasswordTextEdit"
        Me.PasswordTextEdit.Properties.ReadOnly = True
        Me.PasswordTextEdit.Properties.UseSystemPasswordChar = True
        Me.PasswordTextEdit.Size = New System.Drawing.Size(310, 20)
        Me.PasswordTextEdit.StyleController = Me.DataLayoutControl1
        Me.PasswordTextEdit.TabIndex = 6
        '
        'ServerNameTextEdit
        '
        Me.ServerNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "ServerName", True))
        Me.ServerNameTextEdit.Location = New System.Drawing.Point(221, 391)
        Me.ServerNameTextEdit.MenuManager = Me.BarManager1
        Me.ServerNameTextEdit.Name = "ServerNameTextEdit"
        Me.ServerNameTextEdit.Properties.ReadOnly = True
        Me.ServerNameTextEdit.Size = New System.Drawing.Size(310, 20)
        Me.ServerNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.ServerNameTextEdit.TabIndex = 7
        '
        'User_IdTextEdit
        '
        Me.User_IdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "User_Id", True))
        Me.User_IdTextEdit.Location = New System.Drawing.Point(221, 431)
        Me.User_IdTextEdit.MenuManager = Me.BarManager1
        Me.User_IdTextEdit.Name = "User_IdTextEdit"
        Me.User_IdTextEdit.Properties.ReadOnly = True
        Me.User_IdTextEdit.Size = New System.Drawing.Size(310, 20)
        Me.User_IdTextEdit.StyleController = Me.DataLayoutControl1
        Me.User_IdTextEdit.TabIndex = 8
        '
        'UseWindowsAuthenticationCheckEdit
        '
        Me.UseWindowsAuthenticationCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "UseWindowsAuthentication", True))
        Me.UseWindowsAuthenticationCheckEdit.Location = New System.Drawing.Point(221, 471)
        Me.UseWindowsAuthenticationCheckEdit.MenuManager = Me.BarManager1
        Me.UseWindowsAuthenticationCheckEdit.Name = "UseWindowsAuthenticationCheckEdit"
        Me.UseWindowsAuthenticationCheckEdit.Properties.Caption = ""
        Me.UseWindowsAuthenticationCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.UseWindowsAuthenticationCheckEdit.Properties.ReadOnly = True
        Me.UseWindowsAuthenticationCheckEdit.Size = New System.Drawing.Size(310, 20)
        Me.UseWindowsAuthenticationCheckEdit.StyleController = Me.DataLayoutControl1
        Me.UseWindowsAuthenticationCheckEdit.TabIndex = 9
        '
        'MaxNumberofRecordsTextEdit
        '
        Me.MaxNumberofRecordsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "MaxNumberofRecords", True))
        Me.MaxNumberofRecordsTextEdit.Location = New System.Drawing.Point(226, 70)
        Me.MaxNumberofRecordsTextEdit.MenuManager = Me.BarManager1
        Me.MaxNumberofRecordsTextEdit.Name = "MaxNumberofRecordsTextEdit"
        Me.MaxNumberofRecordsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxNumberofRecordsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxNumberofRecordsTextEdit.Properties.Mask.EditMask = "N0"
        Me.MaxNumberofRecordsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxNumberofRecordsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxNumberofRecordsTextEdit.Size = New System.Drawing.Size(300, 20)
        Me.MaxNumberofRecordsTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxNumberofRecordsTextEdit.TabIndex = 10
        '
        'AllowArchivingCheckEdit
        '
        Me.AllowArchivingCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "AllowArchiving", True))
        Me.AllowArchivingCheckEdit.Location = New System.Drawing.Point(226, 20)
        Me.AllowArchivingCheckEdit.MenuManager = Me.BarManager1
        Me.AllowArchivingCheckEdit.Name = "AllowArchivingCheckEdit"
        Me.AllowArchivingCheckEdit.Properties.Caption = ""
        Me.AllowArchivingCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.AllowArchivingCheckEdit.Size = New System.Drawing.Size(300, 20)
        Me.AllowArchivingCheckEdit.StyleController = Me.DataLayoutControl1
        Me.AllowArchivingCheckEdit.TabIndex = 11
        '
        'CurrentRecordCountTextEdit
        '
        Me.CurrentRecordCountTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "CurrentRecordCount", True))
        Me.CurrentRecordCountTextEdit.Enabled = False
        Me.CurrentRecordCountTextEdit.Location = New System.Drawing.Point(226, 173)
        Me.CurrentRecordCountTextEdit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CurrentRecordCountTextEdit.MenuManager = Me.BarManager1
        Me.CurrentRecordCountTextEdit.Name = "CurrentRecordCountTextEdit"
        Me.CurrentRecordCountTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CurrentRecordCountTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CurrentRecordCountTextEdit.Properties.Mask.EditMask = "N0"
        Me.CurrentRecordCountTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.CurrentRecordCountTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.CurrentRecordCountTextEdit.Size = New System.Drawing.Size(300, 20)
        Me.CurrentRecordCountTextEdit.StyleController = Me.DataLayoutControl1
        Me.CurrentRecordCountTextEdit.TabIndex = 12
        '
        'MaxArchiveRecordCountTextEdit
        '
        Me.MaxArchiveRecordCountTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "MaxArchiveRecordCount", True))
        Me.MaxArchiveRecordCountTextEdit.Location = New System.Drawing.Point(226, 121)
        Me.MaxArchiveRecordCountTextEdit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MaxArchiveRecordCountTextEdit.MenuManager = Me.BarManager1
        Me.MaxArchiveRecordCountTextEdit.Name = "MaxArchiveRecordCountTextEdit"
        Me.MaxArchiveRecordCountTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxArchiveRecordCountTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxArchiveRecordCountTextEdit.Properties.Mask.EditMask = "N0"
        Me.MaxArchiveRecordCountTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxArchiveRecordCountTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxArchiveRecordCountTextEdit.Size = New System.Drawing.Size(300, 20)
        Me.MaxArchiveRecordCountTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxArchiveRecordCountTextEdit.TabIndex = 13
        '
        'RegularArchiveCountTextEdit
        '
        Me.RegularArchiveCountTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.ArchiveSettingsBindingSource, "RegularArchiveCount", True))
        Me.RegularArchiveCountTextEdit.Location = New System.Drawing.Point(226, 225)
        Me.RegularArchiveCountTextEdit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.RegularArchiveCountTextEdit.MenuManager = Me.BarManager1
        Me.RegularArchiveCountTextEdit.Name = "RegularArchiveCountTextEdit"
        Me.RegularArchiveCountTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RegularArchiveCountTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RegularArchiveCountTextEdit.Properties.Mask.EditMask = "N0"
        Me.RegularArchiveCountTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RegularArchiveCountTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RegularArchiveCountTextEdit.Size = New System.Drawing.Size(300, 20)
        Me.RegularArchiveCountTextEdit.StyleController = Me.DataLayoutControl1
        Me.RegularArchiveCountTextEdit.TabIndex = 14
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(546, 582)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForSQLServiceName, Me.ItemForDatabase, Me.ItemForPassword, Me.ItemForServerName, Me.ItemForUser_Id, Me.ItemForUseWindowsAuthentication, Me.ItemForAllowArchiving, Me.ItemForMaxNumberofRecords, Me.ItemForCurrentRecordCount, Me.ItemForMaxArchiveRecordCount, Me.ItemForRegularArchiveCount})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(536, 572)
        '
        'ItemForSQLServiceName
        '
        Me.ItemForSQLServiceName.Control = Me.SQLServiceNameTextEdit
        Me.ItemForSQLServiceName.Location = New System.Drawing.Point(0, 256)
        Me.ItemForSQLServiceName.Name = "ItemForSQLServiceName"
        Me.ItemForSQLServiceName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSQLServiceName.Size = New System.Drawing.Size(536, 40)
        Me.ItemForSQLServiceName.Text = "SQL Service Name"
        Me.ItemForSQLServiceName.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForDatabase
        '
        Me.ItemForDatabase.Control = Me.DatabaseTextEdit
        Me.ItemForDatabase.Location = New System.Drawing.Point(0, 296)
        Me.ItemForDatabase.Name = "ItemForDatabase"
        Me.ItemForDatabase.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDatabase.Size = New System.Drawing.Size(536, 40)
        Me.ItemForDatabase.Text = "Database"
        Me.ItemForDatabase.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForPassword
        '
        Me.ItemForPassword.Control = Me.PasswordTextEdit
        Me.ItemForPassword.Location = New System.Drawing.Point(0, 336)
        Me.ItemForPassword.Name = "ItemForPassword"
        Me.ItemForPassword.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForPassword.Size = New System.Drawing.Size(536, 40)
        Me.ItemForPassword.Text = "Password"
        Me.ItemForPassword.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForServerName
        '
        Me.ItemForServerName.Control = Me.ServerNameTextEdit
        Me.ItemForServerName.Location = New System.Drawing.Point(0, 376)
        Me.ItemForServerName.Name = "ItemForServerName"
        Me.ItemForServerName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForServerName.Size = New System.Drawing.Size(536, 40)
        Me.ItemForServerName.Text = "Server Name"
        Me.ItemForServerName.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForUser_Id
        '
        Me.ItemForUser_Id.Control = Me.User_IdTextEdit
        Me.ItemForUser_Id.Location = New System.Drawing.Point(0, 416)
        Me.ItemForUser_Id.Name = "ItemForUser_Id"
        Me.ItemForUser_Id.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUser_Id.Size = New System.Drawing.Size(536, 40)
        Me.ItemForUser_Id.Text = "User_Id"
        Me.ItemForUser_Id.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForUseWindowsAuthentication
        '
        Me.ItemForUseWindowsAuthentication.Control = Me.UseWindowsAuthenticationCheckEdit
        Me.ItemForUseWindowsAuthentication.Location = New System.Drawing.Point(0, 456)
        Me.ItemForUseWindowsAuthentication.Name = "ItemForUseWindowsAuthentication"
        Me.ItemForUseWindowsAuthentication.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUseWindowsAuthentication.Size = New System.Drawing.Size(536, 116)
        Me.ItemForUseWindowsAuthentication.Text = "Use Windows Authentication"
        Me.ItemForUseWindowsAuthentication.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForMaxNumberofRecords
        '
        Me.ItemForMaxNumberofRecords.Control = Me.MaxNumberofRecordsTextEdit
        Me.ItemForMaxNumberofRecords.Location = New System.Drawing.Point(0, 50)
        Me.ItemForMaxNumberofRecords.Name = "ItemForMaxNumberofRecords"
        Me.ItemForMaxNumberofRecords.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMaxNumberofRecords.Size = New System.Drawing.Size(536, 50)
        Me.ItemForMaxNumberofRecords.Text = "Max Numberof Records In WGDatas table"
        Me.ItemForMaxNumberofRecords.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForAllowArchiving
        '
        Me.ItemForAllowArchiving.Control = Me.AllowArchivingCheckEdit
        Me.ItemForAllowArchiving.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAllowArchiving.Name = "ItemForAllowArchiving"
        Me.ItemForAllowArchiving.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAllowArchiving.Size = New System.Drawing.Size(536, 50)
        Me.ItemForAllowArchiving.Text = "Allow Archiving"
        Me.ItemForAllowArchiving.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForCurrentRecordCount
        '
        Me.ItemForCurrentRecordCount.Control = Me.CurrentRecordCountTextEdit
        Me.ItemForCurrentRecordCount.Location = New System.Drawing.Point(0, 152)
        Me.ItemForCurrentRecordCount.Name = "ItemForCurrentRecordCount"
        Me.ItemForCurrentRecordCount.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 16, 16)
        Me.ItemForCurrentRecordCount.Size = New System.Drawing.Size(536, 52)
        Me.ItemForCurrentRecordCount.Text = "Current Record Count"
        Me.ItemForCurrentRecordCount.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForMaxArchiveRecordCount
        '
        Me.ItemForMaxArchiveRecordCount.Control = Me.MaxArchiveRecordCountTextEdit
        Me.ItemForMaxArchiveRecordCount.Location = New System.Drawing.Point(0, 100)
        Me.ItemForMaxArchiveRecordCount.Name = "ItemForMaxArchiveRecordCount"
        Me.ItemForMaxArchiveRecordCount.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 16, 16)
        Me.ItemForMaxArchiveRecordCount.Size = New System.Drawing.Size(536, 52)
        Me.ItemForMaxArchiveRecordCount.Text = "Max Archive Record Count"
        Me.ItemForMaxArchiveRecordCount.TextSize = New System.Drawing.Size(200, 13)
        '
        'ItemForRegularArchiveCount
        '
        Me.ItemForRegularArchiveCount.Control = Me.RegularArchiveCountTextEdit
        Me.ItemForRegularArchiveCount.Location = New System.Drawing.Point(0, 204)
        Me.ItemForRegularArchiveCount.Name = "ItemForRegularArchiveCount"
        Me.ItemForRegularArchiveCount.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 16, 16)
        Me.ItemForRegularArchiveCount.Size = New System.Drawing.Size(536, 52)
        Me.ItemForRegularArchiveCount.Text = "Regular Archive Count"
        Me.ItemForRegularArchiveCount.TextSize = New System.Drawing.Size(200, 13)
        '
        'frmArchSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(673, 658)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmArchSettings"
        Me.Text = "Archive Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArchiveSettingsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.SQLServiceNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServerNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.User_IdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseWindowsAuthenticationCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxNumberofRecordsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AllowArchivingCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrentRecordCountTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxArchiveRecordCountTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RegularArchiveCountTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSQLServiceName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForServerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUser_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUseWindowsAuthentication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxNumberofRecords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAllowArchiving, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCurrentRecordCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxArchiveRecordCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRegularArchiveCount, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents ArchiveSettingsBindingSource As BindingSource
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
    Friend WithEvents MaxNumberofRecordsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMaxNumberofRecords As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AllowArchivingCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForAllowArchiving As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CurrentRecordCountTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MaxArchiveRecordCountTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RegularArchiveCountTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForCurrentRecordCount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMaxArchiveRecordCount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRegularArchiveCount As DevExpress.XtraLayout.LayoutControlItem
End Class
