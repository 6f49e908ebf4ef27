<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsers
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
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.AnUserBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colUserID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccessLevel1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colMobileNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEmailAddress = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colShouldRecieveEmail = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colShouldRecieveSMS = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDecryptedPassword = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colMinAlertSeverity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.EnumValuesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.colAlertTypes = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rcAlertTypes = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.colReceivePlayerTraxAlerts = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReceiveConnectionDataAlerts = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPlayerTraxFilter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RiccPlayerTraxFilter = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.IPlayerAlertBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.colSitePKs = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.riccSiteCheckedcombo = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.SiteBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnUserBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnumValuesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcAlertTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RiccPlayerTraxFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riccSiteCheckedcombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SiteBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSave, Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.BarAdd, Me.barDelete})
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarAdd, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "AddLinkEgm Connection"
        Me.BarAdd.Id = 4
        Me.BarAdd.ImageOptions.Image = My.Resources.Resources.Plus
        Me.BarAdd.Name = "BarAdd"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Connection"
        Me.barDelete.Id = 5
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.barDelete.ImageOptions.LargeImage = My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'barExit
        '
        Me.barExit.Caption = "Exit"
        Me.barExit.Id = 2
        Me.barExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barExit.Name = "barExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1374, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 885)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1374, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 845)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1374, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 845)
        '
        'BarSave
        '
        Me.BarSave.Caption = "Save"
        Me.BarSave.CausesValidation = True
        Me.BarSave.Id = 0
        Me.BarSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.BarSave.Name = "BarSave"
        '
        'BarDisconnect
        '
        Me.BarDisconnect.Caption = "Disconnect"
        Me.BarDisconnect.Id = 1
        Me.BarDisconnect.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarDisconnect.Name = "BarDisconnect"
        '
        'barLogPath
        '
        Me.barLogPath.Caption = "Set Log File Path"
        Me.barLogPath.Id = 3
        Me.barLogPath.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.barLogPath.Name = "barLogPath"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.AnUserBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEdit1, Me.RepositoryItemTextEdit1, Me.RepositoryItemLookUpEdit2, Me.rcAlertTypes, Me.RepositoryItemLookUpEdit3, Me.RiccPlayerTraxFilter, Me.riccSiteCheckedcombo})
        Me.GridControl1.Size = New System.Drawing.Size(1374, 845)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'AnUserBindingSource
        '
        Me.AnUserBindingSource.DataSource = GetType(DAL.OBJ.AnUser)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colUserID, Me.colFirstName, Me.colLastName, Me.colAccessLevel1, Me.colMobileNumber, Me.colEmailAddress, Me.colShouldRecieveEmail, Me.colShouldRecieveSMS, Me.colDecryptedPassword, Me.colMinAlertSeverity, Me.colAlertTypes, Me.colReceivePlayerTraxAlerts, Me.colReceiveConnectionDataAlerts, Me.colPlayerTraxFilter, Me.colSitePKs})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colUserID
        '
        Me.colUserID.FieldName = "UserID"
        Me.colUserID.Name = "colUserID"
        Me.colUserID.Visible = True
        Me.colUserID.VisibleIndex = 0
        Me.colUserID.Width = 59
        '
        'colFirstName
        '
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.Visible = True
        Me.colFirstName.VisibleIndex = 1
        Me.colFirstName.Width = 86
        '
        'colLastName
        '
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.Visible = True
        Me.colLastName.VisibleIndex = 2
        Me.colLastName.Width = 86
        '
        'colAccessLevel1
        '
        Me.colAccessLevel1.ColumnEdit = Me.RepositoryItemLookUpEdit3
        Me.colAccessLevel1.FieldName = "AccessLevel"
        Me.colAccessLevel1.Name = "colAccessLevel1"
        Me.colAccessLevel1.Visible = True
        Me.colAccessLevel1.VisibleIndex = 3
        Me.colAccessLevel1.Width = 89
        '
        'RepositoryItemLookUpEdit3
        '
        Me.RepositoryItemLookUpEdit3.AutoHeight = False
        Me.RepositoryItemLookUpEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit3.Name = "RepositoryItemLookUpEdit3"
        '
        'colMobileNumber
        '
        Me.colMobileNumber.FieldName = "MobileNumber"
        Me.colMobileNumber.Name = "colMobileNumber"
        Me.colMobileNumber.Visible = True
        Me.colMobileNumber.VisibleIndex = 4
        Me.colMobileNumber.Width = 83
        '
        'colEmailAddress
        '
        Me.colEmailAddress.FieldName = "EmailAddress"
        Me.colEmailAddress.Name = "colEmailAddress"
        Me.colEmailAddress.Visible = True
        Me.colEmailAddress.VisibleIndex = 5
        Me.colEmailAddress.Width = 83
        '
        'colShouldRecieveEmail
        '
        Me.colShouldRecieveEmail.FieldName = "ShouldRecieveEmail"
        Me.colShouldRecieveEmail.Name = "colShouldRecieveEmail"
        Me.colShouldRecieveEmail.Visible = True
        Me.colShouldRecieveEmail.VisibleIndex = 6
        Me.colShouldRecieveEmail.Width = 83
        '
        'colShouldRecieveSMS
        '
        Me.colShouldRecieveSMS.FieldName = "ShouldRecieveSMS"
        Me.colShouldRecieveSMS.Name = "colShouldRecieveSMS"
        Me.colShouldRecieveSMS.Visible = True
        Me.colShouldRecieveSMS.VisibleIndex = 7
        Me.colShouldRecieveSMS.Width = 83
        '
        'colDecryptedPassword
        '
        Me.colDecryptedPassword.Caption = "Password"
        Me.colDecryptedPassword.ColumnEdit = Me.RepositoryItemTextEdit1
        Me.colDecryptedPassword.FieldName = "DecryptedPassword"
        Me.colDecryptedPassword.Name = "colDecryptedPassword"
        Me.colDecryptedPassword.Visible = True
        Me.colDecryptedPassword.VisibleIndex = 8
        Me.colDecryptedPassword.Width = 95
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        Me.RepositoryItemTextEdit1.UseSystemPasswordChar = True
        '
        'colMinAlertSeverity
        '
        Me.colMinAlertSeverity.ColumnEdit = Me.RepositoryItemLookUpEdit2
        Me.colMinAlertSeverity.FieldName = "MinAlertSeverity"
        Me.colMinAlertSeverity.Name = "colMinAlertSeverity"
        Me.colMinAlertSeverity.Visible = True
        Me.colMinAlertSeverity.VisibleIndex = 9
        Me.colMinAlertSeverity.Width = 89
        '
        'RepositoryItemLookUpEdit2
        '
        Me.RepositoryItemLookUpEdit2.AutoHeight = False
        Me.RepositoryItemLookUpEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit2.DataSource = Me.EnumValuesBindingSource
        Me.RepositoryItemLookUpEdit2.DisplayMember = "SpacedString"
        Me.RepositoryItemLookUpEdit2.Name = "RepositoryItemLookUpEdit2"
        Me.RepositoryItemLookUpEdit2.ValueMember = "IntString"
        '
        'EnumValuesBindingSource
        '
        Me.EnumValuesBindingSource.DataSource = GetType(CR.EnumWrapp)
        '
        'colAlertTypes
        '
        Me.colAlertTypes.ColumnEdit = Me.rcAlertTypes
        Me.colAlertTypes.FieldName = "AlertTypes"
        Me.colAlertTypes.Name = "colAlertTypes"
        Me.colAlertTypes.Visible = True
        Me.colAlertTypes.VisibleIndex = 10
        Me.colAlertTypes.Width = 76
        '
        'rcAlertTypes
        '
        Me.rcAlertTypes.AutoHeight = False
        Me.rcAlertTypes.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rcAlertTypes.DataSource = Me.EnumValuesBindingSource
        Me.rcAlertTypes.DisplayMember = "SpacedString"
        Me.rcAlertTypes.Name = "rcAlertTypes"
        Me.rcAlertTypes.ShowButtons = False
        Me.rcAlertTypes.ShowPopupCloseButton = False
        Me.rcAlertTypes.ValueMember = "IntString"
        '
        'colReceivePlayerTraxAlerts
        '
        Me.colReceivePlayerTraxAlerts.FieldName = "ReceivePlayerTraxAlerts"
        Me.colReceivePlayerTraxAlerts.Name = "colReceivePlayerTraxAlerts"
        Me.colReceivePlayerTraxAlerts.Visible = True
        Me.colReceivePlayerTraxAlerts.VisibleIndex = 11
        Me.colReceivePlayerTraxAlerts.Width = 71
        '
        'colReceiveConnectionDataAlerts
        '
        Me.colReceiveConnectionDataAlerts.FieldName = "ReceiveConnectionDataAlerts"
        Me.colReceiveConnectionDataAlerts.Name = "colReceiveConnectionDataAlerts"
        Me.colReceiveConnectionDataAlerts.Visible = True
        Me.colReceiveConnectionDataAlerts.VisibleIndex = 12
        Me.colReceiveConnectionDataAlerts.Width = 124
        '
        'colPlayerTraxFilter
        '
        Me.colPlayerTraxFilter.ColumnEdit = Me.RiccPlayerTraxFilter
        Me.colPlayerTraxFilter.FieldName = "PlayerTraxFilter"
        Me.colPlayerTraxFilter.Name = "colPlayerTraxFilter"
        Me.colPlayerTraxFilter.Visible = True
        Me.colPlayerTraxFilter.VisibleIndex = 14
        Me.colPlayerTraxFilter.Width = 159
        '
        'RiccPlayerTraxFilter
        '
        Me.RiccPlayerTraxFilter.AutoHeight = False
        Me.RiccPlayerTraxFilter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RiccPlayerTraxFilter.DataSource = Me.IPlayerAlertBindingSource
        Me.RiccPlayerTraxFilter.DisplayMember = "AlertName"
        Me.RiccPlayerTraxFilter.Name = "RiccPlayerTraxFilter"
        Me.RiccPlayerTraxFilter.ValueMember = "PrimaryKey"
        '
        'IPlayerAlertBindingSource
        '
        Me.IPlayerAlertBindingSource.DataSource = GetType(PSApp.IPlayerAlert)
        '
        'colSitePKs
        '
        Me.colSitePKs.Caption = "Sites"
        Me.colSitePKs.ColumnEdit = Me.riccSiteCheckedcombo
        Me.colSitePKs.FieldName = "SitePKs"
        Me.colSitePKs.Name = "colSitePKs"
        Me.colSitePKs.Visible = True
        Me.colSitePKs.VisibleIndex = 13
        Me.colSitePKs.Width = 83
        '
        'riccSiteCheckedcombo
        '
        Me.riccSiteCheckedcombo.AutoHeight = False
        Me.riccSiteCheckedcombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riccSiteCheckedcombo.DataSource = Me.SiteBindingSource
        Me.riccSiteCheckedcombo.DisplayMember = "SiteName"
        Me.riccSiteCheckedcombo.Name = "riccSiteCheckedcombo"
        Me.riccSiteCheckedcombo.ValueMember = "PrimaryKey"
        '
        'SiteBindingSource
        '
        Me.SiteBindingSource.DataSource = GetType(DAL.OBJ.Site)
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name", "Name1")})
        Me.RepositoryItemLookUpEdit1.DisplayMember = "Name"
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        Me.RepositoryItemLookUpEdit1.ShowHeader = False
        Me.RepositoryItemLookUpEdit1.ValueMember = "PrimaryKey"
        '
        'frmUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1374, 885)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmUsers"
        Me.Text = "Users"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnUserBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnumValuesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcAlertTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RiccPlayerTraxFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPlayerAlertBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riccSiteCheckedcombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SiteBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barLogPath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents AnUserBindingSource As BindingSource
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colUserID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMobileNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEmailAddress As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colShouldRecieveEmail As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colShouldRecieveSMS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDecryptedPassword As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents colMinAlertSeverity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colAlertTypes As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rcAlertTypes As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents EnumValuesBindingSource As BindingSource
    Friend WithEvents colReceivePlayerTraxAlerts As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReceiveConnectionDataAlerts As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccessLevel1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents IPlayerAlertBindingSource As BindingSource
    Friend WithEvents colPlayerTraxFilter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PlayerTraxFilterCheckedComboBoxEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents RiccPlayerTraxFilter As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents colSitePKs As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents riccSiteCheckedcombo As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents SiteBindingSource As BindingSource
End Class
