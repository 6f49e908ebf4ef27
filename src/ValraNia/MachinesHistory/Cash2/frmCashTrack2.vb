' Shows watch-group records in a DevExpress grid grouped by session, and lets further sessions be
' added while the form is open. Each constructor hands the grid to the nested HistoryBuilder,
' sorts and binds the given list, and registers the first record's session in the
' WatchGroupHolder. The bound List(Of WGD) is shared state: the interface properties, the print
' report and AddWatches all read or append to that same list. The builder fixes grouping on the
' session column and orders sessions by update time, while the column menu hides the commands that
' would let a user regroup.
Imports LorbeZo.ReportObjects
Imports DAL.OBJ
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace MachinesHistory.Cash2
Public Class frmCashTrack2
    Implements frmhistoryBuilder.IFormReturner
    Dim _frmHB As frmhistoryBuilder
    ''' <summary>
    ''' The argument must really be a List(Of WGD), because any other IList makes the cast below
    ''' throw; otherwise this matches the typed constructor.
    ''' </summary>
    Sub New(ByVal lst As IList)

        ' This call is required by the designer.
        InitializeComponent()
        ' The form passes itself as the builder's IFormReturner, which is how the builder reaches
        ' GDList and the sort toggle button.
        _frmHB = New HistoryBuilder(Me.gvGroupData, Me.gcGroupData, Me)
        _frmHB.Init()

        ' Sorting uses WGD's own default ordering and reorders the caller's list in place, because
        ' that same list object is then bound.
        CType(lst, List(Of WGD)).Sort()
        Me.WatchGroupDataBindingSource.DataSource = lst
        ' An empty list binds without error but registers no session, so the first AddWatches call
        ' for any session will load it.
        If lst.Count > 0 Then
            Dim wgd As WGD = lst(0)
            ' Only the first record's session is registered here; other sessions already in the
            ' initial list are not recorded in the dictionary.
            _WatchGroupHolder.InitialiseSessionDictionary(wgd)
        End If

        gvGroupData.ExpandAllGroups()

    End Sub
    Sub New(ByVal lst As List(Of WGD))

        ' This call is required by the designer.
        InitializeComponent()
        _frmHB = New HistoryBuilder(Me.gvGroupData, Me.gcGroupData, Me)
        _frmHB.Init()

        lst.Sort()
        Me.WatchGroupDataBindingSource.DataSource = lst
        If lst.Count > 0 Then
            Dim wgd As WGD = lst(0)
            _WatchGroupHolder.InitialiseSessionDictionary(wgd)
        End If

        gvGroupData.ExpandAllGroups()
    End Sub
    Private ReadOnly Property wdList() As List(Of WGD)
        Get
            Return Me.WatchGroupDataBindingSource.DataSource
        End Get
    End Property

#Region "IFormReturner"

    Public ReadOnly Property Frm As Form Implements frmhistoryBuilder.IFormReturner.Frm
        Get
            Return Me
        End Get
    End Property


    Public Property ReturnParent As frmhistoryBuilder.IFormReturner Implements frmhistoryBuilder.IFormReturner.ReturnParent
    ''' <summary>
    ''' Returns the live bound list, so rows appended through it show in the grid only after the
    ''' view is refreshed.
    ''' </summary>
    Public ReadOnly Property GDList As List(Of WGD) Implements frmhistoryBuilder.IFormReturner.GDList
        Get
            Return Me.WatchGroupDataBindingSource.DataSource
        End Get
    End Property

    Public ReadOnly Property ToggleSortOrderButton As BarButtonItem Implements frmhistoryBuilder.IFormReturner.ToggleSortOrderButton
        Get
            Return BarToggleTimeSort
        End Get
    End Property

