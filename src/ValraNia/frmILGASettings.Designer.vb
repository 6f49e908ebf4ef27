<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmILGASettings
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
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarTestCon = New DevExpress.XtraBars.BarButtonItem()
        Me.SGASettingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.FundsInThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsOutPercentageThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RaiseIILGAAlertsCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForFundsInThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsOutPercentageThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRaiseIILGAAlerts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ViewILGAAlertsCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ItemForViewILGAAlerts = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SGASettingsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.FundsInThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsOutPercentageThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RaiseIILGAAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsOutPercentageThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRaiseIILGAAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewILGAAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForViewILGAAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSave, Me.BarExit, Me.BarTestCon})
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
        Me.barDockControlTop.Size = New System.Drawing.Size(800, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 450)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(800, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(800, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 410)
        '
        'BarTestCon
        '
        Me.BarTestCon.Caption = "Test Connection"
        Me.BarTestCon.Id = 2
        Me.BarTestCon.ImageOptions.Image = My.Resources.Resources.Shape_Perpendicular_Line
        Me.BarTestCon.Name = "BarTestCon"
        '
        'SGASettingsBindingSource
        '
        Me.SGASettingsBindingSource.DataSource = GetType(DAL.OBJ.ILGASetting)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.FundsInThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FundsOutPercentageThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RaiseIILGAAlertsCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ViewILGAAlertsCheckEdit)
        Me.DataLayoutControl1.DataSource = Me.SGASettingsBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(83, 74)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(538, 335)
        Me.DataLayoutControl1.TabIndex = 5
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'FundsInThresholdTextEdit
        '
        Me.FundsInThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SGASettingsBindingSource, "FundsInThreshold", True))
        Me.FundsInThresholdTextEdit.Location = New System.Drawing.Point(233, 30)
        Me.FundsInThresholdTextEdit.MenuManager = Me.BarManager1
        Me.FundsInThresholdTextEdit.Name = "FundsInThresholdTextEdit"
        Me.FundsInThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInThresholdTextEdit.Properties.Mask.EditMask = "n2"
        Me.FundsInThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInThresholdTextEdit.Size = New System.Drawing.Size(275, 20)
        Me.FundsInThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsInThresholdTextEdit.TabIndex = 4
        '
        'FundsOutPercentageThresholdTextEdit
        '
        Me.FundsOutPercentageThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SGASettingsBindingSource, "FundsOutPercentageThreshold", True))
        Me.FundsOutPercentageThresholdTextEdit.Location = New System.Drawing.Point(233, 90)
        Me.FundsOutPercentageThresholdTextEdit.MenuManager = Me.BarManager1
        Me.FundsOutPercentageThresholdTextEdit.Name = "FundsOutPercentageThresholdTextEdit"
        Me.FundsOutPercentageThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsOutPercentageThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsOutPercentageThresholdTextEdit.Properties.Mask.EditMask = "p"
        Me.FundsOutPercentageThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsOutPercentageThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsOutPercentageThresholdTextEdit.Size = New System.Drawing.Size(275, 20)
        Me.FundsOutPercentageThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsOutPercentageThresholdTextEdit.TabIndex = 5
        '
        'RaiseIILGAAlertsCheckEdit
        '
        Me.RaiseIILGAAlertsCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SGASettingsBindingSource, "RaiseIILGAAlerts", True))
        Me.RaiseIILGAAlertsCheckEdit.Location = New System.Drawing.Point(233, 150)
        Me.RaiseIILGAAlertsCheckEdit.MenuManager = Me.BarManager1
        Me.RaiseIILGAAlertsCheckEdit.Name = "RaiseIILGAAlertsCheckEdit"
        Me.RaiseIILGAAlertsCheckEdit.Properties.Caption = ""
        Me.RaiseIILGAAlertsCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.RaiseIILGAAlertsCheckEdit.Size = New System.Drawing.Size(275, 20)
        Me.RaiseIILGAAlertsCheckEdit.StyleController = Me.DataLayoutControl1
        Me.RaiseIILGAAlertsCheckEdit.TabIndex = 6
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(538, 335)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForFundsInThreshold, Me.ItemForFundsOutPercentageThreshold, Me.ItemForRaiseIILGAAlerts, Me.ItemForViewILGAAlerts})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(518, 315)
        '
        'ItemForFundsInThreshold
        '
        Me.ItemForFundsInThreshold.Control = Me.FundsInThresholdTextEdit
        Me.ItemForFundsInThreshold.Location = New System.Drawing.Point(0, 0)
        Me.ItemForFundsInThreshold.Name = "ItemForFundsInThreshold"
        Me.ItemForFundsInThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.ItemForFundsInThreshold.Size = New System.Drawing.Size(518, 60)
        Me.ItemForFundsInThreshold.Text = "Funds In Threshold"
        Me.ItemForFundsInThreshold.TextSize = New System.Drawing.Size(191, 13)
        '
        'ItemForFundsOutPercentageThreshold
        '
        Me.ItemForFundsOutPercentageThreshold.Control = Me.FundsOutPercentageThresholdTextEdit
        Me.ItemForFundsOutPercentageThreshold.Location = New System.Drawing.Point(0, 60)
        Me.ItemForFundsOutPercentageThreshold.Name = "ItemForFundsOutPercentageThreshold"
        Me.ItemForFundsOutPercentageThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.ItemForFundsOutPercentageThreshold.Size = New System.Drawing.Size(518, 60)
        Me.ItemForFundsOutPercentageThreshold.Text = "Funds Withdrawn Percentage Threshold"
        Me.ItemForFundsOutPercentageThreshold.TextSize = New System.Drawing.Size(191, 13)
        '
        'ItemForRaiseIILGAAlerts
        '
        Me.ItemForRaiseIILGAAlerts.Control = Me.RaiseIILGAAlertsCheckEdit
        Me.ItemForRaiseIILGAAlerts.Location = New System.Drawing.Point(0, 120)
        Me.ItemForRaiseIILGAAlerts.Name = "ItemForRaiseIILGAAlerts"
        Me.ItemForRaiseIILGAAlerts.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.ItemForRaiseIILGAAlerts.Size = New System.Drawing.Size(518, 60)
        Me.ItemForRaiseIILGAAlerts.Text = "Raise IILGA Alerts"
        Me.ItemForRaiseIILGAAlerts.TextSize = New System.Drawing.Size(191, 13)
        '
        'ViewILGAAlertsCheckEdit
        '
        Me.ViewILGAAlertsCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SGASettingsBindingSource, "ViewILGAAlerts", True))
        Me.ViewILGAAlertsCheckEdit.Location = New System.Drawing.Point(233, 210)
        Me.ViewILGAAlertsCheckEdit.MenuManager = Me.BarManager1
        Me.ViewILGAAlertsCheckEdit.Name = "ViewILGAAlertsCheckEdit"
        Me.ViewILGAAlertsCheckEdit.Properties.Caption = ""
        Me.ViewILGAAlertsCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.ViewILGAAlertsCheckEdit.Size = New System.Drawing.Size(275, 20)
        Me.ViewILGAAlertsCheckEdit.StyleController = Me.DataLayoutControl1
        Me.ViewILGAAlertsCheckEdit.TabIndex = 7
        '
        'ItemForViewILGAAlerts
        '
        Me.ItemForViewILGAAlerts.Control = Me.ViewILGAAlertsCheckEdit
        Me.ItemForViewILGAAlerts.Location = New System.Drawing.Point(0, 180)
        Me.ItemForViewILGAAlerts.Name = "ItemForViewILGAAlerts"
        Me.ItemForViewILGAAlerts.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.ItemForViewILGAAlerts.Size = New System.Drawing.Size(518, 135)
        Me.ItemForViewILGAAlerts.Text = "View ILGA Alerts"
        Me.ItemForViewILGAAlerts.TextSize = New System.Drawing.Size(191, 13)
        '
        'frmILGASettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmILGASettings"
        Me.Text = "ILGA (Independent Liquor and Gaming Authority) Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SGASettingsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.FundsInThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsOutPercentageThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RaiseIILGAAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsOutPercentageThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRaiseIILGAAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewILGAAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForViewILGAAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarTestCon As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SGASettingsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FundsInThresholdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForFundsInThreshold As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FundsOutPercentageThresholdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForFundsOutPercentageThreshold As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RaiseIILGAAlertsCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForRaiseIILGAAlerts As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ViewILGAAlertsCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForViewILGAAlerts As DevExpress.XtraLayout.LayoutControlItem
End Class
