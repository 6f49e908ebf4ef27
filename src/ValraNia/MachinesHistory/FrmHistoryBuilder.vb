' Drives a DevExpress grid of machine history data. Init builds the columns through ColumnBuilder,
' adds group summaries and loads EGM parent objects into a lookup keyed by id. A click on a cell
' goes to Cellcontroller, which records the highlighted cell; CustomDrawCell reads it back to
' paint the background. CashTrackBuilder turns a funds cell into a search for matching
' opposite-direction amounts in the shared AllWatchGroupData instance and shows the results. The
' constructors load site configuration and initialise that shared instance. Toggling sort keeps
' the first sort entry and the update-time column in the same direction.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Data
Imports DevExpress.Utils
Imports LorbeZo
Imports DevExpress.XtraGrid
Imports LorbeZo.ReportObjects.WGD
Imports DevExpress.XtraGrid.Columns

Namespace MachinesHistory

    Partial Public Class frmhistoryBuilder
        Inherits FrmHistoryBuilderBase

        ''' <summary>
        ''' Set True by HideGroupsummary and reset to False by Init; TogglegroupRowShowing reads it
        ''' to choose between adding and removing summaries.
        ''' </summary>
        Protected _isHidden As Boolean

        ''' <summary>
        ''' Columns are built before summaries are added. Egmdict.Init uses Dictionary.Add without
        ''' clearing, so calling Init twice on one instance throws on the duplicate keys.
        ''' </summary>
        Public Overrides Sub Init()
            Buildgridcolumns()
            AddGroupSummaryItems()
            _isHidden = False
            _Egmdict.Init()
        End Sub

        Private _Egmdict As New Egmdict

        ''' <summary>
        ''' Lookup from EGM primary key (converted to Integer) to the parent EGM objects returned by
        ''' the EGM service.
        ''' </summary>
        Public Class Egmdict
            Private _dict As New Generic.Dictionary(Of Integer, DAL.OBJ.EGM)

            Public Sub Init()
                ' A key that does not fit in an Integer makes CInt throw, and a repeated key makes
                ' Add throw.
                For Each eg As DAL.OBJ.EGM In DAL.Serv.EGMSv.Inst.GetParents(Of DAL.OBJ.EGM)()
                    _dict.Add(CInt(eg.PrimaryKey), eg)
                Next
            End Sub

            ''' <summary>
            ''' Rows whose EGM_ID has no entry keep whatever EGM_Parent they already had.
            ''' </summary>
            Public Sub UpdatAllParents(ByVal lst As Generic.List(Of DAL.OBJ.PMWatchDataDirect))
                For Each wgd As DAL.OBJ.PMWatchDataDirect In lst
                    If _dict.ContainsKey(wgd.EGM_ID) Then
                        wgd.EGM_Parent = _dict(wgd.EGM_ID)
                    End If
                Next
            End Sub

            ''' <summary>
            ''' Same lookup as the overload above, applied to report WGD rows.
            ''' </summary>
            Public Sub UpdatAllParents(ByVal lst As Generic.List(Of LorbeZo.ReportObjects.WGD))
                For Each wgd As LorbeZo.ReportObjects.WGD In lst
                    If _dict.ContainsKey(wgd.EGM_ID) Then
                        wgd.EGM_Parent = _dict(wgd.EGM_ID)
                    End If
                Next
            End Sub
        End Class

        ''' <summary>
        ''' Registers AverageBet as a custom summary tied to TurnoverDec and Games_Played, both per
        ''' group and in the grand total.
        ''' </summary>
        Public Class csd
            Inherits CRD.GridUtilities.CustomSummaryDict

            Public Sub New(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView)
                MyBase.New(gv)
            End Sub

            Protected Overrides Function Getdicts() As CRD.GridUtilities.CustomSummaryDict.SummaryDicts
                Dim lst As New CRD.GridUtilities.CustomSummaryDict.SummaryDicts
                lst.AddGroupSummary(prop.AverageBet, prop.TurnoverDec, prop.Games_Played)
                lst.AddTotalSummary(prop.AverageBet, prop.TurnoverDec, prop.Games_Played)
                Return lst
            End Function

        End Class

        Private _csd As csd

        Private Enum DrawState
            Normal
            Clicked
            HasLink
        End Enum
        ''' <summary>
        ''' One highlighted grid cell, identified by row handle and column. It remembers one
        ''' previous state so that a toggle can return to it.
        ''' </summary>
        Private Class CellDraw
            Public Row As Integer
            Public Col As GridColumn
            Private _lastState As DrawState = DrawState.Normal
            Private _state As DrawState

            Friend ReadOnly Property BackColour() As Drawing.Color
                Get
                    Select Case State
                        Case DrawState.Clicked
                            Return Drawing.Color.LightSkyBlue
                        Case DrawState.HasLink
                            Return Drawing.Color.LightGreen
                        Case DrawState.Normal
                            Return Drawing.Color.White
                    End Select
                End Get
            End Property

            Public ReadOnly Property State() As DrawState
                Get
                    Return _state
                End Get
            End Property


            ''' <summary>
            ''' Worked example: a cell built as Clicked has _lastState Normal. The first toggle sets
            ''' _state to Normal and _lastState to Clicked; the next toggle sets it back to Clicked.
            ''' A HasLink cell likewise alternates between Clicked and HasLink.
            ''' </summary>
            Friend Sub SetClickedortoggle()
                Dim lastwas As DrawState = _state
                If _state <> DrawState.Clicked Then
                    _state = DrawState.Clicked
                Else
                    _state = _lastState
                End If
                _lastState = lastwas
            End Sub

            ''' <summary>
            ''' Repainting the cell makes CustomDrawCell run again and pick up the new BackColour.
            ''' </summary>
            Friend Sub refreshRowcell(ByVal gv As GridView)
                gv.RefreshRowCell(Row, Col)
            End Sub


            Public Sub New(ByVal row As Integer, ByVal col As GridColumn, ByVal state As DrawState)
                Me.Row = row
                Me.Col = col
                _state = state
            End Sub

            ''' <summary>
            ''' Equality looks only at row and column and ignores state, so Handleclick can
            ''' recognise a repeat click on the same cell.
            ''' </summary>
            Public Overrides Function Equals(ByVal obj As Object) As Boolean
                Dim other As CellDraw = TryCast(obj, CellDraw)

                Return other IsNot Nothing AndAlso
                       Row = other.Row AndAlso
                       EqualityComparer(Of GridColumn).Default.Equals(Col, other.Col)
            End Function

        End Class

        ''' <summary>
        ''' Tracks the clicked cell. Because a newly clicked cell replaces the previous one in the
        ''' dictionary, Handleclick leaves at most one entry behind.
        ''' </summary>
        Private Class Cellcontroller
            ''' <summary>
            ''' Keyed by row handle and column FieldName, so two columns bound to the same field
            ''' share one entry.
            ''' </summary>
            Private _dict As New CR.Dicts.TwokeyDictionary(Of Integer, String, CellDraw)
            Private _lastclicked As CellDraw


            ''' <summary>
            ''' Trace: clicking A adds it as Clicked and repaints it. Clicking A again toggles it to
            ''' Normal (white) and keeps it. Clicking B then adds B as Clicked, repaints A, removes
            ''' A from the dictionary and repaints B. The cell returned is the one just clicked.
            ''' </summary>
            Friend Function Handleclick(ByVal Row As Integer, ByVal Col As GridColumn, ByVal view As GridView) As CellDraw
                Dim cd As CellDraw = Nothing
                If _dict.TryGetValue(Row, Col.FieldName, cd) Then
                    If Not cd.Equals(_lastclicked) Then
                        cd.SetClickedortoggle()
                    Else
                        _lastclicked.SetClickedortoggle()
                    End If
                Else
                    cd = New CellDraw(Row, Col, DrawState.Clicked)
                    _dict.AddItem(Row, Col.FieldName, cd)
                End If
                ' On a repeat click only that cell needs repainting; otherwise both the old cell
                ' and the new one do.
                If cd.Equals(_lastclicked) Then
                    cd.refreshRowcell(view)
                Else
                    If _lastclicked IsNot Nothing Then
                        _lastclicked.refreshRowcell(view)
                        ' After removal, Getcd returns Nothing for the old cell, so it reverts to
                        ' the grid's own appearance.
                        If _dict.ContainsKey(_lastclicked.Row, _lastclicked.Col.FieldName) Then
                            _dict.Remove(_lastclicked.Row, _lastclicked.Col.FieldName)
                        End If
                        _lastclicked = Nothing
                    End If
                    cd.refreshRowcell(view)
                End If
                _lastclicked = cd
                Return cd
            End Function

            ''' <summary>
            ''' Returns Nothing for a cell that was never clicked or has been replaced;
            ''' CustomDrawCell then leaves the appearance unchanged.
            ''' </summary>
            Friend Function Getcd(ByVal Row As Integer, ByVal Col As GridColumn) As CellDraw
                Dim cd As CellDraw = Nothing
                _dict.TryGetValue(Row, Col.FieldName, cd)
                Return cd
            End Function

        End Class

        Private _cellcontroller As New Cellcontroller

        Public Class CashTrackBuilder

            ''' <summary>
            ''' Snapshot of one clicked cell: the row's WGD, the cell's numeric value and the
            ''' column's field name.
            ''' </summary>
            Public Class ItemClickInfoSession
                Public FundAmount As Double
                Public FieldName As String
                Public WdSelected As LorbeZo.ReportObjects.WGD
                Public Returnfrm As frmhistoryBuilder.IFormReturner
                Public Sub New(ByVal rowhandle As Integer, ByVal col As GridColumn, ByVal gvGroupData As DevExpress.XtraGrid.Views.Grid.GridView, ByVal returnform As IFormReturner)
                    ' If GetRow yields Nothing, WdSelected stays Nothing and ShowcashTracks skips
                    ' the search.
                    WdSelected = DirectCast(gvGroupData.GetRow(rowhandle), LorbeZo.ReportObjects.WGD)
                    Dim obj As Object = gvGroupData.GetRowCellValue(rowhandle, col)
                    ' A non-numeric value leaves FundAmount at 0, which ShowcashTracks treats as
                    ' nothing to search for.
                    If IsNumeric(obj) Then
                        FundAmount = CDbl(obj)
                    End If
                    FieldName = col.FieldName
                    Returnfrm = returnform
                End Sub

                ''' <summary>
                ''' Scales the cell value by 100; for example 12.5 becomes 1250.0, which is the
                ''' amount handed to the search.
                ''' </summary>
                Public ReadOnly Property FundmultAmt As Double
                    Get
                        Return FundAmount * 100.0R
                    End Get
                End Property

                ''' <summary>
                ''' Gives the property names passed to the search dialog: Funds_OutDec alone for a
                ''' funds-out click, all three funds-in fields for any funds-in click, and an empty
                ''' array otherwise.
                ''' </summary>
                Public Function GetProps() As String()
                    Select Case FieldName
                        Case prop.Funds_OutDec
                            Return New String() {prop.Funds_OutDec}
                        Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                            Return New String() {prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec}
                        Case Else
                            Return New String() {}
                    End Select

                End Function
            End Class

            Private _parent As frmhistoryBuilder

            Public Sub New(ByVal parent As frmhistoryBuilder)
                _parent = parent
            End Sub

            ''' <summary>
            ''' Flow: capture the click, check that the field is a funds field, require a row and a
            ''' positive amount, search for matches, then either open the single match directly,
            ''' list several in a modal dialog, or report that nothing matched.
            ''' </summary>
            Friend Sub ShowcashTracks(ByVal rowhandle As Integer, ByVal col As GridColumn, ByVal returnform As frmhistoryBuilder.IFormReturner)
                Dim icii As New ItemClickInfoSession(rowhandle, col, _parent.gvGroupData, returnform)
                If ShouldShow(icii.FieldName) Then
                    With icii
                        If .WdSelected IsNot Nothing AndAlso icii.FundAmount > 0 Then
                            Dim lst As Generic.List(Of LorbeZo.ReportObjects.WGD) = GetWGDSearchAmounts(icii)
                            If lst.Count > 0 Then
                                Dim info As New ValraNia.MachinesHistory.Cash2.WatchInfo(.Returnfrm, .WdSelected.Session_ID)
                                ' With exactly one match the cash tracks open straight away; with
                                ' more, the dialog is owned by the return form.
                                If lst.Count = 1 Then
                                    info.ShowCashTracksAddToList(lst(0))
                                Else
                                    Dim frm As New ValraNia.MachinesHistory.Cash2.frmSearchFundsInOut(icii.GetProps(), lst, info)
                                    frm.ShowDialog(.Returnfrm.Frm)
                                End If
                            Else
                                ' The message describes the opposite direction; an empty string
                                ' means no message box is shown.
                                Dim msg As String = NosimilarMessage(.FieldName)
                                If msg <> "" Then
                                    MsgBox(msg)
                                End If
                            End If
                        End If
                    End With
                End If
            End Sub
            ''' <summary>
            ''' A click on any funds-in field searches funds out, and a click on funds out searches
            ''' funds in, using the amount scaled by 100. Other fields get an empty list.
            ''' </summary>
            Public Function GetWGDSearchAmounts(ByVal icii As ItemClickInfoSession) As Generic.List(Of LorbeZo.ReportObjects.WGD)
                Select Case icii.FieldName
                    Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                        Return TempMainArchived.AllWatchGroupData.Inst.SearchWatchAmountFundsOut(icii.WdSelected, icii.FundmultAmt)
                    Case prop.Funds_OutDec
                        Return TempMainArchived.AllWatchGroupData.Inst.SearchWatchAmountFundsin(icii.WdSelected, icii.FundmultAmt)
                    Case Else
                        Return New Generic.List(Of LorbeZo.ReportObjects.WGD)
                End Select
            End Function

            ''' <summary>
            ''' With the default empty name, and for any non-funds field, the result is False.
            ''' </summary>
            Public Function ShouldShow(Optional ByVal fname As String = "") As Boolean
                Select Case fname
                    Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                        Return True
                    Case prop.Funds_OutDec
                        Return True
                    Case Else
                        Return False
                End Select
            End Function

            Public Function NosimilarMessage(ByVal fieldname As String) As String
                Select Case fieldname
                    Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                        Return "no similar funds out found"
                    Case prop.Funds_OutDec
                        Return "no similar funds in found"
                    Case Else
                        Return ""
                End Select
            End Function

        End Class
        Public ReadOnly Property SiteConfigSetting As DAL.OBJ.SiteConfigSetting
            Get
                Return _scf
            End Get
        End Property
        ''' <summary>
        ''' Each call creates a fresh csd bound to gvGroupData.
        ''' </summary>
        Public Overrides Function GetCustomSummaydict() As CRD.GridUtilities.CustomSummaryDict
            Return New csd(Me.gvGroupData)
        End Function

        Protected Overridable ReadOnly Property HasSelteTo As Boolean
            Get
                Return True
            End Get
        End Property
        Private _scf As DAL.OBJ.SiteConfigSetting
        Protected Returnfrm As IFormReturner

        ''' <summary>
        ''' This overload leaves Returnfrm as Nothing, does not hook the sort button and does not
        ''' set _GroupSorting.
        ''' </summary>
        Public Sub New(ByVal frm As Form, ByVal gridView1 As GridView, ByVal gridControl1 As GridControl)
            MyBase.New(gridView1, gridControl1, frm)
            gridView1.OptionsView.AllowHtmlDrawGroups = True
            _scf = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig
            TempMainArchived.AllWatchGroupData.Inst.Init()
        End Sub
        Public Sub New(ByVal gridView1 As GridView, ByVal gridControl1 As GridControl, ByVal frm As IFormReturner)
            MyBase.New(gridView1, gridControl1, frm.Frm)
            Returnfrm = frm
            gridView1.OptionsView.AllowHtmlDrawGroups = True
            _scf = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig
            ' DefaultGroupsort is overridable and is read during construction. An override
            ' therefore runs before the derived class's own field initializers and constructor
            ' body.
            _GroupSorting = DefaultGroupsort
            ' The sort toggle is wired only when the return form supplies a button.
            Dim btn As DevExpress.XtraBars.BarButtonItem = frm.ToggleSortOrderButton
            If btn IsNot Nothing Then
                AddHandler btn.ItemClick, AddressOf ToggleSortOrderButton_ItemClick
            End If
            TempMainArchived.AllWatchGroupData.Inst.Init()
        End Sub

        ''' <summary>
        ''' Ascending becomes Descending; any other value, None included, becomes Ascending.
        ''' </summary>
        Public Overridable Sub ToggleGroupSorting()
            If _GroupSorting = ColumnSortOrder.Ascending Then
                _GroupSorting = ColumnSortOrder.Descending
            Else
                _GroupSorting = ColumnSortOrder.Ascending
            End If
            ' Only the first sort entry is changed, and only if one exists.
            If gvGroupData.SortInfo.Count > 0 Then
                gvGroupData.SortInfo(0).SortOrder = _GroupSorting
            End If
            If _Colbuilder.colUpdateTime IsNot Nothing Then
                _Colbuilder.colUpdateTime.SortOrder = _GroupSorting
            End If
        End Sub

        ''' <summary>
        ''' The session id arrives as text and is converted with CLng, which throws on non-numeric
        ''' input. When temp sessions are not used, temp rows come first, followed by direct member
        ''' rows fetched with the first temp row's MemberData_ID. If there are no temp rows, minid
        ''' is still 0 when it is passed.
        ''' </summary>
        Public Function GetMemberdata(ByVal sessionid As String) As System.Collections.IList
            Dim minid As Long
            If TempTables.TempTableChecker.Inst.UseTempSessions(CLng(sessionid)) Then
                Return DAL.Serv.TempMemDatasSv.Inst.ZGetFromSession(CLng(sessionid))
            Else
                Dim lstmt As Generic.List(Of DAL.OBJ.TempMemData) = DAL.Serv.TempMemDatasSv.Inst.ZGetFromSession(CLng(sessionid))
                If lstmt.Count > 0 Then
                    Dim retlst As New Generic.List(Of Object)
                    For Each dtm As DAL.OBJ.TempMemData In lstmt
                        retlst.Add(dtm)
                    Next
                    minid = lstmt(0).MemberData_ID
                    For Each md As DAL.OBJ.MemberDataDirect In DAL.Serv.MemberDataDirectSv.Inst.ZGetFromSession(CLng(sessionid), CInt(minid))
                        retlst.Add(md)
                    Next
                    Return retlst
                Else
                    Return DAL.Serv.MemberDataDirectSv.Inst.ZGetFromSession(CLng(sessionid), CInt(minid))
                End If
            End If
        End Function

        Private Sub ToggleSortOrderButton_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
            ToggleGroupSorting()
        End Sub

        Protected Overrides Function GetColbuilder() As ColumnBuilder
            Return New ColumnBuilder
        End Function
        ''' <summary>
        ''' Field initializer that hands this form to the builder so it can read gvGroupData.
        ''' </summary>
        Dim _CashTrackBuilder As New CashTrackBuilder(Me)




        ''' <summary>
        ''' Only cells known to Cellcontroller are recoloured.
        ''' </summary>
        Protected Overridable Sub gvGroupData_CustomDrawCell(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles gvGroupData.CustomDrawCell
            Dim cd As CellDraw = _cellcontroller.Getcd(e.RowHandle, e.Column)
            If cd IsNot Nothing Then
                e.Appearance.BackColor = cd.BackColour
            End If
        End Sub

        ''' <summary>
        ''' The click location is hit-tested; a click outside a row or away from any column is
        ''' ignored.
        ''' </summary>
        Protected Overridable Sub gridView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gvGroupData.Click
            Dim mouseArgs As DXMouseEventArgs = TryCast(e, DXMouseEventArgs)
            Dim view As GridView = TryCast(sender, GridView)
            Dim hit As GridHitInfo = view.CalcHitInfo(mouseArgs.Location)
            If hit.InRow AndAlso hit.Column IsNot Nothing Then
                _cellcontroller.Handleclick(hit.RowHandle, hit.Column, view)
            End If
        End Sub



        Protected Overridable Sub gridView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvGroupData.DoubleClick

        End Sub

        Friend ReadOnly Property AreGroupRowsHidden() As Boolean
            Get
                Return _isHidden
            End Get
        End Property

        ''' <summary>
        ''' Removes from the last index down to 0 so earlier indexes stay valid while items are
        ''' removed.
        ''' </summary>
        Friend Sub HideGroupsummary()
            _isHidden = True
            For i As Integer = gvGroupData.GroupSummary.Count - 1 To 0 Step -1
                gvGroupData.GroupSummary.RemoveAt(i)
            Next
        End Sub

        ''' <summary>
        ''' Adds summaries if they are hidden, otherwise removes them and sets _isHidden.
        ''' </summary>
        Friend Sub TogglegroupRowShowing()
            If _isHidden Then
                AddGroupSummaryItems()
            Else
                HideGroupsummary()
            End If
        End Sub

        Protected Overridable ReadOnly Property DefaultGroupsort() As ColumnSortOrder
            Get
                Return ColumnSortOrder.Ascending
            End Get
        End Property
        ''' <summary>
        ''' BeginInit/EndInit and SuspendLayout/ResumeLayout bracket the rebuild so the grid applies
        ''' all changes at once. Clearing first stops a rebuild from duplicating columns. Grouping
        ''' is set before the formats and totals, and groups are expanded last.
        ''' </summary>
        Protected Overrides Sub Buildgridcolumns()



            Dim cols As GridColumn() = _Colbuilder.GetColumns

            CType(GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(gvGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
            _frm.SuspendLayout()
            'Common issues that can make reports slow is having groupsum mary items in your views, having chekc boxeds in your grid, also having grouped columns in your grids, e.g. columns that are being shown in the grid and are also used in the group sort... this does not effect the time that much, but all these issues together can make it a very slow setup.... so disabling one or all these issues should speed it up a bit... but you dont want to diasble all 3 of these as they are nice features that are useful to users..has to be a blance...
            gvGroupData.Columns.Clear()
            gvGroupData.Columns.AddRange(cols)

            gvGroupData.OptionsView.ShowFooter = True
            setgrouping()


            gvGroupData.OptionsView.ShowGroupPanel = False

            SetReadOnly()
            UpdateFormats()
            AddEndTotals()
            stopGrouping()
            gvGroupData.ExpandAllGroups()
            CType(GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(gvGroupData, System.ComponentModel.ISupportInitialize).EndInit()
            _frm.ResumeLayout(False)
        End Sub
        ''' <summary>
        ''' Walks the ReturnParent chain and closes every form that has a parent, so only the top
        ''' form stays open. With C returning to B and B to A, C and B close and A remains.
        ''' </summary>
        Public Shared Sub BacktoTop(ByVal frmret As IFormReturner)
            Do While frmret IsNot Nothing
                Dim currentfrm As IFormReturner = frmret
                frmret = frmret.ReturnParent
                If currentfrm IsNot Nothing AndAlso frmret IsNot Nothing Then
                    currentfrm.Frm.Close()
                End If
            Loop
        End Sub
        ''' <summary>
        ''' Uses Returnfrm, which is Nothing after the Form-based constructor, in which case the
        ''' loop does nothing.
        ''' </summary>
        Public Sub BacktoTop()
            BacktoTop(Returnfrm)
        End Sub

        Private _MdHolder As MemberDataFinderOneEGM


        ''' <summary>
        ''' Overridable factory so a subclass can supply its own member-data finder for the given
        ''' rows.
        ''' </summary>
        Protected Overridable Function getMdHOlder(ByVal lst As Generic.List(Of LorbeZo.ReportObjects.WGD)) As MemberDataFinderOneEGM
            Return New MemberDataFinderOneEGM(lst)
        End Function
        ''' <summary>
        ''' Init must run before SetMemberData on the holder.
        ''' </summary>
        Public Sub InitMemberData()
            _MdHolder.Init()
            _MdHolder.SetMemberData()
        End Sub
    End Class


End Namespace
