<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapConnection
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
        Me.dbc = New MappingControls.DbMappControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BaraddNode = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAddTop = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSerialise = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDserialise = New DevExpress.XtraBars.BarButtonItem()
        Me.bardecode = New DevExpress.XtraBars.BarButtonItem()
        Me.barOpenfile = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.barDecodeString = New DevExpress.XtraBars.BarEditItem()
        Me.rtInputText = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ServiceFuncs_InputConHandler_InputDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNotifyChars = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNotifyType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTimeCreatedString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTimeCreated = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtInputText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServiceFuncs_InputConHandler_InputDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dbc
        '
        Me.dbc.BackColor = System.Drawing.Color.Transparent
        Me.dbc.Dock = System.Windows.Forms.DockStyle.Left
        Me.dbc.Location = New System.Drawing.Point(0, 61)
        Me.dbc.Name = "dbc"
        Me.dbc.Size = New System.Drawing.Size(785, 482)
        Me.dbc.TabIndex = 0
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar3, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BaraddNode, Me.BarAddTop, Me.barSave, Me.BarDelete, Me.barDecodeString, Me.bardecode, Me.BarExit, Me.BarSerialise, Me.BarDserialise, Me.barOpenfile})
        Me.BarManager1.MaxItemId = 10
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rtInputText})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BaraddNode, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarAddTop, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSerialise, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarDserialise, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.bardecode, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barOpenfile, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BaraddNode
        '
        Me.BaraddNode.Caption = "AddLinkEgm Node"
        Me.BaraddNode.Id = 0
        Me.BaraddNode.ImageOptions.Image = My.Resources.Resources._32_Item_Add
        Me.BaraddNode.Name = "BaraddNode"
        '
        'BarAddTop
        '
        Me.BarAddTop.Caption = "AddLinkEgm Top level Node"
        Me.BarAddTop.Id = 1
        Me.BarAddTop.ImageOptions.Image = My.Resources.Resources.Plus
        Me.BarAddTop.Name = "BarAddTop"
        '
        'BarDelete
        '
        Me.BarDelete.Caption = "Delete"
        Me.BarDelete.Id = 3
        Me.BarDelete.ImageOptions.Image = My.Resources.Resources._32_Item_Delete
        Me.BarDelete.Name = "BarDelete"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.Id = 2
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarSerialise
        '
        Me.BarSerialise.Caption = "Serialise"
        Me.BarSerialise.Id = 7
        Me.BarSerialise.ImageOptions.Image = My.Resources.Resources.Wizard
        Me.BarSerialise.Name = "BarSerialise"
        '
        'BarDserialise
        '
        Me.BarDserialise.Caption = "Deserialise From File"
        Me.BarDserialise.Id = 8
        Me.BarDserialise.ImageOptions.Image = My.Resources.Resources._32_Document_Red__1_
        Me.BarDserialise.Name = "BarDserialise"
        '
        'bardecode
        '
        Me.bardecode.Caption = "Decode"
        Me.bardecode.Id = 5
        Me.bardecode.ImageOptions.Image = My.Resources.Resources.Auction
        Me.bardecode.Name = "bardecode"
        '
        'barOpenfile
        '
        Me.barOpenfile.Caption = "Open File"
        Me.barOpenfile.Id = 9
        Me.barOpenfile.ImageOptions.Image = My.Resources.Resources.Search
        Me.barOpenfile.Name = "barOpenfile"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 6
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 1
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barDecodeString)})
        Me.Bar2.OptionsBar.AllowRename = True
        Me.Bar2.Text = "Custom 3"
        '
        'barDecodeString
        '
        Me.barDecodeString.Edit = Me.rtInputText
        Me.barDecodeString.EditWidth = 1100
        Me.barDecodeString.Id = 4
        Me.barDecodeString.Name = "barDecodeString"
        '
        'rtInputText
        '
        Me.rtInputText.AutoHeight = False
        Me.rtInputText.Name = "rtInputText"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1560, 61)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 543)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1560, 20)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 61)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 482)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1560, 61)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 482)
        '
        'ServiceFuncs_InputConHandler_InputDataBindingSource
        '
        Me.ServiceFuncs_InputConHandler_InputDataBindingSource.DataSource = GetType(CyroRo.ServiceFuncs.Overriders.Old.Memberinfo)
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.ServiceFuncs_InputConHandler_InputDataBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(785, 61)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(775, 482)
        Me.GridControl1.TabIndex = 5
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.colCardString, Me.colMachineId, Me.colMemberName, Me.colMemberId, Me.colFirstName, Me.colLastName, Me.colNotifyChars, Me.colNotifyType, Me.colTimeCreatedString, Me.colTimeCreated})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "MachineOut"
        Me.GridColumn1.FieldName = "MachineOut"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 2
        '
        'colCardString
        '
        Me.colCardString.FieldName = "CardString"
        Me.colCardString.Name = "colCardString"
        Me.colCardString.Visible = True
        Me.colCardString.VisibleIndex = 0
        Me.colCardString.Width = 61
        '
        'colMachineId
        '
        Me.colMachineId.FieldName = "MachineId"
        Me.colMachineId.Name = "colMachineId"
        Me.colMachineId.Visible = True
        Me.colMachineId.VisibleIndex = 1
        Me.colMachineId.Width = 61
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "MemberName"
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 3
        Me.colMemberName.Width = 61
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 4
        Me.colMemberId.Width = 61
        '
        'colFirstName
        '
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.Visible = True
        Me.colFirstName.VisibleIndex = 5
        Me.colFirstName.Width = 61
        '
        'colLastName
        '
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.Visible = True
        Me.colLastName.VisibleIndex = 6
        Me.colLastName.Width = 61
        '
        'colNotifyChars
        '
        Me.colNotifyChars.FieldName = "NotifyChars"
        Me.colNotifyChars.Name = "colNotifyChars"
        Me.colNotifyChars.Visible = True
        Me.colNotifyChars.VisibleIndex = 7
        Me.colNotifyChars.Width = 61
        '
        'colNotifyType
        '
        Me.colNotifyType.FieldName = "NotifyType"
        Me.colNotifyType.Name = "colNotifyType"
        Me.colNotifyType.Visible = True
        Me.colNotifyType.VisibleIndex = 8
        Me.colNotifyType.Width = 61
        '
        'colTimeCreatedString
        '
        Me.colTimeCreatedString.FieldName = "TimeCreatedString"
        Me.colTimeCreatedString.Name = "colTimeCreatedString"
        Me.colTimeCreatedString.Visible = True
        Me.colTimeCreatedString.VisibleIndex = 9
        Me.colTimeCreatedString.Width = 62
        '
        'colTimeCreated
        '
        Me.colTimeCreated.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colTimeCreated.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colTimeCreated.FieldName = "TimeCreated"
        Me.colTimeCreated.Name = "colTimeCreated"
        Me.colTimeCreated.Visible = True
        Me.colTimeCreated.VisibleIndex = 10
        Me.colTimeCreated.Width = 63
        '
        'frmMapConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1560, 563)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.dbc)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmMapConnection"
        Me.Text = "Form1"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtInputText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServiceFuncs_InputConHandler_InputDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dbc As MappingControls.DbMappControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BaraddNode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarAddTop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents ServiceFuncs_InputConHandler_InputDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colCardString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDecodeString As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rtInputText As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents bardecode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNotifyChars As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNotifyType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTimeCreated As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarSerialise As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDserialise As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colTimeCreatedString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barOpenfile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
End Class
