<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDailSessions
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
        Me.barViewsessionData = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewPermanentsessionData = New DevExpress.XtraBars.BarButtonItem()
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
        Me.PresLongSessionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PresLongSessionGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colLongSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSessionCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstUpdate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastUpdate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTempMemberData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.barViewshortsessiondata = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresLongSessionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresLongSessionGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.BarDelete, Me.barStart, Me.BarStop, Me.BarAdVance5, Me.BarAdVanceHour, Me.barRetardHour, Me.BarButtonItem6, Me.BarDateValue, Me.barTimeValue, Me.barRetard5, Me.barOaddOneMinute, Me.barSaveLayout, Me.barfindoneRecord, Me.barViewsessionData, Me.barViewPermanentsessionData, Me.barViewshortsessiondata})
        Me.BarManager1.MaxItemId = 25
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemDateEdit1, Me.RepositoryItemTimeEdit1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewsessionData, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewPermanentsessionData, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewshortsessiondata, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSaveLayout
        '
        Me.barSaveLayout.Caption = "Save Layout"
        Me.barSaveLayout.Id = 20
        Me.barSaveLayout.ImageOptions.Image = My.Resources.Resources.Label_Green
        Me.barSaveLayout.Name = "barSaveLayout"
        '
        'barViewsessionData
        '
        Me.barViewsessionData.Caption = "View Long Session Data "
        Me.barViewsessionData.Id = 22
        Me.barViewsessionData.ImageOptions.Image = My.Resources.Resources.Validation
        Me.barViewsessionData.Name = "barViewsessionData"
        '
        'barViewPermanentsessionData
        '
        Me.barViewPermanentsessionData.Caption = "View Permanent Long Session data"
        Me.barViewPermanentsessionData.Id = 23
        Me.barViewPermanentsessionData.ImageOptions.Image = My.Resources.Resources._32_Site_Map
        Me.barViewPermanentsessionData.Name = "barViewPermanentsessionData"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1293, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 767)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1293, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 727)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1293, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 727)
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
        '
        '
        '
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
        'PresLongSessionBindingSource
        '
        Me.PresLongSessionBindingSource.DataSource = GetType(PresLongSession)
        '
        'PresLongSessionGridControl
        '
        Me.PresLongSessionGridControl.DataSource = Me.PresLongSessionBindingSource
        Me.PresLongSessionGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PresLongSessionGridControl.Location = New System.Drawing.Point(0, 40)
        Me.PresLongSessionGridControl.MainView = Me.GridView1
        Me.PresLongSessionGridControl.MenuManager = Me.BarManager1
        Me.PresLongSessionGridControl.Name = "PresLongSessionGridControl"
        Me.PresLongSessionGridControl.Size = New System.Drawing.Size(1293, 727)
        Me.PresLongSessionGridControl.TabIndex = 5
        Me.PresLongSessionGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colLongSession_ID, Me.colSiteName, Me.colSessionCount, Me.colSession_ID, Me.colGMID, Me.colFirstUpdate, Me.colLastUpdate, Me.colMemberData_ID, Me.colTempMemberData_ID})
        Me.GridView1.GridControl = Me.PresLongSessionGridControl
        Me.GridView1.GroupCount = 1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colLongSession_ID, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colLongSession_ID
        '
        Me.colLongSession_ID.FieldName = "LongSession_ID"
        Me.colLongSession_ID.Name = "colLongSession_ID"
        Me.colLongSession_ID.Visible = True
        Me.colLongSession_ID.VisibleIndex = 0
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 1
        '
        'colSessionCount
        '
        Me.colSessionCount.FieldName = "SessionCount"
        Me.colSessionCount.Name = "colSessionCount"
        Me.colSessionCount.Visible = True
        Me.colSessionCount.VisibleIndex = 2
        '
        'colSession_ID
        '
        Me.colSession_ID.FieldName = "Session_ID"
        Me.colSession_ID.Name = "colSession_ID"
        Me.colSession_ID.Visible = True
        Me.colSession_ID.VisibleIndex = 0
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 3
        '
        'colFirstUpdate
        '
        Me.colFirstUpdate.DisplayFormat.FormatString = "dd/MM/yyyy  HH:mm:ss"
        Me.colFirstUpdate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colFirstUpdate.FieldName = "FirstUpdate"
        Me.colFirstUpdate.Name = "colFirstUpdate"
        Me.colFirstUpdate.Visible = True
        Me.colFirstUpdate.VisibleIndex = 5
        '
        'colLastUpdate
        '
        Me.colLastUpdate.DisplayFormat.FormatString = "dd/MM/yyyy  HH:mm:ss"
        Me.colLastUpdate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastUpdate.FieldName = "LastUpdate"
        Me.colLastUpdate.Name = "colLastUpdate"
        Me.colLastUpdate.Visible = True
        Me.colLastUpdate.VisibleIndex = 4
        '
        'colMemberData_ID
        '
        Me.colMemberData_ID.FieldName = "MemberData_ID"
        Me.colMemberData_ID.Name = "colMemberData_ID"
        Me.colMemberData_ID.Visible = True
        Me.colMemberData_ID.VisibleIndex = 6
        '
        'colTempMemberData_ID
        '
        Me.colTempMemberData_ID.FieldName = "TempMemberData_ID"
        Me.colTempMemberData_ID.Name = "colTempMemberData_ID"
        Me.colTempMemberData_ID.Visible = True
        Me.colTempMemberData_ID.VisibleIndex = 7
        '
        'barViewshortsessiondata
        '
        Me.barViewshortsessiondata.Caption = "View Permanent short session data"
        Me.barViewshortsessiondata.Id = 24
        Me.barViewshortsessiondata.ImageOptions.Image = My.Resources.Resources._32_Network_Connection
        Me.barViewshortsessiondata.Name = "BarButtonItem1"
        '
        'frmDailSessions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1293, 767)
        Me.Controls.Add(Me.PresLongSessionGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmDailSessions"
        Me.Text = "Daily Sessions"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresLongSessionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresLongSessionGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar

    Friend WithEvents barSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barfindoneRecord As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarAdVance5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarAdVanceHour As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barRetardHour As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDateValue As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents barTimeValue As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTimeEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents barRetard5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barOaddOneMinute As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PresLongSessionGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents PresLongSessionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colLongSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastUpdate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTempMemberData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstUpdate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSessionCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barViewsessionData As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewPermanentsessionData As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barViewshortsessiondata As DevExpress.XtraBars.BarButtonItem
End Class
