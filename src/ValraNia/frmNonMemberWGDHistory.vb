' Shows non-member watch-group data rows in a grouped DevExpress grid, with printing, layout
' saving and a hidden debug view. The constructor builds grid columns through NMDCBuilder from the
' stored NonMemberSessions column report. It then hands that builder's column dictionary to an
' NMSessReportMaker, and on Load, Setdatasource fills the grid from that maker. Cell drawing reads
' the maker's PSAD to colour rows up to its last watch-group ID. Saving the layout reloads the
' column dictionary, gives it back to the maker and stores the grid's current columns; Shift+F5
' toggles a debug button that summarises the bound rows.
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports LorbeZo
Imports LorbeZo.ReportObjects
Imports PSDAL.SQLHelper
Imports PSDAL.SQLHelper.prop
Imports LorbeZo.ReportObjects.MemberSessions
Imports ValraNia.MachinesHistory
Imports PSApp
Imports LorbeZo.Reportmakers
Imports PSLogic

Public Class frmNonMemberWGDHistory

    Private _frmHB As FrmHistoryBuilderBase
    ''' <summary>
    ''' Context passed in at construction; it supplies the caption and is given to both report
    ''' makers.
    ''' </summary>
    Private _ad As IPSAData
    ''' <summary>
    ''' Only passed to the report maker created for printing.
    ''' </summary>
    Private _egmdict As NMPApp.PlaySafe.IEgmdict
    ''' <summary>
    ''' Report maker that supplies the grid rows and the PSAD used for cell colouring; its ERColDict
    ''' follows the column layout.
    ''' </summary>
    Private _rptmaker As Reportmakers.NMSessReportMaker


    ''' <summary>
    ''' Binds the maker's list through the binding source, then refreshes so grouping is rebuilt
    ''' before every group is expanded.
    ''' </summary>
    Sub Setdatasource()
        Dim lst As List(Of ReportObjects.MemberSessions.WGDMS) = _rptmaker.Getdatasource1()
        WatchGroupDataBindingSource.DataSource = lst
        gvGroupData.RefreshData()
        gvGroupData.ExpandAllGroups()
        gvGroupData.FocusedRowHandle = 1
    End Sub

    ''' <summary>
    ''' Column builder created in the constructor; its ErColDict is the column set handed to
    ''' _rptmaker.
    ''' </summary>
    Private _dcb As frmMembersessionsAllday.DCBuilder

    ''' <summary>
    ''' Session built incrementally in call order: the constructor's row fixes the start and first
    ''' update time, and each Add moves the finish and last update time to the added row. The span
    ''' is therefore correct only when rows arrive oldest first; the remaining interface members
    ''' keep their defaults.
    ''' </summary>
    Private Class NewMss
        Implements NMPApp.MemSess.IMemberSessionEx


        Public Sub New(ByVal wgd As WGDMS)
            MemberId = ""
            _wgd = wgd
            CardTimeStart = wgd.UpdateTime
            FirstUpdateTime = wgd.UpdateTime
        End Sub

        Sub Add(ByVal wgd As WGDMS)
            CardTimeFinish = wgd.UpdateTime
            LastWGDUpdateTime = wgd.UpdateTime

        End Sub

        Private _wgd As WGDMS
        Public Property CardTimeStart As Date Implements NMPApp.MemSess.IMemberSessionEx.CardTimeStart
        Public Property CardTimeFinish As Date Implements NMPApp.MemSess.IMemberSessionEx.CardTimeFinish


        Public Property MemberId As String Implements NMPApp.MemSess.IMemberSessionEx.MemberId
        Property CardOutTime As Date Implements NMPApp.MemSess.IMemberSessionEx.CardOutTime
        Property NetTotalFundsInd As Double Implements NMPApp.MemSess.IMemberSessionEx.NetTotalFundsInd
        ReadOnly Property NetWinLoss As Long Implements NMPApp.MemSess.IMemberSessionEx.NetWinLoss
        ReadOnly Property TotaFundsIn As Long Implements NMPApp.MemSess.IMemberSessionEx.TotaFundsIn
        Public Property FundsOut As Long Implements NMPApp.MemSess.IMemberSessionEx.FundsOut
        Public Property TempMember_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.TempMember_ID
        Public Property EGM_ID As Integer Implements NMPApp.MemSess.IMemberSessionEx.EGM_ID
        Public Property MemberSession_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.MemberSession_ID
        ReadOnly Property HasCardOut As Boolean Implements NMPApp.MemSess.IMemberSessionEx.HasCardOut
        Public Property LastWatchGroupData_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.LastWatchGroupData_ID
        Public Property LastWGDUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.LastWGDUpdateTime
        Public Property MemberName As String Implements NMPApp.MemSess.IMemberSessionEx.MemberName
        Public Property TimedOutLowCashable As Boolean Implements NMPApp.MemSess.IMemberSessionEx.TimedOutLowCashable
        Public Property FirstUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.FirstUpdateTime
    End Class


    ''' <summary>
    ''' Session whose start and finish come from a row's position in a supplied list rather than
    ''' from the order of calls.
    ''' </summary>
    Private Class Mss
        Implements NMPApp.MemSess.IMemberSessionEx


        Public Sub New(ByVal wgd As WGDMS, ByVal lst As IList)
            MemberId = ""
            _wgd = wgd
            'start date
            FirstUpdateTime = wgd.UpdateTime
            addWG(wgd, lst)
        End Sub

        ''' <summary>
        ''' Start is set only when the row is at index 0 and finish only at the last index, so a
        ''' middle row changes nothing. With a one-row list, index 0 equals both 0 and Count-1 (also
        ''' 0), so start and finish both take that row's time. IndexOf compares by equality, so a
        ''' duplicate row reports its first position.
        ''' </summary>
        Sub addWG(ByVal wgd As WGDMS, ByVal lst As IList)
            If lst.IndexOf(wgd) = 0 Then
                CardTimeStart = wgd.UpdateTime
            End If

            If lst.IndexOf(wgd) = lst.Count - 1 Then
                'last
                CardTimeFinish = wgd.UpdateTime
                LastWGDUpdateTime = wgd.UpdateTime
            End If
        End Sub

        Private _wgd As WGDMS
        Public Property CardTimeStart As Date Implements NMPApp.MemSess.IMemberSessionEx.CardTimeStart
        Property CardTimeFinish As Date Implements NMPApp.MemSess.IMemberSessionEx.CardTimeFinish


        Public Property MemberId As String Implements NMPApp.MemSess.IMemberSessionEx.MemberId
        Public Property CardOutTime As Date Implements NMPApp.MemSess.IMemberSessionEx.CardOutTime
        Public Property NetTotalFundsInd As Double Implements NMPApp.MemSess.IMemberSessionEx.NetTotalFundsInd
        ReadOnly Property NetWinLoss As Long Implements NMPApp.MemSess.IMemberSessionEx.NetWinLoss
        ReadOnly Property TotaFundsIn As Long Implements NMPApp.MemSess.IMemberSessionEx.TotaFundsIn
        Public Property FundsOut As Long Implements NMPApp.MemSess.IMemberSessionEx.FundsOut
        Public Property TempMember_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.TempMember_ID
        Public Property EGM_ID As Integer Implements NMPApp.MemSess.IMemberSessionEx.EGM_ID
        Public Property MemberSession_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.MemberSession_ID
        ReadOnly Property HasCardOut As Boolean Implements NMPApp.MemSess.IMemberSessionEx.HasCardOut
        Public Property LastWatchGroupData_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.LastWatchGroupData_ID
        Public Property LastWGDUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.LastWGDUpdateTime
        Public Property MemberName As String Implements NMPApp.MemSess.IMemberSessionEx.MemberName
        Public Property TimedOutLowCashable As Boolean Implements NMPApp.MemSess.IMemberSessionEx.TimedOutLowCashable
        Public Property FirstUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.FirstUpdateTime
    End Class

    ''' <summary>
    ''' Column builder that differs from its base only in which stored report layout it reads.
    ''' </summary>
    Private Class NMDCBuilder
        Inherits frmMembersessionsAllday.DCBuilder

        Sub New(ByVal gridView1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal gridControl1 As DevExpress.XtraGrid.GridControl)
            MyBase.new(gridView1, gridControl1)

        End Sub

        ''' <summary>
        ''' Uses the same report type and activation pair that barSaveLayout writes to, so a saved
        ''' layout is what the next opening of the form builds.
        ''' </summary>
        Protected Overrides Function GetEr() As DAL.OBJ.EReport
            Dim er As NMPApp.Report.ActivationTypes = NMPApp.Report.ActivationTypes.ReportCoulmn
            Return DAL.Serv.EReportSv.Inst.GetoneByReportTypes(NMPApp.Report.ReportTypes.NonMemberSessions, er)
        End Function


    End Class

    Sub New(ByVal ad As IPSAData, ByVal egmdict As NMPApp.PlaySafe.IEgmdict)

        ' This call is required by the designer.
        InitializeComponent()

        ' Columns are built after InitializeComponent because the grid controls must exist first.
        _dcb = New NMDCBuilder(gvGroupData, gcGroupData)
        _dcb.Buildgridcolumns(Me)


        _ad = ad


        barFullDescription.Caption = ad.FulDescription
        _egmdict = egmdict
        _rptmaker = New NMSessReportMaker(_ad)
        ' Must follow Buildgridcolumns, which produces the dictionary the maker receives here.
        _rptmaker.ERColDict = _dcb.ErColDict
        ' Lets the form's KeyDown see Shift+F5 even while the grid has focus.
        KeyPreview = True
        ' The debug button starts hidden, and only the Shift+F5 toggle shows it.
        barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    End Sub

    Private Sub frmMembersessions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyData includes modifiers, so only exactly Shift+F5 matches; plain F5 or Ctrl+Shift+F5
        ' do not.
        Select Case (e.KeyData)
            Case Keys.Shift Or Keys.F5
                If barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Never Then
                    barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
        End Select
    End Sub

    Private Sub barViewDebug_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewDebug.ItemClick
        ShowDebug()
    End Sub

    ''' <summary>
    ''' Collects the distinct EGM IDs, the distinct session IDs, and the earliest and latest update
    ''' time of the bound rows. It then opens a non-modal debug window with them.
    ''' </summary>
    Private Function ShowDebug() As Object
        Dim egmlst As New List(Of Integer)
        ' The bounds start reversed so the first row replaces both; with no rows, the window
        ' receives MaxValue as the minimum and MinValue as the maximum.
        Dim wgdMin As Date = Date.MaxValue
        Dim wgdMax As Date = Date.MinValue
        Dim sessid As New List(Of Long)
        For Each wgd As WGD In WatchGroupDataBindingSource.DataSource
            ' List.Contains scans linearly, so skipping duplicates costs more as the lists grow.
            If egmlst.Contains(wgd.EGM_ID) = False Then
                egmlst.Add(wgd.EGM_ID)
            End If

            If sessid.Contains(wgd.Session_ID) = False Then
                sessid.Add(wgd.Session_ID)
            End If

            If wgdMin > wgd.UpdateTime Then
                wgdMin = wgd.UpdateTime
            End If

            If wgdMax < wgd.UpdateTime Then
                wgdMax = wgd.UpdateTime
            End If
        Next
        Dim ad = New frmAMCDebug(egmlst, wgdMin, wgdMax, sessid)
        ad.Show()


    End Function

    Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub NonMemberWGDHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Setdatasource()
    End Sub

    ''' <summary>
    ''' Rows whose WatchGroupData_ID is at or below PSAD's LastWatchGroupData_ID take its
    ''' ColourValue, and later rows are black. For example, with a last ID of 500, row 500 is
    ''' coloured and row 501 is black. Rows without a WGDMS object, and all rows when PSAD is
    ''' absent, keep the default drawing.
    ''' </summary>
    Private Sub GridView1_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvGroupData.CustomDrawCell

        Dim dat As WGDMS = CType(CType(sender, GridView).GetRow(e.RowHandle), WGDMS)
        If dat Is Nothing = False Then
            Dim psad As PSApp.IPSAData = _rptmaker.PSAD
            If psad Is Nothing = False Then
                If dat.WatchGroupData_ID <= psad.LastWatchGroupData_ID Then

                    e.Appearance.ForeColor = Color.FromArgb(psad.ColourValue)

                Else
                    'the default
                    e.Appearance.ForeColor = Color.Black
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a separate report maker that, unlike _rptmaker, also gets the EGM dictionary, and
    ''' passes it the full user list. The preview opens maximized and modal, so this form waits
    ''' until the preview is closed.
    ''' </summary>
    Private Sub BarPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarPrint.ItemClick
        Dim rmkr As New NMSessReportMaker(_ad, _egmdict)
        rmkr.Init()
        Dim lst As IList = DAL.Serv.AnUserSv.Inst.Getall
        Dim frm As New frmPSAReportPreview(rmkr, lst, CyroRo.Emails.AnEmailCreator2.Inst)
        frm.WindowState = FormWindowState.Maximized
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' History builder variant that groups the grid by the MSObject column. It passes itself to
    ''' WGDMS as IcontainsColumn so group headers can depend on which columns exist.
    ''' </summary>
    Private Class HB
        Inherits frmMembersessionsAllday.HistoryBuilder
        Implements WGDMS.IcontainsColumn


        Sub New(ByVal gridView1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal gridControl1 As DevExpress.XtraGrid.GridControl, ByVal frm As Form, ByVal psad As IPSAData)
            MyBase.New(gridView1, gridControl1, frm, psad)

        End Sub

        Protected Overrides Sub setgrouping()
            ' GroupCount 1 turns the first sort entry, added below, into the grouping column; the
            ' None summary item adds no totals to group rows.
            gvGroupData.GroupCount = 1
            gvGroupData.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.None, "", Nothing, "")})
            gvGroupData.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(_Colbuilder.colGroup, DevExpress.Data.ColumnSortOrder.Ascending)})
        End Sub

        ''' <summary>
        ''' WGDMS rows build their header using this builder's column check, and any other WGD falls
        ''' back to its own header string.
        ''' </summary>
        Protected Overrides Sub DrawGroupHeader(ByVal wg As ReportObjects.WGD, ByVal info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
            Dim wms As ReportObjects.MemberSessions.WGDMS = TryCast(wg, ReportObjects.MemberSessions.WGDMS)

            If wms Is Nothing = False Then

                info.GroupText = wms.GetGroupHeaderString(Me)
            Else
                info.GroupText = wg.GroupHeaderString
            End If

        End Sub

        ''' <summary>
        ''' Columns returns Nothing for a field name the grid lacks, which gives False.
        ''' </summary>
        Public Function ContainsColumn(colname As String) As Boolean Implements WGDMS.IcontainsColumn.ContainsColumn
            If gvGroupData.Columns(colname) Is Nothing = False Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Supplies the column set defined below in place of the base one.
        ''' </summary>
        Protected Overrides Function GetColbuilder() As ColumnBuilder
            Return New cbme(_psad)
        End Function

        Private Class cbme
            Inherits frmMembersessionsAllday.HistoryBuilder.cb

            Sub New(ByVal psad As IPSAData)
                MyBase.New(psad)
            End Sub

            ''' <summary>
            ''' Must match the name of the first ColInfo entry so that OnSetColumn can pick out
            ''' colGroup.
            ''' </summary>
            Friend Overrides ReadOnly Property GroupField As String
                Get
                    Return "MSObject"
                End Get
            End Property

            ''' <summary>
            ''' Columns are listed in display order as a width and field name, with an optional
            ''' caption.
            ''' </summary>
            Public Overrides Function GetColinfos() As List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)
                Dim info As New List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)

                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, "MSObject"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, prop.GMID))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, prop.MachineID))

                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, prop.MachineType))


                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(167, prop.UpdateTime))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(98, prop.Cash_InDec, "Cash In"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(140, prop.TicketedFundsInDec, "TicketedFundsIn"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(123, prop.ElectronicFundsInDec, "Electronic Funds In"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(102, prop.Funds_OutDec, "Funds Out"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(102, prop.TurnoverDec, "Turnover"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(115, prop.GameAndSAPWonDec, "GameAndSAPWon"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(115, prop.Games_Played, "Games Played"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(105, prop.CashableDec, "Cashable"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(105, prop.AverageBet, "Average Bet"))
                info.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(120, prop.TicketsOutDec, "Tickets Out to EGM"))

                Return info


            End Function

            ''' <summary>
            ''' Runs for each built column and keeps references to the group and update-time
            ''' columns; setgrouping sorts and groups on colGroup. Any column named TimeatMachine is
            ''' right-aligned.
            ''' </summary>
            Protected Overrides Sub OnSetColumn(col As GridColumn, ci As CRD.GridUtilities.ColumnBuilderBase.ColInfo)
                'adjust col properties
                If ci.Name = "TimeatMachine" Then
                    col.AppearanceCell.Options.UseTextOptions = True
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                End If
                If ci.Name = GroupField Then
                    colGroup = col
                ElseIf ci.Name = prop.UpdateTime Then
                    colUpdateTime = col
                End If

            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Does nothing, and shows no message, when no report entry exists for NonMemberSessions with
    ''' ReportCoulmn.
    ''' </summary>
    Private Sub barSaveLayout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        'save the report to the database
        Dim rt As NMPApp.Report.ReportTypes = NMPApp.Report.ReportTypes.NonMemberSessions
        Dim ra As NMPApp.Report.ActivationTypes = NMPApp.Report.ActivationTypes.ReportCoulmn
        Dim ereport As DAL.OBJ.EReport = DAL.Serv.EReportSv.Inst.GetoneByReportTypes(rt, ra)




        If ereport Is Nothing = False Then
            Dim dict As Dictionary(Of String, DAL.OBJ.ERIColumn) = DAL.Serv.ERIColumnSv.Inst.GetdictFromRI(Of DAL.OBJ.ERIColumn)(ereport, False)
            ' The maker's dictionary is replaced before saving, so later report output uses the
            ' freshly loaded column set.
            If _rptmaker Is Nothing = False Then
                _rptmaker.ERColDict = dict
            End If
            ' Stores the grid's current column state against this report's column entries.
            Dim colbuil As New GridTools.ReportcolumnBuilder(gvGroupData)
            colbuil.SaveErColumns(dict, ereport)
            MsgBox("Report layout saved")

        End If


    End Sub
End Class
