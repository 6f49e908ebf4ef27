<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportSpecs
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
        Me.barSetdirectory = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditcolumns = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSetColsFromFile = New DevExpress.XtraBars.BarButtonItem()
        Me.BarOpenDir = New DevExpress.XtraBars.BarButtonItem()
        Me.BarTestimport = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSetRemotefile = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.ImportSpecBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSpecName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFileExtension = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImportDirectory = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColDelimiter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colColumnNameIndex = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFileStartLine = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colActiveDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastLine = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImportType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemCheckedComboBoxEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.RepositoryItemLookUpEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colRemoteFullFileName = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportSpecBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSave, Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.BarAdd, Me.barDelete, Me.barSetdirectory, Me.BarEditcolumns, Me.BarSetColsFromFile, Me.BarOpenDir, Me.BarTestimport, Me.BarSetRemotefile})
        Me.BarManager1.MaxItemId = 12
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarAdd, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSetdirectory, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarEditcolumns, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSetColsFromFile, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarOpenDir, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarTestimport, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSetRemotefile, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'barSetdirectory
        '
        Me.barSetdirectory.Caption = "Set Directory"
        Me.barSetdirectory.Id = 6
        Me.barSetdirectory.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.barSetdirectory.Name = "barSetdirectory"
        '
        'BarEditcolumns
        '
        Me.BarEditcolumns.Caption = "Edit columns"
        Me.BarEditcolumns.CausesValidation = True
        Me.BarEditcolumns.Id = 7
        Me.BarEditcolumns.ImageOptions.Image = My.Resources.Resources.Time_Sheet_Details
        Me.BarEditcolumns.Name = "BarEditcolumns"
        '
        'BarSetColsFromFile
        '
        Me.BarSetColsFromFile.Caption = "Set Columns from File"
        Me.BarSetColsFromFile.CausesValidation = True
        Me.BarSetColsFromFile.Id = 8
        Me.BarSetColsFromFile.ImageOptions.Image = My.Resources.Resources._32_Document_Search
        Me.BarSetColsFromFile.Name = "BarSetColsFromFile"
        '
        'BarOpenDir
        '
        Me.BarOpenDir.Caption = "Open Import Directory"
        Me.BarOpenDir.Id = 9
        Me.BarOpenDir.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.BarOpenDir.Name = "BarOpenDir"
        '
        'BarTestimport
        '
        Me.BarTestimport.Caption = "Manual Import"
        Me.BarTestimport.Id = 10
        Me.BarTestimport.ImageOptions.Image = My.Resources.Resources.Wizard
        Me.BarTestimport.Name = "BarTestimport"
        '
        'BarSetRemotefile
        '
        Me.BarSetRemotefile.Caption = "Set Remote File"
        Me.BarSetRemotefile.Id = 11
        Me.BarSetRemotefile.ImageOptions.Image = My.Resources.Resources._32_Site_Map
        Me.BarSetRemotefile.Name = "BarSetRemotefile"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1424, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 719)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1424, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(1424, 40)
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
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.ImportSpecBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEdit1, Me.RepositoryItemCheckedComboBoxEdit1, Me.RepositoryItemLookUpEdit2, Me.RepositoryItemLookUpEdit3})
        Me.GridControl1.Size = New System.Drawing.Size(1424, 679)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'ImportSpecBindingSource
        '
        Me.ImportSpecBindingSource.DataSource = GetType(DAL.OBJ.ImportSpec)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSpecName, Me.colFileExtension, Me.colImportDirectory, Me.colColDelimiter, Me.colColumnNameIndex, Me.colFileStartLine, Me.colActiveDescription, Me.colLastLine, Me.colImportType, Me.colRemoteFullFileName})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colSpecName
        '
        Me.colSpecName.FieldName = "SpecName"
        Me.colSpecName.Name = "colSpecName"
        Me.colSpecName.Visible = True
        Me.colSpecName.VisibleIndex = 0
        Me.colSpecName.Width = 139
        '
        'colFileExtension
        '
        Me.colFileExtension.FieldName = "FileExtension"
        Me.colFileExtension.Name = "colFileExtension"
        Me.colFileExtension.Visible = True
        Me.colFileExtension.VisibleIndex = 1
        Me.colFileExtension.Width = 139
        '
        'colImportDirectory
        '
        Me.colImportDirectory.FieldName = "ImportDirectory"
        Me.colImportDirectory.Name = "colImportDirectory"
        Me.colImportDirectory.Visible = True
        Me.colImportDirectory.VisibleIndex = 2
        Me.colImportDirectory.Width = 139
        '
        'colColDelimiter
        '
        Me.colColDelimiter.ColumnEdit = Me.RepositoryItemLookUpEdit2
        Me.colColDelimiter.FieldName = "ColDelimiter"
        Me.colColDelimiter.Name = "colColDelimiter"
        Me.colColDelimiter.Visible = True
        Me.colColDelimiter.VisibleIndex = 3
        Me.colColDelimiter.Width = 139
        '
        'RepositoryItemLookUpEdit2
        '
        Me.RepositoryItemLookUpEdit2.AutoHeight = False
        Me.RepositoryItemLookUpEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit2.Name = "RepositoryItemLookUpEdit2"
        '
        'colColumnNameIndex
        '
        Me.colColumnNameIndex.FieldName = "ColumnNameIndex"
        Me.colColumnNameIndex.Name = "colColumnNameIndex"
        Me.colColumnNameIndex.Visible = True
        Me.colColumnNameIndex.VisibleIndex = 4
        Me.colColumnNameIndex.Width = 139
        '
        'colFileStartLine
        '
        Me.colFileStartLine.Caption = "File Starting Line Index"
        Me.colFileStartLine.FieldName = "FileStartLine"
        Me.colFileStartLine.Name = "colFileStartLine"
        Me.colFileStartLine.Visible = True
        Me.colFileStartLine.VisibleIndex = 5
        Me.colFileStartLine.Width = 139
        '
        'colActiveDescription
        '
        Me.colActiveDescription.FieldName = "ActiveDescription"
        Me.colActiveDescription.Name = "colActiveDescription"
        Me.colActiveDescription.Visible = True
        Me.colActiveDescription.VisibleIndex = 6
        Me.colActiveDescription.Width = 139
        '
        'colLastLine
        '
        Me.colLastLine.FieldName = "LastLine"
        Me.colLastLine.Name = "colLastLine"
        Me.colLastLine.Visible = True
        Me.colLastLine.VisibleIndex = 7
        Me.colLastLine.Width = 139
        '
        'colImportType
        '
        Me.colImportType.FieldName = "ImportType"
        Me.colImportType.Name = "colImportType"
        Me.colImportType.Visible = True
        Me.colImportType.VisibleIndex = 8
        Me.colImportType.Width = 96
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
        'RepositoryItemLookUpEdit3
        '
        Me.RepositoryItemLookUpEdit3.AutoHeight = False
        Me.RepositoryItemLookUpEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit3.Name = "RepositoryItemLookUpEdit3"
        '
        'colRemoteFullFileName
        '
        Me.colRemoteFullFileName.FieldName = "RemoteFullFileName"
        Me.colRemoteFullFileName.Name = "colRemoteFullFileName"
        Me.colRemoteFullFileName.Visible = True
        Me.colRemoteFullFileName.VisibleIndex = 9
        Me.colRemoteFullFileName.Width = 191
        '
        'frmImportSpecs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1424, 719)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmImportSpecs"
        Me.Text = "Import Specifictions"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportSpecBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit3, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents ImportSpecBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemCheckedComboBoxEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents colSpecName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFileExtension As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImportDirectory As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colColDelimiter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents barSetdirectory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditcolumns As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSetColsFromFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colFileStartLine As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarOpenDir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarTestimport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colActiveDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastLine As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColumnNameIndex As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImportType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarSetRemotefile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colRemoteFullFileName As DevExpress.XtraGrid.Columns.GridColumn

End Class
