<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportFiles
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
        Me.Barsave = New DevExpress.XtraBars.BarButtonItem()
        Me.barcheckFile = New DevExpress.XtraBars.BarButtonItem()
        Me.barnext = New DevExpress.XtraBars.BarButtonItem()
        Me.barPrevious = New DevExpress.XtraBars.BarButtonItem()
        Me.barAutoCreate = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.ImportSpecLogic_LineColumnsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colColumnName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColtext = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColIndex = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rileColType = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colValueString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConvertToInteger = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportSpecLogic_LineColumnsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rileColType, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.Barsave, Me.barDelete, Me.barcheckFile, Me.barnext, Me.barPrevious, Me.barAutoCreate})
        Me.BarManager1.MaxItemId = 10
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.Barsave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barcheckFile, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barnext, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barPrevious, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barAutoCreate, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'Barsave
        '
        Me.Barsave.Caption = "Save"
        Me.Barsave.Id = 4
        Me.Barsave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.Barsave.Name = "Barsave"
        '
        'barcheckFile
        '
        Me.barcheckFile.Caption = "Import File"
        Me.barcheckFile.Id = 6
        Me.barcheckFile.ImageOptions.Image = My.Resources.Resources._32_Document_Search
        Me.barcheckFile.Name = "barcheckFile"
        '
        'barnext
        '
        Me.barnext.Caption = "Next"
        Me.barnext.Id = 7
        Me.barnext.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.barnext.Name = "barnext"
        '
        'barPrevious
        '
        Me.barPrevious.Caption = "Previous"
        Me.barPrevious.Id = 8
        Me.barPrevious.ImageOptions.Image = My.Resources.Resources._32_DB_Previous
        Me.barPrevious.Name = "barPrevious"
        '
        'barAutoCreate
        '
        Me.barAutoCreate.Caption = "Try Auto Create Column Types"
        Me.barAutoCreate.Enabled = False
        Me.barAutoCreate.Id = 9
        Me.barAutoCreate.ImageOptions.Image = My.Resources.Resources.Auto_Correct_Options
        Me.barAutoCreate.Name = "barAutoCreate"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1343, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 659)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1343, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 619)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1343, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 619)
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
        'barDelete
        '
        Me.barDelete.Caption = "Delete Connection"
        Me.barDelete.Id = 5
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.barDelete.ImageOptions.LargeImage = My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.ImportSpecLogic_LineColumnsBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rileColType})
        Me.GridControl1.Size = New System.Drawing.Size(1343, 619)
        Me.GridControl1.TabIndex = 5
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'ImportSpecLogic_LineColumnsBindingSource
        '
        Me.ImportSpecLogic_LineColumnsBindingSource.DataSource = GetType(CyroRo.ImportSpecLogic.LineColsEGM)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colColumnName, Me.colColtext, Me.colColIndex, Me.colColType, Me.colValueString, Me.colConvertToInteger})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colColumnName
        '
        Me.colColumnName.FieldName = "ColumnName"
        Me.colColumnName.Name = "colColumnName"
        Me.colColumnName.Visible = True
        Me.colColumnName.VisibleIndex = 0
        Me.colColumnName.Width = 170
        '
        'colColtext
        '
        Me.colColtext.FieldName = "Coltext"
        Me.colColtext.Name = "colColtext"
        Me.colColtext.Visible = True
        Me.colColtext.VisibleIndex = 1
        Me.colColtext.Width = 228
        '
        'colColIndex
        '
        Me.colColIndex.FieldName = "ColIndex"
        Me.colColIndex.Name = "colColIndex"
        Me.colColIndex.Visible = True
        Me.colColIndex.VisibleIndex = 2
        Me.colColIndex.Width = 228
        '
        'colColType
        '
        Me.colColType.ColumnEdit = Me.rileColType
        Me.colColType.FieldName = "ColumnType"
        Me.colColType.Name = "colColType"
        Me.colColType.Visible = True
        Me.colColType.VisibleIndex = 3
        Me.colColType.Width = 228
        '
        'rileColType
        '
        Me.rileColType.AutoHeight = False
        Me.rileColType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rileColType.Name = "rileColType"
        '
        'colValueString
        '
        Me.colValueString.FieldName = "ValueString"
        Me.colValueString.Name = "colValueString"
        Me.colValueString.Visible = True
        Me.colValueString.VisibleIndex = 5
        Me.colValueString.Width = 236
        '
        'colConvertToInteger
        '
        Me.colConvertToInteger.FieldName = "ConvertToInteger"
        Me.colConvertToInteger.Name = "colConvertToInteger"
        Me.colConvertToInteger.Visible = True
        Me.colConvertToInteger.VisibleIndex = 4
        Me.colConvertToInteger.Width = 228
        '
        'frmImportFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1343, 659)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmImportFiles"
        Me.Text = "frmImportFiles"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportSpecLogic_LineColumnsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rileColType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Barsave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barcheckFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barLogPath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents ImportSpecLogic_LineColumnsBindingSource As BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colColIndex As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValueString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rileColType As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colColtext As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barnext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barPrevious As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colConvertToInteger As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColumnName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barAutoCreate As DevExpress.XtraBars.BarButtonItem
End Class
