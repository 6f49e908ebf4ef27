<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSiteConnectionData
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
        Me.BarPause = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.PMConnection_DataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PMConnection_DataGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIPAddress = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastDataReceivedatServer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastHeartBeatReceived = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastExceptionMaxGaming = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastmaxGamingClientData = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastMaxGamingConnection = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMConnection_DataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMConnection_DataGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSave, Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.BarAdd, Me.barDelete, Me.BarPause})
        Me.BarManager1.MaxItemId = 7
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarPause, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarPause
        '
        Me.BarPause.Caption = "Pause Updating"
        Me.BarPause.Id = 6
        Me.BarPause.ImageOptions.Image = My.Resources.Resources.Objects_Parallel
        Me.BarPause.Name = "BarPause"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1132, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 587)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1132, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 547)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1132, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 547)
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
        'BarAdd
        '
        Me.BarAdd.Caption = "Add Site"
        Me.BarAdd.Id = 4
        Me.BarAdd.ImageOptions.Image = My.Resources.Resources.Plus
        Me.BarAdd.Name = "BarAdd"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Site"
        Me.barDelete.Id = 5
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.barDelete.ImageOptions.LargeImage = My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'PMConnection_DataBindingSource
        '
        Me.PMConnection_DataBindingSource.DataSource = GetType(DAL.OBJ.PMConnection_Data)
        '
        'PMConnection_DataGridControl
        '
        Me.PMConnection_DataGridControl.DataSource = Me.PMConnection_DataBindingSource
        Me.PMConnection_DataGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PMConnection_DataGridControl.Location = New System.Drawing.Point(0, 40)
        Me.PMConnection_DataGridControl.MainView = Me.GridView1
        Me.PMConnection_DataGridControl.MenuManager = Me.BarManager1
        Me.PMConnection_DataGridControl.Name = "PMConnection_DataGridControl"
        Me.PMConnection_DataGridControl.Size = New System.Drawing.Size(1132, 547)
        Me.PMConnection_DataGridControl.TabIndex = 5
        Me.PMConnection_DataGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colIPAddress, Me.colLastDataReceivedatServer, Me.colLastHeartBeatReceived, Me.colLastExceptionMaxGaming, Me.colLastmaxGamingClientData, Me.colLastMaxGamingConnection})
        Me.GridView1.GridControl = Me.PMConnection_DataGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        '
        'colIPAddress
        '
        Me.colIPAddress.FieldName = "IPAddress"
        Me.colIPAddress.Name = "colIPAddress"
        Me.colIPAddress.Visible = True
        Me.colIPAddress.VisibleIndex = 1
        '
        'colLastDataReceivedatServer
        '
        Me.colLastDataReceivedatServer.Caption = "Last Data Received"
        Me.colLastDataReceivedatServer.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colLastDataReceivedatServer.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastDataReceivedatServer.FieldName = "LastDataReceivedatServer"
        Me.colLastDataReceivedatServer.Name = "colLastDataReceivedatServer"
        Me.colLastDataReceivedatServer.Visible = True
        Me.colLastDataReceivedatServer.VisibleIndex = 2
        '
        'colLastHeartBeatReceived
        '
        Me.colLastHeartBeatReceived.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colLastHeartBeatReceived.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastHeartBeatReceived.FieldName = "LastHeartBeatReceived"
        Me.colLastHeartBeatReceived.Name = "colLastHeartBeatReceived"
        Me.colLastHeartBeatReceived.Visible = True
        Me.colLastHeartBeatReceived.VisibleIndex = 3
        '
        'colLastExceptionMaxGaming
        '
        Me.colLastExceptionMaxGaming.Caption = "Last Exception MaxGaming"
        Me.colLastExceptionMaxGaming.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colLastExceptionMaxGaming.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastExceptionMaxGaming.FieldName = "LastExceptionMaxGaming"
        Me.colLastExceptionMaxGaming.Name = "colLastExceptionMaxGaming"
        Me.colLastExceptionMaxGaming.Visible = True
        Me.colLastExceptionMaxGaming.VisibleIndex = 4
        '
        'colLastmaxGamingClientData
        '
        Me.colLastmaxGamingClientData.Caption = "Last MaxGaming Client Data"
        Me.colLastmaxGamingClientData.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colLastmaxGamingClientData.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastmaxGamingClientData.FieldName = "LastmaxGamingClientData"
        Me.colLastmaxGamingClientData.Name = "colLastmaxGamingClientData"
        Me.colLastmaxGamingClientData.Visible = True
        Me.colLastmaxGamingClientData.VisibleIndex = 5
        '
        'colLastMaxGamingConnection
        '
        Me.colLastMaxGamingConnection.Caption = "Last MaxGaming Connection"
        Me.colLastMaxGamingConnection.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colLastMaxGamingConnection.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastMaxGamingConnection.FieldName = "LastMaxGamingConnection"
        Me.colLastMaxGamingConnection.Name = "colLastMaxGamingConnection"
        Me.colLastMaxGamingConnection.Visible = True
        Me.colLastMaxGamingConnection.VisibleIndex = 6
        '
        'Timer1
        '
        '
        'frmSiteConnectionData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1132, 587)
        Me.Controls.Add(Me.PMConnection_DataGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmSiteConnectionData"
        Me.Text = "Site Connection Data"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMConnection_DataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMConnection_DataGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarPause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barLogPath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PMConnection_DataGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents PMConnection_DataBindingSource As BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Timer1 As Timer
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIPAddress As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastDataReceivedatServer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastHeartBeatReceived As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastExceptionMaxGaming As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastmaxGamingClientData As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastMaxGamingConnection As DevExpress.XtraGrid.Columns.GridColumn
End Class
