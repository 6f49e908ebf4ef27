<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlayerAlertReportEdit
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
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.BarFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.FrequencyTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.EReportSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UserIdsCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.AnUserBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ERNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.StartTimeDateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.StartDateTimeDateEdit = New DevExpress.XtraEditors.TimeEdit()
        Me.SitePKsTextEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.PSAAlertFilterTextEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForFrequencyType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUserIds = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForERName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForStartDateTime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForStartTime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSitePKs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPSAAlertFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EnabledCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ItemForEnabled = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.FrequencyTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EReportSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserIdsCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnUserBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ERNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartTimeDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartTimeDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartDateTimeDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SitePKsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSAAlertFilterTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFrequencyType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUserIds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForERName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForStartDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForStartTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSitePKs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPSAAlertFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave, Me.BarFilter, Me.barTest})
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barTest, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.Id = 3
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'barTest
        '
        Me.barTest.Caption = "Test report"
        Me.barTest.Id = 5
        Me.barTest.ImageOptions.Image = My.Resources.Resources._32_Information
        Me.barTest.Name = "barTest"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(833, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 640)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(833, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 600)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(833, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 600)
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "Add Notification"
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
        'BarFilter
        '
        Me.BarFilter.Caption = "Filter"
        Me.BarFilter.Id = 4
        Me.BarFilter.ImageOptions.Image = My.Resources.Resources.Filter_Auto
        Me.BarFilter.Name = "BarFilter"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.FrequencyTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UserIdsCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ERNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.StartTimeDateEdit)
        Me.DataLayoutControl1.Controls.Add(Me.StartDateTimeDateEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SitePKsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.PSAAlertFilterTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EnabledCheckEdit)
        Me.DataLayoutControl1.DataSource = Me.EReportSBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(54, 76)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(643, 500)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'FrequencyTypeLookUpEdit
        '
        Me.FrequencyTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EReportSBindingSource, "FrequencyType", True))
        Me.FrequencyTypeLookUpEdit.Location = New System.Drawing.Point(115, 175)
        Me.FrequencyTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.FrequencyTypeLookUpEdit.Name = "FrequencyTypeLookUpEdit"
        Me.FrequencyTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FrequencyTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FrequencyTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FrequencyTypeLookUpEdit.Properties.NullText = ""
        Me.FrequencyTypeLookUpEdit.Properties.PopupSizeable = False
        Me.FrequencyTypeLookUpEdit.Size = New System.Drawing.Size(503, 20)
        Me.FrequencyTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.FrequencyTypeLookUpEdit.TabIndex = 4
        '
        'EReportSBindingSource
        '
        Me.EReportSBindingSource.DataSource = GetType(DAL.OBJ.EReport)
        '
        'UserIdsCheckedComboBoxEdit
        '
        Me.UserIdsCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EReportSBindingSource, "UserIds", True))
        Me.UserIdsCheckedComboBoxEdit.Location = New System.Drawing.Point(115, 225)
        Me.UserIdsCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.UserIdsCheckedComboBoxEdit.Name = "UserIdsCheckedComboBoxEdit"
        Me.UserIdsCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.UserIdsCheckedComboBoxEdit.Properties.DataSource = Me.AnUserBindingSource
        Me.UserIdsCheckedComboBoxEdit.Properties.DisplayMember = "UserID"
        Me.UserIdsCheckedComboBoxEdit.Properties.ValueMember = "PrimaryKey"
        Me.UserIdsCheckedComboBoxEdit.Size = New System.Drawing.Size(503, 20)
        Me.UserIdsCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.UserIdsCheckedComboBoxEdit.TabIndex = 5
        '
        'AnUserBindingSource
        '
        Me.AnUserBindingSource.DataSource = GetType(DAL.OBJ.AnUser)
        '
        'ERNameTextEdit
        '
        Me.ERNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EReportSBindingSource, "ERName", True))
        Me.ERNameTextEdit.Location = New System.Drawing.Point(115, 25)
        Me.ERNameTextEdit.MenuManager = Me.BarManager1
        Me.ERNameTextEdit.Name = "ERNameTextEdit"
        Me.ERNameTextEdit.Size = New System.Drawing.Size(503, 20)
        Me.ERNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.ERNameTextEdit.TabIndex = 7
        '
        'StartTimeDateEdit
        '
        Me.StartTimeDateEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EReportSBindingSource, "StartDateTime", True))
        Me.StartTimeDateEdit.EditValue = Nothing
        Me.StartTimeDateEdit.Location = New System.Drawing.Point(115, 75)
        Me.StartTimeDateEdit.MenuManager = Me.BarManager1
        Me.StartTimeDateEdit.Name = "StartTimeDateEdit"
        Me.StartTimeDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.StartTimeDateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.StartTimeDateEdit.Size = New System.Drawing.Size(503, 20)
        Me.StartTimeDateEdit.StyleController = Me.DataLayoutControl1
        Me.StartTimeDateEdit.TabIndex = 8
        '
        'StartDateTimeDateEdit
        '
        Me.StartDateTimeDateEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EReportSBindingSource, "StartTime", True))
        Me.StartDateTimeDateEdit.EditValue = Nothing
        Me.StartDateTimeDateEdit.Location = New System.Drawing.Point(115, 125)
        Me.StartDateTimeDateEdit.MenuManager = Me.BarManager1
        Me.StartDateTimeDateEdit.Name = "StartDateTimeDateEdit"
        Me.StartDateTimeDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.StartDateTimeDateEdit.Properties.DisplayFormat.FormatString = "T"
        Me.StartDateTimeDateEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.StartDateTimeDateEdit.Properties.EditFormat.FormatString = "T"
        Me.StartDateTimeDateEdit.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.StartDateTimeDateEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.StartDateTimeDateEdit.Properties.MaskSettings.Set("mask", "T")
        Me.StartDateTimeDateEdit.Properties.TimeEditStyle = DevExpress.XtraEditors.Repository.TimeEditStyle.TouchUI
        Me.StartDateTimeDateEdit.Size = New System.Drawing.Size(503, 20)
        Me.StartDateTimeDateEdit.StyleController = Me.DataLayoutControl1
        Me.StartDateTimeDateEdit.TabIndex = 6
        '
        'SitePKsTextEdit
        '
        Me.SitePKsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EReportSBindingSource, "SitePKs", True))
        Me.SitePKsTextEdit.Location = New System.Drawing.Point(115, 275)
        Me.SitePKsTextEdit.MenuManager = Me.BarManager1
        Me.SitePKsTextEdit.Name = "SitePKsTextEdit"
        Me.SitePKsTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SitePKsTextEdit.Size = New System.Drawing.Size(503, 20)
        Me.SitePKsTextEdit.StyleController = Me.DataLayoutControl1
        Me.SitePKsTextEdit.TabIndex = 9
        '
        'PSAAlertFilterTextEdit
        '
        Me.PSAAlertFilterTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EReportSBindingSource, "PSAAlertFilter", True))
        Me.PSAAlertFilterTextEdit.Location = New System.Drawing.Point(115, 325)
        Me.PSAAlertFilterTextEdit.MenuManager = Me.BarManager1
        Me.PSAAlertFilterTextEdit.Name = "PSAAlertFilterTextEdit"
        Me.PSAAlertFilterTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PSAAlertFilterTextEdit.Size = New System.Drawing.Size(503, 20)
        Me.PSAAlertFilterTextEdit.StyleController = Me.DataLayoutControl1
        Me.PSAAlertFilterTextEdit.TabIndex = 10
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(643, 500)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForFrequencyType, Me.ItemForUserIds, Me.ItemForERName, Me.ItemForStartDateTime, Me.ItemForStartTime, Me.ItemForSitePKs, Me.ItemForPSAAlertFilter, Me.ItemForEnabled})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(623, 480)
        '
        'ItemForFrequencyType
        '
        Me.ItemForFrequencyType.Control = Me.FrequencyTypeLookUpEdit
        Me.ItemForFrequencyType.Location = New System.Drawing.Point(0, 150)
        Me.ItemForFrequencyType.Name = "ItemForFrequencyType"
        Me.ItemForFrequencyType.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForFrequencyType.Size = New System.Drawing.Size(623, 50)
        Me.ItemForFrequencyType.Text = "Frequency Type"
        Me.ItemForFrequencyType.TextSize = New System.Drawing.Size(78, 13)
        '
        'ItemForUserIds
        '
        Me.ItemForUserIds.Control = Me.UserIdsCheckedComboBoxEdit
        Me.ItemForUserIds.Location = New System.Drawing.Point(0, 200)
        Me.ItemForUserIds.Name = "ItemForUserIds"
        Me.ItemForUserIds.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForUserIds.Size = New System.Drawing.Size(623, 50)
        Me.ItemForUserIds.Text = "Users"
        Me.ItemForUserIds.TextSize = New System.Drawing.Size(78, 13)
        '
        'ItemForERName
        '
        Me.ItemForERName.Control = Me.ERNameTextEdit
        Me.ItemForERName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForERName.Name = "ItemForERName"
        Me.ItemForERName.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForERName.Size = New System.Drawing.Size(623, 50)
        Me.ItemForERName.Text = "Schedule Name"
        Me.ItemForERName.TextSize = New System.Drawing.Size(78, 13)
        '
        'ItemForStartDateTime
        '
        Me.ItemForStartDateTime.Control = Me.StartDateTimeDateEdit
        Me.ItemForStartDateTime.Location = New System.Drawing.Point(0, 100)
        Me.ItemForStartDateTime.Name = "ItemForStartDateTime"
        Me.ItemForStartDateTime.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForStartDateTime.Size = New System.Drawing.Size(623, 50)
        Me.ItemForStartDateTime.Text = "First Time"
        Me.ItemForStartDateTime.TextSize = New System.Drawing.Size(78, 13)
        '
        'ItemForStartTime
        '
        Me.ItemForStartTime.Control = Me.StartTimeDateEdit
        Me.ItemForStartTime.Location = New System.Drawing.Point(0, 50)
        Me.ItemForStartTime.Name = "ItemForStartTime"
        Me.ItemForStartTime.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForStartTime.Size = New System.Drawing.Size(623, 50)
        Me.ItemForStartTime.Text = "First Date"
        Me.ItemForStartTime.TextSize = New System.Drawing.Size(78, 13)
        '
        'ItemForSitePKs
        '
        Me.ItemForSitePKs.Control = Me.SitePKsTextEdit
        Me.ItemForSitePKs.Location = New System.Drawing.Point(0, 250)
        Me.ItemForSitePKs.Name = "ItemForSitePKs"
        Me.ItemForSitePKs.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForSitePKs.Size = New System.Drawing.Size(623, 50)
        Me.ItemForSitePKs.Text = "Sites"
        Me.ItemForSitePKs.TextSize = New System.Drawing.Size(78, 13)
        '
        'ItemForPSAAlertFilter
        '
        Me.ItemForPSAAlertFilter.Control = Me.PSAAlertFilterTextEdit
        Me.ItemForPSAAlertFilter.Location = New System.Drawing.Point(0, 300)
        Me.ItemForPSAAlertFilter.Name = "ItemForPSAAlertFilter"
        Me.ItemForPSAAlertFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForPSAAlertFilter.Size = New System.Drawing.Size(623, 50)
        Me.ItemForPSAAlertFilter.Text = "Player Alert Filter"
        Me.ItemForPSAAlertFilter.TextSize = New System.Drawing.Size(78, 13)
        '
        'EnabledCheckEdit
        '
        Me.EnabledCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EReportSBindingSource, "Enabled", True))
        Me.EnabledCheckEdit.Location = New System.Drawing.Point(115, 375)
        Me.EnabledCheckEdit.MenuManager = Me.BarManager1
        Me.EnabledCheckEdit.Name = "EnabledCheckEdit"
        Me.EnabledCheckEdit.Properties.Caption = ""
        Me.EnabledCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.EnabledCheckEdit.Size = New System.Drawing.Size(503, 20)
        Me.EnabledCheckEdit.StyleController = Me.DataLayoutControl1
        Me.EnabledCheckEdit.TabIndex = 11
        '
        'ItemForEnabled
        '
        Me.ItemForEnabled.Control = Me.EnabledCheckEdit
        Me.ItemForEnabled.Location = New System.Drawing.Point(0, 350)
        Me.ItemForEnabled.Name = "ItemForEnabled"
        Me.ItemForEnabled.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForEnabled.Size = New System.Drawing.Size(623, 130)
        Me.ItemForEnabled.Text = "Enabled"
        Me.ItemForEnabled.TextSize = New System.Drawing.Size(78, 13)
        '
        'frmPlayerAlertReportEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(833, 640)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmPlayerAlertReportEdit"
        Me.Text = "Edit Player Alert Report"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.FrequencyTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EReportSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserIdsCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnUserBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ERNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartTimeDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartTimeDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartDateTimeDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SitePKsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSAAlertFilterTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFrequencyType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUserIds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForERName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForStartDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForStartTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSitePKs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPSAAlertFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents EReportSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FrequencyTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents UserIdsCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ERNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents StartTimeDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents ItemForFrequencyType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForUserIds As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForStartDateTime As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForStartTime As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForERName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AnUserBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BarFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents StartDateTimeDateEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents ItemForSitePKs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SitePKsTextEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ItemForPSAAlertFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PSAAlertFilterTextEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents EnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForEnabled As DevExpress.XtraLayout.LayoutControlItem
End Class
