<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiSessionMachineHistory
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMultiSessionMachineHistory))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barViewreport = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarResetLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barShowAlerts = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barIsSending = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarPeriod = New DevExpress.XtraBars.BarSubItem()
        Me.barStartdates = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.spMinutesBeforeAfter = New DevExpress.XtraBars.BarEditItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemRatingControl1 = New DevExpress.XtraEditors.Repository.RepositoryItemRatingControl()
        Me.BaMinutesBeforeafter = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.barshowbeforeafter = New DevExpress.XtraBars.BarEditItem()
        Me.rssbeforeafter = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.Barshowall = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barprintReport = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartdate1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarUpdateview = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarToggleMachineEGM = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarEditSearchMachineid = New DevExpress.XtraBars.BarEditItem()
        Me.SearchControl1 = New DevExpress.XtraEditors.Repository.RepositoryItemSearchControl()
        Me.BarToggleHideGroupSummaries = New DevExpress.XtraBars.BarButtonItem()
        Me.barToggleTimeSort = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSearchGMID = New DevExpress.XtraBars.BarEditItem()
        Me.RiSearchGMID = New DevExpress.XtraEditors.Repository.RepositoryItemSearchControl()
        Me.BarSaveToTest = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMachineidChoose = New DevExpress.XtraBars.BarEditItem()
        Me.MachineIdComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.WatchGroupDataBindingSource = New BindingSource(components)
        Me.gcGroupData = New DevExpress.XtraGrid.GridControl()
        Me.gvGroupData = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWon = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rsBeforeAfter = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.MemberDataDirectBindingSource = New BindingSource(components)
        Me.EGMBindingSource = New BindingSource(components)
        Me.EGMListBindingSource = New BindingSource(components)
        Me.EgmMachineIdBindingSource = New BindingSource(components)
        Me.SidePanel4 = New DevExpress.XtraEditors.SidePanel()
        Me.gcMemberData = New DevExpress.XtraGrid.GridControl()
        Me.gvMemberData = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colCardTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNotTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoExEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        Me.BartestAml = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.BarManager1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRatingControl1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rssbeforeafter, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchControl1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RiSearchGMID, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineIdComboBox, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WatchGroupDataBindingSource, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcGroupData, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroupData, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rsBeforeAfter, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemberDataDirectBindingSource, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EGMBindingSource, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EGMListBindingSource, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EgmMachineIdBindingSource, ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel4.SuspendLayout()
        CType(Me.gcMemberData, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMemberData, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoExEdit1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel1.SuspendLayout()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barShowAlerts, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest, Me.BarButtonItem1, Me.BarPeriod, Me.barStartdates, Me.BarButtonItem2, Me.BarButtonItem3, Me.spMinutesBeforeAfter, Me.BarEditItem1, Me.BaMinutesBeforeafter, Me.barshowbeforeafter, Me.Barshowall, Me.barprintReport, Me.barStartdate1, Me.BarPeriod1, Me.BarUpdateview, Me.BarButtonItem4, Me.BarToggleMachineEGM, Me.BarEditSearchMachineid, Me.BarToggleHideGroupSummaries, Me.barToggleTimeSort, Me.BarSearchGMID, Me.BarSaveToTest, Me.BarMachineidChoose, Me.BarSaveLayout, Me.BarResetLayout, Me.barViewreport, Me.BartestAml})
        Me.BarManager1.MaxItemId = 31
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rssbeforeafter, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit2, Me.RepositoryItemToggleSwitch1, Me.SearchControl1, Me.RiSearchGMID, Me.MachineIdComboBox})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewreport, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarResetLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BartestAml, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barViewreport
        '
        Me.barViewreport.Caption = "View Report"
        Me.barViewreport.Id = 29
        Me.barViewreport.ImageOptions.Image = My.Resources.Resources._32_Print
        Me.barViewreport.Name = "barViewreport"
        '
        'BarSaveLayout
        '
        Me.BarSaveLayout.Caption = "Save Layout"
        Me.BarSaveLayout.Id = 27
        Me.BarSaveLayout.ImageOptions.Image = My.Resources.Resources._32_Write_Letter
        Me.BarSaveLayout.Name = "BarSaveLayout"
        '
        'BarResetLayout
        '
        Me.BarResetLayout.Caption = "Reset Layout"
        Me.BarResetLayout.Id = 28
        Me.BarResetLayout.ImageOptions.Image = My.Resources.Resources.Shuffle
        Me.BarResetLayout.Name = "BarResetLayout"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1448, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 741)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1448, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 701)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1448, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 701)
        '
        'barShowAlerts
        '
        Me.barShowAlerts.Caption = "Show Alerts"
        Me.barShowAlerts.CausesValidation = True
        Me.barShowAlerts.Id = 0
        Me.barShowAlerts.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.barShowAlerts.Name = "barShowAlerts"
        '
        'BarDisconnect
        '
        Me.BarDisconnect.Caption = "Disconnect"
        Me.BarDisconnect.Id = 2
        Me.BarDisconnect.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarDisconnect.Name = "BarDisconnect"
        '
        'barIsSending
        '
        Me.barIsSending.Caption = "Is Sending Reply"
        Me.barIsSending.Id = 3
        Me.barIsSending.Name = "barIsSending"
        '
        'barTest
        '
        Me.barTest.Caption = "Test"
        Me.barTest.Id = 4
        Me.barTest.ImageOptions.Image = My.Resources.Resources._32_Books
        Me.barTest.Name = "barTest"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarTestFile"
        Me.BarButtonItem1.Id = 5
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarPeriod
        '
        Me.BarPeriod.Caption = "Periods"
        Me.BarPeriod.Id = 6
        Me.BarPeriod.Name = "BarPeriod"
        '
        'barStartdates
        '
        Me.barStartdates.Caption = "Start Dates"
        Me.barStartdates.Id = 7
        Me.barStartdates.Name = "barStartdates"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Show History"
        Me.BarButtonItem2.Id = 8
        Me.BarButtonItem2.ImageOptions.Image = My.Resources.Resources.Layers
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Show Data Before and After"
        Me.BarButtonItem3.Id = 9
        Me.BarButtonItem3.ImageOptions.Image = My.Resources.Resources._32_Window_View
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'spMinutesBeforeAfter
        '
        Me.spMinutesBeforeAfter.Caption = "BarEditItem1"
        Me.spMinutesBeforeAfter.Edit = Nothing
        Me.spMinutesBeforeAfter.Id = 10
        Me.spMinutesBeforeAfter.Name = "spMinutesBeforeAfter"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemRatingControl1
        Me.BarEditItem1.Id = 11
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemRatingControl1
        '
        Me.RepositoryItemRatingControl1.AutoHeight = False
        Me.RepositoryItemRatingControl1.Name = "RepositoryItemRatingControl1"
        '
        'BaMinutesBeforeafter
        '
        Me.BaMinutesBeforeafter.Caption = "Minutes Before and After"
        Me.BaMinutesBeforeafter.Edit = Me.RepositoryItemSpinEdit2
        Me.BaMinutesBeforeafter.Id = 12
        Me.BaMinutesBeforeafter.Name = "BaMinutesBeforeafter"
        '
        'RepositoryItemSpinEdit2
        '
        Me.RepositoryItemSpinEdit2.AutoHeight = False
        Me.RepositoryItemSpinEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit2.MaxValue = New Decimal(New Integer() {90, 0, 0, 0})
        Me.RepositoryItemSpinEdit2.Name = "RepositoryItemSpinEdit2"
        '
        'barshowbeforeafter
        '
        Me.barshowbeforeafter.Caption = "BarEditItem3"
        Me.barshowbeforeafter.Edit = Me.rssbeforeafter
        Me.barshowbeforeafter.Id = 13
        Me.barshowbeforeafter.Name = "barshowbeforeafter"
        '
        'rssbeforeafter
        '
        Me.rssbeforeafter.AutoHeight = False
        Me.rssbeforeafter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rssbeforeafter.Name = "rssbeforeafter"
        '
        'Barshowall
        '
        Me.Barshowall.Caption = "Show Before and After"
        Me.Barshowall.Id = 14
        Me.Barshowall.Name = "Barshowall"
        '
        'barprintReport
        '
        Me.barprintReport.Caption = "View Report"
        Me.barprintReport.Id = 15
        Me.barprintReport.ImageOptions.Image = My.Resources.Resources._32_Print
        Me.barprintReport.Name = "barprintReport"
        '
        'barStartdate1
        '
        Me.barStartdate1.Caption = "Start Date"
        Me.barStartdate1.Id = 16
        Me.barStartdate1.Name = "barStartdate1"
        '
        'BarPeriod1
        '
        Me.BarPeriod1.Caption = "Period"
        Me.BarPeriod1.Id = 17
        Me.BarPeriod1.Name = "BarPeriod1"
        '
        'BarUpdateview
        '
        Me.BarUpdateview.Caption = "Update View"
        Me.BarUpdateview.Id = 18
        Me.BarUpdateview.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarUpdateview.Name = "BarUpdateview"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "BarButtonItem4"
        Me.BarButtonItem4.Id = 19
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarToggleMachineEGM
        '
        Me.BarToggleMachineEGM.Caption = "Search Machine ID"
        Me.BarToggleMachineEGM.Id = 20
        Me.BarToggleMachineEGM.Name = "BarToggleMachineEGM"
        '
        'BarEditSearchMachineid
        '
        Me.BarEditSearchMachineid.Caption = "Search MachineId"
        Me.BarEditSearchMachineid.Edit = Me.SearchControl1
        Me.BarEditSearchMachineid.EditWidth = 150
        Me.BarEditSearchMachineid.Id = 21
        Me.BarEditSearchMachineid.Name = "BarEditSearchMachineid"
        '
        'SearchControl1
        '
        Me.SearchControl1.AutoHeight = False
        Me.SearchControl1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.SearchButton()})
        Me.SearchControl1.Name = "SearchControl1"
        Me.SearchControl1.ShowClearButton = False
        '
        'BarToggleHideGroupSummaries
        '
        Me.BarToggleHideGroupSummaries.Caption = "Hide Group Summary Items"
        Me.BarToggleHideGroupSummaries.Id = 22
        Me.BarToggleHideGroupSummaries.ImageOptions.Image = My.Resources.Resources.Brightness
        Me.BarToggleHideGroupSummaries.Name = "BarToggleHideGroupSummaries"
        '
        'barToggleTimeSort
        '
        Me.barToggleTimeSort.Caption = "Toggle Time Sorting"
        Me.barToggleTimeSort.Id = 23
        Me.barToggleTimeSort.ImageOptions.Image = My.Resources.Resources.Touch_Mode
        Me.barToggleTimeSort.Name = "barToggleTimeSort"
        '
        'BarSearchGMID
        '
        Me.BarSearchGMID.Caption = "Search GMID"
        Me.BarSearchGMID.Edit = Me.RiSearchGMID
        Me.BarSearchGMID.EditWidth = 150
        Me.BarSearchGMID.Id = 24
        Me.BarSearchGMID.Name = "BarSearchGMID"
        '
        'RiSearchGMID
        '
        Me.RiSearchGMID.AutoHeight = False
        Me.RiSearchGMID.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton()})
        Me.RiSearchGMID.Name = "RiSearchGMID"
        '
        'BarSaveToTest
        '
        Me.BarSaveToTest.Caption = "Save To Test"
        Me.BarSaveToTest.Id = 25
        Me.BarSaveToTest.Name = "BarSaveToTest"
        '
        'BarMachineidChoose
        '
        Me.BarMachineidChoose.Caption = "Machine Id"
        Me.BarMachineidChoose.Edit = Me.MachineIdComboBox
        Me.BarMachineidChoose.Id = 26
        Me.BarMachineidChoose.Name = "BarMachineidChoose"
        '
        'MachineIdComboBox
        '
        Me.MachineIdComboBox.AutoHeight = False
        Me.MachineIdComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MachineIdComboBox.Name = "MachineIdComboBox"
        '
        'RepositoryItemToggleSwitch1
        '
        Me.RepositoryItemToggleSwitch1.AutoHeight = False
        Me.RepositoryItemToggleSwitch1.Name = "RepositoryItemToggleSwitch1"
        Me.RepositoryItemToggleSwitch1.OffText = "Off"
        Me.RepositoryItemToggleSwitch1.OnText = "On"
        '
        'WatchGroupDataBindingSource
        '
        Me.WatchGroupDataBindingSource.DataSource = GetType(LorbeZo.ReportObjects.WGD)
        '
        'gcGroupData
        '
        Me.gcGroupData.DataSource = Me.WatchGroupDataBindingSource
        Me.gcGroupData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcGroupData.Location = New System.Drawing.Point(0, 117)
        Me.gcGroupData.MainView = Me.gvGroupData
        Me.gcGroupData.Name = "gcGroupData"
        Me.gcGroupData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rsBeforeAfter})
        Me.gcGroupData.Size = New System.Drawing.Size(1448, 624)
        Me.gcGroupData.TabIndex = 7
        Me.gcGroupData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroupData})
        '
        'gvGroupData
        '
        Me.gvGroupData.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colUpdateTime, Me.colSession_ID, Me.colGameAndSAPWon})
        Me.gvGroupData.GridControl = Me.gcGroupData
        Me.gvGroupData.GroupCount = 1
        Me.gvGroupData.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GameAndSAPWon", Me.colGameAndSAPWon, "")})
        Me.gvGroupData.LevelIndent = 0
        Me.gvGroupData.Name = "gvGroupData"
        Me.gvGroupData.OptionsBehavior.Editable = False
        Me.gvGroupData.OptionsDetail.EnableMasterViewMode = False
        Me.gvGroupData.OptionsDetail.ShowDetailTabs = False
        Me.gvGroupData.OptionsView.ShowDetailButtons = False
        Me.gvGroupData.OptionsView.ShowFooter = True
        Me.gvGroupData.OptionsView.ShowGroupPanel = False
        Me.gvGroupData.OptionsView.ShowIndicator = False
        Me.gvGroupData.PreviewIndent = 0
        Me.gvGroupData.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colSession_ID, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colUpdateTime
        '
        Me.colUpdateTime.FieldName = "UpdateTime"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.Visible = True
        Me.colUpdateTime.VisibleIndex = 0
        '
        'colSession_ID
        '
        Me.colSession_ID.FieldName = "Session_ID"
        Me.colSession_ID.Name = "colSession_ID"
        Me.colSession_ID.Visible = True
        Me.colSession_ID.VisibleIndex = 1
        '
        'colGameAndSAPWon
        '
        Me.colGameAndSAPWon.FieldName = "GameAndSAPWon"
        Me.colGameAndSAPWon.Name = "colGameAndSAPWon"
        Me.colGameAndSAPWon.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GameAndSAPWon", "SUM={0:0.##}")})
        Me.colGameAndSAPWon.Visible = True
        Me.colGameAndSAPWon.VisibleIndex = 1
        '
        'rsBeforeAfter
        '
        Me.rsBeforeAfter.AutoHeight = False
        Me.rsBeforeAfter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rsBeforeAfter.Name = "rsBeforeAfter"
        '
        'MemberDataDirectBindingSource
        '
        Me.MemberDataDirectBindingSource.DataSource = GetType(DAL.OBJ.MemberDataDirect)
        '
        'EGMBindingSource
        '
        Me.EGMBindingSource.DataSource = GetType(DAL.OBJ.EGM)
        '
        'EGMListBindingSource
        '
        Me.EGMListBindingSource.DataSource = GetType(DAL.OBJ.EGM)
        '
        'EgmMachineIdBindingSource
        '
        Me.EgmMachineIdBindingSource.DataSource = GetType(DAL.OBJ.EGM)
        '
        'SidePanel4
        '
        Me.SidePanel4.Controls.Add(Me.gcMemberData)
        Me.SidePanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.SidePanel4.Location = New System.Drawing.Point(0, 0)
        Me.SidePanel4.Name = "SidePanel4"
        Me.SidePanel4.Size = New System.Drawing.Size(1448, 107)
        Me.SidePanel4.TabIndex = 2
        Me.SidePanel4.Text = "SidePanel4"
        '
        'gcMemberData
        '
        Me.gcMemberData.DataSource = Me.MemberDataDirectBindingSource
        Me.gcMemberData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMemberData.Location = New System.Drawing.Point(0, 0)
        Me.gcMemberData.MainView = Me.gvMemberData
        Me.gcMemberData.Name = "gcMemberData"
        Me.gcMemberData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMemoExEdit1})
        Me.gcMemberData.Size = New System.Drawing.Size(1448, 106)
        Me.gcMemberData.TabIndex = 8
        Me.gcMemberData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMemberData, Me.GridView1})
        '
        'gvMemberData
        '
        Me.gvMemberData.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCardTime, Me.colMemberName, Me.colMemberId, Me.colNotTypeString})
        Me.gvMemberData.GridControl = Me.gcMemberData
        Me.gvMemberData.LevelIndent = 0
        Me.gvMemberData.Name = "gvMemberData"
        Me.gvMemberData.OptionsView.ShowGroupPanel = False
        Me.gvMemberData.PreviewIndent = 0
        '
        'colCardTime
        '
        Me.colCardTime.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colCardTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardTime.FieldName = "CardTime"
        Me.colCardTime.Name = "colCardTime"
        Me.colCardTime.OptionsColumn.AllowEdit = False
        Me.colCardTime.OptionsColumn.ReadOnly = True
        Me.colCardTime.Visible = True
        Me.colCardTime.VisibleIndex = 0
        Me.colCardTime.Width = 114
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "MemberName"
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.OptionsColumn.AllowEdit = False
        Me.colMemberName.OptionsColumn.ReadOnly = True
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 1
        Me.colMemberName.Width = 185
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.OptionsColumn.AllowEdit = False
        Me.colMemberId.OptionsColumn.ReadOnly = True
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 2
        Me.colMemberId.Width = 78
        '
        'colNotTypeString
        '
        Me.colNotTypeString.Caption = "Notification"
        Me.colNotTypeString.FieldName = "NotTypeString"
        Me.colNotTypeString.Name = "colNotTypeString"
        Me.colNotTypeString.Visible = True
        Me.colNotTypeString.VisibleIndex = 3
        Me.colNotTypeString.Width = 82
        '
        'RepositoryItemMemoExEdit1
        '
        Me.RepositoryItemMemoExEdit1.AutoHeight = False
        Me.RepositoryItemMemoExEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemMemoExEdit1.Name = "RepositoryItemMemoExEdit1"
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.gcMemberData
        Me.GridView1.Name = "GridView1"
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.SidePanel4)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SidePanel1.Location = New System.Drawing.Point(0, 40)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(1448, 77)
        Me.SidePanel1.TabIndex = 13
        Me.SidePanel1.Text = "SidePanel1"
        '
        'BartestAml
        '
        Me.BartestAml.Caption = "Test Aml Results"
        Me.BartestAml.Id = 30
        Me.BartestAml.ImageOptions.Image = My.Resources.Resources.Auto_Correct_Options
        Me.BartestAml.Name = "BartestAml"
        '
        'frmMultiSessionMachineHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1448, 741)
        Me.Controls.Add(Me.gcGroupData)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMultiSessionMachineHistory"
        Me.Text = "Multi Session Machine History"
        CType(Me.BarManager1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRatingControl1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rssbeforeafter, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchControl1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RiSearchGMID, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineIdComboBox, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WatchGroupDataBindingSource, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcGroupData, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroupData, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rsBeforeAfter, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemberDataDirectBindingSource, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EGMBindingSource, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EGMListBindingSource, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EgmMachineIdBindingSource, ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel4.ResumeLayout(False)
        CType(Me.gcMemberData, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMemberData, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoExEdit1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Barshowall As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BaMinutesBeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents barprintReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barShowAlerts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barIsSending As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarPeriod As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barStartdates As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents spMinutesBeforeAfter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemRatingControl1 As DevExpress.XtraEditors.Repository.RepositoryItemRatingControl
    Friend WithEvents barshowbeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rssbeforeafter As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents WatchGroupDataBindingSource As BindingSource
    Friend WithEvents gcGroupData As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroupData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents rsBeforeAfter As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents barStartdate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarUpdateview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EGMBindingSource As BindingSource
    Friend WithEvents EGMListBindingSource As BindingSource
    Friend WithEvents BarToggleMachineEGM As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EgmMachineIdBindingSource As BindingSource
    Friend WithEvents BarEditSearchMachineid As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarToggleHideGroupSummaries As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MemberDataDirectBindingSource As BindingSource
    Friend WithEvents barToggleTimeSort As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSearchGMID As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RiSearchGMID As DevExpress.XtraEditors.Repository.RepositoryItemSearchControl
    Friend WithEvents riSearchMachineId As DevExpress.XtraEditors.Repository.RepositoryItemSearchControl
    Friend WithEvents SearchControl1 As DevExpress.XtraEditors.Repository.RepositoryItemSearchControl
    Friend WithEvents BarSaveToTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMachineidChoose As DevExpress.XtraBars.BarEditItem
    Friend WithEvents MachineIdComboBox As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWon As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarResetLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewreport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents SidePanel4 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents gcMemberData As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMemberData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colCardTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNotTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemMemoExEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BartestAml As DevExpress.XtraBars.BarButtonItem
End Class
