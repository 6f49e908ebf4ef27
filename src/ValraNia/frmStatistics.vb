' Shows a grid of per-site, per-machine-group funds-in and turnover statistics for a date range
' and reloads it on a timer. ColumnBuilder turns a list of column descriptions into read-only grid
' columns and keys them by name. After the columns are in the view, it adds sort entries that
' become group levels, plus sum or custom footer and group summaries. Custom summaries are
' computed by SummaryCalcer objects looked up by field name in separate group and total
' dictionaries. Load fills those dictionaries and sets _loaded before any query runs, so edits to
' the date bar items fetch nothing until then.
Imports NMPApp
Imports CRD
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports LorbeZo
Imports DevExpress.XtraGrid.Columns
Imports DAL
Imports CRD.GridUtilities
Imports DevExpress.Utils

Public Class frmStatistics

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ExtraInit()

    End Sub

    ''' <summary>
    ''' Computes a ratio of sums over the rows of one summary pass. Sum1 accumulates col1 and Sum2
    ''' accumulates col2.
    ''' </summary>
    Private Class SummaryCalcer
        Private Sum1 As Double = 0
        Private Sum2 As Double = 0
        Private col1 As String
        Private col2 As String
        Public Sub New(ByVal col1 As String, ByVal col2 As String)
            Me.col1 = col1
            Me.col2 = col2
        End Sub


        ''' <summary>
        ''' Clears both sums so one instance can be reused for each new summary pass.
        ''' </summary>
        Friend Sub Start()
            Sum1 = 0
            Sum2 = 0
        End Sub

        ''' <summary>
        ''' Adds the current row's values of the two named columns. It reads them through the view
        ''' by field name, so col1 and col2 must match column field names in the grid.
        ''' </summary>
        Friend Sub Incvalues(ByVal view As GridView, ByVal e As CustomSummaryEventArgs)
            Sum1 += view.GetRowCellValue(e.RowHandle, view.Columns(col1))
            Sum2 += view.GetRowCellValue(e.RowHandle, view.Columns(col2))
        End Sub

        ''' <summary>
        ''' Returns the ratio of the totals, not the mean of per-row ratios. For example, turnover
        ''' 100 over 50 games and 30 over 10 games gives 130/60 ≈ 2.167, not 2.5. A zero denominator
        ''' yields 0 instead of dividing.
        ''' </summary>
        Overridable Function getvalue() As Double
            If Sum2 <> 0 Then
                Return Sum1 / Sum2
            Else
                Return 0
            End If
        End Function
    End Class


    ''' <summary>
    ''' Describes the statistics columns and, once they exist in the view, attaches sorting,
    ''' grouping sources and summaries to them.
    ''' </summary>
    Public Class ColumnBuilder
        Inherits ColumnBuilderBase
        ''' <summary>
        ''' Thousands separator with an optional single decimal, so 1234 shows as "1,234" and 1234.5
        ''' as "1,234.5".
        ''' </summary>
        Const fmtint = "{0:#,0.#}"
        Protected prop As DAL.OBJ.FundsInTurnover.lProp = DAL.OBJ.FundsInTurnover.Prop
        Public colResetNo As DevExpress.XtraGrid.Columns.GridColumn
        Dim GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
        ''' <summary>
        ''' Maps each ColInfo name to its created column. OnSetColumn fills it, and AfterCreation
        ''' reads it.
        ''' </summary>
        Private _dict As Dictionary(Of String, DevExpress.XtraGrid.Columns.GridColumn) = New Dictionary(Of String, DevExpress.XtraGrid.Columns.GridColumn)

        Public Sub New(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView)
            GridView1 = gv
        End Sub
        ''' <summary>
        ''' Must run after the columns are added to GridView1, because the sort infos and group
        ''' summaries it adds refer to those column objects.
        ''' </summary>
        Public Sub AfterCreation()
            Dim allp As DAL.OBJ.FundsInTurnover.allfProp = DAL.OBJ.FundsInTurnover.AllProp

            For Each Tc As DevExpress.XtraGrid.Columns.GridColumn In _dict.Values
                Dim p = allp
                ' Field names compared here are the AllProp names. A column with no matching case
                ' gets no summary.
                Select Case Tc.FieldName
                    Case allp.SiteName
                        ' Each ascending sort added here becomes a group level once the form sets
                        ' GroupCount to SortInfo.Count.
                        GridView1.SortInfo.Add(New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Tc, DevExpress.Data.ColumnSortOrder.Ascending))

                    Case allp.MachineGroup
                        GridView1.SortInfo.Add(New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Tc, DevExpress.Data.ColumnSortOrder.Ascending))

                    Case allp.MachineType

                    Case allp.FundsInDec
                        ' Money columns get a plain Sum both per group and in the footer, with two
                        ' decimals.
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total  {0:0,0.00}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, "{0:0,0.00}"))


                    Case allp.FundsOutDec
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total  {0:0,0.00}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, "{0:0,0.00}"))

                    Case allp.TotalGamesPlayed
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total {0:#,0.#}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, fmtint))

                    Case allp.TurnOverDec
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total  {0:0,0.00}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, "{0:0,0.00}"))

                    Case allp.AverageBet
                        ' Custom type hands the calculation to the form's CustomSummaryCalculate
                        ' handler, which finds the SummaryCalcer registered under this field name.
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, Tc.FieldName, Tc, "Total {0:#,#.000}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Custom, Tc.FieldName, "{0:#,#.000}"))

                    Case allp.AverageFundsInPerSession
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, Tc.FieldName, Tc, "{0:#,#.00}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Custom, Tc.FieldName, "{0:0,0.00}"))


                    Case allp.AverageTurnovertoFundsIn
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, Tc.FieldName, Tc, "{0:#,#.000}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Custom, Tc.FieldName, "{0:#,#.000}"))

                    Case allp.FundsInCount
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total {0:#,0.#}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, fmtint))


                    Case allp.TicketedFundsInDec
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total  {0:0,0.00}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, "{0:0,0.00}"))

                    Case allp.ElectronicFundsInDec
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total  {0:0,0.00}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, "{0:0,0.00}"))

                    Case allp.WinsDec
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total  {0:0,0.00}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, "{0:0,0.00}"))

                    Case allp.JackPotsDec
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total  {0:0,0.00}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, "{0:0,0.00}"))

                    Case allp.TotalJackpotHits
                        GridView1.GroupSummary.Add(New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, Tc.FieldName, Tc, "Total {0:#,0.#}"))
                        Tc.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, Tc.FieldName, fmtint))


                End Select

            Next


        End Sub


        ''' <summary>
        ''' _dict.Add throws if two ColInfos share a name, so column names in GetColinfos must be
        ''' unique.
        ''' </summary>
        Protected Overrides Sub OnSetColumn(col As GridColumn, ci As ColInfo)
            _dict.Add(ci.Name, col)

        End Sub
        ''' <summary>
        ''' Column description whose columns cannot be edited in the grid.
        ''' </summary>
        Private Class ColinfoLoc
            Inherits ColInfo

            Public Sub New(ByVal ci As MivaLio.Columns.ColInfo)
                MyBase.New(ci)
            End Sub
            Public Sub New(ByVal width As String, ByVal name As String, ByVal caption As String)
                MyBase.New(width, name, caption)

            End Sub
            Public Sub New(ByVal width As String, ByVal name As String)
                MyBase.New(width, name)

            End Sub
            Public Sub New(ByVal width As String, ByVal name As String, FormatType As FormatType, FormatString As String, Optional ByVal caption As String = "")
                MyBase.New(width, name, FormatType, FormatString, caption)
            End Sub


            ''' <summary>
            ''' Builds the column through the base class, then locks it so the statistics cannot be
            ''' changed by the user.
            ''' </summary>
            Public Overrides Function GetColumn(ByRef visindex As Integer) As GridColumn
                Dim c = MyBase.GetColumn(visindex)

                c.OptionsColumn.AllowEdit = False
                c.OptionsColumn.ReadOnly = True
                Return c


            End Function
        End Class
        ''' <summary>
        ''' Lists the columns to build. Some names are passed as literal strings; these must match
        ''' the keys and column names used by the form's SummaryCalcer dictionaries.
        ''' </summary>
        Public Overrides Function GetColinfos() As System.Collections.Generic.List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)
            Dim cols As List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo) = New List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)
            Dim p As DAL.OBJ.FundsInTurnover.allfProp = DAL.OBJ.FundsInTurnover.AllProp

            ' The site column, and with it the site grouping level, exists only when more than one
            ' site is configured. It uses the base ColInfo, so it is not made read-only.
            If DAL.Serv.Sitesv.Inst.HasMultipleSites Then
                cols.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(137, p.SiteName))
            End If

            cols.Add(New ColinfoLoc(137, p.MachineGroup))

            ' Date column formatted with the shared short date format.
            cols.Add(New ColinfoLoc(90, p.FundsInDate, FormatType.DateTime, CR.DateFMT.ShortDate))
            cols.Add(New ColinfoLoc(90, p.FundsInDec, FormatType.Numeric, "{0:0,0.00}", "Cash In"))
            cols.Add(New ColinfoLoc(90, p.TicketedFundsInDec, FormatType.Numeric, "{0:0,0.00}", "Ticketed In"))
            cols.Add(New ColinfoLoc(90, p.ElectronicFundsInDec, FormatType.Numeric, "{0:0,0.00}", "Electronic In"))
            cols.Add(New ColinfoLoc(90, "FundsOutDec", FormatType.Numeric, "{0:0,0.00}", "Funds Out"))
            cols.Add(New ColinfoLoc(90, "TurnOverDec", FormatType.Numeric, "{0:0,0.00}", "Turnover"))
            cols.Add(New ColinfoLoc(90, "WinsDec", FormatType.Numeric, "{0:0,0.00}", "Wins"))
            cols.Add(New ColinfoLoc(167, p.TotalGamesPlayed, FormatType.Numeric, fmtint))
            cols.Add(New ColinfoLoc(107, "AverageFundsInPerSession", FormatType.Numeric, "{0:0,0.00}"))
            ' With this format a ratio of 0.5 shows as ".500", because "#" drops the leading zero.
            cols.Add(New ColinfoLoc(137, "AverageTurnovertoFundsIn", FormatType.Numeric, "{0:#,#.000}"))
            ' Session count has no format type or format string.
            cols.Add(New ColinfoLoc(95, "FundsInCount", "Session Count"))


            cols.Add(New ColinfoLoc(90, p.JackPotsDec, FormatType.Numeric, "{0:0,0.00}", "Jackpots"))
            cols.Add(New ColinfoLoc(90, p.TotalJackpotHits, FormatType.Numeric, fmtint, "Jackpot Hits"))
            p = Nothing
            Return cols
        End Function
    End Class

    ''' <summary>
    ''' Separate calcer instances for group and total summaries keep each pass's running sums
    ''' independent. Both are keyed by summary field name.
    ''' </summary>
    Private _dictgroup As Dictionary(Of String, SummaryCalcer) = New Dictionary(Of String, SummaryCalcer)
    Private _dicttotal As Dictionary(Of String, SummaryCalcer) = New Dictionary(Of String, SummaryCalcer)

    Dim _loaded As Boolean

    Private _groupGPSumCalcer As New SummaryCalcer("TurnOverDec", "TotalGamesPlayed")
    Private _TotalGPSumCalcer As New SummaryCalcer("TurnOverDec", "TotalGamesPlayed")

    Private _colBuilder As ColumnBuilder
    ''' <summary>
    ''' Builds the columns in code inside a BeginInit/SuspendLayout bracket, so the view does not
    ''' refresh while the columns, sorting and grouping are being set.
    ''' </summary>
    Private Sub ExtraInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()

        _colBuilder = New ColumnBuilder(Me.GridView1)
        Dim gridColumns As DevExpress.XtraGrid.Columns.GridColumn() = _colBuilder.GetColumns
        Me.GridView1.Columns.AddRange(gridColumns)
        ' Sort and summary setup needs the columns already in the view.
        _colBuilder.AfterCreation()


        'GridView1
        Me.GridView1.GridControl = Me.GridControl1
        ' Every sorted column becomes a group level: machine group, and site name when shown.
        Me.GridView1.GroupCount = Me.GridView1.SortInfo.Count
        Me.GridView1.Name = "GridView1"
        ' Grouping is fixed by code, so the user cannot change it and the group panel is hidden.
        Me.GridView1.OptionsCustomization.AllowGroup = False
        ' The footer displays the total summaries added in AfterCreation.
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False

        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces the data source with a fresh query for the chosen start date and day count. Groups
    ''' are expanded again after each reload so they stay open on every refresh. Nothing happens
    ''' until Load has set _loaded.
    ''' </summary>
    Private Sub setdatasource()
        If _loaded Then
            FundsInTurnoverDataBindingSource.DataSource = DAL.Serv.FundsInTurnoverSv.Inst.ZGetTop(BarDateStart.EditValue, BarNumberofDays.EditValue)
            GridView1.RefreshData()
            GridView1.ExpandAllGroups()
        End If

    End Sub
    ''' <summary>
    ''' Timer1 is enabled here, and the bar edit values set below raise EditValueChanged. Both call
    ''' setdatasource, which stays inert until _loaded is set after the dictionaries are filled.
    ''' </summary>
    Private Sub frmStatistics_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 3500 ms between automatic reloads.
        Timer1.Interval = 3500
        Timer1.Enabled = True
        Dim sc = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig

        ' Start date lets the range of StatisticsDayCount days end today. For example, a count of
        ' 7 starts six days before today.
        BarDateStart.EditValue = Now.Date.AddDays(-sc.StatisticsDayCount + 1)
        BarNumberofDays.EditValue = sc.StatisticsDayCount
        ' Average bet is turnover divided by games played.
        _dictgroup.Add("AverageBet", New SummaryCalcer("TurnOverDec", "TotalGamesPlayed"))
        _dicttotal.Add("AverageBet", New SummaryCalcer("TurnOverDec", "TotalGamesPlayed"))

        ' Average funds in per session is cash in divided by session count.
        _dictgroup.Add("AverageFundsInPerSession", New SummaryCalcer("FundsInDec", "FundsInCount"))
        _dicttotal.Add("AverageFundsInPerSession", New SummaryCalcer("FundsInDec", "FundsInCount"))


        ' Turnover-to-funds-in ratio is turnover divided by cash in.
        _dictgroup.Add("AverageTurnovertoFundsIn", New SummaryCalcer("TurnOverDec", "FundsInDec"))
        _dicttotal.Add("AverageTurnovertoFundsIn", New SummaryCalcer("TurnOverDec", "FundsInDec"))

        _loaded = True

        ' First load, after _loaded allows it.
        setdatasource()

        ' Removes the title bar buttons, leaving the Exit bar item to close the form.
        Me.ControlBox = False

    End Sub

    ''' <summary>
    ''' Drives the SummaryCalcer for a custom summary through the grid's Start, Calculate per row,
    ''' and Finalize steps. Fields without a registered calcer are skipped and keep the grid's
    ''' default value.
    ''' </summary>
    Private Sub GridView1_CustomSummaryCalculate(sender As Object, e As CustomSummaryEventArgs) Handles GridView1.CustomSummaryCalculate
        Dim view As GridView = TryCast(sender, GridView)
        Dim sm As SummaryCalcer = Nothing
        ' Group and total summaries use different item types and different dictionaries, so each
        ' is handled in its own branch.
        If e.IsGroupSummary Then
            Dim gsi = TryCast(e.Item, GridGroupSummaryItem)

            If Not _dictgroup.ContainsKey(gsi.FieldName) Then
                Exit Sub
            End If
            sm = _dictgroup(gsi.FieldName)

            Select Case e.SummaryProcess
                Case CustomSummaryProcess.Start
                    sm.Start()


                Case CustomSummaryProcess.Calculate
                    sm.Incvalues(view, e)


                Case CustomSummaryProcess.Finalize
                    ' Ratio of the accumulated sums, or 0 when the denominator total is zero.
                    e.TotalValue = sm.getvalue


            End Select
        ElseIf e.IsTotalSummary Then
            Dim gsi = TryCast(e.Item, GridColumnSummaryItem)

            If Not _dicttotal.ContainsKey(gsi.FieldName) Then
                Exit Sub
            End If


            sm = _dicttotal(gsi.FieldName)

            Select Case e.SummaryProcess
                Case CustomSummaryProcess.Start
                    sm.Start()


                Case CustomSummaryProcess.Calculate
                    sm.Incvalues(view, e)


                Case CustomSummaryProcess.Finalize
                    e.TotalValue = sm.getvalue


            End Select

        End If
    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub


    ''' <summary>
    ''' Replaces the group row text with the plain site name or machine group value, taken from a
    ''' data row inside the group. Since the group is keyed on that field, any row in it carries the
    ''' same value.
    ''' </summary>
    Private Sub GridView1_CustomDrawGroupRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs) Handles GridView1.CustomDrawGroupRow
        Dim gv As GridView = TryCast(sender, GridView)
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo = TryCast(e.Info, GridGroupRowInfo)

        Dim row As DAL.OBJ.FundsInTurnover = gv.GetRow(gv.GetDataRowHandleByGroupRowHandle(e.RowHandle))
        Select Case info.Column.FieldName
            Case "SiteName"
                info.GroupText = row.SiteName

            Case "MachineGroup"
                info.GroupText = row.MachineGroup

        End Select

    End Sub


    Protected Overridable Sub DrawGroupHeadereader(ByVal wg As LorbeZo.ReportObjects.WatchReportData, ByVal info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)

    End Sub

    ''' <summary>
    ''' Reloads whenever the day count changes, once _loaded is set.
    ''' </summary>
    Private Sub BarNumberofDays_EditValueChanged(sender As Object, e As EventArgs) Handles BarNumberofDays.EditValueChanged
        setdatasource()
    End Sub

    Private Sub BarDateStart_EditValueChanged(sender As Object, e As EventArgs) Handles BarDateStart.EditValueChanged
        setdatasource()
    End Sub

    ''' <summary>
    ''' Reloads only while the button reads "Pause", meaning refreshing is active.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If barPause.Caption = "Pause" Then
            setdatasource()
        End If

    End Sub

    ''' <summary>
    ''' The button caption itself holds the paused state. Timer1_Tick compares against the exact
    ''' text "Pause", so both places must use the same caption.
    ''' </summary>
    Private Sub barPause_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barPause.ItemClick
        If barPause.Caption = "Pause" Then
            barPause.Caption = "Resume"
        Else
            barPause.Caption = "Pause"

        End If

    End Sub
End Class
