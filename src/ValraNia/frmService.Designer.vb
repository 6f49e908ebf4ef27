<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmService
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
        Me.svcValrania = New CRD.ServiceControl()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.baviewTodayMessageTime = New DevExpress.XtraBars.BarButtonItem()
        Me.BarOpenmessageDir = New DevExpress.XtraBars.BarButtonItem()
        Me.BarOpenAlertLog = New DevExpress.XtraBars.BarButtonItem()
        Me.BarOpenalertDir = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarJackpotToday = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarTest = New DevExpress.XtraBars.BarButtonItem()
        Me.barAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barBuildFile = New DevExpress.XtraBars.BarButtonItem()
        Me.svcUpgrader = New CRD.ServiceControl()
        Me.svcArchive = New CRD.ServiceControl()
        Me.barOpenJackDirectory = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'svcValrania
        '
        Me.svcValrania.BackColor = System.Drawing.Color.Transparent
        Me.svcValrania.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.svcValrania.Document_SearchImage = My.Resources.Resources._32_Document_Search
        Me.svcValrania.DocumentImage = My.Resources.Resources._24_Document_Text
        Me.svcValrania.GreenFlag = My.Resources.Resources._32_Flag_Green
        Me.svcValrania.Location = New System.Drawing.Point(32, 90)
        Me.svcValrania.LogFormOpener = Nothing
        Me.svcValrania.LoggingClass = Nothing
        Me.svcValrania.Name = "svcValrania"
        Me.svcValrania.RedFlag = My.Resources.Resources._32_Flag_Red
        Me.svcValrania.ServiceName = "SelteTo Service"
        Me.svcValrania.Size = New System.Drawing.Size(625, 136)
        Me.svcValrania.TabIndex = 0
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSave, Me.BarExit, Me.BarTest, Me.barAdd, Me.barDelete, Me.barBuildFile, Me.baviewTodayMessageTime, Me.BarOpenmessageDir, Me.BarOpenAlertLog, Me.BarOpenalertDir, Me.BarJackpotToday, Me.barOpenJackDirectory})
        Me.BarManager1.MaxItemId = 12
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.baviewTodayMessageTime, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarOpenmessageDir, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarOpenAlertLog, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarOpenalertDir, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'baviewTodayMessageTime
        '
        Me.baviewTodayMessageTime.Caption = "View Todays Messaging Time log"
        Me.baviewTodayMessageTime.Id = 6
        Me.baviewTodayMessageTime.ImageOptions.Image = My.Resources.Resources._32_Window_View
        Me.baviewTodayMessageTime.Name = "baviewTodayMessageTime"
        '
        'BarOpenmessageDir
        '
        Me.BarOpenmessageDir.Caption = "Open Message Time Log Directory"
        Me.BarOpenmessageDir.Id = 7
        Me.BarOpenmessageDir.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.BarOpenmessageDir.Name = "BarOpenmessageDir"
        '
        'BarOpenAlertLog
        '
        Me.BarOpenAlertLog.Caption = "Open Todays Alert Log"
        Me.BarOpenAlertLog.Id = 8
        Me.BarOpenAlertLog.ImageOptions.Image = My.Resources.Resources._32_Alarm
        Me.BarOpenAlertLog.Name = "BarOpenAlertLog"
        '
        'BarOpenalertDir
        '
        Me.BarOpenalertDir.Caption = "Open Alert Log Directory"
        Me.BarOpenalertDir.Id = 9
        Me.BarOpenalertDir.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.BarOpenalertDir.Name = "BarOpenalertDir"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 1
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 1
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarJackpotToday, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barOpenJackDirectory, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar2.Text = "Custom 3"
        '
        'BarJackpotToday
        '
        Me.BarJackpotToday.Caption = "Open Todays Jackpot Log"
        Me.BarJackpotToday.Id = 10
        Me.BarJackpotToday.ImageOptions.Image = My.Resources.Resources._32_Flag_Blue
        Me.BarJackpotToday.Name = "BarJackpotToday"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(888, 81)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 587)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(888, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 81)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 506)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(888, 81)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 506)
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.CausesValidation = True
        Me.barSave.Id = 0
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarTest
        '
        Me.BarTest.Caption = "Test Connection"
        Me.BarTest.Id = 2
        Me.BarTest.ImageOptions.Image = My.Resources.Resources.Rotate
        Me.BarTest.Name = "BarTest"
        '
        'barAdd
        '
        Me.barAdd.Caption = "AddLinkEgm Alarm Value"
        Me.barAdd.Id = 3
        Me.barAdd.ImageOptions.Image = My.Resources.Resources._32_Item_Add
        Me.barAdd.Name = "barAdd"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Alarm Value"
        Me.barDelete.Id = 4
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Item_Delete
        Me.barDelete.Name = "barDelete"
        '
        'barBuildFile
        '
        Me.barBuildFile.Caption = "Build From File"
        Me.barBuildFile.Id = 5
        Me.barBuildFile.ImageOptions.Image = My.Resources.Resources._32_Tab_Sheet_Edit
        Me.barBuildFile.Name = "barBuildFile"
        '
        'svcUpgrader
        '
        Me.svcUpgrader.BackColor = System.Drawing.Color.Transparent
        Me.svcUpgrader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.svcUpgrader.Document_SearchImage = My.Resources.Resources._32_Document_Search
        Me.svcUpgrader.DocumentImage = My.Resources.Resources._24_Document_Text
        Me.svcUpgrader.GreenFlag = My.Resources.Resources._32_Flag_Green
        Me.svcUpgrader.Location = New System.Drawing.Point(32, 259)
        Me.svcUpgrader.LogFormOpener = Nothing
        Me.svcUpgrader.LoggingClass = Nothing
        Me.svcUpgrader.Name = "svcUpgrader"
        Me.svcUpgrader.RedFlag = My.Resources.Resources._32_Flag_Red
        Me.svcUpgrader.ServiceName = "Prirobex Upgrader Service"
        Me.svcUpgrader.Size = New System.Drawing.Size(625, 136)
        Me.svcUpgrader.TabIndex = 5
        '
        'svcArchive
        '
        Me.svcArchive.BackColor = System.Drawing.Color.Transparent
        Me.svcArchive.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.svcArchive.Document_SearchImage = My.Resources.Resources._32_Document_Search
        Me.svcArchive.DocumentImage = My.Resources.Resources._24_Document_Text
        Me.svcArchive.GreenFlag = My.Resources.Resources._32_Flag_Green
        Me.svcArchive.Location = New System.Drawing.Point(32, 423)
        Me.svcArchive.LogFormOpener = Nothing
        Me.svcArchive.LoggingClass = Nothing
        Me.svcArchive.Name = "svcArchive"
        Me.svcArchive.RedFlag = My.Resources.Resources._32_Flag_Red
        Me.svcArchive.ServiceName = "SelteTo Archive Service"
        Me.svcArchive.Size = New System.Drawing.Size(625, 136)
        Me.svcArchive.TabIndex = 10
        '
        'barOpenJackDirectory
        '
        Me.barOpenJackDirectory.Caption = "Ope Jackpot Log Directory"
        Me.barOpenJackDirectory.Id = 11
        Me.barOpenJackDirectory.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.barOpenJackDirectory.Name = "barOpenJackDirectory"
        '
        'frmService
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(888, 587)
        Me.Controls.Add(Me.svcArchive)
        Me.Controls.Add(Me.svcUpgrader)
        Me.Controls.Add(Me.svcValrania)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmService"
        Me.Text = "Service"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents svcValrania As CRD.ServiceControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barBuildFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents svcUpgrader As CRD.ServiceControl
    Friend WithEvents svcArchive As CRD.ServiceControl
    Friend WithEvents baviewTodayMessageTime As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarOpenmessageDir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarOpenAlertLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarOpenalertDir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarJackpotToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barOpenJackDirectory As DevExpress.XtraBars.BarButtonItem
End Class
