Imports System.ServiceProcess

''' <summary>
''' Shows whether a Windows service is running (green or red flag and its status), starts and
''' stops it, and opens its log: today's file, or one chosen from its log folder.
''' </summary>
Public Class ServiceControl
    Inherits UserControl

    ''' <summary>The screen that shows a log file.</summary>
    Public Interface ILogFormOpener
        ''' <summary>
        ''' Gets the path of the chosen log file and the logger that wrote it.
        ''' </summary>
        Sub OpenLoggingForm(spath As String, loggingclass As CR.Logging.ALogBase)
    End Interface

    ''' <summary>
    ''' Fixed layout: the flag at the top left, name and status labels to its right, and the four
    ''' buttons in one row below.
    ''' </summary>
    Private ReadOnly _flag As New PictureBox With {.SizeMode = PictureBoxSizeMode.Zoom, .Size = New Size(32, 32), .Location = New Point(8, 8)}
    Private ReadOnly _lblName As New Label With {.AutoSize = True, .Location = New Point(48, 8), .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
    Private ReadOnly _lblStatus As New Label With {.AutoSize = True, .Location = New Point(48, 28)}
    Private WithEvents _btStart As New Button With {.Text = "Start", .Location = New Point(8, 56), .Width = 80}
    Private WithEvents _btStop As New Button With {.Text = "Stop", .Location = New Point(96, 56), .Width = 80}
    Private WithEvents _btLog As New Button With {.Text = "Today's log", .Location = New Point(184, 56), .Width = 110, .TextImageRelation = TextImageRelation.ImageBeforeText}
    Private WithEvents _btFindLog As New Button With {.Text = "Find log", .Location = New Point(302, 56), .Width = 110, .TextImageRelation = TextImageRelation.ImageBeforeText}
    ''' <summary>
    ''' Starts empty, so the controller gets an empty name if refreshService runs before ServiceName
    ''' is set.
    ''' </summary>
    Private _serviceName As String = ""

    ''' <summary>
    ''' refreshService shows one of these two images; if the chosen one is not set, the flag stays
    ''' blank.
    ''' </summary>
    Public Property GreenFlag As Image
    Public Property RedFlag As Image
    ''' <summary>
    ''' When this is not set, both log buttons do nothing, because the calls use ?.
    ''' </summary>
    Public Property LogFormOpener As ILogFormOpener
    ''' <summary>The service's file log.</summary>
    Public Property LoggingClass As CR.Logging.FileLogger

    ''' <summary>
    ''' The status is not read here; labels and buttons show nothing useful until the host calls
    ''' refreshService.
    ''' </summary>
    Public Sub New()
        Controls.AddRange(New Control() {_flag, _lblName, _lblStatus, _btStart, _btStop, _btLog, _btFindLog})
    End Sub

    Public Property ServiceName As String
        Get
            Return _serviceName
        End Get
        Set(value As String)
            ' Setting the name does not refresh the status, so callers call refreshService
            ' afterwards.
            _serviceName = value
            _lblName.Text = value
        End Set
    End Property

    Public Property DocumentImage As Image
        Get
            Return _btLog.Image
        End Get
        Set(value As Image)
            _btLog.Image = value
        End Set
    End Property

    Public Property Document_SearchImage As Image
        Get
            Return _btFindLog.Image
        End Get
        Set(value As Image)
            _btFindLog.Image = value
        End Set
    End Property

    ''' <summary>The service's status, or Nothing when it is not installed or can't be asked.</summary>
    Private Function GetStatus() As ServiceControllerStatus?
        ' Any failure, an unknown service included, gives Nothing instead of an exception.
        Try
            Using sc As New ServiceController(_serviceName)
                ' The status is read while the controller is still open; Using disposes it on
                ' return.
                Return sc.Status
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub refreshService()
        Dim st = GetStatus()
        ' Nothing always shows "Not installed", even when the status could not be read for another
        ' reason.
        _lblStatus.Text = If(st.HasValue, st.Value.ToString, "Not installed")
        _flag.Image = If(st.HasValue AndAlso st.Value = ServiceControllerStatus.Running, GreenFlag, RedFlag)
        ' Start is enabled only in Stopped and Stop only in Running, so both are disabled while
        ' the service is pending or paused.
        _btStart.Enabled = st.HasValue AndAlso st.Value = ServiceControllerStatus.Stopped
        _btStop.Enabled = st.HasValue AndAlso st.Value = ServiceControllerStatus.Running
        ' Both log handlers dereference LoggingClass, so the buttons are enabled only when it is
        ' set.
        _btLog.Enabled = LoggingClass IsNot Nothing
        _btFindLog.Enabled = LoggingClass IsNot Nothing
    End Sub

    ''' <summary>
    ''' Shows the action's error with the service name, then always refreshes, so the buttons follow
    ''' the new status either way.
    ''' </summary>
    Private Sub RunOnService(action As Action(Of ServiceController))
        Try
            Using sc As New ServiceController(_serviceName)
                action(sc)
            End Using
        Catch ex As Exception
            MsgBox(_serviceName & ": " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        refreshService()
    End Sub

    Private Sub _btStart_Click(sender As Object, e As EventArgs) Handles _btStart.Click
        ' Start returns without waiting, so the refresh that follows often shows StartPending.
        RunOnService(Sub(sc) sc.Start())
    End Sub

    Private Sub _btStop_Click(sender As Object, e As EventArgs) Handles _btStop.Click
        RunOnService(Sub(sc) sc.Stop())
    End Sub

    Private Sub _btLog_Click(sender As Object, e As EventArgs) Handles _btLog.Click
        ' Asks the logger for the file name at the current time; a missing file is reported
        ' instead of opening an empty view.
        Dim spath = LoggingClass.GetChangingFileName(Now, "")
        If Not IO.File.Exists(spath) Then
            MsgBox("No log for today")
            Return
        End If
        LogFormOpener?.OpenLoggingForm(spath, LoggingClass)
    End Sub

    Private Sub _btFindLog_Click(sender As Object, e As EventArgs) Handles _btFindLog.Click
        ' The dialog opens in the logger's folder, with *.txt files listed first.
        Using dlg As New OpenFileDialog With {.InitialDirectory = LoggingClass.Directorypath, .Filter = "Log files|*.txt|All files|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then LogFormOpener?.OpenLoggingForm(dlg.FileName, LoggingClass)
        End Using
    End Sub
End Class
