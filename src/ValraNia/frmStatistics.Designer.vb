<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatistics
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
        Me.FundsInTurnoverDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.rsBeforeAfter = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarDateStart = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.BarNumberofDays = New DevExpress.XtraBars.BarEditItem()
        Me.rsenuberofDays = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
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
        Me.rideStartDate = New DevExpress.XtraEditors.Repository.RepositoryItemRatingControl()
        Me.BaMinutesBeforeafter = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.barshowbeforeafter = New DevExpress.XtraBars.BarEditItem()
        Me.rssbeforeafter = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.Barshowall = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barprintReport = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartdate1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarUpdateview = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.barPause = New DevExpress.XtraBars.BarButtonItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInTurnoverDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rsenuberofDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rideStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.FundsInTurnoverDataBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rsBeforeAfter})
        Me.GridControl1.Size = New System.Drawing.Size(1310, 608)
        Me.GridControl1.TabIndex = 8
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'FundsInTurnoverDataBindingSource
        '
        Me.FundsInTurnoverDataBindingSource.DataSource = GetType(DAL.OBJ.FundsInTurnover)
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'rsBeforeAfter
        '
        Me.rsBeforeAfter.AutoHeight = False
        Me.rsBeforeAfter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rsBeforeAfter.Name = "rsBeforeAfter"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barShowAlerts, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest, Me.BarButtonItem1, Me.BarPeriod, Me.barStartdates, Me.BarButtonItem2, Me.BarButtonItem3, Me.spMinutesBeforeAfter, Me.BarEditItem1, Me.BaMinutesBeforeafter, Me.barshowbeforeafter, Me.Barshowall, Me.barprintReport, Me.barStartdate1, Me.BarPeriod1, Me.BarUpdateview, Me.BarNumberofDays, Me.BarButtonItem4, Me.BarEditItem2, Me.BarDateStart, Me.barPause})
        Me.BarManager1.MaxItemId = 25
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rssbeforeafter, Me.rideStartDate, Me.RepositoryItemSpinEdit2, Me.RepositoryItemToggleSwitch1, Me.rsenuberofDays, Me.RepositoryItemDateEdit1, Me.RepositoryItemTextEdit1, Me.RepositoryItemDateEdit2})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.Width Or DevExpress.XtraBars.BarLinkUserDefines.PaintStyle), DevExpress.XtraBars.BarLinkUserDefines), Me.BarDateStart, "", False, True, True, 102, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarNumberofDays, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barPause, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarDateStart
        '
        Me.BarDateStart.Caption = "Start Date"
        Me.BarDateStart.Edit = Me.RepositoryItemDateEdit2
        Me.BarDateStart.Id = 23
        Me.BarDateStart.Name = "BarDateStart"
        '
        'RepositoryItemDateEdit2
        '
        Me.RepositoryItemDateEdit2.AutoHeight = False
        Me.RepositoryItemDateEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit2.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit2.Name = "RepositoryItemDateEdit2"
        '
        'BarNumberofDays
        '
        Me.BarNumberofDays.Caption = "Number of Days"
        Me.BarNumberofDays.Edit = Me.rsenuberofDays
        Me.BarNumberofDays.Id = 19
        Me.BarNumberofDays.Name = "BarNumberofDays"
        '
        'rsenuberofDays
        '
        Me.rsenuberofDays.AutoHeight = False
        Me.rsenuberofDays.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rsenuberofDays.MaskSettings.Set("mask", "d")
        Me.rsenuberofDays.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.rsenuberofDays.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.rsenuberofDays.Name = "rsenuberofDays"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1310, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 648)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1310, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 608)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1310, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 608)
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
        Me.BarButtonItem1.Name = "BarButtonItem1"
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
        Me.BarEditItem1.Edit = Me.rideStartDate
        Me.BarEditItem1.Id = 11
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'rideStartDate
        '
        Me.rideStartDate.AutoHeight = False
        Me.rideStartDate.Name = "rideStartDate"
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
        'Barshowall
        '
        Me.Barshowall.Caption = "Show Before and After"
        Me.Barshowall.Id = 14
        Me.Barshowall.Name = "Barshowall"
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
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "BarButtonItem4"
        Me.BarButtonItem4.Id = 20
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem2.Id = 22
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemToggleSwitch1
        '
        Me.RepositoryItemToggleSwitch1.AutoHeight = False
        Me.RepositoryItemToggleSwitch1.Name = "RepositoryItemToggleSwitch1"
        Me.RepositoryItemToggleSwitch1.OffText = "Off"
        Me.RepositoryItemToggleSwitch1.OnText = "On"
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        '
        'barPause
        '
        Me.barPause.Caption = "Pause"
        Me.barPause.Id = 24
        Me.barPause.ImageOptions.Image = My.Resources.Resources._32_Flag_Blue
        Me.barPause.ImageOptions.LargeImage = My.Resources.Resources._32_Flag_Blue
        Me.barPause.Name = "barPause"
        '
        'frmStatistics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1310, 648)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmStatistics"
        Me.Text = "frmStatistics"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInTurnoverDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rsBeforeAfter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rsenuberofDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rideStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents rsBeforeAfter As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barStartdate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarUpdateview As DevExpress.XtraBars.BarButtonItem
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
    Friend WithEvents rideStartDate As DevExpress.XtraEditors.Repository.RepositoryItemRatingControl
    Friend WithEvents BaMinutesBeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents barshowbeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rssbeforeafter As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents Barshowall As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barprintReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents FundsInTurnoverDataBindingSource As BindingSource
    Friend WithEvents BarNumberofDays As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rsenuberofDays As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarDateStart As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents barPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Timer1 As Timer
End Class
