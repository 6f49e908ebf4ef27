' Lets the user pick one machine from either of two combo boxes, one listing machines by MachineID
' and the other by egmElectronicId, with the two kept pointing at the same machine. Each choice,
' or the update button, builds a new OneMachineReportMaker for that machine over the periods held
' by DateFinder1 and binds its data source to the grouped grid. The maker from the last build is
' kept for the report preview, so a machine must be loaded before a report can be shown.
' Double-clicking a row or the joined-view button opens the per-session history for that row, and
' ticket cells with positive counts are shaded.
Imports LorbeZo
Imports DAL
Imports LorbeZo.Reportmakers
Imports ValraNia.GridTools
Imports ValraNia.NewColumnBuilder
Imports CRD
Imports CRD.DateFinder
Imports DAL.OBJ
Imports DAL.Serv
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Implements IPeriodHolder so DateFinder1 can work through the period and start-day bar items this
''' form exposes below.
''' </summary>
Public Class frmMachineHistoryClean
    Implements IPeriodHolder

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Hands the form to the date finder as its period holder before the combos and grid are
        ' filled.
        DateFinder1.PeriodHolder = Me
        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Machine  History "
        ' Each machine is wrapped in EGMMachineIdView, so the combo shows MachineID as its text.
        Dim egmMachView As List(Of EGMMachineIdView) = EGMSv.Inst.GetViewbyMachineId(Of EGMMachineIdView)("MachineID")

        EgmMachineViewCombo.Properties.Items.AddRange(egmMachView)
        ' The same machines wrapped in EGMGMIDView, so this combo shows egmElectronicId instead.
        Dim egmGmId As List(Of EGMGMIDView) = EGMSv.Inst.GetViewbyGMID(Of EGMGMIDView)

        EgmGMIDViewCombo.Properties.Items.AddRange(egmGmId)
        Egmdict.Inst.Init()

        ' An empty typed list gives the grid a WGD source before any machine has been chosen.
        WatchGroupDataBindingSource.DataSource = New List(Of ReportObjects.WGD)
        ' Stays disabled until the user focuses a row, a column or a cell in the grid.
        BarViewJoined.Enabled = False
        Me.ControlBox = False
    End Sub


    ''' <summary>
    ''' Display wrapper for an EGM. Equality is by MachineID against any EGM, so an entry from the
    ''' other combo counts as equal to this one when both refer to the same machine.
    ''' </summary>
    Private Class EGMMachineIdView
        Inherits EGM
        Implements IEquatable(Of EGM)

        ''' <summary>
        ''' Reports the base EGM type rather than this wrapper type.
        ''' </summary>
        Public Overrides ReadOnly Property GetTypeLookup As Type
            Get
                Return GetType(EGM)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Me.MachineID
        End Function

        Public Overloads Overrides Function Equals(obj As Object) As Boolean
            ' TryCast gives Nothing for anything that is not an EGM, so such objects are never
            ' equal.
            Return lEquals(TryCast(obj, EGM))
        End Function

        Public Overloads Function lEquals(other As EGM) As Boolean Implements IEquatable(Of EGM).Equals
            If other Is Nothing Then
                Return False
            Else
                Return Me.MachineID = other.MachineID
            End If
        End Function

    End Class

    ''' <summary>
    ''' Same wrapper as EGMMachineIdView, but displayed and compared by egmElectronicId.
    ''' </summary>
    Private Class EGMGMIDView
        Inherits EGM
        Implements IEquatable(Of EGM)

        Public Overrides ReadOnly Property GetTypeLookup As Type
            Get
                Return GetType(EGM)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Me.egmElectronicId
        End Function

        Public Overloads Overrides Function Equals(obj As Object) As Boolean
            Return lEquals(TryCast(obj, EGM))
        End Function

        Public Overloads Function lEquals(other As EGM) As Boolean Implements IEquatable(Of EGM).Equals
            If other Is Nothing Then
                Return False
            Else
                Return Me.egmElectronicId = other.egmElectronicId
            End If
        End Function
    End Class

    Private Sub gvGroupData_FocusedColumnChanged(sender As Object, e As FocusedColumnChangedEventArgs) Handles gvGroupData.FocusedColumnChanged
        BarViewJoined.Enabled = True
    End Sub

    ''' <summary>
    ''' Does the same thing as barViewJoined: opens the session history for the focused row, keyed
    ''' by LongSession_ID and UpdateTime.
    ''' </summary>
    Private Sub gcGroupData_DoubleClick(sender As Object, e As EventArgs) Handles gcGroupData.DoubleClick
        Dim wgd As ReportObjects.WGD = TryCast(gvGroupData.GetRow(Me.gvGroupData.FocusedRowHandle), ReportObjects.WGD)
        If wgd Is Nothing = False Then
            Dim frm As New frmMultiSessionMachineHistory(wgd.LongSession_ID, wgd.UpdateTime)

            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Returns the focused row only when the focused column is one of the two ticket columns and
    ''' the row has tickets. Any other column, no focused column, or no row gives Nothing.
    ''' </summary>
    Private Function GetFocusedRowIfColumnHasTickets() As ReportObjects.WGD

        With gvGroupData
            Dim Wgd As ReportObjects.WGD = CType(.GetRow(.FocusedRowHandle), ReportObjects.WGD)

            If Wgd Is Nothing = False Then
                If .FocusedColumn Is Nothing Then Return Nothing
                Select Case .FocusedColumn.FieldName
                    Case ReportObjects.WGD.EProp.TicketedFundsInDec,
                    ReportObjects.WGD.EProp.TicketsOutDec

                        ' Checks both counts whichever ticket column is focused. For example, with
                        ' TicketsOutDec focused, TicketsOut 0 and TicketedFundsIn 3, the row is
                        ' still returned. If neither count is above 0, the method falls through to
                        ' the final Return Nothing.
                        If Wgd.TicketsOut > 0 Or Wgd.TicketedFundsIn > 0 Then
                            Return Wgd
                        End If

                    Case Else
                        Return Nothing

                End Select
            End If
            Return Nothing
        End With
    End Function

    Private Sub gvGroupData_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvGroupData.FocusedRowChanged
        BarViewJoined.Enabled = True
    End Sub

    Private Sub gvGroupData_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles gvGroupData.RowCellClick
        BarViewJoined.Enabled = True
    End Sub

    Public ReadOnly Property BarPeriodTimes As DevExpress.XtraBars.BarSubItem Implements IPeriodHolder.BarPeriodTimes
        Get
            Return BarPeriod1
        End Get
    End Property

    Public ReadOnly Property BarStartDay As DevExpress.XtraBars.BarSubItem Implements IPeriodHolder.BarStartDay
        Get
            Return barStartdate1
        End Get
    End Property

    Public ReadOnly Property Form As Form Implements IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' This form gives the period holder no next or previous buttons.
    ''' </summary>
    Private ReadOnly Property BarNext As DevExpress.XtraBars.BarButtonItem Implements IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious As DevExpress.XtraBars.BarButtonItem Implements IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property

    Private Sub BarExit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub EgmMachineViewCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles EgmMachineViewCombo.SelectedIndexChanged
        ' Each combo mirrors its selection into the other, then rebinds the machine details and
        ' rebuilds the grid data.
        Dim egm As EGM = TryCast(EgmMachineViewCombo.SelectedItem, EGM)
        If egm Is Nothing = False Then
            EgmGMIDViewCombo.SelectedItem = egm
            EGMBindingSource.DataSource = egm
            SetDatasource()
        End If
    End Sub

    Private Sub EgmGMIDViewCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles EgmGMIDViewCombo.SelectedIndexChanged
        Dim egm As EGM = TryCast(EgmGMIDViewCombo.SelectedItem, EGM)
        If egm Is Nothing = False Then
            EgmMachineViewCombo.SelectedItem = egm
            EGMBindingSource.DataSource = egm
            SetDatasource()
        End If
    End Sub


    Private Sub BarUpdateview_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarUpdateview.ItemClick
        SetDatasource()

    End Sub

    ''' <summary>
    ''' The maker from the most recent SetDatasource. barViewreport does nothing while this is still
    ''' Nothing.
    ''' </summary>
    Private _rptMaker As MachineDataOnly.OneMachineReportMaker

    ''' <summary>
    ''' Reads the machine from the egmElectronicId combo, which the handlers keep in step with the
    ''' MachineID combo. A new maker is built on each call, using the date finder's periods at that
    ''' moment.
    ''' </summary>
    Public Sub SetDatasource()
        Dim egm As EGM = TryCast(EgmGMIDViewCombo.SelectedItem, EGM)

        If egm Is Nothing = False Then
            _rptMaker = New Reportmakers.MachineDataOnly.OneMachineReportMaker(egm)
            _rptMaker.ReportPeriods = DateFinder1.RDdates
            Dim ds = _rptMaker.Getdatasource1

            WatchGroupDataBindingSource.DataSource = ds
            ' Data is shown grouped, so every group is expanded to show its rows at once.
            gvGroupData.ExpandAllGroups()

        End If
    End Sub

    Private Sub BarSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSaveLayout.ItemClick
        GridLayoutSaver.SaveLayout(gvGroupData, Me, "")
    End Sub

    ''' <summary>
    ''' Deletes the saved grid layout, then rebuilds the default columns in place of what was
    ''' showing.
    ''' </summary>
    Private Sub BarResetLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarResetLayout.ItemClick
        GridLayoutSaver.DeleteLayout(gvGroupData, Me, "")
        Dim clb As New DefaultColumnBuilder(gvGroupData, gcGroupData)
        clb.Buildgridcolumns(Me)
    End Sub

    Private Sub frmMachineHistoryClean_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim clb As New DefaultColumnBuilder(gvGroupData, gcGroupData)
        ' Default columns are built first and the saved layout is restored afterwards, so a saved
        ' layout replaces the defaults.
        clb.Buildgridcolumns(Me)
        GridLayoutSaver.RestoreLayout(gvGroupData, Me)
        Me.ControlBox = False
    End Sub

    Private Sub barViewreport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewreport.ItemClick
        If _rptMaker Is Nothing = False Then


            ' The report takes its columns from the grid as the user currently has it laid out.
            Dim rcb As New ReportcolumnBuilder(gvGroupData)
            Dim cols = rcb.BuildReportColumns2
            _rptMaker.SetColumns(cols.Values.ToList)
            _rptMaker.BuildReport()
            Dim r As New frmReportPreview(_rptMaker)
            r.ShowDialog()
            r.Dispose()
        End If
    End Sub


    Private Sub barViewJoined_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewJoined.ItemClick
        Dim wgd As ReportObjects.WGD = TryCast(gvGroupData.GetRow(Me.gvGroupData.FocusedRowHandle), ReportObjects.WGD)
        If wgd Is Nothing = False Then
            Dim frm As New frmMultiSessionMachineHistory(wgd.LongSession_ID, wgd.UpdateTime)

            frm.ShowDialog()
            frm.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Shades TicketsOutDec cells pink (255,200,200) when TicketsOut is above 0, and
    ''' TicketedFundsInDec cells light green (200,255,200) when TicketedFundsIn is above 0. Zero or
    ''' negative counts keep the default colour.
    ''' </summary>
    Private Sub gvGroupData_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles gvGroupData.CustomDrawCell

        Select Case e.Column.FieldName
            Case ReportObjects.WGD.EProp.TicketsOutDec
                Dim wgd As ReportObjects.WGD = TryCast(gvGroupData.GetRow(e.RowHandle), ReportObjects.WGD)
                If wgd Is Nothing = False Then
                    With wgd
                        If .TicketsOut > 0 Then

                            e.Appearance.BackColor = Color.FromArgb(255, 200, 200)
                        End If
                    End With
                End If
            Case ReportObjects.WGD.EProp.TicketedFundsInDec
                Dim wgd As ReportObjects.WGD = TryCast(gvGroupData.GetRow(e.RowHandle), ReportObjects.WGD)
                If wgd Is Nothing = False Then
                    With wgd
                        If .TicketedFundsIn > 0 Then
                            e.Appearance.BackColor = Color.FromArgb(200, 255, 200)
                        End If
                    End With
                End If
        End Select

    End Sub
End Class
