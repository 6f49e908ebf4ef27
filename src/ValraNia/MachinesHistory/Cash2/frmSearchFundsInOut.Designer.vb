Namespace MachinesHistory.Cash2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchFundsInOut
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
        Me.barShowHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBackToTop = New DevExpress.XtraBars.BarButtonItem()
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
        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.WatchGroupDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.gcGroupData = New DevExpress.XtraGrid.GridControl()
        Me.gvGroupData = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCash_InDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colElectronicFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFunds_OutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rsBeforeAfter = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WatchGroupDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barShowAlerts, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest, Me.BarButtonItem1, Me.BarPeriod, Me.barStartdates, Me.BarButtonItem2, Me.BarButtonItem3, Me.spMinutesBeforeAfter, Me.BarEditItem1, Me.BaMinutesBeforeafter, Me.barshowbeforeafter, Me.Barshowall, Me.barprintReport, Me.barStartdate1, Me.BarPeriod1, Me.BarUpdateview, Me.BarButtonItem4, Me.BarToggleMachineEGM, Me.BarEditSearch, Me.BarToggleHideGroupSummaries, Me.barShowHistory, Me.BarBackToTop})
        Me.BarManager1.MaxItemId = 25
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rssbeforeafter, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit2, Me.RepositoryItemToggleSwitch1, Me.SearchControl1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barShowHistory, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarBackToTop, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barShowHistory
        '
        Me.barShowHistory.Caption = "Show Cash Track of Selected"
        Me.barShowHistory.Id = 23
        Me.barShowHistory.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Window_View
        Me.barShowHistory.Name = "barShowHistory"
        '
        'BarBackToTop
        '
        Me.BarBackToTop.Caption = "Back To Top"
        Me.BarBackToTop.Id = 24
        Me.BarBackToTop.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Rotate
        Me.BarBackToTop.Name = "BarBackToTop"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 1
        Me.BarExit.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1066, 47)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 581)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1066, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 47)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 534)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1066, 47)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 534)
        '
        'barShowAlerts
        '
        Me.barShowAlerts.Caption = "Show Alerts"
        Me.barShowAlerts.CausesValidation = True
        Me.barShowAlerts.Id = 0
        Me.barShowAlerts.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_DB_Next
        Me.barShowAlerts.Name = "barShowAlerts"
        '
        'BarDisconnect
        '
        Me.BarDisconnect.Caption = "Disconnect"
        Me.BarDisconnect.Id = 2
        Me.BarDisconnect.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Flag_Red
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
        Me.barTest.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Books
        Me.barTest.Name = "barTest"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarTestFile"
        Me.BarButtonItem1.Id = 5
        Me.BarButtonItem1.Name = "BarTestFile"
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
        Me.BarButtonItem2.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Layers
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Show Data Before and After"
        Me.BarButtonItem3.Id = 9
        Me.BarButtonItem3.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Window_View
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
        Me.barprintReport.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Print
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
        Me.BarUpdateview.Caption = "View Selected History"
        Me.BarUpdateview.Id = 18
        Me.BarUpdateview.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_DB_Next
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
        Me.BarToggleHideGroupSummaries.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Brightness
        Me.BarToggleHideGroupSummaries.Name = "BarToggleHideGroupSummaries"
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
        Me.gcGroupData.Location = New System.Drawing.Point(0, 47)
        Me.gcGroupData.MainView = Me.gvGroupData
        Me.gcGroupData.Name = "gcGroupData"
        Me.gcGroupData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rsBeforeAfter})
        Me.gcGroupData.Size = New System.Drawing.Size(1066, 534)
        Me.gcGroupData.TabIndex = 8
        Me.gcGroupData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroupData})
        '
        'gvGroupData
        '
        Me.gvGroupData.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colGMID, Me.colMachineID, Me.colUpdateTime, Me.colCash_InDec, Me.colElectronicFundsInDec, Me.colTicketedFundsInDec, Me.colFunds_OutDec})
        Me.gvGroupData.GridControl = Me.gcGroupData
        Me.gvGroupData.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.None, "", Nothing, "")})
        Me.gvGroupData.Name = "gvGroupData"
        Me.gvGroupData.OptionsView.ShowFooter = True
        Me.gvGroupData.OptionsView.ShowGroupPanel = False
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.OptionsColumn.AllowEdit = False
        Me.colGMID.OptionsColumn.AllowFocus = False
        Me.colGMID.OptionsColumn.ReadOnly = True
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 0
        '
        'colMachineID
        '
        Me.colMachineID.FieldName = "MachineID"
        Me.colMachineID.Name = "colMachineID"
        Me.colMachineID.OptionsColumn.AllowEdit = False
        Me.colMachineID.OptionsColumn.AllowFocus = False
        Me.colMachineID.OptionsColumn.ReadOnly = True
        Me.colMachineID.Visible = True
        Me.colMachineID.VisibleIndex = 1
        '
        'colUpdateTime
        '
        Me.colUpdateTime.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTime.FieldName = "UpdateTime"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.OptionsColumn.AllowEdit = False
        Me.colUpdateTime.OptionsColumn.AllowFocus = False
        Me.colUpdateTime.OptionsColumn.ReadOnly = True
        Me.colUpdateTime.Visible = True
        Me.colUpdateTime.VisibleIndex = 2
        '
        'colCash_InDec
        '
        Me.colCash_InDec.Caption = "Cash In"
        Me.colCash_InDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colCash_InDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCash_InDec.FieldName = "Cash_InDec"
        Me.colCash_InDec.Name = "colCash_InDec"
        Me.colCash_InDec.OptionsColumn.AllowEdit = False
        Me.colCash_InDec.OptionsColumn.AllowFocus = False
        Me.colCash_InDec.OptionsColumn.ReadOnly = True
        Me.colCash_InDec.Visible = True
        Me.colCash_InDec.VisibleIndex = 3
        '
        'colElectronicFundsInDec
        '
        Me.colElectronicFundsInDec.Caption = "Electronic Funds In"
        Me.colElectronicFundsInDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colElectronicFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colElectronicFundsInDec.FieldName = "ElectronicFundsInDec"
        Me.colElectronicFundsInDec.Name = "colElectronicFundsInDec"
        Me.colElectronicFundsInDec.OptionsColumn.AllowEdit = False
        Me.colElectronicFundsInDec.OptionsColumn.AllowFocus = False
        Me.colElectronicFundsInDec.OptionsColumn.ReadOnly = True
        Me.colElectronicFundsInDec.Visible = True
        Me.colElectronicFundsInDec.VisibleIndex = 5
        '
        'colTicketedFundsInDec
        '
        Me.colTicketedFundsInDec.Caption = "Ticketed Funds In"
        Me.colTicketedFundsInDec.CustomizationCaption = "Ticketed Funds In"
        Me.colTicketedFundsInDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colTicketedFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketedFundsInDec.FieldName = "TicketedFundsInDec"
        Me.colTicketedFundsInDec.Name = "colTicketedFundsInDec"
        Me.colTicketedFundsInDec.OptionsColumn.AllowEdit = False
        Me.colTicketedFundsInDec.OptionsColumn.AllowFocus = False
        Me.colTicketedFundsInDec.OptionsColumn.ReadOnly = True
        Me.colTicketedFundsInDec.Visible = True
        Me.colTicketedFundsInDec.VisibleIndex = 6
        '
        'colFunds_OutDec
        '
        Me.colFunds_OutDec.Caption = "Funds Out"
        Me.colFunds_OutDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colFunds_OutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colFunds_OutDec.FieldName = "Funds_OutDec"
        Me.colFunds_OutDec.Name = "colFunds_OutDec"
        Me.colFunds_OutDec.OptionsColumn.AllowEdit = False
        Me.colFunds_OutDec.OptionsColumn.AllowFocus = False
        Me.colFunds_OutDec.OptionsColumn.ReadOnly = True
        Me.colFunds_OutDec.Visible = True
        Me.colFunds_OutDec.VisibleIndex = 4
        '
        'rsBeforeAfter
        '
        Me.rsBeforeAfter.AutoHeight = False
        Me.rsBeforeAfter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rsBeforeAfter.Name = "rsBeforeAfter"
        '
        'frmSearchFundsInOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ValraNia.My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1066, 581)
        Me.Controls.Add(Me.gcGroupData)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmSearchFundsInOut"
        Me.Text = "Search Funds In Out"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WatchGroupDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcGroupData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroupData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barShowHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBackToTop As DevExpress.XtraBars.BarButtonItem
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
    Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents WatchGroupDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents gcGroupData As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroupData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents rsBeforeAfter As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCash_InDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colElectronicFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFunds_OutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
