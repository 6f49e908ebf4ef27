<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJackPotWarnings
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
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barStart = New DevExpress.XtraBars.BarButtonItem()
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.barIsSending = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.barshouldLog = New DevExpress.XtraBars.BarCheckItem()
        Me.BarSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.EGMJackpotLevelBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colJackpotLevel = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colJackpotWarnPercent = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLevelName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMaxJackpot = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EGMJackpotLevelBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barStart, Me.BarExit, Me.BarPause, Me.barIsSending, Me.barTest, Me.barshouldLog, Me.BarSaveLayout, Me.BarHistory})
        Me.BarManager1.MaxItemId = 8
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(968, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 450)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(968, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(968, 40)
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
        'BarPause
        '
        Me.BarPause.Caption = "Pause"
        Me.BarPause.Id = 2
        Me.BarPause.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarPause.Name = "BarPause"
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
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.EGMJackpotLevelBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(968, 410)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'EGMJackpotLevelBindingSource
        '
        Me.EGMJackpotLevelBindingSource.DataSource = GetType(DAL.OBJ.EGMJackpotLevel)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colGMID, Me.colMachineID, Me.colJackpotLevel, Me.colMachineTypeString, Me.colLevelName, Me.colJackpotWarnPercent, Me.colMaxJackpot})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.OptionsColumn.AllowEdit = False
        Me.colSiteName.OptionsColumn.ReadOnly = True
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        Me.colSiteName.Width = 122
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.OptionsColumn.AllowEdit = False
        Me.colGMID.OptionsColumn.ReadOnly = True
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 1
        Me.colGMID.Width = 122
        '
        'colMachineID
        '
        Me.colMachineID.FieldName = "MachineID"
        Me.colMachineID.Name = "colMachineID"
        Me.colMachineID.OptionsColumn.AllowEdit = False
        Me.colMachineID.OptionsColumn.ReadOnly = True
        Me.colMachineID.Visible = True
        Me.colMachineID.VisibleIndex = 2
        Me.colMachineID.Width = 87
        '
        'colJackpotLevel
        '
        Me.colJackpotLevel.FieldName = "JackpotLevel"
        Me.colJackpotLevel.Name = "colJackpotLevel"
        Me.colJackpotLevel.OptionsColumn.AllowEdit = False
        Me.colJackpotLevel.OptionsColumn.ReadOnly = True
        Me.colJackpotLevel.Visible = True
        Me.colJackpotLevel.VisibleIndex = 3
        Me.colJackpotLevel.Width = 76
        '
        'colMachineTypeString
        '
        Me.colMachineTypeString.Caption = "Machine Type"
        Me.colMachineTypeString.FieldName = "MachineTypeString"
        Me.colMachineTypeString.Name = "colMachineTypeString"
        Me.colMachineTypeString.OptionsColumn.AllowEdit = False
        Me.colMachineTypeString.OptionsColumn.ReadOnly = True
        Me.colMachineTypeString.Visible = True
        Me.colMachineTypeString.VisibleIndex = 4
        Me.colMachineTypeString.Width = 90
        '
        'colJackpotWarnPercent
        '
        Me.colJackpotWarnPercent.Caption = "Jackpot Warning Percent"
        Me.colJackpotWarnPercent.DisplayFormat.FormatString = "P2"
        Me.colJackpotWarnPercent.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colJackpotWarnPercent.FieldName = "DisplayJackpotWarnPercent"
        Me.colJackpotWarnPercent.Name = "colJackpotWarnPercent"
        Me.colJackpotWarnPercent.Visible = True
        Me.colJackpotWarnPercent.VisibleIndex = 6
        Me.colJackpotWarnPercent.Width = 173
        '
        'colLevelName
        '
        Me.colLevelName.FieldName = "LevelName"
        Me.colLevelName.Name = "colLevelName"
        Me.colLevelName.Visible = True
        Me.colLevelName.VisibleIndex = 5
        Me.colLevelName.Width = 151
        '
        'colMaxJackpot
        '
        Me.colMaxJackpot.FieldName = "MaxJackpot"
        Me.colMaxJackpot.Name = "colMaxJackpot"
        Me.colMaxJackpot.Visible = True
        Me.colMaxJackpot.VisibleIndex = 7
        Me.colMaxJackpot.Width = 122
        '
        'frmJackPotWarnings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 450)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmJackPotWarnings"
        Me.Text = "Jackpot Warnings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EGMJackpotLevelBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barStart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barIsSending As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barshouldLog As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents EGMJackpotLevelBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colJackpotLevel As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colJackpotWarnPercent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLevelName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMaxJackpot As DevExpress.XtraGrid.Columns.GridColumn
End Class
