<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEReports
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
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditGrid = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem()
        Me.barFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.EReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colERName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStartDateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStartTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTimeEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.colERepType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colFrequencyType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colUserIds = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckedComboBoxEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.AnUserBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.colFilterString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSitePKs = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.riccbeSites = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.SiteBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.colActiveFilter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEnabled = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        Me.colLastSendEndDate = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnUserBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riccbeSites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SiteBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSave, Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.BarAdd, Me.barDelete, Me.barFilter, Me.barEdit, Me.BarEditGrid})
        Me.BarManager1.MaxItemId = 9
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarAdd, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarEditGrid, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "Add Scheduled Report"
        Me.BarAdd.Id = 4
        Me.BarAdd.ImageOptions.Image = My.Resources.Resources.Plus
        Me.BarAdd.Name = "BarAdd"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Schedule"
        Me.barDelete.Id = 5
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.barDelete.ImageOptions.LargeImage = My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'barEdit
        '
        Me.barEdit.Caption = "Edit"
        Me.barEdit.Id = 7
        Me.barEdit.ImageOptions.Image = My.Resources.Resources._32_Pencil_Colored
        Me.barEdit.Name = "barEdit"
        '
        'BarEditGrid
        '
        Me.BarEditGrid.Caption = "Edit Grid"
        Me.BarEditGrid.Id = 8
        Me.BarEditGrid.ImageOptions.Image = My.Resources.Resources._32_Pen
        Me.BarEditGrid.Name = "BarEditGrid"
        Me.BarEditGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1394, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 719)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1394, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(1394, 40)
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
        'barFilter
        '
        Me.barFilter.Caption = "Filter"
        Me.barFilter.Id = 6
        Me.barFilter.ImageOptions.Image = My.Resources.Resources.Filter_Auto
        Me.barFilter.Name = "barFilter"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.EReportBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEdit1, Me.RepositoryItemLookUpEdit2, Me.RepositoryItemCheckedComboBoxEdit1, Me.RepositoryItemDateEdit1, Me.RepositoryItemTimeEdit1, Me.riccbeSites})
        Me.GridControl1.Size = New System.Drawing.Size(1394, 679)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'EReportBindingSource
        '
        Me.EReportBindingSource.DataSource = GetType(DAL.OBJ.EReport)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colERName, Me.colStartDateTime, Me.colStartTime, Me.colERepType, Me.colFrequencyType, Me.colUserIds, Me.colFilterString, Me.colSitePKs, Me.colActiveFilter, Me.colEnabled, Me.colLastSendEndDate})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colERName
        '
        Me.colERName.Caption = "Schedule Name"
        Me.colERName.FieldName = "ERName"
        Me.colERName.Name = "colERName"
        Me.colERName.OptionsColumn.AllowEdit = False
        Me.colERName.OptionsColumn.AllowFocus = False
        Me.colERName.Visible = True
        Me.colERName.VisibleIndex = 0
        Me.colERName.Width = 117
        '
        'colStartDateTime
        '
        Me.colStartDateTime.Caption = "First Date"
        Me.colStartDateTime.DisplayFormat.FormatString = "dd/MM/yyyy"
        Me.colStartDateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colStartDateTime.FieldName = "StartDateTime"
        Me.colStartDateTime.Name = "colStartDateTime"
        Me.colStartDateTime.OptionsColumn.AllowEdit = False
        Me.colStartDateTime.OptionsColumn.AllowFocus = False
        Me.colStartDateTime.Visible = True
        Me.colStartDateTime.VisibleIndex = 1
        Me.colStartDateTime.Width = 117
        '
        'colStartTime
        '
        Me.colStartTime.Caption = "First Time"
        Me.colStartTime.ColumnEdit = Me.RepositoryItemTimeEdit1
        Me.colStartTime.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colStartTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colStartTime.FieldName = "StartTime"
        Me.colStartTime.Name = "colStartTime"
        Me.colStartTime.OptionsColumn.AllowEdit = False
        Me.colStartTime.OptionsColumn.AllowFocus = False
        Me.colStartTime.Visible = True
        Me.colStartTime.VisibleIndex = 2
        Me.colStartTime.Width = 92
        '
        'RepositoryItemTimeEdit1
        '
        Me.RepositoryItemTimeEdit1.AutoHeight = False
        Me.RepositoryItemTimeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemTimeEdit1.Name = "RepositoryItemTimeEdit1"
        Me.RepositoryItemTimeEdit1.TimeEditStyle = DevExpress.XtraEditors.Repository.TimeEditStyle.TouchUI
        '
        'colERepType
        '
        Me.colERepType.Caption = "Report Type"
        Me.colERepType.ColumnEdit = Me.RepositoryItemLookUpEdit1
        Me.colERepType.FieldName = "ERepType"
        Me.colERepType.Name = "colERepType"
        Me.colERepType.Visible = True
        Me.colERepType.VisibleIndex = 3
        Me.colERepType.Width = 202
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'colFrequencyType
        '
        Me.colFrequencyType.ColumnEdit = Me.RepositoryItemLookUpEdit2
        Me.colFrequencyType.FieldName = "FrequencyType"
        Me.colFrequencyType.Name = "colFrequencyType"
        Me.colFrequencyType.OptionsColumn.AllowEdit = False
        Me.colFrequencyType.OptionsColumn.AllowFocus = False
        Me.colFrequencyType.Visible = True
        Me.colFrequencyType.VisibleIndex = 4
        Me.colFrequencyType.Width = 110
        '
        'RepositoryItemLookUpEdit2
        '
        Me.RepositoryItemLookUpEdit2.AutoHeight = False
        Me.RepositoryItemLookUpEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit2.Name = "RepositoryItemLookUpEdit2"
        '
        'colUserIds
        '
        Me.colUserIds.Caption = "Users"
        Me.colUserIds.ColumnEdit = Me.RepositoryItemCheckedComboBoxEdit1
        Me.colUserIds.FieldName = "UserIds"
        Me.colUserIds.Name = "colUserIds"
        Me.colUserIds.OptionsColumn.AllowEdit = False
        Me.colUserIds.OptionsColumn.AllowFocus = False
        Me.colUserIds.Visible = True
        Me.colUserIds.VisibleIndex = 5
        Me.colUserIds.Width = 145
        '
        'RepositoryItemCheckedComboBoxEdit1
        '
        Me.RepositoryItemCheckedComboBoxEdit1.AutoHeight = False
        Me.RepositoryItemCheckedComboBoxEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemCheckedComboBoxEdit1.DataSource = Me.AnUserBindingSource
        Me.RepositoryItemCheckedComboBoxEdit1.DisplayMember = "UserID"
        Me.RepositoryItemCheckedComboBoxEdit1.Name = "RepositoryItemCheckedComboBoxEdit1"
        Me.RepositoryItemCheckedComboBoxEdit1.SelectAllItemVisible = False
        Me.RepositoryItemCheckedComboBoxEdit1.ShowButtons = False
        Me.RepositoryItemCheckedComboBoxEdit1.ShowPopupCloseButton = False
        Me.RepositoryItemCheckedComboBoxEdit1.ShowPopupShadow = False
        Me.RepositoryItemCheckedComboBoxEdit1.ValueMember = "PrimaryKey"
        '
        'AnUserBindingSource
        '
        Me.AnUserBindingSource.DataSource = GetType(DAL.OBJ.AnUser)
        '
        'colFilterString
        '
        Me.colFilterString.Caption = "Filter"
        Me.colFilterString.FieldName = "FilterString"
        Me.colFilterString.Name = "colFilterString"
        Me.colFilterString.OptionsColumn.AllowEdit = False
        Me.colFilterString.OptionsColumn.AllowFocus = False
        Me.colFilterString.OptionsColumn.ReadOnly = True
        Me.colFilterString.Visible = True
        Me.colFilterString.VisibleIndex = 6
        Me.colFilterString.Width = 102
        '
        'colSitePKs
        '
        Me.colSitePKs.Caption = "Sites"
        Me.colSitePKs.ColumnEdit = Me.riccbeSites
        Me.colSitePKs.FieldName = "SitePKs"
        Me.colSitePKs.Name = "colSitePKs"
        Me.colSitePKs.OptionsColumn.AllowEdit = False
        Me.colSitePKs.OptionsColumn.ReadOnly = True
        Me.colSitePKs.Visible = True
        Me.colSitePKs.VisibleIndex = 7
        Me.colSitePKs.Width = 113
        '
        'riccbeSites
        '
        Me.riccbeSites.AutoHeight = False
        Me.riccbeSites.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riccbeSites.DataSource = Me.SiteBindingSource
        Me.riccbeSites.DisplayMember = "SiteName"
        Me.riccbeSites.Name = "riccbeSites"
        Me.riccbeSites.ValueMember = "PrimaryKey"
        '
        'SiteBindingSource
        '
        Me.SiteBindingSource.DataSource = GetType(DAL.OBJ.Site)
        '
        'colActiveFilter
        '
        Me.colActiveFilter.Caption = "Grid Filter"
        Me.colActiveFilter.FieldName = "ActiveFilter"
        Me.colActiveFilter.Name = "colActiveFilter"
        Me.colActiveFilter.Visible = True
        Me.colActiveFilter.VisibleIndex = 8
        Me.colActiveFilter.Width = 79
        '
        'colEnabled
        '
        Me.colEnabled.FieldName = "Enabled"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.Visible = True
        Me.colEnabled.VisibleIndex = 9
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        '
        'colLastSendEndDate
        '
        Me.colLastSendEndDate.FieldName = "LastSendEndDate"
        Me.colLastSendEndDate.Name = "colLastSendEndDate"
        Me.colLastSendEndDate.Visible = True
        Me.colLastSendEndDate.VisibleIndex = 10
        '
        'frmEReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1394, 719)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmEReports"
        Me.Text = "Applications"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnUserBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riccbeSites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SiteBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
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
    Friend WithEvents EReportBindingSource As BindingSource
    Friend WithEvents colStartDateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colERepType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colFrequencyType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colUserIds As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckedComboBoxEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
    Friend WithEvents AnUserBindingSource As BindingSource
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents colStartTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemTimeEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents colERName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colFilterString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colSitePKs As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents riccbeSites As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents SiteBindingSource As BindingSource
    Friend WithEvents colActiveFilter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEnabled As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarEditGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colLastSendEndDate As DevExpress.XtraGrid.Columns.GridColumn

End Class
