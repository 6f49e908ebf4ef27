<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewMachines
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
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.PMMachineInfoBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colegmElectronicId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFundsIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colElectronicFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAllFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFundsOut = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGamesPlayed = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnover = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWinMeter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWon = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashableDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBalanceDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnoverToGP = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFundsInToTurnover = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colResetCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSpecificationId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRating = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastMessageID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBalanceDiff = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoExEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.BarHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barStart = New DevExpress.XtraBars.BarButtonItem()
        Me.barIsSending = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.barshouldLog = New DevExpress.XtraBars.BarCheckItem()
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMMachineInfoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.PMMachineInfoBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMemoExEdit1})
        Me.GridControl1.Size = New System.Drawing.Size(1456, 708)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'PMMachineInfoBindingSource
        '
        Me.PMMachineInfoBindingSource.DataSource = GetType(DAL.OBJ.PMMachineInfo)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colegmElectronicId, Me.colMachineId, Me.colStatus, Me.colFundsIn, Me.colElectronicFundsInDec, Me.colTicketedFundsInDec, Me.colAllFundsInDec, Me.colFundsOut, Me.colGamesPlayed, Me.colTurnover, Me.colWinMeter, Me.colGameAndSAPWon, Me.colCashableDec, Me.colBalanceDec, Me.colTurnoverToGP, Me.colFundsInToTurnover, Me.colResetCount, Me.colSpecificationId, Me.colMachineTypeString, Me.colRating, Me.colLastMessageID, Me.colMemberName, Me.colMemberid, Me.colBalanceDiff})
        Me.GridView1.CustomizationFormBounds = New System.Drawing.Rectangle(1568, 730, 0, 112)
        Me.GridView1.DetailHeight = 227
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsEditForm.PopupEditFormWidth = 533
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colegmElectronicId
        '
        Me.colegmElectronicId.FieldName = "egmElectronicId"
        Me.colegmElectronicId.MinWidth = 13
        Me.colegmElectronicId.Name = "colegmElectronicId"
        Me.colegmElectronicId.OptionsColumn.ReadOnly = True
        Me.colegmElectronicId.Visible = True
        Me.colegmElectronicId.VisibleIndex = 1
        Me.colegmElectronicId.Width = 48
        '
        'colMachineId
        '
        Me.colMachineId.FieldName = "MachineId"
        Me.colMachineId.MinWidth = 13
        Me.colMachineId.Name = "colMachineId"
        Me.colMachineId.Visible = True
        Me.colMachineId.VisibleIndex = 2
        Me.colMachineId.Width = 93
        '
        'colStatus
        '
        Me.colStatus.FieldName = "Status"
        Me.colStatus.MinWidth = 13
        Me.colStatus.Name = "colStatus"
        Me.colStatus.OptionsColumn.ReadOnly = True
        Me.colStatus.Visible = True
        Me.colStatus.VisibleIndex = 4
        Me.colStatus.Width = 42
        '
        'colFundsIn
        '
        Me.colFundsIn.Caption = "Cash In"
        Me.colFundsIn.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colFundsIn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colFundsIn.FieldName = "FundsinDec"
        Me.colFundsIn.MinWidth = 13
        Me.colFundsIn.Name = "colFundsIn"
        Me.colFundsIn.OptionsColumn.ReadOnly = True
        Me.colFundsIn.Visible = True
        Me.colFundsIn.VisibleIndex = 5
        Me.colFundsIn.Width = 42
        '
        'colElectronicFundsInDec
        '
        Me.colElectronicFundsInDec.Caption = "Electronic Funds In"
        Me.colElectronicFundsInDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colElectronicFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colElectronicFundsInDec.FieldName = "ElectronicFundsInDec"
        Me.colElectronicFundsInDec.MinWidth = 13
        Me.colElectronicFundsInDec.Name = "colElectronicFundsInDec"
        Me.colElectronicFundsInDec.Visible = True
        Me.colElectronicFundsInDec.VisibleIndex = 6
        Me.colElectronicFundsInDec.Width = 76
        '
        'colTicketedFundsInDec
        '
        Me.colTicketedFundsInDec.Caption = "Ticketed Funds In"
        Me.colTicketedFundsInDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colTicketedFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketedFundsInDec.FieldName = "TicketedFundsInDec"
        Me.colTicketedFundsInDec.MinWidth = 13
        Me.colTicketedFundsInDec.Name = "colTicketedFundsInDec"
        Me.colTicketedFundsInDec.Visible = True
        Me.colTicketedFundsInDec.VisibleIndex = 7
        Me.colTicketedFundsInDec.Width = 78
        '
        'colAllFundsInDec
        '
        Me.colAllFundsInDec.Caption = "All Funds In"
        Me.colAllFundsInDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colAllFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colAllFundsInDec.FieldName = "AllFundsInDec"
        Me.colAllFundsInDec.MinWidth = 13
        Me.colAllFundsInDec.Name = "colAllFundsInDec"
        Me.colAllFundsInDec.Visible = True
        Me.colAllFundsInDec.VisibleIndex = 8
        Me.colAllFundsInDec.Width = 66
        '
        'colFundsOut
        '
        Me.colFundsOut.Caption = "Funds Out"
        Me.colFundsOut.DisplayFormat.FormatString = "n2"
        Me.colFundsOut.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colFundsOut.FieldName = "FundsOutDec"
        Me.colFundsOut.MinWidth = 13
        Me.colFundsOut.Name = "colFundsOut"
        Me.colFundsOut.OptionsColumn.ReadOnly = True
        Me.colFundsOut.Visible = True
        Me.colFundsOut.VisibleIndex = 9
        Me.colFundsOut.Width = 36
        '
        'colGamesPlayed
        '
        Me.colGamesPlayed.DisplayFormat.FormatString = "{0:#,0}"
        Me.colGamesPlayed.FieldName = "GamesPlayed"
        Me.colGamesPlayed.MinWidth = 13
        Me.colGamesPlayed.Name = "colGamesPlayed"
        Me.colGamesPlayed.OptionsColumn.ReadOnly = True
        Me.colGamesPlayed.Visible = True
        Me.colGamesPlayed.VisibleIndex = 10
        Me.colGamesPlayed.Width = 36
        '
        'colTurnover
        '
        Me.colTurnover.Caption = "Turnover"
        Me.colTurnover.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colTurnover.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnover.FieldName = "TurnoverDec"
        Me.colTurnover.MinWidth = 13
        Me.colTurnover.Name = "colTurnover"
        Me.colTurnover.OptionsColumn.ReadOnly = True
        Me.colTurnover.Visible = True
        Me.colTurnover.VisibleIndex = 11
        Me.colTurnover.Width = 49
        '
        'colWinMeter
        '
        Me.colWinMeter.Caption = "WinsMeter"
        Me.colWinMeter.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colWinMeter.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colWinMeter.FieldName = "WinsMeterDec"
        Me.colWinMeter.MinWidth = 13
        Me.colWinMeter.Name = "colWinMeter"
        Me.colWinMeter.Visible = True
        Me.colWinMeter.VisibleIndex = 12
        Me.colWinMeter.Width = 40
        '
        'colGameAndSAPWon
        '
        Me.colGameAndSAPWon.Caption = "GameAndSAPWon"
        Me.colGameAndSAPWon.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colGameAndSAPWon.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGameAndSAPWon.FieldName = "GameAndSAPWonDec"
        Me.colGameAndSAPWon.MinWidth = 13
        Me.colGameAndSAPWon.Name = "colGameAndSAPWon"
        Me.colGameAndSAPWon.OptionsColumn.ReadOnly = True
        Me.colGameAndSAPWon.Visible = True
        Me.colGameAndSAPWon.VisibleIndex = 13
        Me.colGameAndSAPWon.Width = 42
        '
        'colCashableDec
        '
        Me.colCashableDec.Caption = "Cashable Balance"
        Me.colCashableDec.FieldName = "CashableDec"
        Me.colCashableDec.MinWidth = 13
        Me.colCashableDec.Name = "colCashableDec"
        Me.colCashableDec.Visible = True
        Me.colCashableDec.VisibleIndex = 14
        Me.colCashableDec.Width = 49
        '
        'colBalanceDec
        '
        Me.colBalanceDec.Caption = "Balance Calc"
        Me.colBalanceDec.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colBalanceDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colBalanceDec.FieldName = "BalanceDec"
        Me.colBalanceDec.MinWidth = 13
        Me.colBalanceDec.Name = "colBalanceDec"
        Me.colBalanceDec.Visible = True
        Me.colBalanceDec.VisibleIndex = 15
        Me.colBalanceDec.Width = 58
        '
        'colTurnoverToGP
        '
        Me.colTurnoverToGP.Caption = "Average Bet"
        Me.colTurnoverToGP.DisplayFormat.FormatString = "{0:#,0.000}"
        Me.colTurnoverToGP.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnoverToGP.FieldName = "TurnoverToGPDec"
        Me.colTurnoverToGP.MinWidth = 13
        Me.colTurnoverToGP.Name = "colTurnoverToGP"
        Me.colTurnoverToGP.OptionsColumn.ReadOnly = True
        Me.colTurnoverToGP.Visible = True
        Me.colTurnoverToGP.VisibleIndex = 16
        Me.colTurnoverToGP.Width = 58
        '
        'colFundsInToTurnover
        '
        Me.colFundsInToTurnover.Caption = "TurnOverTo Funds In"
        Me.colFundsInToTurnover.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colFundsInToTurnover.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colFundsInToTurnover.FieldName = "TurnoverToFundsIn"
        Me.colFundsInToTurnover.MinWidth = 13
        Me.colFundsInToTurnover.Name = "colFundsInToTurnover"
        Me.colFundsInToTurnover.OptionsColumn.ReadOnly = True
        Me.colFundsInToTurnover.Visible = True
        Me.colFundsInToTurnover.VisibleIndex = 17
        Me.colFundsInToTurnover.Width = 36
        '
        'colResetCount
        '
        Me.colResetCount.FieldName = "ResetCount"
        Me.colResetCount.MinWidth = 13
        Me.colResetCount.Name = "colResetCount"
        Me.colResetCount.OptionsColumn.ReadOnly = True
        Me.colResetCount.Visible = True
        Me.colResetCount.VisibleIndex = 18
        Me.colResetCount.Width = 29
        '
        'colSpecificationId
        '
        Me.colSpecificationId.FieldName = "SpecificationId"
        Me.colSpecificationId.MinWidth = 13
        Me.colSpecificationId.Name = "colSpecificationId"
        Me.colSpecificationId.OptionsColumn.ReadOnly = True
        Me.colSpecificationId.Visible = True
        Me.colSpecificationId.VisibleIndex = 19
        Me.colSpecificationId.Width = 29
        '
        'colMachineTypeString
        '
        Me.colMachineTypeString.Caption = "MachineType"
        Me.colMachineTypeString.FieldName = "MachineTypeString"
        Me.colMachineTypeString.MinWidth = 13
        Me.colMachineTypeString.Name = "colMachineTypeString"
        Me.colMachineTypeString.OptionsColumn.ReadOnly = True
        Me.colMachineTypeString.Visible = True
        Me.colMachineTypeString.VisibleIndex = 3
        Me.colMachineTypeString.Width = 91
        '
        'colRating
        '
        Me.colRating.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.colRating.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colRating.FieldName = "Rating"
        Me.colRating.MinWidth = 13
        Me.colRating.Name = "colRating"
        Me.colRating.OptionsColumn.ReadOnly = True
        Me.colRating.Visible = True
        Me.colRating.VisibleIndex = 21
        Me.colRating.Width = 66
        '
        'colLastMessageID
        '
        Me.colLastMessageID.FieldName = "LastMessageID"
        Me.colLastMessageID.MinWidth = 13
        Me.colLastMessageID.Name = "colLastMessageID"
        Me.colLastMessageID.Visible = True
        Me.colLastMessageID.VisibleIndex = 20
        Me.colLastMessageID.Width = 29
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "MemberName"
        Me.colMemberName.MinWidth = 13
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 22
        Me.colMemberName.Width = 53
        '
        'colMemberid
        '
        Me.colMemberid.FieldName = "Memberid"
        Me.colMemberid.MinWidth = 13
        Me.colMemberid.Name = "colMemberid"
        Me.colMemberid.Visible = True
        Me.colMemberid.VisibleIndex = 23
        Me.colMemberid.Width = 102
        '
        'colBalanceDiff
        '
        Me.colBalanceDiff.FieldName = "BalanceDiff"
        Me.colBalanceDiff.Name = "colBalanceDiff"
        Me.colBalanceDiff.Visible = True
        Me.colBalanceDiff.VisibleIndex = 24
        Me.colBalanceDiff.Width = 89
        '
        'RepositoryItemMemoExEdit1
        '
        Me.RepositoryItemMemoExEdit1.AutoHeight = False
        Me.RepositoryItemMemoExEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemMemoExEdit1.Name = "RepositoryItemMemoExEdit1"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 3000
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barStart, Me.BarExit, Me.BarPause, Me.barIsSending, Me.barTest, Me.barshouldLog, Me.BarSaveLayout, Me.BarHistory})
        Me.BarManager1.MaxItemId = 8
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarPause, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarHistory, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarPause
        '
        Me.BarPause.Caption = "Pause"
        Me.BarPause.Id = 2
        Me.BarPause.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarPause.Name = "BarPause"
        '
        'BarHistory
        '
        Me.BarHistory.Caption = "History"
        Me.BarHistory.Id = 7
        Me.BarHistory.ImageOptions.Image = My.Resources.Resources.History
        Me.BarHistory.Name = "BarHistory"
        '
        'BarSaveLayout
        '
        Me.BarSaveLayout.Caption = "Save Layout"
        Me.BarSaveLayout.Id = 6
        Me.BarSaveLayout.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.BarSaveLayout.Name = "BarSaveLayout"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1456, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 748)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1456, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 708)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1456, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 708)
        '
        'barStart
        '
        Me.barStart.Caption = "Connect"
        Me.barStart.CausesValidation = True
        Me.barStart.Id = 0
        Me.barStart.ImageOptions.Image = My.Resources.Resources._32_Flag_Green
        Me.barStart.Name = "barStart"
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
        'barshouldLog
        '
        Me.barshouldLog.Caption = "Log to file"
        Me.barshouldLog.CheckBoxVisibility = DevExpress.XtraBars.CheckBoxVisibility.BeforeText
        Me.barshouldLog.Id = 5
        Me.barshouldLog.Name = "barshouldLog"
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        Me.colSiteName.Width = 94
        '
        'frmViewMachines
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1456, 748)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmViewMachines"
        Me.Text = "Machine View"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMMachineInfoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PMMachineInfoBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colegmElectronicId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFundsIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFundsOut As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGamesPlayed As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnover As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWon As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverToGP As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFundsInToTurnover As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemMemoExEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barStart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barIsSending As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barshouldLog As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents colResetCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSpecificationId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRating As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastMessageID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWinMeter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colElectronicFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAllFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBalanceDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashableDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBalanceDiff As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
End Class
