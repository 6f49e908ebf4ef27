<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmVenueSetting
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
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarsetPath = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.MaxTicketDelaySecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.VenueSettingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.LastRecordedTimeStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MinTicketUpdateSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MaxTicketUpdateSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MinTicketReadSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForLastTicketTimestring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinTicketUpdateSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxTicketUpdateSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxTicketDelaySecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinTicketReadSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.StopTicketImportCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ItemForStopTicketImport = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.MaxTicketDelaySecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VenueSettingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LastRecordedTimeStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinTicketUpdateSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxTicketUpdateSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinTicketReadSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForLastTicketTimestring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinTicketUpdateSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxTicketUpdateSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxTicketDelaySecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinTicketReadSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StopTicketImportCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForStopTicketImport, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSave, Me.BarExit, Me.BarsetPath})
        Me.BarManager1.MaxItemId = 3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.CausesValidation = True
        Me.barSave.Id = 0
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1492, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 746)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1492, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 706)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1492, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 706)
        '
        'BarsetPath
        '
        Me.BarsetPath.Caption = "Set Path"
        Me.BarsetPath.Id = 2
        Me.BarsetPath.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.BarsetPath.Name = "BarsetPath"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.MaxTicketDelaySecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.LastRecordedTimeStringTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinTicketUpdateSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MaxTicketUpdateSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinTicketReadSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.StopTicketImportCheckEdit)
        Me.DataLayoutControl1.DataSource = Me.VenueSettingBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(63, 89)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.Root = Me.Root
        Me.DataLayoutControl1.Size = New System.Drawing.Size(683, 352)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'MaxTicketDelaySecsTextEdit
        '
        Me.MaxTicketDelaySecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.VenueSettingBindingSource, "MaxTicketDelaySecs", True))
        Me.MaxTicketDelaySecsTextEdit.Location = New System.Drawing.Point(331, 75)
        Me.MaxTicketDelaySecsTextEdit.MenuManager = Me.BarManager1
        Me.MaxTicketDelaySecsTextEdit.Name = "MaxTicketDelaySecsTextEdit"
        Me.MaxTicketDelaySecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxTicketDelaySecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxTicketDelaySecsTextEdit.Properties.Mask.EditMask = "F"
        Me.MaxTicketDelaySecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxTicketDelaySecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxTicketDelaySecsTextEdit.Size = New System.Drawing.Size(327, 20)
        Me.MaxTicketDelaySecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxTicketDelaySecsTextEdit.TabIndex = 5
        '
        'VenueSettingBindingSource
        '
        Me.VenueSettingBindingSource.DataSource = GetType(DAL.OBJ.VenueSetting)
        '
        'LastRecordedTimeStringTextEdit
        '
        Me.LastRecordedTimeStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.VenueSettingBindingSource, "LastRecordedTimeString", True))
        Me.LastRecordedTimeStringTextEdit.Location = New System.Drawing.Point(331, 25)
        Me.LastRecordedTimeStringTextEdit.MenuManager = Me.BarManager1
        Me.LastRecordedTimeStringTextEdit.Name = "LastRecordedTimeStringTextEdit"
        Me.LastRecordedTimeStringTextEdit.Properties.ReadOnly = True
        Me.LastRecordedTimeStringTextEdit.Size = New System.Drawing.Size(327, 20)
        Me.LastRecordedTimeStringTextEdit.StyleController = Me.DataLayoutControl1
        Me.LastRecordedTimeStringTextEdit.TabIndex = 6
        '
        'MinTicketUpdateSecsTextEdit
        '
        Me.MinTicketUpdateSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.VenueSettingBindingSource, "MinTicketUpdateSecs", True))
        Me.MinTicketUpdateSecsTextEdit.Location = New System.Drawing.Point(331, 175)
        Me.MinTicketUpdateSecsTextEdit.MenuManager = Me.BarManager1
        Me.MinTicketUpdateSecsTextEdit.Name = "MinTicketUpdateSecsTextEdit"
        Me.MinTicketUpdateSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinTicketUpdateSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinTicketUpdateSecsTextEdit.Properties.Mask.EditMask = "F"
        Me.MinTicketUpdateSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MinTicketUpdateSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MinTicketUpdateSecsTextEdit.Size = New System.Drawing.Size(327, 20)
        Me.MinTicketUpdateSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinTicketUpdateSecsTextEdit.TabIndex = 7
        '
        'MaxTicketUpdateSecsTextEdit
        '
        Me.MaxTicketUpdateSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.VenueSettingBindingSource, "MaxTicketUpdateSecs", True))
        Me.MaxTicketUpdateSecsTextEdit.Location = New System.Drawing.Point(331, 225)
        Me.MaxTicketUpdateSecsTextEdit.MenuManager = Me.BarManager1
        Me.MaxTicketUpdateSecsTextEdit.Name = "MaxTicketUpdateSecsTextEdit"
        Me.MaxTicketUpdateSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxTicketUpdateSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxTicketUpdateSecsTextEdit.Properties.Mask.EditMask = "F"
        Me.MaxTicketUpdateSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxTicketUpdateSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxTicketUpdateSecsTextEdit.Size = New System.Drawing.Size(327, 20)
        Me.MaxTicketUpdateSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxTicketUpdateSecsTextEdit.TabIndex = 8
        '
        'MinTicketReadSecsTextEdit
        '
        Me.MinTicketReadSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.VenueSettingBindingSource, "MinTicketReadSecs", True))
        Me.MinTicketReadSecsTextEdit.Location = New System.Drawing.Point(331, 125)
        Me.MinTicketReadSecsTextEdit.MenuManager = Me.BarManager1
        Me.MinTicketReadSecsTextEdit.Name = "MinTicketReadSecsTextEdit"
        Me.MinTicketReadSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinTicketReadSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinTicketReadSecsTextEdit.Properties.Mask.EditMask = "F"
        Me.MinTicketReadSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MinTicketReadSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MinTicketReadSecsTextEdit.Size = New System.Drawing.Size(327, 20)
        Me.MinTicketReadSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinTicketReadSecsTextEdit.TabIndex = 9
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(683, 352)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowDrawBackground = False
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForLastTicketTimestring, Me.ItemForMinTicketUpdateSecs, Me.ItemForMaxTicketUpdateSecs, Me.ItemForMaxTicketDelaySecs, Me.ItemForMinTicketReadSecs, Me.ItemForStopTicketImport})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(663, 332)
        '
        'ItemForLastTicketTimestring
        '
        Me.ItemForLastTicketTimestring.Control = Me.LastRecordedTimeStringTextEdit
        Me.ItemForLastTicketTimestring.Location = New System.Drawing.Point(0, 0)
        Me.ItemForLastTicketTimestring.Name = "ItemForLastTicketTimestring"
        Me.ItemForLastTicketTimestring.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForLastTicketTimestring.Size = New System.Drawing.Size(663, 50)
        Me.ItemForLastTicketTimestring.Text = "Last Ticket Recorded Time"
        Me.ItemForLastTicketTimestring.TextSize = New System.Drawing.Size(294, 13)
        '
        'ItemForMinTicketUpdateSecs
        '
        Me.ItemForMinTicketUpdateSecs.Control = Me.MinTicketUpdateSecsTextEdit
        Me.ItemForMinTicketUpdateSecs.Location = New System.Drawing.Point(0, 150)
        Me.ItemForMinTicketUpdateSecs.Name = "ItemForMinTicketUpdateSecs"
        Me.ItemForMinTicketUpdateSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMinTicketUpdateSecs.Size = New System.Drawing.Size(663, 50)
        Me.ItemForMinTicketUpdateSecs.Text = "Minimum of (Ticket RecordedTime - MetereData.UpdateTime)"
        Me.ItemForMinTicketUpdateSecs.TextSize = New System.Drawing.Size(294, 13)
        '
        'ItemForMaxTicketUpdateSecs
        '
        Me.ItemForMaxTicketUpdateSecs.Control = Me.MaxTicketUpdateSecsTextEdit
        Me.ItemForMaxTicketUpdateSecs.Location = New System.Drawing.Point(0, 200)
        Me.ItemForMaxTicketUpdateSecs.Name = "ItemForMaxTicketUpdateSecs"
        Me.ItemForMaxTicketUpdateSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMaxTicketUpdateSecs.Size = New System.Drawing.Size(663, 50)
        Me.ItemForMaxTicketUpdateSecs.Text = "Maximum of (Ticket RecordedTime - MetereData.UpdateTime)"
        Me.ItemForMaxTicketUpdateSecs.TextSize = New System.Drawing.Size(294, 13)
        '
        'ItemForMaxTicketDelaySecs
        '
        Me.ItemForMaxTicketDelaySecs.Control = Me.MaxTicketDelaySecsTextEdit
        Me.ItemForMaxTicketDelaySecs.Location = New System.Drawing.Point(0, 50)
        Me.ItemForMaxTicketDelaySecs.Name = "ItemForMaxTicketDelaySecs"
        Me.ItemForMaxTicketDelaySecs.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMaxTicketDelaySecs.Size = New System.Drawing.Size(663, 50)
        Me.ItemForMaxTicketDelaySecs.Text = "Maximum of (Ticket ReadTime - MetereData.ReadTime)"
        Me.ItemForMaxTicketDelaySecs.TextSize = New System.Drawing.Size(294, 13)
        '
        'ItemForMinTicketReadSecs
        '
        Me.ItemForMinTicketReadSecs.Control = Me.MinTicketReadSecsTextEdit
        Me.ItemForMinTicketReadSecs.Location = New System.Drawing.Point(0, 100)
        Me.ItemForMinTicketReadSecs.Name = "ItemForMinTicketReadSecs"
        Me.ItemForMinTicketReadSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMinTicketReadSecs.Size = New System.Drawing.Size(663, 50)
        Me.ItemForMinTicketReadSecs.Text = "Minimum of  (Ticket ReadTime - MetereData.ReadTime)"
        Me.ItemForMinTicketReadSecs.TextSize = New System.Drawing.Size(294, 13)
        '
        'StopTicketImportCheckEdit
        '
        Me.StopTicketImportCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.VenueSettingBindingSource, "StopTicketImport", True))
        Me.StopTicketImportCheckEdit.Location = New System.Drawing.Point(331, 275)
        Me.StopTicketImportCheckEdit.MenuManager = Me.BarManager1
        Me.StopTicketImportCheckEdit.Name = "StopTicketImportCheckEdit"
        Me.StopTicketImportCheckEdit.Properties.Caption = ""
        Me.StopTicketImportCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.StopTicketImportCheckEdit.Size = New System.Drawing.Size(327, 20)
        Me.StopTicketImportCheckEdit.StyleController = Me.DataLayoutControl1
        Me.StopTicketImportCheckEdit.TabIndex = 10
        '
        'ItemForStopTicketImport
        '
        Me.ItemForStopTicketImport.Control = Me.StopTicketImportCheckEdit
        Me.ItemForStopTicketImport.Location = New System.Drawing.Point(0, 250)
        Me.ItemForStopTicketImport.Name = "ItemForStopTicketImport"
        Me.ItemForStopTicketImport.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForStopTicketImport.Size = New System.Drawing.Size(663, 82)
        Me.ItemForStopTicketImport.Text = "Stop Ticket Handling From Gaming Table"
        Me.ItemForStopTicketImport.TextSize = New System.Drawing.Size(294, 13)
        '
        'frmVenueSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1492, 746)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmVenueSetting"
        Me.Text = "VenueSetting"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.MaxTicketDelaySecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VenueSettingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LastRecordedTimeStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinTicketUpdateSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxTicketUpdateSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinTicketReadSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForLastTicketTimestring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinTicketUpdateSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxTicketUpdateSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxTicketDelaySecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinTicketReadSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StopTicketImportCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForStopTicketImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarsetPath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents VenueSettingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MaxTicketDelaySecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForMaxTicketDelaySecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LastRecordedTimeStringTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForLastTicketTimestring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MinTicketUpdateSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MaxTicketUpdateSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MinTicketReadSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMinTicketUpdateSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMaxTicketUpdateSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMinTicketReadSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StopTicketImportCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForStopTicketImport As DevExpress.XtraLayout.LayoutControlItem
End Class
