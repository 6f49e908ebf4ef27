' Hosts three service-control panels and lets the user open log files and folders. On load, each
' panel is given this form as the opener for its log dialogs and its own logger instance. A
' half-second timer then refreshes all three panels until the form starts closing. Bar items open
' the current log file of three loggers in Notepad, or their folder in Explorer, and show a
' message box when the file or folder is not there.
Imports System.ServiceProcess
Imports CyroRo.Logging

Public Class frmService
    Implements CRD.ServiceControl.ILogFormOpener

#Region "ILogFormOpener Members"

    ''' <summary>
    ''' The panels call this through the interface; the viewer is modal and owned by this form, and
    ''' Using disposes it once ShowDialog returns.
    ''' </summary>
    Public Sub OpenLoggingForm(ByVal spath As String, ByVal loggingclass As CR.Logging.ALogBase) Implements CRD.ServiceControl.ILogFormOpener.OpenLoggingForm
        Using lf As New frmLogFile(spath, loggingclass)
            lf.ShowDialog(Me)
        End Using
    End Sub

#End Region

    Private Sub frmService_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the timer first keeps Tick from calling refreshService on panels that are being
        ' torn down with the form.
        Timer1.Stop()

    End Sub

    Private Sub frmService_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both properties are set here, before the timer is started below, so no refresh happens
        ' before a panel has its opener and logger.
        svcValrania.LogFormOpener = Me
        svcValrania.LoggingClass = NMLogger.Inst


        svcUpgrader.LogFormOpener = Me
        svcUpgrader.LoggingClass = SULogic.Logging.UpgradeLogger.Inst


        svcArchive.LogFormOpener = Me
        svcArchive.LoggingClass = ArchiveLogic.Archiving.ArchiveLogger.Inst

        ' 500 ms gives about two refreshes of every panel per second.
        Timer1.Interval = 500
        Timer1.Start()
        ' Removes the title-bar buttons, so the Exit bar item is the visible way to close the
        ' form.
        Me.ControlBox = False
    End Sub

    Private Sub _timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The panels refresh one after another on the UI thread, so a slow refresh delays the rest
        ' and the form.
        svcValrania.refreshService()

        svcUpgrader.refreshService()

        svcArchive.refreshService()
    End Sub

    Private Sub barExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub baviewTodayMessageTime_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles baviewTodayMessageTime.ItemClick
        ' The logger builds the file name from the current time; Notepad is started only if that
        ' file exists.
        Dim fi As New IO.FileInfo(MessageTimeLogger.Inst.GetChangingFileName(Now, ""))
        If fi.Exists Then
            Dim si As New ProcessStartInfo()
            Dim fullpath As String

            fullpath = fi.FullName
            si.FileName = "notepad.exe"
            si.Arguments = fullpath
            Process.Start(si)
        Else
            MsgBox("No log for today")
        End If
    End Sub

    Private Sub BarOpenmessageDir_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarOpenmessageDir.ItemClick
        ' Explorer is started on the folder only when it exists; otherwise the user gets a
        ' message.
        Dim di As New IO.DirectoryInfo(MessageTimeLogger.Inst.Directorypath)
        If di.Exists Then
            Dim si As New ProcessStartInfo()
            Dim fullpath As String

            fullpath = di.FullName
            si.FileName = "explorer.exe"
            si.Arguments = fullpath
            Process.Start(si)
        Else
            MsgBox("No such directory")
        End If
    End Sub

    Private Sub BarOpenAlertLog_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarOpenAlertLog.ItemClick
        ' Same pattern as the message-time log, using the alert logger's file for the current
        ' time.
        Dim fi As New IO.FileInfo(PSAlertLogger.Inst.GetChangingFileName(Now, ""))
        If fi.Exists Then
            Dim si As New ProcessStartInfo()
            Dim fullpath As String

            fullpath = fi.FullName
            si.FileName = "notepad.exe"
            si.Arguments = fullpath
            Process.Start(si)
        Else
            MsgBox("No log for today")
        End If
    End Sub

    Private Sub BarOpenalertDir_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarOpenalertDir.ItemClick

        ' Same folder check as above, for the alert logger.
        Dim di As New IO.DirectoryInfo(PSAlertLogger.Inst.Directorypath)
        If di.Exists Then
            Dim si As New ProcessStartInfo()
            Dim fullpath As String

            fullpath = di.FullName
            si.FileName = "explorer.exe"
            si.Arguments = fullpath
            Process.Start(si)
        Else
            MsgBox("No such directory")
        End If
    End Sub

    Private Sub BarJackpotToday_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarJackpotToday.ItemClick
        ' Same pattern again, using the jackpot logger's file for the current time.
        Dim fi As New IO.FileInfo(JackpotLogger.Inst.GetChangingFileName(Now, ""))
        If fi.Exists Then
            Dim si As New ProcessStartInfo()
            Dim fullpath As String

            fullpath = fi.FullName
            si.FileName = "notepad.exe"
            si.Arguments = fullpath
            Process.Start(si)
        Else
            MsgBox("No log for today")
        End If
    End Sub

    Private Sub barOpenJackDirectory_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barOpenJackDirectory.ItemClick
        ' Opens the jackpot logger's folder in Explorer, or reports that it is missing.
        Dim di As New IO.DirectoryInfo(JackpotLogger.Inst.Directorypath)
        If di.Exists Then
            Dim si As New ProcessStartInfo()
            Dim fullpath As String

            fullpath = di.FullName
            si.FileName = "explorer.exe"
            si.Arguments = fullpath
            Process.Start(si)
        Else
            MsgBox("No such directory")
        End If
    End Sub
End Class
