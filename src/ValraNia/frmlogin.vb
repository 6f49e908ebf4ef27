Imports NMPApp

''' <summary>
''' Login dialog that checks a typed user name and password against the stored user list and records
''' who logged in, in shared fields that stay alive for the whole process. It also hosts the file
''' client parent as its IGrandParent.
''' </summary>
Public Class frmlogin
    Implements SULogic.FileClient.IGrandParent
    ''' <summary>
    ''' Set on every successful login and read by ShowmeGetAccess to decide whether the newest login
    ''' meets the required level.
    ''' </summary>
    Public Shared LastUser As DAL.OBJ.AnUser
    ''' <summary>
    ''' False until the first successful login. OnOK uses it to tell the startup login, which opens
    ''' the main form, from later access checks, which just close.
    ''' </summary>
    Public Shared StartupComplete As Boolean

    Private _fileClientParent As SULogic.ParentApps.ShellParent



    Friend DbSettings As NMPApp.AmRegistry.DataBaseSettings
    Dim _reg As New NMPApp.AmRegistry
    ''' <summary>
    ''' Set only by the first successful login and never replaced, so FirstUserAccesslevel reflects
    ''' the startup user.
    ''' </summary>
    Public Shared Firstuser As DAL.OBJ.AnUser


    ''' <summary>
    ''' If the startup user is below NmpAcessSoftwareHouse, shows a new modal login with minALevel
    ''' set to arequired. It returns True only when the dialog ends with OK and LastUser reaches
    ''' arequired. At or above that level, no dialog is shown and the level is compared directly.
    ''' secretkeypressed is written only after an OK login.
    ''' </summary>
    Shared Function ShowmeGetAccess(ByVal arequired As UserAcess, ByRef secretkeypressed As Boolean) As Boolean

        If frmlogin.FirstUserAccesslevel < UserAcess.NmpAcessSoftwareHouse Then
            Dim flogin As New frmlogin
            flogin.minALevel = arequired

            If flogin.ShowDialog = Windows.Forms.DialogResult.OK Then
                secretkeypressed = flogin.SecretKeyPressed
                If LastUser.AccessLevel >= arequired Then
                    Return True

                End If

            End If
        Else
            Return frmlogin.FirstUserAccesslevel >= arequired
        End If

        Return False
    End Function
    ''' <summary>
    ''' Same check as the overload above, without reporting the secret key state.
    ''' </summary>
    Shared Function ShowmeGetAccess(ByVal arequired As UserAcess) As Boolean
        If frmlogin.FirstUserAccesslevel < UserAcess.NmpAcessSoftwareHouse Then

            Dim flogin As New frmlogin
            flogin.minALevel = arequired

            If flogin.ShowDialog = Windows.Forms.DialogResult.OK Then
                If LastUser.AccessLevel >= arequired Then
                    Return True

                End If

            End If
        Else
            Return frmlogin.FirstUserAccesslevel >= arequired
        End If

        Return False
    End Function
    ''' <summary>
    ''' Defaults to NmpNoAccess, so a plain startup login accepts any stored user level.
    ''' </summary>
    Dim _minALevel As UserAcess = UserAcess.NmpNoAccess
    Public Property minALevel As UserAcess
        Get
            Return _minALevel
        End Get
        Set(value As UserAcess)
            _minALevel = value
        End Set
    End Property

    ''' <summary>
    ''' Falls back to LastUser when no first user is recorded, so one of the two must already be set
    ''' before this is read.
    ''' </summary>
    Public ReadOnly Property FirstUserAccesslevel As UserAcess
        Get
            If Firstuser IsNot Nothing Then
                Return Firstuser.AccessLevel
            End If
            Return LastUser.AccessLevel
        End Get
    End Property
    ''' <summary>
    ''' Hides the form instead of closing it after the startup login. Closing would raise
    ''' FormClosing, which calls ShutDownExternal on the file client parent that frmMain still
    ''' relies on.
    ''' </summary>
    Protected Overridable Sub OnOK(ByVal us As DAL.OBJ.AnUser)
        If Firstuser Is Nothing Then
            Firstuser = us
        End If
        LastUser = us
        DialogResult = Windows.Forms.DialogResult.OK
        If Not StartupComplete Then
            StartupComplete = True
            Dim frmm As New frmMain(Me)
            frmm.Show()
            lblError.Visible = False
            lblError.Text = ""
            Me.Hide()

        Else
            Close()
        End If
    End Sub
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click

        ' check user name and password
        Dim lis As New List(Of DAL.OBJ.AnUser)

        Try
            ' If the user list cannot be loaded, the error is shown and no login is attempted, not
            ' even the built-in account.
            lis = DAL.Serv.AnUserSv.Inst.Getall

        Catch ex As Exception
            lblError.Visible = True
            lblError.Text = ex.Message
            Return
        End Try
        Dim anuser As DAL.OBJ.AnUser
        ' Both built-in checks give the same user at NmpAcessSoftwareHouse, whether or not the
        ' secret key was pressed. They skip the minALevel test.
        If SecretKeyPressed AndAlso UsernameTextBox.Text = USERNAME AndAlso PasswordTextBox.Text = PASSWORD Then
            anuser = New DAL.OBJ.AnUser

            anuser.DecryptedPassword = PASSWORD
            anuser.UserID = USERNAME
            anuser.AccessLevel = UserAcess.NmpAcessSoftwareHouse

            OnOK(anuser)

            Return
        End If
        If UsernameTextBox.Text = USERNAME AndAlso PasswordTextBox.Text = PASSWORD Then
            anuser = New DAL.OBJ.AnUser

            anuser.DecryptedPassword = PASSWORD
            anuser.UserID = USERNAME
            anuser.AccessLevel = UserAcess.NmpAcessSoftwareHouse

            OnOK(anuser)

            Return
        End If


        For Each anuser In lis
            ' The password is compared with =, and the user ID is compared ignoring case under the
            ' current culture. The first matching entry decides the outcome: if its level is below
            ' minALevel, the login fails even if a later entry with the same credentials has a
            ' higher level.
            If anuser.DecryptedPassword = PasswordTextBox.Text AndAlso String.Equals(anuser.UserID, UsernameTextBox.Text, StringComparison.CurrentCultureIgnoreCase) Then
                If (anuser.AccessLevel >= minALevel) Then
                    OnOK(anuser)

                    Return

                End If
                lblError.Visible = True
                lblError.Text = "Insufficient Access Rights"

                Return

            End If
        Next
        lblError.Visible = True
        lblError.Text = "User name or password not found"


    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub
    ''' <summary>
    ''' Credentials of the built-in account checked in OK_Click before the stored users.
    ''' </summary>
    Const USERNAME As String = "trax"
    Const PASSWORD As String = "PASSWORD_PLACEHOLDER"

    Public Sub New()

        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Dim date1 As DateTime
        DateTime.TryParseExact("2026-05-18T15:55:26",
                       "yyyy-MM-dd'T'HH:mm:ss",
                       System.Globalization.CultureInfo.InvariantCulture,
                       System.Globalization.DateTimeStyles.None,
                       date1)


    End Sub

    Private Sub UsernameTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UsernameTextBox.TextChanged
        lblError.Text = ""
    End Sub

    Private Sub PasswordTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordTextBox.TextChanged
        lblError.Text = ""
    End Sub

    Private Sub frmlogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim a As String = ""
        ' If the database cannot be reached, a settings dialog is offered. Cancelling it closes
        ' the login form before the file client is started.
        If DAL.Serv.AnUserSv.Inst.TestConnection(a) = False Then
            Dim dc As New frmDbSettings
            dc.StartPosition = FormStartPosition.CenterScreen

            If dc.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                Close()

                Return
            End If
        End If
        LorbeZo.TempMainArchived.AllWatchGroupData.Inst.Init()
        DbSettings = New NMPApp.AmRegistry.DataBaseSettings

        ' The file client parent is chosen by the DbSettings.IsMainAppClient flag. It is given
        ' this form as its grandparent, then connected and started.
        _fileClientParent = SULogic.ParentApps.ClientParent.GetApplicationApp(DbSettings.IsMainAppClient)
        _fileClientParent.Init(Me, Nothing, Nothing)
        _fileClientParent.ConnectandStart()

        lblError.Visible = False
        lblError.Text = ""
    End Sub

    Public Sub Shutdown(ByVal frombelow As Boolean) Implements SULogic.FileClient.IGrandParent.Shutdown

    End Sub

    Public Sub AfterFileDataReceived(ByVal filename As String, ByVal currenttotal As Long, ByVal totalsize As Long) Implements SULogic.FileClient.IGrandParent.AfterFileDataReceived

    End Sub

    Public Sub UpgraderStartupComplete() Implements SULogic.FileClient.IGrandParent.StartupComplete

    End Sub

    ''' <summary>
    ''' End stops the whole process immediately, so nothing after the final shutdown runs.
    ''' </summary>
    Public Sub AfterFinalShutdown() Implements SULogic.FileClient.IGrandParent.AfterFinalShutdown
        End

    End Sub

    Private Sub frmlogin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' _fileClientParent is still Nothing when Load closed the form early after a cancelled
        ' settings dialog.
        If _fileClientParent IsNot Nothing Then
            _fileClientParent.ShutDownExternal()
        End If
    End Sub

    Public ReadOnly Property IsUpgraderApp() As Boolean Implements SULogic.FileClient.IGrandParent.IsUpgraderApp
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property ApplicationName() As String Implements SULogic.FileClient.IGrandParent.ApplicationName
        Get
            Return _reg.ApplicationName

        End Get
    End Property
    Public ReadOnly Property ServiceName() As String Implements SULogic.FileClient.IGrandParent.ServiceName
        Get
            Return _reg.ServiceName

        End Get
    End Property

    Private Sub frmlogin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

    End Sub
    ''' <summary>
    ''' Once set by Shift+F5, it stays True for the life of this form instance.
    ''' </summary>
    Public SecretKeyPressed As Boolean
    Private Sub frmlogin_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyData must equal exactly Shift plus F5. Adding Ctrl or Alt does not match.
        Select Case e.KeyData
            Case ((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5))
                SecretKeyPressed = True
                lbSecretKey.Text = "Secret key Pressed"
                lbSecretKey.Visible = True
        End Select

    End Sub

End Class
