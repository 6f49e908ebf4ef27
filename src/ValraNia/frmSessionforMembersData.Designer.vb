<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSessionforMembersData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSessionforMembersData))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barResetlayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.PresAMCBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PresAMCGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUpdateTimeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebitElectronicDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebitNonElectronicDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWonDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsinDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnoverDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGamesPlayed = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashableDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCredit_ElectronicDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCredit_CashDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHandpayAndVoucherDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresAMCBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresAMCGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.barSaveLayout, Me.barResetlayout})
        Me.BarManager1.MaxItemId = 3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barResetlayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSaveLayout
        '
        Me.barSaveLayout.Caption = "Save Layout"
        Me.barSaveLayout.Id = 1
        Me.barSaveLayout.ImageOptions.Image = My.Resources.Resources.Auto_Correct_Options
        Me.barSaveLayout.Name = "barSaveLayout"
        '
        'barResetlayout
        '
        Me.barResetlayout.Caption = "Reset layout"
        Me.barResetlayout.Id = 2
        Me.barResetlayout.ImageOptions.Image = My.Resources.Resources._32_DB_Previous
        Me.barResetlayout.Name = "barResetlayout"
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
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(6)
        Me.barDockControlTop.Size = New System.Drawing.Size(2486, 78)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1127)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(6)
        Me.barDockControlBottom.Size = New System.Drawing.Size(2486, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 78)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(6)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 1049)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(2486, 78)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(6)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 1049)
        '
        'PresAMCBindingSource
        '
        Me.PresAMCBindingSource.DataSource = GetType(Global.ValraNia.DebugViews.PresAMC)
        '
        'PresAMCGridControl
        '
        Me.PresAMCGridControl.DataSource = Me.PresAMCBindingSource
        Me.PresAMCGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PresAMCGridControl.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(6)
        Me.PresAMCGridControl.Location = New System.Drawing.Point(0, 78)
        Me.PresAMCGridControl.MainView = Me.GridView1
        Me.PresAMCGridControl.Margin = New System.Windows.Forms.Padding(6)
        Me.PresAMCGridControl.MenuManager = Me.BarManager1
        Me.PresAMCGridControl.Name = "PresAMCGridControl"
        Me.PresAMCGridControl.Size = New System.Drawing.Size(2486, 1049)
        Me.PresAMCGridControl.TabIndex = 5
        Me.PresAMCGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colUpdateTimeString, Me.colMachineId, Me.colCashInDec, Me.colDebitElectronicDec, Me.colDebitNonElectronicDec, Me.colTotalFundsInDec, Me.colGameAndSAPWonDec, Me.colTicketFundsinDec, Me.colTurnoverDec, Me.colGamesPlayed, Me.colCashableDec, Me.colCredit_ElectronicDec, Me.colCredit_CashDec, Me.colHandpayAndVoucherDec, Me.colTicketFundsOutDec})
        Me.GridView1.DetailHeight = 673
        Me.GridView1.GridControl = Me.PresAMCGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsEditForm.PopupEditFormWidth = 1600
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.MinWidth = 40
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        Me.colSiteName.Width = 226
        '
        'colUpdateTimeString
        '
        Me.colUpdateTimeString.Caption = "Update Time"
        Me.colUpdateTimeString.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colUpdateTimeString.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTimeString.FieldName = "UpdateTime"
        Me.colUpdateTimeString.MinWidth = 40
        Me.colUpdateTimeString.Name = "colUpdateTimeString"
        Me.colUpdateTimeString.Visible = True
        Me.colUpdateTimeString.VisibleIndex = 1
        Me.colUpdateTimeString.Width = 226
        '
        'colMachineId
        '
        Me.colMachineId.FieldName = "MachineId"
        Me.colMachineId.MinWidth = 40
        Me.colMachineId.Name = "colMachineId"
        Me.colMachineId.Visible = True
        Me.colMachineId.VisibleIndex = 2
        Me.colMachineId.Width = 220
        '
        'colCashInDec
        '
        Me.colCashInDec.Caption = "Cash In"
        Me.colCashInDec.DisplayFormat.FormatString = "#,#.00"
        Me.colCashInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCashInDec.FieldName = "CashInDec"
        Me.colCashInDec.MinWidth = 40
        Me.colCashInDec.Name = "colCashInDec"
        Me.colCashInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CashInDec", "{0:N02}")})
        Me.colCashInDec.Visible = True
        Me.colCashInDec.VisibleIndex = 3
        Me.colCashInDec.Width = 150
        '
        'colDebitElectronicDec
        '
        Me.colDebitElectronicDec.Caption = "Debit Electronic"
        Me.colDebitElectronicDec.DisplayFormat.FormatString = "#,#.00"
        Me.colDebitElectronicDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colDebitElectronicDec.FieldName = "DebitElectronicDec"
        Me.colDebitElectronicDec.MinWidth = 40
        Me.colDebitElectronicDec.Name = "colDebitElectronicDec"
        Me.colDebitElectronicDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "DebitElectronicDec", "{0:N02}")})
        Me.colDebitElectronicDec.Visible = True
        Me.colDebitElectronicDec.VisibleIndex = 4
        Me.colDebitElectronicDec.Width = 150
        '
        'colDebitNonElectronicDec
        '
        Me.colDebitNonElectronicDec.Caption = "Debit Non Electronic"
        Me.colDebitNonElectronicDec.DisplayFormat.FormatString = "#,#.00"
        Me.colDebitNonElectronicDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colDebitNonElectronicDec.FieldName = "DebitNonElectronicDec"
        Me.colDebitNonElectronicDec.MinWidth = 40
        Me.colDebitNonElectronicDec.Name = "colDebitNonElectronicDec"
        Me.colDebitNonElectronicDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "DebitNonElectronicDec", "{0:N02}")})
        Me.colDebitNonElectronicDec.Visible = True
        Me.colDebitNonElectronicDec.VisibleIndex = 5
        Me.colDebitNonElectronicDec.Width = 150
        '
        'colTotalFundsInDec
        '
        Me.colTotalFundsInDec.Caption = "Total Funds In"
        Me.colTotalFundsInDec.DisplayFormat.FormatString = "#,#.00"
        Me.colTotalFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsInDec.FieldName = "TotalFundsInDec"
        Me.colTotalFundsInDec.MinWidth = 40
        Me.colTotalFundsInDec.Name = "colTotalFundsInDec"
        Me.colTotalFundsInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalFundsInDec", "{0:N02}")})
        Me.colTotalFundsInDec.Visible = True
        Me.colTotalFundsInDec.VisibleIndex = 6
        Me.colTotalFundsInDec.Width = 220
        '
        'colGameAndSAPWonDec
        '
        Me.colGameAndSAPWonDec.Caption = "GameAndSAPWon"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatString = "#,#.00"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGameAndSAPWonDec.FieldName = "GameAndSAPWonDec"
        Me.colGameAndSAPWonDec.MinWidth = 40
        Me.colGameAndSAPWonDec.Name = "colGameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GameAndSAPWonDec", "{0:N02}")})
        Me.colGameAndSAPWonDec.Visible = True
        Me.colGameAndSAPWonDec.VisibleIndex = 8
        Me.colGameAndSAPWonDec.Width = 252
        '
        'colTicketFundsinDec
        '
        Me.colTicketFundsinDec.Caption = "Ticketed Funds in"
        Me.colTicketFundsinDec.DisplayFormat.FormatString = "#,#.00"
        Me.colTicketFundsinDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsinDec.FieldName = "TicketFundsinDec"
        Me.colTicketFundsinDec.MinWidth = 40
        Me.colTicketFundsinDec.Name = "colTicketFundsinDec"
        Me.colTicketFundsinDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketFundsinDec", "{0:N02}")})
        Me.colTicketFundsinDec.Visible = True
        Me.colTicketFundsinDec.VisibleIndex = 7
        Me.colTicketFundsinDec.Width = 214
        '
        'colTurnoverDec
        '
        Me.colTurnoverDec.Caption = "Turnover"
        Me.colTurnoverDec.DisplayFormat.FormatString = "#,#.00"
        Me.colTurnoverDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnoverDec.FieldName = "TurnoverDec"
        Me.colTurnoverDec.MinWidth = 40
        Me.colTurnoverDec.Name = "colTurnoverDec"
        Me.colTurnoverDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TurnoverDec", "{0:N02}")})
        Me.colTurnoverDec.Visible = True
        Me.colTurnoverDec.VisibleIndex = 9
        Me.colTurnoverDec.Width = 214
        '
        'colGamesPlayed
        '
        Me.colGamesPlayed.FieldName = "GamesPlayed"
        Me.colGamesPlayed.MinWidth = 40
        Me.colGamesPlayed.Name = "colGamesPlayed"
        Me.colGamesPlayed.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesPlayed", "{0:N00}")})
        Me.colGamesPlayed.Visible = True
        Me.colGamesPlayed.VisibleIndex = 10
        Me.colGamesPlayed.Width = 214
        '
        'colCashableDec
        '
        Me.colCashableDec.Caption = "Cashable"
        Me.colCashableDec.DisplayFormat.FormatString = "#,#.00"
        Me.colCashableDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCashableDec.FieldName = "CashableDec"
        Me.colCashableDec.MinWidth = 40
        Me.colCashableDec.Name = "colCashableDec"
        Me.colCashableDec.Visible = True
        Me.colCashableDec.VisibleIndex = 11
        Me.colCashableDec.Width = 214
        '
        'colCredit_ElectronicDec
        '
        Me.colCredit_ElectronicDec.Caption = "Credit Electronic"
        Me.colCredit_ElectronicDec.FieldName = "Credit_ElectronicDec"
        Me.colCredit_ElectronicDec.MinWidth = 40
        Me.colCredit_ElectronicDec.Name = "colCredit_ElectronicDec"
        Me.colCredit_ElectronicDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Credit_ElectronicDec", "{0:N02}")})
        Me.colCredit_ElectronicDec.Visible = True
        Me.colCredit_ElectronicDec.VisibleIndex = 12
        Me.colCredit_ElectronicDec.Width = 150
        '
        'colCredit_CashDec
        '
        Me.colCredit_CashDec.Caption = "Credit Cash"
        Me.colCredit_CashDec.FieldName = "Credit_CashDec"
        Me.colCredit_CashDec.MinWidth = 40
        Me.colCredit_CashDec.Name = "colCredit_CashDec"
        Me.colCredit_CashDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Credit_CashDec", "{0:N02}")})
        Me.colCredit_CashDec.Visible = True
        Me.colCredit_CashDec.VisibleIndex = 13
        Me.colCredit_CashDec.Width = 150
        '
        'colHandpayAndVoucherDec
        '
        Me.colHandpayAndVoucherDec.Caption = "HandpayandVoucher"
        Me.colHandpayAndVoucherDec.FieldName = "HandpayAndVoucherDec"
        Me.colHandpayAndVoucherDec.MinWidth = 40
        Me.colHandpayAndVoucherDec.Name = "colHandpayAndVoucherDec"
        Me.colHandpayAndVoucherDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "HandpayAndVoucherDec", "{0:N02}")})
        Me.colHandpayAndVoucherDec.Visible = True
        Me.colHandpayAndVoucherDec.VisibleIndex = 14
        Me.colHandpayAndVoucherDec.Width = 150
        '
        'colTicketFundsOutDec
        '
        Me.colTicketFundsOutDec.Caption = "Ticketed Funds Out"
        Me.colTicketFundsOutDec.FieldName = "TicketFundsOutDec"
        Me.colTicketFundsOutDec.MinWidth = 40
        Me.colTicketFundsOutDec.Name = "colTicketFundsOutDec"
        Me.colTicketFundsOutDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketFundsOutDec", "{0:N02}")})
        Me.colTicketFundsOutDec.Visible = True
        Me.colTicketFundsOutDec.VisibleIndex = 15
        Me.colTicketFundsOutDec.Width = 248
        '
        'frmSessionforMembersData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(2486, 1127)
        Me.ControlBox = False
        Me.Controls.Add(Me.PresAMCGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "frmSessionforMembersData"
        Me.Text = "Member Session Data"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresAMCBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresAMCGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents PresAMCGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents PresAMCBindingSource As BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUpdateTimeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGamesPlayed As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWonDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsinDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashableDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebitElectronicDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebitNonElectronicDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCredit_ElectronicDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCredit_CashDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHandpayAndVoucherDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barResetlayout As DevExpress.XtraBars.BarButtonItem
End Class
