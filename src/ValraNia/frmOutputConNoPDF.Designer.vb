<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOutputConNoPDF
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutputConNoPDF))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSendTest = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.ResourceTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AMConnectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.HostNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AMNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.UserIdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DecryptedPasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FilterCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.EkeyValueBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PlayerTraxFilterCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.IPlayerAlertBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UseBearerTokenCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.UseVariableSubResourceCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.UseNotifyMeConfirmationCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.EnabledCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForResource = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForHostName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAMName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUserId = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDecryptedPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUseBearerToken = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPlayerTraxFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUseVariableSubResource = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUseNotifyMeConfirmation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEnabled = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.ResourceTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HostNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserIdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DecryptedPasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EkeyValueBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PlayerTraxFilterCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseBearerTokenCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseVariableSubResourceCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseNotifyMeConfirmationCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForResource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForHostName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUserId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDecryptedPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUseBearerToken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPlayerTraxFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUseVariableSubResource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUseNotifyMeConfirmation, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barEdit, Me.BarSendTest})
        Me.BarManager1.MaxItemId = 5
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSendTest, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'BarSendTest
        '
        Me.BarSendTest.Caption = "Send Test"
        Me.BarSendTest.Id = 4
        Me.BarSendTest.ImageOptions.Image = My.Resources.Resources.Internet
        Me.BarSendTest.Name = "BarSendTest"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(701, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 731)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(701, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 691)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(701, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 691)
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
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.ResourceTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.HostNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AMNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UserIdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DecryptedPasswordTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FilterCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.PlayerTraxFilterCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UseBearerTokenCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UseVariableSubResourceCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UseNotifyMeConfirmationCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EnabledCheckEdit)
        Me.DataLayoutControl1.DataSource = Me.AMConnectionBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(57, 46)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(552, 446)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'ResourceTextEdit
        '
        Me.ResourceTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "Resource", True))
        Me.ResourceTextEdit.Location = New System.Drawing.Point(250, 125)
        Me.ResourceTextEdit.MenuManager = Me.BarManager1
        Me.ResourceTextEdit.Name = "ResourceTextEdit"
        Me.ResourceTextEdit.Size = New System.Drawing.Size(277, 20)
        Me.ResourceTextEdit.StyleController = Me.DataLayoutControl1
        Me.ResourceTextEdit.TabIndex = 4
        '
        'AMConnectionBindingSource
        '
        Me.AMConnectionBindingSource.DataSource = GetType(DAL.OBJ.AMConnection)
        '
        'HostNameTextEdit
        '
        Me.HostNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "HostName", True))
        Me.HostNameTextEdit.Location = New System.Drawing.Point(250, 75)
        Me.HostNameTextEdit.MenuManager = Me.BarManager1
        Me.HostNameTextEdit.Name = "HostNameTextEdit"
        Me.HostNameTextEdit.Size = New System.Drawing.Size(277, 20)
        Me.HostNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.HostNameTextEdit.TabIndex = 5
        '
        'AMNameTextEdit
        '
        Me.AMNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AMName", True))
        Me.AMNameTextEdit.Location = New System.Drawing.Point(250, 25)
        Me.AMNameTextEdit.MenuManager = Me.BarManager1
        Me.AMNameTextEdit.Name = "AMNameTextEdit"
        Me.AMNameTextEdit.Size = New System.Drawing.Size(277, 20)
        Me.AMNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AMNameTextEdit.TabIndex = 6
        '
        'UserIdTextEdit
        '
        Me.UserIdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "UserId", True))
        Me.UserIdTextEdit.Location = New System.Drawing.Point(245, 250)
        Me.UserIdTextEdit.MenuManager = Me.BarManager1
        Me.UserIdTextEdit.Name = "UserIdTextEdit"
        Me.UserIdTextEdit.Size = New System.Drawing.Size(287, 20)
        Me.UserIdTextEdit.StyleController = Me.DataLayoutControl1
        Me.UserIdTextEdit.TabIndex = 7
        '
        'DecryptedPasswordTextEdit
        '
        Me.DecryptedPasswordTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "DecryptedPassword", True))
        Me.DecryptedPasswordTextEdit.Location = New System.Drawing.Point(245, 290)
        Me.DecryptedPasswordTextEdit.MenuManager = Me.BarManager1
        Me.DecryptedPasswordTextEdit.Name = "DecryptedPasswordTextEdit"
        Me.DecryptedPasswordTextEdit.Properties.UseSystemPasswordChar = True
        Me.DecryptedPasswordTextEdit.Size = New System.Drawing.Size(287, 20)
        Me.DecryptedPasswordTextEdit.StyleController = Me.DataLayoutControl1
        Me.DecryptedPasswordTextEdit.TabIndex = 8
        '
        'FilterCheckedComboBoxEdit
        '
        Me.FilterCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "Filter", True))
        Me.FilterCheckedComboBoxEdit.Location = New System.Drawing.Point(245, 170)
        Me.FilterCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.FilterCheckedComboBoxEdit.Name = "FilterCheckedComboBoxEdit"
        Me.FilterCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FilterCheckedComboBoxEdit.Properties.DataSource = Me.EkeyValueBindingSource
        Me.FilterCheckedComboBoxEdit.Properties.DisplayMember = "Value"
        Me.FilterCheckedComboBoxEdit.Properties.ShowPopupCloseButton = False
        Me.FilterCheckedComboBoxEdit.Properties.ValueMember = "Key"
        Me.FilterCheckedComboBoxEdit.Size = New System.Drawing.Size(287, 20)
        Me.FilterCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.FilterCheckedComboBoxEdit.TabIndex = 9
        '
        'EkeyValueBindingSource
        '
        Me.EkeyValueBindingSource.DataSource = GetType(CR.KV.EKeyValue)
        '
        'PlayerTraxFilterCheckedComboBoxEdit
        '
        Me.PlayerTraxFilterCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "PlayerTraxFilter", True))
        Me.PlayerTraxFilterCheckedComboBoxEdit.Location = New System.Drawing.Point(245, 210)
        Me.PlayerTraxFilterCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.PlayerTraxFilterCheckedComboBoxEdit.Name = "PlayerTraxFilterCheckedComboBoxEdit"
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.DataSource = Me.IPlayerAlertBindingSource
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.DisplayMember = "AlertName"
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.ValueMember = "PrimaryKey"
        Me.PlayerTraxFilterCheckedComboBoxEdit.Size = New System.Drawing.Size(287, 20)
        Me.PlayerTraxFilterCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.PlayerTraxFilterCheckedComboBoxEdit.TabIndex = 10
        '
        'IPlayerAlertBindingSource
        '
        Me.IPlayerAlertBindingSource.DataSource = GetType(PSApp.IPlayerAlert)
        '
        'UseBearerTokenCheckEdit
        '
        Me.UseBearerTokenCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "UseBearerToken", True))
        Me.UseBearerTokenCheckEdit.Location = New System.Drawing.Point(245, 330)
        Me.UseBearerTokenCheckEdit.MenuManager = Me.BarManager1
        Me.UseBearerTokenCheckEdit.Name = "UseBearerTokenCheckEdit"
        Me.UseBearerTokenCheckEdit.Properties.Caption = ""
        Me.UseBearerTokenCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.UseBearerTokenCheckEdit.Size = New System.Drawing.Size(21, 20)
        Me.UseBearerTokenCheckEdit.StyleController = Me.DataLayoutControl1
        Me.UseBearerTokenCheckEdit.TabIndex = 11
        '
        'UseVariableSubResourceCheckEdit
        '
        Me.UseVariableSubResourceCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "UseVariableSubResource", True))
        Me.UseVariableSubResourceCheckEdit.Location = New System.Drawing.Point(245, 370)
        Me.UseVariableSubResourceCheckEdit.MenuManager = Me.BarManager1
        Me.UseVariableSubResourceCheckEdit.Name = "UseVariableSubResourceCheckEdit"
        Me.UseVariableSubResourceCheckEdit.Properties.Caption = ""
        Me.UseVariableSubResourceCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.UseVariableSubResourceCheckEdit.Size = New System.Drawing.Size(20, 20)
        Me.UseVariableSubResourceCheckEdit.StyleController = Me.DataLayoutControl1
        Me.UseVariableSubResourceCheckEdit.TabIndex = 12
        '
        'UseNotifyMeConfirmationCheckEdit
        '
        Me.UseNotifyMeConfirmationCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "UseNotifyMeConfirmation", True))
        Me.UseNotifyMeConfirmationCheckEdit.Location = New System.Drawing.Point(510, 370)
        Me.UseNotifyMeConfirmationCheckEdit.MenuManager = Me.BarManager1
        Me.UseNotifyMeConfirmationCheckEdit.Name = "UseNotifyMeConfirmationCheckEdit"
        Me.UseNotifyMeConfirmationCheckEdit.Properties.Caption = ""
        Me.UseNotifyMeConfirmationCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.UseNotifyMeConfirmationCheckEdit.Size = New System.Drawing.Size(22, 20)
        Me.UseNotifyMeConfirmationCheckEdit.StyleController = Me.DataLayoutControl1
        Me.UseNotifyMeConfirmationCheckEdit.TabIndex = 13
        '
        'EnabledCheckEdit
        '
        Me.EnabledCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "Enabled", True))
        Me.EnabledCheckEdit.Location = New System.Drawing.Point(511, 330)
        Me.EnabledCheckEdit.MenuManager = Me.BarManager1
        Me.EnabledCheckEdit.Name = "EnabledCheckEdit"
        Me.EnabledCheckEdit.Properties.Caption = ""
        Me.EnabledCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.EnabledCheckEdit.Size = New System.Drawing.Size(21, 20)
        Me.EnabledCheckEdit.StyleController = Me.DataLayoutControl1
        Me.EnabledCheckEdit.TabIndex = 14
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(552, 446)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForResource, Me.ItemForHostName, Me.ItemForAMName, Me.ItemForUserId, Me.ItemForDecryptedPassword, Me.ItemForUseBearerToken, Me.ItemForPlayerTraxFilter, Me.ItemForFilter, Me.ItemForUseVariableSubResource, Me.ItemForUseNotifyMeConfirmation, Me.ItemForEnabled})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(532, 426)
        '
        'ItemForResource
        '
        Me.ItemForResource.Control = Me.ResourceTextEdit
        Me.ItemForResource.Location = New System.Drawing.Point(0, 100)
        Me.ItemForResource.Name = "ItemForResource"
        Me.ItemForResource.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForResource.Size = New System.Drawing.Size(532, 50)
        Me.ItemForResource.Text = "Resource"
        Me.ItemForResource.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForHostName
        '
        Me.ItemForHostName.Control = Me.HostNameTextEdit
        Me.ItemForHostName.Location = New System.Drawing.Point(0, 50)
        Me.ItemForHostName.Name = "ItemForHostName"
        Me.ItemForHostName.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForHostName.Size = New System.Drawing.Size(532, 50)
        Me.ItemForHostName.Text = "Host Name"
        Me.ItemForHostName.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForAMName
        '
        Me.ItemForAMName.Control = Me.AMNameTextEdit
        Me.ItemForAMName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAMName.Name = "ItemForAMName"
        Me.ItemForAMName.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAMName.Size = New System.Drawing.Size(532, 50)
        Me.ItemForAMName.Text = "Connection  Name"
        Me.ItemForAMName.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForUserId
        '
        Me.ItemForUserId.Control = Me.UserIdTextEdit
        Me.ItemForUserId.Location = New System.Drawing.Point(0, 230)
        Me.ItemForUserId.Name = "ItemForUserId"
        Me.ItemForUserId.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUserId.Size = New System.Drawing.Size(532, 40)
        Me.ItemForUserId.Text = "Authorisation Name"
        Me.ItemForUserId.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForDecryptedPassword
        '
        Me.ItemForDecryptedPassword.Control = Me.DecryptedPasswordTextEdit
        Me.ItemForDecryptedPassword.Location = New System.Drawing.Point(0, 270)
        Me.ItemForDecryptedPassword.Name = "ItemForDecryptedPassword"
        Me.ItemForDecryptedPassword.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDecryptedPassword.Size = New System.Drawing.Size(532, 40)
        Me.ItemForDecryptedPassword.Text = "Autorisation Password"
        Me.ItemForDecryptedPassword.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForUseBearerToken
        '
        Me.ItemForUseBearerToken.Control = Me.UseBearerTokenCheckEdit
        Me.ItemForUseBearerToken.Location = New System.Drawing.Point(0, 310)
        Me.ItemForUseBearerToken.Name = "ItemForUseBearerToken"
        Me.ItemForUseBearerToken.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUseBearerToken.Size = New System.Drawing.Size(266, 40)
        Me.ItemForUseBearerToken.Text = "Use Bearer Token"
        Me.ItemForUseBearerToken.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForPlayerTraxFilter
        '
        Me.ItemForPlayerTraxFilter.Control = Me.PlayerTraxFilterCheckedComboBoxEdit
        Me.ItemForPlayerTraxFilter.Location = New System.Drawing.Point(0, 190)
        Me.ItemForPlayerTraxFilter.Name = "ItemForPlayerTraxFilter"
        Me.ItemForPlayerTraxFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForPlayerTraxFilter.Size = New System.Drawing.Size(532, 40)
        Me.ItemForPlayerTraxFilter.Text = "PlayTrax Filter"
        Me.ItemForPlayerTraxFilter.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForFilter
        '
        Me.ItemForFilter.Control = Me.FilterCheckedComboBoxEdit
        Me.ItemForFilter.Location = New System.Drawing.Point(0, 150)
        Me.ItemForFilter.Name = "ItemForFilter"
        Me.ItemForFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFilter.Size = New System.Drawing.Size(532, 40)
        Me.ItemForFilter.Text = "AML Filter"
        Me.ItemForFilter.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForUseVariableSubResource
        '
        Me.ItemForUseVariableSubResource.Control = Me.UseVariableSubResourceCheckEdit
        Me.ItemForUseVariableSubResource.Location = New System.Drawing.Point(0, 350)
        Me.ItemForUseVariableSubResource.Name = "ItemForUseVariableSubResource"
        Me.ItemForUseVariableSubResource.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUseVariableSubResource.Size = New System.Drawing.Size(265, 76)
        Me.ItemForUseVariableSubResource.Text = "Use Variable Sub Resource(Cherry Check Id)"
        Me.ItemForUseVariableSubResource.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForUseNotifyMeConfirmation
        '
        Me.ItemForUseNotifyMeConfirmation.Control = Me.UseNotifyMeConfirmationCheckEdit
        Me.ItemForUseNotifyMeConfirmation.Location = New System.Drawing.Point(265, 350)
        Me.ItemForUseNotifyMeConfirmation.Name = "ItemForUseNotifyMeConfirmation"
        Me.ItemForUseNotifyMeConfirmation.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUseNotifyMeConfirmation.Size = New System.Drawing.Size(267, 76)
        Me.ItemForUseNotifyMeConfirmation.Text = "Use Notify Me Confirmation"
        Me.ItemForUseNotifyMeConfirmation.TextSize = New System.Drawing.Size(213, 13)
        '
        'ItemForEnabled
        '
        Me.ItemForEnabled.Control = Me.EnabledCheckEdit
        Me.ItemForEnabled.Location = New System.Drawing.Point(266, 310)
        Me.ItemForEnabled.Name = "ItemForEnabled"
        Me.ItemForEnabled.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForEnabled.Size = New System.Drawing.Size(266, 40)
        Me.ItemForEnabled.Text = "Enabled"
        Me.ItemForEnabled.TextSize = New System.Drawing.Size(213, 13)
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 519)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(701, 212)
        Me.ListBox1.TabIndex = 9
        '
        'frmOutputConNoPDF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(701, 731)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOutputConNoPDF"
        Me.Text = "Edit Output Connection Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.ResourceTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HostNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserIdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DecryptedPasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EkeyValueBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PlayerTraxFilterCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseBearerTokenCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseVariableSubResourceCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseNotifyMeConfirmationCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForResource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForHostName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUserId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDecryptedPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUseBearerToken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPlayerTraxFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUseVariableSubResource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUseNotifyMeConfirmation, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents AMConnectionBindingSource As BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ResourceTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents HostNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AMNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForResource As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAMName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForHostName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents UserIdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForUserId As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DecryptedPasswordTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForDecryptedPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EkeyValueBindingSource As BindingSource
    Friend WithEvents FilterCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents IPlayerAlertBindingSource As BindingSource
    Friend WithEvents PlayerTraxFilterCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ItemForPlayerTraxFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents UseBearerTokenCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForUseBearerToken As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarSendTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents UseVariableSubResourceCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForUseVariableSubResource As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents UseNotifyMeConfirmationCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForUseNotifyMeConfirmation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForEnabled As DevExpress.XtraLayout.LayoutControlItem
End Class
