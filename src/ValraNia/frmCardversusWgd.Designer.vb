<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCardversusWgd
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
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BarManager2 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barpauseme = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStartDate = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.barstartTime = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTimeEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.barMinutes = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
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
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem11 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.barCreateTestGgRecord = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemToggleSwitch2 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.RepositoryItemDateEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.TempWGDataDirectBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TempWGDataDirectGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCash_In = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFunds_Out = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketsOut = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWatchGroupData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        Me.TempMemSessDirectBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TempMemSessDirectGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colGMID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberData_ID_In = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberSession_ID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardTimeStart = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardTimeFinish = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHasCardOut = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCash_In1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsIn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMovementStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHasLaterCardIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastWatchGroupData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTempMember_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMatchedFundInWGD_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPreviousWGD_ID = New DevExpress.XtraGrid.Columns.GridColumn()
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
        CType(Me.TempWGDataDirectBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempWGDataDirectGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel1.SuspendLayout()
        CType(Me.TempMemSessDirectBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempMemSessDirectGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'BarManager2
        '
        Me.BarManager2.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager2.DockControls.Add(Me.BarDockControl1)
        Me.BarManager2.DockControls.Add(Me.BarDockControl2)
        Me.BarManager2.DockControls.Add(Me.BarDockControl3)
        Me.BarManager2.DockControls.Add(Me.BarDockControl4)
        Me.BarManager2.Form = Me
        Me.BarManager2.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem7, Me.barexitme, Me.BarButtonItem8, Me.BarToggleSwitchItem1, Me.BarButtonItem9, Me.BarButtonItem10, Me.BarSubItem1, Me.BarSubItem2, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarEditItem5, Me.BarEditItem6, Me.BarEditItem7, Me.BarEditItem8, Me.BarToggleSwitchItem2, Me.BarButtonItem13, Me.BarSubItem3, Me.BarSubItem4, Me.BarButtonItem14, Me.BarEditItem4, Me.BarButtonItem15, Me.BarEditItem9, Me.BarEditItem3, Me.barpauseme, Me.BarStartDate, Me.BarButtonItem5, Me.BarEditItem11, Me.barstartTime, Me.barMinutes, Me.barCreateTestGgRecord})
        Me.BarManager2.MaxItemId = 31
        Me.BarManager2.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEdit4, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit3, Me.RepositoryItemToggleSwitch2, Me.RepositoryItemSpinEdit1, Me.RepositoryItemDateEdit4, Me.RepositoryItemTextEdit2, Me.RepositoryItemDateEdit3, Me.RepositoryItemDateEdit5, Me.RepositoryItemTextEdit3, Me.RepositoryItemTimeEdit1, Me.RepositoryItemSpinEdit5})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barpauseme, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.BarStartDate, "", False, True, True, 149, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.barstartTime, "", False, True, True, 174), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.barMinutes, "", False, True, True, 131, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barexitme, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barpauseme
        '
        Me.barpauseme.Caption = "Pause"
        Me.barpauseme.Id = 24
        Me.barpauseme.ImageOptions.Image = My.Resources.Resources._32_Flag_Blue
        Me.barpauseme.ImageOptions.LargeImage = My.Resources.Resources._32_Flag_Blue
        Me.barpauseme.Name = "barpauseme"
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
        Me.BarDockControl1.Size = New System.Drawing.Size(1459, 40)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 663)
        Me.BarDockControl2.Manager = Me.BarManager2
        Me.BarDockControl2.Size = New System.Drawing.Size(1459, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 40)
        Me.BarDockControl3.Manager = Me.BarManager2
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 623)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(1459, 40)
        Me.BarDockControl4.Manager = Me.BarManager2
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 623)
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
        'barCreateTestGgRecord
        '
        Me.barCreateTestGgRecord.Caption = "Create Test GG Record"
        Me.barCreateTestGgRecord.Id = 30
        Me.barCreateTestGgRecord.ImageOptions.Image = My.Resources.Resources._32_Flag_Blue
        Me.barCreateTestGgRecord.Name = "barCreateTestGgRecord"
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
        'Timer2
        '
        '
        'TempWGDataDirectBindingSource
        '
        Me.TempWGDataDirectBindingSource.DataSource = GetType(DAL.OBJ.TempWGDataDirect)
        '
        'TempWGDataDirectGridControl
        '
        Me.TempWGDataDirectGridControl.DataSource = Me.TempWGDataDirectBindingSource
        Me.TempWGDataDirectGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TempWGDataDirectGridControl.Location = New System.Drawing.Point(0, 0)
        Me.TempWGDataDirectGridControl.MainView = Me.GridView1
        Me.TempWGDataDirectGridControl.MenuManager = Me.BarManager2
        Me.TempWGDataDirectGridControl.Name = "TempWGDataDirectGridControl"
        Me.TempWGDataDirectGridControl.Size = New System.Drawing.Size(573, 623)
        Me.TempWGDataDirectGridControl.TabIndex = 5
        Me.TempWGDataDirectGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colGMID, Me.colMachineId1, Me.colUpdateTime, Me.colMemberSession_ID, Me.colCash_In, Me.colTicketedFundsIn, Me.colFunds_Out, Me.colPrimaryKey, Me.colTicketsOut, Me.colWatchGroupData_ID, Me.colMatchedFundInWGD_ID, Me.colPreviousWGD_ID})
        Me.GridView1.GridControl = Me.TempWGDataDirectGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 0
        '
        'colMachineId1
        '
        Me.colMachineId1.FieldName = "MachineId"
        Me.colMachineId1.Name = "colMachineId1"
        Me.colMachineId1.Visible = True
        Me.colMachineId1.VisibleIndex = 1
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
        'colMemberSession_ID
        '
        Me.colMemberSession_ID.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID.Name = "colMemberSession_ID"
        Me.colMemberSession_ID.Visible = True
        Me.colMemberSession_ID.VisibleIndex = 3
        '
        'colCash_In
        '
        Me.colCash_In.FieldName = "Cash_In"
        Me.colCash_In.Name = "colCash_In"
        Me.colCash_In.Visible = True
        Me.colCash_In.VisibleIndex = 4
        '
        'colTicketedFundsIn
        '
        Me.colTicketedFundsIn.FieldName = "TicketedFundsIn"
        Me.colTicketedFundsIn.Name = "colTicketedFundsIn"
        Me.colTicketedFundsIn.Visible = True
        Me.colTicketedFundsIn.VisibleIndex = 5
        '
        'colFunds_Out
        '
        Me.colFunds_Out.FieldName = "Funds_Out"
        Me.colFunds_Out.Name = "colFunds_Out"
        Me.colFunds_Out.Visible = True
        Me.colFunds_Out.VisibleIndex = 6
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        Me.colPrimaryKey.Visible = True
        Me.colPrimaryKey.VisibleIndex = 7
        '
        'colTicketsOut
        '
        Me.colTicketsOut.FieldName = "TicketsOut"
        Me.colTicketsOut.Name = "colTicketsOut"
        Me.colTicketsOut.Visible = True
        Me.colTicketsOut.VisibleIndex = 8
        '
        'colWatchGroupData_ID
        '
        Me.colWatchGroupData_ID.FieldName = "WatchGroupData_ID"
        Me.colWatchGroupData_ID.Name = "colWatchGroupData_ID"
        Me.colWatchGroupData_ID.Visible = True
        Me.colWatchGroupData_ID.VisibleIndex = 9
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.TempWGDataDirectGridControl)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidePanel1.Location = New System.Drawing.Point(0, 40)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(574, 623)
        Me.SidePanel1.TabIndex = 6
        Me.SidePanel1.Text = "SidePanel1"
        '
        'TempMemSessDirectBindingSource
        '
        Me.TempMemSessDirectBindingSource.DataSource = GetType(DAL.OBJ.TempMemSessDirect)
        '
        'TempMemSessDirectGridControl
        '
        Me.TempMemSessDirectGridControl.DataSource = Me.TempMemSessDirectBindingSource
        Me.TempMemSessDirectGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TempMemSessDirectGridControl.Location = New System.Drawing.Point(574, 40)
        Me.TempMemSessDirectGridControl.MainView = Me.GridView2
        Me.TempMemSessDirectGridControl.MenuManager = Me.BarManager2
        Me.TempMemSessDirectGridControl.Name = "TempMemSessDirectGridControl"
        Me.TempMemSessDirectGridControl.Size = New System.Drawing.Size(885, 623)
        Me.TempMemSessDirectGridControl.TabIndex = 6
        Me.TempMemSessDirectGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colGMID1, Me.colMemberData_ID_In, Me.colMemberName, Me.colMemberId, Me.colMachineId, Me.colMemberSession_ID1, Me.colCardTimeStart, Me.colCardTimeFinish, Me.colHasCardOut, Me.colCash_In1, Me.colTicketedFundsIn1, Me.colMovementStatus, Me.colHasLaterCardIn, Me.colLastWatchGroupData_ID, Me.colTempMember_ID})
        Me.GridView2.GridControl = Me.TempMemSessDirectGridControl
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowIndicator = False
        '
        'colGMID1
        '
        Me.colGMID1.FieldName = "GMID"
        Me.colGMID1.Name = "colGMID1"
        Me.colGMID1.Visible = True
        Me.colGMID1.VisibleIndex = 0
        '
        'colMemberData_ID_In
        '
        Me.colMemberData_ID_In.FieldName = "MemberData_ID_In"
        Me.colMemberData_ID_In.Name = "colMemberData_ID_In"
        Me.colMemberData_ID_In.Visible = True
        Me.colMemberData_ID_In.VisibleIndex = 1
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "MemberName"
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 2
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 3
        '
        'colMachineId
        '
        Me.colMachineId.FieldName = "MachineId"
        Me.colMachineId.Name = "colMachineId"
        Me.colMachineId.Visible = True
        Me.colMachineId.VisibleIndex = 4
        '
        'colMemberSession_ID1
        '
        Me.colMemberSession_ID1.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID1.Name = "colMemberSession_ID1"
        Me.colMemberSession_ID1.Visible = True
        Me.colMemberSession_ID1.VisibleIndex = 5
        '
        'colCardTimeStart
        '
        Me.colCardTimeStart.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colCardTimeStart.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardTimeStart.FieldName = "CardTimeStart"
        Me.colCardTimeStart.Name = "colCardTimeStart"
        Me.colCardTimeStart.Visible = True
        Me.colCardTimeStart.VisibleIndex = 6
        '
        'colCardTimeFinish
        '
        Me.colCardTimeFinish.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colCardTimeFinish.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardTimeFinish.FieldName = "CardTimeFinish"
        Me.colCardTimeFinish.Name = "colCardTimeFinish"
        Me.colCardTimeFinish.Visible = True
        Me.colCardTimeFinish.VisibleIndex = 7
        '
        'colHasCardOut
        '
        Me.colHasCardOut.FieldName = "HasCardOut"
        Me.colHasCardOut.Name = "colHasCardOut"
        Me.colHasCardOut.Visible = True
        Me.colHasCardOut.VisibleIndex = 8
        '
        'colCash_In1
        '
        Me.colCash_In1.FieldName = "Cash_In"
        Me.colCash_In1.Name = "colCash_In1"
        Me.colCash_In1.Visible = True
        Me.colCash_In1.VisibleIndex = 9
        '
        'colTicketedFundsIn1
        '
        Me.colTicketedFundsIn1.FieldName = "TicketedFundsIn"
        Me.colTicketedFundsIn1.Name = "colTicketedFundsIn1"
        Me.colTicketedFundsIn1.Visible = True
        Me.colTicketedFundsIn1.VisibleIndex = 10
        '
        'colMovementStatus
        '
        Me.colMovementStatus.FieldName = "MovementStatus"
        Me.colMovementStatus.Name = "colMovementStatus"
        Me.colMovementStatus.Visible = True
        Me.colMovementStatus.VisibleIndex = 11
        '
        'colHasLaterCardIn
        '
        Me.colHasLaterCardIn.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colHasLaterCardIn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colHasLaterCardIn.FieldName = "HasLaterCardIn"
        Me.colHasLaterCardIn.Name = "colHasLaterCardIn"
        Me.colHasLaterCardIn.Visible = True
        Me.colHasLaterCardIn.VisibleIndex = 12
        '
        'colLastWatchGroupData_ID
        '
        Me.colLastWatchGroupData_ID.FieldName = "LastWatchGroupData_ID"
        Me.colLastWatchGroupData_ID.Name = "colLastWatchGroupData_ID"
        Me.colLastWatchGroupData_ID.Visible = True
        Me.colLastWatchGroupData_ID.VisibleIndex = 13
        '
        'colTempMember_ID
        '
        Me.colTempMember_ID.FieldName = "TempMember_ID"
        Me.colTempMember_ID.Name = "colTempMember_ID"
        Me.colTempMember_ID.Visible = True
        Me.colTempMember_ID.VisibleIndex = 14
        '
        'colMatchedFundInWGD_ID
        '
        Me.colMatchedFundInWGD_ID.FieldName = "MatchedFundInWGD_ID"
        Me.colMatchedFundInWGD_ID.Name = "colMatchedFundInWGD_ID"
        Me.colMatchedFundInWGD_ID.Visible = True
        Me.colMatchedFundInWGD_ID.VisibleIndex = 10
        '
        'colPreviousWGD_ID
        '
        Me.colPreviousWGD_ID.FieldName = "PreviousWGD_ID"
        Me.colPreviousWGD_ID.Name = "colPreviousWGD_ID"
        Me.colPreviousWGD_ID.Visible = True
        Me.colPreviousWGD_ID.VisibleIndex = 11
        '
        'frmCardversusWgd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1459, 663)
        Me.Controls.Add(Me.TempMemSessDirectGridControl)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "frmCardversusWgd"
        Me.Text = "frmCardversusWgd"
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
        CType(Me.TempWGDataDirectBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempWGDataDirectGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        CType(Me.TempMemSessDirectBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempMemSessDirectGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Timer1 As Timer
    Friend WithEvents BarManager2 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barpauseme As DevExpress.XtraBars.BarButtonItem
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
    Friend WithEvents Timer2 As Timer
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents TempWGDataDirectGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents TempWGDataDirectBindingSource As BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents TempMemSessDirectGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents TempMemSessDirectBindingSource As BindingSource
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCash_In As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFunds_Out As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberSession_ID1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardTimeStart As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardTimeFinish As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHasCardOut As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCash_In1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsIn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMovementStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHasLaterCardIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastWatchGroupData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTempMember_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberData_ID_In As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketsOut As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWatchGroupData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barCreateTestGgRecord As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMatchedFundInWGD_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPreviousWGD_ID As DevExpress.XtraGrid.Columns.GridColumn
End Class
