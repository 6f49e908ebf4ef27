' Runs an archiving service inside a SQL-initialising service wrapper for testing, with this form
' acting as the logger that adds messages to a list box. Settings are read in the constructor, and
' the service and wrapper are built on load. The Start and Disconnect buttons call the wrapper,
' and a timer keeps them in step with whether the wrapper reports itself connected or running.
Imports ArchiveLogic
Imports CR.Logging

Public Class frmArchivingServiceTest
    Implements IFormLogger

    Private _ws As SQLLib.Serv.Init.WinServiceWithSqlInit
    Friend _sf As ArchiveLogic.Archiving.ArchivingService
    Private _archreg As NMPApp.ArchiveSettings

    Sub New()
        InitializeComponent()
        _archreg = New NMPApp.ArchiveSettings
        With _archreg
            .ReadAll()
        End With
    End Sub

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Public Property AllowLog As Boolean Implements IFormLogger.AllowLog

    Public Sub LogMessage(msg As String) Implements IFormLogger.LogMessage
        Me.ListBox1.Items.Add(msg)
    End Sub

    Private Sub frmArchivingServiceTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AllowLog = True
        _sf = New ArchiveLogic.Archiving.ArchivingService
        ' The wrapper receives the service and this form, so its messages can reach LogMessage.
        _ws = New SQLLib.Serv.Init.WinServiceWithSqlInit(DAL.Serv.WGDSv.Inst, ArchiveLogic.Archiving.ArchiveLogger.Inst, _sf, Me)
        Me.barMaxRecords.EditValue = _archreg.MaxNumberofRecords
        Me.BarBatchSize.EditValue = _sf.MaxBatchSize
        setvis()
        ' The timer is enabled only after _ws exists, since each tick reads it through setvis.
        Me.Timer1.Enabled = True
        Me.ControlBox = False
    End Sub

    Private Sub barStart_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barStart.ItemClick
        _ws.StartServiceWithInit(Nothing)
    End Sub

    Private Sub BarDisconnect_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarDisconnect.ItemClick
        _ws.StopMe()
    End Sub

    Private Sub barMaxRecords_EditValueChanged(sender As Object, e As EventArgs) Handles barMaxRecords.EditValueChanged
        With _archreg
            ' The maximum record count is saved to the settings at once; an empty value converts
            ' to 0.
            .MaxNumberofRecords = CLng(barMaxRecords.EditValue)
            .SaveOne("MaxNumberofRecords")
        End With

    End Sub

    Private Sub BarBatchSize_EditValueChanged(sender As Object, e As EventArgs) Handles BarBatchSize.EditValueChanged
        ' Unlike the record count, the batch size is set only on the live service object and is
        ' not saved.
        _sf.MaxBatchSize = CInt(BarBatchSize.EditValue)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        setvis()
    End Sub

    Private Sub setvis()
        ' Exactly one of Start and Disconnect is enabled at any time.
        barStart.Enabled = Not _ws.IsConnectedOrRunning
        BarDisconnect.Enabled = _ws.IsConnectedOrRunning
    End Sub

    Private Sub frmArchivingServiceTest_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Logging is switched off before StopMe, so the flag is already false while the service
        ' stops.
        AllowLog = False
        _ws.StopMe()
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        AllowLog = False
        Me.Close()
    End Sub
End Class
