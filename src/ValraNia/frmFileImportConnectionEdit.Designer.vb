<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileImportConnectionEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileImportConnectionEdit))
        Me.AMConnectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.barsetDirectory = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barGetAsciiVals = New DevExpress.XtraBars.BarButtonItem()
        Me.BarClear = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.ImportDirectoryTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ImportFilePatternTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AMNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DefaultNotifyTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.DateFormatTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.StartLineTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FileImportSiteParentLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ArchiveDeletionDaysTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForImportDirectory = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForImportFilePattern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAMName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDefaultNotifyType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDateFormat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForStartLine = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFileImportSiteParent = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForArchiveDeletionDays = New DevExpress.XtraLayout.LayoutControlItem()
        Me.barSetSiteNull = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.ImportDirectoryTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportFilePatternTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DefaultNotifyTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateFormatTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartLineTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileImportSiteParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArchiveDeletionDaysTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForImportDirectory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForImportFilePattern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDefaultNotifyType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDateFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForStartLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFileImportSiteParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForArchiveDeletionDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AMConnectionBindingSource
        '
        Me.AMConnectionBindingSource.DataSource = GetType(DAL.OBJ.AMConnection)
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave, Me.barsetDirectory, Me.barGetAsciiVals, Me.BarClear, Me.barSetSiteNull})
        Me.BarManager1.MaxItemId = 8
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barsetDirectory, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSetSiteNull, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.CausesValidation = True
        Me.barSave.Id = 3
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'barsetDirectory
        '
        Me.barsetDirectory.Caption = "Set ImportDirectory"
        Me.barsetDirectory.Id = 4
        Me.barsetDirectory.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.barsetDirectory.Name = "barsetDirectory"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(795, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 430)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(795, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 390)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(795, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 390)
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
        'barGetAsciiVals
        '
        Me.barGetAsciiVals.Caption = "Get Ascii Values"
        Me.barGetAsciiVals.Id = 5
        Me.barGetAsciiVals.ImageOptions.Image = My.Resources.Resources.Font_Decrease
        Me.barGetAsciiVals.Name = "barGetAsciiVals"
        '
        'BarClear
        '
        Me.BarClear.Caption = "Clear Split"
        Me.BarClear.Id = 6
        Me.BarClear.ImageOptions.Image = My.Resources.Resources.Clear
        Me.BarClear.Name = "BarClear"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.ImportDirectoryTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ImportFilePatternTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AMNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DefaultNotifyTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DateFormatTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.StartLineTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FileImportSiteParentLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ArchiveDeletionDaysTextEdit)
        Me.DataLayoutControl1.DataSource = Me.AMConnectionBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(51, 58)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.Root = Me.Root
        Me.DataLayoutControl1.Size = New System.Drawing.Size(660, 350)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'ImportDirectoryTextEdit
        '
        Me.ImportDirectoryTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "ImportDirectory", True))
        Me.ImportDirectoryTextEdit.Location = New System.Drawing.Point(203, 60)
        Me.ImportDirectoryTextEdit.MenuManager = Me.BarManager1
        Me.ImportDirectoryTextEdit.Name = "ImportDirectoryTextEdit"
        Me.ImportDirectoryTextEdit.Size = New System.Drawing.Size(437, 20)
        Me.ImportDirectoryTextEdit.StyleController = Me.DataLayoutControl1
        Me.ImportDirectoryTextEdit.TabIndex = 4
        '
        'ImportFilePatternTextEdit
        '
        Me.ImportFilePatternTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "ImportFilePattern", True))
        Me.ImportFilePatternTextEdit.Location = New System.Drawing.Point(203, 100)
        Me.ImportFilePatternTextEdit.MenuManager = Me.BarManager1
        Me.ImportFilePatternTextEdit.Name = "ImportFilePatternTextEdit"
        Me.ImportFilePatternTextEdit.Size = New System.Drawing.Size(437, 20)
        Me.ImportFilePatternTextEdit.StyleController = Me.DataLayoutControl1
        Me.ImportFilePatternTextEdit.TabIndex = 5
        '
        'AMNameTextEdit
        '
        Me.AMNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AMName", True))
        Me.AMNameTextEdit.Location = New System.Drawing.Point(203, 20)
        Me.AMNameTextEdit.MenuManager = Me.BarManager1
        Me.AMNameTextEdit.Name = "AMNameTextEdit"
        Me.AMNameTextEdit.Size = New System.Drawing.Size(437, 20)
        Me.AMNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AMNameTextEdit.TabIndex = 6
        '
        'DefaultNotifyTypeLookUpEdit
        '
        Me.DefaultNotifyTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "DefaultNotifyType", True))
        Me.DefaultNotifyTypeLookUpEdit.Location = New System.Drawing.Point(203, 140)
        Me.DefaultNotifyTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.DefaultNotifyTypeLookUpEdit.Name = "DefaultNotifyTypeLookUpEdit"
        Me.DefaultNotifyTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.DefaultNotifyTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.DefaultNotifyTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DefaultNotifyTypeLookUpEdit.Properties.NullText = ""
        Me.DefaultNotifyTypeLookUpEdit.Properties.PopupSizeable = False
        Me.DefaultNotifyTypeLookUpEdit.Size = New System.Drawing.Size(437, 20)
        Me.DefaultNotifyTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.DefaultNotifyTypeLookUpEdit.TabIndex = 7
        '
        'DateFormatTextEdit
        '
        Me.DateFormatTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "DateFormat", True))
        Me.DateFormatTextEdit.Location = New System.Drawing.Point(203, 180)
        Me.DateFormatTextEdit.MenuManager = Me.BarManager1
        Me.DateFormatTextEdit.Name = "DateFormatTextEdit"
        Me.DateFormatTextEdit.Size = New System.Drawing.Size(437, 20)
        Me.DateFormatTextEdit.StyleController = Me.DataLayoutControl1
        Me.DateFormatTextEdit.TabIndex = 8
        '
        'StartLineTextEdit
        '
        Me.StartLineTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "StartLine", True))
        Me.StartLineTextEdit.Location = New System.Drawing.Point(203, 220)
        Me.StartLineTextEdit.MenuManager = Me.BarManager1
        Me.StartLineTextEdit.Name = "StartLineTextEdit"
        Me.StartLineTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.StartLineTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.StartLineTextEdit.Properties.Mask.EditMask = "N0"
        Me.StartLineTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.StartLineTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.StartLineTextEdit.Size = New System.Drawing.Size(437, 20)
        Me.StartLineTextEdit.StyleController = Me.DataLayoutControl1
        Me.StartLineTextEdit.TabIndex = 9
        '
        'FileImportSiteParentLookUpEdit
        '
        Me.FileImportSiteParentLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "FileImportSiteParent", True))
        Me.FileImportSiteParentLookUpEdit.Location = New System.Drawing.Point(203, 260)
        Me.FileImportSiteParentLookUpEdit.MenuManager = Me.BarManager1
        Me.FileImportSiteParentLookUpEdit.Name = "FileImportSiteParentLookUpEdit"
        Me.FileImportSiteParentLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FileImportSiteParentLookUpEdit.Properties.NullText = ""
        Me.FileImportSiteParentLookUpEdit.Size = New System.Drawing.Size(437, 20)
        Me.FileImportSiteParentLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.FileImportSiteParentLookUpEdit.TabIndex = 10
        '
        'ArchiveDeletionDaysTextEdit
        '
        Me.ArchiveDeletionDaysTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "ArchiveDeletionDays", True))
        Me.ArchiveDeletionDaysTextEdit.Location = New System.Drawing.Point(203, 300)
        Me.ArchiveDeletionDaysTextEdit.MenuManager = Me.BarManager1
        Me.ArchiveDeletionDaysTextEdit.Name = "ArchiveDeletionDaysTextEdit"
        Me.ArchiveDeletionDaysTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ArchiveDeletionDaysTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ArchiveDeletionDaysTextEdit.Properties.Mask.EditMask = "N0"
        Me.ArchiveDeletionDaysTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ArchiveDeletionDaysTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ArchiveDeletionDaysTextEdit.Size = New System.Drawing.Size(437, 20)
        Me.ArchiveDeletionDaysTextEdit.StyleController = Me.DataLayoutControl1
        Me.ArchiveDeletionDaysTextEdit.TabIndex = 11
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(660, 350)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowDrawBackground = False
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForImportDirectory, Me.ItemForImportFilePattern, Me.ItemForAMName, Me.ItemForDefaultNotifyType, Me.ItemForDateFormat, Me.ItemForStartLine, Me.ItemForFileImportSiteParent, Me.ItemForArchiveDeletionDays})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(640, 330)
        '
        'ItemForImportDirectory
        '
        Me.ItemForImportDirectory.Control = Me.ImportDirectoryTextEdit
        Me.ItemForImportDirectory.Location = New System.Drawing.Point(0, 40)
        Me.ItemForImportDirectory.Name = "ItemForImportDirectory"
        Me.ItemForImportDirectory.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForImportDirectory.Size = New System.Drawing.Size(640, 40)
        Me.ItemForImportDirectory.Text = "Import Directory"
        Me.ItemForImportDirectory.TextSize = New System.Drawing.Size(171, 13)
        '
        'ItemForImportFilePattern
        '
        Me.ItemForImportFilePattern.Control = Me.ImportFilePatternTextEdit
        Me.ItemForImportFilePattern.Location = New System.Drawing.Point(0, 80)
        Me.ItemForImportFilePattern.Name = "ItemForImportFilePattern"
        Me.ItemForImportFilePattern.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForImportFilePattern.Size = New System.Drawing.Size(640, 40)
        Me.ItemForImportFilePattern.Text = "Import File Pattern"
        Me.ItemForImportFilePattern.TextSize = New System.Drawing.Size(171, 13)
        '
        'ItemForAMName
        '
        Me.ItemForAMName.Control = Me.AMNameTextEdit
        Me.ItemForAMName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAMName.Name = "ItemForAMName"
        Me.ItemForAMName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAMName.Size = New System.Drawing.Size(640, 40)
        Me.ItemForAMName.Text = " Name"
        Me.ItemForAMName.TextSize = New System.Drawing.Size(171, 13)
        '
        'ItemForDefaultNotifyType
        '
        Me.ItemForDefaultNotifyType.Control = Me.DefaultNotifyTypeLookUpEdit
        Me.ItemForDefaultNotifyType.Location = New System.Drawing.Point(0, 120)
        Me.ItemForDefaultNotifyType.Name = "ItemForDefaultNotifyType"
        Me.ItemForDefaultNotifyType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDefaultNotifyType.Size = New System.Drawing.Size(640, 40)
        Me.ItemForDefaultNotifyType.Text = "Default Notify Type"
        Me.ItemForDefaultNotifyType.TextSize = New System.Drawing.Size(171, 13)
        '
        'ItemForDateFormat
        '
        Me.ItemForDateFormat.Control = Me.DateFormatTextEdit
        Me.ItemForDateFormat.Location = New System.Drawing.Point(0, 160)
        Me.ItemForDateFormat.Name = "ItemForDateFormat"
        Me.ItemForDateFormat.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDateFormat.Size = New System.Drawing.Size(640, 40)
        Me.ItemForDateFormat.Text = "Date Format"
        Me.ItemForDateFormat.TextSize = New System.Drawing.Size(171, 13)
        '
        'ItemForStartLine
        '
        Me.ItemForStartLine.Control = Me.StartLineTextEdit
        Me.ItemForStartLine.Location = New System.Drawing.Point(0, 200)
        Me.ItemForStartLine.Name = "ItemForStartLine"
        Me.ItemForStartLine.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForStartLine.Size = New System.Drawing.Size(640, 40)
        Me.ItemForStartLine.Text = "Start Line Index"
        Me.ItemForStartLine.TextSize = New System.Drawing.Size(171, 13)
        '
        'ItemForFileImportSiteParent
        '
        Me.ItemForFileImportSiteParent.Control = Me.FileImportSiteParentLookUpEdit
        Me.ItemForFileImportSiteParent.Location = New System.Drawing.Point(0, 240)
        Me.ItemForFileImportSiteParent.Name = "ItemForFileImportSiteParent"
        Me.ItemForFileImportSiteParent.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFileImportSiteParent.Size = New System.Drawing.Size(640, 40)
        Me.ItemForFileImportSiteParent.Text = "Site (Leave blank for Multi Site Files)"
        Me.ItemForFileImportSiteParent.TextSize = New System.Drawing.Size(171, 13)
        '
        'ItemForArchiveDeletionDays
        '
        Me.ItemForArchiveDeletionDays.Control = Me.ArchiveDeletionDaysTextEdit
        Me.ItemForArchiveDeletionDays.Location = New System.Drawing.Point(0, 280)
        Me.ItemForArchiveDeletionDays.Name = "ItemForArchiveDeletionDays"
        Me.ItemForArchiveDeletionDays.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForArchiveDeletionDays.Size = New System.Drawing.Size(640, 50)
        Me.ItemForArchiveDeletionDays.Text = "Archive Deletion Days"
        Me.ItemForArchiveDeletionDays.TextSize = New System.Drawing.Size(171, 13)
        '
        'barSetSiteNull
        '
        Me.barSetSiteNull.Caption = "Set Site To Null"
        Me.barSetSiteNull.Id = 7
        Me.barSetSiteNull.ImageOptions.Image = My.Resources.Resources.Table_Erase
        Me.barSetSiteNull.Name = "BarButtonItem1"
        '
        'frmFileImportConnectionEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(795, 430)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFileImportConnectionEdit"
        Me.Text = "frmFileConnectionEdit"
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.ImportDirectoryTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportFilePatternTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DefaultNotifyTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateFormatTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartLineTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileImportSiteParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArchiveDeletionDaysTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForImportDirectory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForImportFilePattern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDefaultNotifyType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDateFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForStartLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFileImportSiteParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForArchiveDeletionDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AMConnectionBindingSource As BindingSource
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barsetDirectory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barGetAsciiVals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ImportDirectoryTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ImportFilePatternTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForImportDirectory As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForImportFilePattern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AMNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForAMName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DefaultNotifyTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForDefaultNotifyType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateFormatTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForDateFormat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StartLineTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForStartLine As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FileImportSiteParentLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForFileImportSiteParent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ArchiveDeletionDaysTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForArchiveDeletionDays As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents barSetSiteNull As DevExpress.XtraBars.BarButtonItem
End Class
