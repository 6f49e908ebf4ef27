' Polls and shows two grids: recent meter readings, and global-gaming ticket records. Both are
' drawn from a window set by a start date/time and a minute count. Load restores saved grid
' layouts, builds two EGM lookups and starts two timers. Timer1 reloads both grids every 2 s
' unless paused. Timer2 moves the start time forward 5 s at a time while the pause button reads
' "Pause". The start time is never allowed before the site's last value-reset time. Filtering on a
' ticket row narrows the meter grid to that ticket's machines and widens the minute count.
Imports CRD.GridUtilities
Imports DevExpress.XtraGrid.Views.Grid
Public Class frmMetervGGData
    ''' <summary>
    ''' EGMs as returned by ZGetInner, looked up by EGM_ID to fill EGM_Parent and passed whole to
    ''' CreateTestgg.
    ''' </summary>
    Private _htegm As Hashtable
    ''' <summary>
    ''' The same EGMs keyed by egmElectronicId, used to match ticket machine ids; on duplicate ids
    ''' the first EGM read is kept.
    ''' </summary>
    Private _dict As New Dictionary(Of String, DAL.OBJ.EGM)
    Private _lastaaa As DAL.OBJ.AAMeterdata
    Protected _ct As GridViewcontext(Of MeterIxlero.AMCPresentation)
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Lower bound for the combined start date/time, set once at load and enforced on every edit of
    ''' either bar field.
    ''' </summary>
    Private _mindate As Date
    Private Sub frmMetervGGData_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Relative paths resolve against the working directory; a missing file leaves the designer
        ' layout in place. These are the files barSaveLayout writes.
        If IO.File.Exists("gmetergvvdatlayout1.xml") = True Then
            Me.gvMeterData.RestoreLayoutFromXml("gmetergvvdatlayout1.xml")
        End If
        If IO.File.Exists("gmetergvvdatlayout2.xml") = True Then
            Me.GridView2.RestoreLayoutFromXml("gmetergvvdatlayout2.xml")
        End If

        _htegm = DAL.Serv.EGMSv.Inst.ZGetInner()
        For Each eg As DAL.OBJ.EGM In _htegm.Values
            If _dict.ContainsKey(eg.egmElectronicId) = False Then
                _dict.Add(eg.egmElectronicId, eg)
            End If

        Next
        ' Timer1 drives the 2 s data reload; Timer2 below drives the 5 s start-time advance.
        Timer1.Interval = 2000
        Timer1.Enabled = True
        Me.ControlBox = False
        Timer2.Interval = 5000
        Timer2.Enabled = True

        ' Default window is the last 60 minutes. It is then clamped: with a reset at 08:00 and now
        ' 08:30, the start 07:30 becomes 08:00.
        Setdate(Now.AddMinutes(-60))
        Me.barMinutes.EditValue = 60
        Dim st As DAL.OBJ.SiteConfigSetting = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
        _mindate = st.LastTimeForValueReset(Now)
        If Getdate() < _mindate Then
            Setdate(_mindate)
        End If
        ' The picker only limits the day; an earlier time on the reset day is caught by the
        ' EditValueChanged clamp.
        Me.rieStart.MinDate = _mindate.Date

        _ct = New GridViewcontext(Of MeterIxlero.AMCPresentation)(gvMeterData)
        _ct.AddButtons(True, barViewsessions, False)
        _ct.AddButtons(False, barSaveLayout, False)
        _ct.AddButtons(False, barpauseme, False)

        BarCreateTestggdata.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    End Sub

    ''' <summary>
    ''' Reloads both grids for the window from Getdate spanning barMinutes, attaches EGM objects to
    ''' each row, and rebinds each grid to a fresh list.
    ''' </summary>
    Public Sub SetDatasource()
        Dim hd As Dictionary(Of Object, MeterIxlero.AMCPresentation) = DAL.OBJ.AACurrentMeterData.DB.Gettoplastminutes(Of MeterIxlero.AMCPresentation)(Getdate, CInt(Me.barMinutes.EditValue))
        For Each p As MeterIxlero.AMCPresentation In hd.Values
            If _htegm.ContainsKey(p.EGM_ID) Then
                p.EGM_Parent = _htegm(p.EGM_ID)
            End If
        Next
        Me.AAMeterdataBindingSource.DataSource = hd.Values.ToList
        Dim h As Dictionary(Of Object, MeterIxlero.GGPresentation) = DAL.OBJ.TempGlobalGaming.DB.GetFrom(Of MeterIxlero.GGPresentation)(Getdate, CInt(Me.barMinutes.EditValue))

        For Each p As MeterIxlero.GGPresentation In h.Values
            ' Ticket-in and ticket-out machines are matched separately, so either may stay unset
            ' when its id is not in _dict.
            If _dict.ContainsKey(p.TicketInGMID) Then
                p.EGMIN = _dict(p.TicketInGMID)
            End If
            If _dict.ContainsKey(p.TicketOutGMID) Then
                p.egmOut = _dict(p.TicketOutGMID)
            End If
        Next

        Me.TempGlobalGamingBindingSource.DataSource = h.Values.ToList
    End Sub

    Private Property Ispaused As Boolean
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Ispaused = False Then
            SetDatasource()
        End If
    End Sub

    ''' <summary>
    ''' Flips the pause flag and its caption together; Timer2 reads the caption, so the two must
    ''' stay in step.
    ''' </summary>
    Private Sub setpaused()

        Ispaused = Not Ispaused

        If Ispaused Then

            barpauseme.Caption = "Resume"
        Else
            barpauseme.Caption = "Pause"
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the caption for the current flag without changing it.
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

    Private Sub AAMeterdataGridControl_DoubleClick(sender As Object, e As EventArgs) Handles AAMeterdataGridControl.DoubleClick
        showsessions()
    End Sub

    Private Sub BarStartDate_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStartDate.ItemClick

    End Sub
    ''' <summary>
    ''' Takes the day from BarStartDate and the time of day from barstartTime. For example, any day
    ''' with a time of 14:05 gives that day at 14:05.
    ''' </summary>
    Private Function Getdate() As Date
        Dim val As Date = CDate(Me.BarStartDate.EditValue)
        val = val.Date
        val += CDate(Me.barstartTime.EditValue).TimeOfDay
        Return val
    End Function

    ''' <summary>
    ''' Both edits get the same value. Between the two assignments, an EditValueChanged handler sees
    ''' the new day with the old time.
    ''' </summary>
    Private Sub Setdate(dt As Date)
        Me.BarStartDate.EditValue = dt
        Me.barstartTime.EditValue = dt
    End Sub

    ''' <summary>
    ''' Keeps the window's start moving with the clock by adding the timer interval, 5000 ms, on
    ''' each unpaused tick.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If Me.barpauseme.Caption = "Pause" Then

            Dim val As Date = Getdate()
            val = val.AddMilliseconds(Me.Timer2.Interval)

            Setdate(val)

        End If
    End Sub

    ''' <summary>
    ''' Writes to the same file names that Load restores from.
    ''' </summary>
    Private Sub BarButtonItem6_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        gvMeterData.SaveLayoutToXml("gmetergvvdatlayout1.xml")
        GridView2.SaveLayoutToXml("gmetergvvdatlayout2.xml")

    End Sub

    ''' <summary>
    ''' Enables the test button only when the focused row is meter data with a nonzero
    ''' Debit_Non_Electronic.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMeterData.FocusedRowChanged
        Dim meterData As DAL.OBJ.AACurrentMeterData = TryCast(Me.gvMeterData.GetRow(Me.gvMeterData.FocusedRowHandle), DAL.OBJ.AACurrentMeterData)

        If Not meterData Is Nothing Then
            If meterData.Debit_Non_Electronic <> 0 Then
                Me.BarCreateTestggdata.Enabled = True


            Else
                Me.BarCreateTestggdata.Enabled = False
            End If
        Else
            Me.BarCreateTestggdata.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' CreateTestgg reports problems through msg; an empty msg shows nothing.
    ''' </summary>
    Private Sub BarCreateTestggdata_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCreateTestggdata.ItemClick
        Dim meterData As DAL.OBJ.AACurrentMeterData = TryCast(Me.gvMeterData.GetRow(Me.gvMeterData.FocusedRowHandle), DAL.OBJ.AACurrentMeterData)
        If Not meterData Is Nothing Then
            Dim msg As String = ""
            meterData.CreateTestgg(Me._htegm, msg)
            If msg <> "" Then
                MsgBox(msg)
            End If
        End If

    End Sub

    Private Sub barstartTime_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barstartTime.ItemClick


    End Sub

    ''' <summary>
    ''' Handles both bar edits, so changing either the day or the time is clamped to _mindate.
    ''' </summary>
    Private Sub barstartTime_EditValueChanged(sender As Object, e As EventArgs) Handles barstartTime.EditValueChanged, BarStartDate.EditValueChanged
        If Getdate() < _mindate Then
            Setdate(_mindate)
        End If
    End Sub

    Private Sub barViewsessions_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewsessions.ItemClick
        showsessions()
    End Sub

    Private Sub BarButtonItem6_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewpermanentsession.ItemClick
        Dim currentmeter As DAL.OBJ.AACurrentMeterData = TryCast(Me.gvMeterData.GetRow(Me.gvMeterData.FocusedRowHandle), DAL.OBJ.AACurrentMeterData)
        If Not currentmeter Is Nothing Then
            Dim wgs As New frmWGDataLongSession(currentmeter.LongSession_ID)
            wgs.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Opens the session dialog modally for the focused meter row, then re-syncs the pause caption
    ''' once it closes.
    ''' </summary>
    Private Sub showsessions()
        Dim currentmeter As DAL.OBJ.AACurrentMeterData = TryCast(Me.gvMeterData.GetRow(Me.gvMeterData.FocusedRowHandle), DAL.OBJ.AACurrentMeterData)
        If Not currentmeter Is Nothing Then
            Dim wgs As New frmSessionData(currentmeter)
            wgs.ShowDialog()
            setpausedstate()
        End If
    End Sub

    ''' <summary>
    ''' Builds a DevExpress filter on the meter grid for the focused ticket row. Each side whose
    ''' MeterData id is above zero counts as matched and is left out, unless both sides are matched.
    ''' With machines A in and B out and only the in side matched, the result is "([MachineId] =
    ''' 'B')".
    ''' </summary>
    Private Sub barfilterMeter_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barfilterMeter.ItemClick
        Dim currentGG As MeterIxlero.GGPresentation = TryCast(Me.GridView2.GetRow(Me.GridView2.FocusedRowHandle), MeterIxlero.GGPresentation)

        If Not currentGG Is Nothing Then

            Dim s As String = ""

            Dim DoneIn As Boolean = False
            Dim DoneOut As Boolean = False

            If currentGG.MeterData_IDIn.HasValue Then


                If currentGG.MeterData_IDIn.Value > 0 Then
                    DoneIn = True
                End If
            End If


            If currentGG.MeterData_IDOut.HasValue Then


                If currentGG.MeterData_IDOut.Value > 0 Then
                    DoneOut = True
                End If
            End If

            ' When both sides are matched, both machines are shown again.
            If DoneIn And DoneOut Then
                DoneIn = False
                DoneOut = False
            End If

            ' When no side is matched, both machines are joined with OR; when exactly one side is
            ' matched, a single machine is left in the parentheses.
            s &= "("
            If DoneIn = False Then
                s &= "[MachineId] = '" & currentGG.TicketinMachineNo & "'"
            End If

            If DoneIn = False And DoneOut = False Then
                s &= " OR "
            End If

            If DoneOut = False Then
                s &= "[MachineId] = '" & currentGG.TicketOutMachineNo & "'"

            End If
            s &= ")"

            ' This covers 20 minutes before ticket-in to 20 minutes after ticket-out. A ticket
            ' time without a value adds no bound on that side.
            If currentGG.TicketInDateTime.HasValue Then
                ' #...# is the date literal form of the criteria syntax; the format keeps it
                ' independent of the local culture.
                s &= " AND [UpdateTime] >= #" & currentGG.TicketInDateTime.Value.AddMinutes(-20).ToString("yyyy-MM-dd HH:mm:ss") & "#"
            End If
            If currentGG.TicketOutDateTime.HasValue Then
                s &= " AND [UpdateTime] <= #" & currentGG.TicketOutDateTime.Value.AddMinutes(20).ToString("yyyy-MM-dd HH:mm:ss") & "#"
            End If
            Me.gvMeterData.ActiveFilterString = s

            ' Stretches barMinutes to reach 20 minutes before ticket-in, plus 10. With a start of
            ' 10:00 and ticket-in at 09:30, the bound is 09:10, so the minutes are 50 + 10 = 60.
            If currentGG.TicketInDateTime.HasValue Then
                Dim d As Date = Me.Getdate
                Dim indate As Date = currentGG.TicketInDateTime.Value.AddMinutes(-20)
                Dim itm As Integer = CInt((d - indate).TotalMinutes + 10)
                Me.barMinutes.EditValue = itm
            End If
            ' Reloads at once so the new filter and minute count apply without waiting for Timer1.
            SetDatasource()

        End If
    End Sub
End Class
