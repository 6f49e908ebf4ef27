' Lists output connections in a grid and sends each toolbar action to a dedicated modal dialog. On
' load, the nested grid helper is built and loads rows from the connection service, then a grid
' context is attached to the add, delete and edit buttons. The edit, double-click, SMS-add, map
' and header actions all read the focused AMConnection. The edit and SMS-add dialogs reload the
' grid only when they return OK. The log buttons open the output log path, or a file from its
' folder, in Notepad.
Imports DAL
Imports DAL.OBJ
Imports CRD
Imports DevExpress.XtraBars
Imports CRD.GridForm
Imports CR

Public Class frmOutputConnections
    Implements IGridForm

    ''' <summary>
    ''' Binds the shared grid helper to AMConnection and the connection service, and supplies the
    ''' row source, the map-input button state and the type given to new rows.
    ''' </summary>
    Private Class Fgh
        Inherits FormGridH(Of AMConnection)
        Public Sub New(ByVal frm As frmOutputConnections)
            MyBase.New(frm, Serv.AMConnectionSv.Inst, New eb(), True)
        End Sub

        ''' <summary>
        ''' Gives typed access to the owning form so the nested class can toggle its toolbar
        ''' buttons.
        ''' </summary>
        Private ReadOnly Property frmlb As frmOutputConnections
            Get
                Return _frm
            End Get
        End Property

        ''' <summary>
        ''' Grid rows come from the service's output-connection query.
        ''' </summary>
        Protected Overrides Function GetDataSource() As System.Collections.IList
            Return Serv.AMConnectionSv.Inst.GetOutputConnections()
        End Function

        Private Class eb
            Inherits CRD.EditorBuilder
        End Class

        ''' <summary>
        ''' Runs after the base focus handling so barMapInput follows the newly focused row. It is
        ''' enabled only when that row's ConType is InputDevice, and disabled for any other type or
        ''' when no row is focused.
        ''' </summary>
        Protected Overrides Sub SetFocusData(Optional ByVal rowindex As Integer = -1)
            MyBase.SetFocusData(rowindex)
            Dim obj As AMConnection = GetfocusObject(rowindex)
            If obj IsNot Nothing Then
                If obj.ConType = NMPApp.ConnectionTypes.InputDevice Then
                    frmlb.barMapInput.Enabled = True
                Else
                    frmlb.barMapInput.Enabled = False
                End If
            Else
                frmlb.barMapInput.Enabled = False
            End If
        End Sub

        ''' <summary>
        ''' Sets ConType before the base add logic, so a row created with the Add button starts as
        ''' an OutputDevice connection.
        ''' </summary>
        Protected Overrides Sub OnAddnew(obj As AMConnection)
            obj.ConType = NMPApp.ConnectionTypes.OutputDevice
            MyBase.OnAddnew(obj)
        End Sub
    End Class

    Private _FormgridH As FormGridH(Of AMConnection)

    Private _ctx As GridUtilities.GridViewcontext(Of AMConnection)

    Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.DeleteButton
        Get
            Return barDelete
        End Get
    End Property

    Public ReadOnly Property AddButton As BarButtonItem Implements IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property

    Public ReadOnly Property GridView As DevExpress.XtraGrid.Views.Grid.GridView Implements IGridForm.GridView
        Get
            Return GridView1
        End Get
    End Property

    Public ReadOnly Property BindingSource As BindingSource Implements IGridForm.BindingSource
        Get
            Return AMConnectionBindingSource
        End Get
    End Property

    Public ReadOnly Property Form As Form Implements IGridForm.Form
        Get
            Return Me
        End Get
    End Property

    Private Sub frmAMConnections_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The helper must exist and be loaded before the grid context is built and before any
        ' toolbar handler runs, because those handlers dereference _FormgridH.
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        _ctx = New CRD.GridUtilities.GridViewcontext(Of DAL.OBJ.AMConnection)(GridView1)
        _ctx.AddButtons(False, BarAdd, False)
        _ctx.AddButtons(True, barDelete, True)
        _ctx.AddButtons(True, Baredit, False)
        ' With no control box, the Exit bar button is the in-form way to close this window.
        Me.ControlBox = False
    End Sub

    Private Sub BarExit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Close()
    End Sub

    Private Sub BarAddSmsConnection_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAddSmsConnection.ItemClick
        ' Builds an unsaved AMConnection typed Neogate and links a new NeogateSetting to it as
        ' parent. The settings dialog then works on that setting, and the grid reloads only on OK.
        Dim am As New AMConnection
        am.ConType = NMPApp.ConnectionTypes.Neogate
        Dim neo As New NeogateSetting
        neo.AMConnection_Parent = am
        Dim fem As New frmNeogateSettings(neo)
        If fem.ShowDialog() = DialogResult.OK Then
            _FormgridH.SetDataSourceRefresh()
        End If
    End Sub

    Private Sub barMapInput_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barMapInput.ItemClick
        ' SetFocusData enables this button only for InputDevice rows, so the focused row here is
        ' normally an input connection.
        Dim conn As AMConnection = _FormgridH.GetfocusObject(-1)
        Dim mapForm As New frmMapConnection(conn)
        mapForm.ShowDialog()
    End Sub

    Private Sub Baredit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Baredit.ItemClick
        Runedit()
    End Sub

    Private Sub GridControl1_Click(sender As System.Object, e As System.EventArgs) Handles GridControl1.DoubleClick
        Runedit()
    End Sub

    ''' <summary>
    ''' Shared by the edit button and grid double-click, and exits early when no row is focused. It
    ''' picks an editor by OutputType: WebService opens frmHttpOutput, GameSales and WirelyTCPIP
    ''' both open frmWirelyOutputTCPIP, and NMPRaw or any unlisted type opens FrmTCPIPConnection.
    ''' </summary>
    Private Sub Runedit()
        Dim conn As AMConnection = _FormgridH.GetfocusObject(-1)
        If conn Is Nothing Then Exit Sub
        Dim aform As Form
        Select Case conn.OutputType
            Case NMPApp.Output.OutputTypes.NeogateSMSModem
                aform = New frmNeogateSettings(conn)
            Case NMPApp.Output.OutputTypes.CustomHTTP, NMPApp.Output.OutputTypes.WebService
                aform = New frmHttpOutput(conn)
            Case NMPApp.Output.OutputTypes.CustomTCPIP
                aform = New FrmTCPIPConnection(conn)
            Case NMPApp.Output.OutputTypes.JackpotsAndPSO, NMPApp.Output.OutputTypes.PassThrough
                aform = New frmPassthrough(conn)
            Case NMPApp.Output.OutputTypes.AccountStmtAndExtAcc, NMPApp.Output.OutputTypes.LiveMonitor
                aform = New frmJackpotsandPSOConEdit(conn)

            Case NMPApp.Output.OutputTypes.NMPRaw
                aform = New FrmTCPIPConnection(conn)

            Case NMPApp.Output.OutputTypes.GameSales
                aform = New frmWirelyOutputTCPIP(conn)
            Case NMPApp.Output.OutputTypes.WirelyTCPIP
                aform = New frmWirelyOutputTCPIP(conn)
            Case Else
                aform = New FrmTCPIPConnection(conn)
        End Select
        ' Finally disposes the dialog even if ShowDialog throws, since a form shown modally is not
        ' disposed when it closes.
        Try
            If aform.ShowDialog() = DialogResult.OK Then
                _FormgridH.SetDataSourceRefresh()
            End If
        Finally
            aform.Dispose()
        End Try
    End Sub

    Private Sub BarConnectionHeaders_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarConnectionHeaders.ItemClick
        ' Reads the focused row straight from the grid view; TryCast yields Nothing when no
        ' AMConnection is focused, so no dialog opens.
        Dim cont As AMConnection = TryCast(GridView1.FocusedRowObject, AMConnection)
        If cont IsNot Nothing Then
            Dim headersForm As New frmConnectionHeaders(cont)
            headersForm.ShowDialog()
        End If
    End Sub

    Private Sub barTodaysLog_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barTodaysLog.ItemClick
        Dim path As String = CyroRo.ServiceFuncs.OutputConnectionHandler2.OutputMessLogic.GetPath()
        ' Notepad is launched only when the file at the GetPath location exists; otherwise the
        ' user gets a message box.
        If IO.File.Exists(path) Then
            System.Diagnostics.Process.Start("NotePad.exe", path)
        Else
            MsgBox("file does not exist")
        End If
    End Sub

    Private Sub barViewAlloLogs_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewAlloLogs.ItemClick
        Dim dig As New OpenFileDialog
        ' The file dialog starts in the folder of the current log path, so other log files there
        ' can be chosen.
        Dim dirr As New IO.FileInfo(CyroRo.ServiceFuncs.OutputConnectionHandler2.OutputMessLogic.GetPath())
        dig.InitialDirectory = dirr.DirectoryName
        If dig.ShowDialog() = DialogResult.OK Then
            System.Diagnostics.Process.Start("NotePad.exe", dig.FileName)
        End If
    End Sub
End Class
