<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAMCDebug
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
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.AAMeterdataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BarManager2 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.barSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStartDate = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.barstartTime = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTimeEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.barMinutes = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.barexpand = New DevExpress.XtraBars.BarButtonItem()
        Me.barexitme = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarToggleSwitchItem1 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem5 = New DevExpress.XtraBars.BarEditItem()
        Me.BarEditItem6 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemRatingControl1 = New DevExpress.XtraEditors.Repository.RepositoryItemRatingControl()
        Me.BarEditItem7 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarEditItem8 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarToggleSwitchItem2 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarButtonItem15 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem9 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.barpauseme = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem11 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarCreateTestggdata = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemToggleSwitch2 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.RepositoryItemDateEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.AAMeterdataGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebit_Non_Electronic = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebit_Electronic = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCredit_Electronic = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCredit_Cash = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketsOut = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGamesPlayed = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnover = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWasSplit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWatchGroupData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMatchedMeterData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHasGGData = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWon = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLongSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        Me.AMLongSessionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn16 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn17 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn18 = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.AAMeterdataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit5.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit3.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit4.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AAMeterdataGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel1.SuspendLayout()
        CType(Me.AMLongSessionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.Text = "Tools"
        '
        'AAMeterdataBindingSource
        '
        Me.AAMeterdataBindingSource.DataSource = GetType(ValraNia.MeterIxlero.AMCPresentation)
        '
        'BarManager2
        '
        Me.BarManager2.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager2.DockControls.Add(Me.BarDockControl1)
        Me.BarManager2.DockControls.Add(Me.BarDockControl2)
        Me.BarManager2.DockControls.Add(Me.BarDockControl3)
        Me.BarManager2.DockControls.Add(Me.BarDockControl4)
        Me.BarManager2.Form = Me
        Me.BarManager2.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem7, Me.barexitme, Me.BarButtonItem8, Me.BarToggleSwitchItem1, Me.BarButtonItem9, Me.BarButtonItem10, Me.BarSubItem1, Me.BarSubItem2, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarEditItem5, Me.BarEditItem6, Me.BarEditItem7, Me.BarEditItem8, Me.BarToggleSwitchItem2, Me.BarButtonItem13, Me.BarSubItem3, Me.BarSubItem4, Me.BarButtonItem14, Me.BarEditItem4, Me.BarButtonItem15, Me.BarEditItem9, Me.BarEditItem3, Me.barpauseme, Me.BarStartDate, Me.BarButtonItem5, Me.BarEditItem11, Me.barstartTime, Me.barMinutes, Me.barSaveLayout, Me.BarCreateTestggdata, Me.barexpand})
        Me.BarManager2.MaxItemId = 33
        Me.BarManager2.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEdit4, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit3, Me.RepositoryItemToggleSwitch2, Me.RepositoryItemSpinEdit1, Me.RepositoryItemDateEdit4, Me.RepositoryItemTextEdit2, Me.RepositoryItemDateEdit3, Me.RepositoryItemDateEdit5, Me.RepositoryItemTextEdit3, Me.RepositoryItemTimeEdit1, Me.RepositoryItemSpinEdit5})
        '
        'Bar2
        '
        Me.Bar2.BarName = "Tools"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayout, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.BarStartDate, "", False, True, True, 103, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.barstartTime, "", False, True, True, 174), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.barMinutes, "", False, True, True, 131, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.barexpand), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barexitme, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar2.Text = "Tools"
        '
        'barSaveLayout
        '
        Me.barSaveLayout.Caption = "Save Layout"
        Me.barSaveLayout.Id = 30
        Me.barSaveLayout.ImageOptions.Image = My.Resources.Resources.Mailing_Recipients_Save
        Me.barSaveLayout.Name = "barSaveLayout"
        '
        'BarStartDate
        '
        Me.BarStartDate.Caption = "Start Date Time"
        Me.BarStartDate.Edit = Me.RepositoryItemDateEdit5
        Me.BarStartDate.Id = 25
        Me.BarStartDate.Name = "BarStartDate"
        '
        'RepositoryItemDateEdit5
        '
        Me.RepositoryItemDateEdit5.AutoHeight = False
        Me.RepositoryItemDateEdit5.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit5.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit5.Name = "RepositoryItemDateEdit5"
        '
        'barstartTime
        '
        Me.barstartTime.Caption = "BarEditItem12"
        Me.barstartTime.Edit = Me.RepositoryItemTimeEdit1
        Me.barstartTime.Id = 28
        Me.barstartTime.Name = "barstartTime"
        '
        'RepositoryItemTimeEdit1
        '
        Me.RepositoryItemTimeEdit1.AutoHeight = False
        Me.RepositoryItemTimeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemTimeEdit1.DisplayFormat.FormatString = "HH:mm:ss"
        Me.RepositoryItemTimeEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEdit1.EditFormat.FormatString = "HH:mm:ss"
        Me.RepositoryItemTimeEdit1.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEdit1.MaskSettings.Set("mask", "HH:mm:ss")
        Me.RepositoryItemTimeEdit1.Name = "RepositoryItemTimeEdit1"
        Me.RepositoryItemTimeEdit1.TimeEditStyle = DevExpress.XtraEditors.Repository.TimeEditStyle.TouchUI
        '
        'barMinutes
        '
        Me.barMinutes.Caption = "Minutes"
        Me.barMinutes.Edit = Me.RepositoryItemSpinEdit5
        Me.barMinutes.Id = 29
        Me.barMinutes.Name = "barMinutes"
        '
        'RepositoryItemSpinEdit5
        '
        Me.RepositoryItemSpinEdit5.AutoHeight = False
        Me.RepositoryItemSpinEdit5.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit5.DisplayFormat.FormatString = "N00"
        Me.RepositoryItemSpinEdit5.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.RepositoryItemSpinEdit5.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.RepositoryItemSpinEdit5.IsFloatValue = False
        Me.RepositoryItemSpinEdit5.MaskSettings.Set("mask", "N00")
        Me.RepositoryItemSpinEdit5.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.RepositoryItemSpinEdit5.MinValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.RepositoryItemSpinEdit5.Name = "RepositoryItemSpinEdit5"
        '
        'barexpand
        '
        Me.barexpand.Caption = "Expand 1 mInute"
        Me.barexpand.Id = 32
        Me.barexpand.Name = "barexpand"
        '
        'barexitme
        '
        Me.barexitme.Caption = "Exit"
        Me.barexitme.Id = 1
        Me.barexitme.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barexitme.Name = "barexitme"
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Me.BarManager2
        Me.BarDockControl1.Size = New System.Drawing.Size(1126, 40)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 717)
        Me.BarDockControl2.Manager = Me.BarManager2
        Me.BarDockControl2.Size = New System.Drawing.Size(1126, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 40)
        Me.BarDockControl3.Manager = Me.BarManager2
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 677)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(1126, 40)
        Me.BarDockControl4.Manager = Me.BarManager2
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 677)
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Show Alerts"
        Me.BarButtonItem7.CausesValidation = True
        Me.BarButtonItem7.Id = 0
        Me.BarButtonItem7.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "Disconnect"
        Me.BarButtonItem8.Id = 2
        Me.BarButtonItem8.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarToggleSwitchItem1
        '
        Me.BarToggleSwitchItem1.Caption = "Is Sending Reply"
        Me.BarToggleSwitchItem1.Id = 3
        Me.BarToggleSwitchItem1.Name = "BarToggleSwitchItem1"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "Test"
        Me.BarButtonItem9.Id = 4
        Me.BarButtonItem9.ImageOptions.Image = My.Resources.Resources._32_Books
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "BarTestFile"
        Me.BarButtonItem10.Id = 5
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Periods"
        Me.BarSubItem1.Id = 6
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Start Dates"
        Me.BarSubItem2.Id = 7
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "Show History"
        Me.BarButtonItem11.Id = 8
        Me.BarButtonItem11.ImageOptions.Image = My.Resources.Resources.Layers
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "Show Data Before and After"
        Me.BarButtonItem12.Id = 9
        Me.BarButtonItem12.ImageOptions.Image = My.Resources.Resources._32_Window_View
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'BarEditItem5
        '
        Me.BarEditItem5.Caption = "BarEditItem1"
        Me.BarEditItem5.Edit = Nothing
        Me.BarEditItem5.Id = 10
        Me.BarEditItem5.Name = "BarEditItem5"
        '
        'BarEditItem6
        '
        Me.BarEditItem6.Caption = "BarEditItem1"
        Me.BarEditItem6.Edit = Me.RepositoryItemRatingControl1
        Me.BarEditItem6.Id = 11
        Me.BarEditItem6.Name = "BarEditItem6"
        '
        'RepositoryItemRatingControl1
        '
        Me.RepositoryItemRatingControl1.AutoHeight = False
        Me.RepositoryItemRatingControl1.Name = "RepositoryItemRatingControl1"
        '
        'BarEditItem7
        '
        Me.BarEditItem7.Caption = "Minutes Before and After"
        Me.BarEditItem7.Edit = Me.RepositoryItemSpinEdit3
        Me.BarEditItem7.Id = 12
        Me.BarEditItem7.Name = "BarEditItem7"
        '
        'RepositoryItemSpinEdit3
        '
        Me.RepositoryItemSpinEdit3.AutoHeight = False
        Me.RepositoryItemSpinEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit3.MaxValue = New Decimal(New Integer() {90, 0, 0, 0})
        Me.RepositoryItemSpinEdit3.Name = "RepositoryItemSpinEdit3"
        '
        'BarEditItem8
        '
        Me.BarEditItem8.Caption = "BarEditItem3"
        Me.BarEditItem8.Edit = Me.RepositoryItemSpinEdit4
        Me.BarEditItem8.Id = 13
        Me.BarEditItem8.Name = "BarEditItem8"
        '
        'RepositoryItemSpinEdit4
        '
        Me.RepositoryItemSpinEdit4.AutoHeight = False
        Me.RepositoryItemSpinEdit4.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit4.Name = "RepositoryItemSpinEdit4"
        '
        'BarToggleSwitchItem2
        '
        Me.BarToggleSwitchItem2.Caption = "Show Before and After"
        Me.BarToggleSwitchItem2.Id = 14
        Me.BarToggleSwitchItem2.Name = "BarToggleSwitchItem2"
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "View Report"
        Me.BarButtonItem13.Id = 15
        Me.BarButtonItem13.ImageOptions.Image = My.Resources.Resources._32_Print
        Me.BarButtonItem13.Name = "BarButtonItem13"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Start Date"
        Me.BarSubItem3.Id = 16
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "Period"
        Me.BarSubItem4.Id = 17
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.Caption = "Update View"
        Me.BarButtonItem14.Id = 18
        Me.BarButtonItem14.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarButtonItem14.Name = "BarButtonItem14"
        '
        'BarEditItem4
        '
        Me.BarEditItem4.Caption = "Number of Days"
        Me.BarEditItem4.Edit = Me.RepositoryItemSpinEdit1
        Me.BarEditItem4.Id = 19
        Me.BarEditItem4.Name = "BarEditItem4"
        '
        'RepositoryItemSpinEdit1
        '
        Me.RepositoryItemSpinEdit1.AutoHeight = False
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit1.MaskSettings.Set("mask", "d")
        Me.RepositoryItemSpinEdit1.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'BarButtonItem15
        '
        Me.BarButtonItem15.Caption = "BarButtonItem4"
        Me.BarButtonItem15.Id = 20
        Me.BarButtonItem15.Name = "BarButtonItem15"
        '
        'BarEditItem9
        '
        Me.BarEditItem9.Caption = "BarEditItem2"
        Me.BarEditItem9.Edit = Me.RepositoryItemTextEdit2
        Me.BarEditItem9.Id = 22
        Me.BarEditItem9.Name = "BarEditItem9"
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Caption = "Start Date"
        Me.BarEditItem3.Edit = Me.RepositoryItemDateEdit3
        Me.BarEditItem3.Id = 23
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'RepositoryItemDateEdit3
        '
        Me.RepositoryItemDateEdit3.AutoHeight = False
        Me.RepositoryItemDateEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit3.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit3.Name = "RepositoryItemDateEdit3"
        '
        'barpauseme
        '
        Me.barpauseme.Caption = "Pause"
        Me.barpauseme.Id = 24
        Me.barpauseme.ImageOptions.Image = My.Resources.Resources._32_Flag_Blue
        Me.barpauseme.ImageOptions.LargeImage = My.Resources.Resources._32_Flag_Blue
        Me.barpauseme.Name = "barpauseme"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "BarButtonItem5"
        Me.BarButtonItem5.Id = 26
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarEditItem11
        '
        Me.BarEditItem11.Caption = "BarEditItem11"
        Me.BarEditItem11.Edit = Me.RepositoryItemTextEdit3
        Me.BarEditItem11.Id = 27
        Me.BarEditItem11.Name = "BarEditItem11"
        '
        'RepositoryItemTextEdit3
        '
        Me.RepositoryItemTextEdit3.AutoHeight = False
        Me.RepositoryItemTextEdit3.Name = "RepositoryItemTextEdit3"
        '
        'BarCreateTestggdata
        '
        Me.BarCreateTestggdata.Caption = "Add Test GG Data"
        Me.BarCreateTestggdata.Id = 31
        Me.BarCreateTestggdata.ImageOptions.Image = My.Resources.Resources._32_Flag_Blue
        Me.BarCreateTestggdata.Name = "BarCreateTestggdata"
        '
        'RepositoryItemToggleSwitch2
        '
        Me.RepositoryItemToggleSwitch2.AutoHeight = False
        Me.RepositoryItemToggleSwitch2.Name = "RepositoryItemToggleSwitch2"
        Me.RepositoryItemToggleSwitch2.OffText = "Off"
        Me.RepositoryItemToggleSwitch2.OnText = "On"
        '
        'RepositoryItemDateEdit4
        '
        Me.RepositoryItemDateEdit4.AutoHeight = False
        Me.RepositoryItemDateEdit4.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit4.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit4.Name = "RepositoryItemDateEdit4"
        '
        'AAMeterdataGridControl
        '
        Me.AAMeterdataGridControl.DataSource = Me.AAMeterdataBindingSource
        Me.AAMeterdataGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AAMeterdataGridControl.Location = New System.Drawing.Point(0, 40)
        Me.AAMeterdataGridControl.MainView = Me.GridView1
        Me.AAMeterdataGridControl.Name = "AAMeterdataGridControl"
        Me.AAMeterdataGridControl.Size = New System.Drawing.Size(1126, 349)
        Me.AAMeterdataGridControl.TabIndex = 4
        Me.AAMeterdataGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colUpdateTime, Me.colGMID, Me.colDebit_Non_Electronic, Me.colDebit_Electronic, Me.colCredit_Electronic, Me.colCredit_Cash, Me.colTicketsOut, Me.colTicketedFundsIn, Me.colGamesPlayed, Me.colTurnover, Me.colWasSplit, Me.colWatchGroupData_ID, Me.colMatchedMeterData_ID, Me.colPrimaryKey, Me.colHasGGData, Me.colGameAndSAPWon, Me.colSession_ID, Me.colLongSession_ID})
        Me.GridView1.GridControl = Me.AAMeterdataGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsDetail.EnableMasterViewMode = False
        Me.GridView1.OptionsDetail.ShowDetailTabs = False
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'colUpdateTime
        '
        Me.colUpdateTime.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTime.FieldName = "UpdateTime"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.Visible = True
        Me.colUpdateTime.VisibleIndex = 0
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 1
        '
        'colDebit_Non_Electronic
        '
        Me.colDebit_Non_Electronic.FieldName = "Debit_Non_Electronic"
        Me.colDebit_Non_Electronic.Name = "colDebit_Non_Electronic"
        Me.colDebit_Non_Electronic.Visible = True
        Me.colDebit_Non_Electronic.VisibleIndex = 2
        '
        'colDebit_Electronic
        '
        Me.colDebit_Electronic.FieldName = "Debit_Electronic"
        Me.colDebit_Electronic.Name = "colDebit_Electronic"
        Me.colDebit_Electronic.Visible = True
        Me.colDebit_Electronic.VisibleIndex = 3
        '
        'colCredit_Electronic
        '
        Me.colCredit_Electronic.FieldName = "Credit_Electronic"
        Me.colCredit_Electronic.Name = "colCredit_Electronic"
        Me.colCredit_Electronic.Visible = True
        Me.colCredit_Electronic.VisibleIndex = 4
        '
        'colCredit_Cash
        '
        Me.colCredit_Cash.FieldName = "Credit_Cash"
        Me.colCredit_Cash.Name = "colCredit_Cash"
        Me.colCredit_Cash.Visible = True
        Me.colCredit_Cash.VisibleIndex = 5
        '
        'colTicketsOut
        '
        Me.colTicketsOut.FieldName = "TicketsOut"
        Me.colTicketsOut.Name = "colTicketsOut"
        Me.colTicketsOut.Visible = True
        Me.colTicketsOut.VisibleIndex = 6
        '
        'colTicketedFundsIn
        '
        Me.colTicketedFundsIn.FieldName = "TicketedFundsIn"
        Me.colTicketedFundsIn.Name = "colTicketedFundsIn"
        Me.colTicketedFundsIn.Visible = True
        Me.colTicketedFundsIn.VisibleIndex = 7
        '
        'colGamesPlayed
        '
        Me.colGamesPlayed.FieldName = "GamesPlayed"
        Me.colGamesPlayed.Name = "colGamesPlayed"
        Me.colGamesPlayed.Visible = True
        Me.colGamesPlayed.VisibleIndex = 8
        '
        'colTurnover
        '
        Me.colTurnover.FieldName = "Turnover"
        Me.colTurnover.Name = "colTurnover"
        Me.colTurnover.Visible = True
        Me.colTurnover.VisibleIndex = 9
        '
        'colWasSplit
        '
        Me.colWasSplit.FieldName = "WasSplit"
        Me.colWasSplit.Name = "colWasSplit"
        Me.colWasSplit.Visible = True
        Me.colWasSplit.VisibleIndex = 10
        '
        'colWatchGroupData_ID
        '
        Me.colWatchGroupData_ID.FieldName = "WatchGroupData_ID"
        Me.colWatchGroupData_ID.Name = "colWatchGroupData_ID"
        Me.colWatchGroupData_ID.Visible = True
        Me.colWatchGroupData_ID.VisibleIndex = 11
        '
        'colMatchedMeterData_ID
        '
        Me.colMatchedMeterData_ID.FieldName = "MatchedMeterData_ID"
        Me.colMatchedMeterData_ID.Name = "colMatchedMeterData_ID"
        Me.colMatchedMeterData_ID.Visible = True
        Me.colMatchedMeterData_ID.VisibleIndex = 12
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        Me.colPrimaryKey.Visible = True
        Me.colPrimaryKey.VisibleIndex = 13
        '
        'colHasGGData
        '
        Me.colHasGGData.FieldName = "HasGGData"
        Me.colHasGGData.Name = "colHasGGData"
        Me.colHasGGData.Visible = True
        Me.colHasGGData.VisibleIndex = 14
        '
        'colGameAndSAPWon
        '
        Me.colGameAndSAPWon.FieldName = "GameAndSAPWon"
        Me.colGameAndSAPWon.Name = "colGameAndSAPWon"
        Me.colGameAndSAPWon.Visible = True
        Me.colGameAndSAPWon.VisibleIndex = 15
        '
        'colSession_ID
        '
        Me.colSession_ID.FieldName = "Session_ID"
        Me.colSession_ID.Name = "colSession_ID"
        Me.colSession_ID.Visible = True
        Me.colSession_ID.VisibleIndex = 16
        '
        'colLongSession_ID
        '
        Me.colLongSession_ID.FieldName = "LongSession_ID"
        Me.colLongSession_ID.Name = "colLongSession_ID"
        Me.colLongSession_ID.Visible = True
        Me.colLongSession_ID.VisibleIndex = 17
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.GridControl1)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SidePanel1.Location = New System.Drawing.Point(0, 389)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(1126, 328)
        Me.SidePanel1.TabIndex = 9
        Me.SidePanel1.Text = "SidePanel1"
        '
        'AMLongSessionBindingSource
        '
        Me.AMLongSessionBindingSource.DataSource = GetType(ValraNia.MeterIxlero.AMCPresentation)
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.AMLongSessionBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 1)
        Me.GridControl1.MainView = Me.GridView2
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1126, 327)
        Me.GridControl1.TabIndex = 5
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumn10, Me.GridColumn11, Me.GridColumn12, Me.GridColumn13, Me.GridColumn14, Me.GridColumn15, Me.GridColumn16, Me.GridColumn17, Me.GridColumn18})
        Me.GridView2.GridControl = Me.GridControl1
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.Editable = False
        Me.GridView2.OptionsDetail.EnableMasterViewMode = False
        Me.GridView2.OptionsDetail.ShowDetailTabs = False
        Me.GridView2.OptionsView.ShowDetailButtons = False
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowIndicator = False
        '
        'GridColumn1
        '
        Me.GridColumn1.DisplayFormat.FormatString = "HH:mm:ss"
        Me.GridColumn1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridColumn1.FieldName = "UpdateTime"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.FieldName = "GMID"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridColumn3
        '
        Me.GridColumn3.FieldName = "Debit_Non_Electronic"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        '
        'GridColumn4
        '
        Me.GridColumn4.FieldName = "Debit_Electronic"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        '
        'GridColumn5
        '
        Me.GridColumn5.FieldName = "Credit_Electronic"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        '
        'GridColumn6
        '
        Me.GridColumn6.FieldName = "Credit_Cash"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 5
        '
        'GridColumn7
        '
        Me.GridColumn7.FieldName = "TicketsOut"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 6
        '
        'GridColumn8
        '
        Me.GridColumn8.FieldName = "TicketedFundsIn"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 7
        '
        'GridColumn9
        '
        Me.GridColumn9.FieldName = "GamesPlayed"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 8
        '
        'GridColumn10
        '
        Me.GridColumn10.FieldName = "Turnover"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 9
        '
        'GridColumn11
        '
        Me.GridColumn11.FieldName = "WasSplit"
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.Visible = True
        Me.GridColumn11.VisibleIndex = 10
        '
        'GridColumn12
        '
        Me.GridColumn12.FieldName = "WatchGroupData_ID"
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.Visible = True
        Me.GridColumn12.VisibleIndex = 11
        '
        'GridColumn13
        '
        Me.GridColumn13.FieldName = "MatchedMeterData_ID"
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.Visible = True
        Me.GridColumn13.VisibleIndex = 12
        '
        'GridColumn14
        '
        Me.GridColumn14.FieldName = "PrimaryKey"
        Me.GridColumn14.Name = "GridColumn14"
        Me.GridColumn14.Visible = True
        Me.GridColumn14.VisibleIndex = 13
        '
        'GridColumn15
        '
        Me.GridColumn15.FieldName = "HasGGData"
        Me.GridColumn15.Name = "GridColumn15"
        Me.GridColumn15.Visible = True
        Me.GridColumn15.VisibleIndex = 14
        '
        'GridColumn16
        '
        Me.GridColumn16.FieldName = "GameAndSAPWon"
        Me.GridColumn16.Name = "GridColumn16"
        Me.GridColumn16.Visible = True
        Me.GridColumn16.VisibleIndex = 15
        '
        'GridColumn17
        '
        Me.GridColumn17.FieldName = "Session_ID"
        Me.GridColumn17.Name = "GridColumn17"
        Me.GridColumn17.Visible = True
        Me.GridColumn17.VisibleIndex = 16
        '
        'GridColumn18
        '
        Me.GridColumn18.FieldName = "LongSession_ID"
        Me.GridColumn18.Name = "GridColumn18"
        Me.GridColumn18.Visible = True
        Me.GridColumn18.VisibleIndex = 17
        '
        'frmAMCDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1126, 717)
        Me.Controls.Add(Me.AAMeterdataGridControl)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "frmAMCDebug"
        Me.Text = "frmAMCDebug"
        CType(Me.AAMeterdataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit5.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit3.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit4.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AAMeterdataGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        CType(Me.AMLongSessionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AAMeterdataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarManager2 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barpauseme As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCreateTestggdata As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStartDate As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents barstartTime As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTimeEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents barMinutes As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents barexitme As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarToggleSwitchItem1 As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem5 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem6 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemRatingControl1 As DevExpress.XtraEditors.Repository.RepositoryItemRatingControl
    Friend WithEvents BarEditItem7 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarEditItem8 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarToggleSwitchItem2 As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem9 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem11 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemToggleSwitch2 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents RepositoryItemDateEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents barexpand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AAMeterdataGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebit_Non_Electronic As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebit_Electronic As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCredit_Electronic As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCredit_Cash As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketsOut As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGamesPlayed As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnover As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWasSplit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWatchGroupData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMatchedMeterData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHasGGData As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWon As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLongSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn15 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn16 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn17 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn18 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AMLongSessionBindingSource As System.Windows.Forms.BindingSource
End Class
