<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSessionsDailyForMembers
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
        Me.PresMemberSessionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colActiveSessionCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSessionCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardStartView = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardFinishView = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsinDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnoverDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGamesandSAPWonDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGames_Played = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colResetNo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastWatchGroupData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastWGDUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastCashableDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTimedOutLowCashable = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewsessiondata = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDate = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresMemberSessionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.PresMemberSessionBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1314, 643)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'PresMemberSessionBindingSource
        '
        Me.PresMemberSessionBindingSource.DataSource = GetType(LorbeZo.DebugViews.PresMemberSession)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colMemberName, Me.colMemberId, Me.colActiveSessionCount, Me.colSessionCount, Me.colMachineId, Me.colCardStartView, Me.colCardFinishView, Me.colTotalFundsInDec, Me.colTicketFundsinDec, Me.colTotalFundsOutDec, Me.colTicketFundsOutDec, Me.colTurnoverDec, Me.colGamesandSAPWonDec, Me.colGames_Played, Me.colCardStatus, Me.colMemberSession_ID, Me.colSession_ID, Me.colResetNo, Me.colLastWatchGroupData_ID, Me.colLastWGDUpdateTime, Me.colLastCashableDec, Me.colTimedOutLowCashable})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupCount = 1
        Me.GridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalFundsInDec", Me.colTotalFundsInDec, " {0:0.00}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalFundsOutDec", Me.colTotalFundsOutDec, "{0:0.00}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TurnoverDec", Nothing, "{0:0.00}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesandSAPWonDec", Me.colGamesandSAPWonDec, "{0:0.00}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesPlayed", Me.colGames_Played, "{0:0}")})
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.GroupDrawMode = DevExpress.XtraGrid.Views.Grid.GroupDrawMode.Standard
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupedColumns = True
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colMemberName, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "Initials"
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 1
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 2
        '
        'colActiveSessionCount
        '
        Me.colActiveSessionCount.FieldName = "ActiveSessionCount"
        Me.colActiveSessionCount.Name = "colActiveSessionCount"
        Me.colActiveSessionCount.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ActiveSessionCount", "{0:0}")})
        Me.colActiveSessionCount.Visible = True
        Me.colActiveSessionCount.VisibleIndex = 4
        '
        'colSessionCount
        '
        Me.colSessionCount.FieldName = "SessionCount"
        Me.colSessionCount.Name = "colSessionCount"
        Me.colSessionCount.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "SessionCount", "{0:0}")})
        Me.colSessionCount.Visible = True
        Me.colSessionCount.VisibleIndex = 5
        '
        'colMachineId
        '
        Me.colMachineId.FieldName = "MachineId"
        Me.colMachineId.Name = "colMachineId"
        Me.colMachineId.Visible = True
        Me.colMachineId.VisibleIndex = 3
        '
        'colCardStartView
        '
        Me.colCardStartView.Caption = "Card In Time"
        Me.colCardStartView.FieldName = "CardStartView"
        Me.colCardStartView.Name = "colCardStartView"
        Me.colCardStartView.Visible = True
        Me.colCardStartView.VisibleIndex = 6
        '
        'colCardFinishView
        '
        Me.colCardFinishView.Caption = "Card Out time"
        Me.colCardFinishView.FieldName = "CardFinishView"
        Me.colCardFinishView.Name = "colCardFinishView"
        Me.colCardFinishView.Visible = True
        Me.colCardFinishView.VisibleIndex = 7
        '
        'colTotalFundsInDec
        '
        Me.colTotalFundsInDec.Caption = "Total Funds In"
        Me.colTotalFundsInDec.DisplayFormat.FormatString = "{0:0.00}"
        Me.colTotalFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsInDec.FieldName = "TotalFundsInDec"
        Me.colTotalFundsInDec.Name = "colTotalFundsInDec"
        Me.colTotalFundsInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalFundsInDec", "{0:0.00}")})
        Me.colTotalFundsInDec.Visible = True
        Me.colTotalFundsInDec.VisibleIndex = 8
        '
        'colTicketFundsinDec
        '
        Me.colTicketFundsinDec.Caption = "Ticketed Fund In"
        Me.colTicketFundsinDec.DisplayFormat.FormatString = "{0:0.00}"
        Me.colTicketFundsinDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsinDec.FieldName = "TicketFundsinDec"
        Me.colTicketFundsinDec.Name = "colTicketFundsinDec"
        Me.colTicketFundsinDec.Visible = True
        Me.colTicketFundsinDec.VisibleIndex = 9
        '
        'colTotalFundsOutDec
        '
        Me.colTotalFundsOutDec.Caption = "Total Funds Out"
        Me.colTotalFundsOutDec.DisplayFormat.FormatString = "{0:0.00}"
        Me.colTotalFundsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsOutDec.FieldName = "TotalFundsOutDec"
        Me.colTotalFundsOutDec.Name = "colTotalFundsOutDec"
        Me.colTotalFundsOutDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalFundsOutDec", "{0:0.00}")})
        Me.colTotalFundsOutDec.Visible = True
        Me.colTotalFundsOutDec.VisibleIndex = 10
        '
        'colTicketFundsOutDec
        '
        Me.colTicketFundsOutDec.Caption = "Ticketed Funds Out to EGM"
        Me.colTicketFundsOutDec.DisplayFormat.FormatString = "{0:0.00}"
        Me.colTicketFundsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsOutDec.FieldName = "TicketFundsOutDec"
        Me.colTicketFundsOutDec.Name = "colTicketFundsOutDec"
        Me.colTicketFundsOutDec.Visible = True
        Me.colTicketFundsOutDec.VisibleIndex = 11
        '
        'colTurnoverDec
        '
        Me.colTurnoverDec.Caption = "Turnover"
        Me.colTurnoverDec.DisplayFormat.FormatString = "{0:0.00}"
        Me.colTurnoverDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnoverDec.FieldName = "TurnoverDec"
        Me.colTurnoverDec.Name = "colTurnoverDec"
        Me.colTurnoverDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TurnoverDec", "{0:0.00}")})
        Me.colTurnoverDec.Visible = True
        Me.colTurnoverDec.VisibleIndex = 12
        '
        'colGamesandSAPWonDec
        '
        Me.colGamesandSAPWonDec.Caption = "GamesandSAPWon"
        Me.colGamesandSAPWonDec.DisplayFormat.FormatString = "{0:0.00}"
        Me.colGamesandSAPWonDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGamesandSAPWonDec.FieldName = "GamesandSAPWonDec"
        Me.colGamesandSAPWonDec.Name = "colGamesandSAPWonDec"
        Me.colGamesandSAPWonDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesandSAPWonDec", "{0:0.00}")})
        Me.colGamesandSAPWonDec.Visible = True
        Me.colGamesandSAPWonDec.VisibleIndex = 13
        '
        'colGames_Played
        '
        Me.colGames_Played.FieldName = "GamesPlayed"
        Me.colGames_Played.Name = "colGames_Played"
        Me.colGames_Played.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GamesPlayed", "{0:0}")})
        Me.colGames_Played.Visible = True
        Me.colGames_Played.VisibleIndex = 14
        '
        'colCardStatus
        '
        Me.colCardStatus.FieldName = "CardStatus"
        Me.colCardStatus.Name = "colCardStatus"
        Me.colCardStatus.Visible = True
        Me.colCardStatus.VisibleIndex = 15
        '
        'colMemberSession_ID
        '
        Me.colMemberSession_ID.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID.Name = "colMemberSession_ID"
        '
        'colSession_ID
        '
        Me.colSession_ID.FieldName = "Session_ID"
        Me.colSession_ID.Name = "colSession_ID"
        '
        'colResetNo
        '
        Me.colResetNo.FieldName = "ResetNo"
        Me.colResetNo.Name = "colResetNo"
        '
        'colLastWatchGroupData_ID
        '
        Me.colLastWatchGroupData_ID.FieldName = "LastWatchGroupData_ID"
        Me.colLastWatchGroupData_ID.Name = "colLastWatchGroupData_ID"
        '
        'colLastWGDUpdateTime
        '
        Me.colLastWGDUpdateTime.DisplayFormat.FormatString = "ddd HH:mm:ss"
        Me.colLastWGDUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastWGDUpdateTime.FieldName = "LastWGDUpdateTime"
        Me.colLastWGDUpdateTime.Name = "colLastWGDUpdateTime"
        '
        'colLastCashableDec
        '
        Me.colLastCashableDec.FieldName = "LastCashableDec"
        Me.colLastCashableDec.Name = "colLastCashableDec"
        '
        'colTimedOutLowCashable
        '
        Me.colTimedOutLowCashable.FieldName = "TimedOutLowCashable"
        Me.colTimedOutLowCashable.Name = "colTimedOutLowCashable"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.barSaveLayout, Me.barViewsessiondata, Me.BarDate})
        Me.BarManager1.MaxItemId = 4
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemDateEdit1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewsessiondata, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.Width Or DevExpress.XtraBars.BarLinkUserDefines.PaintStyle), DevExpress.XtraBars.BarLinkUserDefines), Me.BarDate, "", False, True, True, 143, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSaveLayout
        '
        Me.barSaveLayout.Caption = "Save Layout"
        Me.barSaveLayout.Id = 1
        Me.barSaveLayout.ImageOptions.Image = My.Resources.Resources.Auto_Correct_Options
        Me.barSaveLayout.Name = "barSaveLayout"
        '
        'barViewsessiondata
        '
        Me.barViewsessiondata.Caption = "View Session Data"
        Me.barViewsessiondata.Id = 2
        Me.barViewsessiondata.ImageOptions.Image = My.Resources.Resources.Link
        Me.barViewsessiondata.Name = "barViewsessiondata"
        '
        'BarDate
        '
        Me.BarDate.Caption = "Date"
        Me.BarDate.Edit = Me.RepositoryItemDateEdit1
        Me.BarDate.Id = 3
        Me.BarDate.Name = "BarDate"
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1314, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 683)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1314, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 643)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1314, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 643)
        '
        'frmSessionsForMembers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1314, 683)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmSessionsForMembers"
        Me.Text = "Todays Member Sessions"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresMemberSessionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PresMemberSessionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsinDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGames_Played As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colResetNo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastWatchGroupData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastWGDUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colTurnoverDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGamesandSAPWonDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colActiveSessionCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSessionCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardStartView As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardFinishView As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMemberSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTimedOutLowCashable As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastCashableDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barViewsessiondata As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDate As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
End Class
