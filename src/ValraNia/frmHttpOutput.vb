' Edit form for one AMConnection: field binding, loading and saving run through the nested
' erBuilder, which is created in the constructor with this form as its IEditForm. When the form
' loads, the builder masks the password box and calls setVis, which shows or hides the filter
' fields to match the data types the bound connection contains. The builder also supplies the
' lookup list for the PlayerTrax filter field. The test button commits pending edits, checks that
' the connection is valid and sends test data over an HTTpConnectionWithPDF, while the form is
' handed to the file logger as its form logger.
Imports CRD.Redesign
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp
Imports PSLogic
Imports CyroRo.ServiceFuncs.OutputConnectionHandler2.ConImplements
Imports CyroRo.Logging
Imports PSApp
Imports CyroRo.ServiceFuncs.OutputConnectionHandler2
Imports PSDAL.OBJ
Imports CR.Logging
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout

Public Class frmHttpOutput
    Implements IEditForm
    Implements CR.Logging.IFormLogger

    ''' <summary>
    ''' The builder receives this form, whose IEditForm properties return designer controls, so it
    ''' is created only after InitializeComponent.
    ''' </summary>
    Sub New(ByVal con As AMConnection)

        ' This call is required by the designer.
        InitializeComponent()

        AllowLog = True
        ' Add any initialization after the InitializeComponent() call.
        _erBuilder = New erBuilder(AMConnectionSv.Inst, Me, con)
    End Sub

    Public ReadOnly Property Form As Form Implements IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Public Property AllowLog As Boolean Implements IFormLogger.AllowLog

    Public ReadOnly Property [Frm] As Form Implements IEditForm.Frm
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property ExitBar As BarButtonItem Implements IEditForm.ExitBar
        Get
            Return BarExit
        End Get
    End Property

    Public ReadOnly Property SaveBar As BarButtonItem Implements IEditForm.SaveBar
        Get
            Return barSave
        End Get
    End Property

    Public ReadOnly Property ControlGroup As LayoutControlGroup Implements IEditForm.ControlGroup
        Get
            Return LayoutControlGroup2
        End Get
    End Property

    Public ReadOnly Property BindingSource As BindingSource Implements IEditForm.BindingSource
        Get
            Return AMConnectionBindingSource
        End Get
    End Property

    ''' <summary>
    ''' Each message becomes one new ListBox1 entry, in arrival order.
    ''' </summary>
    Public Sub LogMessage(msg As String) Implements IFormLogger.LogMessage
        ListBox1.Items.Add(msg)
    End Sub

    Dim _sf = New CyroRo.ServiceFuncs
    Dim _erBuilder As erBuilder

    ''' <summary>
    ''' Specialises the generic edit form builder for AMConnection, overriding only load handling
    ''' and lookup list data.
    ''' </summary>
    Private Class erBuilder
        Inherits EditForm.EditFormBuilder(Of AMConnection)
        Dim prop As AMConnection.lProp = AMConnection.Prop
        Dim psprop As PSDAL.OBJ.PSAlert.lProp = PSDAL.OBJ.PSAlert.Prop
        Public Sub New(listbuider As CR.IService(Of AMConnection), frm As IEditForm, obj As AMConnection)
            MyBase.New(listbuider, frm, obj)
        End Sub

        Private ReadOnly Property frm As frmHttpOutput
            Get
                ' _frm is the IEditForm held by the base builder; CType throws if it is not a
                ' frmHttpOutput.
                Return CType(_frm, frmHttpOutput)
            End Get
        End Property
        ''' <summary>
        ''' The base load runs first, so the binding source is populated before setVis reads its
        ''' DataSource.
        ''' </summary>
        Protected Overrides Sub frm_Load(sender As Object, e As System.EventArgs)
            MyBase.frm_Load(sender, e)
            frm.setVis()
            frm.DecryptedPasswordTextEdit.Properties.UseSystemPasswordChar = True
        End Sub
        ''' <summary>
        ''' For PlayerTraxFilter the list shows each alert's AlertName and stores its PrimaryKey;
        ''' every other field falls back to the base lookup.
        ''' </summary>
        Public Overrides Function GetListData(fieldName As String) As ListData
            If fieldName = prop.PlayerTraxFilter Then
                Dim l = DataBaseHelpers.ExternalDataBaseReader.Inst.GetPlayerAlertsByname
                Return New ListData With {.Lst = l, .DisplayMember = psprop.AlertName, .ValueMember = prop.PrimaryKey}
            End If
            Return MyBase.GetListData(fieldName)
        End Function
    End Class
    Private Sub setVis()

        ' Committing pending edits first lets ContainsType see type selections the user has not
        ' yet left.
        AMConnectionBindingSource.EndEdit()
        Dim co = TryCast(AMConnectionBindingSource.DataSource, AMConnection)

        ' Each field is shown only when its type is present, e.g. a connection containing only
        ' Balance shows Filter and hides the PlayerTrax and minimum jackpot fields.
        If co.ContainsType(Output.OutPutdataTypes.Balance) Then
            ItemForFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            ItemForFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
        If co.ContainsType(Output.OutPutdataTypes.PlayerTrax) Then
            ItemForPlayerTraxFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            ItemForPlayerTraxFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
        If co.ContainsType(Output.OutPutdataTypes.MIN_JACKPOT_DEC) Then
            ItemForMnimumJackPotDec.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            ItemForMnimumJackPotDec.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Sub


    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BasrSendTest.ItemClick
        ' Commits edits so validation and the test send use what is on screen.
        AMConnectionBindingSource.EndEdit()
        Dim con = TryCast(AMConnectionBindingSource.DataSource, AMConnection)
        If con.IsValid Then
            Dim h As New HTTpConnectionWithPDF(con, Nothing)
            h.Logger = NMLogger.Inst
            ' CType throws if the shared logger is not a FileLogger.
            CType(NMLogger.Inst, FileLogger).InitFormLogger(Me)
            h.SendTestData()
        Else
            ' An invalid connection sends nothing and shows its Error text instead.
            MsgBox(con.Error)
        End If
    End Sub

End Class
