<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemsummaryEditGrid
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
        Me.DateFinder1 = New CRD.DateFinder()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barStart = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.barUpdateGrid = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBreakByMachineType = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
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
        Me.BarPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barSavelayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewsessiondata = New DevExpress.XtraBars.BarButtonItem()
        Me.barDeletelayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.barScheduleReport = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewMemberSessions = New DevExpress.XtraBars.BarButtonItem()
        Me.ReportMemSessSumBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ReportMemSessSumGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportMemSessSumBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportMemSessSumGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DateFinder1
        '
        Me.DateFinder1.BackColor = System.Drawing.Color.Transparent
        Me.DateFinder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateFinder1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateFinder1.Location = New System.Drawing.Point(0, 40)
        Me.DateFinder1.Name = "DateFinder1"
        Me.DateFinder1.PeriodHolder = Nothing
        Me.DateFinder1.Size = New System.Drawing.Size(229, 678)
        Me.DateFinder1.TabIndex = 5
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.BarPause, Me.barStartdate, Me.BarButtonItem1, Me.barStartDate1, Me.barPeriod1, Me.barUpdateGrid, Me.barStart, Me.BarSubItem1, Me.BarPrint, Me.barSavelayout, Me.barViewsessiondata, Me.barDeletelayout, Me.BarCheckItem1, Me.BarBreakByMachineType, Me.barScheduleReport, Me.barViewMemberSessions, Me.barSave})
        Me.BarManager1.MaxItemId = 20
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStart), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barUpdateGrid, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBreakByMachineType), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'BarBreakByMachineType
        '
        Me.BarBreakByMachineType.Caption = "Break Down By MachineType"
        Me.BarBreakByMachineType.Id = 16
        Me.BarBreakByMachineType.Name = "BarBreakByMachineType"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.Id = 19
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1395, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 718)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1395, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(1395, 40)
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
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "BarCheckItem1"
        Me.BarCheckItem1.Id = 15
        Me.BarCheckItem1.Name = "BarCheckItem1"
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
        'ReportMemSessSumBindingSource
        '
        Me.ReportMemSessSumBindingSource.DataSource = GetType(LorbeZo.DebugViews.ReportMemSessSum)
        '
        'ReportMemSessSumGridControl
        '
        Me.ReportMemSessSumGridControl.DataSource = Me.ReportMemSessSumBindingSource
        Me.ReportMemSessSumGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportMemSessSumGridControl.Location = New System.Drawing.Point(229, 40)
        Me.ReportMemSessSumGridControl.MainView = Me.GridView1
        Me.ReportMemSessSumGridControl.Name = "ReportMemSessSumGridControl"
        Me.ReportMemSessSumGridControl.Size = New System.Drawing.Size(1166, 678)
        Me.ReportMemSessSumGridControl.TabIndex = 10
        Me.ReportMemSessSumGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.ReportMemSessSumGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'frmMemsummaryEditGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1395, 718)
        Me.Controls.Add(Me.ReportMemSessSumGridControl)
        Me.Controls.Add(Me.DateFinder1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmMemsummaryEditGrid"
        Me.Text = "frmMemberSummary"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportMemSessSumBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportMemSessSumGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DateFinder1 As CRD.DateFinder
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
    Friend WithEvents ReportMemSessSumGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ReportMemSessSumBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarBreakByMachineType As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents barScheduleReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewMemberSessions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
End Class
