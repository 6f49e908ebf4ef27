<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeterVEbetCard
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
        Me.AAMeterdataGridControl = New DevExpress.XtraGrid.GridControl()
        Me.AAMeterdataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSiteName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colVenueid1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReadTime1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebitElectronicDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebitNonElectronicDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHasGGData = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsInDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsinDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketFundsOutDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWonDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnoverDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashableDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsLinked = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGGPks = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGGPKsIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReadTimeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWasSplit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCredit_CashDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCredit_ElectronicDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHandpayAndVoucherDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMatchedMeterData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMatchedFundsOut_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberData_Id = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPK = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TempGlobalGamingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TempGlobalGamingGridControl = New DevExpress.XtraGrid.GridControl()
        Me.EbetCardDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colEventTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReadTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colVenueId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMchnLocn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardDataType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMembName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMVTAmountDec = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeterData_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barShowAlerts = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barIsSending = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarPeriod = New DevExpress.XtraBars.BarSubItem()
        Me.barStartdates = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.spMinutesBeforeAfter = New DevExpress.XtraBars.BarEditItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.rideStartDate = New DevExpress.XtraEditors.Repository.RepositoryItemRatingControl()
        Me.BaMinutesBeforeafter = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.barshowbeforeafter = New DevExpress.XtraBars.BarEditItem()
        Me.rssbeforeafter = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.Barshowall = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.barprintReport = New DevExpress.XtraBars.BarButtonItem()
        Me.barStartdate1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarPeriod1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarUpdateview = New DevExpress.XtraBars.BarButtonItem()
        Me.BarNumberofDays = New DevExpress.XtraBars.BarEditItem()
        Me.rsenuberofDays = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarDateStart = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.BarManager2 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barpauseme = New DevExpress.XtraBars.BarButtonItem()
        Me.barSaveLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCreateTestggdata = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewsessions = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStartDate = New DevExpress.XtraBars.BarEditItem()
        Me.rieStart = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.barstartTime = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTimeEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.barMinutes = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarFilterElect = New DevExpress.XtraBars.BarButtonItem()
        Me.barexitme = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarToggleSwitchItem1 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem5 = New DevExpress.XtraBars.BarEditItem()
        Me.BarEditItem6 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemRatingControl1 = New DevExpress.XtraEditors.Repository.RepositoryItemRatingControl()
        Me.BarEditItem7 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarEditItem8 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarToggleSwitchItem2 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarButtonItem15 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem9 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem11 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemToggleSwitch2 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.RepositoryItemDateEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SidePanel2 = New DevExpress.XtraEditors.SidePanel()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.PresMemberSessionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvMemberSessions = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colMemberId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMachineId1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardTimeStart = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCardTimeFinish = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastWGDUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.AAMeterdataGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AAMeterdataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempGlobalGamingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempGlobalGamingGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EbetCardDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rideStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rsenuberofDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rieStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rieStart.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit3.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit4.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel2.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresMemberSessionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMemberSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AAMeterdataGridControl
        '
        Me.AAMeterdataGridControl.DataSource = Me.AAMeterdataBindingSource
        Me.AAMeterdataGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AAMeterdataGridControl.Location = New System.Drawing.Point(0, 1)
        Me.AAMeterdataGridControl.MainView = Me.GridView1
        Me.AAMeterdataGridControl.Name = "AAMeterdataGridControl"
        Me.AAMeterdataGridControl.Size = New System.Drawing.Size(877, 384)
        Me.AAMeterdataGridControl.TabIndex = 1
        Me.AAMeterdataGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'AAMeterdataBindingSource
        '
        Me.AAMeterdataBindingSource.DataSource = GetType(ValraNia.MeterIxlero.AMCPresentationEX)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSiteName, Me.colVenueid1, Me.colUpdateTime, Me.colReadTime1, Me.colMachineId, Me.colGMID, Me.colCashInDec, Me.colDebitElectronicDec, Me.colDebitNonElectronicDec, Me.colHasGGData, Me.colTotalFundsInDec, Me.colTicketFundsinDec, Me.colTotalFundsOutDec, Me.colTicketFundsOutDec, Me.colGameAndSAPWonDec, Me.colTurnoverDec, Me.colCashableDec, Me.colIsLinked, Me.colGGPks, Me.colGGPKsIn, Me.colReadTimeString, Me.colWasSplit, Me.colCredit_CashDec, Me.colCredit_ElectronicDec, Me.colHandpayAndVoucherDec, Me.colMatchedMeterData_ID, Me.colMatchedFundsOut_ID, Me.colPrimaryKey, Me.colMemberData_Id, Me.colMemberSession_ID, Me.colPK})
        Me.GridView1.GridControl = Me.AAMeterdataGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsDetail.EnableMasterViewMode = False
        Me.GridView1.OptionsDetail.ShowDetailTabs = False
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'colSiteName
        '
        Me.colSiteName.FieldName = "SiteName"
        Me.colSiteName.Name = "colSiteName"
        Me.colSiteName.Visible = True
        Me.colSiteName.VisibleIndex = 0
        '
        'colVenueid1
        '
        Me.colVenueid1.FieldName = "Venueid"
        Me.colVenueid1.Name = "colVenueid1"
        Me.colVenueid1.Visible = True
        Me.colVenueid1.VisibleIndex = 1
        '
        'colUpdateTime
        '
        Me.colUpdateTime.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTime.FieldName = "UpdateTime"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.Visible = True
        Me.colUpdateTime.VisibleIndex = 2
        '
        'colReadTime1
        '
        Me.colReadTime1.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colReadTime1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colReadTime1.FieldName = "ReadTime"
        Me.colReadTime1.Name = "colReadTime1"
        Me.colReadTime1.Visible = True
        Me.colReadTime1.VisibleIndex = 3
        '
        'colMachineId
        '
        Me.colMachineId.FieldName = "MachineId"
        Me.colMachineId.Name = "colMachineId"
        Me.colMachineId.Visible = True
        Me.colMachineId.VisibleIndex = 4
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 5
        '
        'colCashInDec
        '
        Me.colCashInDec.FieldName = "CashInDec"
        Me.colCashInDec.Name = "colCashInDec"
        Me.colCashInDec.Visible = True
        Me.colCashInDec.VisibleIndex = 6
        '
        'colDebitElectronicDec
        '
        Me.colDebitElectronicDec.Caption = "DebitElectronic"
        Me.colDebitElectronicDec.FieldName = "DebitElectronicDec"
        Me.colDebitElectronicDec.Name = "colDebitElectronicDec"
        Me.colDebitElectronicDec.Visible = True
        Me.colDebitElectronicDec.VisibleIndex = 7
        '
        'colDebitNonElectronicDec
        '
        Me.colDebitNonElectronicDec.Caption = "DebitNonElectronic"
        Me.colDebitNonElectronicDec.FieldName = "DebitNonElectronicDec"
        Me.colDebitNonElectronicDec.Name = "colDebitNonElectronicDec"
        Me.colDebitNonElectronicDec.Visible = True
        Me.colDebitNonElectronicDec.VisibleIndex = 8
        '
        'colHasGGData
        '
        Me.colHasGGData.FieldName = "HasGGData"
        Me.colHasGGData.Name = "colHasGGData"
        Me.colHasGGData.Visible = True
        Me.colHasGGData.VisibleIndex = 9
        '
        'colTotalFundsInDec
        '
        Me.colTotalFundsInDec.Caption = "Total Funds In"
        Me.colTotalFundsInDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTotalFundsInDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsInDec.FieldName = "TotalFundsInDec"
        Me.colTotalFundsInDec.Name = "colTotalFundsInDec"
        Me.colTotalFundsInDec.Visible = True
        Me.colTotalFundsInDec.VisibleIndex = 10
        '
        'colTicketFundsinDec
        '
        Me.colTicketFundsinDec.Caption = "Ticketed Funds in"
        Me.colTicketFundsinDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTicketFundsinDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsinDec.FieldName = "TicketFundsinDec"
        Me.colTicketFundsinDec.Name = "colTicketFundsinDec"
        Me.colTicketFundsinDec.Visible = True
        Me.colTicketFundsinDec.VisibleIndex = 11
        '
        'colTotalFundsOutDec
        '
        Me.colTotalFundsOutDec.Caption = "Total Funds Out "
        Me.colTotalFundsOutDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTotalFundsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalFundsOutDec.FieldName = "TotalFundsOutDec"
        Me.colTotalFundsOutDec.Name = "colTotalFundsOutDec"
        Me.colTotalFundsOutDec.Visible = True
        Me.colTotalFundsOutDec.VisibleIndex = 12
        '
        'colTicketFundsOutDec
        '
        Me.colTicketFundsOutDec.Caption = "Ticketed Funds Out"
        Me.colTicketFundsOutDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTicketFundsOutDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTicketFundsOutDec.FieldName = "TicketFundsOutDec"
        Me.colTicketFundsOutDec.Name = "colTicketFundsOutDec"
        Me.colTicketFundsOutDec.Visible = True
        Me.colTicketFundsOutDec.VisibleIndex = 13
        '
        'colGameAndSAPWonDec
        '
        Me.colGameAndSAPWonDec.Caption = "GameAndSAPWon"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatString = "#,0.00"
        Me.colGameAndSAPWonDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colGameAndSAPWonDec.FieldName = "GameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Name = "colGameAndSAPWonDec"
        Me.colGameAndSAPWonDec.Visible = True
        Me.colGameAndSAPWonDec.VisibleIndex = 14
        Me.colGameAndSAPWonDec.Width = 82
        '
        'colTurnoverDec
        '
        Me.colTurnoverDec.Caption = "Turnover"
        Me.colTurnoverDec.DisplayFormat.FormatString = "#,0.00"
        Me.colTurnoverDec.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTurnoverDec.FieldName = "TurnoverDec"
        Me.colTurnoverDec.Name = "colTurnoverDec"
        Me.colTurnoverDec.Visible = True
        Me.colTurnoverDec.VisibleIndex = 15
        '
        'colCashableDec
        '
        Me.colCashableDec.Caption = "Cashable"
        Me.colCashableDec.FieldName = "CashableDec"
        Me.colCashableDec.Name = "colCashableDec"
        Me.colCashableDec.Visible = True
        Me.colCashableDec.VisibleIndex = 16
        '
        'colIsLinked
        '
        Me.colIsLinked.FieldName = "IsLinked"
        Me.colIsLinked.Name = "colIsLinked"
        Me.colIsLinked.Visible = True
        Me.colIsLinked.VisibleIndex = 17
        '
        'colGGPks
        '
        Me.colGGPks.FieldName = "GGPks"
        Me.colGGPks.Name = "colGGPks"
        '
        'colGGPKsIn
        '
        Me.colGGPKsIn.FieldName = "GGPKsIn"
        Me.colGGPKsIn.Name = "colGGPKsIn"
        '
        'colReadTimeString
        '
        Me.colReadTimeString.Caption = "Read Time"
        Me.colReadTimeString.FieldName = "ReadTimeString"
        Me.colReadTimeString.Name = "colReadTimeString"
        '
        'colWasSplit
        '
        Me.colWasSplit.FieldName = "WasSplit"
        Me.colWasSplit.Name = "colWasSplit"
        '
        'colCredit_CashDec
        '
        Me.colCredit_CashDec.Caption = "Credit Cash"
        Me.colCredit_CashDec.FieldName = "Credit_CashDec"
        Me.colCredit_CashDec.Name = "colCredit_CashDec"
        '
        'colCredit_ElectronicDec
        '
        Me.colCredit_ElectronicDec.Caption = "Credit Electronic"
        Me.colCredit_ElectronicDec.FieldName = "Credit_ElectronicDec"
        Me.colCredit_ElectronicDec.Name = "colCredit_ElectronicDec"
        '
        'colHandpayAndVoucherDec
        '
        Me.colHandpayAndVoucherDec.Caption = "HandpayAndVoucher"
        Me.colHandpayAndVoucherDec.FieldName = "HandpayAndVoucherDec"
        Me.colHandpayAndVoucherDec.Name = "colHandpayAndVoucherDec"
        '
        'colMatchedMeterData_ID
        '
        Me.colMatchedMeterData_ID.FieldName = "MatchedMeterData_ID"
        Me.colMatchedMeterData_ID.Name = "colMatchedMeterData_ID"
        '
        'colMatchedFundsOut_ID
        '
        Me.colMatchedFundsOut_ID.FieldName = "MatchedFundsOut_ID"
        Me.colMatchedFundsOut_ID.Name = "colMatchedFundsOut_ID"
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        '
        'colMemberData_Id
        '
        Me.colMemberData_Id.FieldName = "MemberData_Id"
        Me.colMemberData_Id.Name = "colMemberData_Id"
        Me.colMemberData_Id.Visible = True
        Me.colMemberData_Id.VisibleIndex = 18
        '
        'colMemberSession_ID
        '
        Me.colMemberSession_ID.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID.Name = "colMemberSession_ID"
        Me.colMemberSession_ID.Visible = True
        Me.colMemberSession_ID.VisibleIndex = 19
        '
        'colPK
        '
        Me.colPK.FieldName = "PK"
        Me.colPK.Name = "colPK"
        '
        'TempGlobalGamingBindingSource
        '
        Me.TempGlobalGamingBindingSource.DataSource = GetType(ValraNia.MeterIxlero.GGPresentation)
        '
        'TempGlobalGamingGridControl
        '
        Me.TempGlobalGamingGridControl.DataSource = Me.EbetCardDataBindingSource
        Me.TempGlobalGamingGridControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.TempGlobalGamingGridControl.Location = New System.Drawing.Point(877, 40)
        Me.TempGlobalGamingGridControl.MainView = Me.GridView2
        Me.TempGlobalGamingGridControl.Name = "TempGlobalGamingGridControl"
        Me.TempGlobalGamingGridControl.Size = New System.Drawing.Size(644, 676)
        Me.TempGlobalGamingGridControl.TabIndex = 1
        Me.TempGlobalGamingGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'EbetCardDataBindingSource
        '
        Me.EbetCardDataBindingSource.DataSource = GetType(DAL.OBJ.EbetCardData)
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colEventTime, Me.colReadTime, Me.colVenueId, Me.colMchnLocn, Me.colCardDataType, Me.colMembName, Me.colMVTAmountDec, Me.colMeterData_ID})
        Me.GridView2.GridControl = Me.TempGlobalGamingGridControl
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.Editable = False
        Me.GridView2.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowIndicator = False
        '
        'colEventTime
        '
        Me.colEventTime.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colEventTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colEventTime.FieldName = "EventTime"
        Me.colEventTime.Name = "colEventTime"
        Me.colEventTime.Visible = True
        Me.colEventTime.VisibleIndex = 0
        '
        'colReadTime
        '
        Me.colReadTime.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colReadTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colReadTime.FieldName = "ReadTime"
        Me.colReadTime.Name = "colReadTime"
        Me.colReadTime.Visible = True
        Me.colReadTime.VisibleIndex = 1
        '
        'colVenueId
        '
        Me.colVenueId.FieldName = "VenueId"
        Me.colVenueId.Name = "colVenueId"
        Me.colVenueId.Visible = True
        Me.colVenueId.VisibleIndex = 2
        '
        'colMchnLocn
        '
        Me.colMchnLocn.FieldName = "MchnLocn"
        Me.colMchnLocn.Name = "colMchnLocn"
        Me.colMchnLocn.Visible = True
        Me.colMchnLocn.VisibleIndex = 3
        '
        'colCardDataType
        '
        Me.colCardDataType.FieldName = "CardDataType"
        Me.colCardDataType.Name = "colCardDataType"
        Me.colCardDataType.Visible = True
        Me.colCardDataType.VisibleIndex = 4
        '
        'colMembName
        '
        Me.colMembName.FieldName = "MembName"
        Me.colMembName.Name = "colMembName"
        Me.colMembName.Visible = True
        Me.colMembName.VisibleIndex = 5
        '
        'colMVTAmountDec
        '
        Me.colMVTAmountDec.Caption = "Mvt Amount"
        Me.colMVTAmountDec.FieldName = "MVTAmountDec"
        Me.colMVTAmountDec.Name = "colMVTAmountDec"
        Me.colMVTAmountDec.Visible = True
        Me.colMVTAmountDec.VisibleIndex = 6
        '
        'colMeterData_ID
        '
        Me.colMeterData_ID.FieldName = "MeterData_ID"
        Me.colMeterData_ID.Name = "colMeterData_ID"
        Me.colMeterData_ID.Visible = True
        Me.colMeterData_ID.VisibleIndex = 7
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.AAMeterdataGridControl)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SidePanel1.Location = New System.Drawing.Point(0, 331)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(877, 385)
        Me.SidePanel1.TabIndex = 2
        Me.SidePanel1.Text = "SidePanel1"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barShowAlerts, Me.BarExit, Me.BarDisconnect, Me.barIsSending, Me.barTest, Me.BarButtonItem1, Me.BarPeriod, Me.barStartdates, Me.BarButtonItem2, Me.BarButtonItem3, Me.spMinutesBeforeAfter, Me.BarEditItem1, Me.BaMinutesBeforeafter, Me.barshowbeforeafter, Me.Barshowall, Me.barprintReport, Me.barStartdate1, Me.BarPeriod1, Me.BarUpdateview, Me.BarNumberofDays, Me.BarButtonItem4, Me.BarEditItem2, Me.BarDateStart})
        Me.BarManager1.MaxItemId = 25
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rssbeforeafter, Me.rideStartDate, Me.RepositoryItemSpinEdit2, Me.RepositoryItemToggleSwitch1, Me.rsenuberofDays, Me.RepositoryItemDateEdit1, Me.RepositoryItemTextEdit1, Me.RepositoryItemDateEdit2})
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1521, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 716)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1521, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 676)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1521, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 676)
        '
        'barShowAlerts
        '
        Me.barShowAlerts.Caption = "Show Alerts"
        Me.barShowAlerts.CausesValidation = True
        Me.barShowAlerts.Id = 0
        Me.barShowAlerts.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.barShowAlerts.Name = "barShowAlerts"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 1
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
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
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarTestFile"
        Me.BarButtonItem1.Id = 5
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarPeriod
        '
        Me.BarPeriod.Caption = "Periods"
        Me.BarPeriod.Id = 6
        Me.BarPeriod.Name = "BarPeriod"
        '
        'barStartdates
        '
        Me.barStartdates.Caption = "Start Dates"
        Me.barStartdates.Id = 7
        Me.barStartdates.Name = "barStartdates"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Show History"
        Me.BarButtonItem2.Id = 8
        Me.BarButtonItem2.ImageOptions.Image = My.Resources.Resources.Layers
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Show Data Before and After"
        Me.BarButtonItem3.Id = 9
        Me.BarButtonItem3.ImageOptions.Image = My.Resources.Resources._32_Window_View
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'spMinutesBeforeAfter
        '
        Me.spMinutesBeforeAfter.Caption = "BarEditItem1"
        Me.spMinutesBeforeAfter.Edit = Nothing
        Me.spMinutesBeforeAfter.Id = 10
        Me.spMinutesBeforeAfter.Name = "spMinutesBeforeAfter"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.rideStartDate
        Me.BarEditItem1.Id = 11
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'rideStartDate
        '
        Me.rideStartDate.AutoHeight = False
        Me.rideStartDate.Name = "rideStartDate"
        '
        'BaMinutesBeforeafter
        '
        Me.BaMinutesBeforeafter.Caption = "Minutes Before and After"
        Me.BaMinutesBeforeafter.Edit = Me.RepositoryItemSpinEdit2
        Me.BaMinutesBeforeafter.Id = 12
        Me.BaMinutesBeforeafter.Name = "BaMinutesBeforeafter"
        '
        'RepositoryItemSpinEdit2
        '
        Me.RepositoryItemSpinEdit2.AutoHeight = False
        Me.RepositoryItemSpinEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit2.MaxValue = New Decimal(New Integer() {90, 0, 0, 0})
        Me.RepositoryItemSpinEdit2.Name = "RepositoryItemSpinEdit2"
        '
        'barshowbeforeafter
        '
        Me.barshowbeforeafter.Caption = "BarEditItem3"
        Me.barshowbeforeafter.Edit = Me.rssbeforeafter
        Me.barshowbeforeafter.Id = 13
        Me.barshowbeforeafter.Name = "barshowbeforeafter"
        '
        'rssbeforeafter
        '
        Me.rssbeforeafter.AutoHeight = False
        Me.rssbeforeafter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rssbeforeafter.Name = "rssbeforeafter"
        '
        'Barshowall
        '
        Me.Barshowall.Caption = "Show Before and After"
        Me.Barshowall.Id = 14
        Me.Barshowall.Name = "Barshowall"
        '
        'barprintReport
        '
        Me.barprintReport.Caption = "View Report"
        Me.barprintReport.Id = 15
        Me.barprintReport.ImageOptions.Image = My.Resources.Resources._32_Print
        Me.barprintReport.Name = "barprintReport"
        '
        'barStartdate1
        '
        Me.barStartdate1.Caption = "Start Date"
        Me.barStartdate1.Id = 16
        Me.barStartdate1.Name = "barStartdate1"
        '
        'BarPeriod1
        '
        Me.BarPeriod1.Caption = "Period"
        Me.BarPeriod1.Id = 17
        Me.BarPeriod1.Name = "BarPeriod1"
        '
        'BarUpdateview
        '
        Me.BarUpdateview.Caption = "Update View"
        Me.BarUpdateview.Id = 18
        Me.BarUpdateview.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarUpdateview.Name = "BarUpdateview"
        '
        'BarNumberofDays
        '
        Me.BarNumberofDays.Caption = "Number of Days"
        Me.BarNumberofDays.Edit = Me.rsenuberofDays
        Me.BarNumberofDays.Id = 19
        Me.BarNumberofDays.Name = "BarNumberofDays"
        '
        'rsenuberofDays
        '
        Me.rsenuberofDays.AutoHeight = False
        Me.rsenuberofDays.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rsenuberofDays.MaskSettings.Set("mask", "d")
        Me.rsenuberofDays.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.rsenuberofDays.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.rsenuberofDays.Name = "rsenuberofDays"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "BarButtonItem4"
        Me.BarButtonItem4.Id = 20
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem2.Id = 22
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'BarDateStart
        '
        Me.BarDateStart.Caption = "Start Date"
        Me.BarDateStart.Edit = Me.RepositoryItemDateEdit2
        Me.BarDateStart.Id = 23
        Me.BarDateStart.Name = "BarDateStart"
        '
        'RepositoryItemDateEdit2
        '
        Me.RepositoryItemDateEdit2.AutoHeight = False
        Me.RepositoryItemDateEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit2.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit2.Name = "RepositoryItemDateEdit2"
        '
        'RepositoryItemToggleSwitch1
        '
        Me.RepositoryItemToggleSwitch1.AutoHeight = False
        Me.RepositoryItemToggleSwitch1.Name = "RepositoryItemToggleSwitch1"
        Me.RepositoryItemToggleSwitch1.OffText = "Off"
        Me.RepositoryItemToggleSwitch1.OnText = "On"
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        '
        'BarManager2
        '
        Me.BarManager2.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager2.DockControls.Add(Me.BarDockControl1)
        Me.BarManager2.DockControls.Add(Me.BarDockControl2)
        Me.BarManager2.DockControls.Add(Me.BarDockControl3)
        Me.BarManager2.DockControls.Add(Me.BarDockControl4)
        Me.BarManager2.Form = Me
        Me.BarManager2.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem7, Me.barexitme, Me.BarButtonItem8, Me.BarToggleSwitchItem1, Me.BarButtonItem9, Me.BarButtonItem10, Me.BarSubItem1, Me.BarSubItem2, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarEditItem5, Me.BarEditItem6, Me.BarEditItem7, Me.BarEditItem8, Me.BarToggleSwitchItem2, Me.BarButtonItem13, Me.BarSubItem3, Me.BarSubItem4, Me.BarButtonItem14, Me.BarEditItem4, Me.BarButtonItem15, Me.BarEditItem9, Me.BarEditItem3, Me.barpauseme, Me.BarStartDate, Me.BarButtonItem5, Me.BarEditItem11, Me.barstartTime, Me.barMinutes, Me.barSaveLayout, Me.BarCreateTestggdata, Me.barViewsessions, Me.BarButtonItem6, Me.BarFilterElect})
        Me.BarManager2.MaxItemId = 35
        Me.BarManager2.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEdit4, Me.RepositoryItemRatingControl1, Me.RepositoryItemSpinEdit3, Me.RepositoryItemToggleSwitch2, Me.RepositoryItemSpinEdit1, Me.RepositoryItemDateEdit4, Me.RepositoryItemTextEdit2, Me.RepositoryItemDateEdit3, Me.rieStart, Me.RepositoryItemTextEdit3, Me.RepositoryItemTimeEdit1, Me.RepositoryItemSpinEdit5})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barpauseme, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSaveLayout, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarCreateTestggdata, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barViewsessions, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.BarStartDate, "", False, True, True, 142, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.barstartTime, "", False, True, True, 135), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.Width), DevExpress.XtraBars.BarLinkUserDefines), Me.barMinutes, "", False, True, True, 131, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarFilterElect, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barexitme, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barpauseme
        '
        Me.barpauseme.Caption = "Pause"
        Me.barpauseme.Id = 24
        Me.barpauseme.ImageOptions.Image = My.Resources.Resources._32_Flag_Blue
        Me.barpauseme.ImageOptions.LargeImage = My.Resources.Resources._32_Flag_Blue
        Me.barpauseme.Name = "barpauseme"
        '
        'barSaveLayout
        '
        Me.barSaveLayout.Caption = "Save Layout"
        Me.barSaveLayout.Id = 30
        Me.barSaveLayout.ImageOptions.Image = My.Resources.Resources.Mailing_Recipients_Save
        Me.barSaveLayout.Name = "barSaveLayout"
        '
        'BarCreateTestggdata
        '
        Me.BarCreateTestggdata.Caption = "Add Test GG Data"
        Me.BarCreateTestggdata.Id = 31
        Me.BarCreateTestggdata.ImageOptions.Image = My.Resources.Resources._32_Flag_Blue
        Me.BarCreateTestggdata.Name = "BarCreateTestggdata"
        '
        'barViewsessions
        '
        Me.barViewsessions.Caption = "View Sessions"
        Me.barViewsessions.Id = 32
        Me.barViewsessions.ImageOptions.Image = My.Resources.Resources._32_Window_View
        Me.barViewsessions.Name = "barViewsessions"
        '
        'BarStartDate
        '
        Me.BarStartDate.Caption = "Start Date Time"
        Me.BarStartDate.Edit = Me.rieStart
        Me.BarStartDate.Id = 25
        Me.BarStartDate.Name = "BarStartDate"
        '
        'rieStart
        '
        Me.rieStart.AutoHeight = False
        Me.rieStart.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rieStart.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rieStart.Name = "rieStart"
        '
        'barstartTime
        '
        Me.barstartTime.Caption = "BarEditItem12"
        Me.barstartTime.Edit = Me.RepositoryItemTimeEdit1
        Me.barstartTime.Id = 28
        Me.barstartTime.Name = "barstartTime"
        '
        'RepositoryItemTimeEdit1
        '
        Me.RepositoryItemTimeEdit1.AutoHeight = False
        Me.RepositoryItemTimeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemTimeEdit1.DisplayFormat.FormatString = "HH:mm:ss"
        Me.RepositoryItemTimeEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEdit1.EditFormat.FormatString = "HH:mm:ss"
        Me.RepositoryItemTimeEdit1.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEdit1.MaskSettings.Set("mask", "HH:mm:ss")
        Me.RepositoryItemTimeEdit1.Name = "RepositoryItemTimeEdit1"
        Me.RepositoryItemTimeEdit1.TimeEditStyle = DevExpress.XtraEditors.Repository.TimeEditStyle.TouchUI
        '
        'barMinutes
        '
        Me.barMinutes.Caption = "Minutes"
        Me.barMinutes.Edit = Me.RepositoryItemSpinEdit5
        Me.barMinutes.Id = 29
        Me.barMinutes.Name = "barMinutes"
        '
        'RepositoryItemSpinEdit5
        '
        Me.RepositoryItemSpinEdit5.AutoHeight = False
        Me.RepositoryItemSpinEdit5.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit5.DisplayFormat.FormatString = "N00"
        Me.RepositoryItemSpinEdit5.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.RepositoryItemSpinEdit5.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.RepositoryItemSpinEdit5.IsFloatValue = False
        Me.RepositoryItemSpinEdit5.MaskSettings.Set("mask", "N00")
        Me.RepositoryItemSpinEdit5.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.RepositoryItemSpinEdit5.MinValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.RepositoryItemSpinEdit5.Name = "RepositoryItemSpinEdit5"
        '
        'BarFilterElect
        '
        Me.BarFilterElect.Caption = "Filter By Electronic"
        Me.BarFilterElect.Id = 34
        Me.BarFilterElect.ImageOptions.Image = My.Resources.Resources.Filter_Auto
        Me.BarFilterElect.Name = "BarFilterElect"
        '
        'barexitme
        '
        Me.barexitme.Caption = "Exit"
        Me.barexitme.Id = 1
        Me.barexitme.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barexitme.Name = "barexitme"
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Me.BarManager2
        Me.BarDockControl1.Size = New System.Drawing.Size(1521, 40)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 716)
        Me.BarDockControl2.Manager = Me.BarManager2
        Me.BarDockControl2.Size = New System.Drawing.Size(1521, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 40)
        Me.BarDockControl3.Manager = Me.BarManager2
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 676)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(1521, 40)
        Me.BarDockControl4.Manager = Me.BarManager2
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 676)
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Show Alerts"
        Me.BarButtonItem7.CausesValidation = True
        Me.BarButtonItem7.Id = 0
        Me.BarButtonItem7.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "Disconnect"
        Me.BarButtonItem8.Id = 2
        Me.BarButtonItem8.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarToggleSwitchItem1
        '
        Me.BarToggleSwitchItem1.Caption = "Is Sending Reply"
        Me.BarToggleSwitchItem1.Id = 3
        Me.BarToggleSwitchItem1.Name = "BarToggleSwitchItem1"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "Test"
        Me.BarButtonItem9.Id = 4
        Me.BarButtonItem9.ImageOptions.Image = My.Resources.Resources._32_Books
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "BarTestFile"
        Me.BarButtonItem10.Id = 5
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Periods"
        Me.BarSubItem1.Id = 6
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Start Dates"
        Me.BarSubItem2.Id = 7
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "Show History"
        Me.BarButtonItem11.Id = 8
        Me.BarButtonItem11.ImageOptions.Image = My.Resources.Resources.Layers
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "Show Data Before and After"
        Me.BarButtonItem12.Id = 9
        Me.BarButtonItem12.ImageOptions.Image = My.Resources.Resources._32_Window_View
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'BarEditItem5
        '
        Me.BarEditItem5.Caption = "BarEditItem1"
        Me.BarEditItem5.Edit = Nothing
        Me.BarEditItem5.Id = 10
        Me.BarEditItem5.Name = "BarEditItem5"
        '
        'BarEditItem6
        '
        Me.BarEditItem6.Caption = "BarEditItem1"
        Me.BarEditItem6.Edit = Me.RepositoryItemRatingControl1
        Me.BarEditItem6.Id = 11
        Me.BarEditItem6.Name = "BarEditItem6"
        '
        'RepositoryItemRatingControl1
        '
        Me.RepositoryItemRatingControl1.AutoHeight = False
        Me.RepositoryItemRatingControl1.Name = "RepositoryItemRatingControl1"
        '
        'BarEditItem7
        '
        Me.BarEditItem7.Caption = "Minutes Before and After"
        Me.BarEditItem7.Edit = Me.RepositoryItemSpinEdit3
        Me.BarEditItem7.Id = 12
        Me.BarEditItem7.Name = "BarEditItem7"
        '
        'RepositoryItemSpinEdit3
        '
        Me.RepositoryItemSpinEdit3.AutoHeight = False
        Me.RepositoryItemSpinEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit3.MaxValue = New Decimal(New Integer() {90, 0, 0, 0})
        Me.RepositoryItemSpinEdit3.Name = "RepositoryItemSpinEdit3"
        '
        'BarEditItem8
        '
        Me.BarEditItem8.Caption = "BarEditItem3"
        Me.BarEditItem8.Edit = Me.RepositoryItemSpinEdit4
        Me.BarEditItem8.Id = 13
        Me.BarEditItem8.Name = "BarEditItem8"
        '
        'RepositoryItemSpinEdit4
        '
        Me.RepositoryItemSpinEdit4.AutoHeight = False
        Me.RepositoryItemSpinEdit4.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit4.Name = "RepositoryItemSpinEdit4"
        '
        'BarToggleSwitchItem2
        '
        Me.BarToggleSwitchItem2.Caption = "Show Before and After"
        Me.BarToggleSwitchItem2.Id = 14
        Me.BarToggleSwitchItem2.Name = "BarToggleSwitchItem2"
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "View Report"
        Me.BarButtonItem13.Id = 15
        Me.BarButtonItem13.ImageOptions.Image = My.Resources.Resources._32_Print
        Me.BarButtonItem13.Name = "BarButtonItem13"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Start Date"
        Me.BarSubItem3.Id = 16
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "Period"
        Me.BarSubItem4.Id = 17
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.Caption = "Update View"
        Me.BarButtonItem14.Id = 18
        Me.BarButtonItem14.ImageOptions.Image = My.Resources.Resources._32_DB_Next
        Me.BarButtonItem14.Name = "BarButtonItem14"
        '
        'BarEditItem4
        '
        Me.BarEditItem4.Caption = "Number of Days"
        Me.BarEditItem4.Edit = Me.RepositoryItemSpinEdit1
        Me.BarEditItem4.Id = 19
        Me.BarEditItem4.Name = "BarEditItem4"
        '
        'RepositoryItemSpinEdit1
        '
        Me.RepositoryItemSpinEdit1.AutoHeight = False
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemSpinEdit1.MaskSettings.Set("mask", "d")
        Me.RepositoryItemSpinEdit1.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'BarButtonItem15
        '
        Me.BarButtonItem15.Caption = "BarButtonItem4"
        Me.BarButtonItem15.Id = 20
        Me.BarButtonItem15.Name = "BarButtonItem15"
        '
        'BarEditItem9
        '
        Me.BarEditItem9.Caption = "BarEditItem2"
        Me.BarEditItem9.Edit = Me.RepositoryItemTextEdit2
        Me.BarEditItem9.Id = 22
        Me.BarEditItem9.Name = "BarEditItem9"
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Caption = "Start Date"
        Me.BarEditItem3.Edit = Me.RepositoryItemDateEdit3
        Me.BarEditItem3.Id = 23
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'RepositoryItemDateEdit3
        '
        Me.RepositoryItemDateEdit3.AutoHeight = False
        Me.RepositoryItemDateEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit3.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit3.Name = "RepositoryItemDateEdit3"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "BarButtonItem5"
        Me.BarButtonItem5.Id = 26
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarEditItem11
        '
        Me.BarEditItem11.Caption = "BarEditItem11"
        Me.BarEditItem11.Edit = Me.RepositoryItemTextEdit3
        Me.BarEditItem11.Id = 27
        Me.BarEditItem11.Name = "BarEditItem11"
        '
        'RepositoryItemTextEdit3
        '
        Me.RepositoryItemTextEdit3.AutoHeight = False
        Me.RepositoryItemTextEdit3.Name = "RepositoryItemTextEdit3"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "Filter By Electronic"
        Me.BarButtonItem6.Id = 33
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'RepositoryItemToggleSwitch2
        '
        Me.RepositoryItemToggleSwitch2.AutoHeight = False
        Me.RepositoryItemToggleSwitch2.Name = "RepositoryItemToggleSwitch2"
        Me.RepositoryItemToggleSwitch2.OffText = "Off"
        Me.RepositoryItemToggleSwitch2.OnText = "On"
        '
        'RepositoryItemDateEdit4
        '
        Me.RepositoryItemDateEdit4.AutoHeight = False
        Me.RepositoryItemDateEdit4.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit4.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit4.Name = "RepositoryItemDateEdit4"
        '
        'SidePanel2
        '
        Me.SidePanel2.Controls.Add(Me.GridControl1)
        Me.SidePanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel2.Location = New System.Drawing.Point(0, 40)
        Me.SidePanel2.Name = "SidePanel2"
        Me.SidePanel2.Size = New System.Drawing.Size(877, 291)
        Me.SidePanel2.TabIndex = 11
        Me.SidePanel2.Text = "SidePanel2"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.PresMemberSessionBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.gvMemberSessions
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(877, 291)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMemberSessions})
        '
        'PresMemberSessionBindingSource
        '
        Me.PresMemberSessionBindingSource.DataSource = GetType(LorbeZo.DebugViews.PresMemberSession)
        '
        'gvMemberSessions
        '
        Me.gvMemberSessions.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colMemberId, Me.colMemberName, Me.colMachineId1, Me.colCardStatus, Me.colCardTimeStart, Me.colCardTimeFinish, Me.colPrimaryKey1, Me.colFirstUpdateTime, Me.colLastWGDUpdateTime})
        Me.gvMemberSessions.GridControl = Me.GridControl1
        Me.gvMemberSessions.Name = "gvMemberSessions"
        Me.gvMemberSessions.OptionsCustomization.AllowGroup = False
        Me.gvMemberSessions.OptionsView.ShowGroupPanel = False
        '
        'colMemberId
        '
        Me.colMemberId.FieldName = "MemberId"
        Me.colMemberId.Name = "colMemberId"
        Me.colMemberId.Visible = True
        Me.colMemberId.VisibleIndex = 0
        '
        'colMemberName
        '
        Me.colMemberName.FieldName = "MemberName"
        Me.colMemberName.Name = "colMemberName"
        Me.colMemberName.Visible = True
        Me.colMemberName.VisibleIndex = 1
        '
        'colMachineId1
        '
        Me.colMachineId1.FieldName = "MachineId"
        Me.colMachineId1.Name = "colMachineId1"
        Me.colMachineId1.Visible = True
        Me.colMachineId1.VisibleIndex = 2
        '
        'colCardStatus
        '
        Me.colCardStatus.FieldName = "CardStatus"
        Me.colCardStatus.Name = "colCardStatus"
        Me.colCardStatus.Visible = True
        Me.colCardStatus.VisibleIndex = 3
        '
        'colCardTimeStart
        '
        Me.colCardTimeStart.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colCardTimeStart.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardTimeStart.FieldName = "CardTimeStart"
        Me.colCardTimeStart.Name = "colCardTimeStart"
        Me.colCardTimeStart.Visible = True
        Me.colCardTimeStart.VisibleIndex = 4
        '
        'colCardTimeFinish
        '
        Me.colCardTimeFinish.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colCardTimeFinish.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCardTimeFinish.FieldName = "CardTimeFinish"
        Me.colCardTimeFinish.Name = "colCardTimeFinish"
        Me.colCardTimeFinish.Visible = True
        Me.colCardTimeFinish.VisibleIndex = 5
        '
        'colPrimaryKey1
        '
        Me.colPrimaryKey1.FieldName = "PrimaryKey"
        Me.colPrimaryKey1.Name = "colPrimaryKey1"
        Me.colPrimaryKey1.Visible = True
        Me.colPrimaryKey1.VisibleIndex = 6
        '
        'colFirstUpdateTime
        '
        Me.colFirstUpdateTime.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colFirstUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colFirstUpdateTime.FieldName = "FirstUpdateTime"
        Me.colFirstUpdateTime.Name = "colFirstUpdateTime"
        Me.colFirstUpdateTime.Visible = True
        Me.colFirstUpdateTime.VisibleIndex = 7
        '
        'colLastWGDUpdateTime
        '
        Me.colLastWGDUpdateTime.DisplayFormat.FormatString = "HH:mm:ss"
        Me.colLastWGDUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastWGDUpdateTime.FieldName = "LastWGDUpdateTime"
        Me.colLastWGDUpdateTime.Name = "colLastWGDUpdateTime"
        Me.colLastWGDUpdateTime.Visible = True
        Me.colLastWGDUpdateTime.VisibleIndex = 8
        '
        'frmMeterVEbetCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1521, 716)
        Me.Controls.Add(Me.SidePanel2)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.TempGlobalGamingGridControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "frmMeterVEbetCard"
        Me.Text = "Meter Verses Global GamingData"
        CType(Me.AAMeterdataGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AAMeterdataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempGlobalGamingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempGlobalGamingGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EbetCardDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rideStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rssbeforeafter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rsenuberofDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rieStart.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rieStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRatingControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit3.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit4.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel2.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresMemberSessionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMemberSessions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AAMeterdataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AAMeterdataGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents TempGlobalGamingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TempGlobalGamingGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarDateStart As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarNumberofDays As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rsenuberofDays As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barShowAlerts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barIsSending As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarPeriod As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barStartdates As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents spMinutesBeforeAfter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rideStartDate As DevExpress.XtraEditors.Repository.RepositoryItemRatingControl
    Friend WithEvents BaMinutesBeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents barshowbeforeafter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rssbeforeafter As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents Barshowall As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents barprintReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barStartdate1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarPeriod1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarUpdateview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager2 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barpauseme As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barexitme As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarToggleSwitchItem1 As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem5 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem6 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemRatingControl1 As DevExpress.XtraEditors.Repository.RepositoryItemRatingControl
    Friend WithEvents BarEditItem7 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarEditItem8 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarToggleSwitchItem2 As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem9 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents RepositoryItemToggleSwitch2 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents RepositoryItemDateEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHasGGData As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarStartDate As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rieStart As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents barstartTime As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTimeEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents barMinutes As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem11 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents barSaveLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCreateTestggdata As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colTotalFundsInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsinDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWonDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnoverDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashableDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGGPks As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGGPKsIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReadTimeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWasSplit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCredit_CashDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCredit_ElectronicDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHandpayAndVoucherDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketFundsOutDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMatchedMeterData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSiteName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colVenueid1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barViewsessions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colIsLinked As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMatchedFundsOut_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EbetCardDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colEventTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colVenueId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMchnLocn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardDataType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMembName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMeterData_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashInDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebitElectronicDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebitNonElectronicDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberData_Id As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarFilterElect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMVTAmountDec As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SidePanel2 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMemberSessions As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PresMemberSessionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colMemberId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMachineId1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardTimeStart As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCardTimeFinish As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastWGDUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPK As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReadTime1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReadTime As DevExpress.XtraGrid.Columns.GridColumn
End Class
