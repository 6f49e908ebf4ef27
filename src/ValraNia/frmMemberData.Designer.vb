<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberData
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
        Me.barStartDate1 = New DevExpress.XtraBars.BarSubItem()
        Me.barPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartdate = New DevExpress.XtraBars.BarButtonItem()
        Me.barPeriod = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.TempMemDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colCardTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNotTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DateFinder1 = New CRD.DateFinder()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        Me.barcheckCards = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempMemDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel1.SuspendLayout()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.BarPause, Me.barStartdate, Me.barPeriod, Me.BarButtonItem1, Me.barStartDate1, Me.barPeriod1, Me.barcheckCards})
        Me.BarManager1.MaxItemId = 8
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStartDate1), New DevExpress.XtraBars.LinkPersistInfo(Me.barPeriod1), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barcheckCards, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1059, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 619)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1059, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 579)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1059, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 579)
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
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.TempMemDataBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(251, 40)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(808, 374)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'TempMemDataBindingSource
        '
        Me.TempMemDataBindingSource.DataSource = GetType(DAL.OBJ.TempMemData)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCardTime, Me.colGMID, Me.colMachineId, Me.colNotTypeString, Me.colMemberId, Me.colMemberName})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colCardTime
        '
        Me.colCardTime.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colCardTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardTime.FieldName = "CardTime"
        Me.colCardTime.Name = "colCardTime"
        Me.colCardTime.Visible = True
        Me.colCardTime.VisibleIndex = 0
        Me.colCardTime.Width = 155
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 1
        Me.colGMID.Width = 131
        '
        'colMachineId
        '
        Me.colMachineId.FieldName = "MachineId"
        Me.colMachineId.Name = "colMachineId"
        Me.colMachineId.Visible = True
        Me.colMachineId.VisibleIndex = 2
        Me.colMachineId.Width = 131
        '
        'colNotTypeString
        '
        Me.colNotTypeString.Caption = "Notification"
        Me.colNotTypeString.FieldName = "NotTypeString"
        Me.colNotTypeString.Name = "colNotTypeString"
        Me.colNotTypeString.Visible = True
        Me.colNotTypeString.VisibleIndex = 3
        Me.colNotTypeString.Width = 131
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 4
        Me.colMemberId.Width = 131
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "MemberName"
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 5
        Me.colMemberName.Width = 132
        '
        'Timer1
        '
        '
        'DateFinder1
        '
        Me.DateFinder1.BackColor = System.Drawing.Color.Transparent
        Me.DateFinder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateFinder1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateFinder1.Location = New System.Drawing.Point(0, 40)
        Me.DateFinder1.Name = "DateFinder1"
        Me.DateFinder1.PeriodHolder = Nothing
        Me.DateFinder1.Size = New System.Drawing.Size(251, 579)
        Me.DateFinder1.TabIndex = 9
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 1)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(808, 204)
        Me.ListBox1.TabIndex = 14
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.ListBox1)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SidePanel1.Location = New System.Drawing.Point(251, 414)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(808, 205)
        Me.SidePanel1.TabIndex = 15
        Me.SidePanel1.Text = "SidePanel1"
        '
        'barcheckCards
        '
        Me.barcheckCards.Caption = "Check all cards in and out"
        Me.barcheckCards.Id = 7
        Me.barcheckCards.ImageOptions.Image = My.Resources.Resources.Swatches
        Me.barcheckCards.Name = "BarButtonItem2"
        '
        'frmMemberData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1059, 619)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.DateFinder1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmMemberData"
        Me.Text = "Members Cards "
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempMemDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TempMemDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colCardTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNotTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BarPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DateFinder1 As CRD.DateFinder
    Friend WithEvents barStartdate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barPeriod As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStartDate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents barcheckCards As DevExpress.XtraBars.BarButtonItem
End Class
