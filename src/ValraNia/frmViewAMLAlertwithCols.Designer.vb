<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmViewAMLAlertwithCols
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
        components = New ComponentModel.Container()
        DateFinder1 = New CRD.DateFinder()
        BarManager1 = New DevExpress.XtraBars.BarManager(components)
        Bar1 = New DevExpress.XtraBars.Bar()
        barStartdates = New DevExpress.XtraBars.BarSubItem()
        BarPeriod = New DevExpress.XtraBars.BarSubItem()
        barShowAlerts = New DevExpress.XtraBars.BarButtonItem()
        BarviewHistory = New DevExpress.XtraBars.BarButtonItem()
        barReport = New DevExpress.XtraBars.BarButtonItem()
        BarTestAml = New DevExpress.XtraBars.BarButtonItem()
        BarSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        BarUpdateCols = New DevExpress.XtraBars.BarButtonItem()
        BarViewToday = New DevExpress.XtraBars.BarButtonItem()
        barOpenAny = New DevExpress.XtraBars.BarButtonItem()
        BarExit = New DevExpress.XtraBars.BarButtonItem()
        barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        barIsSending = New DevExpress.XtraBars.BarToggleSwitchItem()
        barTest = New DevExpress.XtraBars.BarButtonItem()
        BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        GridControl1 = New DevExpress.XtraGrid.GridControl()
        AlertDataBindingSource = New BindingSource(components)
        GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        colegmElectronicId = New DevExpress.XtraGrid.Columns.GridColumn()
        colVenueId = New DevExpress.XtraGrid.Columns.GridColumn()
        colMachineTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        colupdatedTime = New DevExpress.XtraGrid.Columns.GridColumn()
        colSeverityString = New DevExpress.XtraGrid.Columns.GridColumn()
        colIsMultiSession = New DevExpress.XtraGrid.Columns.GridColumn()
        colTotalRating = New DevExpress.XtraGrid.Columns.GridColumn()
        colFundsInAtAlert = New DevExpress.XtraGrid.Columns.GridColumn()
        colElectronicFundsInAtAlert = New DevExpress.XtraGrid.Columns.GridColumn()
        colTicketedFundsInAtAlert = New DevExpress.XtraGrid.Columns.GridColumn()
        colGamesandSAPWonAtAlert = New DevExpress.XtraGrid.Columns.GridColumn()
        colFundsOutAtAlert = New DevExpress.XtraGrid.Columns.GridColumn()
        colTurnoverAtAlert = New DevExpress.XtraGrid.Columns.GridColumn()
        colAveragBetAtAlert = New DevExpress.XtraGrid.Columns.GridColumn()
        RepositoryItemMemoExEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(components)
        colCashableDec = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(BarManager1, ComponentModel.ISupportInitialize).BeginInit()
        CType(GridControl1, ComponentModel.ISupportInitialize).BeginInit()
        CType(AlertDataBindingSource, ComponentModel.ISupportInitialize).BeginInit()
        CType(GridView1, ComponentModel.ISupportInitialize).BeginInit()
        CType(RepositoryItemMemoExEdit1, ComponentModel.ISupportInitialize).BeginInit()
        CType(BehaviorManager1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' DateFinder1
        ' 
        DateFinder1.BackColor = Color.Transparent
        DateFinder1.BorderStyle = BorderStyle.FixedSingle
        DateFinder1.Dock = DockStyle.Left
        DateFinder1.Location = New Point(0, 40)
        DateFinder1.Name = "DateFinder1"
        DateFinder1.PeriodHolder = Nothing
        DateFinder1.Size = New Size(214, 621)
        DateFinder1.TabIndex = 0
        ' 
        ' BarManager1
        ' 
        BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Bar1})
        BarManager1.DockControls.Add(barDockControlTop)
        BarManager1.DockControls.Add(barDockControlBottom)
        BarManager1.DockControls.Add(barDockControlLeft)
        BarManager1.DockControls.Add(barDockControlRight)
        BarManager1.Form = Me
        BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {barShowAlerts, BarExit, BarDisconnect, barIsSending, barTest, BarButtonItem1, BarPeriod, barStartdates, BarviewHistory, BarButtonItem2, barReport, BarTestAml, BarSaveLayout, BarUpdateCols, BarViewToday, barOpenAny})
        BarManager1.MaxItemId = 16
        ' 
        ' Bar1
        ' 
        Bar1.BarName = "Tools"
        Bar1.DockCol = 0
        Bar1.DockRow = 0
        Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(barStartdates), New DevExpress.XtraBars.LinkPersistInfo(BarPeriod), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, barShowAlerts, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, BarviewHistory, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, barReport, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, BarTestAml, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, BarSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, BarUpdateCols, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, BarViewToday, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, barOpenAny, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu)})
        Bar1.Text = "Tools"
        ' 
        ' barStartdates
        ' 
        barStartdates.Caption = "Start Dates"
        barStartdates.Id = 7
        barStartdates.Name = "barStartdates"
        ' 
        ' BarPeriod
        ' 
        BarPeriod.Caption = "Periods"
        BarPeriod.Id = 6
        BarPeriod.Name = "BarPeriod"
        ' 
        ' barShowAlerts
        ' 
        barShowAlerts.Caption = "Show Alerts"
        barShowAlerts.CausesValidation = True
        barShowAlerts.Id = 0
        barShowAlerts.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        barShowAlerts.Name = "barShowAlerts"
        ' 
        ' BarviewHistory
        ' 
        BarviewHistory.Caption = "Show History"
        BarviewHistory.Id = 8
        BarviewHistory.ImageOptions.Image = My.Resources.Resources.Layers
        BarviewHistory.Name = "BarviewHistory"
        ' 
        ' barReport
        ' 
        barReport.Caption = "Report"
        barReport.Id = 10
        barReport.ImageOptions.Image = My.Resources.Resources._32_Print
        barReport.Name = "barReport"
        ' 
        ' BarTestAml
        ' 
        BarTestAml.Caption = "Test AML Results"
        BarTestAml.Id = 11
        BarTestAml.ImageOptions.Image = My.Resources.Resources.Auction
        BarTestAml.ImageOptions.LargeImage = My.Resources.Resources.Auction
        BarTestAml.Name = "BarTestAml"
        ' 
        ' BarSaveLayout
        ' 
        BarSaveLayout.Caption = "Save Layout"
        BarSaveLayout.Id = 12
        BarSaveLayout.ImageOptions.Image = My.Resources.Resources._32_Save
        BarSaveLayout.Name = "BarSaveLayout"
        ' 
        ' BarUpdateCols
        ' 
        BarUpdateCols.Caption = "Update scheduled Report Columns"
        BarUpdateCols.Id = 13
        BarUpdateCols.ImageOptions.Image = My.Resources.Resources.Currency_Dollar
        BarUpdateCols.Name = "BarUpdateCols"
        ' 
        ' BarViewToday
        ' 
        BarViewToday.Caption = "View Todays Log"
        BarViewToday.Id = 14
        BarViewToday.ImageOptions.Image = My.Resources.Resources._32_Document_Search
        BarViewToday.Name = "BarViewToday"
        ' 
        ' barOpenAny
        ' 
        barOpenAny.Caption = "Open Any Log"
        barOpenAny.Id = 15
        barOpenAny.ImageOptions.Image = My.Resources.Resources.Header
        barOpenAny.Name = "barOpenAny"
        ' 
        ' BarExit
        ' 
        BarExit.Caption = "Exit"
        BarExit.Id = 1
        BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        BarExit.Name = "BarExit"
        ' 
        ' barDockControlTop
        ' 
        barDockControlTop.CausesValidation = False
        barDockControlTop.Dock = DockStyle.Top
        barDockControlTop.Location = New Point(0, 0)
        barDockControlTop.Manager = BarManager1
        barDockControlTop.Size = New Size(1395, 40)
        ' 
        ' barDockControlBottom
        ' 
        barDockControlBottom.CausesValidation = False
        barDockControlBottom.Dock = DockStyle.Bottom
        barDockControlBottom.Location = New Point(0, 661)
        barDockControlBottom.Manager = BarManager1
        barDockControlBottom.Size = New Size(1395, 0)
        ' 
        ' barDockControlLeft
        ' 
        barDockControlLeft.CausesValidation = False
        barDockControlLeft.Dock = DockStyle.Left
        barDockControlLeft.Location = New Point(0, 40)
        barDockControlLeft.Manager = BarManager1
        barDockControlLeft.Size = New Size(0, 621)
        ' 
        ' barDockControlRight
        ' 
        barDockControlRight.CausesValidation = False
        barDockControlRight.Dock = DockStyle.Right
        barDockControlRight.Location = New Point(1395, 40)
        barDockControlRight.Manager = BarManager1
        barDockControlRight.Size = New Size(0, 621)
        ' 
        ' BarDisconnect
        ' 
        BarDisconnect.Caption = "Disconnect"
        BarDisconnect.Id = 2
        BarDisconnect.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        BarDisconnect.Name = "BarDisconnect"
        ' 
        ' barIsSending
        ' 
        barIsSending.Caption = "Is Sending Reply"
        barIsSending.Id = 3
        barIsSending.Name = "barIsSending"
        ' 
        ' barTest
        ' 
        barTest.Caption = "Test"
        barTest.Id = 4
        barTest.ImageOptions.Image = My.Resources.Resources._32_Books
        barTest.Name = "barTest"
        ' 
        ' BarButtonItem1
        ' 
        BarButtonItem1.Caption = "BarTestFile"
        BarButtonItem1.Id = 5
        BarButtonItem1.Name = "BarButtonItem1"
        ' 
        ' BarButtonItem2
        ' 
        BarButtonItem2.Caption = "View report"
        BarButtonItem2.Id = 9
        BarButtonItem2.Name = "BarButtonItem2"
        ' 
        ' GridControl1
        ' 
        GridControl1.DataSource = AlertDataBindingSource
        GridControl1.Dock = DockStyle.Fill
        GridControl1.Location = New Point(214, 40)
        GridControl1.MainView = GridView1
        GridControl1.Name = "GridControl1"
        GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {RepositoryItemMemoExEdit1})
        GridControl1.Size = New Size(1181, 621)
        GridControl1.TabIndex = 5
        GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {GridView1})
        ' 
        ' AlertDataBindingSource
        ' 
        AlertDataBindingSource.DataSource = GetType(DAL.OBJ.AlertData)
        ' 
        ' GridView1
        ' 
        GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {colSiteName, colegmElectronicId, colVenueId, colMachineTypeString, colMachineId, colupdatedTime, colSeverityString, colIsMultiSession, colTotalRating, colFundsInAtAlert, colElectronicFundsInAtAlert, colTicketedFundsInAtAlert, colGamesandSAPWonAtAlert, colFundsOutAtAlert, colTurnoverAtAlert, colAveragBetAtAlert, colCashableDec})
        GridView1.GridControl = GridControl1
        GridView1.Name = "GridView1"
        GridView1.OptionsBehavior.Editable = False
        GridView1.OptionsBehavior.ReadOnly = True
        GridView1.OptionsDetail.EnableMasterViewMode = False
        GridView1.OptionsView.ShowDetailButtons = False
        GridView1.OptionsView.ShowGroupPanel = False
        ' 
        ' colSiteName
        ' 
        colSiteName.FieldName = "SiteName"
        colSiteName.Name = "colSiteName"
        colSiteName.Visible = True
        colSiteName.VisibleIndex = 0
        colSiteName.Width = 73
        ' 
        ' colegmElectronicId
        ' 
        colegmElectronicId.Caption = "GMID"
        colegmElectronicId.FieldName = "egmElectronicId"
        colegmElectronicId.Name = "colegmElectronicId"
        colegmElectronicId.Visible = True
        colegmElectronicId.VisibleIndex = 2
        colegmElectronicId.Width = 73
        ' 
        ' colVenueId
        ' 
        colVenueId.FieldName = "VenueId"
        colVenueId.Name = "colVenueId"
        colVenueId.Visible = True
        colVenueId.VisibleIndex = 1
        colVenueId.Width = 73
        ' 
        ' colMachineTypeString
        ' 
        colMachineTypeString.Caption = "MachineType"
        colMachineTypeString.FieldName = "MachineTypeString"
        colMachineTypeString.Name = "colMachineTypeString"
        colMachineTypeString.Visible = True
        colMachineTypeString.VisibleIndex = 3
        colMachineTypeString.Width = 73
        ' 
        ' colMachineId
        ' 
        colMachineId.FieldName = "MachineId"
        colMachineId.Name = "colMachineId"
        colMachineId.Visible = True
        colMachineId.VisibleIndex = 4
        colMachineId.Width = 73
        ' 
        ' colupdatedTime
        ' 
        colupdatedTime.Caption = "Update Time"
        colupdatedTime.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        colupdatedTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        colupdatedTime.FieldName = "updatedTime"
        colupdatedTime.Name = "colupdatedTime"
        colupdatedTime.Visible = True
        colupdatedTime.VisibleIndex = 5
        colupdatedTime.Width = 114
        ' 
        ' colSeverityString
        ' 
        colSeverityString.Caption = "Alert Type/Severity"
        colSeverityString.FieldName = "SeverityString"
        colSeverityString.Name = "colSeverityString"
        colSeverityString.Visible = True
        colSeverityString.VisibleIndex = 6
        ' 
        ' colIsMultiSession
        ' 
        colIsMultiSession.Caption = "Is Multi Session"
        colIsMultiSession.FieldName = "IsMultiSession"
        colIsMultiSession.Name = "colIsMultiSession"
        colIsMultiSession.Visible = True
        colIsMultiSession.VisibleIndex = 7
        colIsMultiSession.Width = 110
        ' 
        ' colTotalRating
        ' 
        colTotalRating.DisplayFormat.FormatString = "N03"
        colTotalRating.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colTotalRating.FieldName = "TotalRating"
        colTotalRating.Name = "colTotalRating"
        colTotalRating.Visible = True
        colTotalRating.VisibleIndex = 8
        colTotalRating.Width = 62
        ' 
        ' colFundsInAtAlert
        ' 
        colFundsInAtAlert.Caption = "Cash In"
        colFundsInAtAlert.DisplayFormat.FormatString = "N02"
        colFundsInAtAlert.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colFundsInAtAlert.FieldName = "FundsInAtAlert"
        colFundsInAtAlert.Name = "colFundsInAtAlert"
        colFundsInAtAlert.Visible = True
        colFundsInAtAlert.VisibleIndex = 9
        colFundsInAtAlert.Width = 62
        ' 
        ' colElectronicFundsInAtAlert
        ' 
        colElectronicFundsInAtAlert.Caption = "Electronic Funds In"
        colElectronicFundsInAtAlert.DisplayFormat.FormatString = "N02"
        colElectronicFundsInAtAlert.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colElectronicFundsInAtAlert.FieldName = "ElectronicFundsInAtAlert"
        colElectronicFundsInAtAlert.Name = "colElectronicFundsInAtAlert"
        colElectronicFundsInAtAlert.Visible = True
        colElectronicFundsInAtAlert.VisibleIndex = 10
        colElectronicFundsInAtAlert.Width = 70
        ' 
        ' colTicketedFundsInAtAlert
        ' 
        colTicketedFundsInAtAlert.Caption = "Ticketed Funds In"
        colTicketedFundsInAtAlert.DisplayFormat.FormatString = "N02"
        colTicketedFundsInAtAlert.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colTicketedFundsInAtAlert.FieldName = "TicketedFundsInAtAlert"
        colTicketedFundsInAtAlert.Name = "colTicketedFundsInAtAlert"
        colTicketedFundsInAtAlert.Visible = True
        colTicketedFundsInAtAlert.VisibleIndex = 11
        colTicketedFundsInAtAlert.Width = 58
        ' 
        ' colGamesandSAPWonAtAlert
        ' 
        colGamesandSAPWonAtAlert.Caption = "GamesandSAPWon"
        colGamesandSAPWonAtAlert.DisplayFormat.FormatString = "N02"
        colGamesandSAPWonAtAlert.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colGamesandSAPWonAtAlert.FieldName = "GamesandSAPWonAtAlert"
        colGamesandSAPWonAtAlert.Name = "colGamesandSAPWonAtAlert"
        colGamesandSAPWonAtAlert.Visible = True
        colGamesandSAPWonAtAlert.VisibleIndex = 12
        colGamesandSAPWonAtAlert.Width = 77
        ' 
        ' colFundsOutAtAlert
        ' 
        colFundsOutAtAlert.Caption = "Funds Out"
        colFundsOutAtAlert.DisplayFormat.FormatString = "N02"
        colFundsOutAtAlert.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colFundsOutAtAlert.FieldName = "FundsOutAtAlert"
        colFundsOutAtAlert.Name = "colFundsOutAtAlert"
        colFundsOutAtAlert.Visible = True
        colFundsOutAtAlert.VisibleIndex = 13
        colFundsOutAtAlert.Width = 49
        ' 
        ' colTurnoverAtAlert
        ' 
        colTurnoverAtAlert.Caption = "Turnover"
        colTurnoverAtAlert.DisplayFormat.FormatString = "N02"
        colTurnoverAtAlert.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colTurnoverAtAlert.FieldName = "TurnoverAtAlert"
        colTurnoverAtAlert.Name = "colTurnoverAtAlert"
        colTurnoverAtAlert.Visible = True
        colTurnoverAtAlert.VisibleIndex = 14
        colTurnoverAtAlert.Width = 49
        ' 
        ' colAveragBetAtAlert
        ' 
        colAveragBetAtAlert.Caption = "Average Bet"
        colAveragBetAtAlert.DisplayFormat.FormatString = "N03"
        colAveragBetAtAlert.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colAveragBetAtAlert.FieldName = "AveragBetAtAlert"
        colAveragBetAtAlert.Name = "colAveragBetAtAlert"
        colAveragBetAtAlert.Visible = True
        colAveragBetAtAlert.VisibleIndex = 15
        colAveragBetAtAlert.Width = 72
        ' 
        ' RepositoryItemMemoExEdit1
        ' 
        RepositoryItemMemoExEdit1.AutoHeight = False
        RepositoryItemMemoExEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        RepositoryItemMemoExEdit1.Name = "RepositoryItemMemoExEdit1"
        ' 
        ' colCashableDec
        ' 
        colCashableDec.Caption = "Cashable"
        colCashableDec.DisplayFormat.FormatString = "{0:N02}"
        colCashableDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        colCashableDec.FieldName = "CashableDec"
        colCashableDec.Name = "colCashableDec"
        colCashableDec.Visible = True
        colCashableDec.VisibleIndex = 16
        ' 
        ' frmViewAMLAlertwithCols
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackgroundImage = My.Resources.Resources.aaShadedBackground
        BackgroundImageLayout = ImageLayout.Stretch
        ClientSize = New Size(1395, 661)
        Controls.Add(GridControl1)
        Controls.Add(DateFinder1)
        Controls.Add(barDockControlLeft)
        Controls.Add(barDockControlRight)
        Controls.Add(barDockControlBottom)
        Controls.Add(barDockControlTop)
        DoubleBuffered = True
        Name = "frmViewAMLAlertwithCols"
        Text = "View Alarms"
        CType(BarManager1, ComponentModel.ISupportInitialize).EndInit()
        CType(GridControl1, ComponentModel.ISupportInitialize).EndInit()
        CType(AlertDataBindingSource, ComponentModel.ISupportInitialize).EndInit()
        CType(GridView1, ComponentModel.ISupportInitialize).EndInit()
        CType(RepositoryItemMemoExEdit1, ComponentModel.ISupportInitialize).EndInit()
        CType(BehaviorManager1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents DateFinder1 As CRD.DateFinder
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barShowAlerts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barIsSending As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarPeriod As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barStartdates As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemMemoExEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents AlertDataBindingSource As BindingSource
    Friend WithEvents BarviewHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
    Friend WithEvents barReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarTestAml As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colegmElectronicId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colVenueId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colupdatedTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsMultiSession As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalRating As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFundsInAtAlert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colElectronicFundsInAtAlert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsInAtAlert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGamesandSAPWonAtAlert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFundsOutAtAlert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverAtAlert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAveragBetAtAlert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarUpdateCols As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarViewToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barOpenAny As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colSeverityString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashableDec As DevExpress.XtraGrid.Columns.GridColumn
End Class
