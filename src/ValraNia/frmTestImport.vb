Imports CR.Logging
Imports DAL.OBJ
Imports DAL.Serv
Imports CyroRo

Public Class frmTestImport
    Implements IFormLogger
    Private _importer As New Importer
    Private _spec As ImportSpecLogic
    Private _fileName As String

    Sub New(spec As ImportSpec)

        ' This call is required by the designer.
        InitializeComponent()
        _spec = ImportSpecSv.Inst.GetOnewithChildren(Of ImportSpecLogic)(spec)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CR.Logging.IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Public Property AllowLog As Boolean Implements CR.Logging.IFormLogger.AllowLog

    Public Sub LogMessage(msg As String) Implements CR.Logging.IFormLogger.LogMessage
        Me.ListBox1.Items.Add(msg)
    End Sub

    Private Sub barExit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub
    Private Sub frmTestImport_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The logger is attached and this form registered before Init, so list messages can appear
        ' from the start.
        Me.AllowLog = True
        _importer.Logger = Logging.NMLogger.Inst
        Logging.NMLogger.Inst.InitFormLogger(Me)
        _importer.Init()
    End Sub

    Private Sub frmTestImport_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.AllowLog = False
    End Sub

    Private Sub BarImportOne_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarImportOne.ItemClick
        import(True)
    End Sub

    Private Sub barcheckFile_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barcheckFile.ItemClick
        Dim f As New OpenFileDialog
        f.InitialDirectory = _spec.ImportDirectory
        ' Both upload buttons stay disabled until a file is picked. Cancelling leaves the previous
        ' state unchanged.
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.barFilenname.Caption = f.FileName
            Me.BarImportOne.Enabled = True
            Me.barImportall.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The file name caption doubles as the chosen path. oneonly True uploads a single item, and
    ''' False uploads the whole file.
    ''' </summary>
    Private Sub import(Optional oneonly As Boolean = False)
        Me._importer.MI.ImportAllWholeFile(_spec, _
                                          Me.barFilenname.Caption, _
                                          oneonly)
        ' Clearing the caption and disabling both uploads forces a fresh file choice before the
        ' next upload.
        ' A form closed during a whole-file upload has no window left to reset.
        Try
            Me.Invoke(New MethodInvoker(Sub()
                                            Me.barFilenname.Caption = ""
                                            Me.BarImportOne.Enabled = False
                                            Me.barImportall.Enabled = False
                                        End Sub))
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
        End Try
    End Sub
    Private Sub barImportall_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barImportall.ItemClick
        ' The whole-file upload runs on its own thread, so import reads the path from the caption
        ' off the UI thread and passes the button reset back to the UI thread.
        Dim t As New Threading.Thread(New Threading.ThreadStart(Sub()
                                                                    import(False)
                                                                End Sub))
        t.Start()
    End Sub

    Private Sub BarDeleteAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarDeleteAll.ItemClick
        ' Without admin access this returns before anything is cleared.
        If Not frmLogin.ShowmeGetAccess(NMPApp.UserAcess.Admin) Then Exit Sub
        _importer.Clear()
        EGMJackpotLevelSv.Inst.DeleteAll()
        JCLinkMachineSv.Inst.DeleteAll()
        PMMachineInfoSv.Inst.DeleteAll()
        MemberDataSv.Inst.DeleteAll()
        EGMSv.Inst.DeleteAll()
    End Sub
End Class
