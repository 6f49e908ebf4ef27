' Shows live meter readings and member session data in three grids that refresh every two seconds
' from a moving start time. The start time is built from separate date and time editors, so the
' grids show a window starting at that time, sized by the minutes editor. A second timer moves
' that start time forward while the view is not paused. The start time is never allowed to fall
' before the site's last value-reset time. The grid layouts are saved to and restored from XML
' files in the working directory.
Imports System.IO
Imports System.ServiceProcess

Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports NMPDAL
Imports CRD
Imports DAL.OBJ
Imports DAL.Serv
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Collections.Generic
Imports NMPApp
Imports LorbeZo
Imports ValraNia.MeterIxlero


Public Class frmMeterVCards

    ''' <summary>
    ''' Table of EGM objects from EGMSv, used to attach an EGM_Parent to rows by EGM_ID. It is
    ''' loaded at form load and reloaded on every member-session refresh.
    ''' </summary>
    Dim _htegm As Hashtable

    Public Sub New()
        InitializeComponent()
    End Sub

    Dim _dict As New Dictionary(Of String, DAL.OBJ.EGM)
    Private _lastaaa As DAL.OBJ.AAMeterdata


    Protected _ct As CRD.GridUtilities.GridViewcontext(Of ValraNia.MeterIxlero.AMCPresentation)
    Private Const GRID_ONE_LAYOUT As String = "mcardVmetera.xml"
    Private Const GRID_TWO_LAYOUT As String = "mcardVmeterb.xml"
    Private Const GRID_THREE_LAYOUT As String = "mcardVmeterc.xml"

    ''' <summary>
    ''' A layout file is restored only when it exists, so the first run uses the designer's default
    ''' columns.
    ''' </summary>
    Private Sub frmMetervGGData_Load(sender As Object, e As EventArgs) Handles Me.Load


        If File.Exists(GRID_ONE_LAYOUT) Then
            GridView1.RestoreLayoutFromXml(GRID_ONE_LAYOUT)

        End If
        If File.Exists(GRID_TWO_LAYOUT) Then
            GridView2.RestoreLayoutFromXml(GRID_TWO_LAYOUT)

        End If
        If File.Exists(GRID_THREE_LAYOUT) Then
            gvMemberSessions.RestoreLayoutFromXml(GRID_THREE_LAYOUT)

        End If
        _htegm = EGMSv.Inst.ZGetInner()
        For Each egm As DAL.OBJ.EGM In _htegm.Values
            ' Keys on the electronic id and keeps the first EGM seen for each id, so duplicate ids
            ' do not throw.
            If Not _dict.ContainsKey(egm.egmElectronicId) Then _dict.Add(egm.egmElectronicId, egm)

        Next
        Timer1.Interval = 2000
        Timer1.Enabled = True
        Me.ControlBox = False
        Timer2.Interval = 5000
        Timer2.Enabled = True
        ' _mindate still holds DateTime.MinValue at this point, so the clamp in the change handler
        ' cannot move this first start time.
        Setdate(Now)
        barMinutes.EditValue = 60
        Dim sti As SiteConfigSetting = SiteConfigSettingSv.Inst.ZGetSiteConfig()
        ' Values earlier than the last reset are rejected from here on, both by the date editor's
        ' MinDate and by the change handler.
        _mindate = sti.LastTimeForValueReset(Now)
        rieStart.MinDate = _mindate.Date
        _ct = New GridUtilities.GridViewcontext(Of AMCPresentation)(GridView1)
        _ct.AddButtons(True, barViewsessions, False)
        _ct.AddButtons(False, barSaveLayout, False)
        _ct.AddButtons(False, barpauseme, False)

        BarCreateTestggdata.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

    End Sub


    Dim _mindate As DateTime
    ''' <summary>
    ''' Fetches current meter rows and member rows from the start time for barMinutes minutes, then
    ''' links each row to its EGM, and to its member where one exists.
    ''' </summary>
    Public Sub SetDatasource()
        Dim Dict As Dictionary(Of Object, AMCPresentationEX) = DAL.OBJ.AACurrentMeterData.DB.GetAllgreaterthan(Of AMCPresentationEX)(Getdate(), CInt(barMinutes.EditValue))
        For Each aa As AMCPresentationEX In Dict.Values
            If _htegm.ContainsKey(aa.EGM_ID) Then
                aa.EGM_Parent = _htegm(aa.EGM_ID)
            End If
        Next
        ' A new list is bound on each call, so the grid is rebound from fresh values on every
        ' tick.
        AAMeterdataBindingSource.DataSource = Dict.Values.ToList()

        Dim htMembers = TempMemberSv.Inst.GetAllHashTable()
        Dim ld As List(Of MDPres) = TempMemDataDirectSv.Inst.GetAllGreater(Of MDPres)(Getdate(), CInt(barMinutes.EditValue))
        For Each mm As MDPres In ld

            If _htegm.ContainsKey(mm.EGM_ID) Then
                mm.EGM_Parent = _htegm(mm.EGM_ID)
            End If

            If (htMembers.ContainsKey(mm.TempMember_ID)) Then mm.TempMember_Parent = htMembers(mm.TempMember_ID)
        Next

        TempMemDataDirectBindingSource.DataSource = ld
    End Sub

    Private _Ispaused As Boolean
    Private Property Ispaused As Boolean
        Get
            Return _Ispaused
        End Get
        Set(value As Boolean)
            _Ispaused = value
        End Set
    End Property


    Private Class MDPres
        Inherits DAL.OBJ.TempMemDataDirect
        ''' <summary>
        ''' Reports the base TempMemDataDirect type as the lookup type instead of MDPres.
        ''' </summary>
        Public Overrides ReadOnly Property GetTypeLookup As System.Type
            Get
                Return GetType(DAL.OBJ.TempMemDataDirect)

            End Get
        End Property
    End Class



    ''' <summary>
    ''' The meter grids are refreshed first, then the member sessions, and both use the same start
    ''' time.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Not Ispaused Then
            SetDatasource()
            UpdatMemberdatdataSource(Getdate())
        End If

    End Sub

    Private Sub setpaused()
        Ispaused = Not Ispaused
        If Ispaused Then
            barpauseme.Caption = "Resume"
        Else
            barpauseme.Caption = "Pause"
        End If
    End Sub
    ''' <summary>
    ''' Reapplies the caption from the flag without toggling it. Timer2 reads this caption, so it
    ''' must stay in step with Ispaused.
    ''' </summary>
    Private Sub setpausedstate()
        If Ispaused Then
            barpauseme.Caption = "Resume"
        Else
            barpauseme.Caption = "Pause"
        End If
    End Sub

    Private Sub barpauseme_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barpauseme.ItemClick
        setpaused()
    End Sub

    Private Sub barexitme_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barexitme.ItemClick
        Me.Close()
    End Sub
    Private Sub showsessions()
        Dim aa As DAL.OBJ.AACurrentMeterData = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), DAL.OBJ.AACurrentMeterData)
        If Not aa Is Nothing Then

            Dim frm As New frmSessionData(aa)
            frm.ShowDialog()
            setpausedstate()
        End If
    End Sub

    Private Sub AAMeterdataGridControl_DoubleClick(sender As Object, e As EventArgs) Handles AAMeterdataGridControl.DoubleClick
        showsessions()

    End Sub

    Private Sub BarStartDate_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStartDate.ItemClick

    End Sub

    ''' <summary>
    ''' Takes the day from BarStartDate and the time of day from barstartTime. For example, a date
    ''' editor on day D and a time editor at 14:30 give D 14:30.
    ''' </summary>
    Private Function Getdate() As DateTime
        Dim st As DateTime = CDate(BarStartDate.EditValue)
        st = st.Date
        st = st + CDate(barstartTime.EditValue).TimeOfDay
        Return st
    End Function

    ''' <summary>
    ''' The same DateTime is written to both editors, because Getdate reads only the date from one
    ''' and only the time from the other.
    ''' </summary>
    Private Sub Setdate(dt As DateTime)
        ' BarStartDate is written first, so the minimum check in barstartTime's change handler sees
        ' the new date.
        BarStartDate.EditValue = dt
        barstartTime.EditValue = dt
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Checks the caption rather than Ispaused: "Pause" means the view is running.
        If barpauseme.Caption = "Pause" Then
            Dim st As DateTime = Getdate()
            ' Each tick adds the timer's own 5000 ms, so the window keeps pace with the clock. For
            ' example, 10:00:00 becomes 10:00:05.
            st = st.AddMilliseconds(Timer2.Interval)

            Setdate(st)

        End If
    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        GridView1.SaveLayoutToXml(GRID_ONE_LAYOUT)
        GridView2.SaveLayoutToXml(GRID_TWO_LAYOUT)
        gvMemberSessions.SaveLayoutToXml(GRID_THREE_LAYOUT)

    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim av As DAL.OBJ.AACurrentMeterData = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), DAL.OBJ.AACurrentMeterData)
        If Not av Is Nothing Then
            ' Allows test data only for rows with a non-electronic debit. The button itself is
            ' hidden at load.
            If av.Debit_Non_Electronic <> 0 Then
                BarCreateTestggdata.Enabled = True
            Else
                BarCreateTestggdata.Enabled = False
            End If
        Else
            BarCreateTestggdata.Enabled = False
        End If
    End Sub

    Private Sub BarCreateTestggdata_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCreateTestggdata.ItemClick
        Dim av As DAL.OBJ.AACurrentMeterData = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), DAL.OBJ.AACurrentMeterData)
        If Not av Is Nothing Then
            Dim strreply As String = ""
            ' CreateTestgg reports its outcome through strreply, and an empty reply shows no
            ' message.
            av.CreateTestgg(_htegm, strreply)
            If strreply <> "" Then
                MsgBox(strreply)
            End If
        End If
    End Sub
    Private Sub barstartTime_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barstartTime.ItemClick

    End Sub
    ''' <summary>
    ''' The date and the time each raise this change event on their own.
    ''' </summary>
    Private Sub barstartTime_EditValueChanged(sender As Object, e As EventArgs) Handles barstartTime.EditValueChanged, BarStartDate.EditValueChanged
        ' A change to the time or to the date alone triggers this clamp.
        If Getdate() < _mindate Then Setdate(_mindate)
    End Sub

    Private Sub barViewsessions_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewsessions.ItemClick
        showsessions()
    End Sub


    Private Sub BarFilterElect_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarFilterElect.ItemClick
        ' The button caption holds the toggle state. The filter keeps rows whose electronic credit
        ' or electronic debit is non-zero.
        If BarFilterElect.Caption = "Filter By Electronic" Then
            GridView1.ActiveFilterString = AACurrentMeterData.Prop.Credit_Electronic.ToString & " <> 0 or " & AACurrentMeterData.Prop.Debit_Electronic.ToString & " <> 0"
            BarFilterElect.Caption = "Show all Transactions"
        Else
            GridView1.ActiveFilterString = ""
            BarFilterElect.Caption = "Filter By Electronic"
        End If
    End Sub

    ''' <summary>
    ''' Loads member sessions for the view. The session range depends on whether the chosen day is
    ''' before the day of the last table delete.
    ''' </summary>
    Private Sub UpdatMemberdatdataSource(dt As DateTime)
        Dim ttdate = TempTableDataSv.Inst.GetTT()

        ' In demo mode the member column shows initials instead of member names.
        If (New NMPApp.AmRegistry()).DemoMode Then
            colMemberName.FieldName = "Initials"
        Else
            colMemberName.FieldName = TempMemSessDirect.Prop.MemberName
        End If
        Dim dayonly As DateTime = dt.Date
        Dim vec As List(Of LorbeZo.DebugViews.PresMemberSession)
        ' For an earlier day, one 24-hour span is fetched, starting on that day at the delete's
        ' time of day. For example, with a delete at 06:00 on day D and dt on day D-2, the span
        ' runs from D-2 06:00 to D-1 06:00. Otherwise all sessions are fetched.
        If (dayonly < ttdate.TimeLastDelete.Date) Then
            Dim curtimelong As DateTime = dt.Date + ttdate.TimeLastDelete.TimeOfDay
            vec = TempMemSessDirectSv.Inst.ZGetAllForView(Of LorbeZo.DebugViews.PresMemberSession)(curtimelong, curtimelong.AddDays(1))
        Else
            vec = TempMemSessDirectSv.Inst.ZGetAllForView(Of LorbeZo.DebugViews.PresMemberSession)()

        End If
        _htegm = EGMSv.Inst.ZGetInner()

        Dim ht As New Dictionary(Of String, LorbeZo.DebugViews.PresMemberSession)
        ' The first session seen for each MemberId collects every later session of that member
        ' through AddPress, including itself. Only vec is bound, not the dictionary.
        For Each mem As LorbeZo.DebugViews.PresMemberSession In vec
            Dim mem1 As LorbeZo.DebugViews.PresMemberSession
            If (ht.ContainsKey(mem.MemberId)) Then
                mem1 = ht(mem.MemberId)

            Else
                ht.Add(mem.MemberId, mem)
                mem1 = mem
            End If
            mem1.AddPress(mem)
            If (_htegm.ContainsKey(mem.EGM_ID)) Then
                mem.EGM_Parent = _htegm(mem.EGM_ID)
            End If


        Next
        PresMemberSessionBindingSource.DataSource = vec

        ' Groups are expanded after each rebind so the member rows stay visible.
        gvMemberSessions.ExpandAllGroups()

    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub

    ''' <summary>
    ''' Opens the member-session detail dialog for the focused row. Group rows and empty focus are
    ''' not PresMemberSession objects, so they do nothing.
    ''' </summary>
    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick


        Dim av As DevExpress.XtraGrid.Views.Grid.GridView = gvMemberSessions
        Dim membersession As LorbeZo.DebugViews.PresMemberSession = TryCast(av.GetRow(av.FocusedRowHandle), LorbeZo.DebugViews.PresMemberSession)
        If Not membersession Is Nothing Then
            Dim frm As New frmSessionforMembersData(membersession)
            frm.ShowDialog()
        End If


    End Sub


End Class
