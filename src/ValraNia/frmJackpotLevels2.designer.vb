<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJackpotLevels2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJackpotLevels2))
        Me.EGMJackpotLevelBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EGMJackpotLevelGridControl = New DevExpress.XtraGrid.GridControl()
        Me.gvEjl = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colJackpotLevel = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLevelName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLinkName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMaxJackpotString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colcurrentValueGaugeDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colhitsCounter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWinsMeterDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLikTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barStart = New DevExpress.XtraBars.BarButtonItem()
        Me.barIsSending = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.barshouldLog = New DevExpress.XtraBars.BarCheckItem()
        Me.BarSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BarDelete = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.EGMJackpotLevelBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EGMJackpotLevelGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvEjl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EGMJackpotLevelBindingSource
        '
        Me.EGMJackpotLevelBindingSource.DataSource = GetType(DAL.OBJ.EGMJackpotLevel)
        '
        'EGMJackpotLevelGridControl
        '
        Me.EGMJackpotLevelGridControl.DataSource = Me.EGMJackpotLevelBindingSource
        Me.EGMJackpotLevelGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EGMJackpotLevelGridControl.Location = New System.Drawing.Point(0, 40)
        Me.EGMJackpotLevelGridControl.MainView = Me.gvEjl
        Me.EGMJackpotLevelGridControl.Name = "EGMJackpotLevelGridControl"
        Me.EGMJackpotLevelGridControl.Size = New System.Drawing.Size(1302, 410)
        Me.EGMJackpotLevelGridControl.TabIndex = 1
        Me.EGMJackpotLevelGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvEjl})
        '
        'gvEjl
        '
        Me.gvEjl.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colMachineID, Me.colGMID, Me.colGameType, Me.colJackpotLevel, Me.colLevelName, Me.colLinkName, Me.colMachineTypeString, Me.colMaxJackpotString, Me.colcurrentValueGaugeDec, Me.colhitsCounter, Me.colWinsMeterDec, Me.colLikTypeString, Me.colLastUpdateTime})
        Me.gvEjl.GridControl = Me.EGMJackpotLevelGridControl
        Me.gvEjl.Name = "GridView1"
        Me.gvEjl.OptionsCustomization.AllowGroup = False
        Me.gvEjl.OptionsDetail.AllowZoomDetail = False
        Me.gvEjl.OptionsDetail.EnableMasterViewMode = False
        Me.gvEjl.OptionsDetail.ShowDetailTabs = False
        Me.gvEjl.OptionsView.ShowDetailButtons = False
        Me.gvEjl.OptionsView.ShowGroupPanel = False
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        Me.colSiteName.Width = 67
        '
        'colMachineID
        '
        Me.colMachineID.FieldName = "MachineID"
        Me.colMachineID.Name = "colMachineID"
        Me.colMachineID.Visible = True
        Me.colMachineID.VisibleIndex = 2
        Me.colMachineID.Width = 87
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 1
        Me.colGMID.Width = 86
        '
        'colGameType
        '
        Me.colGameType.FieldName = "GameType"
        Me.colGameType.Name = "colGameType"
        Me.colGameType.Visible = True
        Me.colGameType.VisibleIndex = 4
        Me.colGameType.Width = 60
        '
        'colJackpotLevel
        '
        Me.colJackpotLevel.FieldName = "JackpotLevel"
        Me.colJackpotLevel.Name = "colJackpotLevel"
        Me.colJackpotLevel.Visible = True
        Me.colJackpotLevel.VisibleIndex = 5
        Me.colJackpotLevel.Width = 86
        '
        'colLevelName
        '
        Me.colLevelName.FieldName = "LevelName"
        Me.colLevelName.Name = "colLevelName"
        Me.colLevelName.Visible = True
        Me.colLevelName.VisibleIndex = 6
        Me.colLevelName.Width = 86
        '
        'colLinkName
        '
        Me.colLinkName.FieldName = "LinkName"
        Me.colLinkName.Name = "colLinkName"
        Me.colLinkName.Visible = True
        Me.colLinkName.VisibleIndex = 3
        Me.colLinkName.Width = 160
        '
        'colMachineTypeString
        '
        Me.colMachineTypeString.Caption = "Machine Type"
        Me.colMachineTypeString.FieldName = "MachineTypeString"
        Me.colMachineTypeString.Name = "colMachineTypeString"
        Me.colMachineTypeString.Visible = True
        Me.colMachineTypeString.VisibleIndex = 7
        Me.colMachineTypeString.Width = 92
        '
        'colMaxJackpotString
        '
        Me.colMaxJackpotString.FieldName = "MaxJackpotString"
        Me.colMaxJackpotString.Name = "colMaxJackpotString"
        Me.colMaxJackpotString.Visible = True
        Me.colMaxJackpotString.VisibleIndex = 8
        Me.colMaxJackpotString.Width = 67
        '
        'colcurrentValueGaugeDec
        '
        Me.colcurrentValueGaugeDec.Caption = "Current Value Gauge"
        Me.colcurrentValueGaugeDec.FieldName = "currentValueGaugeDec"
        Me.colcurrentValueGaugeDec.Name = "colcurrentValueGaugeDec"
        Me.colcurrentValueGaugeDec.Visible = True
        Me.colcurrentValueGaugeDec.VisibleIndex = 9
        Me.colcurrentValueGaugeDec.Width = 127
        '
        'colhitsCounter
        '
        Me.colhitsCounter.Caption = "Hits Counter"
        Me.colhitsCounter.FieldName = "hitsCounter"
        Me.colhitsCounter.Name = "colhitsCounter"
        Me.colhitsCounter.Visible = True
        Me.colhitsCounter.VisibleIndex = 10
        Me.colhitsCounter.Width = 48
        '
        'colWinsMeterDec
        '
        Me.colWinsMeterDec.Caption = "Wins Meter"
        Me.colWinsMeterDec.FieldName = "WinsMeterDec"
        Me.colWinsMeterDec.Name = "colWinsMeterDec"
        Me.colWinsMeterDec.Visible = True
        Me.colWinsMeterDec.VisibleIndex = 11
        Me.colWinsMeterDec.Width = 105
        '
        'colLikTypeString
        '
        Me.colLikTypeString.Caption = "LinkType"
        Me.colLikTypeString.FieldName = "LikTypeString"
        Me.colLikTypeString.Name = "colLikTypeString"
        Me.colLikTypeString.Visible = True
        Me.colLikTypeString.VisibleIndex = 12
        Me.colLikTypeString.Width = 77
        '
        'colLastUpdateTime
        '
        Me.colLastUpdateTime.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colLastUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastUpdateTime.FieldName = "LastUpdateTime"
        Me.colLastUpdateTime.Name = "colLastUpdateTime"
        Me.colLastUpdateTime.OptionsColumn.AllowEdit = False
        Me.colLastUpdateTime.OptionsColumn.ReadOnly = True
        Me.colLastUpdateTime.Visible = True
        Me.colLastUpdateTime.VisibleIndex = 13
        Me.colLastUpdateTime.Width = 129
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barStart, Me.BarExit, Me.BarPause, Me.barIsSending, Me.barTest, Me.barshouldLog, Me.BarSaveLayout, Me.BarHistory, Me.BarDelete})
        Me.BarManager1.MaxItemId = 9
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarPause, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarPause
        '
        Me.BarPause.Caption = "Pause"
        Me.BarPause.Id = 2
        Me.BarPause.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarPause.Name = "BarPause"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1302, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 450)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1302, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 410)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1302, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 410)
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
        'BarSaveLayout
        '
        Me.BarSaveLayout.Caption = "Save Layout"
        Me.BarSaveLayout.Id = 6
        Me.BarSaveLayout.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.BarSaveLayout.Name = "BarSaveLayout"
        '
        'BarHistory
        '
        Me.BarHistory.Caption = "History"
        Me.BarHistory.Id = 7
        Me.BarHistory.ImageOptions.Image = My.Resources.Resources.History
        Me.BarHistory.Name = "BarHistory"
        '
        'Timer1
        '
        '
        'BarDelete
        '
        Me.BarDelete.Caption = "Delete"
        Me.BarDelete.Id = 8
        Me.BarDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.BarDelete.Name = "BarButtonItem1"
        '
        'frmJackpotLevels2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1302, 450)
        Me.Controls.Add(Me.EGMJackpotLevelGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmJackpotLevels2"
        Me.Text = "Jackpot Levels"
        CType(Me.EGMJackpotLevelBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EGMJackpotLevelGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvEjl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EGMJackpotLevelBindingSource As BindingSource
    Friend WithEvents EGMJackpotLevelGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEjl As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barStart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barIsSending As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barshouldLog As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents colMachineID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colJackpotLevel As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colhitsCounter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Timer1 As Timer
    Friend WithEvents colLinkName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colcurrentValueGaugeDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWinsMeterDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLevelName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMaxJackpotString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLikTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarDelete As DevExpress.XtraBars.BarButtonItem
End Class
