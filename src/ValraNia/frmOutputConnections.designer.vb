<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutputConnections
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutputConnections))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAddSmsConnection = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.Baredit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarConnectionHeaders = New DevExpress.XtraBars.BarButtonItem()
        Me.barTodaysLog = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem()
        Me.barMapInput = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.AMConnectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colConName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIPAddress = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHostName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colResource = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRemotePort = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAlertTypesString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOutputType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colSocketType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRegularWaitSecs = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRetryConnectwaitSecs = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUseBearerToken = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUserId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEnabled = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemCheckedComboBoxEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.barViewAlloLogs = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSave, Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.BarAdd, Me.barDelete, Me.BarAddSmsConnection, Me.barMapInput, Me.Baredit, Me.BarConnectionHeaders, Me.barTodaysLog, Me.barViewAlloLogs})
        Me.BarManager1.MaxItemId = 12
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarAdd, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarAddSmsConnection, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.Baredit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarConnectionHeaders, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barTodaysLog, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewAlloLogs, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "AddLinkEgm Connection"
        Me.BarAdd.Id = 4
        Me.BarAdd.ImageOptions.Image = My.Resources.Resources.Plus
        Me.BarAdd.Name = "BarAdd"
        '
        'BarAddSmsConnection
        '
        Me.BarAddSmsConnection.Caption = "AddLinkEgm SMS Connection"
        Me.BarAddSmsConnection.Id = 6
        Me.BarAddSmsConnection.ImageOptions.Image = My.Resources.Resources.Sale
        Me.BarAddSmsConnection.Name = "BarAddSmsConnection"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Connection"
        Me.barDelete.Id = 5
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.barDelete.ImageOptions.LargeImage = My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'Baredit
        '
        Me.Baredit.Caption = "Edit Connection"
        Me.Baredit.Id = 8
        Me.Baredit.ImageOptions.Image = My.Resources.Resources._32_Item_Edit
        Me.Baredit.Name = "Baredit"
        '
        'BarConnectionHeaders
        '
        Me.BarConnectionHeaders.Caption = "Set Connection Headers"
        Me.BarConnectionHeaders.Id = 9
        Me.BarConnectionHeaders.ImageOptions.Image = My.Resources.Resources.Header
        Me.BarConnectionHeaders.Name = "BarConnectionHeaders"
        '
        'barTodaysLog
        '
        Me.barTodaysLog.Caption = "View Todays Output Log"
        Me.barTodaysLog.Id = 10
        Me.barTodaysLog.ImageOptions.Image = My.Resources.Resources._32_Document_Search
        Me.barTodaysLog.Name = "barTodaysLog"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1307, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 719)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1307, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 679)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1307, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 679)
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
        'barMapInput
        '
        Me.barMapInput.Caption = "Map Input"
        Me.barMapInput.Id = 7
        Me.barMapInput.ImageOptions.Image = My.Resources.Resources._32_Site_Map
        Me.barMapInput.Name = "barMapInput"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.AMConnectionBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEdit1, Me.RepositoryItemCheckedComboBoxEdit1, Me.RepositoryItemLookUpEdit2})
        Me.GridControl1.Size = New System.Drawing.Size(1307, 679)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'AMConnectionBindingSource
        '
        Me.AMConnectionBindingSource.DataSource = GetType(DAL.OBJ.AMConnection)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colConName, Me.colIPAddress, Me.colHostName, Me.colResource, Me.colRemotePort, Me.colAlertTypesString, Me.colOutputType, Me.colSocketType, Me.colRegularWaitSecs, Me.colRetryConnectwaitSecs, Me.colUseBearerToken, Me.colUserId, Me.colEnabled})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colConName
        '
        Me.colConName.Caption = "Name"
        Me.colConName.FieldName = "AMName"
        Me.colConName.Name = "colConName"
        Me.colConName.Visible = True
        Me.colConName.VisibleIndex = 0
        Me.colConName.Width = 169
        '
        'colIPAddress
        '
        Me.colIPAddress.FieldName = "IPAddress"
        Me.colIPAddress.Name = "colIPAddress"
        Me.colIPAddress.OptionsColumn.AllowEdit = False
        Me.colIPAddress.OptionsColumn.AllowFocus = False
        Me.colIPAddress.Visible = True
        Me.colIPAddress.VisibleIndex = 1
        Me.colIPAddress.Width = 106
        '
        'colHostName
        '
        Me.colHostName.FieldName = "HostName"
        Me.colHostName.Name = "colHostName"
        Me.colHostName.OptionsColumn.AllowEdit = False
        Me.colHostName.OptionsColumn.AllowFocus = False
        Me.colHostName.Visible = True
        Me.colHostName.VisibleIndex = 2
        Me.colHostName.Width = 96
        '
        'colResource
        '
        Me.colResource.FieldName = "Resource"
        Me.colResource.Name = "colResource"
        Me.colResource.Visible = True
        Me.colResource.VisibleIndex = 3
        Me.colResource.Width = 71
        '
        'colRemotePort
        '
        Me.colRemotePort.FieldName = "RemotePort"
        Me.colRemotePort.Name = "colRemotePort"
        Me.colRemotePort.OptionsColumn.AllowEdit = False
        Me.colRemotePort.OptionsColumn.AllowFocus = False
        Me.colRemotePort.Visible = True
        Me.colRemotePort.VisibleIndex = 4
        Me.colRemotePort.Width = 96
        '
        'colAlertTypesString
        '
        Me.colAlertTypesString.Caption = "Output Types"
        Me.colAlertTypesString.FieldName = "AlertTypesString"
        Me.colAlertTypesString.Name = "colAlertTypesString"
        Me.colAlertTypesString.Visible = True
        Me.colAlertTypesString.VisibleIndex = 5
        Me.colAlertTypesString.Width = 99
        '
        'colOutputType
        '
        Me.colOutputType.Caption = "Connection Output"
        Me.colOutputType.ColumnEdit = Me.RepositoryItemLookUpEdit2
        Me.colOutputType.FieldName = "OutputType"
        Me.colOutputType.Name = "colOutputType"
        Me.colOutputType.Visible = True
        Me.colOutputType.VisibleIndex = 6
        Me.colOutputType.Width = 107
        '
        'RepositoryItemLookUpEdit2
        '
        Me.RepositoryItemLookUpEdit2.AutoHeight = False
        Me.RepositoryItemLookUpEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit2.Name = "RepositoryItemLookUpEdit2"
        '
        'colSocketType
        '
        Me.colSocketType.FieldName = "SocketType"
        Me.colSocketType.Name = "colSocketType"
        Me.colSocketType.OptionsColumn.AllowEdit = False
        Me.colSocketType.OptionsColumn.AllowFocus = False
        Me.colSocketType.Visible = True
        Me.colSocketType.VisibleIndex = 7
        Me.colSocketType.Width = 92
        '
        'colRegularWaitSecs
        '
        Me.colRegularWaitSecs.FieldName = "RegularWaitSecs"
        Me.colRegularWaitSecs.Name = "colRegularWaitSecs"
        Me.colRegularWaitSecs.Visible = True
        Me.colRegularWaitSecs.VisibleIndex = 8
        Me.colRegularWaitSecs.Width = 92
        '
        'colRetryConnectwaitSecs
        '
        Me.colRetryConnectwaitSecs.FieldName = "RetryConnectwaitSecs"
        Me.colRetryConnectwaitSecs.Name = "colRetryConnectwaitSecs"
        Me.colRetryConnectwaitSecs.Visible = True
        Me.colRetryConnectwaitSecs.VisibleIndex = 9
        Me.colRetryConnectwaitSecs.Width = 92
        '
        'colUseBearerToken
        '
        Me.colUseBearerToken.FieldName = "UseBearerToken"
        Me.colUseBearerToken.Name = "colUseBearerToken"
        Me.colUseBearerToken.Visible = True
        Me.colUseBearerToken.VisibleIndex = 10
        Me.colUseBearerToken.Width = 104
        '
        'colUserId
        '
        Me.colUserId.Caption = "User Id"
        Me.colUserId.FieldName = "UserId"
        Me.colUserId.Name = "colUserId"
        Me.colUserId.Visible = True
        Me.colUserId.VisibleIndex = 11
        Me.colUserId.Width = 86
        '
        'colEnabled
        '
        Me.colEnabled.FieldName = "Enabled"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.Visible = True
        Me.colEnabled.VisibleIndex = 12
        Me.colEnabled.Width = 72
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
        'RepositoryItemCheckedComboBoxEdit1
        '
        Me.RepositoryItemCheckedComboBoxEdit1.AutoHeight = False
        Me.RepositoryItemCheckedComboBoxEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemCheckedComboBoxEdit1.DisplayMember = "Name"
        Me.RepositoryItemCheckedComboBoxEdit1.Name = "RepositoryItemCheckedComboBoxEdit1"
        Me.RepositoryItemCheckedComboBoxEdit1.ValueMember = "PrimaryKey"
        '
        'barViewAlloLogs
        '
        Me.barViewAlloLogs.Caption = "View all Output Logs"
        Me.barViewAlloLogs.Id = 11
        Me.barViewAlloLogs.ImageOptions.Image = My.Resources.Resources._32_Document_Red__1_
        Me.barViewAlloLogs.Name = "barViewAlloLogs"
        '
        'frmOutputConnections
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1307, 719)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOutputConnections"
        Me.Text = "Connections"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents AMConnectionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colConName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIPAddress As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemCheckedComboBoxEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents colRemotePort As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarAddSmsConnection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barMapInput As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Baredit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colOutputType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSocketType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHostName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRegularWaitSecs As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRetryConnectwaitSecs As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUseBearerToken As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colResource As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEnabled As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUserId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAlertTypesString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarConnectionHeaders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barTodaysLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewAlloLogs As DevExpress.XtraBars.BarButtonItem
End Class
