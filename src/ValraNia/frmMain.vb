Imports DevExpress.XtraBars

''' <summary>
''' The back office's main window, opened by frmlogin: the MDI parent whose menus open the
''' screens, with the version, database and registration status along the bottom. Closing it
''' closes the hidden login form, and with it the program.
''' </summary>
Public Class frmMain
    Inherits Form

    ''' <summary>A screen that works for the user who opened it.</summary>
    Public Interface IUserAccessForm
        Property User As DAL.OBJ.AnUser
    End Interface

    Private ReadOnly _login As frmlogin
    Private ReadOnly _bm As New BarManager
    Private ReadOnly _mainMenu As New Bar With {.BarName = "Main Menu", .Text = "Main Menu"}
    Private ReadOnly _status As New Bar With {.BarName = "Status", .Text = "Status", .DockStyle = BarDockStyle.Bottom}
    Private ReadOnly _barVersion As New BarStaticItem
    Private ReadOnly _barRegStatus As New BarStaticItem
    ''' <summary>The debug and maintenance screens, shown from Settings (double-click on the listening port).</summary>
    Friend ReadOnly rpDebug As New Bar With {.BarName = "Debug", .Text = "Debug", .Visible = False}
    Friend ReadOnly barRegisterAdmin As New BarButtonItem With {.Caption = "Registration"}

    Public Sub New(login As frmlogin)
        ' Keeps the login form so that FormClosed can close it.
        _login = login
        Text = "SelteTo"
        IsMdiContainer = True
        WindowState = FormWindowState.Maximized
        ' Every bar and item is registered with this one manager. AddMenu and AddItem set each
        ' item's Manager and add it to _bm.Items, so the manager owns everything built in the
        ' constructor.
        _bm.Form = Me
        ' Everything between BeginInit and EndInit is applied in one pass, so the menus are not
        ' laid out again for each item. EndInit must come after the last link is added.
        _bm.BeginInit()
        ' The bars must already be in Bars before they are assigned as MainMenu and StatusBar.
        ' rpDebug is included even though it starts hidden.
        _bm.Bars.AddRange({_mainMenu, rpDebug, _status})
        _bm.MainMenu = _mainMenu
        _bm.StatusBar = _status

        Dim m = AddMenu("Service")
        AddItem(m, "Services", Sub() Open(Of frmService)())
        AddItem(m, "Message View", Sub() Open(Of frmMessageViewer)())
        AddItem(m, "Site Connection Data", Sub() Open(Of frmSiteConnectionData)())
        AddItem(m, "Archiving Service Test", Sub() Open(Of frmArchivingServiceTest)())
        AddItem(m, "Global Gaming Test", Sub() Open(Of frmGlobalGamingTest)())
        ' The registration item is a Friend field so other code can reach it. For that reason it
        ' is wired and linked here by hand instead of through AddItem.
        AddHandler barRegisterAdmin.ItemClick, Sub() Open(Of frmRegistration)()
        m.LinksPersistInfo.Add(New LinkPersistInfo(barRegisterAdmin))
        AddItem(m, "Exit", Sub() Close())

        m = AddMenu("Settings")
        AddItem(m, "Settings", Sub() Open(Of frmSettings)())
        AddItem(m, "Archive Settings", Sub() Open(Of frmArchSettings)())
        AddItem(m, "Email Settings", Sub() Open(Of frmEmailSettings)())
        AddItem(m, "Group Configuration Settings", Sub() Open(Of frmGroupConfigSettings)())
        AddItem(m, "Venue Setting", Sub() Open(Of frmVenueSetting)())
        AddItem(m, "ILGA Settings", Sub() Open(Of frmILGASettings)())
        ' frmUsers needs the last user as a constructor argument. Open(Of t) can only create forms
        ' with a parameterless constructor, so this screen goes through ShowChild.
        AddItem(m, "Users", Sub() ShowChild(New frmUsers(frmlogin.LastUser)))
        AddItem(m, "Alert Checking", Sub() Open(Of frmAlertChecking)())

        m = AddMenu("Connections")
        AddItem(m, "Input Connections", Sub() Open(Of frmInputConnections)())
        AddItem(m, "Output Connections", Sub() Open(Of frmOutputConnections)())
        AddItem(m, "Splitters", Sub() Open(Of frmSplitters)())
        AddItem(m, "Notifications", Sub() Open(Of frmNotifications)())

        m = AddMenu("Machines")
        AddItem(m, "Machine View", Sub() Open(Of frmViewMachines)())
        AddItem(m, "All EGMs", Sub() Open(Of frmAllEgms)())
        AddItem(m, "Sites", Sub() Open(Of frmSites)())
        AddItem(m, "Machine Groups", Sub() Open(Of frmMachineGroups)())
        AddItem(m, "MultiGame Approved Specs", Sub() Open(Of frmMultigameMachineApproval)())
        AddItem(m, "Statistics", Sub() Open(Of frmStatistics)())
        AddItem(m, "Import Specifications", Sub() Open(Of frmImportSpecs)())
        AddItem(m, "Machine History", Sub() Open(Of MachinesHistory.frmMachineHistory)())
        AddItem(m, "Machine History by Period", Sub() Open(Of frmMachineHistoryClean)())
        AddItem(m, "History", Sub() Open(Of frmWatchData)())

        m = AddMenu("Jackpots")
        AddItem(m, "Jackpot Levels", Sub() Open(Of frmJackpotLevels2)())
        AddItem(m, "Jackpot Warnings", Sub() Open(Of frmJackPotWarnings)())
        AddItem(m, "Jackpot Controller Links", Sub() Open(Of frmControllJackpotLinks)())

        m = AddMenu("AML")
        AddItem(m, "AML Alerts", Sub() Open(Of frmViewAMLAlertwithCols)())
        AddItem(m, "AML Settings", Sub() Open(Of frmAmlSettings)())
        AddItem(m, "AML Miscellaneous Alerts", Sub() Open(Of frmAMLMiscAlerts)())

        m = AddMenu("Members")
        AddItem(m, "Members", Sub() Open(Of frmMembers)())
        AddItem(m, "Member Summary", Sub() Open(Of frmMemberSummary)())
        AddItem(m, "Daily Sessions for Members", Sub() Open(Of frmSessionsDailyForMembers)())
        AddItem(m, "Member Data", Sub() Open(Of frmMemberData)())
        AddItem(m, "Temp Member Data", Sub() Open(Of frmTempMemberData)())
        AddItem(m, "Daily Sessions", Sub() Open(Of frmDailSessions)())

        m = AddMenu("Reports")
        AddItem(m, "Scheduled Reports", Sub() Open(Of frmEReports)())

        ' These items are linked straight onto the hidden debug bar, not into a submenu. They
        ' appear only when that bar is made visible.
        AddItem(rpDebug, "All Sessions", Sub() Open(Of frmAllsessions)())
        AddItem(rpDebug, "Cards v WGD", Sub() Open(Of frmCardversusWgd)())
        AddItem(rpDebug, "Meter v Cards", Sub() Open(Of frmMeterVCards)())
        AddItem(rpDebug, "Meter v Ebet Cards", Sub() Open(Of frmMeterVEbetCard)())
        AddItem(rpDebug, "Meter v GG Data", Sub() Open(Of frmMetervGGData)())
        AddItem(rpDebug, "Database Fixes", Sub() Open(Of frmShowFixes)())
        AddItem(rpDebug, "Update Member Sessions", Sub() Open(Of frmUpdateMembersessions)())
        AddItem(rpDebug, "Test Input File", Sub() Open(Of frmTestInputConnectionFileUpdate)())

        _status.LinksPersistInfo.Add(New LinkPersistInfo(_barVersion))
        ' The True argument starts a new group, which draws a separator between the version text
        ' and the registration status.
        _status.LinksPersistInfo.Add(New LinkPersistInfo(_barRegStatus, True))
        _bm.EndInit()
    End Sub

    ''' <summary>
    ''' The New constraint matches what Openchild needs to create the form itself.
    ''' </summary>
    Private Sub Open(Of t As {Form, New})()
        MivaLio.Layout.MDIForm.Openchild(Of t)(Me)
    End Sub

    ''' <summary>A screen that needs an argument, shown like Openchild does.</summary>
    Private Sub ShowChild(frm As Form)
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        frm.Show()
    End Sub

    ''' <summary>
    ''' Each call appends one top-level menu. The menus therefore appear left to right in the order
    ''' the constructor calls AddMenu.
    ''' </summary>
    Private Function AddMenu(caption As String) As BarSubItem
        Dim m As New BarSubItem With {.Caption = caption, .Manager = _bm}
        _bm.Items.Add(m)
        _mainMenu.LinksPersistInfo.Add(New LinkPersistInfo(m))
        Return m
    End Function

    ''' <summary>
    ''' menu is typed As Object, so LinksPersistInfo is resolved by late binding. This lets the same
    ''' method fill both a BarSubItem and a Bar. An object without that member fails only at run
    ''' time.
    ''' </summary>
    Private Sub AddItem(menu As Object, caption As String, open As Action)
        Dim bt As New BarButtonItem With {.Caption = caption, .Manager = _bm}
        ' The lambda drops the sender and event arguments, so each menu action is a plain Action
        ' with no parameters.
        AddHandler bt.ItemClick, Sub() open()
        _bm.Items.Add(bt)
        menu.LinksPersistInfo.Add(New LinkPersistInfo(bt))
    End Sub

    ''' <summary>Program version, database and archive database.</summary>
    Public Sub SetversionString()
        ' Shows the main database as server\database. For example, server S and database D give
        ' "Database S\D". The archive part is built the same way.
        Dim db As New NMPApp.AmRegistry.DataBaseSettings
        Dim arch = NMPApp.ArchiveSettings.Inst
        ' The archive settings are a shared instance, so ReadAll refreshes them before their
        ' server and database are shown.
        arch.ReadAll()
        _barVersion.Caption = "Version " & Application.ProductVersion & "   Database " & db.ServerName & "\" & db.Database &
            "   Archive " & arch.ServerName & "\" & arch.Database
    End Sub

    ''' <summary>The registration status kept in the site's configuration.</summary>
    Public Sub SetRegStatus()
        ' Any failure while loading or decoding is shown in the caption. Nothing is thrown out of
        ' Load.
        Try
            Dim s = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
            ' OrElse stops SiteVals from being read when there is no site config. A missing config
            ' and missing values both show as not registered.
            If s Is Nothing OrElse s.SiteVals Is Nothing Then
                _barRegStatus.Caption = "Not registered"
            Else
                ' The stored values are decoded together with the venue group, and the result's
                ' ToString becomes the caption.
                _barRegStatus.Caption = SULogic.RegService.ServerReply.Encryptedbase.DecryptapplicationBa(s.SiteVals, s.VenueGroup).ToString
            End If
        Catch ex As Exception
            _barRegStatus.Caption = "Registration status unknown: " & ex.Message
        End Try
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Both methods are Public and only set captions, so other code can call them again later
        ' to refresh the status bar.
        SetversionString()
        SetRegStatus()
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        _login.Close()
    End Sub
End Class
