<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSettings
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
        Me.BarsetPath = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.NMPRegistryBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.LogFilePathTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ListeningPortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.IPAddressTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TimeoutMSTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ReceiveBuffLenTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LogReadCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.VenuePrefixTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ServiceNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ApplicationNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.BuidNewMeterDataTablesCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.DemoModeCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.CardMatchingTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.UseAmlFundsoutAlertsCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.AMLReportStyleLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.MessagelogTimeFrequencyTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MessageTimeFrequencyTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForLogFilePath = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForListeningPort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForIPAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTimeoutMS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForReceiveBuffLen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForLogRead = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForVenuePrefix = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForServiceName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForApplicationName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForBuidNewMeterDataTables = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDemoMode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCardMatchingType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUseAmlFundsoutAlerts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAMLReportStyle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMessagelogTimeFrequency = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMessageTimeFrequency = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TimeoutSecondsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForTimeoutSeconds = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NMPRegistryBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.LogFilePathTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeoutMSTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReceiveBuffLenTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogReadCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VenuePrefixTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServiceNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ApplicationNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuidNewMeterDataTablesCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DemoModeCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardMatchingTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseAmlFundsoutAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMLReportStyleLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MessagelogTimeFrequencyTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MessageTimeFrequencyTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForLogFilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForReceiveBuffLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForLogRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForVenuePrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForServiceName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForApplicationName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForBuidNewMeterDataTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDemoMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCardMatchingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUseAmlFundsoutAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAMLReportStyle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMessagelogTimeFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMessageTimeFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeoutSecondsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTimeoutSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarsetPath, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.Id = 0
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarsetPath
        '
        Me.BarsetPath.Caption = "Set Path"
        Me.BarsetPath.Id = 2
        Me.BarsetPath.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.BarsetPath.Name = "BarsetPath"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(814, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 789)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(814, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 749)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(814, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 749)
        '
        'NMPRegistryBindingSource
        '
        Me.NMPRegistryBindingSource.DataSource = GetType(NMPApp.AmRegistry)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.LogFilePathTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ListeningPortTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.IPAddressTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TimeoutMSTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ReceiveBuffLenTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.LogReadCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.VenuePrefixTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ServiceNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ApplicationNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.BuidNewMeterDataTablesCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DemoModeCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CardMatchingTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UseAmlFundsoutAlertsCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AMLReportStyleLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MessagelogTimeFrequencyTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MessageTimeFrequencyTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TimeoutSecondsTextEdit)
        Me.DataLayoutControl1.DataSource = Me.NMPRegistryBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(48, 65)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(682, 705)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'LogFilePathTextEdit
        '
        Me.LogFilePathTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "LogFilePath", True))
        Me.LogFilePathTextEdit.Enabled = False
        Me.LogFilePathTextEdit.Location = New System.Drawing.Point(174, 25)
        Me.LogFilePathTextEdit.Name = "LogFilePathTextEdit"
        Me.LogFilePathTextEdit.Properties.ReadOnly = True
        Me.LogFilePathTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.LogFilePathTextEdit.StyleController = Me.DataLayoutControl1
        Me.LogFilePathTextEdit.TabIndex = 4
        '
        'ListeningPortTextEdit
        '
        Me.ListeningPortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "ListeningPort", True))
        Me.ListeningPortTextEdit.Location = New System.Drawing.Point(174, 75)
        Me.ListeningPortTextEdit.MenuManager = Me.BarManager1
        Me.ListeningPortTextEdit.Name = "ListeningPortTextEdit"
        Me.ListeningPortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ListeningPortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ListeningPortTextEdit.Properties.Mask.EditMask = "N0"
        Me.ListeningPortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ListeningPortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ListeningPortTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.ListeningPortTextEdit.StyleController = Me.DataLayoutControl1
        Me.ListeningPortTextEdit.TabIndex = 5
        '
        'IPAddressTextEdit
        '
        Me.IPAddressTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "IPAddress", True))
        Me.IPAddressTextEdit.Location = New System.Drawing.Point(174, 125)
        Me.IPAddressTextEdit.MenuManager = Me.BarManager1
        Me.IPAddressTextEdit.Name = "IPAddressTextEdit"
        Me.IPAddressTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.IPAddressTextEdit.StyleController = Me.DataLayoutControl1
        Me.IPAddressTextEdit.TabIndex = 6
        '
        'TimeoutMSTextEdit
        '
        Me.TimeoutMSTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "TimeoutMS", True))
        Me.TimeoutMSTextEdit.Location = New System.Drawing.Point(174, 175)
        Me.TimeoutMSTextEdit.MenuManager = Me.BarManager1
        Me.TimeoutMSTextEdit.Name = "TimeoutMSTextEdit"
        Me.TimeoutMSTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TimeoutMSTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TimeoutMSTextEdit.Properties.Mask.EditMask = "N0"
        Me.TimeoutMSTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TimeoutMSTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeoutMSTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.TimeoutMSTextEdit.StyleController = Me.DataLayoutControl1
        Me.TimeoutMSTextEdit.TabIndex = 7
        '
        'ReceiveBuffLenTextEdit
        '
        Me.ReceiveBuffLenTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "ReceiveBuffLen", True))
        Me.ReceiveBuffLenTextEdit.Location = New System.Drawing.Point(174, 225)
        Me.ReceiveBuffLenTextEdit.MenuManager = Me.BarManager1
        Me.ReceiveBuffLenTextEdit.Name = "ReceiveBuffLenTextEdit"
        Me.ReceiveBuffLenTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ReceiveBuffLenTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ReceiveBuffLenTextEdit.Properties.Mask.EditMask = "N0"
        Me.ReceiveBuffLenTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ReceiveBuffLenTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ReceiveBuffLenTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.ReceiveBuffLenTextEdit.StyleController = Me.DataLayoutControl1
        Me.ReceiveBuffLenTextEdit.TabIndex = 8
        '
        'LogReadCheckEdit
        '
        Me.LogReadCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "LogRead", True))
        Me.LogReadCheckEdit.Location = New System.Drawing.Point(174, 275)
        Me.LogReadCheckEdit.MenuManager = Me.BarManager1
        Me.LogReadCheckEdit.Name = "LogReadCheckEdit"
        Me.LogReadCheckEdit.Properties.Caption = ""
        Me.LogReadCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.LogReadCheckEdit.Size = New System.Drawing.Size(483, 20)
        Me.LogReadCheckEdit.StyleController = Me.DataLayoutControl1
        Me.LogReadCheckEdit.TabIndex = 9
        '
        'VenuePrefixTextEdit
        '
        Me.VenuePrefixTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "VenuePrefix", True))
        Me.VenuePrefixTextEdit.Location = New System.Drawing.Point(174, 325)
        Me.VenuePrefixTextEdit.MenuManager = Me.BarManager1
        Me.VenuePrefixTextEdit.Name = "VenuePrefixTextEdit"
        Me.VenuePrefixTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.VenuePrefixTextEdit.StyleController = Me.DataLayoutControl1
        Me.VenuePrefixTextEdit.TabIndex = 10
        '
        'ServiceNameTextEdit
        '
        Me.ServiceNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "ServiceName", True))
        Me.ServiceNameTextEdit.Location = New System.Drawing.Point(174, 375)
        Me.ServiceNameTextEdit.MenuManager = Me.BarManager1
        Me.ServiceNameTextEdit.Name = "ServiceNameTextEdit"
        Me.ServiceNameTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.ServiceNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.ServiceNameTextEdit.TabIndex = 11
        '
        'ApplicationNameTextEdit
        '
        Me.ApplicationNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "ApplicationName", True))
        Me.ApplicationNameTextEdit.Location = New System.Drawing.Point(174, 425)
        Me.ApplicationNameTextEdit.MenuManager = Me.BarManager1
        Me.ApplicationNameTextEdit.Name = "ApplicationNameTextEdit"
        Me.ApplicationNameTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.ApplicationNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.ApplicationNameTextEdit.TabIndex = 12
        '
        'BuidNewMeterDataTablesCheckEdit
        '
        Me.BuidNewMeterDataTablesCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "BuidNewMeterDataTables", True))
        Me.BuidNewMeterDataTablesCheckEdit.Location = New System.Drawing.Point(169, 470)
        Me.BuidNewMeterDataTablesCheckEdit.MenuManager = Me.BarManager1
        Me.BuidNewMeterDataTablesCheckEdit.Name = "BuidNewMeterDataTablesCheckEdit"
        Me.BuidNewMeterDataTablesCheckEdit.Properties.Caption = ""
        Me.BuidNewMeterDataTablesCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.BuidNewMeterDataTablesCheckEdit.Size = New System.Drawing.Size(203, 20)
        Me.BuidNewMeterDataTablesCheckEdit.StyleController = Me.DataLayoutControl1
        Me.BuidNewMeterDataTablesCheckEdit.TabIndex = 13
        '
        'DemoModeCheckEdit
        '
        Me.DemoModeCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "DemoMode", True))
        Me.DemoModeCheckEdit.Location = New System.Drawing.Point(541, 470)
        Me.DemoModeCheckEdit.MenuManager = Me.BarManager1
        Me.DemoModeCheckEdit.Name = "DemoModeCheckEdit"
        Me.DemoModeCheckEdit.Properties.Caption = ""
        Me.DemoModeCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.DemoModeCheckEdit.Size = New System.Drawing.Size(121, 20)
        Me.DemoModeCheckEdit.StyleController = Me.DataLayoutControl1
        Me.DemoModeCheckEdit.TabIndex = 14
        '
        'CardMatchingTypeLookUpEdit
        '
        Me.CardMatchingTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "CardMatchingType", True))
        Me.CardMatchingTypeLookUpEdit.Location = New System.Drawing.Point(169, 510)
        Me.CardMatchingTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.CardMatchingTypeLookUpEdit.Name = "CardMatchingTypeLookUpEdit"
        Me.CardMatchingTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CardMatchingTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CardMatchingTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CardMatchingTypeLookUpEdit.Properties.NullText = ""
        Me.CardMatchingTypeLookUpEdit.Properties.PopupSizeable = False
        Me.CardMatchingTypeLookUpEdit.Size = New System.Drawing.Size(203, 20)
        Me.CardMatchingTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.CardMatchingTypeLookUpEdit.TabIndex = 15
        '
        'UseAmlFundsoutAlertsCheckEdit
        '
        Me.UseAmlFundsoutAlertsCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "UseAmlFundsoutAlerts", True))
        Me.UseAmlFundsoutAlertsCheckEdit.Location = New System.Drawing.Point(541, 510)
        Me.UseAmlFundsoutAlertsCheckEdit.MenuManager = Me.BarManager1
        Me.UseAmlFundsoutAlertsCheckEdit.Name = "UseAmlFundsoutAlertsCheckEdit"
        Me.UseAmlFundsoutAlertsCheckEdit.Properties.Caption = ""
        Me.UseAmlFundsoutAlertsCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.UseAmlFundsoutAlertsCheckEdit.Size = New System.Drawing.Size(121, 20)
        Me.UseAmlFundsoutAlertsCheckEdit.StyleController = Me.DataLayoutControl1
        Me.UseAmlFundsoutAlertsCheckEdit.TabIndex = 16
        '
        'AMLReportStyleLookUpEdit
        '
        Me.AMLReportStyleLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "AMLReportStyle", True))
        Me.AMLReportStyleLookUpEdit.Location = New System.Drawing.Point(169, 550)
        Me.AMLReportStyleLookUpEdit.MenuManager = Me.BarManager1
        Me.AMLReportStyleLookUpEdit.Name = "AMLReportStyleLookUpEdit"
        Me.AMLReportStyleLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AMLReportStyleLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AMLReportStyleLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AMLReportStyleLookUpEdit.Properties.NullText = ""
        Me.AMLReportStyleLookUpEdit.Properties.PopupSizeable = False
        Me.AMLReportStyleLookUpEdit.Size = New System.Drawing.Size(493, 20)
        Me.AMLReportStyleLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.AMLReportStyleLookUpEdit.TabIndex = 17
        '
        'MessagelogTimeFrequencyTextEdit
        '
        Me.MessagelogTimeFrequencyTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "MessagelogTimeFrequency", True))
        Me.MessagelogTimeFrequencyTextEdit.Location = New System.Drawing.Point(169, 590)
        Me.MessagelogTimeFrequencyTextEdit.MenuManager = Me.BarManager1
        Me.MessagelogTimeFrequencyTextEdit.Name = "MessagelogTimeFrequencyTextEdit"
        Me.MessagelogTimeFrequencyTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MessagelogTimeFrequencyTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MessagelogTimeFrequencyTextEdit.Properties.Mask.EditMask = "N0"
        Me.MessagelogTimeFrequencyTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MessagelogTimeFrequencyTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MessagelogTimeFrequencyTextEdit.Size = New System.Drawing.Size(93, 20)
        Me.MessagelogTimeFrequencyTextEdit.StyleController = Me.DataLayoutControl1
        Me.MessagelogTimeFrequencyTextEdit.TabIndex = 18
        '
        'MessageTimeFrequencyTextEdit
        '
        Me.MessageTimeFrequencyTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "MessageTimeFrequency", True))
        Me.MessageTimeFrequencyTextEdit.Location = New System.Drawing.Point(282, 590)
        Me.MessageTimeFrequencyTextEdit.MenuManager = Me.BarManager1
        Me.MessageTimeFrequencyTextEdit.Name = "MessageTimeFrequencyTextEdit"
        Me.MessageTimeFrequencyTextEdit.Properties.ReadOnly = True
        Me.MessageTimeFrequencyTextEdit.Size = New System.Drawing.Size(325, 20)
        Me.MessageTimeFrequencyTextEdit.StyleController = Me.DataLayoutControl1
        Me.MessageTimeFrequencyTextEdit.TabIndex = 19
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(682, 705)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForLogFilePath, Me.ItemForListeningPort, Me.ItemForIPAddress, Me.ItemForTimeoutMS, Me.ItemForReceiveBuffLen, Me.ItemForLogRead, Me.ItemForVenuePrefix, Me.ItemForServiceName, Me.ItemForApplicationName, Me.ItemForBuidNewMeterDataTables, Me.ItemForDemoMode, Me.ItemForCardMatchingType, Me.ItemForUseAmlFundsoutAlerts, Me.ItemForAMLReportStyle, Me.ItemForMessagelogTimeFrequency, Me.ItemForMessageTimeFrequency, Me.ItemForTimeoutSeconds})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(662, 685)
        '
        'ItemForLogFilePath
        '
        Me.ItemForLogFilePath.Control = Me.LogFilePathTextEdit
        Me.ItemForLogFilePath.Location = New System.Drawing.Point(0, 0)
        Me.ItemForLogFilePath.Name = "ItemForLogFilePath"
        Me.ItemForLogFilePath.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForLogFilePath.Size = New System.Drawing.Size(662, 50)
        Me.ItemForLogFilePath.Text = "Log File Path"
        Me.ItemForLogFilePath.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForListeningPort
        '
        Me.ItemForListeningPort.Control = Me.ListeningPortTextEdit
        Me.ItemForListeningPort.Location = New System.Drawing.Point(0, 50)
        Me.ItemForListeningPort.Name = "ItemForListeningPort"
        Me.ItemForListeningPort.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForListeningPort.Size = New System.Drawing.Size(662, 50)
        Me.ItemForListeningPort.Text = "Listening Port"
        Me.ItemForListeningPort.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForIPAddress
        '
        Me.ItemForIPAddress.Control = Me.IPAddressTextEdit
        Me.ItemForIPAddress.Location = New System.Drawing.Point(0, 100)
        Me.ItemForIPAddress.Name = "ItemForIPAddress"
        Me.ItemForIPAddress.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForIPAddress.Size = New System.Drawing.Size(662, 50)
        Me.ItemForIPAddress.Text = "IP Address"
        Me.ItemForIPAddress.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForTimeoutMS
        '
        Me.ItemForTimeoutMS.Control = Me.TimeoutMSTextEdit
        Me.ItemForTimeoutMS.Location = New System.Drawing.Point(0, 150)
        Me.ItemForTimeoutMS.Name = "ItemForTimeoutMS"
        Me.ItemForTimeoutMS.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForTimeoutMS.Size = New System.Drawing.Size(662, 50)
        Me.ItemForTimeoutMS.Text = "Timeout MS"
        Me.ItemForTimeoutMS.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForReceiveBuffLen
        '
        Me.ItemForReceiveBuffLen.Control = Me.ReceiveBuffLenTextEdit
        Me.ItemForReceiveBuffLen.Location = New System.Drawing.Point(0, 200)
        Me.ItemForReceiveBuffLen.Name = "ItemForReceiveBuffLen"
        Me.ItemForReceiveBuffLen.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForReceiveBuffLen.Size = New System.Drawing.Size(662, 50)
        Me.ItemForReceiveBuffLen.Text = "Receive Buff Len"
        Me.ItemForReceiveBuffLen.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForLogRead
        '
        Me.ItemForLogRead.Control = Me.LogReadCheckEdit
        Me.ItemForLogRead.Location = New System.Drawing.Point(0, 250)
        Me.ItemForLogRead.Name = "ItemForLogRead"
        Me.ItemForLogRead.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForLogRead.Size = New System.Drawing.Size(662, 50)
        Me.ItemForLogRead.Text = "Log Read"
        Me.ItemForLogRead.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForVenuePrefix
        '
        Me.ItemForVenuePrefix.Control = Me.VenuePrefixTextEdit
        Me.ItemForVenuePrefix.Location = New System.Drawing.Point(0, 300)
        Me.ItemForVenuePrefix.Name = "ItemForVenuePrefix"
        Me.ItemForVenuePrefix.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForVenuePrefix.Size = New System.Drawing.Size(662, 50)
        Me.ItemForVenuePrefix.Text = "Venue Prefix"
        Me.ItemForVenuePrefix.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForServiceName
        '
        Me.ItemForServiceName.Control = Me.ServiceNameTextEdit
        Me.ItemForServiceName.Location = New System.Drawing.Point(0, 350)
        Me.ItemForServiceName.Name = "ItemForServiceName"
        Me.ItemForServiceName.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForServiceName.Size = New System.Drawing.Size(662, 50)
        Me.ItemForServiceName.Text = "Service Name"
        Me.ItemForServiceName.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForApplicationName
        '
        Me.ItemForApplicationName.Control = Me.ApplicationNameTextEdit
        Me.ItemForApplicationName.Location = New System.Drawing.Point(0, 400)
        Me.ItemForApplicationName.Name = "ItemForApplicationName"
        Me.ItemForApplicationName.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForApplicationName.Size = New System.Drawing.Size(662, 50)
        Me.ItemForApplicationName.Text = "Application Name"
        Me.ItemForApplicationName.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForBuidNewMeterDataTables
        '
        Me.ItemForBuidNewMeterDataTables.Control = Me.BuidNewMeterDataTablesCheckEdit
        Me.ItemForBuidNewMeterDataTables.Location = New System.Drawing.Point(0, 450)
        Me.ItemForBuidNewMeterDataTables.Name = "ItemForBuidNewMeterDataTables"
        Me.ItemForBuidNewMeterDataTables.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForBuidNewMeterDataTables.Size = New System.Drawing.Size(372, 40)
        Me.ItemForBuidNewMeterDataTables.Text = "Buid New Meter Data Tables"
        Me.ItemForBuidNewMeterDataTables.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForDemoMode
        '
        Me.ItemForDemoMode.Control = Me.DemoModeCheckEdit
        Me.ItemForDemoMode.Location = New System.Drawing.Point(372, 450)
        Me.ItemForDemoMode.Name = "ItemForDemoMode"
        Me.ItemForDemoMode.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDemoMode.Size = New System.Drawing.Size(290, 40)
        Me.ItemForDemoMode.Text = "Demo Mode"
        Me.ItemForDemoMode.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForCardMatchingType
        '
        Me.ItemForCardMatchingType.Control = Me.CardMatchingTypeLookUpEdit
        Me.ItemForCardMatchingType.Location = New System.Drawing.Point(0, 490)
        Me.ItemForCardMatchingType.Name = "ItemForCardMatchingType"
        Me.ItemForCardMatchingType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForCardMatchingType.Size = New System.Drawing.Size(372, 40)
        Me.ItemForCardMatchingType.Text = "Card Matching Type"
        Me.ItemForCardMatchingType.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForUseAmlFundsoutAlerts
        '
        Me.ItemForUseAmlFundsoutAlerts.Control = Me.UseAmlFundsoutAlertsCheckEdit
        Me.ItemForUseAmlFundsoutAlerts.Location = New System.Drawing.Point(372, 490)
        Me.ItemForUseAmlFundsoutAlerts.Name = "ItemForUseAmlFundsoutAlerts"
        Me.ItemForUseAmlFundsoutAlerts.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUseAmlFundsoutAlerts.Size = New System.Drawing.Size(290, 40)
        Me.ItemForUseAmlFundsoutAlerts.Text = "Use Aml Fundsout Alerts"
        Me.ItemForUseAmlFundsoutAlerts.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForAMLReportStyle
        '
        Me.ItemForAMLReportStyle.Control = Me.AMLReportStyleLookUpEdit
        Me.ItemForAMLReportStyle.Location = New System.Drawing.Point(0, 530)
        Me.ItemForAMLReportStyle.Name = "ItemForAMLReportStyle"
        Me.ItemForAMLReportStyle.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAMLReportStyle.Size = New System.Drawing.Size(662, 40)
        Me.ItemForAMLReportStyle.Text = "AML Report Style"
        Me.ItemForAMLReportStyle.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForMessagelogTimeFrequency
        '
        Me.ItemForMessagelogTimeFrequency.Control = Me.MessagelogTimeFrequencyTextEdit
        Me.ItemForMessagelogTimeFrequency.Location = New System.Drawing.Point(0, 570)
        Me.ItemForMessagelogTimeFrequency.Name = "ItemForMessagelogTimeFrequency"
        Me.ItemForMessagelogTimeFrequency.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMessagelogTimeFrequency.Size = New System.Drawing.Size(262, 40)
        Me.ItemForMessagelogTimeFrequency.Text = "Messagelog Time Frequency"
        Me.ItemForMessagelogTimeFrequency.TextSize = New System.Drawing.Size(137, 13)
        '
        'ItemForMessageTimeFrequency
        '
        Me.ItemForMessageTimeFrequency.Control = Me.MessageTimeFrequencyTextEdit
        Me.ItemForMessageTimeFrequency.Location = New System.Drawing.Point(262, 570)
        Me.ItemForMessageTimeFrequency.Name = "ItemForMessageTimeFrequency"
        Me.ItemForMessageTimeFrequency.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMessageTimeFrequency.Size = New System.Drawing.Size(400, 40)
        Me.ItemForMessageTimeFrequency.Text = " "
        Me.ItemForMessageTimeFrequency.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.ItemForMessageTimeFrequency.TextLocation = DevExpress.Utils.Locations.Right
        Me.ItemForMessageTimeFrequency.TextSize = New System.Drawing.Size(50, 20)
        Me.ItemForMessageTimeFrequency.TextToControlDistance = 5
        '
        'TimeoutSecondsTextEdit
        '
        Me.TimeoutSecondsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.NMPRegistryBindingSource, "TimeoutSeconds", True))
        Me.TimeoutSecondsTextEdit.Location = New System.Drawing.Point(169, 630)
        Me.TimeoutSecondsTextEdit.MenuManager = Me.BarManager1
        Me.TimeoutSecondsTextEdit.Name = "TimeoutSecondsTextEdit"
        Me.TimeoutSecondsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TimeoutSecondsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TimeoutSecondsTextEdit.Properties.Mask.EditMask = "N0"
        Me.TimeoutSecondsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TimeoutSecondsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeoutSecondsTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.TimeoutSecondsTextEdit.StyleController = Me.DataLayoutControl1
        Me.TimeoutSecondsTextEdit.TabIndex = 21
        '
        'ItemForTimeoutSeconds
        '
        Me.ItemForTimeoutSeconds.Control = Me.TimeoutSecondsTextEdit
        Me.ItemForTimeoutSeconds.Location = New System.Drawing.Point(0, 610)
        Me.ItemForTimeoutSeconds.Name = "ItemForTimeoutSeconds"
        Me.ItemForTimeoutSeconds.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTimeoutSeconds.Size = New System.Drawing.Size(662, 75)
        Me.ItemForTimeoutSeconds.Text = "Meassage Timeout Seconds"
        Me.ItemForTimeoutSeconds.TextSize = New System.Drawing.Size(137, 13)
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(814, 789)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmSettings"
        Me.Text = "Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NMPRegistryBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.LogFilePathTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeoutMSTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReceiveBuffLenTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogReadCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VenuePrefixTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServiceNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ApplicationNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuidNewMeterDataTablesCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DemoModeCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardMatchingTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseAmlFundsoutAlertsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMLReportStyleLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MessagelogTimeFrequencyTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MessageTimeFrequencyTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForLogFilePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForReceiveBuffLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForLogRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForVenuePrefix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForServiceName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForApplicationName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForBuidNewMeterDataTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDemoMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCardMatchingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUseAmlFundsoutAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAMLReportStyle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMessagelogTimeFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMessageTimeFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeoutSecondsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTimeoutSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarsetPath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents LogFilePathTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents NMPRegistryBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForLogFilePath As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ListeningPortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IPAddressTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TimeoutMSTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ReceiveBuffLenTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForListeningPort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForIPAddress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForTimeoutMS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForReceiveBuffLen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LogReadCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForLogRead As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents VenuePrefixTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForVenuePrefix As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ServiceNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ApplicationNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForServiceName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForApplicationName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BuidNewMeterDataTablesCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForBuidNewMeterDataTables As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DemoModeCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForDemoMode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CardMatchingTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForCardMatchingType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents UseAmlFundsoutAlertsCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForUseAmlFundsoutAlerts As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AMLReportStyleLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForAMLReportStyle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MessagelogTimeFrequencyTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMessagelogTimeFrequency As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MessageTimeFrequencyTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMessageTimeFrequency As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TimeoutSecondsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForTimeoutSeconds As DevExpress.XtraLayout.LayoutControlItem
End Class
