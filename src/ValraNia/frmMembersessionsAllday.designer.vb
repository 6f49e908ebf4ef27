<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMembersessionsAllday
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMembersessionsAllday))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.barFullDescription = New DevExpress.XtraBars.BarHeaderItem()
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
        Me.BarEditSearch = New DevExpress.XtraBars.BarEditItem()
        Me.SearchControl1 = New DevExpress.XtraEditors.Repository.RepositoryItemSearchControl()
        Me.BarToggleHideGroupSummaries = New DevExpress.XtraBars.BarButtonItem()
        Me.barToggleTimeSort = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem
        Me.barAlertDescription = New DevExpress.XtraBars.BarHeaderItem
        Me.BarTotalTime = New DevExpress.XtraBars.BarHeaderItem
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem
        Me.barLossRatio = New DevExpress.XtraBars.BarHeaderItem

        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.MemSessionDataDirBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MemSessionDataDirGridControl = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colMachineID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colCash_InDec = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colElectronicFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colTicketedFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colTurnoverDec = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colGameAndSAPWonDec = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colFunds_OutDec = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colGames_Played = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colMemberSession_ID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colTimeatMachine = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colNetTotalFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colNetWinLossDec = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colCashableDec = New DevExpress.XtraGrid.Columns.GridColumn
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemSessionDataDirBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemSessionDataDirGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barShowAlerts, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest, Me.BarButtonItem1, Me.BarPeriod, Me.barStartdates, Me.BarButtonItem2, Me.BarButtonItem3, Me.spMinutesBeforeAfter, Me.BarEditItem1, Me.BaMinutesBeforeafter, Me.barshowbeforeafter, Me.Barshowall, Me.barprintReport, Me.barStartdate1, Me.BarPeriod1, Me.BarUpdateview, Me.BarButtonItem4, Me.BarToggleMachineEGM, Me.BarEditSearch, Me.BarToggleHideGroupSummaries, Me.barToggleTimeSort, Me.BarStaticItem1, Me.BarStaticItem2, Me.barFullDescription, Me.barAlertDescription, Me.BarTotalTime, Me.BarStaticItem3, Me.barLossRatio})
        Me.BarManager1.MaxItemId = 31
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rssbeforeafter, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit2, Me.RepositoryItemToggleSwitch1, Me.SearchControl1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barFullDescription), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.Text = "Tools"
        '
        'barFullDescription
        '
        Me.barFullDescription.Caption = "Member Name"
        Me.barFullDescription.Id = 26
        Me.barFullDescription.Name = "barFullDescription"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1222, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 655)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1222, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 615)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1222, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 615)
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
        Me.RepositoryItemSpinEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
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
        Me.rssbeforeafter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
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
        'BarEditSearch
        '
        Me.BarEditSearch.Caption = "Search "
        Me.BarEditSearch.Edit = Me.SearchControl1
        Me.BarEditSearch.Id = 21
        Me.BarEditSearch.Name = "BarEditSearch"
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
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "BarStaticItem1"
        Me.BarStaticItem1.Id = 24
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Caption = "BarStaticItem2"
        Me.BarStaticItem2.Id = 25
        Me.BarStaticItem2.Name = "BarStaticItem2"
        '
        'barAlertDescription
        '
        Me.barAlertDescription.Caption = "MemberId"
        Me.barAlertDescription.Id = 27
        Me.barAlertDescription.Name = "barAlertDescription"
        '
        'BarTotalTime
        '
        Me.BarTotalTime.Caption = "Total Time at Machines on Alert :"
        Me.BarTotalTime.Id = 28
        Me.BarTotalTime.Name = "BarTotalTime"
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Caption = "BarStaticItem3"
        Me.BarStaticItem3.Id = 29
        Me.BarStaticItem3.Name = "BarStaticItem3"
        '
        'barLossRatio
        '
        Me.barLossRatio.Caption = "Loss Ratio :"
        Me.barLossRatio.Id = 30
        Me.barLossRatio.Name = "barLossRatio"
        '
        'RepositoryItemToggleSwitch1
        '
        Me.RepositoryItemToggleSwitch1.AutoHeight = False
        Me.RepositoryItemToggleSwitch1.Name = "RepositoryItemToggleSwitch1"
        Me.RepositoryItemToggleSwitch1.OffText = "Off"
        Me.RepositoryItemToggleSwitch1.OnText = "On"
        '
        'MemSessionDataDirBindingSource
        '
        Me.MemSessionDataDirBindingSource.DataSource = GetType(LorbeZo.ReportObjects.MemberSessions.WGDMS)
        '
        'MemSessionDataDirGridControl
        '
        Me.MemSessionDataDirGridControl.DataSource = Me.MemSessionDataDirBindingSource
        Me.MemSessionDataDirGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MemSessionDataDirGridControl.Location = New System.Drawing.Point(0, 40)
        Me.MemSessionDataDirGridControl.MainView = Me.GridView1
        Me.MemSessionDataDirGridControl.MenuManager = Me.BarManager1
        Me.MemSessionDataDirGridControl.Name = "MemSessionDataDirGridControl"
        Me.MemSessionDataDirGridControl.Size = New System.Drawing.Size(1222, 615)
        Me.MemSessionDataDirGridControl.TabIndex = 9
        Me.MemSessionDataDirGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colGMID, Me.colMachineID, Me.colUpdateTime, Me.colCash_InDec, Me.colElectronicFundsInDec, Me.colTicketedFundsInDec, Me.colTurnoverDec, Me.colGameAndSAPWonDec, Me.colFunds_OutDec, Me.colGames_Played, Me.colMemberSession_ID, Me.colTimeatMachine, Me.colNetTotalFundsInDec, Me.colNetWinLossDec, Me.colCashableDec})
        Me.GridView1.GridControl = Me.MemSessionDataDirGridControl
        Me.GridView1.GroupCount = 1
        Me.GridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Cash_InDec", Nothing, "(Cash In: SUM={0:#,0.00})"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", Me.colElectronicFundsInDec, "")})
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AutoExpandAllGroups = True
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colMemberSession_ID, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colElectronicFundsInDec, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 0
        Me.colGMID.Width = 70
        '
        'colMachineID
        '
        Me.colMachineID.FieldName = "MachineID"
        Me.colMachineID.Name = "colMachineID"
        Me.colMachineID.Visible = True
        Me.colMachineID.VisibleIndex = 1
        Me.colMachineID.Width = 70
        '
        'colUpdateTime
        '
        Me.colUpdateTime.DisplayFormat.FormatString = "{0:dd/MM/yyyy HH:mm:ss}"
        Me.colUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTime.FieldName = "UpdateTime"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.Visible = True
        Me.colUpdateTime.VisibleIndex = 2
        Me.colUpdateTime.Width = 132
        '
        'colCash_InDec
        '
        Me.colCash_InDec.Caption = "Cash In"
        Me.colCash_InDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colCash_InDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCash_InDec.FieldName = "Cash_InDec"
        Me.colCash_InDec.Name = "colCash_InDec"
        Me.colCash_InDec.Visible = True
        Me.colCash_InDec.VisibleIndex = 3
        Me.colCash_InDec.Width = 53
        '
        'colElectronicFundsInDec
        '
        Me.colElectronicFundsInDec.Caption = "Electronic Funds In"
        Me.colElectronicFundsInDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colElectronicFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colElectronicFundsInDec.FieldName = "ElectronicFundsInDec"
        Me.colElectronicFundsInDec.Name = "colElectronicFundsInDec"
        Me.colElectronicFundsInDec.Visible = True
        Me.colElectronicFundsInDec.VisibleIndex = 4
        Me.colElectronicFundsInDec.Width = 97
        '
        'colTicketedFundsInDec
        '
        Me.colTicketedFundsInDec.Caption = "Ticketed Funds In"
        Me.colTicketedFundsInDec.FieldName = "TicketedFundsInDec"
        Me.colTicketedFundsInDec.Name = "colTicketedFundsInDec"
        Me.colTicketedFundsInDec.Visible = True
        Me.colTicketedFundsInDec.VisibleIndex = 5
        Me.colTicketedFundsInDec.Width = 98
        '
        'colTurnoverDec
        '
        Me.colTurnoverDec.Caption = "Turnover"
        Me.colTurnoverDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colTurnoverDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnoverDec.FieldName = "TurnoverDec"
        Me.colTurnoverDec.Name = "colTurnoverDec"
        Me.colTurnoverDec.Visible = True
        Me.colTurnoverDec.VisibleIndex = 6
        Me.colTurnoverDec.Width = 83
        '
        'colGameAndSAPWonDec
        '
        Me.colGameAndSAPWonDec.Caption = "Games and SAP Won"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGameAndSAPWonDec.FieldName = "GameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Name = "colGameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Visible = True
        Me.colGameAndSAPWonDec.VisibleIndex = 7
        Me.colGameAndSAPWonDec.Width = 112
        '
        'colFunds_OutDec
        '
        Me.colFunds_OutDec.Caption = "Funds Out"
        Me.colFunds_OutDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colFunds_OutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colFunds_OutDec.FieldName = "Funds_OutDec"
        Me.colFunds_OutDec.Name = "colFunds_OutDec"
        Me.colFunds_OutDec.Visible = True
        Me.colFunds_OutDec.VisibleIndex = 8
        Me.colFunds_OutDec.Width = 76
        '
        'colGames_Played
        '
        Me.colGames_Played.Caption = "Games Played"
        Me.colGames_Played.FieldName = "Games_Played"
        Me.colGames_Played.Name = "colGames_Played"
        Me.colGames_Played.Visible = True
        Me.colGames_Played.VisibleIndex = 9
        Me.colGames_Played.Width = 83
        '
        'colMemberSession_ID
        '
        Me.colMemberSession_ID.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID.Name = "colMemberSession_ID"
        Me.colMemberSession_ID.Visible = True
        Me.colMemberSession_ID.VisibleIndex = 10
        '
        'colTimeatMachine
        '
        Me.colTimeatMachine.AppearanceCell.Options.UseTextOptions = True
        Me.colTimeatMachine.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colTimeatMachine.FieldName = "TimeatMachine"
        Me.colTimeatMachine.Name = "colTimeatMachine"
        Me.colTimeatMachine.Visible = True
        Me.colTimeatMachine.VisibleIndex = 10
        Me.colTimeatMachine.Width = 124
        '
        'colNetTotalFundsInDec
        '
        Me.colNetTotalFundsInDec.Caption = "Net Total Funds In"
        Me.colNetTotalFundsInDec.FieldName = "NetTotalFundsInDec"
        Me.colNetTotalFundsInDec.Name = "colNetTotalFundsInDec"
        Me.colNetTotalFundsInDec.Visible = True
        Me.colNetTotalFundsInDec.VisibleIndex = 11
        Me.colNetTotalFundsInDec.Width = 101
        '
        'colNetWinLossDec
        '
        Me.colNetWinLossDec.Caption = "Net Win/Loss"
        Me.colNetWinLossDec.FieldName = "NetWinLossDec"
        Me.colNetWinLossDec.Name = "colNetWinLossDec"
        Me.colNetWinLossDec.Visible = True
        Me.colNetWinLossDec.VisibleIndex = 12
        Me.colNetWinLossDec.Width = 98
        '
        'colCashableDec
        '
        Me.colCashableDec.Caption = "Cashable"
        Me.colCashableDec.FieldName = "CashableDec"
        Me.colCashableDec.Name = "colCashableDec"
        Me.colCashableDec.Visible = True
        Me.colCashableDec.VisibleIndex = 13
        '
        'frmMembersessionsAllday
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1222, 655)
        Me.ControlBox = False
        Me.Controls.Add(Me.MemSessionDataDirGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMembersessions"
        Me.Text = "Session Data"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemSessionDataDirBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemSessionDataDirGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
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
    Friend WithEvents BaMinutesBeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents barshowbeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rssbeforeafter As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents Barshowall As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barprintReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStartdate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarUpdateview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarToggleMachineEGM As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarEditSearch As DevExpress.XtraBars.BarEditItem
    Friend WithEvents SearchControl1 As DevExpress.XtraEditors.Repository.RepositoryItemSearchControl
    Friend WithEvents BarToggleHideGroupSummaries As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barToggleTimeSort As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents MemSessionDataDirBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MemSessionDataDirGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCash_InDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colElectronicFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWonDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFunds_OutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGames_Played As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barFullDescription As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents barAlertDescription As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents colTimeatMachine As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNetTotalFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarTotalTime As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents barLossRatio As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents colNetWinLossDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashableDec As DevExpress.XtraGrid.Columns.GridColumn
End Class
