' Shows meter rows for a given set of sessions, kept only for the chosen EGM ids, plus every row
' of the long sessions those rows belong to. The constructor stores the ids and sessions and fills
' the start and minute editors. Load restores a saved grid layout, then calls SetDatasource.
' SetDatasource binds the filtered rows, then passes their distinct long-session ids to
' Setsessionlistbs.
Imports DevExpress.XtraBars
Imports System.IO

Public Class frmAMCDebug

    Private _htegm As Hashtable
    Private _lastaaa As DAL.OBJ.AAMeterdata
    Private _lstegms As List(Of Integer)
    Private _sessionlist As List(Of Long)
    Public Sub New(egmids As List(Of Integer), datestart As Date, dateend As Date, sessionlist As List(Of Long))

        InitializeComponent()
        _lstegms = egmids
        ' Lookup keyed by EGM id that fills EGM_Parent; rows whose id is missing keep their parent
        ' unset.
        _htegm = DAL.Serv.EGMSv.Inst.ZGetInner
        Setdate(datestart)
        ' Partial minutes round up, e.g. 10:00:00 to 10:02:30 is 2.5 minutes, shown as 3.
        Dim minutes = Math.Ceiling((dateend - datestart).TotalMinutes)
        Me.barMinutes.EditValue = minutes

        Me._sessionlist = sessionlist
    End Sub

    Private Sub frmMetervGGData_Load(sender As Object, e As EventArgs) Handles Me.Load
        If File.Exists("testgmetergvvdatlayout.xml") Then
            Me.GridView1.RestoreLayoutFromXml("testgmetergvvdatlayout.xml")
        End If
        SetDatasource()
    End Sub

    Private Sub Setdate(dt As Date)
        barstartTime.EditValue = dt
        BarStartDate.EditValue = dt
        barstartTime.Refresh()
        BarStartDate.Refresh()
    End Sub
    Private Function Getdate() As Date
        ' Takes the day from the date editor and the time of day from the time editor, e.g. 5
        ' March plus 14:30 gives 5 March 14:30.
        Dim dt As Date = BarStartDate.EditValue
        dt = dt.Date
        dt += CDate(barstartTime.EditValue).TimeOfDay
        Return dt
    End Function

    Public Sub SetDatasource()
        Dim hassess = DAL.OBJ.AACurrentMeterData.DB.GetbySessions(Of MeterIxlero.AMCPresentation)(Me._sessionlist)
        Dim lstlongsessid As New List(Of Long)
        For Each aa As MeterIxlero.AMCPresentation In hassess.Values
            If _htegm.ContainsKey(aa.EGM_ID) Then aa.EGM_Parent = _htegm(aa.EGM_ID)
        Next
        Dim lstsess As New List(Of MeterIxlero.AMCPresentation)

        For Each aa As MeterIxlero.AMCPresentation In hassess.Values.ToList
            ' Only rows for the passed EGM ids are kept, and each long-session id is recorded
            ' once.
            If _lstegms.Contains(aa.EGM_ID) Then
                lstsess.Add(aa)
                If Not lstlongsessid.Contains(aa.LongSession_ID) Then
                    lstlongsessid.Add(aa.LongSession_ID)
                End If
            End If
        Next
        Me.AAMeterdataBindingSource.DataSource = lstsess

        Me.Setsessionlistbs(lstlongsessid)

    End Sub
    Private Sub Setsessionlistbs(lstlongsess As List(Of Long))
        ' With no long-session ids, an empty list is bound and no query is run.
        If lstlongsess.Count > 0 Then
            Dim hassess = DAL.OBJ.AACurrentMeterData.DB.GetbylongSessions(Of MeterIxlero.AMCPresentation)(lstlongsess)
            For Each aa As MeterIxlero.AMCPresentation In hassess.Values
                If _htegm.ContainsKey(aa.EGM_ID) Then aa.EGM_Parent = _htegm(aa.EGM_ID)
            Next
            Me.AMLongSessionBindingSource.DataSource = hassess.Values.ToList
        Else
            Me.AMLongSessionBindingSource.DataSource = New List(Of MeterIxlero.AMCPresentation)
        End If


    End Sub

    Private Sub barexpand_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barexpand.ItemClick
        Dim dt As Date = Getdate()
        ' Moving the start back one minute and adding one minute to the length keeps the window's
        ' end where it was.
        dt = dt.AddMinutes(-1)
        Setdate(dt)

        Dim min As Integer = Me.barMinutes.EditValue
        min += 1
        Me.barMinutes.EditValue = min

        SetDatasource()
    End Sub

    Private Sub barexitme_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barexitme.ItemClick
        Me.Close()
    End Sub
End Class
