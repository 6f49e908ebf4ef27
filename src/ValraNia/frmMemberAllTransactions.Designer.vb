<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberAllTransactions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMemberAllTransactions))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barStart = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.barViewMemberData = New DevExpress.XtraBars.BarButtonItem()
        Me.BarPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barSavelayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartdate = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDeletelayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartDate1 = New DevExpress.XtraBars.BarSubItem()
        Me.barPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.DateFinder1 = New CRD.DateFinder()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.WGDDirectBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDailyStartTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCash_InDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colElectronicFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWonDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGames_Played = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnoverDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFunds_OutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAverageBet = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashableDec = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WGDDirectBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.BarPause, Me.barStartdate, Me.BarDeletelayout, Me.barStartDate1, Me.barPeriod1, Me.barViewMemberData, Me.barStart, Me.BarSubItem1, Me.BarPrint, Me.barSavelayout, Me.barDelLayout})
        Me.BarManager1.MaxItemId = 14
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStart), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewMemberData, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarPrint, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSavelayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.barDelLayout), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'barDelLayout
        '
        Me.barDelLayout.Caption = "DeleteLayout"
        Me.barDelLayout.Id = 13
        Me.barDelLayout.Name = "barDelLayout"
        '
        'barExit
        '
        Me.barExit.Caption = "Exit"
        Me.barExit.Id = 0
        Me.barExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barExit.Name = "barExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1270, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 686)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1270, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 646)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1270, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 646)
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
        'BarDeletelayout
        '
        Me.BarDeletelayout.Caption = "BarButtonItem1"
        Me.BarDeletelayout.Id = 4
        Me.BarDeletelayout.Name = "BarDeletelayout"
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
        'DateFinder1
        '
        Me.DateFinder1.BackColor = System.Drawing.Color.Transparent
        Me.DateFinder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateFinder1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateFinder1.Location = New System.Drawing.Point(0, 40)
        Me.DateFinder1.Name = "DateFinder1"
        Me.DateFinder1.PeriodHolder = Nothing
        Me.DateFinder1.Size = New System.Drawing.Size(229, 646)
        Me.DateFinder1.TabIndex = 5
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.WGDDirectBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(229, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1041, 646)
        Me.GridControl1.TabIndex = 10
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'WGDDirectBindingSource
        '
        Me.WGDDirectBindingSource.DataSource = GetType(LorbeZo.ReportObjects.MemberSessions.WGDMS)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colMachineID, Me.colGMID, Me.colDailyStartTime, Me.colMemberSession_ID, Me.colUpdateTime, Me.colCash_InDec, Me.colElectronicFundsInDec, Me.colTicketedFundsInDec, Me.colGameAndSAPWonDec, Me.colGames_Played, Me.colTurnoverDec, Me.colFunds_OutDec, Me.colTicketsOutDec, Me.colAverageBet, Me.colCashableDec})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupCount = 2
        Me.GridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ElectronicFundsInDec", Me.colElectronicFundsInDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketedFundsInDec", Me.colTicketedFundsInDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GameAndSAPWonDec", Me.colGameAndSAPWonDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TurnoverDec", Me.colTurnoverDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Games_Played", Me.colGames_Played, "{0:0.##}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Funds_OutDec", Me.colFunds_OutDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketsOutDec", Me.colTicketsOutDec, "{0:N02}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, "AverageBet", Me.colAverageBet, "{0:N03}")})
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colDailyStartTime, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colMemberSession_ID, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        Me.colSiteName.Width = 70
        '
        'colMachineID
        '
        Me.colMachineID.FieldName = "MachineID"
        Me.colMachineID.Name = "colMachineID"
        Me.colMachineID.Visible = True
        Me.colMachineID.VisibleIndex = 1
        Me.colMachineID.Width = 70
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 2
        Me.colGMID.Width = 70
        '
        'colDailyStartTime
        '
        Me.colDailyStartTime.Caption = "Daily"
        Me.colDailyStartTime.DisplayFormat.FormatString = "dddd dd/MM/yyyy hh:mm:ss tt"
        Me.colDailyStartTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colDailyStartTime.FieldName = "DailyStartTime"
        Me.colDailyStartTime.Name = "colDailyStartTime"
        Me.colDailyStartTime.Visible = True
        Me.colDailyStartTime.VisibleIndex = 3
        '
        'colMemberSession_ID
        '
        Me.colMemberSession_ID.Caption = "Member Session"
        Me.colMemberSession_ID.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID.Name = "colMemberSession_ID"
        Me.colMemberSession_ID.Visible = True
        Me.colMemberSession_ID.VisibleIndex = 3
        '
        'colUpdateTime
        '
        Me.colUpdateTime.DisplayFormat.FormatString = "hh:mm:ss tt"
        Me.colUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTime.FieldName = "UpdateTime"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.Visible = True
        Me.colUpdateTime.VisibleIndex = 3
        Me.colUpdateTime.Width = 70
        '
        'colCash_InDec
        '
        Me.colCash_InDec.Caption = "Cash In"
        Me.colCash_InDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colCash_InDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCash_InDec.FieldName = "Cash_InDec"
        Me.colCash_InDec.Name = "colCash_InDec"
        Me.colCash_InDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Cash_InDec", "{0:N02}")})
        Me.colCash_InDec.Visible = True
        Me.colCash_InDec.VisibleIndex = 4
        Me.colCash_InDec.Width = 70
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
        Me.colElectronicFundsInDec.Width = 101
        '
        'colTicketedFundsInDec
        '
        Me.colTicketedFundsInDec.Caption = "Ticketed Funds In"
        Me.colTicketedFundsInDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTicketedFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketedFundsInDec.FieldName = "TicketedFundsInDec"
        Me.colTicketedFundsInDec.Name = "colTicketedFundsInDec"
        Me.colTicketedFundsInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketedFundsInDec", "{0:N02}")})
        Me.colTicketedFundsInDec.Visible = True
        Me.colTicketedFundsInDec.VisibleIndex = 6
        Me.colTicketedFundsInDec.Width = 120
        '
        'colGameAndSAPWonDec
        '
        Me.colGameAndSAPWonDec.Caption = "GameAndSAPWon"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGameAndSAPWonDec.FieldName = "GameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Name = "colGameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GameAndSAPWonDec", "{0:N02}")})
        Me.colGameAndSAPWonDec.Visible = True
        Me.colGameAndSAPWonDec.VisibleIndex = 7
        Me.colGameAndSAPWonDec.Width = 85
        '
        'colGames_Played
        '
        Me.colGames_Played.Caption = "Games Played"
        Me.colGames_Played.FieldName = "Games_Played"
        Me.colGames_Played.Name = "colGames_Played"
        Me.colGames_Played.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Games_Played", "{0:0.##}")})
        Me.colGames_Played.Visible = True
        Me.colGames_Played.VisibleIndex = 8
        Me.colGames_Played.Width = 51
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
        Me.colTurnoverDec.VisibleIndex = 9
        Me.colTurnoverDec.Width = 51
        '
        'colFunds_OutDec
        '
        Me.colFunds_OutDec.Caption = "Funds Out"
        Me.colFunds_OutDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colFunds_OutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colFunds_OutDec.FieldName = "Funds_OutDec"
        Me.colFunds_OutDec.Name = "colFunds_OutDec"
        Me.colFunds_OutDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Funds_OutDec", "{0:N02}")})
        Me.colFunds_OutDec.Visible = True
        Me.colFunds_OutDec.VisibleIndex = 10
        Me.colFunds_OutDec.Width = 51
        '
        'colTicketsOutDec
        '
        Me.colTicketsOutDec.Caption = "Tickets Out to EGM"
        Me.colTicketsOutDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTicketsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketsOutDec.FieldName = "TicketsOutDec"
        Me.colTicketsOutDec.Name = "colTicketsOutDec"
        Me.colTicketsOutDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketsOutDec", "{0:N02}")})
        Me.colTicketsOutDec.Visible = True
        Me.colTicketsOutDec.VisibleIndex = 11
        Me.colTicketsOutDec.Width = 79
        '
        'colAverageBet
        '
        Me.colAverageBet.DisplayFormat.FormatString = "{0:N03}"
        Me.colAverageBet.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colAverageBet.FieldName = "AverageBet"
        Me.colAverageBet.Name = "colAverageBet"
        Me.colAverageBet.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, "AverageBet", "{0:N03}")})
        Me.colAverageBet.Visible = True
        Me.colAverageBet.VisibleIndex = 12
        '
        'colCashableDec
        '
        Me.colCashableDec.Caption = "Cashable"
        Me.colCashableDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colCashableDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCashableDec.FieldName = "CashableDec"
        Me.colCashableDec.Name = "colCashableDec"
        Me.colCashableDec.Visible = True
        Me.colCashableDec.VisibleIndex = 13
        Me.colCashableDec.Width = 67
        '
        'frmMemberAllTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1270, 686)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.DateFinder1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMemberAllTransactions"
        Me.Text = "All Transactions for Member"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WGDDirectBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barStart As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barViewMemberData As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSavelayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStartdate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDeletelayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStartDate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents DateFinder1 As CRD.DateFinder
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents WGDDirectBindingSource As BindingSource
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDailyStartTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colElectronicFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWonDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGames_Played As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFunds_OutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashableDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCash_InDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAverageBet As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barDelLayout As DevExpress.XtraBars.BarButtonItem
End Class
