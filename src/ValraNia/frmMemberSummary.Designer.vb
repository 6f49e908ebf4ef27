<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberSummary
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
        Me.barStart = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.barUpdateGrid = New DevExpress.XtraBars.BarButtonItem()
        Me.BarLayouts = New DevExpress.XtraBars.BarSubItem()
        Me.barSavelayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barSaveLayoutAs = New DevExpress.XtraBars.BarButtonItem()
        Me.barDeletelayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBreakByMachineType = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barScheduleReport = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewMemberSessions = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartdate = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartDate1 = New DevExpress.XtraBars.BarSubItem()
        Me.barPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.barViewsessiondata = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.ReportMemSessSumBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCash_In = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colElectronicFundsIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWon = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnover = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGames_Played = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketsOut = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAverageBet = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTimeatMachine = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        Me.DateFinder1 = New CRD.DateFinder()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportMemSessSumBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.BarPause, Me.barStartdate, Me.BarButtonItem1, Me.barStartDate1, Me.barPeriod1, Me.barUpdateGrid, Me.barStart, Me.BarSubItem1, Me.BarPrint, Me.barSavelayout, Me.barViewsessiondata, Me.barDeletelayout, Me.BarCheckItem1, Me.BarBreakByMachineType, Me.barScheduleReport, Me.barViewMemberSessions, Me.BarLayouts, Me.barSaveLayoutAs})
        Me.BarManager1.MaxItemId = 21
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStart), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barUpdateGrid, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLayouts), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSavelayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayoutAs, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barDeletelayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarPrint, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBreakByMachineType), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barScheduleReport, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewMemberSessions, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'barUpdateGrid
        '
        Me.barUpdateGrid.Caption = "Update Grid"
        Me.barUpdateGrid.Id = 7
        Me.barUpdateGrid.ImageOptions.Image = My.Resources.Resources._32_Users
        Me.barUpdateGrid.Name = "barUpdateGrid"
        '
        'BarLayouts
        '
        Me.BarLayouts.Caption = "No Layouts Saved     "
        Me.BarLayouts.Id = 19
        Me.BarLayouts.Name = "BarLayouts"
        Me.BarLayouts.Size = New System.Drawing.Size(120, 0)
        '
        'barSavelayout
        '
        Me.barSavelayout.Caption = "Save Layout"
        Me.barSavelayout.Id = 12
        Me.barSavelayout.ImageOptions.Image = My.Resources.Resources._32_Tab_Sheet_Edit
        Me.barSavelayout.Name = "barSavelayout"
        '
        'barSaveLayoutAs
        '
        Me.barSaveLayoutAs.Caption = "Add New Saved Layout"
        Me.barSaveLayoutAs.Id = 20
        Me.barSaveLayoutAs.ImageOptions.Image = My.Resources.Resources._32_Tab_Sheet_Add
        Me.barSaveLayoutAs.Name = "barSaveLayoutAs"
        '
        'barDeletelayout
        '
        Me.barDeletelayout.Caption = "Delete Current Layout"
        Me.barDeletelayout.Id = 14
        Me.barDeletelayout.ImageOptions.Image = My.Resources.Resources._32_Item_Delete
        Me.barDeletelayout.Name = "barDeletelayout"
        '
        'BarPrint
        '
        Me.BarPrint.Caption = "Print"
        Me.BarPrint.Id = 11
        Me.BarPrint.ImageOptions.Image = My.Resources.Resources._32_Print
        Me.BarPrint.Name = "BarPrint"
        '
        'BarBreakByMachineType
        '
        Me.BarBreakByMachineType.Caption = "Break Down By MachineType"
        Me.BarBreakByMachineType.Id = 16
        Me.BarBreakByMachineType.Name = "BarBreakByMachineType"
        '
        'barScheduleReport
        '
        Me.barScheduleReport.Caption = "Schedule Report"
        Me.barScheduleReport.Id = 17
        Me.barScheduleReport.ImageOptions.Image = My.Resources.Resources.History
        Me.barScheduleReport.Name = "barScheduleReport"
        '
        'barViewMemberSessions
        '
        Me.barViewMemberSessions.Caption = "View Member Sessions"
        Me.barViewMemberSessions.Id = 18
        Me.barViewMemberSessions.ImageOptions.Image = My.Resources.Resources._32_Window_View
        Me.barViewMemberSessions.Name = "barViewMemberSessions"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1591, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 718)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1591, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 678)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1591, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 678)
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
        'barViewsessiondata
        '
        Me.barViewsessiondata.Caption = "View Session Data"
        Me.barViewsessiondata.Id = 13
        Me.barViewsessiondata.ImageOptions.Image = My.Resources.Resources._32_Document_Purple
        Me.barViewsessiondata.Name = "barViewsessiondata"
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "BarCheckItem1"
        Me.BarCheckItem1.Id = 15
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'ReportMemSessSumBindingSource
        '
        Me.ReportMemSessSumBindingSource.DataSource = GetType(LorbeZo.DebugViews.ReportMemSessSum)
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.ReportMemSessSumBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(214, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1377, 678)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colMachineType, Me.colMemberId, Me.colMemberName, Me.colCash_In, Me.colTicketedFundsIn, Me.colElectronicFundsIn, Me.colGameAndSAPWon, Me.colTurnover, Me.colGames_Played, Me.colTicketsOut, Me.colAverageBet, Me.colTimeatMachine})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        '
        'colMachineType
        '
        Me.colMachineType.FieldName = "MachineType"
        Me.colMachineType.Name = "colMachineType"
        Me.colMachineType.Visible = True
        Me.colMachineType.VisibleIndex = 1
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 2
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "MemberName"
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 3
        '
        'colCash_In
        '
        Me.colCash_In.Caption = "Cash In"
        Me.colCash_In.DisplayFormat.FormatString = "{0:N02}"
        Me.colCash_In.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCash_In.FieldName = "Cash_In"
        Me.colCash_In.Name = "colCash_In"
        Me.colCash_In.Visible = True
        Me.colCash_In.VisibleIndex = 4
        '
        'colTicketedFundsIn
        '
        Me.colTicketedFundsIn.DisplayFormat.FormatString = "{0:N02}"
        Me.colTicketedFundsIn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketedFundsIn.FieldName = "TicketedFundsIn"
        Me.colTicketedFundsIn.Name = "colTicketedFundsIn"
        Me.colTicketedFundsIn.Visible = True
        Me.colTicketedFundsIn.VisibleIndex = 5
        '
        'colElectronicFundsIn
        '
        Me.colElectronicFundsIn.DisplayFormat.FormatString = "{0:N02}"
        Me.colElectronicFundsIn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colElectronicFundsIn.FieldName = "ElectronicFundsIn"
        Me.colElectronicFundsIn.Name = "colElectronicFundsIn"
        Me.colElectronicFundsIn.Visible = True
        Me.colElectronicFundsIn.VisibleIndex = 6
        '
        'colGameAndSAPWon
        '
        Me.colGameAndSAPWon.Caption = "Games and SAP Won"
        Me.colGameAndSAPWon.DisplayFormat.FormatString = "{0:N02}"
        Me.colGameAndSAPWon.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGameAndSAPWon.FieldName = "GameAndSAPWon"
        Me.colGameAndSAPWon.Name = "colGameAndSAPWon"
        Me.colGameAndSAPWon.Visible = True
        Me.colGameAndSAPWon.VisibleIndex = 7
        '
        'colTurnover
        '
        Me.colTurnover.DisplayFormat.FormatString = "{0:N02}"
        Me.colTurnover.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnover.FieldName = "Turnover"
        Me.colTurnover.Name = "colTurnover"
        Me.colTurnover.Visible = True
        Me.colTurnover.VisibleIndex = 8
        '
        'colGames_Played
        '
        Me.colGames_Played.Caption = "Games Played"
        Me.colGames_Played.DisplayFormat.FormatString = "{0:N00}"
        Me.colGames_Played.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGames_Played.FieldName = "Games_Played"
        Me.colGames_Played.Name = "colGames_Played"
        Me.colGames_Played.Visible = True
        Me.colGames_Played.VisibleIndex = 9
        '
        'colTicketsOut
        '
        Me.colTicketsOut.Caption = "Ticketed Funds Out"
        Me.colTicketsOut.DisplayFormat.FormatString = "{0:N02}"
        Me.colTicketsOut.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketsOut.FieldName = "TicketsOut"
        Me.colTicketsOut.Name = "colTicketsOut"
        Me.colTicketsOut.Visible = True
        Me.colTicketsOut.VisibleIndex = 10
        '
        'colAverageBet
        '
        Me.colAverageBet.DisplayFormat.FormatString = "{0:N03}"
        Me.colAverageBet.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colAverageBet.FieldName = "AverageBet"
        Me.colAverageBet.Name = "colAverageBet"
        Me.colAverageBet.Visible = True
        Me.colAverageBet.VisibleIndex = 11
        '
        'colTimeatMachine
        '
        Me.colTimeatMachine.DisplayFormat.FormatString = "dd\.hh\:mm\:ss"
        Me.colTimeatMachine.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colTimeatMachine.FieldName = "TimeatMachine"
        Me.colTimeatMachine.Name = "colTimeatMachine"
        Me.colTimeatMachine.Visible = True
        Me.colTimeatMachine.VisibleIndex = 12
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.DateFinder1)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidePanel1.Location = New System.Drawing.Point(0, 40)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(214, 678)
        Me.SidePanel1.TabIndex = 5
        Me.SidePanel1.Text = "SidePanel1"
        '
        'DateFinder1
        '
        Me.DateFinder1.BackColor = System.Drawing.Color.Transparent
        Me.DateFinder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateFinder1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DateFinder1.Location = New System.Drawing.Point(0, 0)
        Me.DateFinder1.Name = "DateFinder1"
        Me.DateFinder1.PeriodHolder = Nothing
        Me.DateFinder1.Size = New System.Drawing.Size(213, 288)
        Me.DateFinder1.TabIndex = 0
        '
        'frmMemberSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1591, 718)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmMemberSummary"
        Me.Text = "frmMemberSummary"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportMemSessSumBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barStart As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barUpdateGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSavelayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewsessiondata As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDeletelayout As DevExpress.XtraBars.BarButtonItem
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
    Friend WithEvents ReportMemSessSumBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BarBreakByMachineType As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents barScheduleReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewMemberSessions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarLayouts As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barSaveLayoutAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCash_In As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colElectronicFundsIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWon As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnover As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGames_Played As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketsOut As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTimeatMachine As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents DateFinder1 As CRD.DateFinder
    Friend WithEvents colAverageBet As DevExpress.XtraGrid.Columns.GridColumn
End Class
