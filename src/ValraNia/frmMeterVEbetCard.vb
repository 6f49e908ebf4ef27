' A live monitoring form that, every two seconds unless paused, reloads meter rows, card-data rows
' and member sessions for a start date-time and minute window chosen in the toolbar, and shows
' them in three grids. A second timer moves that start forward by its own interval on each tick
' while the pause button reads "Pause", so the window follows the clock. The start is never
' accepted earlier than the site's last value-reset time. An EGM table is loaded on startup and
' refreshed with each member-session reload, and meter and session rows are linked to their parent
' EGM through it. Grid layouts are restored from three XML files on load and saved to them on
' demand.
Imports System.IO
Imports DAL.OBJ
Imports DAL.Serv
Imports LorbeZo.DebugViews
Imports DAL

Public Class frmMeterVEbetCard

    ''' <summary>
    ''' Looked up by each row's EGM_ID to set EGM_Parent; reloaded on every member-session refresh,
    ''' so the next meter refresh uses the newer table.
    ''' </summary>
    Private _htegm As Hashtable
    ''' <summary>
    ''' Keyed by electronic ID; when two EGMs share one, the first one found is kept.
    ''' </summary>
    Private _dict As New Dictionary(Of String, EGM)
    Private _lastaaa As AAMeterdata


    Protected _ct As CRD.GridUtilities.GridViewcontext(Of MeterIxlero.AMCPresentation)
    ''' <summary>
    ''' Earliest start the toolbar may hold; set on load and enforced by the EditValueChanged
    ''' handler below.
    ''' </summary>
    Private _mindate As Date
    Private Sub frmMetervGGData_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Each saved layout is optional; a missing file leaves the designer layout.
        If System.IO.File.Exists(gridfilea) Then
            GridView1.RestoreLayoutFromXml(gridfilea)
        End If

        If System.IO.File.Exists(gridfileB) Then
            GridView2.RestoreLayoutFromXml(gridfileB)
        End If

        If System.IO.File.Exists(gridfileC) Then
            gvMemberSessions.RestoreLayoutFromXml(gridfileC)
        End If


        _htegm = EGMSv.Inst.ZGetInner()

        For Each cc As EGM In _htegm.Values
            If Not _dict.ContainsKey(cc.egmElectronicId) Then
                _dict.Add(cc.egmElectronicId, cc)
            End If
        Next

        Timer1.Interval = 2000
        Timer1.Enabled = True

        ControlBox = False

        Timer2.Interval = 5000
        Timer2.Enabled = True


        ' Runs before _mindate is read, so the clamp handler compares against the default Date
        ' value and leaves the current time in place.
        Setdate(Now)

        barMinutes.EditValue = 60

        Dim scfg As SiteConfigSetting
        scfg = SiteConfigSettingSv.Inst.ZGetSiteConfig()
        _mindate = scfg.LastTimeForValueReset(Now)
        ' Only the date part limits the picker; an earlier time on that same day is caught by the
        ' clamp handler.
        rieStart.MinDate = _mindate.Date

        _ct = New CRD.GridUtilities.GridViewcontext(Of MeterIxlero.AMCPresentation)(GridView1)

        _ct.AddButtons(True, barViewsessions, False)
        _ct.AddButtons(False, barSaveLayout, False)
        _ct.AddButtons(False, barpauseme, False)

        ' Hidden from the start, so the enabling in the focus handler only matters if visibility
        ' is changed elsewhere.
        BarCreateTestggdata.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

    End Sub


    ''' <summary>
    ''' Both queries take the same start from Getdate and the same minute count from barMinutes, so
    ''' the two grids cover one window.
    ''' </summary>
    Public Sub SetDatasource()
        Dim cc As Dictionary(Of Object, MeterIxlero.AMCPresentationEX)



        cc = AACurrentMeterData.DB.GetAllgreaterthan(Of MeterIxlero.AMCPresentationEX)(Getdate(), CInt(barMinutes.EditValue))
        For Each amc As MeterIxlero.AMCPresentationEX In cc.Values
            If _htegm.ContainsKey(amc.EGM_ID) Then
                amc.EGM_Parent = _htegm(amc.EGM_ID)
            End If
        Next

        AAMeterdataBindingSource.DataSource = cc.Values.ToList

        Dim gg As Dictionary(Of Object, EbetCardData)

        gg = EbetCardData.DB.GetAllGreater(Of EbetCardData)(Getdate(), CInt(barMinutes.EditValue))

        EbetCardDataBindingSource.DataSource = gg.Values.ToList

    End Sub


    ''' <summary>
    ''' Timer1 checks this flag, but Timer2 checks the button caption, so setpaused and
    ''' setpausedstate keep the caption matched to it.
    ''' </summary>
    Private Property Ispaused As Boolean

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If Ispaused = False Then
            SetDatasource()
            UpdatMemberdatdataSource(Getdate())
        End If
    End Sub

    Private Sub setpaused()
        Ispaused = Not (Ispaused)
        If Ispaused Then
            Me.barpauseme.Caption = "Resume"
        Else
            Me.barpauseme.Caption = "Pause"
        End If
    End Sub

    Private Sub setpausedstate()
        If Ispaused Then
            Me.barpauseme.Caption = "Resume"
        Else
            Me.barpauseme.Caption = "Pause"
        End If

    End Sub
    Private Sub barpauseme_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barpauseme.ItemClick

        setpaused()


    End Sub

    Private Sub barexitme_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barexitme.ItemClick
        Me.Close()

    End Sub


    Private Sub showsessions()
        Dim onMeterdata As AACurrentMeterData

        ' Nothing opens when no row is focused or the row is not an AACurrentMeterData.
        onMeterdata = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), AACurrentMeterData)
        If onMeterdata IsNot Nothing Then
            Dim frm As New frmSessionData(onMeterdata)

            frm.ShowDialog()
            frm.Dispose()
            ' Brings the caption back in line with the flag after the modal dialog closes.
            setpausedstate()

        End If

    End Sub
    Private Sub AAMeterdataGridControl_DoubleClick(sender As Object, e As EventArgs) Handles AAMeterdataGridControl.DoubleClick
        showsessions()
    End Sub

    Private Sub BarStartDate_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStartDate.ItemClick

    End Sub


    ''' <summary>
    ''' Date part from one editor plus time of day from the other; a date editor holding some day at
    ''' 00:00 and a time editor at 14:30 give 14:30 on that day.
    ''' </summary>
    Private Function Getdate() As Date
        Dim dt As Date

        dt = CDate(BarStartDate.EditValue)
        dt = dt.Date
        dt = dt + CDate(barstartTime.EditValue).TimeOfDay

        Return dt


    End Function

    ''' <summary>
    ''' Both editors get the full value because Getdate reads only the part of each that it needs.
    ''' </summary>
    Private Sub Setdate(dt As Date)
        BarStartDate.EditValue = dt
        barstartTime.EditValue = dt


    End Sub
    ''' <summary>
    ''' With the 5000 ms interval, a start of 10:00:00 becomes 10:00:05 after one tick and 10:00:10
    ''' after two.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If barpauseme.Caption = "Pause" Then
            Dim dt As Date
            dt = Getdate()
            dt = dt.AddMilliseconds(Timer2.Interval)
            Setdate(dt)
        End If

    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        GridView1.SaveLayoutToXml(gridfilea)
        GridView2.SaveLayoutToXml(gridfileB)
        gvMemberSessions.SaveLayoutToXml(gridfileC)

    End Sub
    Const gridfilea As String = "ecardVmetera.xml"
    Const gridfileB As String = "ecardVmeterb.xml"
    Const gridfileC As String = "ecardVmeterc.xml"

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim meterData As AACurrentMeterData

        meterData = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), AACurrentMeterData)
        If meterData IsNot Nothing Then
            ' Only rows with a non-zero non-electronic debit allow creating test data.
            If meterData.Debit_Non_Electronic <> 0 Then
                BarCreateTestggdata.Enabled = True
            Else
                BarCreateTestggdata.Enabled = False
            End If

        Else
            BarCreateTestggdata.Enabled = False
        End If


    End Sub

    Private Sub BarCreateTestggdata_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCreateTestggdata.ItemClick
        Dim meterData As AACurrentMeterData
        Dim msg As String

        meterData = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), AACurrentMeterData)
        If meterData IsNot Nothing Then
            msg = ""
            meterData.CreateTestgg(_htegm, msg)
            ' A non-empty msg after the call is shown to the user.
            If msg <> "" Then
                MsgBox(msg)
            End If

        End If
    End Sub

    Private Sub barstartTime_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barstartTime.ItemClick

    End Sub

    Private Sub barstartTime_EditValueChanged(sender As Object, e As EventArgs) Handles barstartTime.EditValueChanged, BarStartDate.EditValueChanged
        ' Runs on a change in either editor; a start set to one hour before the last reset is
        ' moved to the reset time.
        If Getdate() < _mindate Then
            Setdate(_mindate)
        End If
    End Sub

    Private Sub barViewsessions_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewsessions.ItemClick
        showsessions()
    End Sub

    Private Sub BarFilterElect_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarFilterElect.ItemClick
        ' The caption doubles as the toggle state: one click applies the electronic-only filter,
        ' the next clears it.
        If BarFilterElect.Caption = "Filter By Electronic" Then
            ' Keeps rows where either the electronic credit or the electronic debit is non-zero.
            GridView1.ActiveFilterString = AACurrentMeterData.Prop.Credit_Electronic.ToString + " <> 0 or " + AACurrentMeterData.Prop.Debit_Electronic.ToString + " <> 0"
            BarFilterElect.Caption = "Show all Transactions"
        Else
            GridView1.ActiveFilterString = ""
            BarFilterElect.Caption = "Filter By Electronic"
        End If
    End Sub

    Private Sub UpdatMemberdatdataSource(ByVal dt As Date)
        Dim cc As List(Of PresMemberSession)
        Dim tempmemsessions As Dictionary(Of String, PresMemberSession) = Nothing
        Dim tt As TempTableData
        Dim msp As PresMemberSession

        tt = TempTableDataSv.Inst.GetTT

        ' Demo mode shows initials in the member column instead of the member name.
        If New NMPApp.AmRegistry().DemoMode Then
            colMemberName.FieldName = "Initials"
        Else
            colMemberName.FieldName = TempMemSessDirect.Prop.MemberName
        End If

        ' For a date before the day of the last temp-table delete, a one-day window is used that
        ' starts on that date at the delete's time of day; a delete at 06:00 gives 06:00 on the
        ' chosen date to 06:00 the next day.
        If dt.Date < tt.TimeLastDelete.Date Then
            Dim dt1 As Date
            dt1 = dt.Date + tt.TimeLastDelete.TimeOfDay

            cc = TempMemSessDirectSv.Inst.ZGetAllForView(Of PresMemberSession)(dt1, dt1.AddDays(1))
        Else
            cc = TempMemSessDirectSv.Inst.ZGetAllForView(Of PresMemberSession)()
        End If


        _htegm = EGMSv.Inst.ZGetInner()
        tempmemsessions = New Dictionary(Of String, PresMemberSession)

        ' The first session seen for each MemberId becomes its accumulator, and AddPress is called
        ' for every session, that first one included.
        For Each dd As PresMemberSession In cc

            If tempmemsessions.ContainsKey(dd.MemberId) Then
                msp = tempmemsessions(dd.MemberId)
            Else
                tempmemsessions.Add(dd.MemberId, dd)
                msp = dd
            End If
            msp.AddPress(dd)

            If _htegm.ContainsKey(dd.EGM_ID) Then
                dd.EGM_Parent = _htegm(dd.EGM_ID)
            End If
        Next
        ' The grid is bound to the full session list; the dictionary is used only to find each
        ' member's accumulator.
        PresMemberSessionBindingSource.DataSource = cc
        gvMemberSessions.ExpandAllGroups()

    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub

    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick

        Dim memberSession As PresMemberSession
        Dim frm As frmSessionforMembersData
        With gvMemberSessions

            ' Nothing opens when the focused row is not a PresMemberSession.
            memberSession = TryCast(.GetRow(.FocusedRowHandle), PresMemberSession)
            If memberSession IsNot Nothing Then
                frm = New frmSessionforMembersData(memberSession)
                frm.ShowDialog()
                frm.Dispose()

            End If
        End With

    End Sub


End Class
