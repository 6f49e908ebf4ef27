' Lists members in a grid with their funds totals over roughly the last thirty business days,
' filtered by a start date picked from toolbar buttons. Load reads the site configuration,
' restores the grid layout, links the focused-row tracker to two toolbar buttons and fills the
' grid. Each period button turns its Tag into a start date through MRHolder.getdate and calls
' setdatasource. That method reloads the named members, sets their site parent and adds recent
' session funds to each TMemb before binding.
Imports LorbeZo.BPM
Imports LorbeZo.DebugViews
Imports ValraNia.GridTools
Imports CRD.GridUtilities
Imports DAL
Imports DAL.OBJ

Public Class frmMembers

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        BarLayouts.Caption = BarLayoutsNoItemsCaption
        ' The caption was just set to the no-layouts text, so Save Layout always starts disabled
        ' here.
        BarSaveLayout.Enabled = BarLayouts.Caption <> BarLayoutsNoItemsCaption


    End Sub
    Private _ctx As ctxview
    ''' <summary>
    ''' Site configuration read at load. getdate uses its opening time to place period boundaries,
    ''' so it must be set before any period button is clicked.
    ''' </summary>
    Private _scf As SiteConfigSetting

    ''' <summary>
    ''' Grid context that passes the focused member to each button registered through AddButtons.
    ''' </summary>
    Private Class ctxview
        Inherits GridViewcontext(Of TMemb)

        Public Sub New(gv As DevExpress.XtraGrid.Views.Grid.GridView)
            MyBase.New(gv)
        End Sub

        Protected Overrides Sub _gv_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles _gv.FocusedRowChanged
            Dim tmp = TryCast(_gv.GetRow(_gv.FocusedRowHandle), TMemb)
            ' Rows that are not TMemb yield Nothing, and the buttons then keep their previous
            ' object.
            If tmp IsNot Nothing Then
                For Each bt In _lstbt
                    bt.SetObject(tmp)
                Next

            End If
        End Sub

    End Class


    ''' <summary>
    ''' Member row with running totals over the recent window; the totals only grow, through
    ''' AddRecentdata.
    ''' </summary>
    Public Class TMemb
        Inherits DAL.OBJ.TempMemberBP
        Public Sub New()
        End Sub
        Private _RecentFundsIn As Decimal
        Private _RecentNetFunds As Decimal

        Public ReadOnly Property RecentNetFunds As Decimal
            Get
                Return _RecentNetFunds
            End Get
        End Property
        Public ReadOnly Property RecentFundsIn As Decimal
            Get
                Return _RecentFundsIn
            End Get
        End Property

        ''' <summary>
        ''' Adds one session's funds-in and net funds to the totals, so two sessions with 100 and 50
        ''' funds-in give RecentFundsIn 150.
        ''' </summary>
        Public Sub AddRecentdata(tms As PresMemberSession)


            _RecentFundsIn += tms.TotalFundsInDec
            _RecentNetFunds += tms.NetFundsDec

        End Sub
    End Class
    Private Const BarLayoutsNoItemsCaption = "No Layouts Saved"


    Private Sub frmMembers_Load(sender As Object, e As EventArgs) Handles Me.Load
        _scf = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig

        GridLayoutSaver.RestoreLayout(GridView1, Me)
        _ctx = New ctxview(GridView1)
        ' Registers the view and all-transactions buttons so they receive the focused member when
        ' the row changes.
        _ctx.AddButtons(True, barViewMemberData, False)
        _ctx.AddButtons(True, BarViewAllTrans, False)
        ' The first load uses the same fixed tick value that the All period returns.
        Dim dt = New DateTime(599266080000000000)
        setdatasource(dt)
        ' Tags are assigned here, after the first load; the period handlers read them through
        ' getdate.
        MRHolder.Settags(Me)
        ControlBox = False

    End Sub
    Private Sub setdatasource(dt As DateTime)
        Dim st = DAL.Serv.Sitesv.Inst.GetAllHashTable
        Dim dic = DAL.OBJ.TempMemberBP.DB.getbyName(Of TMemb)(dt)

        Dim namedMembers = New Generic.Dictionary(Of Long, TMemb)
        For Each tmmb In dic.Values
            If tmmb.Member_Name <> "" Then
                ' Only members with a non-empty name are kept; when two share a primary key, the
                ' first one seen wins.
                If Not namedMembers.ContainsKey(tmmb.PrimaryKey) Then namedMembers.Add(tmmb.PrimaryKey, tmmb)
            End If
        Next


        Dim dict = dic.Values
        For Each tmemd In dict
            ' Site_Parent is set only where the site lookup holds the member's Site_ID.
            If st.ContainsKey(tmemd.Site_ID) Then
                tmemd.Site_Parent = st.Item(tmemd.Site_ID)

            End If
        Next

        Dim scf = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig

        Dim tod = scf.OpeningTimeofDay
        Dim st1 As Date
        ' The window starts at the opening time about 30 business days back. With opening at
        ' 06:00, at 10:00 on day D it starts at D-30 06:00. At 03:00 it starts at D-31 06:00,
        ' because before opening the current business day began the day before.
        If Now.TimeOfDay < scf.OpeningTimeofDay Then
            st1 = (Now.AddDays(-31)).Date + tod
        Else
            st1 = (Now.AddDays(-30)).Date + tod
        End If
        Dim recentSessions = Serv.TempMemSessDirectSv.Inst.GetBetweenDates(Of PresMemberSession)(st1, Now, Nothing, -1)

        Dim member As TMemb = Nothing
        For Each pms In recentSessions
            ' Sessions for members not in namedMembers are ignored. That covers unnamed members and those
            ' outside the selected start date.
            If namedMembers.TryGetValue(pms.TempMember_ID, member) Then
                member.AddRecentdata(pms)
            End If
        Next
        colPrimaryKey.Visible = False
        ' The grid binds only to the named members, carrying the session totals added above.
        TempMemberBPBindingSource.DataSource = namedMembers.Values
        GridView1.RefreshData()
    End Sub

    ''' <summary>
    ''' Maps period buttons to start dates through the integer values stored in their Tag.
    ''' </summary>
    Private Class MRHolder
        Enum MRVals
            Today = 1
            Yesterday = 2
            This_Week = 3
            This_Month = 4
            This_Year = 5
            All = 0
        End Enum


        Friend Shared Function getdate(scf As SiteConfigSetting, bbi As DevExpress.XtraBars.BarButtonItem) As DateTime
            Dim dt As DateTime
            ' barAll gets no Tag in Settags; CInt of a Nothing Tag is 0, which selects All.
            Select Case CInt(bbi.Tag)
                Case MRVals.This_Week
                    ' The doubled plus is a unary plus and leaves the opening time unchanged.
                    dt = (Now.Date.FirstDayofWeek) + +scf.OpeningTimeofDay
                Case MRVals.Today
                    dt = (Now.Date + scf.OpeningTimeofDay)
                    ' Before opening time the current business day started yesterday. For example,
                    ' with opening at 06:00 and the time now 03:00, this gives yesterday at 06:00.
                    If Now.TimeOfDay < scf.OpeningTimeofDay Then dt = dt.AddDays(-1)
                Case MRVals.Yesterday
                    dt = Now.Date.AddDays(-1) + scf.OpeningTimeofDay
                Case MRVals.This_Month
                    dt = (New DateTime(Now.Year, Now.Month, 1)) + scf.OpeningTimeofDay
                Case MRVals.This_Year
                    dt = New DateTime(Now.Year, 1, 1) + scf.OpeningTimeofDay
                Case MRVals.All
                    dt = New DateTime(599266080000000000)
            End Select
            Return dt
        End Function

        Friend Shared Sub Settags(frm As frmMembers)
            frm.BarToday.Tag = MRVals.Today
            frm.barYesterday.Tag = MRVals.Yesterday
            frm.BarThisMonth.Tag = MRVals.This_Month
            frm.barThisYear.Tag = MRVals.This_Year
            frm.BarThisWeek.Tag = MRVals.This_Week

        End Sub
    End Class

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barViewMemberData_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewMemberData.ItemClick
        ' The toolbar button shows the form modelessly, so several can be open at once.
        Dim tm = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), TempMemberBP)
        If tm IsNot Nothing Then
            Dim frmMms = New frmMemberSessDates(tm)
            frmMms.Show()
        End If
    End Sub

    Private Sub BarViewAllTrans_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarViewAllTrans.ItemClick
        Dim tm = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), TempMemberBP)
        If tm IsNot Nothing Then
            Dim frmMms = New frmMemberAllTransactions(tm)
            frmMms.Show()
        End If
    End Sub

    Private Sub TempMemberBPGridControl_DoubleClick(sender As Object, e As EventArgs) Handles TempMemberBPGridControl.DoubleClick
        Dim tm = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), TempMemberBP)
        If tm IsNot Nothing Then
            ' Double-click opens the same form modally and disposes it when it closes.
            Using frmMms = New frmMemberSessDates(tm)
                frmMms.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Each period handler follows the same steps: compute the start date from the clicked item's
    ''' Tag, show that item's caption on the period menu, then reload the grid.
    ''' </summary>
    Private Sub BarToday_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarToday.ItemClick
        Dim dt = MRHolder.getdate(_scf, e.Item)
        BarMostRecent.Caption = e.Item.Caption
        setdatasource(dt)
    End Sub

    Private Sub barYesterday_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barYesterday.ItemClick
        Dim dt = MRHolder.getdate(_scf, e.Item)
        BarMostRecent.Caption = e.Item.Caption
        setdatasource(dt)
    End Sub

    Private Sub BarThisMonth_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarThisMonth.ItemClick
        Dim dt = MRHolder.getdate(_scf, e.Item)
        BarMostRecent.Caption = e.Item.Caption
        setdatasource(dt)
    End Sub

    Private Sub barThisYear_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barThisYear.ItemClick
        Dim dt = MRHolder.getdate(_scf, e.Item)
        BarMostRecent.Caption = e.Item.Caption
        setdatasource(dt)
    End Sub

    Private Sub barAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barAll.ItemClick
        Dim dt = MRHolder.getdate(_scf, e.Item)
        BarMostRecent.Caption = e.Item.Caption
        setdatasource(dt)
    End Sub

    Private Sub BarThisWeek_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarThisWeek.ItemClick
        Dim dt = MRHolder.getdate(_scf, e.Item)
        BarMostRecent.Caption = e.Item.Caption
        setdatasource(dt)
    End Sub

    Private Sub BarSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSaveLayout.ItemClick
        GridLayoutSaver.SaveLayout(GridView1, Me, "")
    End Sub
End Class
