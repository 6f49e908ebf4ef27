<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlertmachineHistoryTest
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlertmachineHistoryTest))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barprintReport = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewDebug = New DevExpress.XtraBars.BarButtonItem()
        Me.barSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarResetLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSaveamlReportLayout = New DevExpress.XtraBars.BarButtonItem()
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
        Me.rsBeforeAfter = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemRatingControl1 = New DevExpress.XtraEditors.Repository.RepositoryItemRatingControl()
        Me.BaMinutesBeforeafter = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.barshowbeforeafter = New DevExpress.XtraBars.BarEditItem()
        Me.rssbeforeafter = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.Barshowall = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemGridLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.RepositoryItemGridLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BarToggleSort = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.WatchGroupDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvGroupData = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSession = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashable = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.spGroupData = New DevExpress.XtraEditors.SidePanel()
        Me.spMember = New DevExpress.XtraEditors.SidePanel()
        Me.gcMemberData = New DevExpress.XtraGrid.GridControl()
        Me.MemberDataDirectBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvMemberData = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colCardTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNotTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoExEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemGridLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WatchGroupDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spGroupData.SuspendLayout()
        Me.spMember.SuspendLayout()
        CType(Me.gcMemberData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemberDataDirectBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMemberData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barShowAlerts, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest, Me.BarButtonItem1, Me.BarPeriod, Me.barStartdates, Me.BarButtonItem2, Me.BarButtonItem3, Me.spMinutesBeforeAfter, Me.BarEditItem1, Me.BaMinutesBeforeafter, Me.barshowbeforeafter, Me.Barshowall, Me.barprintReport, Me.BarEditItem2, Me.BarToggleSort, Me.barViewDebug, Me.barSaveLayout, Me.BarSaveamlReportLayout, Me.BarResetLayout})
        Me.BarManager1.MaxItemId = 22
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rssbeforeafter, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit2, Me.RepositoryItemToggleSwitch1, Me.RepositoryItemGridLookUpEdit1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barprintReport, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewDebug, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarResetLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSaveamlReportLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barprintReport
        '
        Me.barprintReport.Caption = "View Report"
        Me.barprintReport.Id = 15
        Me.barprintReport.ImageOptions.Image = My.Resources.Resources._32_Print
        Me.barprintReport.Name = "barprintReport"
        '
        'barViewDebug
        '
        Me.barViewDebug.Caption = "ViewDebugInfo"
        Me.barViewDebug.Id = 18
        Me.barViewDebug.ImageOptions.Image = My.Resources.Resources._32_Item_Edit
        Me.barViewDebug.Name = "barViewDebug"
        '
        'barSaveLayout
        '
        Me.barSaveLayout.Caption = "Save  Form Layout"
        Me.barSaveLayout.Id = 19
        Me.barSaveLayout.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSaveLayout.Name = "barSaveLayout"
        '
        'BarResetLayout
        '
        Me.BarResetLayout.Caption = "Reset Form Layout"
        Me.BarResetLayout.Id = 21
        Me.BarResetLayout.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.BarResetLayout.Name = "BarResetLayout"
        '
        'BarSaveamlReportLayout
        '
        Me.BarSaveamlReportLayout.Caption = "Save AML Alert Report Layout"
        Me.BarSaveamlReportLayout.Id = 20
        Me.BarSaveamlReportLayout.ImageOptions.Image = My.Resources.Resources.Mailing_Recipients_Save
        Me.BarSaveamlReportLayout.Name = "BarSaveamlReportLayout"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1340, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 742)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1340, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 702)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1340, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 702)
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
        Me.spMinutesBeforeAfter.Edit = Me.rsBeforeAfter
        Me.spMinutesBeforeAfter.Id = 10
        Me.spMinutesBeforeAfter.Name = "spMinutesBeforeAfter"
        '
        'rsBeforeAfter
        '
        Me.rsBeforeAfter.AutoHeight = False
        Me.rsBeforeAfter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rsBeforeAfter.Name = "rsBeforeAfter"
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
        Me.BaMinutesBeforeafter.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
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
        Me.Barshowall.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemGridLookUpEdit1
        Me.BarEditItem2.Id = 16
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemGridLookUpEdit1
        '
        Me.RepositoryItemGridLookUpEdit1.AutoHeight = False
        Me.RepositoryItemGridLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemGridLookUpEdit1.Name = "RepositoryItemGridLookUpEdit1"
        Me.RepositoryItemGridLookUpEdit1.PopupView = Me.RepositoryItemGridLookUpEdit1View
        '
        'RepositoryItemGridLookUpEdit1View
        '
        Me.RepositoryItemGridLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.RepositoryItemGridLookUpEdit1View.Name = "RepositoryItemGridLookUpEdit1View"
        Me.RepositoryItemGridLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.RepositoryItemGridLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'BarToggleSort
        '
        Me.BarToggleSort.Caption = "Toggle Time Sorting"
        Me.BarToggleSort.Id = 17
        Me.BarToggleSort.ImageOptions.Image = My.Resources.Resources.Touch_Mode
        Me.BarToggleSort.Name = "BarToggleSort"
        '
        'RepositoryItemToggleSwitch1
        '
        Me.RepositoryItemToggleSwitch1.AutoHeight = False
        Me.RepositoryItemToggleSwitch1.Name = "RepositoryItemToggleSwitch1"
        Me.RepositoryItemToggleSwitch1.OffText = "Off"
        Me.RepositoryItemToggleSwitch1.OnText = "On"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.WatchGroupDataBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 2)
        Me.GridControl1.MainView = Me.gvGroupData
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rsBeforeAfter})
        Me.GridControl1.Size = New System.Drawing.Size(1336, 624)
        Me.GridControl1.TabIndex = 6
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroupData})
        '
        'WatchGroupDataBindingSource
        '
        Me.WatchGroupDataBindingSource.DataSource = GetType(LorbeZo.ReportObjects.WGD)
        '
        'gvGroupData
        '
        Me.gvGroupData.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSession, Me.colCashable})
        Me.gvGroupData.GridControl = Me.GridControl1
        Me.gvGroupData.Name = "gvGroupData"
        Me.gvGroupData.OptionsBehavior.Editable = False
        Me.gvGroupData.OptionsDetail.EnableMasterViewMode = False
        Me.gvGroupData.OptionsView.ShowDetailButtons = False
        Me.gvGroupData.OptionsView.ShowFooter = True
        '
        'colSession
        '
        Me.colSession.FieldName = "Session"
        Me.colSession.Name = "colSession"
        Me.colSession.Visible = True
        Me.colSession.VisibleIndex = 0
        '
        'colCashable
        '
        Me.colCashable.DisplayFormat.FormatString = "{0:N03}"
        Me.colCashable.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCashable.FieldName = "Cashable"
        Me.colCashable.Name = "colCashable"
        Me.colCashable.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Cashable", "{0:N03}")})
        Me.colCashable.Visible = True
        Me.colCashable.VisibleIndex = 1
        '
        'spGroupData
        '
        Me.spGroupData.Controls.Add(Me.GridControl1)
        Me.spGroupData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spGroupData.Location = New System.Drawing.Point(0, 114)
        Me.spGroupData.Name = "spGroupData"
        Me.spGroupData.Padding = New System.Windows.Forms.Padding(2)
        Me.spGroupData.Size = New System.Drawing.Size(1340, 628)
        Me.spGroupData.TabIndex = 11
        Me.spGroupData.Text = "SidePanel1"
        '
        'spMember
        '
        Me.spMember.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.spMember.Controls.Add(Me.gcMemberData)
        Me.spMember.Dock = System.Windows.Forms.DockStyle.Top
        Me.spMember.Location = New System.Drawing.Point(0, 40)
        Me.spMember.Name = "spMember"
        Me.spMember.Size = New System.Drawing.Size(1340, 74)
        Me.spMember.TabIndex = 12
        Me.spMember.Text = "spMember"
        '
        'gcMemberData
        '
        Me.gcMemberData.DataSource = Me.MemberDataDirectBindingSource
        Me.gcMemberData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMemberData.Location = New System.Drawing.Point(0, 0)
        Me.gcMemberData.MainView = Me.gvMemberData
        Me.gcMemberData.Name = "gcMemberData"
        Me.gcMemberData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMemoExEdit1})
        Me.gcMemberData.Size = New System.Drawing.Size(1340, 73)
        Me.gcMemberData.TabIndex = 7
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
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "MemberName"
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.OptionsColumn.AllowEdit = False
        Me.colMemberName.OptionsColumn.ReadOnly = True
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 1
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.OptionsColumn.AllowEdit = False
        Me.colMemberId.OptionsColumn.ReadOnly = True
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 2
        '
        'colNotTypeString
        '
        Me.colNotTypeString.Caption = "Notification"
        Me.colNotTypeString.FieldName = "NotTypeString"
        Me.colNotTypeString.Name = "colNotTypeString"
        Me.colNotTypeString.Visible = True
        Me.colNotTypeString.VisibleIndex = 3
        '
        'RepositoryItemMemoExEdit1
        '
        Me.RepositoryItemMemoExEdit1.AutoHeight = False
        Me.RepositoryItemMemoExEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemMemoExEdit1.Name = "RepositoryItemMemoExEdit1"
        '
        'frmAlertmachineHistoryTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1340, 742)
        Me.Controls.Add(Me.spGroupData)
        Me.Controls.Add(Me.spMember)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAlertmachineHistoryTest"
        Me.Text = "History Data"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemGridLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WatchGroupDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroupData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spGroupData.ResumeLayout(False)
        Me.spMember.ResumeLayout(False)
        CType(Me.gcMemberData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemberDataDirectBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMemberData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barStartdates As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarPeriod As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barShowAlerts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barIsSending As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroupData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents rsBeforeAfter As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents spMinutesBeforeAfter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rssbeforeafter As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents barshowbeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BaMinutesBeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemRatingControl1 As DevExpress.XtraEditors.Repository.RepositoryItemRatingControl
    Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents Barshowall As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barprintReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents WatchGroupDataBindingSource As BindingSource
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemGridLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents RepositoryItemGridLookUpEdit1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents spGroupData As DevExpress.XtraEditors.SidePanel
    Friend WithEvents spMember As DevExpress.XtraEditors.SidePanel
    Friend WithEvents gcMemberData As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMemberData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemMemoExEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents MemberDataDirectBindingSource As BindingSource
    Friend WithEvents colCardTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNotTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarToggleSort As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewDebug As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSaveamlReportLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colSession As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarResetLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colCashable As DevExpress.XtraGrid.Columns.GridColumn
End Class
