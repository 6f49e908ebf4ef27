<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptAMLAlert
    Inherits DevExpress.XtraReports.UI.XtraReport

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Designer
    'It can be modified using the Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Designer
    'It can be modified using the Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Watermark1 As DevExpress.XtraReports.UI.XRWatermark = New DevExpress.XtraReports.UI.XRWatermark()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.xrlHeader = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPanelHeader = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLUpdateTime = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlTicketsout = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabelticketsout = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlTickets = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrLabelTicketsIn = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlaveragebet = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrLabelCashIn = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrLabelFundsWithdrawn = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabelgamesPlayed = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabelTurnover = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabelGamesandSapWon = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabelAverageBet = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLCashinatalert = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlFundsout = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlgamesplayed = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlturnover = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlgsapwon = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabelUpdateTime = New DevExpress.XtraReports.UI.XRLabel()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrDetailstable = New DevExpress.XtraReports.UI.XRTable()
        Me.XrDetailsTableRow = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell13 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.GroupHeader1 = New DevExpress.XtraReports.UI.GroupHeaderBand()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell3 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell4 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell5 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell9 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableRow4 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell6 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell7 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell8 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell10 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.GroupFooter1 = New DevExpress.XtraReports.UI.GroupFooterBand()
        Me.XrGroupfooterTable = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.XrPageHeaderTable = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell2 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.XrLabelCashable = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlCashable = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrSubreport1 = New DevExpress.XtraReports.UI.XRSubreport()
        Me.ADBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ObjectDataSource1 = New DevExpress.DataAccess.ObjectBinding.ObjectDataSource(Me.components)
        CType(Me.XrDetailstable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrGroupfooterTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrPageHeaderTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ObjectDataSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 0.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'xrlHeader
        '
        Me.xrlHeader.Font = New DevExpress.Drawing.DXFont("Arial", 13.75!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrlHeader.ForeColor = System.Drawing.Color.Teal
        Me.xrlHeader.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 22.65347!)
        Me.xrlHeader.Name = "xrlHeader"
        Me.xrlHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlHeader.SizeF = New System.Drawing.SizeF(1144.0!, 26.97436!)
        Me.xrlHeader.StylePriority.UseFont = False
        Me.xrlHeader.StylePriority.UseForeColor = False
        Me.xrlHeader.StylePriority.UseTextAlignment = False
        Me.xrlHeader.Text = "Machine History"
        Me.xrlHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrPanelHeader
        '
        Me.XrPanelHeader.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanelHeader.BorderWidth = 1.0!
        Me.XrPanelHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrlCashable, Me.XrLabelCashable, Me.XrLUpdateTime, Me.xrlTicketsout, Me.XrLabelticketsout, Me.xrlTickets, Me.xrLabelTicketsIn, Me.xrlaveragebet, Me.xrLabelCashIn, Me.xrLabelFundsWithdrawn, Me.XrLabelgamesPlayed, Me.XrLabelTurnover, Me.XrLabelGamesandSapWon, Me.XrLabelAverageBet, Me.XrLCashinatalert, Me.xrlFundsout, Me.xrlgamesplayed, Me.xrlturnover, Me.xrlgsapwon, Me.XrLabelUpdateTime})
        Me.XrPanelHeader.LocationFloat = New DevExpress.Utils.PointFloat(1.000086!, 49.62783!)
        Me.XrPanelHeader.Name = "XrPanelHeader"
        Me.XrPanelHeader.SizeF = New System.Drawing.SizeF(1144.0!, 102.8722!)
        Me.XrPanelHeader.StylePriority.UseBorders = False
        Me.XrPanelHeader.StylePriority.UseBorderWidth = False
        '
        'XrLUpdateTime
        '
        Me.XrLUpdateTime.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLUpdateTime.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.XrLUpdateTime.LocationFloat = New DevExpress.Utils.PointFloat(2.708181!, 38.25004!)
        Me.XrLUpdateTime.Multiline = True
        Me.XrLUpdateTime.Name = "XrLUpdateTime"
        Me.XrLUpdateTime.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLUpdateTime.SizeF = New System.Drawing.SizeF(150.251!, 23.00001!)
        Me.XrLUpdateTime.StylePriority.UseBorders = False
        Me.XrLUpdateTime.StylePriority.UseFont = False
        Me.XrLUpdateTime.Text = "XrLUpdateTime"
        '
        'xrlTicketsout
        '
        Me.xrlTicketsout.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlTicketsout.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlTicketsout.LocationFloat = New DevExpress.Utils.PointFloat(494.4995!, 38.25005!)
        Me.xrlTicketsout.Name = "xrlTicketsout"
        Me.xrlTicketsout.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlTicketsout.SizeF = New System.Drawing.SizeF(127.2837!, 22.99998!)
        Me.xrlTicketsout.StylePriority.UseBorders = False
        Me.xrlTicketsout.StylePriority.UseFont = False
        Me.xrlTicketsout.TextFormatString = "{0:#,0.00}"
        '
        'XrLabelticketsout
        '
        Me.XrLabelticketsout.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabelticketsout.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.XrLabelticketsout.LocationFloat = New DevExpress.Utils.PointFloat(490.0715!, 9.999992!)
        Me.XrLabelticketsout.Name = "XrLabelticketsout"
        Me.XrLabelticketsout.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabelticketsout.SizeF = New System.Drawing.SizeF(131.7118!, 20.91667!)
        Me.XrLabelticketsout.StylePriority.UseBorders = False
        Me.XrLabelticketsout.StylePriority.UseFont = False
        Me.XrLabelticketsout.Text = "Tickets Out to EGM at Alert"
        '
        'xrlTickets
        '
        Me.xrlTickets.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlTickets.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlTickets.LocationFloat = New DevExpress.Utils.PointFloat(269.7609!, 38.25008!)
        Me.xrlTickets.Name = "xrlTickets"
        Me.xrlTickets.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlTickets.SizeF = New System.Drawing.SizeF(87.27612!, 22.99999!)
        Me.xrlTickets.StylePriority.UseBorders = False
        Me.xrlTickets.StylePriority.UseFont = False
        Me.xrlTickets.TextFormatString = "{0:#,0.00}"
        '
        'xrLabelTicketsIn
        '
        Me.xrLabelTicketsIn.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrLabelTicketsIn.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.xrLabelTicketsIn.LocationFloat = New DevExpress.Utils.PointFloat(267.5468!, 9.999992!)
        Me.xrLabelTicketsIn.Name = "xrLabelTicketsIn"
        Me.xrLabelTicketsIn.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrLabelTicketsIn.SizeF = New System.Drawing.SizeF(89.4902!, 20.91667!)
        Me.xrLabelTicketsIn.StylePriority.UseBorders = False
        Me.xrLabelTicketsIn.StylePriority.UseFont = False
        Me.xrLabelTicketsIn.Text = "Tickets In at Alert"
        '
        'xrlaveragebet
        '
        Me.xrlaveragebet.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlaveragebet.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlaveragebet.LocationFloat = New DevExpress.Utils.PointFloat(978.6326!, 38.25005!)
        Me.xrlaveragebet.Name = "xrlaveragebet"
        Me.xrlaveragebet.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlaveragebet.SizeF = New System.Drawing.SizeF(106.4095!, 22.99998!)
        Me.xrlaveragebet.StylePriority.UseBorders = False
        Me.xrlaveragebet.StylePriority.UseFont = False
        Me.xrlaveragebet.TextFormatString = "{0:#,0.000}"
        '
        'xrLabelCashIn
        '
        Me.xrLabelCashIn.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrLabelCashIn.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.xrLabelCashIn.LocationFloat = New DevExpress.Utils.PointFloat(156.524!, 9.999992!)
        Me.xrLabelCashIn.Name = "xrLabelCashIn"
        Me.xrLabelCashIn.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrLabelCashIn.SizeF = New System.Drawing.SizeF(107.4579!, 20.91666!)
        Me.xrLabelCashIn.StylePriority.UseBorders = False
        Me.xrLabelCashIn.StylePriority.UseFont = False
        Me.xrLabelCashIn.Text = "Cash In at Alert"
        '
        'xrLabelFundsWithdrawn
        '
        Me.xrLabelFundsWithdrawn.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrLabelFundsWithdrawn.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.xrLabelFundsWithdrawn.LocationFloat = New DevExpress.Utils.PointFloat(360.6019!, 9.999992!)
        Me.xrLabelFundsWithdrawn.Name = "xrLabelFundsWithdrawn"
        Me.xrLabelFundsWithdrawn.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrLabelFundsWithdrawn.SizeF = New System.Drawing.SizeF(125.9046!, 20.91667!)
        Me.xrLabelFundsWithdrawn.StylePriority.UseBorders = False
        Me.xrLabelFundsWithdrawn.StylePriority.UseFont = False
        Me.xrLabelFundsWithdrawn.Text = "Funds Withdrawn at Alert"
        '
        'XrLabelgamesPlayed
        '
        Me.XrLabelgamesPlayed.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabelgamesPlayed.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.XrLabelgamesPlayed.LocationFloat = New DevExpress.Utils.PointFloat(625.3482!, 9.999992!)
        Me.XrLabelgamesPlayed.Name = "XrLabelgamesPlayed"
        Me.XrLabelgamesPlayed.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabelgamesPlayed.SizeF = New System.Drawing.SizeF(111.9777!, 20.91666!)
        Me.XrLabelgamesPlayed.StylePriority.UseBorders = False
        Me.XrLabelgamesPlayed.StylePriority.UseFont = False
        Me.XrLabelgamesPlayed.Text = "Games Played At Alert"
        '
        'XrLabelTurnover
        '
        Me.XrLabelTurnover.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabelTurnover.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.XrLabelTurnover.LocationFloat = New DevExpress.Utils.PointFloat(740.8909!, 9.999962!)
        Me.XrLabelTurnover.Name = "XrLabelTurnover"
        Me.XrLabelTurnover.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabelTurnover.SizeF = New System.Drawing.SizeF(84.38416!, 20.91669!)
        Me.XrLabelTurnover.StylePriority.UseBorders = False
        Me.XrLabelTurnover.StylePriority.UseFont = False
        Me.XrLabelTurnover.Text = "Turnover at Alert"
        '
        'XrLabelGamesandSapWon
        '
        Me.XrLabelGamesandSapWon.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabelGamesandSapWon.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.XrLabelGamesandSapWon.LocationFloat = New DevExpress.Utils.PointFloat(828.84!, 9.999977!)
        Me.XrLabelGamesandSapWon.Name = "XrLabelGamesandSapWon"
        Me.XrLabelGamesandSapWon.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabelGamesandSapWon.SizeF = New System.Drawing.SizeF(146.2278!, 20.91667!)
        Me.XrLabelGamesandSapWon.StylePriority.UseBorders = False
        Me.XrLabelGamesandSapWon.StylePriority.UseFont = False
        Me.XrLabelGamesandSapWon.Text = "Games and SAP Won at Alert"
        '
        'XrLabelAverageBet
        '
        Me.XrLabelAverageBet.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabelAverageBet.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.XrLabelAverageBet.LocationFloat = New DevExpress.Utils.PointFloat(978.6327!, 9.999958!)
        Me.XrLabelAverageBet.Name = "XrLabelAverageBet"
        Me.XrLabelAverageBet.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabelAverageBet.SizeF = New System.Drawing.SizeF(106.4095!, 20.91667!)
        Me.XrLabelAverageBet.StylePriority.UseBorders = False
        Me.XrLabelAverageBet.StylePriority.UseFont = False
        Me.XrLabelAverageBet.Text = "Average Bet at Alert"
        '
        'XrLCashinatalert
        '
        Me.XrLCashinatalert.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLCashinatalert.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.XrLCashinatalert.LocationFloat = New DevExpress.Utils.PointFloat(157.6311!, 38.25005!)
        Me.XrLCashinatalert.Name = "XrLCashinatalert"
        Me.XrLCashinatalert.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLCashinatalert.SizeF = New System.Drawing.SizeF(106.3507!, 22.99998!)
        Me.XrLCashinatalert.StylePriority.UseBorders = False
        Me.XrLCashinatalert.StylePriority.UseFont = False
        Me.XrLCashinatalert.TextFormatString = "{0:#,0.00}"
        '
        'xrlFundsout
        '
        Me.xrlFundsout.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlFundsout.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlFundsout.LocationFloat = New DevExpress.Utils.PointFloat(363.923!, 38.25005!)
        Me.xrlFundsout.Name = "xrlFundsout"
        Me.xrlFundsout.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlFundsout.SizeF = New System.Drawing.SizeF(122.5835!, 22.99998!)
        Me.xrlFundsout.StylePriority.UseBorders = False
        Me.xrlFundsout.StylePriority.UseFont = False
        Me.xrlFundsout.TextFormatString = "{0:#,0.00}"
        '
        'xrlgamesplayed
        '
        Me.xrlgamesplayed.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlgamesplayed.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlgamesplayed.LocationFloat = New DevExpress.Utils.PointFloat(630.8832!, 38.25005!)
        Me.xrlgamesplayed.Name = "xrlgamesplayed"
        Me.xrlgamesplayed.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlgamesplayed.SizeF = New System.Drawing.SizeF(106.4427!, 22.99999!)
        Me.xrlgamesplayed.StylePriority.UseBorders = False
        Me.xrlgamesplayed.StylePriority.UseFont = False
        Me.xrlgamesplayed.TextFormatString = "{0:#,0}"
        '
        'xrlturnover
        '
        Me.xrlturnover.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlturnover.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlturnover.LocationFloat = New DevExpress.Utils.PointFloat(740.8909!, 38.25005!)
        Me.xrlturnover.Name = "xrlturnover"
        Me.xrlturnover.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlturnover.SizeF = New System.Drawing.SizeF(84.38416!, 22.99998!)
        Me.xrlturnover.StylePriority.UseBorders = False
        Me.xrlturnover.StylePriority.UseFont = False
        Me.xrlturnover.TextFormatString = "{0:#,0.00}"
        '
        'xrlgsapwon
        '
        Me.xrlgsapwon.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlgsapwon.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlgsapwon.LocationFloat = New DevExpress.Utils.PointFloat(828.84!, 38.25008!)
        Me.xrlgsapwon.Name = "xrlgsapwon"
        Me.xrlgsapwon.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlgsapwon.SizeF = New System.Drawing.SizeF(145.1207!, 20.91667!)
        Me.xrlgsapwon.StylePriority.UseBorders = False
        Me.xrlgsapwon.StylePriority.UseFont = False
        Me.xrlgsapwon.TextFormatString = "{0:#,0.00}"
        '
        'XrLabelUpdateTime
        '
        Me.XrLabelUpdateTime.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabelUpdateTime.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.XrLabelUpdateTime.LocationFloat = New DevExpress.Utils.PointFloat(2.708244!, 9.999992!)
        Me.XrLabelUpdateTime.Name = "XrLabelUpdateTime"
        Me.XrLabelUpdateTime.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabelUpdateTime.SizeF = New System.Drawing.SizeF(150.2508!, 20.91666!)
        Me.XrLabelUpdateTime.StylePriority.UseBorders = False
        Me.XrLabelUpdateTime.StylePriority.UseFont = False
        Me.XrLabelUpdateTime.Text = "Update Time"
        '
        'BottomMargin
        '
        Me.BottomMargin.Name = "BottomMargin"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrDetailstable})
        Me.Detail.HeightF = 19.79167!
        Me.Detail.Name = "Detail"
        '
        'XrDetailstable
        '
        Me.XrDetailstable.Font = New DevExpress.Drawing.DXFont("Arial", 8.75!)
        Me.XrDetailstable.LocationFloat = New DevExpress.Utils.PointFloat(1.000086!, 0.0!)
        Me.XrDetailstable.Name = "XrDetailstable"
        Me.XrDetailstable.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrDetailsTableRow})
        Me.XrDetailstable.SizeF = New System.Drawing.SizeF(1145.83!, 17.45834!)
        Me.XrDetailstable.StylePriority.UseFont = False
        Me.XrDetailstable.StylePriority.UseTextAlignment = False
        Me.XrDetailstable.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrDetailsTableRow
        '
        Me.XrDetailsTableRow.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell13})
        Me.XrDetailsTableRow.Name = "XrDetailsTableRow"
        Me.XrDetailsTableRow.Weight = 1.0R
        '
        'XrTableCell13
        '
        Me.XrTableCell13.Name = "XrTableCell13"
        Me.XrTableCell13.Weight = 1.0066648889425505R
        '
        'GroupHeader1
        '
        Me.GroupHeader1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupHeader1.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.GroupHeader1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrSubreport1, Me.XrTable1})
        Me.GroupHeader1.GroupFields.AddRange(New DevExpress.XtraReports.UI.GroupField() {New DevExpress.XtraReports.UI.GroupField("Session_ID", DevExpress.XtraReports.UI.XRColumnSortOrder.None)})
        Me.GroupHeader1.HeightF = 65.0396!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
        Me.GroupHeader1.StylePriority.UseBorderColor = False
        Me.GroupHeader1.StylePriority.UseBorders = False
        '
        'XrTable1
        '
        Me.XrTable1.BorderColor = System.Drawing.Color.White
        Me.XrTable1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTable1.Font = New DevExpress.Drawing.DXFont("Arial", 8.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.XrTable1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.XrTable1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 6.568241!)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 96.0!)
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow2, Me.XrTableRow4})
        Me.XrTable1.SizeF = New System.Drawing.SizeF(685.26!, 42.19!)
        Me.XrTable1.StylePriority.UseBorderColor = False
        Me.XrTable1.StylePriority.UseBorders = False
        Me.XrTable1.StylePriority.UseFont = False
        Me.XrTable1.StylePriority.UseForeColor = False
        '
        'XrTableRow2
        '
        Me.XrTableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell3, Me.XrTableCell4, Me.XrTableCell5, Me.XrTableCell9})
        Me.XrTableRow2.Name = "XrTableRow2"
        Me.XrTableRow2.Weight = 1.0R
        '
        'XrTableCell3
        '
        Me.XrTableCell3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.XrTableCell3.Borders = CType((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell3.ForeColor = System.Drawing.Color.Gray
        Me.XrTableCell3.Multiline = True
        Me.XrTableCell3.Name = "XrTableCell3"
        Me.XrTableCell3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 0, 100.0!)
        Me.XrTableCell3.StylePriority.UseBorderColor = False
        Me.XrTableCell3.StylePriority.UseBorders = False
        Me.XrTableCell3.StylePriority.UseForeColor = False
        Me.XrTableCell3.StylePriority.UsePadding = False
        Me.XrTableCell3.Text = "Machine ID"
        Me.XrTableCell3.Weight = 0.8427340549361393R
        '
        'XrTableCell4
        '
        Me.XrTableCell4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.XrTableCell4.Borders = DevExpress.XtraPrinting.BorderSide.Top
        Me.XrTableCell4.ForeColor = System.Drawing.Color.Gray
        Me.XrTableCell4.Multiline = True
        Me.XrTableCell4.Name = "XrTableCell4"
        Me.XrTableCell4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 0, 100.0!)
        Me.XrTableCell4.StylePriority.UseBorderColor = False
        Me.XrTableCell4.StylePriority.UseBorders = False
        Me.XrTableCell4.StylePriority.UseForeColor = False
        Me.XrTableCell4.StylePriority.UsePadding = False
        Me.XrTableCell4.Text = "Machine Type"
        Me.XrTableCell4.Weight = 0.8991848987288934R
        '
        'XrTableCell5
        '
        Me.XrTableCell5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.XrTableCell5.Borders = DevExpress.XtraPrinting.BorderSide.Top
        Me.XrTableCell5.ForeColor = System.Drawing.Color.Gray
        Me.XrTableCell5.Multiline = True
        Me.XrTableCell5.Name = "XrTableCell5"
        Me.XrTableCell5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 0, 100.0!)
        Me.XrTableCell5.StylePriority.UseBorderColor = False
        Me.XrTableCell5.StylePriority.UseBorders = False
        Me.XrTableCell5.StylePriority.UseForeColor = False
        Me.XrTableCell5.StylePriority.UsePadding = False
        Me.XrTableCell5.Text = "GMID"
        Me.XrTableCell5.Weight = 0.7922474396989692R
        '
        'XrTableCell9
        '
        Me.XrTableCell9.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.XrTableCell9.Borders = CType((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell9.ForeColor = System.Drawing.Color.Gray
        Me.XrTableCell9.Multiline = True
        Me.XrTableCell9.Name = "XrTableCell9"
        Me.XrTableCell9.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 0, 100.0!)
        Me.XrTableCell9.StylePriority.UseBorderColor = False
        Me.XrTableCell9.StylePriority.UseBorders = False
        Me.XrTableCell9.StylePriority.UseForeColor = False
        Me.XrTableCell9.StylePriority.UsePadding = False
        Me.XrTableCell9.Text = "Session Time"
        Me.XrTableCell9.Weight = 1.2692596673936345R
        '
        'XrTableRow4
        '
        Me.XrTableRow4.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell6, Me.XrTableCell7, Me.XrTableCell8, Me.XrTableCell10})
        Me.XrTableRow4.Name = "XrTableRow4"
        Me.XrTableRow4.Weight = 1.0R
        '
        'XrTableCell6
        '
        Me.XrTableCell6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.XrTableCell6.Borders = CType((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell6.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[MachineID]")})
        Me.XrTableCell6.ForeColor = System.Drawing.Color.Gray
        Me.XrTableCell6.Multiline = True
        Me.XrTableCell6.Name = "XrTableCell6"
        Me.XrTableCell6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 0, 100.0!)
        Me.XrTableCell6.StylePriority.UseBorderColor = False
        Me.XrTableCell6.StylePriority.UseBorders = False
        Me.XrTableCell6.StylePriority.UseForeColor = False
        Me.XrTableCell6.StylePriority.UsePadding = False
        Me.XrTableCell6.Text = "XrTableCell6"
        Me.XrTableCell6.Weight = 0.8427340549361393R
        '
        'XrTableCell7
        '
        Me.XrTableCell7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.XrTableCell7.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrTableCell7.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[MachineType]")})
        Me.XrTableCell7.ForeColor = System.Drawing.Color.Gray
        Me.XrTableCell7.Multiline = True
        Me.XrTableCell7.Name = "XrTableCell7"
        Me.XrTableCell7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 0, 100.0!)
        Me.XrTableCell7.StylePriority.UseBorderColor = False
        Me.XrTableCell7.StylePriority.UseBorders = False
        Me.XrTableCell7.StylePriority.UseForeColor = False
        Me.XrTableCell7.StylePriority.UsePadding = False
        Me.XrTableCell7.Text = "XrTableCell7"
        Me.XrTableCell7.Weight = 0.8991848987288934R
        '
        'XrTableCell8
        '
        Me.XrTableCell8.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.XrTableCell8.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrTableCell8.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[GMID]")})
        Me.XrTableCell8.ForeColor = System.Drawing.Color.Gray
        Me.XrTableCell8.Multiline = True
        Me.XrTableCell8.Name = "XrTableCell8"
        Me.XrTableCell8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 0, 100.0!)
        Me.XrTableCell8.StylePriority.UseBorderColor = False
        Me.XrTableCell8.StylePriority.UseBorders = False
        Me.XrTableCell8.StylePriority.UseForeColor = False
        Me.XrTableCell8.StylePriority.UsePadding = False
        Me.XrTableCell8.Text = "XrTableCell8"
        Me.XrTableCell8.Weight = 0.7922474396989692R
        '
        'XrTableCell10
        '
        Me.XrTableCell10.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.XrTableCell10.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell10.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[SessionTimeString]")})
        Me.XrTableCell10.ForeColor = System.Drawing.Color.Gray
        Me.XrTableCell10.Multiline = True
        Me.XrTableCell10.Name = "XrTableCell10"
        Me.XrTableCell10.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 0, 100.0!)
        Me.XrTableCell10.StylePriority.UseBorderColor = False
        Me.XrTableCell10.StylePriority.UseBorders = False
        Me.XrTableCell10.StylePriority.UseForeColor = False
        Me.XrTableCell10.StylePriority.UsePadding = False
        Me.XrTableCell10.Weight = 1.2692596673936345R
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrGroupfooterTable})
        Me.GroupFooter1.HeightF = 34.03594!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'XrGroupfooterTable
        '
        Me.XrGroupfooterTable.Font = New DevExpress.Drawing.DXFont("Arial", 8.75!)
        Me.XrGroupfooterTable.LocationFloat = New DevExpress.Utils.PointFloat(1.000086!, 4.999924!)
        Me.XrGroupfooterTable.Name = "XrGroupfooterTable"
        Me.XrGroupfooterTable.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.XrGroupfooterTable.SizeF = New System.Drawing.SizeF(1145.83!, 17.45834!)
        Me.XrGroupfooterTable.StylePriority.UseFont = False
        Me.XrGroupfooterTable.StylePriority.UseTextAlignment = False
        Me.XrGroupfooterTable.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell1})
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Weight = 1.0R
        '
        'XrTableCell1
        '
        Me.XrTableCell1.Name = "XrTableCell1"
        Me.XrTableCell1.StylePriority.UseTextAlignment = False
        Me.XrTableCell1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        Me.XrTableCell1.Weight = 1.0074134235701022R
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPageHeaderTable})
        Me.PageHeader.HeightF = 56.98452!
        Me.PageHeader.Name = "PageHeader"
        '
        'XrPageHeaderTable
        '
        Me.XrPageHeaderTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(97, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.XrPageHeaderTable.Font = New DevExpress.Drawing.DXFont("Arial", 8.75!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.XrPageHeaderTable.ForeColor = System.Drawing.Color.White
        Me.XrPageHeaderTable.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.XrPageHeaderTable.Name = "XrPageHeaderTable"
        Me.XrPageHeaderTable.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 9, 5, 100.0!)
        Me.XrPageHeaderTable.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.XrPageHeaderTable.SizeF = New System.Drawing.SizeF(1145.83!, 43.12479!)
        Me.XrPageHeaderTable.StylePriority.UseBackColor = False
        Me.XrPageHeaderTable.StylePriority.UseFont = False
        Me.XrPageHeaderTable.StylePriority.UseForeColor = False
        Me.XrPageHeaderTable.StylePriority.UsePadding = False
        Me.XrPageHeaderTable.StylePriority.UseTextAlignment = False
        Me.XrPageHeaderTable.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrTableRow3
        '
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell2})
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.Weight = 1.0R
        '
        'XrTableCell2
        '
        Me.XrTableCell2.BackColor = System.Drawing.Color.White
        Me.XrTableCell2.ForeColor = System.Drawing.Color.Teal
        Me.XrTableCell2.Name = "XrTableCell2"
        Me.XrTableCell2.StylePriority.UseBackColor = False
        Me.XrTableCell2.StylePriority.UseForeColor = False
        Me.XrTableCell2.StylePriority.UseTextAlignment = False
        Me.XrTableCell2.Text = "TTTTT"
        Me.XrTableCell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        Me.XrTableCell2.Weight = 1.0065116416110165R
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrlHeader, Me.XrPanelHeader})
        Me.ReportHeader.HeightF = 164.7368!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'XrLabelCashable
        '
        Me.XrLabelCashable.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabelCashable.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})
        Me.XrLabelCashable.LocationFloat = New DevExpress.Utils.PointFloat(2.708181!, 71.95554!)
        Me.XrLabelCashable.Name = "XrLabelCashable"
        Me.XrLabelCashable.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabelCashable.SizeF = New System.Drawing.SizeF(148.1264!, 20.91666!)
        Me.XrLabelCashable.StylePriority.UseBorders = False
        Me.XrLabelCashable.StylePriority.UseFont = False
        Me.XrLabelCashable.Text = "Cashable at Alert"
        '
        'xrlCashable
        '
        Me.xrlCashable.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlCashable.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlCashable.LocationFloat = New DevExpress.Utils.PointFloat(156.524!, 71.95554!)
        Me.xrlCashable.Name = "xrlCashable"
        Me.xrlCashable.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlCashable.SizeF = New System.Drawing.SizeF(106.3507!, 22.99998!)
        Me.xrlCashable.StylePriority.UseBorders = False
        Me.xrlCashable.StylePriority.UseFont = False
        Me.xrlCashable.TextFormatString = "{0:#,0.00}"
        '
        'XrSubreport1
        '
        Me.XrSubreport1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 55.0396!)
        Me.XrSubreport1.Name = "XrSubreport1"
        Me.XrSubreport1.ParameterBindings.Add(New DevExpress.XtraReports.UI.ParameterBinding("SchIdParam", Nothing, "Session_ID"))
        Me.XrSubreport1.ReportSource = New WatchMemberDataScheduleID()
        Me.XrSubreport1.SizeF = New System.Drawing.SizeF(1162.167!, 0.0!)
        '
        'ADBindingSource
        '
        Me.ADBindingSource.DataSource = GetType(LorbeZo.ReportObjects.ADLogic)
        '
        'ObjectDataSource1
        '
        Me.ObjectDataSource1.DataSource = GetType(LorbeZo.ReportObjects.WGD)
        Me.ObjectDataSource1.Name = "ObjectDataSource1"
        '
        'RptAMLAlert
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.BottomMargin, Me.Detail, Me.GroupHeader1, Me.GroupFooter1, Me.PageHeader, Me.ReportHeader})
        Me.ComponentStorage.AddRange(New System.ComponentModel.IComponent() {Me.ADBindingSource, Me.ObjectDataSource1})
        Me.DataSource = Me.ObjectDataSource1
        Me.Font = New DevExpress.Drawing.DXFont("Arial", 9.75!)
        Me.Landscape = True
        Me.Margins = New DevExpress.Drawing.DXMargins(7.0!, 15.0!, 0.0!, 100.0!)
        Me.PageHeight = 827
        Me.PageWidth = 1169
        Me.PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
        Me.Version = "24.2"
        Watermark1.Id = "Watermark1"
        Me.Watermarks.AddRange(New DevExpress.XtraPrinting.Drawing.Watermark() {Watermark1})
        CType(Me.XrDetailstable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrGroupfooterTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrPageHeaderTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ObjectDataSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Public WithEvents ADBindingSource As BindingSource
    Friend WithEvents xrlHeader As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPanelHeader As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents xrlTicketsout As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabelticketsout As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlTickets As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrLabelTicketsIn As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlaveragebet As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrLabelCashIn As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrLabelFundsWithdrawn As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabelgamesPlayed As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabelTurnover As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabelGamesandSapWon As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabelAverageBet As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLCashinatalert As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlFundsout As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlgamesplayed As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlturnover As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlgsapwon As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabelUpdateTime As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrDetailstable As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrDetailsTableRow As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell13 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents GroupHeader1 As DevExpress.XtraReports.UI.GroupHeaderBand
    Public WithEvents ObjectDataSource1 As DevExpress.DataAccess.ObjectBinding.ObjectDataSource
    Friend WithEvents GroupFooter1 As DevExpress.XtraReports.UI.GroupFooterBand
    Friend WithEvents XrGroupfooterTable As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents XrPageHeaderTable As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell2 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrSubreport1 As DevExpress.XtraReports.UI.XRSubreport
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents XrLUpdateTime As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell3 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell4 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell5 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableRow4 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell6 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell7 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell8 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell9 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell10 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrlCashable As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabelCashable As DevExpress.XtraReports.UI.XRLabel
End Class
