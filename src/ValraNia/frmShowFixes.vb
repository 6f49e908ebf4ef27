' Form that runs two database repair jobs on background threads and shows their log messages in a
' list box. Each job registers this form as the logger and then calls a DBInit fix routine,
' passing that job's run flag. Stop and Exit both clear the two flags.
Imports CR.Logging
Imports CyroRo

Public Class frmShowFixes
    Implements IFormLogger


    ''' <summary>
    ''' Returns this instance so the logger can reach the form.
    ''' </summary>
    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CR.Logging.IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Public Property AllowLog As Boolean = True Implements CR.Logging.IFormLogger.AllowLog


    ''' <summary>
    ''' Each message is appended to ListBox1.
    ''' </summary>
    Public Sub LogMessage(ByVal msg As String) Implements CR.Logging.IFormLogger.LogMessage
        ListBox1.Items.Add(msg)
    End Sub


    ''' <summary>
    ''' Run flags, one per job; each is set True when its job starts and cleared by Stop or Exit.
    ''' </summary>
    Private _keeprunning As Boolean = True
    Private _keeprunningAlerts As Boolean = True
    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick

        _keeprunning = False
        _keeprunningAlerts = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Disables its own button and enables Stop and the alerts button, then runs the cash fix on a
    ''' new thread so the UI stays responsive.
    ''' </summary>
    Private Sub BarFixcashin_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarFixcashin.ItemClick
        barstopFix.Enabled = True
        BarFixcashin.Enabled = False
        CyroRo.Logging.AMLLogger.Inst.InitFormLogger(Me)
        _keeprunning = True
        Dim _T2 As New Threading.Thread(Sub() RunwgdaCashfIx())
        _T2.Start()
        BarFixIlgaAlerts.Enabled = True
    End Sub

    Private Sub RunwgdaCashfIx()
        CyroRo.Logging.AMLLogger.Inst.InitFormLogger(Me)
        DBInit.FixWgdataCashwherduplicateCashTicketing(_keeprunning)
    End Sub

    ''' <summary>
    ''' Stop re-enables only the cash fix button; the alerts button keeps its current state.
    ''' </summary>
    Private Sub barstopFix_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barstopFix.ItemClick
        _keeprunning = False
        _keeprunningAlerts = False
        barstopFix.Enabled = False
        BarFixcashin.Enabled = True

    End Sub

    Private Sub frmShowFixes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        barstopFix.Enabled = False
        BarFixcashin.Enabled = True
        ' With the control box hidden, the form is closed through Exit, which clears both flags
        ' first.
        Me.ControlBox = False

    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barClear.ItemClick
        ListBox1.Items.Clear()

    End Sub

    Private Sub BarFixIlgaAlerts_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarFixIlgaAlerts.ItemClick
        _keeprunningAlerts = True
        barstopFix.Enabled = True
        BarFixIlgaAlerts.Enabled = False
        Dim _T2 As New Threading.Thread(Sub() RunIlgaAlertsFix())
        _T2.Start()

    End Sub

    ''' <summary>
    ''' Registers the logger again from the worker thread before the alerts fix runs.
    ''' </summary>
    Private Sub RunIlgaAlertsFix()
        CyroRo.Logging.AMLLogger.Inst.InitFormLogger(Me)
        DBInit.FixIlgaAlerts(_keeprunningAlerts)

    End Sub
End Class
