<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWGDSessFromemberData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWGDSessFromemberData))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barResestLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.PresAMCBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PresAMCGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUpdateTimeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCash_InDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colElectronicFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebitNonElectronicDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWonDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGames_Played = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnoverDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashableDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFunds_OutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresAMCBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresAMCGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barExit, Me.barSaveLayout, Me.barResestLayout})
        Me.BarManager1.MaxItemId = 3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barResestLayout, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSaveLayout
        '
        Me.barSaveLayout.Caption = "Save Layout"
        Me.barSaveLayout.Id = 1
        Me.barSaveLayout.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Auto_Correct_Options
        Me.barSaveLayout.Name = "barSaveLayout"
        '
        'barResestLayout
        '
        Me.barResestLayout.Caption = "Reset Layout"
        Me.barResestLayout.Id = 2
        Me.barResestLayout.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_DB_Previous
        Me.barResestLayout.Name = "barResestLayout"
        '
        'barExit
        '
        Me.barExit.Caption = "Exit"
        Me.barExit.Id = 0
        Me.barExit.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Exit
        Me.barExit.Name = "barExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1243, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 586)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1243, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 546)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1243, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 546)
        '
        'PresAMCBindingSource
        '
        Me.PresAMCBindingSource.DataSource = GetType(ValraNia.DebugViews.PresWGD)
        '
        'PresAMCGridControl
        '
        Me.PresAMCGridControl.DataSource = Me.PresAMCBindingSource
        Me.PresAMCGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PresAMCGridControl.Location = New System.Drawing.Point(0, 40)
        Me.PresAMCGridControl.MainView = Me.GridView1
        Me.PresAMCGridControl.MenuManager = Me.BarManager1
        Me.PresAMCGridControl.Name = "PresAMCGridControl"
        Me.PresAMCGridControl.Size = New System.Drawing.Size(1243, 546)
        Me.PresAMCGridControl.TabIndex = 5
        Me.PresAMCGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colUpdateTimeString, Me.colMachineID1, Me.colCash_InDec, Me.colElectronicFundsInDec, Me.colDebitNonElectronicDec, Me.colGameAndSAPWonDec, Me.colGames_Played, Me.colTurnoverDec, Me.colCashableDec, Me.colFunds_OutDec, Me.colTicketedFundsInDec, Me.colTicketsOutDec, Me.colMemberSession_ID})
        Me.GridView1.GridControl = Me.PresAMCGridControl
        Me.GridView1.LevelIndent = 0
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.PreviewIndent = 0
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        Me.colSiteName.Width = 113
        '
        'colUpdateTimeString
        '
        Me.colUpdateTimeString.Caption = "Update Time"
        Me.colUpdateTimeString.DisplayFormat.FormatString = "dd/MM/yyyy HH:mm:ss"
        Me.colUpdateTimeString.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTimeString.FieldName = "UpdateTime"
        Me.colUpdateTimeString.Name = "colUpdateTimeString"
        Me.colUpdateTimeString.Visible = True
        Me.colUpdateTimeString.VisibleIndex = 1
        Me.colUpdateTimeString.Width = 113
        '
        'colCash_InDec
        '
        Me.colCash_InDec.Caption = "Cash In"
        Me.colCash_InDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colCash_InDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCash_InDec.FieldName = "Cash_InDec"
        Me.colCash_InDec.Name = "colCash_InDec"
        Me.colCash_InDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Cash_InDec", "{0:N02}")})
        Me.colCash_InDec.Visible = True
        Me.colCash_InDec.VisibleIndex = 3
        '
        'colElectronicFundsInDec
        '
        Me.colElectronicFundsInDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colElectronicFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colElectronicFundsInDec.FieldName = "ElectronicFundsInDec"
        Me.colElectronicFundsInDec.Name = "colElectronicFundsInDec"
        Me.colElectronicFundsInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ElectronicFundsInDec", "{0:N02}")})
        Me.colElectronicFundsInDec.Visible = True
        Me.colElectronicFundsInDec.VisibleIndex = 4
        '
        'colDebitNonElectronicDec
        '
        Me.colDebitNonElectronicDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colDebitNonElectronicDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colDebitNonElectronicDec.FieldName = "DebitNonElectronicDec"
        Me.colDebitNonElectronicDec.Name = "colDebitNonElectronicDec"
        Me.colDebitNonElectronicDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "DebitNonElectronicDec", "{0:N02}")})
        Me.colDebitNonElectronicDec.Visible = True
        Me.colDebitNonElectronicDec.VisibleIndex = 5
        '
        'colGameAndSAPWonDec
        '
        Me.colGameAndSAPWonDec.Caption = "GameAndSAPWon"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGameAndSAPWonDec.FieldName = "GameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Name = "colGameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "GameAndSAPWonDec", "{0:N02}")})
        Me.colGameAndSAPWonDec.Visible = True
        Me.colGameAndSAPWonDec.VisibleIndex = 6
        '
        'colGames_Played
        '
        Me.colGames_Played.Caption = "Games Played"
        Me.colGames_Played.DisplayFormat.FormatString = "{0:N00}"
        Me.colGames_Played.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGames_Played.FieldName = "Games_Played"
        Me.colGames_Played.Name = "colGames_Played"
        Me.colGames_Played.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Games_Played", "{0:N00}")})
        Me.colGames_Played.Visible = True
        Me.colGames_Played.VisibleIndex = 7
        '
        'colTurnoverDec
        '
        Me.colTurnoverDec.Caption = "Turnover"
        Me.colTurnoverDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTurnoverDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnoverDec.FieldName = "TurnoverDec"
        Me.colTurnoverDec.Name = "colTurnoverDec"
        Me.colTurnoverDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TurnoverDec", "{0:N02}")})
        Me.colTurnoverDec.Visible = True
        Me.colTurnoverDec.VisibleIndex = 8
        '
        'colCashableDec
        '
        Me.colCashableDec.Caption = "Cashable"
        Me.colCashableDec.DisplayFormat.FormatString = "#,#.00"
        Me.colCashableDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCashableDec.FieldName = "CashableDec"
        Me.colCashableDec.Name = "colCashableDec"
        Me.colCashableDec.Visible = True
        Me.colCashableDec.VisibleIndex = 9
        '
        'colFunds_OutDec
        '
        Me.colFunds_OutDec.Caption = "Funds Out"
        Me.colFunds_OutDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colFunds_OutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colFunds_OutDec.FieldName = "Funds_OutDec"
        Me.colFunds_OutDec.Name = "colFunds_OutDec"
        Me.colFunds_OutDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Funds_OutDec", "{0:N02}")})
        Me.colFunds_OutDec.Visible = True
        Me.colFunds_OutDec.VisibleIndex = 10
        '
        'colTicketedFundsInDec
        '
        Me.colTicketedFundsInDec.Caption = "Ticketed Funds In"
        Me.colTicketedFundsInDec.DisplayFormat.FormatString = "{0:N02}"
        Me.colTicketedFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketedFundsInDec.FieldName = "TicketedFundsInDec"
        Me.colTicketedFundsInDec.Name = "colTicketedFundsInDec"
        Me.colTicketedFundsInDec.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TicketedFundsInDec", "{0:N02}")})
        Me.colTicketedFundsInDec.Visible = True
        Me.colTicketedFundsInDec.VisibleIndex = 11
        Me.colTicketedFundsInDec.Width = 83
        '
        'colMemberSession_ID
        '
        Me.colMemberSession_ID.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID.Name = "colMemberSession_ID"
        '
        'colMachineID1
        '
        Me.colMachineID1.FieldName = "MachineID"
        Me.colMachineID1.Name = "colMachineID1"
        Me.colMachineID1.Visible = True
        Me.colMachineID1.VisibleIndex = 2
        '
        'colTicketsOutDec
        '
        Me.colTicketsOutDec.Caption = "Tickets Out to EGM"
        Me.colTicketsOutDec.FieldName = "TicketsOutDec"
        Me.colTicketsOutDec.Name = "colTicketsOutDec"
        Me.colTicketsOutDec.Visible = True
        Me.colTicketsOutDec.VisibleIndex = 12
        '
        'frmWGDSessFromemberData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1243, 586)
        Me.ControlBox = False
        Me.Controls.Add(Me.PresAMCGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWGDSessFromemberData"
        Me.Text = "Member Session Data"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresAMCBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresAMCGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents PresAMCGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents PresAMCBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUpdateTimeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCash_InDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colElectronicFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebitNonElectronicDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWonDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGames_Played As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashableDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFunds_OutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barResestLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMachineID1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketsOutDec As DevExpress.XtraGrid.Columns.GridColumn
End Class