#End Region

    Private Sub BarToggleHideGroupSummaries_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarToggleHideGroupSummaries.ItemClick
        _frmHB.TogglegroupRowShowing()
    End Sub

    ''' <summary>
    ''' Hiding the control box removes the title-bar close button, leaving the Exit bar button to
    ''' close the form.
    ''' </summary>
    Private Sub frmCashTrack_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ControlBox = False
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Captions are compared with the active localizer's strings, so the Group, Ungroup, Column
    ''' Customization and Best Fit commands are hidden in whatever language the grid uses, and
    ''' grouping stays as setgrouping defines it.
    ''' </summary>
    Private Sub gvGroupData_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles gvGroupData.PopupMenuShowing
        If e.MenuType = GridMenuType.Column Then
            With DevExpress.Utils.Localization.XtraResXLocalizer(Of DevExpress.XtraGrid.Localization.GridStringId).Active
                For Each item As DevExpress.Utils.Menu.DXMenuItem In DirectCast(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items
                    item.Visible = (Not (Object.Equals(item.Caption, .GetLocalizedString(DevExpress.XtraGrid.Localization.GridStringId.MenuColumnGroup)) Or _
                    Object.Equals(item.Caption, .GetLocalizedString(DevExpress.XtraGrid.Localization.GridStringId.MenuColumnUnGroup)) Or _
                    Object.Equals(item.Caption, .GetLocalizedString(DevExpress.XtraGrid.Localization.GridStringId.MenuColumnColumnCustomization)) Or _
                    Object.Equals(item.Caption, .GetLocalizedString(DevExpress.XtraGrid.Localization.GridStringId.MenuColumnBestFit)) _
                       ))
                    'sp i.e.GroupColumn,BestFit,UnGroupColumn,ColumnCustomization"
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' The report is built over the same bound list, so sessions added later are printed too;
    ''' attachments are cleared only after the modal preview closes and is disposed.
    ''' </summary>
    Private Sub BarPrint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarPrint.ItemClick
        Dim rep As New AMReportLogic.HistoryIncTemp.CashTrackReport(Me.WatchGroupDataBindingSource.DataSource)
        rep.Init()
        rep.BuildReportGet()
        Using frm As New frmReportPreview(rep)

            frm.WindowState = FormWindowState.Maximized
            frm.ShowDialog()
        End Using
        rep.ClearAttachments()
    End Sub


    ''' <summary>
    ''' Subclass of the shared history builder that supplies this form's columns, session grouping,
    ''' group header text and session ordering.
    ''' </summary>
    Private Class HistoryBuilder
        Inherits frmhistoryBuilder

        Sub New(ByVal gridView1 As GridView, ByVal gridControl1 As GridControl, ByVal frm As Form)
            ' The form must implement frmhistoryBuilder.IFormReturner, as frmCashTrack2 does, or
            ' the cast throws.
            MyBase.New(gridView1, gridControl1, CType(frm, frmhistoryBuilder.IFormReturner))
        End Sub
        ''' <summary>
        ''' With a group count of 1, the session ID column, as the first sort entry, becomes the
        ''' single grouping level, in the direction held by the base _GroupSorting; the added
        ''' summary item has type None and no field, so it computes nothing.
        ''' </summary>
        Protected Overrides Sub setgrouping()
            gvGroupData.GroupCount = 1
            gvGroupData.GroupSummary.AddRange(New GridSummaryItem() _
                                          {New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.None, String.Empty, Nothing, "")
                                          })

            gvGroupData.SortInfo.AddRange(New Columns.GridColumnSortInfo() {New Columns.GridColumnSortInfo(getcb.colSession_ID,
                                                                                                            _GroupSorting)})

        End Sub

        Protected Overrides Sub DrawGroupHeader(ByVal wg As WGD, ByVal info As GridGroupRowInfo)
            ' Example: GMID 5 with session 12 gives the header "GMID 5 Session Id 12".
            info.GroupText = "GMID " & wg.GMID & " Session Id " & wg.Session_ID
        End Sub

        ''' <summary>
        ''' Assumes the base _Colbuilder came from GetColbuilder below and is therefore a cb.
        ''' </summary>
        Private ReadOnly Property getcb() As cb
            Get
                Return _Colbuilder
            End Get
        End Property

        Private Class cb
            Inherits ColumnBuilder
            ''' <summary>
            ''' The parent builder is accepted but not kept.
            ''' </summary>
            Public Sub New(ByVal parent As frmCashTrack2.HistoryBuilder)

            End Sub
            Public WithEvents colSession_ID As Columns.GridColumn
            ''' <summary>
            ''' Captures the column whose ColInfo name is the session ID so setgrouping can sort and
            ''' group on it; if no such column is built, colSession_ID stays Nothing.
            ''' </summary>
            Protected Overrides Sub OnSetColumn(ByVal col As Columns.GridColumn, ByVal ci As CRD.GridUtilities.ColumnBuilderBase.ColInfo)
                MyBase.OnSetColumn(col, ci)

                If ci.Name = prop.Session_ID Then
                    Me.colSession_ID = col
                End If
            End Sub
            Friend Overrides ReadOnly Property GroupField As String
                Get
                    Return prop.Session_ID
                End Get
            End Property
            Public Overrides Function GetColinfos() As Generic.List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)
                Dim lst As List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo) = MyBase.GetColinfos()
                ' Puts a MachineID column ahead of every base column.
                lst.Insert(0, New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, prop.MachineID))

                Return lst
            End Function

        End Class

        Protected Overrides ReadOnly Property DefaultGroupsort As DevExpress.Data.ColumnSortOrder
            Get
                Return DevExpress.Data.ColumnSortOrder.Ascending
            End Get
        End Property

        Protected Overrides Function GetColbuilder() As ColumnBuilder
            Return New cb(Me)
        End Function

        ''' <summary>
        ''' Replaces the session column's comparison with the rows' UpdateTime values compared and
        ''' negated, so later-updated sessions come first under ascending order. Example: 10:00
        ''' against 09:00 compares as 1, becomes -1, and the 10:00 row sorts first. Any exception is
        ''' caught and ignored.
        ''' </summary>
        Private Sub GridView1_CustomColumnSort(ByVal sender As Object, ByVal e As CustomColumnSortEventArgs) Handles gvGroupData.CustomColumnSort
            Dim gv As GridView = CType(sender, GridView)
            If Not gv Is Nothing Then
                Try

                    If (e.Column.FieldName = prop.Session_ID) Then
                        Dim date1 As Object = gv.GetListSourceRowCellValue(e.ListSourceRowIndex1, prop.UpdateTime)
                        Dim date2 As Object = gv.GetListSourceRowCellValue(e.ListSourceRowIndex2, prop.UpdateTime)

                        e.Handled = True
                        e.Result = Comparer.Default.Compare(date1, date2) * -1
                    End If
                Catch ex As Exception

                End Try
            End If
        End Sub

        ''' <summary>
        ''' stopsorting runs only after the base has built the columns.
        ''' </summary>
        Protected Overrides Sub Buildgridcolumns()
            MyBase.Buildgridcolumns()
            stopsorting()
        End Sub

    End Class

    Public ReadOnly Property WGHolder As WatchGroupHolder
        Get
            Return _WatchGroupHolder
        End Get
    End Property
    ''' <summary>
    ''' Field initializers run before the constructor bodies, so the holder already exists when they
    ''' call InitialiseSessionDictionary.
    ''' </summary>
    Private _WatchGroupHolder As New WatchGroupHolder(Me)
    ''' <summary>
    ''' Records which session IDs have rows in the grid, keyed by session ID, so AddWatches never
    ''' loads the same session twice.
    ''' </summary>
    Public Class WatchGroupHolder
        Private _dict As New Dictionary(Of Long, SessionIdegm)
        Private _frm As frmCashTrack2
        Sub New(ByVal frm As frmCashTrack2)
            _frm = frm
        End Sub
        ''' <summary>
        ''' A session already in the dictionary is ignored. Otherwise it is recorded, its records
        ''' are fetched from the archived watch-group data and appended to the bound list, and the
        ''' grid is refreshed, because a plain List raises no change notifications, and then its
        ''' groups are expanded.
        ''' </summary>
        Sub AddWatches(ByVal egm As EGM, ByVal sessionId As Long)

            With _frm
                If _dict.ContainsKey(sessionId) = False Then
                    _dict.Add(sessionId, New SessionIdegm(egm, sessionId))
                    Dim lst As List(Of WGD) = .WatchGroupDataBindingSource.DataSource
                    For Each wgd In LorbeZo.TempMainArchived.AllWatchGroupData.Inst.GetFromSessionId(sessionId, egm)
                        lst.Add(wgd)
                    Next
                    .gvGroupData.RefreshData()
                    .gvGroupData.ExpandAllGroups()
                End If
            End With
        End Sub

        ''' <summary>
        ''' Returns a new list of the records whose session is not yet tracked and leaves the input
        ''' unchanged. Example: with session 5 tracked, records of sessions 5, 7 and 7 yield the two
        ''' session-7 records.
        ''' </summary>
        Friend Function RemoveExistingSessionIds(ByVal lst As List(Of WGD)) As List(Of WGD)
            Dim lst2 As New List(Of WGD)
            For Each wgd As WGD In lst
                If _dict.ContainsKey(wgd.Session_ID) = False Then
                    lst2.Add(wgd)
                End If

            Next
            Return lst2
        End Function

        Function Foundreset(ByVal session_id As Long) As Boolean

            Return _dict.ContainsKey(session_id)
        End Function

        ''' <summary>
        ''' Dictionary.Add throws on a duplicate key, so this may run only once per session; the
        ''' constructors call it at most once.
        ''' </summary>
        Sub InitialiseSessionDictionary(ByVal wg As WGD)
            _dict.Add(wg.Session_ID, New SessionIdegm(wg.EGM_Parent, wg.Session_ID))
        End Sub
    End Class

    ''' <summary>
    ''' Pairs an EGM with a session ID as the dictionary's value.
    ''' </summary>
    Private Class SessionIdegm
        Public egm As EGM
        Public sessionId As Long
        Sub New(ByVal egm As EGM, ByVal sessionid As Long)
            Me.egm = egm
            Me.sessionId = sessionid
        End Sub

    End Class


End Class
End Namespace
