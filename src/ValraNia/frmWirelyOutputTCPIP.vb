' Edits one AMConnection record together with its AMConSetting child and can send test data over
' the configured connection. The nested builder loads the record, makes sure a settings child is
' attached, saves that child after the parent and supplies two lookup lists. The form hands its
' designer controls to the builder through IEditForm and shows log messages in a list box through
' IFormLogger. The send-test button commits pending edits, validates the record, then sends
' through a WirelyTcpipConnection with this form registered as the log target.
Imports CRD
Imports CRD.Redesign
Imports CRD.Redesign.EditForm
Imports CR.Logging
Imports CR.KV
Imports NMPApp
Imports PSDAL.OBJ
Imports DAL.OBJ
Imports DAL.Serv
Imports PSLogic
Imports CyroRo
Imports CyroRo.ServiceFuncs.OutputConnectionHandler2

Public Class frmWirelyOutputTCPIP
    Implements IEditForm, IFormLogger



    ''' <summary>
    ''' Binds an AMConnection to this form's controls and list data; created once in the form
    ''' constructor with the AMConnectionSv service instance.
    ''' </summary>
    Private Class erBuilder
        Inherits EditFormBuilder(Of DAL.OBJ.AMConnection)

        Private prop As AMConnection.lProp = AMConnection.Prop
        Private psprop As PSDAL.OBJ.PSAlert.lProp = PSAlert.Prop

        Public Sub New(ByVal listbuider As CR.IService(Of AMConnection), ByVal frm As IEditForm, ByVal obj As AMConnection)
            MyBase.New(listbuider, frm, obj)

        End Sub

        Private ReadOnly Property frm As frmWirelyOutputTCPIP
            Get
                Return CType(_frm, frmWirelyOutputTCPIP)
            End Get
        End Property

        ''' <summary>
        ''' The base load runs first, so setVis acts on a form that is already bound.
        ''' </summary>
        Protected Overrides Sub frm_Load(ByVal sender As Object, ByVal e As EventArgs)
            MyBase.frm_Load(sender, e)

            frm.setVis()


        End Sub


        ''' <summary>
        ''' The settings child is saved only after the base saves the parent, and its parent link is
        ''' set again first; when there is no child, only the parent is saved.
        ''' </summary>
        Protected Overrides Sub SaveObject(ByVal eobj As AMConnection)
            MyBase.SaveObject(eobj)

            If eobj.AMCONSettings_Child IsNot Nothing Then
                eobj.AMCONSettings_Child.AMConnection_Parent = eobj
                AMConSettingSv.Inst.SaveObject(eobj.AMCONSettings_Child)

            End If

        End Sub

        ''' <summary>
        ''' Always returns a connection with a settings child linked both ways. For example, a
        ''' connection with no stored settings gets a new AMConSetting, and SaveObject later saves
        ''' it as well.
        ''' </summary>
        Protected Overrides Function GetDataSource(ByVal oldamcon As AMConnection) As AMConnection

            Dim ans As AMConnection = MyBase.GetDataSource(oldamcon)

            Dim conset As AMConSetting = AMConSetting.Srv.GetFromParent(ans)

            If conset Is Nothing Then
                conset = New AMConSetting
            End If


            conset.AMConnection_Parent = ans
            ans.AMCONSettings_Child = conset

            Return ans
        End Function


        ''' <summary>
        ''' Two field names get their own list sources, and every other field falls back to the base
        ''' lookup.
        ''' </summary>
        Public Overrides Function GetListData(ByVal fieldName As String) As CRD.Redesign.ListData
            Dim ans As ListData
            If fieldName = prop.PlayerTraxFilter Then
                ans = New ListData With
                {
                    .Lst = DataBaseHelpers.ExternalDataBaseReader.Inst.GetPlayerAlertsByname,
                    .DisplayMember = psprop.AlertName,
                    .ValueMember = prop.PrimaryKey
                }
            ElseIf fieldName = "EGMJackpotLevels" Then
                ' GMIDAndName is a member name that the list control reads on each item.
                ans = New ListData With
                {
                    .DisplayMember = "GMIDAndName",
                    .ValueMember = prop.PrimaryKey,
                    .Lst = EGMJackpotLevelSv.Inst.GetJackpotsControllerlevels
                }
            Else
                ans = MyBase.GetListData(fieldName)
            End If
            Return ans
        End Function

    End Class

    Private _erBuilder As erBuilder

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Defaults to True, so logging is on unless a caller turns it off.
    ''' </summary>
    Public Property AllowLog As Boolean = True Implements IFormLogger.AllowLog

    ''' <summary>
    ''' The builder is created after InitializeComponent because it reads the designer controls
    ''' through the IEditForm properties, and those controls are Nothing until then.
    ''' </summary>
    Public Sub New(ByVal amcon As AMConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _erBuilder = New erBuilder(AMConnectionSv.Inst, Me, amcon)

    End Sub

    Public ReadOnly Property Frm As System.Windows.Forms.Form Implements IEditForm.Frm
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property ExitBar As DevExpress.XtraBars.BarButtonItem Implements IEditForm.ExitBar
        Get
            Return BarExit
        End Get
    End Property

    Public ReadOnly Property SaveBar As DevExpress.XtraBars.BarButtonItem Implements IEditForm.SaveBar
        Get
            Return barSave
        End Get
    End Property

    Public ReadOnly Property ControlGroup As DevExpress.XtraLayout.LayoutControlGroup Implements IEditForm.ControlGroup
        Get
            Return LayoutControlGroup2
        End Get
    End Property


    Public ReadOnly Property BindingSource As System.Windows.Forms.BindingSource Implements IEditForm.BindingSource
        Get
            Return AMConnectionBindingSource
        End Get
    End Property


    ''' <summary>
    ''' Each message is appended, so the list keeps growing until the form closes.
    ''' </summary>
    Public Sub LogMessage(ByVal msg As String) Implements IFormLogger.LogMessage


        ListBox1.Items.Add(msg)

    End Sub

    Private Sub setVis()


    End Sub


    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BasrSendTest.ItemClick

        ' Commits values still pending in the bound controls, so validation and the test send see
        ' what the user last typed.
        AMConnectionBindingSource.EndEdit()

        Dim amcon As AMConnection = TryCast(AMConnectionBindingSource.DataSource, AMConnection)
        ' An invalid record shows its error text, and nothing is sent.
        If amcon.IsValid Then
            Dim con As New ConImplements.WirelyTcpipConnection(amcon, Nothing)
            con.Logger = Logging.NMLogger.Inst

            ' Registers this form before sending, so the test's log messages appear in ListBox1.
            Logging.NMLogger.Inst.InitFormLogger(Me)
            con.SendTestData()
        Else
            MsgBox(amcon.Error)

        End If

    End Sub

End Class
