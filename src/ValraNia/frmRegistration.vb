' Provides a registration window that registers or deregisters this client and shows its status
' and log output. At construction the form builds a delegate helper and a nested service adapter.
' The adapter wraps the registration service functions and binds their shared logger to this form.
' On a status change the adapter hands the status to the delegate helper, saves the reply bytes to
' the site configuration, and asks the hosting main form to refresh. Toolbar buttons call the
' adapter, and form load decrypts and logs the stored site values.
Imports CR.Logging
Public Class frmRegistration
  Implements IFormLogger

    ''' <summary>
    ''' Adapter that the registration service functions call back into, with the form as its parent.
    ''' </summary>
    Private Class TestService
        Implements UpgraderApp.Registration.IRegGrandparent
        Private sf As SULogic.RegService.ClientRegistrationServiceFuncs
        Private _parent As frmRegistration
        Private _scf As DAL.OBJ.SiteConfigSetting
        ''' <summary>
        ''' The service functions get this adapter as their owner, and the shared client logger is
        ''' bound to the parent form.
        ''' </summary>
        Sub New(ByVal parent As frmRegistration)
            _parent = parent
            sf = New SULogic.RegService.ClientRegistrationServiceFuncs(Me, Nothing)

            sf.Logger = SULogic.Logging.RegClientLogger.Inst
            sf.Logger.InitFormLogger(parent)

        End Sub
        ''' <summary>
        ''' Order matters: the form is updated first, then the bytes are saved to the cached site
        ''' config, and the main form refreshes only when the MDI parent is a frmMain.
        ''' </summary>
        Public Sub SetRegistrationStatus(ByVal regstatus As UpgraderApp.Registration.RegStatus, ByVal bas As CR.Bytes.ByteAppender) Implements UpgraderApp.Registration.IRegGrandparent.SetRegistrationStatus
            _parent._del.DelegateFunc(regstatus, bas)
            CyroRo.ServiceFuncs.SaveRegtoSite(getscf, bas)
            TryCast(_parent.MdiParent, frmMain)?.SetRegStatus()
        End Sub
        Public Function GetSiteName() As String Implements UpgraderApp.Registration.IRegGrandparent.GetSiteName
            Dim s = getscf()
            ' With no site config the site name is an empty string.
            If s IsNot Nothing Then Return s.VenueGroup
            Return ""
        End Function
        Private Function getscf() As DAL.OBJ.SiteConfigSetting
            ' Loads the config once and caches it; a Nothing result is retried on the next call.
            If _scf Is Nothing Then _scf = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
            Return _scf
        End Function


        Public ReadOnly Property ApplicationGroup As UpgraderApp.Registration.ApplicationGroups Implements UpgraderApp.Registration.IRegGrandparent.ApplicationGroup
            Get
                Return UpgraderApp.Registration.ApplicationGroups.NFMReceiver
            End Get
        End Property

        Public Sub TryRegister() Implements UpgraderApp.Registration.IRegGrandparent.TryRegister
            sf.TryRegister()
        End Sub

        Public Sub Deregister() Implements UpgraderApp.Registration.IRegGrandparent.Deregister
            sf.Deregister()
        End Sub
        Public Sub StartupComplete() Implements UpgraderApp.Registration.IRegGrandparent.StartupComplete
        End Sub
        Public ReadOnly Property ApplicationName As String Implements UpgraderApp.Registration.IRegGrandparent.ApplicationName
            Get
                ' A new registry object is created on every read.
                Return New NMPApp.AmRegistry().ApplicationName
            End Get
        End Property
        Public Sub OnLoad()
            Dim s = getscf()
            ' Skipped when there is no config or no stored values; the site name is passed to the
            ' decryption.
            If s IsNot Nothing AndAlso s.SiteVals IsNot Nothing Then
                Dim d = SULogic.RegService.ServerReply.Encryptedbase.DecryptapplicationBa(s.SiteVals, GetSiteName)
                _parent.LogMessage(d.ToString)
            End If

        End Sub
    End Class

    Private Class Twopdel
        Inherits CR.Delegates.TwoPDelegate(Of frmRegistration, UpgraderApp.Registration.RegStatus, CR.Bytes.ByteAppender)
        Public Sub New(ByVal parent As frmRegistration)
            MyBase.New(parent)
        End Sub

        Protected Overrides Sub Paramsub(obj As UpgraderApp.Registration.RegStatus, obj2 As CR.Bytes.ByteAppender)
            ' Only the status reaches the caption; the byte appender is ignored.
            Frm.BarRegStat.Caption = obj.ToString
        End Sub


    End Class
    Private _TestService As TestService

    Private _del As Twopdel
    Public Sub New()
        InitializeComponent()
        ' _del must exist before TestService is built, because status callbacks reach it through
        ' the parent.
        _del = New Twopdel(Me)
        _TestService = New TestService(Me)
    End Sub

    Public ReadOnly Property Form As Form Implements IFormLogger.Form
        Get
            Return Me
        End Get
    End Property


    Public Property AllowLog As Boolean Implements IFormLogger.AllowLog
    Public Sub LogMessage(ByVal msg As String) Implements IFormLogger.LogMessage
        ListBox1.Items.Add(msg)
    End Sub

    Private Sub frmRegServiceClient_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AllowLog = True
        _TestService.OnLoad()
        ControlBox = False
    End Sub

    Private Sub barexit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Dim f As frmMain = TryCast(MdiParent, frmMain)
        ' Hides the main form's registration admin item before this form closes.
        If f IsNot Nothing Then f.barRegisterAdmin.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.Close()
    End Sub

    Private Sub BarReRegister_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarReRegister.ItemClick
        Try
            _TestService.TryRegister()
        Catch ex As UpgraderApp.Registration.RegistrationException
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub BarDeregister_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarDeregister.ItemClick
        ' There is no error handling here, unlike re-register.
        _TestService.Deregister()
    End Sub
End Class
