<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWatchData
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
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barIsSending = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.PMWatchDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colegmElectronicId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReadTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colupdatedTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWatchGroupString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWatchTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMessage_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLongValue = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIncrement = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIncSinceCashIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colResetNo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colResetMsgID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoExEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMWatchDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barStart, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest})
        Me.BarManager1.MaxItemId = 5
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1140, 47)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 764)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1140, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 47)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 717)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1140, 47)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 717)
        '
        'barStart
        '
        Me.barStart.Caption = "Connect"
        Me.barStart.CausesValidation = True
        Me.barStart.Id = 0
        Me.barStart.ImageOptions.Image = My.Resources.Resources._32_Flag_Green
        Me.barStart.Name = "barStart"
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
        'PMWatchDataBindingSource
        '
        Me.PMWatchDataBindingSource.DataSource = GetType(DAL.OBJ.PMWatchDataDirect)
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.PMWatchDataBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 47)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMemoExEdit1})
        Me.GridControl1.Size = New System.Drawing.Size(1140, 717)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colegmElectronicId, Me.colReadTime, Me.colupdatedTime, Me.colWatchGroupString, Me.colWatchTypeString, Me.colMessage_ID, Me.colLongValue, Me.colIncrement, Me.colIncSinceCashIn, Me.colResetNo, Me.colResetMsgID})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colegmElectronicId
        '
        Me.colegmElectronicId.Caption = "GMID"
        Me.colegmElectronicId.FieldName = "egmElectronicId"
        Me.colegmElectronicId.Name = "colegmElectronicId"
        Me.colegmElectronicId.Visible = True
        Me.colegmElectronicId.VisibleIndex = 0
        Me.colegmElectronicId.Width = 89
        '
        'colReadTime
        '
        Me.colReadTime.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colReadTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colReadTime.FieldName = "ReadTime"
        Me.colReadTime.Name = "colReadTime"
        Me.colReadTime.Visible = True
        Me.colReadTime.VisibleIndex = 1
        Me.colReadTime.Width = 151
        '
        'colupdatedTime
        '
        Me.colupdatedTime.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colupdatedTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colupdatedTime.FieldName = "updatedTime"
        Me.colupdatedTime.Name = "colupdatedTime"
        Me.colupdatedTime.Visible = True
        Me.colupdatedTime.VisibleIndex = 2
        Me.colupdatedTime.Width = 164
        '
        'colWatchGroupString
        '
        Me.colWatchGroupString.Caption = "Watch Group"
        Me.colWatchGroupString.FieldName = "WatchGroupString"
        Me.colWatchGroupString.Name = "colWatchGroupString"
        Me.colWatchGroupString.Visible = True
        Me.colWatchGroupString.VisibleIndex = 3
        Me.colWatchGroupString.Width = 89
        '
        'colWatchTypeString
        '
        Me.colWatchTypeString.Caption = "Watch Type"
        Me.colWatchTypeString.FieldName = "WatchTypeString"
        Me.colWatchTypeString.Name = "colWatchTypeString"
        Me.colWatchTypeString.Visible = True
        Me.colWatchTypeString.VisibleIndex = 4
        Me.colWatchTypeString.Width = 89
        '
        'colMessage_ID
        '
        Me.colMessage_ID.FieldName = "Message_ID"
        Me.colMessage_ID.Name = "colMessage_ID"
        Me.colMessage_ID.Visible = True
        Me.colMessage_ID.VisibleIndex = 5
        Me.colMessage_ID.Width = 89
        '
        'colLongValue
        '
        Me.colLongValue.FieldName = "LongValue"
        Me.colLongValue.Name = "colLongValue"
        Me.colLongValue.Visible = True
        Me.colLongValue.VisibleIndex = 6
        Me.colLongValue.Width = 89
        '
        'colIncrement
        '
        Me.colIncrement.FieldName = "Increment"
        Me.colIncrement.Name = "colIncrement"
        Me.colIncrement.Visible = True
        Me.colIncrement.VisibleIndex = 7
        Me.colIncrement.Width = 89
        '
        'colIncSinceCashIn
        '
        Me.colIncSinceCashIn.FieldName = "IncSinceCashIn"
        Me.colIncSinceCashIn.Name = "colIncSinceCashIn"
        Me.colIncSinceCashIn.Visible = True
        Me.colIncSinceCashIn.VisibleIndex = 8
        Me.colIncSinceCashIn.Width = 116
        '
        'colResetNo
        '
        Me.colResetNo.FieldName = "ResetNo"
        Me.colResetNo.Name = "colResetNo"
        Me.colResetNo.Visible = True
        Me.colResetNo.VisibleIndex = 9
        '
        'colResetMsgID
        '
        Me.colResetMsgID.FieldName = "ResetMsgID"
        Me.colResetMsgID.Name = "colResetMsgID"
        Me.colResetMsgID.Visible = True
        Me.colResetMsgID.VisibleIndex = 10
        Me.colResetMsgID.Width = 82
        '
        'RepositoryItemMemoExEdit1
        '
        Me.RepositoryItemMemoExEdit1.AutoHeight = False
        Me.RepositoryItemMemoExEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemMemoExEdit1.Name = "RepositoryItemMemoExEdit1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'frmWatchData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1140, 764)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmWatchData"
        Me.Text = "History"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMWatchDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barStart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barIsSending As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PMWatchDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemMemoExEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents colegmElectronicId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colupdatedTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWatchGroupString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWatchTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMessage_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIncrement As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIncSinceCashIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLongValue As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colResetNo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReadTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colResetMsgID As DevExpress.XtraGrid.Columns.GridColumn

End Class
