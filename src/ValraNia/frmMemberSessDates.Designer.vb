<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberSessDates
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMemberSessDates))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barStart = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.barViewMemberData = New DevExpress.XtraBars.BarButtonItem()
        Me.BarPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barSavelayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewsessiondata = New DevExpress.XtraBars.BarButtonItem()
        Me.barDeletelayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barLayout = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barLayoutChosen = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartdate = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartDate1 = New DevExpress.XtraBars.BarSubItem()
        Me.barPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.DateFinder1 = New CRD.DateFinder()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.TempMemSessDirectBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardTimeStart = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardTimeFinish = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colElectronicFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsinDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGamesandSAPWonDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnoverDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGames_Played = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTimeAtMachineString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNetFundsDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardStartDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAverageBet = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFundsOutNotToEGMDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempMemSessDirectBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.BarPause, Me.barStartdate, Me.BarButtonItem1, Me.barStartDate1, Me.barPeriod1, Me.barViewMemberData, Me.barStart, Me.BarSubItem1, Me.BarPrint, Me.barSavelayout, Me.barViewsessiondata, Me.barDeletelayout, Me.BarButtonItem2, Me.BarStaticItem1, Me.barLayout, Me.BarButtonItem3, Me.BarButtonItem4, Me.barLayoutChosen})
        Me.BarManager1.MaxItemId = 21
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStart), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewMemberData, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarPrint, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSavelayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewsessiondata, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.barDeletelayout), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barStart
        '
        Me.barStart.Caption = "Today"
        Me.barStart.Id = 8
        Me.barStart.Name = "barStart"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "One Month"
        Me.BarSubItem1.Id = 10
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'barViewMemberData
        '
        Me.barViewMemberData.Caption = "Update Grid"
        Me.barViewMemberData.Id = 7
        Me.barViewMemberData.ImageOptions.Image = My.Resources.Resources._32_Users
        Me.barViewMemberData.Name = "barViewMemberData"
        '
        'BarPrint
        '
        Me.BarPrint.Caption = "Print"
        Me.BarPrint.Id = 11
        Me.BarPrint.ImageOptions.Image = My.Resources.Resources._32_Print
        Me.BarPrint.Name = "BarPrint"
        '
        'barSavelayout
        '
        Me.barSavelayout.Caption = "Save Layout"
        Me.barSavelayout.Id = 12
        Me.barSavelayout.ImageOptions.Image = My.Resources.Resources.Auto_Correct_Options
        Me.barSavelayout.Name = "barSavelayout"
        '
        'barViewsessiondata
        '
        Me.barViewsessiondata.Caption = "View Session Data"
        Me.barViewsessiondata.Id = 13
        Me.barViewsessiondata.ImageOptions.Image = My.Resources.Resources._32_Document_Purple
        Me.barViewsessiondata.Name = "barViewsessiondata"
        '
        'barDeletelayout
        '
        Me.barDeletelayout.Caption = "Delete Layout"
        Me.barDeletelayout.Id = 14
        Me.barDeletelayout.Name = "barDeletelayout"
        '
        'barLayout
        '
        Me.barLayout.Caption = "Layouts"
        Me.barLayout.Id = 17
        Me.barLayout.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem4)})
        Me.barLayout.Name = "barLayout"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "layout1"
        Me.BarButtonItem3.Id = 18
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Layout2"
        Me.BarButtonItem4.Id = 19
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'barExit
        '
        Me.barExit.Caption = "Exit"
        Me.barExit.Id = 0
        Me.barExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barExit.Name = "barExit"
        '
        'barLayoutChosen
        '
        Me.barLayoutChosen.Caption = "Layout Chosen"
        Me.barLayoutChosen.Id = 20
        Me.barLayoutChosen.Name = "barLayoutChosen"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1477, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 654)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1477, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 614)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1477, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 614)
        '
        'BarPause
        '
        Me.BarPause.Caption = "Pause"
        Me.BarPause.Id = 1
        Me.BarPause.ImageOptions.Image = My.Resources.Resources._32_Flag_Purple
        Me.BarPause.Name = "BarPause"
        '
        'barStartdate
        '
        Me.barStartdate.Caption = "StartDate"
        Me.barStartdate.Id = 2
        Me.barStartdate.Name = "barStartdate"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 4
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'barStartDate1
        '
        Me.barStartDate1.Caption = "Start Date"
        Me.barStartDate1.Id = 5
        Me.barStartDate1.Name = "barStartDate1"
        '
        'barPeriod1
        '
        Me.barPeriod1.Caption = "Period"
        Me.barPeriod1.Id = 6
        Me.barPeriod1.Name = "barPeriod1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "LayoutList"
        Me.BarButtonItem2.Id = 15
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "BarStaticItem1"
        Me.BarStaticItem1.Id = 16
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'DateFinder1
        '
        Me.DateFinder1.BackColor = System.Drawing.Color.Transparent
        Me.DateFinder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateFinder1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateFinder1.Location = New System.Drawing.Point(0, 0)
        Me.DateFinder1.Name = "DateFinder1"
        Me.DateFinder1.PeriodHolder = Nothing
        Me.DateFinder1.Size = New System.Drawing.Size(229, 614)
        Me.DateFinder1.TabIndex = 4
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.TempMemSessDirectBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(230, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1247, 614)
        Me.GridControl1.TabIndex = 9
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'TempMemSessDirectBindingSource
        '
        Me.TempMemSessDirectBindingSource.DataSource = GetType(LorbeZo.DebugViews.PresMemberSession)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colMachineId, Me.colGMID, Me.colCardTimeStart, Me.colCardTimeFinish, Me.colCashInDec, Me.colElectronicFundsInDec, Me.colTicketFundsinDec, Me.colTotalFundsInDec, Me.colTotalFundsOutDec, Me.colTicketFundsOutDec, Me.colGamesandSAPWonDec, Me.colTurnoverDec, Me.colGames_Played, Me.colTimeAtMachineString, Me.colNetFundsDec, Me.colCardStartDate, Me.colAverageBet, Me.colMemberSession_ID, Me.colFundsOutNotToEGMDec})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupCount = 1
        Me.GridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalFundsInDec", Me.colTotalFundsInDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalFundsOutDec", Me.colTotalFundsOutDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TurnoverDec", Me.colTurnoverDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketFundsOutDec", Me.colTicketFundsOutDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesPlayed", Me.colGames_Played, ""), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "NetFundsDec", Me.colNetFundsDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesandSAPWonDec", Me.colGamesandSAPWonDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, "TimeAtMachineString", Me.colTimeAtMachineString, ""), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, "AverageBet", Me.colAverageBet, "{0:N03}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CashInDec", Me.colCashInDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ElectronicFundsInDec", Me.colElectronicFundsInDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "FundsOutNotToEGMDec", Me.colFundsOutNotToEGMDec, "{0:N02}")})
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsDetail.AllowZoomDetail = False
        Me.GridView1.OptionsDetail.EnableMasterViewMode = False
        Me.GridView1.OptionsDetail.ShowDetailTabs = False
        Me.GridView1.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colCardStartDate, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colMachineId
        '
        Me.colMachineId.FieldName = "MachineId"
        Me.colMachineId.Name = "colMachineId"
        Me.colMachineId.Visible = True
        Me.colMachineId.VisibleIndex = 0
        Me.colMachineId.Width = 62
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 1
        Me.colGMID.Width = 77
        '
        'colCardTimeStart
        '
        Me.colCardTimeStart.DisplayFormat.FormatString = "hh:mm:ss tt"
        Me.colCardTimeStart.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardTimeStart.FieldName = "CardTimeStart"
        Me.colCardTimeStart.Name = "colCardTimeStart"
        Me.colCardTimeStart.Visible = True
        Me.colCardTimeStart.VisibleIndex = 2
        Me.colCardTimeStart.Width = 99
        '
        'colCardTimeFinish
        '
        Me.colCardTimeFinish.DisplayFormat.FormatString = "hh:mm:ss tt"
        Me.colCardTimeFinish.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardTimeFinish.FieldName = "CardTimeFinish"
        Me.colCardTimeFinish.Name = "colCardTimeFinish"
        Me.colCardTimeFinish.Visible = True
        Me.colCardTimeFinish.VisibleIndex = 3
        Me.colCardTimeFinish.Width = 93
        '
        'colCashInDec
        '
        Me.colCashInDec.Caption = "Cash In"
        Me.colCashInDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colCashInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCashInDec.FieldName = "CashInDec"
        Me.colCashInDec.Name = "colCashInDec"
        Me.colCashInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CashInDec", "{0:N02}")})
        Me.colCashInDec.Visible = True
        Me.colCashInDec.VisibleIndex = 4
        Me.colCashInDec.Width = 64
        '
        'colElectronicFundsInDec
        '
        Me.colElectronicFundsInDec.Caption = "Electronic Funds In"
        Me.colElectronicFundsInDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colElectronicFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colElectronicFundsInDec.FieldName = "ElectronicFundsInDec"
        Me.colElectronicFundsInDec.Name = "colElectronicFundsInDec"
        Me.colElectronicFundsInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ElectronicFundsInDec", "{0:N02}")})
        Me.colElectronicFundsInDec.Visible = True
        Me.colElectronicFundsInDec.VisibleIndex = 5
        Me.colElectronicFundsInDec.Width = 107
        '
        'colTicketFundsinDec
        '
        Me.colTicketFundsinDec.Caption = "Ticketed Funds In"
        Me.colTicketFundsinDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTicketFundsinDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsinDec.FieldName = "TicketFundsinDec"
        Me.colTicketFundsinDec.Name = "colTicketFundsinDec"
        Me.colTicketFundsinDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketFundsinDec", "{0:N02}")})
        Me.colTicketFundsinDec.Visible = True
        Me.colTicketFundsinDec.VisibleIndex = 6
        Me.colTicketFundsinDec.Width = 60
        '
        'colTotalFundsInDec
        '
        Me.colTotalFundsInDec.Caption = "Total Funds In"
        Me.colTotalFundsInDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTotalFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsInDec.FieldName = "TotalFundsInDec"
        Me.colTotalFundsInDec.Name = "colTotalFundsInDec"
        Me.colTotalFundsInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum)})
        Me.colTotalFundsInDec.Width = 79
        '
        'colTotalFundsOutDec
        '
        Me.colTotalFundsOutDec.Caption = "Total Funds Out"
        Me.colTotalFundsOutDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTotalFundsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsOutDec.FieldName = "TotalFundsOutDec"
        Me.colTotalFundsOutDec.Name = "colTotalFundsOutDec"
        Me.colTotalFundsOutDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalFundsOutDec", "{0:N02}")})
        Me.colTotalFundsOutDec.Visible = True
        Me.colTotalFundsOutDec.VisibleIndex = 7
        Me.colTotalFundsOutDec.Width = 64
        '
        'colTicketFundsOutDec
        '
        Me.colTicketFundsOutDec.Caption = "Tickets Out to EGM"
        Me.colTicketFundsOutDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTicketFundsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsOutDec.FieldName = "TicketFundsOutDec"
        Me.colTicketFundsOutDec.Name = "colTicketFundsOutDec"
        Me.colTicketFundsOutDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketFundsOutDec", "{0:N02}")})
        Me.colTicketFundsOutDec.Visible = True
        Me.colTicketFundsOutDec.VisibleIndex = 8
        Me.colTicketFundsOutDec.Width = 64
        '
        'colGamesandSAPWonDec
        '
        Me.colGamesandSAPWonDec.Caption = "GamesandSAPWon"
        Me.colGamesandSAPWonDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colGamesandSAPWonDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGamesandSAPWonDec.FieldName = "GamesandSAPWonDec"
        Me.colGamesandSAPWonDec.Name = "colGamesandSAPWonDec"
        Me.colGamesandSAPWonDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesandSAPWonDec", "{0:N02}")})
        Me.colGamesandSAPWonDec.Visible = True
        Me.colGamesandSAPWonDec.VisibleIndex = 9
        Me.colGamesandSAPWonDec.Width = 64
        '
        'colTurnoverDec
        '
        Me.colTurnoverDec.Caption = "Turnover"
        Me.colTurnoverDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTurnoverDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnoverDec.FieldName = "TurnoverDec"
        Me.colTurnoverDec.Name = "colTurnoverDec"
        Me.colTurnoverDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TurnoverDec", "{0:N02}")})
        Me.colTurnoverDec.Visible = True
        Me.colTurnoverDec.VisibleIndex = 10
        Me.colTurnoverDec.Width = 41
        '
        'colGames_Played
        '
        Me.colGames_Played.Caption = "Games Played"
        Me.colGames_Played.DisplayFormat.FormatString = "{0:N00}"
        Me.colGames_Played.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGames_Played.FieldName = "GamesPlayed"
        Me.colGames_Played.Name = "colGames_Played"
        Me.colGames_Played.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesPlayed", "{0:N00}")})
        Me.colGames_Played.Visible = True
        Me.colGames_Played.VisibleIndex = 11
        Me.colGames_Played.Width = 62
        '
        'colTimeAtMachineString
        '
        Me.colTimeAtMachineString.AppearanceCell.Options.UseTextOptions = True
        Me.colTimeAtMachineString.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colTimeAtMachineString.Caption = "Time At Machine"
        Me.colTimeAtMachineString.FieldName = "TimeAtMachineString"
        Me.colTimeAtMachineString.Name = "colTimeAtMachineString"
        Me.colTimeAtMachineString.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom)})
        Me.colTimeAtMachineString.Visible = True
        Me.colTimeAtMachineString.VisibleIndex = 12
        '
        'colNetFundsDec
        '
        Me.colNetFundsDec.Caption = "Net Funds "
        Me.colNetFundsDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colNetFundsDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colNetFundsDec.FieldName = "NetFundsDec"
        Me.colNetFundsDec.Name = "colNetFundsDec"
        Me.colNetFundsDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "NetFundsDec", "{0:N02}")})
        Me.colNetFundsDec.Visible = True
        Me.colNetFundsDec.VisibleIndex = 13
        Me.colNetFundsDec.Width = 79
        '
        'colCardStartDate
        '
        Me.colCardStartDate.Caption = "Daily Start Time"
        Me.colCardStartDate.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colCardStartDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardStartDate.FieldName = "CardStartDate"
        Me.colCardStartDate.Name = "colCardStartDate"
        Me.colCardStartDate.Visible = True
        Me.colCardStartDate.VisibleIndex = 13
        '
        'colAverageBet
        '
        Me.colAverageBet.DisplayFormat.FormatString = "{0:N03}"
        Me.colAverageBet.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colAverageBet.FieldName = "AverageBet"
        Me.colAverageBet.Name = "colAverageBet"
        Me.colAverageBet.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, "AverageBet", "{0:N03}")})
        Me.colAverageBet.Visible = True
        Me.colAverageBet.VisibleIndex = 15
        Me.colAverageBet.Width = 92
        '
        'colMemberSession_ID
        '
        Me.colMemberSession_ID.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID.Name = "colMemberSession_ID"
        Me.colMemberSession_ID.Visible = True
        Me.colMemberSession_ID.VisibleIndex = 14
        Me.colMemberSession_ID.Width = 60
        '
        'colFundsOutNotToEGMDec
        '
        Me.colFundsOutNotToEGMDec.Caption = "Funds Out Not to EGM"
        Me.colFundsOutNotToEGMDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colFundsOutNotToEGMDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colFundsOutNotToEGMDec.FieldName = "FundsOutNotToEGMDec"
        Me.colFundsOutNotToEGMDec.Name = "colFundsOutNotToEGMDec"
        Me.colFundsOutNotToEGMDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "FundsOutNotToEGMDec", "{0:N02}")})
        Me.colFundsOutNotToEGMDec.Visible = True
        Me.colFundsOutNotToEGMDec.VisibleIndex = 16
        Me.colFundsOutNotToEGMDec.Width = 82
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.DateFinder1)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidePanel1.Location = New System.Drawing.Point(0, 40)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(230, 614)
        Me.SidePanel1.TabIndex = 10
        Me.SidePanel1.Text = "SidePanel1"
        '
        'frmMemberSessDates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1477, 654)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMemberSessDates"
        Me.Text = "frmMemberSeesDatesvb"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempMemSessDirectBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barViewMemberData As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStartdate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStartDate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents DateFinder1 As CRD.DateFinder
    Friend WithEvents barStart As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents TempMemSessDirectBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colCardTimeStart As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardTimeFinish As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTimeAtMachineString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGamesandSAPWonDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGames_Played As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNetFundsDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardStartDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSavelayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewsessiondata As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMemberSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAverageBet As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barDeletelayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colFundsOutNotToEGMDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colElectronicFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsinDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barLayout As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barLayoutChosen As DevExpress.XtraBars.BarStaticItem
End Class
