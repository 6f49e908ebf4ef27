' Runs the member session total fix from a form: the toolbar starts it on a background thread,
' passing in the fix stage restored from serialised data when the form was built. Through IFSaver
' the fixer can log to the list box, read AllowLog and hand back stages to Savefs, which persists
' each one. A failed save halts the run.
Imports CyroRo.DBInit.STF

Public Class frmUpdateMembersessions

#Region "implementation"
    Implements CyroRo.DBInit.Sessiontotalfixer.IFSaver

    Public Property AllowLog As Boolean Implements CyroRo.DBInit.Sessiontotalfixer.IFSaver.AllowLog

    ''' <summary>
    ''' Holds the last restored or saved stage; Savefs replaces it, so later runs and deletes use
    ''' the newest stage.
    ''' </summary>
    Private _sobj As sobj

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _sobj = New sobj(Nothing)
        Dim e As String = ""
        ' Restores any previously saved stage into _sobj before the form is shown.
        _sobj.DeSerialiseMyObject(Me, e)

    End Sub

    ReadOnly Property Form As Form Implements CyroRo.DBInit.Sessiontotalfixer.IFSaver.Form
        Get
            Return Me
        End Get
    End Property


    Public Sub LogMessage(msg As String) Implements CyroRo.DBInit.Sessiontotalfixer.IFSaver.LogMessage
        ListBox1.Items.Add(msg)
    End Sub

    ''' <summary>
    ''' Adapts the serialiser base to FixStage, exposing the wrapped stage through Serobj for save,
    ''' load and delete.
    ''' </summary>
    Private Class sobj
        Inherits Misc.SerialiserObject(Of CyroRo.DBInit.Sessiontotalfixer.FixStage)

        Private _fs As CyroRo.DBInit.Sessiontotalfixer.FixStage

        Public Sub New(fs As CyroRo.DBInit.Sessiontotalfixer.FixStage)
            _fs = fs
        End Sub

        Public Overrides Property Serobj As CyroRo.DBInit.Sessiontotalfixer.FixStage
            Get
                Return _fs
            End Get
            Set(value As CyroRo.DBInit.Sessiontotalfixer.FixStage)
                _fs = value
            End Set
        End Property

    End Class

    Public Sub Savefs(ByVal fs As CyroRo.DBInit.Sessiontotalfixer.FixStage) Implements CyroRo.DBInit.Sessiontotalfixer.IFSaver.Savefs

        _sobj = New sobj(fs)
        Dim e As String = ""
        _sobj.SaveSerialData(Me, e)
        If Not String.IsNullOrEmpty(e) Then
            CyroRo.DBInit.STF.StopUpdate()
            ' BeginInvoke queues the message onto the form's UI thread, since Savefs may be called
            ' from the fixer's thread.
            Me.BeginInvoke(Sub() LogMessage(e))
        End If

    End Sub

#End Region

#Region "Eventhandling"
    Private Sub barUpdateSessions_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barUpdateSessions.ItemClick

        AllowLog = True

        ' AllowLog is set before the logger is attached; FormClosing clears it again.
        CyroRo.DBInit.STF.InitFormLogger(Me)

        ' A separate thread keeps the form responsive, and barstopupdate can call StopUpdate
        ' meanwhile.
        Dim _SessionFixThread As New Threading.Thread(AddressOf runme)
        _SessionFixThread.Start()

    End Sub

    Private Sub runme()

        If _sobj IsNot Nothing Then
            CyroRo.DBInit.STF.FixMembersessionTotals(_sobj.Serobj)
        Else
            CyroRo.DBInit.STF.FixMembersessionTotals(Nothing)
        End If

    End Sub
#End Region

    Private Sub frmUpdateMembersessions_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

    End Sub

    Private Sub frmUpdateMembersessions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Hiding the control box removes the title-bar close button, leaving barExit to close the
        ' form.
        Me.ControlBox = False
    End Sub

    Private Sub frmUpdateMembersessions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        AllowLog = False
    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barstopupdate_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barstopupdate.ItemClick
        CyroRo.DBInit.STF.StopUpdate()
    End Sub

    Private Sub BarDeleteserial_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarDeleteserial.ItemClick

        _sobj.DeleteSerialdata(_sobj.Serobj, Me)

    End Sub
End Class
