<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAmlSettings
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
        Me.components = New System.ComponentModel.Container
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem
        Me.barEdit = New DevExpress.XtraBars.BarButtonItem
        Me.BarDelete = New DevExpress.XtraBars.BarButtonItem
        Me.BarClone = New DevExpress.XtraBars.BarButtonItem
        Me.barExit = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.BarSave = New DevExpress.XtraBars.BarButtonItem
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.AMlSettingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colGroupName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colMachineTypeString = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colGreenThreshold = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colOrangeThreshold = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colRedThreshhold = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colWinsToCashOutPercentThreshold = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colCashOutWeighting = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colFundsInThreshold = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colFundsInWeighting = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colTurnoverToFundsInWeighting = New DevExpress.XtraGrid.Columns.GridColumn
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMlSettingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSave, Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.BarAdd, Me.barEdit, Me.BarDelete, Me.BarClone, Me.BarButtonItem1})
        Me.BarManager1.MaxItemId = 10
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarAdd, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarClone, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1)})
        Me.Bar1.Text = "Tools"
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "AddLinkEgm Connection"
        Me.BarAdd.Id = 4
        Me.BarAdd.ImageOptions.Image = My.Resources.Resources.Plus
        Me.BarAdd.Name = "BarAdd"
        '
        'barEdit
        '
        Me.barEdit.Caption = "Edit Aml Setting"
        Me.barEdit.Id = 6
        Me.barEdit.ImageOptions.Image = My.Resources.Resources._32_Pencil
        Me.barEdit.Name = "barEdit"
        '
        'BarDelete
        '
        Me.BarDelete.Caption = "Delete AML Setting"
        Me.BarDelete.Id = 7
        Me.BarDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.BarDelete.Name = "BarDelete"
        '
        'BarClone
        '
        Me.BarClone.Caption = "Clone AML Setting"
        Me.BarClone.Id = 8
        Me.BarClone.ImageOptions.Image = My.Resources.Resources.Database_Add
        Me.BarClone.Name = "BarClone"
        '
        'barExit
        '
        Me.barExit.Caption = "Exit"
        Me.barExit.Id = 2
        Me.barExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barExit.Name = "barExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1207, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 719)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1207, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 679)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1207, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 679)
        '
        'BarSave
        '
        Me.BarSave.Caption = "Save"
        Me.BarSave.CausesValidation = True
        Me.BarSave.Id = 0
        Me.BarSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.BarSave.Name = "BarSave"
        '
        'BarDisconnect
        '
        Me.BarDisconnect.Caption = "Disconnect"
        Me.BarDisconnect.Id = 1
        Me.BarDisconnect.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarDisconnect.Name = "BarDisconnect"
        '
        'barLogPath
        '
        Me.barLogPath.Caption = "Set Log File Path"
        Me.barLogPath.Id = 3
        Me.barLogPath.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.barLogPath.Name = "barLogPath"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.AMlSettingBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1207, 679)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'AMlSettingBindingSource
        '
        Me.AMlSettingBindingSource.DataSource = GetType(Global.DAL.OBJ.AMLSetting)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colGroupName, Me.colMachineTypeString, Me.colGreenThreshold, Me.colOrangeThreshold, Me.colRedThreshhold, Me.colWinsToCashOutPercentThreshold, Me.colCashOutWeighting, Me.colFundsInThreshold, Me.colFundsInWeighting, Me.colTurnoverToFundsInWeighting})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        Me.colSiteName.Width = 137
        '
        'colGroupName
        '
        Me.colGroupName.FieldName = "GroupName"
        Me.colGroupName.Name = "colGroupName"
        Me.colGroupName.Visible = True
        Me.colGroupName.VisibleIndex = 1
        Me.colGroupName.Width = 83
        '
        'colMachineTypeString
        '
        Me.colMachineTypeString.Caption = "Machine Type"
        Me.colMachineTypeString.FieldName = "MachineTypeString"
        Me.colMachineTypeString.Name = "colMachineTypeString"
        Me.colMachineTypeString.Visible = True
        Me.colMachineTypeString.VisibleIndex = 2
        Me.colMachineTypeString.Width = 106
        '
        'colGreenThreshold
        '
        Me.colGreenThreshold.FieldName = "GreenThreshold"
        Me.colGreenThreshold.Name = "colGreenThreshold"
        Me.colGreenThreshold.OptionsColumn.ReadOnly = True
        Me.colGreenThreshold.Visible = True
        Me.colGreenThreshold.VisibleIndex = 3
        Me.colGreenThreshold.Width = 91
        '
        'colOrangeThreshold
        '
        Me.colOrangeThreshold.FieldName = "OrangeThreshold"
        Me.colOrangeThreshold.Name = "colOrangeThreshold"
        Me.colOrangeThreshold.OptionsColumn.ReadOnly = True
        Me.colOrangeThreshold.Visible = True
        Me.colOrangeThreshold.VisibleIndex = 4
        Me.colOrangeThreshold.Width = 81
        '
        'colRedThreshhold
        '
        Me.colRedThreshhold.FieldName = "RedThreshhold"
        Me.colRedThreshhold.Name = "colRedThreshhold"
        Me.colRedThreshhold.OptionsColumn.ReadOnly = True
        Me.colRedThreshhold.Visible = True
        Me.colRedThreshhold.VisibleIndex = 5
        Me.colRedThreshhold.Width = 77
        '
        'colWinsToCashOutPercentThreshold
        '
        Me.colWinsToCashOutPercentThreshold.FieldName = "WinsToCashOutPercentThreshold"
        Me.colWinsToCashOutPercentThreshold.Name = "colWinsToCashOutPercentThreshold"
        Me.colWinsToCashOutPercentThreshold.Visible = True
        Me.colWinsToCashOutPercentThreshold.VisibleIndex = 6
        Me.colWinsToCashOutPercentThreshold.Width = 117
        '
        'colCashOutWeighting
        '
        Me.colCashOutWeighting.FieldName = "CashOutWeighting"
        Me.colCashOutWeighting.Name = "colCashOutWeighting"
        Me.colCashOutWeighting.Visible = True
        Me.colCashOutWeighting.VisibleIndex = 7
        Me.colCashOutWeighting.Width = 117
        '
        'colFundsInThreshold
        '
        Me.colFundsInThreshold.FieldName = "FundsInThreshold"
        Me.colFundsInThreshold.Name = "colFundsInThreshold"
        Me.colFundsInThreshold.Visible = True
        Me.colFundsInThreshold.VisibleIndex = 8
        Me.colFundsInThreshold.Width = 117
        '
        'colFundsInWeighting
        '
        Me.colFundsInWeighting.FieldName = "FundsInWeighting"
        Me.colFundsInWeighting.Name = "colFundsInWeighting"
        Me.colFundsInWeighting.Visible = True
        Me.colFundsInWeighting.VisibleIndex = 9
        Me.colFundsInWeighting.Width = 117
        '
        'colTurnoverToFundsInWeighting
        '
        Me.colTurnoverToFundsInWeighting.FieldName = "TurnoverToFundsInWeighting"
        Me.colTurnoverToFundsInWeighting.Name = "colTurnoverToFundsInWeighting"
        Me.colTurnoverToFundsInWeighting.Visible = True
        Me.colTurnoverToFundsInWeighting.VisibleIndex = 10
        Me.colTurnoverToFundsInWeighting.Width = 146
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "old edit"
        Me.BarButtonItem1.Id = 9
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'frmAmlSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1207, 719)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmAmlSettings"
        Me.Text = "Connections"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMlSettingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barLogPath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents AMlSettingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colGreenThreshold As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colOrangeThreshold As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRedThreshhold As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMachineTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWinsToCashOutPercentThreshold As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashOutWeighting As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFundsInThreshold As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFundsInWeighting As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverToFundsInWeighting As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGroupName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarClone As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
End Class
