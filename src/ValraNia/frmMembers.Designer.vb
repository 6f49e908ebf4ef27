<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMembers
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
        Me.BarMostRecent = New DevExpress.XtraBars.BarSubItem()
        Me.BarToday = New DevExpress.XtraBars.BarButtonItem()
        Me.barYesterday = New DevExpress.XtraBars.BarButtonItem()
        Me.BarThisWeek = New DevExpress.XtraBars.BarButtonItem()
        Me.BarThisMonth = New DevExpress.XtraBars.BarButtonItem()
        Me.barThisYear = New DevExpress.XtraBars.BarButtonItem()
        Me.barAll = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewMemberData = New DevExpress.XtraBars.BarButtonItem()
        Me.BarViewAllTrans = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barSaveLayoutAs = New DevExpress.XtraBars.BarButtonItem()
        Me.BarLayouts = New DevExpress.XtraBars.BarSubItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartdate = New DevExpress.XtraBars.BarButtonItem()
        Me.barPeriod = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartDate1 = New DevExpress.XtraBars.BarSubItem()
        Me.barPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.TempMemberBPBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TempMemberBPGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMember_Name = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTimeAdded = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTimeLastUpdate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRecentFundsIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRecentNetFunds = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempMemberBPBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempMemberBPGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.BarPause, Me.barStartdate, Me.barPeriod, Me.BarButtonItem1, Me.barStartDate1, Me.barPeriod1, Me.barViewMemberData, Me.BarMostRecent, Me.barYesterday, Me.BarToday, Me.BarThisMonth, Me.barThisYear, Me.barAll, Me.BarThisWeek, Me.BarViewAllTrans, Me.BarSaveLayout, Me.BarLayouts, Me.BarStaticItem1, Me.barSaveLayoutAs})
        Me.BarManager1.MaxItemId = 20
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarMostRecent, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewMemberData, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarViewAllTrans, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarMostRecent
        '
        Me.BarMostRecent.Caption = "View Most Recent"
        Me.BarMostRecent.Id = 8
        Me.BarMostRecent.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarToday), New DevExpress.XtraBars.LinkPersistInfo(Me.barYesterday), New DevExpress.XtraBars.LinkPersistInfo(Me.BarThisWeek), New DevExpress.XtraBars.LinkPersistInfo(Me.BarThisMonth), New DevExpress.XtraBars.LinkPersistInfo(Me.barThisYear), New DevExpress.XtraBars.LinkPersistInfo(Me.barAll)})
        Me.BarMostRecent.Name = "BarMostRecent"
        '
        'BarToday
        '
        Me.BarToday.Caption = "Today"
        Me.BarToday.Id = 10
        Me.BarToday.Name = "BarToday"
        '
        'barYesterday
        '
        Me.barYesterday.Caption = "Yesterday"
        Me.barYesterday.Id = 9
        Me.barYesterday.Name = "barYesterday"
        '
        'BarThisWeek
        '
        Me.BarThisWeek.Caption = "This Week"
        Me.BarThisWeek.Id = 14
        Me.BarThisWeek.Name = "BarThisWeek"
        '
        'BarThisMonth
        '
        Me.BarThisMonth.Caption = "This Month"
        Me.BarThisMonth.Id = 11
        Me.BarThisMonth.Name = "BarThisMonth"
        '
        'barThisYear
        '
        Me.barThisYear.Caption = "This Year"
        Me.barThisYear.Id = 12
        Me.barThisYear.Name = "barThisYear"
        '
        'barAll
        '
        Me.barAll.Caption = "All"
        Me.barAll.Id = 13
        Me.barAll.Name = "barAll"
        '
        'barViewMemberData
        '
        Me.barViewMemberData.Caption = "View Member Session Summary"
        Me.barViewMemberData.Id = 7
        Me.barViewMemberData.ImageOptions.Image = My.Resources.Resources._32_Users
        Me.barViewMemberData.Name = "barViewMemberData"
        '
        'BarViewAllTrans
        '
        Me.BarViewAllTrans.Caption = "View Member All Transactions"
        Me.BarViewAllTrans.Id = 15
        Me.BarViewAllTrans.ImageOptions.Image = My.Resources.Resources.Research
        Me.BarViewAllTrans.Name = "BarViewAllTrans"
        '
        'BarSaveLayout
        '
        Me.BarSaveLayout.Caption = "Save  Layout"
        Me.BarSaveLayout.Id = 16
        Me.BarSaveLayout.ImageOptions.Image = My.Resources.Resources._32_Tab_Sheet_Edit
        Me.BarSaveLayout.Name = "BarSaveLayout"
        '
        'barSaveLayoutAs
        '
        Me.barSaveLayoutAs.Caption = "Save Layout As"
        Me.barSaveLayoutAs.Id = 19
        Me.barSaveLayoutAs.ImageOptions.Image = My.Resources.Resources._32_Tab_Sheet_Add
        Me.barSaveLayoutAs.Name = "barSaveLayoutAs"
        '
        'BarLayouts
        '
        Me.BarLayouts.Caption = "No Layouts Saved"
        Me.BarLayouts.Id = 17
        Me.BarLayouts.Name = "BarLayouts"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1140, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 561)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1140, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 521)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1140, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 521)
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
        'barPeriod
        '
        Me.barPeriod.Caption = "Period"
        Me.barPeriod.Id = 3
        Me.barPeriod.Name = "barPeriod"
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
        'BarStaticItem1
        '
        Me.BarStaticItem1.Description = "Current Layout"
        Me.BarStaticItem1.Id = 18
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'TempMemberBPBindingSource
        '
        Me.TempMemberBPBindingSource.DataSource = GetType(ValraNia.frmMembers.TMemb)
        '
        'TempMemberBPGridControl
        '
        Me.TempMemberBPGridControl.DataSource = Me.TempMemberBPBindingSource
        Me.TempMemberBPGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TempMemberBPGridControl.Location = New System.Drawing.Point(0, 40)
        Me.TempMemberBPGridControl.MainView = Me.GridView1
        Me.TempMemberBPGridControl.Name = "TempMemberBPGridControl"
        Me.TempMemberBPGridControl.Size = New System.Drawing.Size(1140, 521)
        Me.TempMemberBPGridControl.TabIndex = 5
        Me.TempMemberBPGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colMember_Name, Me.colMemberId, Me.colTimeAdded, Me.colTimeLastUpdate, Me.colRecentFundsIn, Me.colRecentNetFunds, Me.colPrimaryKey})
        Me.GridView1.GridControl = Me.TempMemberBPGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        '
        'colMember_Name
        '
        Me.colMember_Name.FieldName = "Member_Name"
        Me.colMember_Name.Name = "colMember_Name"
        Me.colMember_Name.Visible = True
        Me.colMember_Name.VisibleIndex = 1
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 2
        '
        'colTimeAdded
        '
        Me.colTimeAdded.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colTimeAdded.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colTimeAdded.FieldName = "TimeAdded"
        Me.colTimeAdded.Name = "colTimeAdded"
        Me.colTimeAdded.Visible = True
        Me.colTimeAdded.VisibleIndex = 3
        '
        'colTimeLastUpdate
        '
        Me.colTimeLastUpdate.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colTimeLastUpdate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colTimeLastUpdate.FieldName = "TimeLastUpdate"
        Me.colTimeLastUpdate.Name = "colTimeLastUpdate"
        Me.colTimeLastUpdate.Visible = True
        Me.colTimeLastUpdate.VisibleIndex = 4
        '
        'colRecentFundsIn
        '
        Me.colRecentFundsIn.Caption = "Last 30 Days Funds In"
        Me.colRecentFundsIn.DisplayFormat.FormatString = "N02"
        Me.colRecentFundsIn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colRecentFundsIn.FieldName = "RecentFundsIn"
        Me.colRecentFundsIn.Name = "colRecentFundsIn"
        Me.colRecentFundsIn.Visible = True
        Me.colRecentFundsIn.VisibleIndex = 5
        '
        'colRecentNetFunds
        '
        Me.colRecentNetFunds.Caption = "Last 30 Days Net Funds"
        Me.colRecentNetFunds.DisplayFormat.FormatString = "N02"
        Me.colRecentNetFunds.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colRecentNetFunds.FieldName = "RecentNetFunds"
        Me.colRecentNetFunds.Name = "colRecentNetFunds"
        Me.colRecentNetFunds.Visible = True
        Me.colRecentNetFunds.VisibleIndex = 6
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        Me.colPrimaryKey.Visible = True
        Me.colPrimaryKey.VisibleIndex = 7
        '
        'frmMembers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1140, 561)
        Me.Controls.Add(Me.TempMemberBPGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmMembers"
        Me.Text = "Members"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempMemberBPBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempMemberBPGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barStartDate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStartdate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barPeriod As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TempMemberBPGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents TempMemberBPBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colMember_Name As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTimeLastUpdate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTimeAdded As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barViewMemberData As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMostRecent As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barYesterday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarThisMonth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barThisYear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarThisWeek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarViewAllTrans As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colRecentFundsIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colRecentNetFunds As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarLayouts As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barSaveLayoutAs As DevExpress.XtraBars.BarButtonItem


End Class
