Namespace MachinesHistory.Cash2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Class frmCashTrack2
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
    Me.WatchGroupDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
    Me.Bar1 = New DevExpress.XtraBars.Bar()
    Me.BarToggleHideGroupSummaries = New DevExpress.XtraBars.BarButtonItem()
    Me.BarPrint = New DevExpress.XtraBars.BarButtonItem()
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
    Me.barprintReport = New DevExpress.XtraBars.BarButtonItem()
    Me.barStartdate1 = New DevExpress.XtraBars.BarSubItem()
    Me.BarPeriod1 = New DevExpress.XtraBars.BarSubItem()
    Me.BarUpdateview = New DevExpress.XtraBars.BarButtonItem()
    Me.barShowall = New DevExpress.XtraBars.BarToggleSwitchItem()
    Me.BarBackToTop = New DevExpress.XtraBars.BarButtonItem()
    Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
    Me.MemberDataDirectBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.gcGroupData = New DevExpress.XtraGrid.GridControl()
    Me.gvGroupData = New DevExpress.XtraGrid.Views.Grid.GridView()
    Me.rsBeforeAfter = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
    Me.barToggleSorting = New DevExpress.XtraBars.BarButtonItem()
    Me.BarToggleTimeSort = New DevExpress.XtraBars.BarButtonItem()
    CType(Me.WatchGroupDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.MemberDataDirectBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gcGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gvGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'WatchGroupDataBindingSource
    '
    Me.WatchGroupDataBindingSource.DataSource = GetType(LorbeZo.ReportObjects.WGD)
    '
    'BarManager1
    '
    Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
    Me.BarManager1.DockControls.Add(Me.barDockControlTop)
    Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
    Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
    Me.BarManager1.DockControls.Add(Me.barDockControlRight)
    Me.BarManager1.Form = Me
    Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barShowAlerts, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest, Me.BarButtonItem1, Me.BarPeriod, Me.barStartdates, Me.BarButtonItem2, Me.BarButtonItem3, Me.spMinutesBeforeAfter, Me.BarEditItem1, Me.BaMinutesBeforeafter, Me.barshowbeforeafter, Me.barprintReport, Me.barStartdate1, Me.BarPeriod1, Me.BarUpdateview, Me.BarToggleHideGroupSummaries, Me.barShowall, Me.BarBackToTop, Me.BarPrint, Me.BarToggleTimeSort})
    Me.BarManager1.MaxItemId = 24
    Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rssbeforeafter, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit2, Me.RepositoryItemToggleSwitch1})
    '
    'Bar1
    '
    Me.Bar1.BarName = "Tools"
    Me.Bar1.DockCol = 0
    Me.Bar1.DockRow = 0
    Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
    Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarToggleHideGroupSummaries, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarPrint, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarToggleTimeSort, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
    Me.Bar1.Text = "Tools"
    '
    'BarToggleHideGroupSummaries
    '
    Me.BarToggleHideGroupSummaries.Caption = "Hide Group Sum"
    Me.BarToggleHideGroupSummaries.Id = 19
    Me.BarToggleHideGroupSummaries.ImageOptions.Image = My.Resources.Resources.Brightness
    Me.BarToggleHideGroupSummaries.Name = "BarToggleHideGroupSummaries"
    '
    'BarPrint
    '
    Me.BarPrint.Caption = "Print Report"
    Me.BarPrint.Id = 22
    Me.BarPrint.ImageOptions.Image = My.Resources.Resources._32_Print
    Me.BarPrint.Name = "BarPrint"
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
    Me.barDockControlTop.Size = New System.Drawing.Size(1156, 47)
    '
    'barDockControlBottom
    '
    Me.barDockControlBottom.CausesValidation = False
    Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.barDockControlBottom.Location = New System.Drawing.Point(0, 604)
    Me.barDockControlBottom.Manager = Me.BarManager1
    Me.barDockControlBottom.Size = New System.Drawing.Size(1156, 0)
    '
    'barDockControlLeft
    '
    Me.barDockControlLeft.CausesValidation = False
    Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.barDockControlLeft.Location = New System.Drawing.Point(0, 47)
    Me.barDockControlLeft.Manager = Me.BarManager1
    Me.barDockControlLeft.Size = New System.Drawing.Size(0, 557)
    '
    'barDockControlRight
    '
    Me.barDockControlRight.CausesValidation = False
    Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
    Me.barDockControlRight.Location = New System.Drawing.Point(1156, 47)
    Me.barDockControlRight.Manager = Me.BarManager1
    Me.barDockControlRight.Size = New System.Drawing.Size(0, 557)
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
    'barShowall
    '
    Me.barShowall.Caption = "Show Before and After"
    Me.barShowall.Id = 20
    Me.barShowall.Name = "barShowall"
    '
    'BarBackToTop
    '
    Me.BarBackToTop.Caption = "Back To Top"
    Me.BarBackToTop.Id = 21
    Me.BarBackToTop.ImageOptions.Image = My.Resources.Resources.Rotate
    Me.BarBackToTop.Name = "BarBackToTop"
    '
    'RepositoryItemToggleSwitch1
    '
    Me.RepositoryItemToggleSwitch1.AutoHeight = False
    Me.RepositoryItemToggleSwitch1.Name = "RepositoryItemToggleSwitch1"
    Me.RepositoryItemToggleSwitch1.OffText = "Off"
    Me.RepositoryItemToggleSwitch1.OnText = "On"
    '
    'MemberDataDirectBindingSource
    '
    Me.MemberDataDirectBindingSource.DataSource = GetType(DAL.OBJ.MemberDataDirect)
    '
    'gcGroupData
    '
    Me.gcGroupData.DataSource = Me.WatchGroupDataBindingSource
    Me.gcGroupData.Dock = System.Windows.Forms.DockStyle.Fill
    Me.gcGroupData.Location = New System.Drawing.Point(0, 47)
    Me.gcGroupData.MainView = Me.gvGroupData
    Me.gcGroupData.Name = "gcGroupData"
    Me.gcGroupData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rsBeforeAfter})
    Me.gcGroupData.Size = New System.Drawing.Size(1156, 557)
    Me.gcGroupData.TabIndex = 8
    Me.gcGroupData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroupData})
    '
    'gvGroupData
    '
    Me.gvGroupData.GridControl = Me.gcGroupData
    Me.gvGroupData.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.None, "", Nothing, "")})
    Me.gvGroupData.Name = "gvGroupData"
    Me.gvGroupData.OptionsCustomization.AllowGroup = False
    Me.gvGroupData.OptionsView.ShowFooter = True
    Me.gvGroupData.OptionsView.ShowGroupPanel = False
    '
    'rsBeforeAfter
    '
    Me.rsBeforeAfter.AutoHeight = False
    Me.rsBeforeAfter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.rsBeforeAfter.Name = "rsBeforeAfter"
    '
    'barToggleSorting
    '
    Me.barToggleSorting.Caption = "Toggle Sorting"
    Me.barToggleSorting.Id = 23
    Me.barToggleSorting.ImageOptions.Image = My.Resources.Resources.Touch_Mode
    Me.barToggleSorting.ImageOptions.LargeImage = My.Resources.Resources.Touch_Mode
    Me.barToggleSorting.Name = "barToggleSorting"
    '
    'BarToggleTimeSort
    '
    Me.BarToggleTimeSort.Caption = "Toggle Time Sorting"
    Me.BarToggleTimeSort.Id = 23
    Me.BarToggleTimeSort.ImageOptions.Image = My.Resources.Resources.Touch_Mode
    Me.BarToggleTimeSort.Name = "BarToggleTimeSort"
    '
    'frmCashTrack2
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.ClientSize = New System.Drawing.Size(1156, 604)
    Me.Controls.Add(Me.gcGroupData)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Name = "frmCashTrack"
    Me.Text = "Cash Tracks"
    CType(Me.WatchGroupDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.MemberDataDirectBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gcGroupData, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gvGroupData, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents WatchGroupDataBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
  Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
  Friend WithEvents BarToggleHideGroupSummaries As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents barShowall As DevExpress.XtraBars.BarToggleSwitchItem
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
  Friend WithEvents barprintReport As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents barStartdate1 As DevExpress.XtraBars.BarSubItem
  Friend WithEvents BarPeriod1 As DevExpress.XtraBars.BarSubItem
  Friend WithEvents BarUpdateview As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
  Friend WithEvents MemberDataDirectBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents gcGroupData As DevExpress.XtraGrid.GridControl
  Friend WithEvents gvGroupData As DevExpress.XtraGrid.Views.Grid.GridView
  Friend WithEvents rsBeforeAfter As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
  Friend WithEvents BarPrint As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents BarToggleTimeSort As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents barToggleSorting As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
