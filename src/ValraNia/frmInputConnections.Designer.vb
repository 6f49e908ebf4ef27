<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputConnections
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
        Me.barEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.barMapInput = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAddSmsConnection = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.AMConnectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colConName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colInputType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIPAddress = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRemotePort = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReceiveBuffLen = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRegularWaitSecs = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRetryConnectwaitSecs = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTimeoutMS = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colListeningPort = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSocketType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colSplitter_Parent = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colDateFormat = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPassthroughIP = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImportDirectory = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImportDirectory1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemCheckedComboBoxEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSave, Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.BarAdd, Me.barDelete, Me.BarAddSmsConnection, Me.barMapInput, Me.barEdit})
        Me.BarManager1.MaxItemId = 9
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarAdd, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barMapInput, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'barEdit
        '
        Me.barEdit.Caption = "Edit"
        Me.barEdit.Id = 8
        Me.barEdit.ImageOptions.Image = My.Resources.Resources._32_Pen
        Me.barEdit.Name = "barEdit"
        '
        'barMapInput
        '
        Me.barMapInput.Caption = "Map Input"
        Me.barMapInput.Id = 7
        Me.barMapInput.ImageOptions.Image = My.Resources.Resources._32_Site_Map
        Me.barMapInput.Name = "barMapInput"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1207, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 719)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1207, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(1207, 40)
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
        'BarAddSmsConnection
        '
        Me.BarAddSmsConnection.Caption = "AddLinkEgm SMS Connection"
        Me.BarAddSmsConnection.Id = 6
        Me.BarAddSmsConnection.ImageOptions.Image = My.Resources.Resources.Sale
        Me.BarAddSmsConnection.Name = "BarAddSmsConnection"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.AMConnectionBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEdit1, Me.RepositoryItemCheckedComboBoxEdit1, Me.RepositoryItemLookUpEdit2, Me.RepositoryItemLookUpEdit3})
        Me.GridControl1.Size = New System.Drawing.Size(1207, 679)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'AMConnectionBindingSource
        '
        Me.AMConnectionBindingSource.DataSource = GetType(DAL.OBJ.AMConnection)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colConName, Me.colInputType, Me.colIPAddress, Me.colRemotePort, Me.colReceiveBuffLen, Me.colRegularWaitSecs, Me.colRetryConnectwaitSecs, Me.colTimeoutMS, Me.colListeningPort, Me.colSocketType, Me.colSplitter_Parent, Me.colDateFormat, Me.colPassthroughIP, Me.colImportDirectory, Me.colImportDirectory1})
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
        Me.colConName.Width = 132
        '
        'colInputType
        '
        Me.colInputType.FieldName = "InputType"
        Me.colInputType.Name = "colInputType"
        Me.colInputType.Visible = True
        Me.colInputType.VisibleIndex = 1
        '
        'colIPAddress
        '
        Me.colIPAddress.FieldName = "IPAddress"
        Me.colIPAddress.Name = "colIPAddress"
        Me.colIPAddress.Visible = True
        Me.colIPAddress.VisibleIndex = 2
        Me.colIPAddress.Width = 84
        '
        'colRemotePort
        '
        Me.colRemotePort.FieldName = "RemotePort"
        Me.colRemotePort.Name = "colRemotePort"
        Me.colRemotePort.Visible = True
        Me.colRemotePort.VisibleIndex = 3
        '
        'colReceiveBuffLen
        '
        Me.colReceiveBuffLen.FieldName = "ReceiveBuffLen"
        Me.colReceiveBuffLen.Name = "colReceiveBuffLen"
        Me.colReceiveBuffLen.Visible = True
        Me.colReceiveBuffLen.VisibleIndex = 4
        '
        'colRegularWaitSecs
        '
        Me.colRegularWaitSecs.FieldName = "RegularWaitSecs"
        Me.colRegularWaitSecs.Name = "colRegularWaitSecs"
        Me.colRegularWaitSecs.Visible = True
        Me.colRegularWaitSecs.VisibleIndex = 5
        '
        'colRetryConnectwaitSecs
        '
        Me.colRetryConnectwaitSecs.FieldName = "RetryConnectwaitSecs"
        Me.colRetryConnectwaitSecs.Name = "colRetryConnectwaitSecs"
        Me.colRetryConnectwaitSecs.Visible = True
        Me.colRetryConnectwaitSecs.VisibleIndex = 6
        '
        'colTimeoutMS
        '
        Me.colTimeoutMS.FieldName = "TimeoutMS"
        Me.colTimeoutMS.Name = "colTimeoutMS"
        Me.colTimeoutMS.Visible = True
        Me.colTimeoutMS.VisibleIndex = 7
        '
        'colListeningPort
        '
        Me.colListeningPort.FieldName = "ListeningPort"
        Me.colListeningPort.Name = "colListeningPort"
        Me.colListeningPort.Visible = True
        Me.colListeningPort.VisibleIndex = 8
        '
        'colSocketType
        '
        Me.colSocketType.ColumnEdit = Me.RepositoryItemLookUpEdit2
        Me.colSocketType.FieldName = "SocketType"
        Me.colSocketType.Name = "colSocketType"
        Me.colSocketType.Visible = True
        Me.colSocketType.VisibleIndex = 9
        Me.colSocketType.Width = 74
        '
        'RepositoryItemLookUpEdit2
        '
        Me.RepositoryItemLookUpEdit2.AutoHeight = False
        Me.RepositoryItemLookUpEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit2.Name = "RepositoryItemLookUpEdit2"
        '
        'colSplitter_Parent
        '
        Me.colSplitter_Parent.Caption = "Splitter"
        Me.colSplitter_Parent.ColumnEdit = Me.RepositoryItemLookUpEdit3
        Me.colSplitter_Parent.FieldName = "Splitter_Parent"
        Me.colSplitter_Parent.Name = "colSplitter_Parent"
        Me.colSplitter_Parent.Visible = True
        Me.colSplitter_Parent.VisibleIndex = 10
        Me.colSplitter_Parent.Width = 74
        '
        'RepositoryItemLookUpEdit3
        '
        Me.RepositoryItemLookUpEdit3.AutoHeight = False
        Me.RepositoryItemLookUpEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit3.Name = "RepositoryItemLookUpEdit3"
        '
        'colDateFormat
        '
        Me.colDateFormat.FieldName = "DateFormat"
        Me.colDateFormat.Name = "colDateFormat"
        Me.colDateFormat.Visible = True
        Me.colDateFormat.VisibleIndex = 11
        '
        'colPassthroughIP
        '
        Me.colPassthroughIP.FieldName = "PassthroughIP"
        Me.colPassthroughIP.Name = "colPassthroughIP"
        Me.colPassthroughIP.Visible = True
        Me.colPassthroughIP.VisibleIndex = 12
        '
        'colImportDirectory
        '
        Me.colImportDirectory.FieldName = "ImportDirectory"
        Me.colImportDirectory.Name = "colImportDirectory"
        Me.colImportDirectory.OptionsColumn.AllowEdit = False
        Me.colImportDirectory.OptionsColumn.ReadOnly = True
        Me.colImportDirectory.Visible = True
        Me.colImportDirectory.VisibleIndex = 13
        Me.colImportDirectory.Width = 100
        '
        'colImportDirectory1
        '
        Me.colImportDirectory1.FieldName = "ImportFilePattern"
        Me.colImportDirectory1.Name = "colImportDirectory1"
        Me.colImportDirectory1.OptionsColumn.AllowEdit = False
        Me.colImportDirectory1.OptionsColumn.ReadOnly = True
        Me.colImportDirectory1.Visible = True
        Me.colImportDirectory1.VisibleIndex = 14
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
        'frmInputConnections
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1207, 719)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmInputConnections"
        Me.Text = "Connections"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit3, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents colReceiveBuffLen As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRegularWaitSecs As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRetryConnectwaitSecs As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTimeoutMS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarAddSmsConnection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barMapInput As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colListeningPort As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSocketType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colSplitter_Parent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colDateFormat As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPassthroughIP As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colInputType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImportDirectory As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImportDirectory1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barEdit As DevExpress.XtraBars.BarButtonItem
End Class
