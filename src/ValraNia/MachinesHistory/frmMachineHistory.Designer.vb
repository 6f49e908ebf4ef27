Namespace MachinesHistory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMachineHistory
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
        Me.barStartdate1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarEditSearchMachineid = New DevExpress.XtraBars.BarEditItem()
        Me.SearchControl1 = New DevExpress.XtraEditors.Repository.RepositoryItemSearchControl()
        Me.BarSearchGMID = New DevExpress.XtraBars.BarEditItem()
        Me.RiSearchGMID = New DevExpress.XtraEditors.Repository.RepositoryItemSearchControl()
        Me.BarUpdateview = New DevExpress.XtraBars.BarButtonItem()
        Me.BarToggleHideGroupSummaries = New DevExpress.XtraBars.BarButtonItem()
        Me.barToggleTimeSort = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSaveToTest = New DevExpress.XtraBars.BarButtonItem()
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
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarToggleMachineEGM = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.WatchGroupDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.gcGroupData = New DevExpress.XtraGrid.GridControl()
        Me.gvGroupData = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.rsBeforeAfter = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.DateFinder1 = New CRD.DateFinder()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        Me.SidePanel4 = New DevExpress.XtraEditors.SidePanel()
        Me.gcMemberData = New DevExpress.XtraGrid.GridControl()
        Me.MemberDataDirectBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvMemberData = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colCardTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNotTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoExEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.SidePanel3 = New DevExpress.XtraEditors.SidePanel()
        Me.SidePanel2 = New DevExpress.XtraEditors.SidePanel()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.EGM_ParentLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.EGMBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EGMListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EGM_Parent2LookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.EgmMachineIdBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MachineTypeStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForEGM_Parent = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEGM_Parent2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMachineTypeString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BarMachineidChoose = New DevExpress.XtraBars.BarEditItem()
        Me.MachineIdComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RiSearchGMID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WatchGroupDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel1.SuspendLayout()
        Me.SidePanel4.SuspendLayout()
        CType(Me.gcMemberData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemberDataDirectBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMemberData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel3.SuspendLayout()
        Me.SidePanel2.SuspendLayout()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.EGM_ParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EGMBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EGMListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EGM_Parent2LookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EgmMachineIdBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineTypeStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEGM_Parent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEGM_Parent2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMachineTypeString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineIdComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barShowAlerts, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest, Me.BarButtonItem1, Me.BarPeriod, Me.barStartdates, Me.BarButtonItem2, Me.BarButtonItem3, Me.spMinutesBeforeAfter, Me.BarEditItem1, Me.BaMinutesBeforeafter, Me.barshowbeforeafter, Me.Barshowall, Me.barprintReport, Me.barStartdate1, Me.BarPeriod1, Me.BarUpdateview, Me.BarButtonItem4, Me.BarToggleMachineEGM, Me.BarEditSearchMachineid, Me.BarToggleHideGroupSummaries, Me.barToggleTimeSort, Me.BarSearchGMID, Me.BarSaveToTest, Me.BarMachineidChoose})
        Me.BarManager1.MaxItemId = 27
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rssbeforeafter, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit2, Me.RepositoryItemToggleSwitch1, Me.SearchControl1, Me.RiSearchGMID, Me.MachineIdComboBox})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStartdate1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarPeriod1), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.BarEditSearchMachineid, "", False, True, True, 85, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSearchGMID, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarUpdateview, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarToggleHideGroupSummaries, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barToggleTimeSort, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSaveToTest), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarMachineidChoose, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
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
        'BarUpdateview
        '
        Me.BarUpdateview.Caption = "Update View"
        Me.BarUpdateview.Id = 18
        Me.BarUpdateview.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarUpdateview.Name = "BarUpdateview"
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
        'BarSaveToTest
        '
        Me.BarSaveToTest.Caption = "Save To Test"
        Me.BarSaveToTest.Id = 25
        Me.BarSaveToTest.Name = "BarSaveToTest"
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
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 705)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1448, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 665)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1448, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 665)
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
        Me.gcGroupData.Location = New System.Drawing.Point(478, 40)
        Me.gcGroupData.MainView = Me.gvGroupData
        Me.gcGroupData.Name = "gcGroupData"
        Me.gcGroupData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rsBeforeAfter})
        Me.gcGroupData.Size = New System.Drawing.Size(970, 665)
        Me.gcGroupData.TabIndex = 7
        Me.gcGroupData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroupData})
        '
        'gvGroupData
        '
        Me.gvGroupData.GridControl = Me.gcGroupData
        Me.gvGroupData.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.None, "", Nothing, "")})
        Me.gvGroupData.Name = "gvGroupData"
        Me.gvGroupData.OptionsView.ShowFooter = True
        Me.gvGroupData.OptionsView.ShowGroupPanel = False
        '
        'rsBeforeAfter
        '
        Me.rsBeforeAfter.AutoHeight = False
        Me.rsBeforeAfter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rsBeforeAfter.Name = "rsBeforeAfter"
        '
        'DateFinder1
        '
        Me.DateFinder1.BackColor = System.Drawing.Color.Transparent
        Me.DateFinder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateFinder1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateFinder1.Location = New System.Drawing.Point(0, 0)
        Me.DateFinder1.Name = "DateFinder1"
        Me.DateFinder1.PeriodHolder = Nothing
        Me.DateFinder1.Size = New System.Drawing.Size(477, 266)
        Me.DateFinder1.TabIndex = 8
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.SidePanel4)
        Me.SidePanel1.Controls.Add(Me.SidePanel3)
        Me.SidePanel1.Controls.Add(Me.SidePanel2)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidePanel1.Location = New System.Drawing.Point(0, 40)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(478, 665)
        Me.SidePanel1.TabIndex = 13
        Me.SidePanel1.Text = "SidePanel1"
        '
        'SidePanel4
        '
        Me.SidePanel4.Controls.Add(Me.gcMemberData)
        Me.SidePanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel4.Location = New System.Drawing.Point(0, 419)
        Me.SidePanel4.Name = "SidePanel4"
        Me.SidePanel4.Size = New System.Drawing.Size(477, 246)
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
        Me.gcMemberData.Size = New System.Drawing.Size(477, 246)
        Me.gcMemberData.TabIndex = 8
        Me.gcMemberData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMemberData})
        '
        'MemberDataDirectBindingSource
        '
        Me.MemberDataDirectBindingSource.DataSource = GetType(DAL.OBJ.MemberDataDirect)
        '
        'gvMemberData
        '
        Me.gvMemberData.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCardTime, Me.colMemberName, Me.colMemberId, Me.colNotTypeString})
        Me.gvMemberData.GridControl = Me.gcMemberData
        Me.gvMemberData.Name = "gvMemberData"
        Me.gvMemberData.OptionsView.ShowGroupPanel = False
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
        'SidePanel3
        '
        Me.SidePanel3.Controls.Add(Me.DateFinder1)
        Me.SidePanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.SidePanel3.Location = New System.Drawing.Point(0, 152)
        Me.SidePanel3.Name = "SidePanel3"
        Me.SidePanel3.Size = New System.Drawing.Size(477, 267)
        Me.SidePanel3.TabIndex = 1
        Me.SidePanel3.Text = "SidePanel3"
        '
        'SidePanel2
        '
        Me.SidePanel2.Controls.Add(Me.DataLayoutControl1)
        Me.SidePanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.SidePanel2.Location = New System.Drawing.Point(0, 0)
        Me.SidePanel2.Name = "SidePanel2"
        Me.SidePanel2.Size = New System.Drawing.Size(477, 152)
        Me.SidePanel2.TabIndex = 0
        Me.SidePanel2.Text = "SidePanel2"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.Controls.Add(Me.EGM_ParentLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EGM_Parent2LookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MachineTypeStringTextEdit)
        Me.DataLayoutControl1.DataSource = Me.EGMBindingSource
        Me.DataLayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataLayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(348, 201, 450, 400)
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(477, 151)
        Me.DataLayoutControl1.TabIndex = 0
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'EGM_ParentLookUpEdit
        '
        Me.EGM_ParentLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EGMBindingSource, "EGM_Parent", True))
        Me.EGM_ParentLookUpEdit.Location = New System.Drawing.Point(121, 20)
        Me.EGM_ParentLookUpEdit.MenuManager = Me.BarManager1
        Me.EGM_ParentLookUpEdit.Name = "EGM_ParentLookUpEdit"
        Me.EGM_ParentLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EGM_ParentLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("egmElectronicId", "egml Electronic Id", 92, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near, DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.EGM_ParentLookUpEdit.Properties.DataSource = Me.EGMListBindingSource
        Me.EGM_ParentLookUpEdit.Properties.DisplayMember = "egmElectronicId"
        Me.EGM_ParentLookUpEdit.Properties.NullText = ""
        Me.EGM_ParentLookUpEdit.Properties.ShowFooter = False
        Me.EGM_ParentLookUpEdit.Size = New System.Drawing.Size(324, 20)
        Me.EGM_ParentLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.EGM_ParentLookUpEdit.TabIndex = 4
        '
        'EGMBindingSource
        '
        Me.EGMBindingSource.DataSource = GetType(DAL.OBJ.EGM)
        '
        'EGMListBindingSource
        '
        Me.EGMListBindingSource.DataSource = GetType(DAL.OBJ.EGM)
        '
        'EGM_Parent2LookUpEdit
        '
        Me.EGM_Parent2LookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EGMBindingSource, "EGM_Parent2", True))
        Me.EGM_Parent2LookUpEdit.Location = New System.Drawing.Point(121, 60)
        Me.EGM_Parent2LookUpEdit.MenuManager = Me.BarManager1
        Me.EGM_Parent2LookUpEdit.Name = "EGM_Parent2LookUpEdit"
        Me.EGM_Parent2LookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EGM_Parent2LookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("MachineID", "Machine ID", 63, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near, DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.EGM_Parent2LookUpEdit.Properties.DataSource = Me.EgmMachineIdBindingSource
        Me.EGM_Parent2LookUpEdit.Properties.DisplayMember = "MachineID"
        Me.EGM_Parent2LookUpEdit.Properties.NullText = ""
        Me.EGM_Parent2LookUpEdit.Properties.ShowFooter = False
        Me.EGM_Parent2LookUpEdit.Size = New System.Drawing.Size(324, 20)
        Me.EGM_Parent2LookUpEdit.StyleController = Me.DataLayoutControl1
        Me.EGM_Parent2LookUpEdit.TabIndex = 5
        '
        'EgmMachineIdBindingSource
        '
        Me.EgmMachineIdBindingSource.DataSource = GetType(DAL.OBJ.EGM)
        '
        'MachineTypeStringTextEdit
        '
        Me.MachineTypeStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.EGMBindingSource, "MachineTypeString", True))
        Me.MachineTypeStringTextEdit.Location = New System.Drawing.Point(121, 100)
        Me.MachineTypeStringTextEdit.MenuManager = Me.BarManager1
        Me.MachineTypeStringTextEdit.Name = "MachineTypeStringTextEdit"
        Me.MachineTypeStringTextEdit.Properties.ReadOnly = True
        Me.MachineTypeStringTextEdit.Size = New System.Drawing.Size(324, 20)
        Me.MachineTypeStringTextEdit.StyleController = Me.DataLayoutControl1
        Me.MachineTypeStringTextEdit.TabIndex = 6
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 21
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(477, 151)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForEGM_Parent, Me.ItemForEGM_Parent2, Me.ItemForMachineTypeString})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(457, 131)
        '
        'ItemForEGM_Parent
        '
        Me.ItemForEGM_Parent.Control = Me.EGM_ParentLookUpEdit
        Me.ItemForEGM_Parent.Location = New System.Drawing.Point(0, 0)
        Me.ItemForEGM_Parent.Name = "ItemForEGM_Parent"
        Me.ItemForEGM_Parent.Padding = New DevExpress.XtraLayout.Utils.Padding(22, 22, 10, 10)
        Me.ItemForEGM_Parent.Size = New System.Drawing.Size(457, 40)
        Me.ItemForEGM_Parent.Text = "GMID"
        Me.ItemForEGM_Parent.TextSize = New System.Drawing.Size(68, 13)
        '
        'ItemForEGM_Parent2
        '
        Me.ItemForEGM_Parent2.Control = Me.EGM_Parent2LookUpEdit
        Me.ItemForEGM_Parent2.Location = New System.Drawing.Point(0, 40)
        Me.ItemForEGM_Parent2.Name = "ItemForEGM_Parent2"
        Me.ItemForEGM_Parent2.Padding = New DevExpress.XtraLayout.Utils.Padding(22, 22, 10, 10)
        Me.ItemForEGM_Parent2.Size = New System.Drawing.Size(457, 40)
        Me.ItemForEGM_Parent2.Text = "Machine ID"
        Me.ItemForEGM_Parent2.TextSize = New System.Drawing.Size(68, 13)
        '
        'ItemForMachineTypeString
        '
        Me.ItemForMachineTypeString.Control = Me.MachineTypeStringTextEdit
        Me.ItemForMachineTypeString.Location = New System.Drawing.Point(0, 80)
        Me.ItemForMachineTypeString.Name = "ItemForMachineTypeString"
        Me.ItemForMachineTypeString.Padding = New DevExpress.XtraLayout.Utils.Padding(22, 22, 10, 10)
        Me.ItemForMachineTypeString.Size = New System.Drawing.Size(457, 51)
        Me.ItemForMachineTypeString.Text = "Machine Type"
        Me.ItemForMachineTypeString.TextSize = New System.Drawing.Size(68, 13)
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
        'frmMachineHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1448, 705)
        Me.Controls.Add(Me.gcGroupData)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmMachineHistory"
        Me.Text = "frmMachineHistory"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RiSearchGMID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WatchGroupDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcGroupData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroupData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        Me.SidePanel4.ResumeLayout(False)
        CType(Me.gcMemberData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemberDataDirectBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMemberData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel3.ResumeLayout(False)
        Me.SidePanel2.ResumeLayout(False)
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.EGM_ParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EGMBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EGMListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EGM_Parent2LookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EgmMachineIdBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineTypeStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEGM_Parent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEGM_Parent2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMachineTypeString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineIdComboBox, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents WatchGroupDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents gcGroupData As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroupData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents rsBeforeAfter As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents DateFinder1 As CRD.DateFinder
    Friend WithEvents barStartdate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarUpdateview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents SidePanel3 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents SidePanel2 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EGMBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents EGMListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents BarToggleMachineEGM As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EgmMachineIdBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ItemForEGM_Parent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForEGM_Parent2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarEditSearchMachineid As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarToggleHideGroupSummaries As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EGM_ParentLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents EGM_Parent2LookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents SidePanel4 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents MemberDataDirectBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents gcMemberData As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMemberData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colCardTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemMemoExEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents MachineTypeStringTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMachineTypeString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents colNotTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barToggleTimeSort As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSearchGMID As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RiSearchGMID As DevExpress.XtraEditors.Repository.RepositoryItemSearchControl
    Friend WithEvents riSearchMachineId As DevExpress.XtraEditors.Repository.RepositoryItemSearchControl
    Friend WithEvents SearchControl1 As DevExpress.XtraEditors.Repository.RepositoryItemSearchControl
    Friend WithEvents BarSaveToTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMachineidChoose As DevExpress.XtraBars.BarEditItem
    Friend WithEvents MachineIdComboBox As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
End Class
End Namespace
