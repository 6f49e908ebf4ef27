' A test form that runs a GGtestService against a simulated clock kept in two bar editors, one for
' the date and one for the time. On load it marks the TempGlobalGaming database as a test database
' and seeds the clock with the current time. It then creates the service, gives it this form as
' its IDateGetter, and passes this form to its logger. A 5-second timer and several buttons move
' the simulated clock forward or back. Start and Stop switch the service on and off, and log
' messages are appended to ListBox1.
Imports CR
Imports CyroRo

Public Class frmGlobalGamingTest
    Implements IDateGetter, CR.Logging.IFormLogger
    Private _serv As GGtestService

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CR.Logging.IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Public Property AllowLog As Boolean Implements CR.Logging.IFormLogger.AllowLog

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barStart_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barStart.ItemClick
        _serv.Start()
        BarStop.Enabled = True
        barStart.Enabled = False
    End Sub

    Private Sub frmGlobalGamingTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set before the service is created below.
        DAL.OBJ.TempGlobalGaming.DB.ISTEST = True
        Me.AllowLog = True
        SetDate(Now)
        ' Each tick adds this same interval to the simulated clock, so it moves 5 seconds per
        ' tick.
        Timer1.Interval = 5000
        Timer1.Enabled = True
        _serv = New GGtestService
        _serv.Dategetter = Me
        _serv.Logger.InitFormLogger(Me)
        ' Start and Stop are toggled together so that only one of them is enabled at a time.
        BarStop.Enabled = False
        barStart.Enabled = True
    End Sub

    Private Sub BarStop_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStop.ItemClick
        _serv.StopMe()
        BarStop.Enabled = False
        barStart.Enabled = True
    End Sub

    Private Sub BarAdVance5_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAdVance5.ItemClick
        Dim dt As Date = GetDateLocal.AddMinutes(5)
        SetDate(dt)
    End Sub
    Private Function GetDate1() As Date Implements IDateGetter.getdate
        Dim dt As Date = CType(BarDateValue.EditValue, Date)
        ' Takes the date from the date editor and the time of day from the time editor, so a day D
        ' with 14:30 gives D at 14:30.
        dt = dt.Date + CType(barTimeValue.EditValue, Date).TimeOfDay
        Return dt
    End Function
    Private Function GetDateLocal() As Date
        Dim dt As Date = CType(BarDateValue.EditValue, Date)
        dt = dt.Date + CType(barTimeValue.EditValue, Date).TimeOfDay
        Return dt
    End Function
    Sub SetDate(dt As Date)
        ' Both editors get the full value, so the next read recombines it unchanged, including
        ' across midnight.
        BarDateValue.EditValue = dt
        barTimeValue.EditValue = dt
    End Sub

    Private Sub BarAdVanceHour_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAdVanceHour.ItemClick
        Dim dt As Date = GetDateLocal.AddHours(1)
        SetDate(dt)
    End Sub

    Private Sub barRetardHour_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barRetardHour.ItemClick
        Dim dt As Date = GetDateLocal.AddHours(-1)
        SetDate(dt)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' For example, 23:59:58 plus 5000 ms becomes 00:00:03 on the next day.
        Dim dt As Date = GetDateLocal.AddMilliseconds(Timer1.Interval)
        SetDate(dt)
    End Sub

    Private Sub barRetard5_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barRetard5.ItemClick
        Dim dt As Date = GetDateLocal.AddMinutes(-5)
        SetDate(dt)
    End Sub

    Public Sub LogMessage(msg As String) Implements Logging.IFormLogger.LogMessage
        ' Messages are only added and never removed, so the list keeps growing for as long as the
        ' form runs.
        ListBox1.Items.Add(msg)
    End Sub

    Private Sub barOaddOneMinute_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barOaddOneMinute.ItemClick
        Dim dt As Date = GetDateLocal.AddMinutes(1)
        SetDate(dt)
    End Sub
End Class
