' A WinForms form that runs a service and shows the messages it produces. On load it binds an
' empty list to the grid, then builds a ServiceFuncs and a WinServiceInit that both get a
' reference to this form. Objects sent to Paramsub are wrapped and added to the grid, and the
' focused row's text is shown in TextBox1. Plain log lines go to ListBox1. A one-second timer
' switches the Start and Disconnect buttons to match the connection state.
Imports System.ComponentModel
Imports CR
Imports CR.Delegates
Imports CR.Logging
Imports DAL.Serv
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports CyroRo
Imports CyroRo.Logging
Imports SQLLib.Serv.Init

Public Class frmMessageViewer
    Implements IFormWithParamaterDelegate
    Implements IFormLogger

    Private _ws As WinServiceInit

    Private _sf As ServiceFuncs


    Public Property AllowLog As Boolean Implements IFormLogger.AllowLog, IFormWithParamaterDelegate.AllowLog

    Public Sub Paramsub(obj As Object)
        If (AllowLog) Then
            Dim sw As New StringWrapper(obj)

            Dim l = GetList
            l.Add(sw)
            ' The grid holds at most 42 entries: adding the 43rd removes index 0, so the oldest
            ' message is dropped first.
            If (l.Count > 42) Then
                l.RemoveAt(0)
            End If

            GridView1.RefreshData()
            Updateview()
        End If

    End Sub

    Private ReadOnly Property GetList As List(Of StringWrapper)
        Get
            ' Returns the list created on load, so anything added to it is what the grid displays.
            Return StringWrapperBindingSource.DataSource
        End Get
    End Property

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements IFormWithParamaterDelegate.Form, IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        StringWrapperBindingSource.DataSource = New List(Of StringWrapper)

        _sf = New ServiceFuncs
        _ws = New WinServiceInit(PMFieldDataSv.Inst, NMLogger.Inst, _sf, Me)
        _ws.Init()

        _sf.setParamform(Me)

        Timer1.Interval = 1000
        Timer1.Enabled = True

        ' Set last, so Paramsub ignores incoming objects until the list and the service objects
        ' exist.
        AllowLog = True
        ControlBox = False
    End Sub

    Private Sub barStart_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barStart.ItemClick
        _ws.RunStartupFunctions(True)
    End Sub

    Private Sub BarDisconnect_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarDisconnect.ItemClick
        _ws.StopMe()
    End Sub

    Private Sub frmServiceTest_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Turned off before stopping, so messages raised during shutdown are not added to a
        ' closing form.
        AllowLog = False

        _ws.StopMe()

    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        enablebut()
    End Sub

    Private Sub enablebut()
        ' Both buttons read the same flag, so exactly one of them is enabled after each tick.
        barStart.Enabled = Not _sf.IsConnectedOrRunning
        BarDisconnect.Enabled = _sf.IsConnectedOrRunning

    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Updateview()
    End Sub

    Private Sub Updateview()
        Dim obj = CType(GridView1.GetRow(GridView1.FocusedRowHandle), StringWrapper)
        ' When no row is focused the cast gives Nothing and the text box keeps its previous text.
        If (obj IsNot Nothing) Then
            TextBox1.Text = obj.StrValue
        End If
    End Sub

    Public Sub LogMessage(msg As String) Implements IFormLogger.LogMessage
        ListBox1.Items.Add(msg)
    End Sub

    Private Sub frmMessageViewer_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
    End Sub
End Class
