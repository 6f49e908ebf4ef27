' A test form that reads a chosen text file line by line and passes each line to the
' SplitandDecode method of a holder created by a ServiceFuncs instance. The remote IP for every
' line comes from a site record. Load sets up the services, starts the input queue and sets a
' shared test flag; FormClosing stops the queue and clears the flag. The folder of the last chosen
' file is saved as XML, and both the open dialog and the open-directory button reuse it. Log
' messages are added to a list box through the form-logger interface.
Imports CR.Communications
Imports CR.Serialisation
Imports DAL.Serv
Imports DevExpress.XtraBars
Imports TComm.ANewHope

Public Class frmTestInputConnectionFileUpdate
    Implements CR.Logging.IFormLogger

    ''' <summary>
    ''' GetTypeLookup returns the base EGM type rather than egml, while this class adds a
    ''' Filemachineid field.
    ''' </summary>
    Public Class egml
        Inherits DAL.OBJ.EGM
        Public Filemachineid As String

        Public Overrides ReadOnly Property GetTypeLookup As Type
            Get
                Return GetType(DAL.OBJ.EGM)
            End Get
        End Property

    End Class
    Private Class baws
        Inherits BawithSoc

        Public Sub New(str As String)
            MyBase.New(str)
        End Sub

        ''' <summary>
        ''' Shared, so the site is fetched on the first GetRemoteIp call and then reused by every
        ''' baws instance, giving all lines the same IP.
        ''' </summary>
        Private Shared site As DAL.OBJ.Site
        Public Overrides Function GetRemoteIp() As String
            If site Is Nothing Then
                site = Sitesv.Inst.GetOne
            End If
            Return site.IpAddress
        End Function
    End Class
    Private _ser As XMLSerialise
    Private _serv As CyroRo.ServiceFuncs


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        _ser = New XMLSerialise
        _ser.Path = "frmTestInputConnectionFileUpdate.xml"

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub frmTestInputConnectionFileUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _serv = New CyroRo.ServiceFuncs
        _serv.InitFunctions()
        _serv.Logger.InitFormLogger(Me)
        _serv.InputHandler.StartQue()
        ' The flag is set through the type, not an instance, so it applies process-wide while this
        ' form is open and is cleared again in FormClosing.
        SQLLib.SqlObject.JoinInfo.ColinfoBuilderBase.LocalListHolder.ISTEST = True
        Me.ControlBox = False
        Me.AllowLog = True
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()

    End Sub
    Public Sub Serialise(str As String)
        Dim wrapper As New CR.StringWrapper(str)
        _ser.Serialise(wrapper)
    End Sub

    Private Sub barReplaceMachineNos_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barReplaceMachineNos.ItemClick
        Replacemachines.Replace(Me, baronlyTito.Checked)

    End Sub

    ''' <summary>
    ''' When nothing has been serialised yet, Deserialise gives Nothing and this returns an empty
    ''' string, which callers treat as no saved folder.
    ''' </summary>
    Friend Function getdesDir() As String
        Dim str = _ser.Deserialise(Of CR.StringWrapper)()
        If str IsNot Nothing Then Return str.StrValue
        Return ""
    End Function
    Private Sub bartestImport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bartestImport.ItemClick
        Using dlg As New OpenFileDialog()
        Dim inidir = getdesDir()
        If inidir <> "" Then
            dlg.InitialDirectory = inidir
        End If
        If dlg.ShowDialog = DialogResult.OK Then
            Dim fi As New IO.FileInfo(dlg.FileName)
            If fi.Exists Then
                ' The folder is saved before any line is decoded, so the next dialog opens there
                ' even if decoding throws.
                Serialise(fi.DirectoryName)
                Dim str As String
                Using sr As New IO.StreamReader(fi.FullName)
                    Dim SHH = _serv.CreateNewSHHoldertest
                    SHH.ISTEST = False
                    Dim baw As baws
                    Do While Not sr.EndOfStream
                        str = sr.ReadLine()
                        ' ReadLine strips the line ending, so a line feed is added back before
                        ' each line is wrapped in its own baws.
                        str &= vbLf
                        baw = New baws(str)
                        SHH.SplitandDecode(baw)
                    Loop
                End Using
                MsgBox("test complete")
            End If
        End If
        End Using

    End Sub
    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CR.Logging.IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Public Property AllowLog As Boolean Implements CR.Logging.IFormLogger.AllowLog

    Private Sub frmTestInputConnectionFileUpdate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _serv.InputHandler.StopQue()
        SQLLib.SqlObject.JoinInfo.ColinfoBuilderBase.LocalListHolder.ISTEST = False


    End Sub
    Private _th1 As Threading.Thread
    Private _th2 As Threading.Thread
    Private _amcon As DAL.OBJ.AMConnection
    ''' <summary>
    ''' Both threads start without being joined. run1 keeps reloading the shared _amcon while run2
    ''' keeps saving whatever _amcon holds at that moment, so reloads and saves interleave.
    ''' </summary>
    Private Sub barRemoveDatesAtStart_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barRemoveDatesAtStart.ItemClick
        _th1 = New Threading.Thread(AddressOf run1)

        _th1.Start()
        _th2 = New Threading.Thread(AddressOf run2)

        _th2.Start()
    End Sub
    Public Sub run1()
        ' The range 0 To 1000 gives 1001 passes, each followed by a 10 ms sleep, so about ten
        ' seconds plus call time.
        For i = 0 To 1000
            _amcon = DAL.Serv.AMConnectionSv.Inst.GetoneInputConnections(Of DAL.OBJ.AMConnection)(NMPApp.ConnectionTypes.Tito)
            Threading.Thread.Sleep(10)
        Next
    End Sub
    Public Sub run2()

        For i = 0 To 1000
            AMConnectionSv.Inst.SaveObject(_amcon)
            Threading.Thread.Sleep(10)
        Next
    End Sub
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barOpendirectory.ItemClick
        Dim str = _ser.Deserialise(Of CR.StringWrapper)()
        ' Explorer opens only when a non-empty folder has been stored by an earlier import.
        If str IsNot Nothing AndAlso str.StrValue <> "" Then
            Process.Start("explorer.exe", str.StrValue)
        End If

    End Sub

    Public Sub LogMessage(msg As String) Implements CR.Logging.IFormLogger.LogMessage
        Me.ListBox1.Items.Add(msg)
    End Sub

End Class
