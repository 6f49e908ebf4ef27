' Builds the columns, sort order, grouping and summaries of a DevExpress grid view whose rows are
' WGD objects, and supplies custom summary calculators for that view. The constructor binds the
' builder to a view and control and creates the nested csd, which registers calculators by field
' name and routes the grid's Start, Calculate and Finalize summary steps to them. Buildgridcolumns
' gets column descriptions through the overridable GetcolumnsInfo and Getcols, then rebuilds the
' view's columns, group summaries and sort entries inside a BeginInit/EndInit pair. The group-row
' draw handler replaces each group caption with text taken from a data row of that group.
Imports LorbeZo.ReportObjects
Imports LorbeZo.Columm
Imports LorbeZo.ReportObjects.MemberSessions.WGDMS
Imports ValraNia.GridTools
Imports DAL.OBJ

Namespace NewColumnBuilder
    Public Class DefaultColumnBuilder
        Inherits LorbeZo.Columm.DefaultWGColumnBuilder
        Implements IcontainsColumn
        Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
        Friend WithEvents gvGroupData As DevExpress.XtraGrid.Views.Grid.GridView

        ''' <summary>
        ''' Holds the summary dispatcher that the constructor creates for the same view.
        ''' </summary>
        Private _customsummarydict As CRD.GridUtilities.CustomSummaryDict


        ''' <summary>
        ''' Maps field names to summary calculators and routes the view's custom summary events to
        ''' them.
        ''' </summary>
        Public Class csd
            Inherits CRD.GridUtilities.CustomSummaryDict

            Public Sub New(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView)
                MyBase.New(gv)

            End Sub
            ''' <summary>
            ''' Group and total entries get separate calculator instances, so a group summary and
            ''' the footer summary for the same field never share running state.
            ''' </summary>
            Protected Overrides Function Getdicts() As CRD.GridUtilities.CustomSummaryDict.SummaryDicts
                Dim dicts As New CRD.GridUtilities.CustomSummaryDict.SummaryDicts
                dicts._dictgroup.Add(prop.AverageBet, New avbBetCalcer)
                dicts._dicttotal.Add(prop.AverageBet, New avbBetCalcer)

                dicts._dictgroup.Add("NetTotalFundsInDec", New NetfundsinSummary)
                dicts._dicttotal.Add("NetTotalFundsInDec", New NetfundsinSummary)
                dicts._dictgroup.Add("NetWinLossDec", New NetWinLosSummary)
                dicts._dicttotal.Add("NetWinLossDec", New NetWinLosSummary)

                Return dicts

            End Function


            ''' <summary>
            ''' For each summary item the grid raises Start, then Calculate once per row, then
            ''' Finalize. This handler forwards each step to the calculator registered for the
            ''' item's field name, and returns without setting a value when none is registered.
            ''' </summary>
            Protected Overrides Sub GridView1_CustomSummaryCalculate(ByVal sender As System.Object, ByVal e As DevExpress.Data.CustomSummaryEventArgs) Handles GridView1.CustomSummaryCalculate
                Dim View As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                Dim calcer As ISummaryCalcer = Nothing
                If e.IsGroupSummary Then
                    Dim gsuminfo As DevExpress.XtraGrid.GridGroupSummaryItem = TryCast(e.Item, DevExpress.XtraGrid.GridGroupSummaryItem)
                    ' Group items are looked up only in the group dictionary, and total items
                    ' below only in the total dictionary.
                    If Not Me._dictgroup.ContainsKey(gsuminfo.FieldName) Then Return
                    calcer = Me._dictgroup(gsuminfo.FieldName)
                    Dim item As Object = e.Item
                    Select Case e.SummaryProcess
                        Case DevExpress.Data.CustomSummaryProcess.Start
                            ' Start lets one reused calculator instance clear the state left over
                            ' from the previous group.
                            calcer.Start()
                        Case DevExpress.Data.CustomSummaryProcess.Calculate
                            calcer.Incvalues(View, e)
                        Case DevExpress.Data.CustomSummaryProcess.Finalize
                            e.TotalValue = calcer.getvalue
                    End Select
                    Exit Sub
                End If

                If e.IsTotalSummary Then
                    Dim colsum As DevExpress.XtraGrid.GridColumnSummaryItem = TryCast(e.Item, DevExpress.XtraGrid.GridColumnSummaryItem)
                    Dim fieldname = colsum.FieldName
                    If fieldname = "NetTotalFundsInDec" Then

                    End If
                    If Not Me._dicttotal.ContainsKey(colsum.FieldName) Then Return
                    calcer = Me._dicttotal(colsum.FieldName)

                    Select Case e.SummaryProcess
                        Case DevExpress.Data.CustomSummaryProcess.Start
                            calcer.Start()
                        Case DevExpress.Data.CustomSummaryProcess.Calculate
                            calcer.Incvalues(View, e)
                        Case DevExpress.Data.CustomSummaryProcess.Finalize
                            e.TotalValue = calcer.getvalue
                    End Select

                    Exit Sub
                End If
            End Sub

            Private Class timatmachinesummarytotal
                Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer
                Dim _totaltsgroup As TimeSpan
                Dim _totaltsreport As TimeSpan

                Public Sub Start() Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.Start
                End Sub

                Public Sub Incvalues(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView, ByVal e As DevExpress.Data.CustomSummaryEventArgs) Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.Incvalues
                    Dim row As Object = e.Row
                End Sub
                Public Function getvalue() As Object Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.getvalue
                    Return "00:00:00"
                End Function
            End Class

            ''' <summary>
            ''' Computes average bet as total turnover divided by total games played across the
            ''' summarized rows.
            ''' </summary>
            Private Class avbBetCalcer
                Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer
                Dim _totalgp As Long
                Dim _totalturnover As Long

                Public Sub Start() Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.Start
                    _totalgp = 0
                    _totalturnover = 0
                End Sub

                Public Sub Incvalues(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView, ByVal e As DevExpress.Data.CustomSummaryEventArgs) Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.Incvalues
                    ' Rows that are not WGD are skipped and add nothing to either total.
                    Dim wgdrow As WGD = TryCast(e.Row, WGD)
                    If (wgdrow IsNot Nothing) Then
                        _totalgp += wgdrow.Games_Played
                        _totalturnover += wgdrow.TurnoverDec
                    End If

                End Sub
                Public Function getvalue() As Object Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.getvalue
                    ' A zero game count converts to False and gives "N/A" instead of a division by
                    ' zero. For example, a turnover of 1000 over 300 games gives 3.333..., which
                    ' is rounded to 3.333 and formatted as "3.333".
                    If (_totalgp) Then
                        Return Math.Round(_totalturnover / _totalgp, 3).ToString("N03")
                    Else
                        Return "N/A"
                    End If
                End Function

            End Class

            ''' <summary>
            ''' Reports the NetTotalFundsInDec value of the last WGD row passed in, not a sum. With
            ''' rows A then B, the summary shows B's value.
            ''' </summary>
            Private Class NetfundsinSummary
                Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer
                Dim _wgd As WGD
                Public Sub Start() Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.Start
                    _wgd = Nothing
                End Sub

                Public Sub Incvalues(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView, ByVal e As DevExpress.Data.CustomSummaryEventArgs) Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.Incvalues
                    ' Each call overwrites the stored row, and a row that is not WGD sets it to
                    ' Nothing.
                    _wgd = TryCast(e.Row, WGD)
                End Sub
                Public Function getvalue() As Object Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.getvalue
                    If _wgd IsNot Nothing Then
                        Return _wgd.NetTotalFundsInDec
                    End If
                    ' An empty string is shown when no WGD row is held at finalize.
                    Return ""
                End Function
            End Class
            ''' <summary>
            ''' Same last-row behaviour as NetfundsinSummary, applied to NetWinLossDec.
            ''' </summary>
            Private Class NetWinLosSummary
                Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer
                Dim _wgd As WGD
                Public Sub Start() Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.Start
                    _wgd = Nothing
                End Sub

                Public Sub Incvalues(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView, ByVal e As DevExpress.Data.CustomSummaryEventArgs) Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.Incvalues
                    _wgd = TryCast(e.Row, WGD)
                End Sub
                Public Function getvalue() As Object Implements CRD.GridUtilities.CustomSummaryDict.ISummaryCalcer.getvalue
                    If _wgd IsNot Nothing Then
                        Return _wgd.NetWinLossDec
                    End If
                    Return ""
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Stores the view and control that Buildgridcolumns rebuilds, and attaches a csd summary
        ''' dispatcher to the same view.
        ''' </summary>
        Public Sub New(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal gc As DevExpress.XtraGrid.GridControl)
            Me.gvGroupData = gv
            Me.GridControl1 = gc
            Me._customsummarydict = New csd(gv)
        End Sub
        ''' <summary>
        ''' The ByRef argument receives the total relative width that Getcols passes to each column.
        ''' MemberOneSessionColBuilder overrides this to supply its own column descriptions.
        ''' </summary>
        Protected Overridable Function GetcolumnsInfo(ByRef totrelwidth As Double) As List(Of PresColinfo)
            Return GetColinfos(Of PresColinfo)(GetType(WGD), totrelwidth)

        End Function


        ''' <summary>
        ''' Creates one grid column per description, sized from the available width and the total
        ''' relative width. Columns with a GroupIndex above -1 are appended to lstgrouping in
        ''' description order, so the caller's list is a second output.
        ''' </summary>
        Protected Overridable Function Getcols(ByVal totalwidth As Integer, ByVal lstgrouping As List(Of DevExpress.XtraGrid.Columns.GridColumn)) As DevExpress.XtraGrid.Columns.GridColumn()
            Dim totrelwidth As Double = 0
            Dim lstpresColinfo = GetcolumnsInfo(totrelwidth)
            Dim result(lstpresColinfo.Count - 1) As DevExpress.XtraGrid.Columns.GridColumn
            For i = 0 To lstpresColinfo.Count - 1
                result(i) = lstpresColinfo(i).GetColumn(totalwidth, totrelwidth)
                If lstpresColinfo(i).GroupIndex > -1 Then
                    lstgrouping.Add(result(i))
                End If


            Next
            Return result
        End Function
        ''' <summary>
        ''' Rebuilds the view from scratch on each call, sizing columns to the given form.
        ''' </summary>
        Public Overridable Sub Buildgridcolumns(frm As System.Windows.Forms.Form)
            Dim grouping As New List(Of DevExpress.XtraGrid.Columns.GridColumn)
            ' The width shared among the columns is five pixels less than the form width.
            Dim Gridcols = Getcols(frm.Width - 5, grouping)
            For Each gridcol In Gridcols
                If gridcol.FieldName = watchgroupdataDirect.Prop.UpdateTime Then

                End If
            Next
            ' Init and layout are suspended so the view is rebuilt once, after all changes are
            ' made.
            Me.GridControl1.BeginInit()
            Me.gvGroupData.BeginInit()
            frm.SuspendLayout()
            ' 
            ' gvGroupData
            ' 
            Me.gvGroupData.Columns.Clear()
            ' Together with the column clear above, this removes earlier group summaries and sort
            ' entries so that a repeated call does not add duplicates.
            Me.gvGroupData.GroupSummary.Clear()
            Me.gvGroupData.SortInfo.Clear()
            Me.gvGroupData.Columns.AddRange(Gridcols)

            ' Each grouping column gets a Sum group summary with an empty field name, displayed
            ' against that column, and an ascending sort entry. GroupCount is set to the number of
            ' grouping columns, so that many leading sort entries form the groups.
            For Each group In grouping
                Me.gvGroupData.GroupCount = grouping.Count
                Me.gvGroupData.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", group, group.DisplayFormat.FormatString)})
                Dim grsortinfo As New DevExpress.XtraGrid.Columns.GridColumnSortInfo(group, DevExpress.Data.ColumnSortOrder.Ascending)
                Me.gvGroupData.SortInfo.Add(grsortinfo)
            Next
            ' Each column with a footer summary gets a group summary copied from its first summary
            ' item, keeping the same type and format, so group rows show the same aggregate as the
            ' footer.
            For Each col In Gridcols
                If col.Summary.Count > 0 Then

                    Select Case col.FieldName
                        Case prop.AverageBet

                    End Select
                    Dim g = col.Summary(0)
                    Dim newgroupsummary As New DevExpress.XtraGrid.GridGroupSummaryItem(g.SummaryType, col.FieldName, col, g.DisplayFormat)
                    newgroupsummary.DisplayFormat = g.DisplayFormat
                    newgroupsummary.Format = g.Format
                    Me.gvGroupData.GroupSummary.Add(newgroupsummary)

                End If

            Next


            Me.gvGroupData.OptionsView.ShowFooter = True
            Me.gvGroupData.OptionsView.ShowGroupPanel = False

            ' Groups are shown expanded when the grid first appears.
            Me.gvGroupData.ExpandAllGroups()
            Me.GridControl1.EndInit()
            Me.gvGroupData.EndInit()
            frm.ResumeLayout(False)
        End Sub

        ''' <summary>
        ''' Returns True only when the view exists, has a column with that field name, and that
        ''' column is visible.
        ''' </summary>
        Public Function ContainsColumn(colname As String) As Boolean Implements IcontainsColumn.ContainsColumn
            If Me.gvGroupData IsNot Nothing Then
                Dim col As DevExpress.XtraGrid.Columns.GridColumn = Me.gvGroupData.Columns.Item(colname)
                If col IsNot Nothing Then
                    Return col.Visible
                End If

            End If
            Return False

        End Function
        ''' <summary>
        ''' Replaces each group row's caption with the header string of a data row from that group.
        ''' GetGroupHeaderString receives Me, which implements IcontainsColumn.
        ''' </summary>
        Protected Overridable Sub gvGroupData_CustomDrawGroupRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs) Handles gvGroupData.CustomDrawGroupRow
            Dim gv = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim obj As WGD = CType(gv.GetRow(gv.GetDataRowHandleByGroupRowHandle(e.RowHandle)), WGD)
            If obj IsNot Nothing Then
                Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo = TryCast(e.Info, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
                If (info IsNot Nothing) Then
                    info.GroupText = obj.GetGroupHeaderString(Me)

                End If
            End If

        End Sub

    End Class

End Namespace
