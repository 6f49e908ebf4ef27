<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWGDataLongSession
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
        Me.barSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barStart = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStop = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAdVance5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAdVanceHour = New DevExpress.XtraBars.BarButtonItem()
        Me.barRetardHour = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDateValue = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.barTimeValue = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTimeEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.barRetard5 = New DevExpress.XtraBars.BarButtonItem()
        Me.barOaddOneMinute = New DevExpress.XtraBars.BarButtonItem()
        Me.barfindoneRecord = New DevExpress.XtraBars.BarButtonItem()
        Me.WgDataPresentationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AACurrentMeterDataGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSession = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsinDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWonDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnoverDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashableDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsLinked = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMatchedFundInWGD_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPreviousWGD_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeterData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReadTimeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWasSplit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCredit_CashDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCredit_ElectronicDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHandpayAndVoucherDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLongSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCash_InDec = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WgDataPresentationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AACurrentMeterDataGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.BarDelete, Me.barStart, Me.BarStop, Me.BarAdVance5, Me.BarAdVanceHour, Me.barRetardHour, Me.BarButtonItem6, Me.BarDateValue, Me.barTimeValue, Me.barRetard5, Me.barOaddOneMinute, Me.barSaveLayout, Me.barfindoneRecord})
        Me.BarManager1.MaxItemId = 22
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemDateEdit1, Me.RepositoryItemTimeEdit1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSaveLayout
        '
        Me.barSaveLayout.Caption = "Save Layout"
        Me.barSaveLayout.Id = 20
        Me.barSaveLayout.ImageOptions.Image = My.Resources.Resources.Label_Green
        Me.barSaveLayout.Name = "barSaveLayout"
        '
        'barExit
        '
        Me.barExit.Caption = "Exit"
        Me.barExit.Id = 1
        Me.barExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barExit.Name = "barExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1392, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 737)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1392, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 697)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1392, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 697)
        '
        'BarDelete
        '
        Me.BarDelete.Caption = "Delete File"
        Me.BarDelete.Id = 9
        Me.BarDelete.ImageOptions.Image = My.Resources.Resources._32_Database_Delete
        Me.BarDelete.Name = "BarDelete"
        '
        'barStart
        '
        Me.barStart.Caption = "Start"
        Me.barStart.Id = 10
        Me.barStart.ImageOptions.Image = My.Resources.Resources._32_Flag_Purple
        Me.barStart.Name = "barStart"
        '
        'BarStop
        '
        Me.BarStop.Caption = "Stop"
        Me.BarStop.Id = 11
        Me.BarStop.ImageOptions.Image = My.Resources.Resources._32_Flag_Purple
        Me.BarStop.Name = "BarStop"
        '
        'BarAdVance5
        '
        Me.BarAdVance5.Caption = "Advance 5 Minutes"
        Me.BarAdVance5.Id = 12
        Me.BarAdVance5.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarAdVance5.Name = "BarAdVance5"
        '
        'BarAdVanceHour
        '
        Me.BarAdVanceHour.Caption = "Advance 1 Hour"
        Me.BarAdVanceHour.Id = 13
        Me.BarAdVanceHour.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarAdVanceHour.Name = "BarAdVanceHour"
        '
        'barRetardHour
        '
        Me.barRetardHour.Caption = "Retard 1 Hour"
        Me.barRetardHour.Id = 14
        Me.barRetardHour.ImageOptions.Image = My.Resources.Resources._32_DB_Previous
        Me.barRetardHour.Name = "barRetardHour"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "BarButtonItem6"
        Me.BarButtonItem6.Id = 15
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarDateValue
        '
        Me.BarDateValue.Caption = "BarEditItem1"
        Me.BarDateValue.Edit = Me.RepositoryItemDateEdit1
        Me.BarDateValue.Id = 16
        Me.BarDateValue.Name = "BarDateValue"
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        '
        'barTimeValue
        '
        Me.barTimeValue.Caption = "BarEditItem2"
        Me.barTimeValue.Edit = Me.RepositoryItemTimeEdit1
        Me.barTimeValue.Id = 17
        Me.barTimeValue.Name = "barTimeValue"
        '
        'RepositoryItemTimeEdit1
        '
        Me.RepositoryItemTimeEdit1.AutoHeight = False
        Me.RepositoryItemTimeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemTimeEdit1.Name = "RepositoryItemTimeEdit1"
        '
        'barRetard5
        '
        Me.barRetard5.Caption = "retard 5 Minutes"
        Me.barRetard5.Id = 18
        Me.barRetard5.ImageOptions.Image = My.Resources.Resources._32_DB_Previous
        Me.barRetard5.Name = "barRetard5"
        '
        'barOaddOneMinute
        '
        Me.barOaddOneMinute.Caption = "Add One Minute"
        Me.barOaddOneMinute.Id = 19
        Me.barOaddOneMinute.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.barOaddOneMinute.Name = "barOaddOneMinute"
        '
        'barfindoneRecord
        '
        Me.barfindoneRecord.Caption = "Find One Record"
        Me.barfindoneRecord.Id = 21
        Me.barfindoneRecord.ImageOptions.Image = My.Resources.Resources._32_Document_Search
        Me.barfindoneRecord.Name = "barfindoneRecord"
        '
        'WgDataPresentationBindingSource
        '
        Me.WgDataPresentationBindingSource.DataSource = GetType(Dailysessions.WgDataPresentation)
        '
        'AACurrentMeterDataGridControl
        '
        Me.AACurrentMeterDataGridControl.DataSource = Me.WgDataPresentationBindingSource
        Me.AACurrentMeterDataGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AACurrentMeterDataGridControl.Location = New System.Drawing.Point(0, 40)
        Me.AACurrentMeterDataGridControl.MainView = Me.GridView1
        Me.AACurrentMeterDataGridControl.MenuManager = Me.BarManager1
        Me.AACurrentMeterDataGridControl.Name = "AACurrentMeterDataGridControl"
        Me.AACurrentMeterDataGridControl.Size = New System.Drawing.Size(1392, 697)
        Me.AACurrentMeterDataGridControl.TabIndex = 5
        Me.AACurrentMeterDataGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colSession, Me.colUpdateTime, Me.colGMID, Me.colCash_InDec, Me.colTotalFundsInDec, Me.colTicketFundsinDec, Me.colTotalFundsOutDec, Me.colTicketFundsOutDec, Me.colGameAndSAPWonDec, Me.colTurnoverDec, Me.colCashableDec, Me.colIsLinked, Me.colMatchedFundInWGD_ID, Me.colPreviousWGD_ID, Me.colMeterData_ID, Me.colSession_ID, Me.colReadTimeString, Me.colWasSplit, Me.colCredit_CashDec, Me.colCredit_ElectronicDec, Me.colHandpayAndVoucherDec, Me.colPrimaryKey, Me.colLongSession_ID})
        Me.GridView1.GridControl = Me.AACurrentMeterDataGridControl
        Me.GridView1.GroupCount = 1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colSession, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        '
        'colSession
        '
        Me.colSession.FieldName = "Session"
        Me.colSession.Name = "colSession"
        Me.colSession.Visible = True
        Me.colSession.VisibleIndex = 1
        '
        'colUpdateTime
        '
        Me.colUpdateTime.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTime.FieldName = "UpdateTime"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.Visible = True
        Me.colUpdateTime.VisibleIndex = 2
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 1
        '
        'colTotalFundsInDec
        '
        Me.colTotalFundsInDec.Caption = "Total Funds In"
        Me.colTotalFundsInDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTotalFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsInDec.FieldName = "TotalFundsInDec"
        Me.colTotalFundsInDec.Name = "colTotalFundsInDec"
        Me.colTotalFundsInDec.Visible = True
        Me.colTotalFundsInDec.VisibleIndex = 3
        '
        'colTicketFundsinDec
        '
        Me.colTicketFundsinDec.Caption = "Ticketed Funds In "
        Me.colTicketFundsinDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTicketFundsinDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsinDec.FieldName = "TicketFundsinDec"
        Me.colTicketFundsinDec.Name = "colTicketFundsinDec"
        Me.colTicketFundsinDec.Visible = True
        Me.colTicketFundsinDec.VisibleIndex = 5
        '
        'colTotalFundsOutDec
        '
        Me.colTotalFundsOutDec.Caption = "Total Funds Out"
        Me.colTotalFundsOutDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTotalFundsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsOutDec.FieldName = "TotalFundsOutDec"
        Me.colTotalFundsOutDec.Name = "colTotalFundsOutDec"
        Me.colTotalFundsOutDec.Visible = True
        Me.colTotalFundsOutDec.VisibleIndex = 7
        '
        'colTicketFundsOutDec
        '
        Me.colTicketFundsOutDec.Caption = "Ticketed Funds Out"
        Me.colTicketFundsOutDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTicketFundsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsOutDec.FieldName = "TicketFundsOutDec"
        Me.colTicketFundsOutDec.Name = "colTicketFundsOutDec"
        Me.colTicketFundsOutDec.Visible = True
        Me.colTicketFundsOutDec.VisibleIndex = 6
        '
        'colGameAndSAPWonDec
        '
        Me.colGameAndSAPWonDec.Caption = "GameAndSAPWon"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatString = "#,0.00"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGameAndSAPWonDec.FieldName = "GameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Name = "colGameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Visible = True
        Me.colGameAndSAPWonDec.VisibleIndex = 9
        '
        'colTurnoverDec
        '
        Me.colTurnoverDec.Caption = "Turnover"
        Me.colTurnoverDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTurnoverDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnoverDec.FieldName = "TurnoverDec"
        Me.colTurnoverDec.Name = "colTurnoverDec"
        Me.colTurnoverDec.Visible = True
        Me.colTurnoverDec.VisibleIndex = 8
        '
        'colCashableDec
        '
        Me.colCashableDec.Caption = "Cashable"
        Me.colCashableDec.DisplayFormat.FormatString = "#,0.00"
        Me.colCashableDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCashableDec.FieldName = "CashableDec"
        Me.colCashableDec.Name = "colCashableDec"
        Me.colCashableDec.Visible = True
        Me.colCashableDec.VisibleIndex = 10
        '
        'colIsLinked
        '
        Me.colIsLinked.Caption = "Is Linked"
        Me.colIsLinked.FieldName = "IsLinked"
        Me.colIsLinked.Name = "colIsLinked"
        Me.colIsLinked.Visible = True
        Me.colIsLinked.VisibleIndex = 11
        '
        'colMatchedFundInWGD_ID
        '
        Me.colMatchedFundInWGD_ID.FieldName = "MatchedFundInWGD_ID"
        Me.colMatchedFundInWGD_ID.Name = "colMatchedFundInWGD_ID"
        Me.colMatchedFundInWGD_ID.Visible = True
        Me.colMatchedFundInWGD_ID.VisibleIndex = 13
        '
        'colPreviousWGD_ID
        '
        Me.colPreviousWGD_ID.FieldName = "PreviousWGD_ID"
        Me.colPreviousWGD_ID.Name = "colPreviousWGD_ID"
        Me.colPreviousWGD_ID.Visible = True
        Me.colPreviousWGD_ID.VisibleIndex = 12
        '
        'colMeterData_ID
        '
        Me.colMeterData_ID.FieldName = "MeterData_ID"
        Me.colMeterData_ID.Name = "colMeterData_ID"
        Me.colMeterData_ID.Visible = True
        Me.colMeterData_ID.VisibleIndex = 14
        '
        'colSession_ID
        '
        Me.colSession_ID.FieldName = "Session_ID"
        Me.colSession_ID.Name = "colSession_ID"
        '
        'colReadTimeString
        '
        Me.colReadTimeString.FieldName = "ReadTimeString"
        Me.colReadTimeString.Name = "colReadTimeString"
        '
        'colWasSplit
        '
        Me.colWasSplit.FieldName = "WasSplit"
        Me.colWasSplit.Name = "colWasSplit"
        '
        'colCredit_CashDec
        '
        Me.colCredit_CashDec.FieldName = "Credit_CashDec"
        Me.colCredit_CashDec.Name = "colCredit_CashDec"
        '
        'colCredit_ElectronicDec
        '
        Me.colCredit_ElectronicDec.FieldName = "Credit_ElectronicDec"
        Me.colCredit_ElectronicDec.Name = "colCredit_ElectronicDec"
        '
        'colHandpayAndVoucherDec
        '
        Me.colHandpayAndVoucherDec.FieldName = "HandpayAndVoucherDec"
        Me.colHandpayAndVoucherDec.Name = "colHandpayAndVoucherDec"
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        '
        'colLongSession_ID
        '
        Me.colLongSession_ID.FieldName = "LongSession_ID"
        Me.colLongSession_ID.Name = "colLongSession_ID"
        '
        'colCash_InDec
        '
        Me.colCash_InDec.Caption = "Cash In"
        Me.colCash_InDec.FieldName = "Cash_InDec"
        Me.colCash_InDec.Name = "colCash_InDec"
        Me.colCash_InDec.Visible = True
        Me.colCash_InDec.VisibleIndex = 4
        '
        'frmWGDataLongSession
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1392, 737)
        Me.Controls.Add(Me.AACurrentMeterDataGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmWGDataLongSession"
        Me.Text = "Grouped Session Permanent Data"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WgDataPresentationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AACurrentMeterDataGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barStart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarAdVance5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarAdVanceHour As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barOaddOneMinute As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barRetardHour As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barRetard5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDateValue As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents barTimeValue As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTimeEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AACurrentMeterDataGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents WgDataPresentationBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsinDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashableDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReadTimeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWasSplit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCredit_CashDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCredit_ElectronicDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHandpayAndVoucherDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSession As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLongSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWonDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsLinked As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barfindoneRecord As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMatchedFundInWGD_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPreviousWGD_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMeterData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCash_InDec As DevExpress.XtraGrid.Columns.GridColumn
End Class
