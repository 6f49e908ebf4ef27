Imports ValraNia

''' <summary>
''' The back office's start: frmlogin checks the typed user against the AnUser table, opens frmMain, and each item of
''' frmMain's menus opens its screen as frmMain's MDI child. (frmlogin starts frmMain once a program: one test.)
''' </summary>
<Collection("Back office")>
Public Class LoginTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' Saves a user with a random ID, "op" plus 8 hex characters, so runs against the same database
    ''' never collide on UserID. The password is always "pw1". The assert fails the test at once if
    ''' SaveObject reports failure.
    ''' </summary>
    Private Shared Function AddUser(Optional level As NMPApp.UserAcess = NMPApp.UserAcess.Admin) As String
        Dim id = "op" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim u As New DAL.OBJ.AnUser With {.UserID = id, .DecryptedPassword = "pw1", .AccessLevel = level}
        Assert.True(DAL.Serv.AnUserSv.Inst.SaveObject(u))
        Return id
    End Function

    ''' <summary>
    ''' Controls.Find with True searches nested containers, and Single throws if a name is missing
    ''' or found twice. PerformClick on OK runs the login check before this returns.
    ''' </summary>
    Private Shared Sub TypeAndOk(frm As frmlogin, user As String, pwd As String)
        CType(frm.Controls.Find("UsernameTextBox", True).Single(), TextBox).Text = user
        CType(frm.Controls.Find("PasswordTextBox", True).Single(), TextBox).Text = pwd
        CType(frm.Controls.Find("OK", True).Single(), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Walks the menu tree depth first, descending into every drop-down that has children and
    ''' collecting leaf menu items and buttons. Separators and other item kinds are skipped. Exit is
    ''' left out, since the loop below clicks every collected item.
    ''' </summary>
    Private Shared Sub AllItems(items As ToolStripItemCollection, acc As List(Of ToolStripItem))
        For Each it As ToolStripItem In items
            Dim dd = TryCast(it, ToolStripDropDownItem)
            If dd IsNot Nothing AndAlso dd.DropDownItems.Count > 0 Then
                AllItems(dd.DropDownItems, acc)
            ElseIf (TypeOf it Is ToolStripMenuItem OrElse TypeOf it Is ToolStripButton) AndAlso it.Text <> "Exit" Then
                acc.Add(it)
            End If
        Next
    End Sub

    <Fact>
    Public Sub TableUserOpensMainWhoseMenusOpenEachScreen()
        Dim id = AddUser()
        Dim login As New frmlogin
        login.Show()
        Dim failed As New List(Of String)
        Dim current = ""
        ' Exceptions raised through the message loop, rather than out of PerformClick, arrive
        ' here. They are recorded under the item being clicked, so the loop goes on to the next
        ' screen.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(o, e) failed.Add(current & ": " & e.Exception.Message)
        AddHandler Application.ThreadException, onError
        Dim main As frmMain = Nothing
        Try
            ' A wrong password must leave frmMain unopened and put the error text on lblError.
            TypeAndOk(login, id, "wrong")
            Assert.Empty(Application.OpenForms.OfType(Of frmMain)())
            Assert.Equal("User name or password not found", login.Controls.Find("lblError", True).Single().Text)

            ' The right password opens exactly one frmMain, records the user as LastUser and hides
            ' the login form.
            TypeAndOk(login, id, "pw1")
            main = Application.OpenForms.OfType(Of frmMain)().Single()
            Assert.Equal(id, frmlogin.LastUser.UserID)
            Assert.False(login.Visible)

            Dim items As New List(Of ToolStripItem)
            For Each s In main.Controls.OfType(Of ToolStrip)()
                AllItems(s.Items, items)
            Next
            ' Checks that the walk reached the menus at all; an empty list would pass the loop
            ' with no failures.
            Assert.True(items.Count > 40, items.Count & " menu items")
            For Each it In items
                current = it.Text
                Try
                    it.PerformClick()
                    If main.MdiChildren.Length = 0 Then failed.Add(current & ": no screen opened")
                    If current = "Sites" Then Assert.IsType(Of frmSites)(main.MdiChildren.Single())
                Catch ex As Exception
                    failed.Add(current & ": " & ex.Message)
                End Try
                ' Every child is closed before the next click, so MdiChildren.Length above
                ' reflects only the screen just opened. A child that Close leaves undisposed is
                ' reported, then disposed.
                For Each c In main.MdiChildren
                    c.Close()
                    If Not c.IsDisposed Then failed.Add(current & ": " & c.Name & " stays open after Close()") : c.Dispose()
                Next
            Next
        Finally
            ' Runs even when an assert fails, so later tests neither feed this handler nor find
            ' frmMain or the login form still open.
            RemoveHandler Application.ThreadException, onError
            If main IsNot Nothing Then main.Close()
            login.Dispose()
        End Try
        ' Failures are gathered and asserted once, so every menu item is tried before the test
        ' fails.
        Assert.Empty(failed)
    End Sub

    ''' <summary>
    ''' frmlogin.ShowmeGetAccess, the gate the AML settings screen's Edit and Delete ask: the signed-in user logs in
    ''' again in a dialog, and passes when the level is high enough. An Admin may edit AML settings, a Viewer is refused.
    ''' </summary>
    <Fact>
    Public Sub AmlSettingsEditGateLetsAdminInAndRefusesViewer()
        Dim admin = AddUser(NMPApp.UserAcess.Admin), viewer = AddUser(NMPApp.UserAcess.Viewer)
        ' These shared fields of frmlogin are changed here and restored in Finally, because other
        ' tests in the collection read them.
        Dim startup = frmlogin.StartupComplete, first = frmlogin.Firstuser, last = frmlogin.LastUser
        frmlogin.StartupComplete = True ' the back office is already open
        frmlogin.Firstuser = New DAL.OBJ.AnUser With {.UserID = "x", .AccessLevel = NMPApp.UserAcess.Viewer}
        Try
            Dim errorShown = ""
            ' ShowmeGetAccess shows a modal login and blocks, while the timer's ticks still run
            ' inside that modal loop. On the first tick that finds the dialog, the timer stops and
            ' types the user. If the dialog is still visible afterwards, the login was refused:
            ' the error text is kept and Cancel lets the call return. errorShown is cleared on
            ' every call.
            Dim ask = Function(user As String) As Boolean
                          errorShown = ""
                          Dim tm As New Timer With {.Interval = 200}
                          AddHandler tm.Tick, Sub()
                                                  Dim dlg = Application.OpenForms.OfType(Of frmlogin)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                  If dlg Is Nothing Then Return
                                                  tm.Stop()
                                                  TypeAndOk(dlg, user, "pw1")
                                                  If Not dlg.IsDisposed AndAlso dlg.Visible Then
                                                      errorShown = dlg.Controls.Find("lblError", True).Single().Text
                                                      CType(dlg.Controls.Find("Cancel", True).Single(), Button).PerformClick()
                                                  End If
                                              End Sub
                          tm.Start()
                          Try
                              Return frmlogin.ShowmeGetAccess(NMPApp.UserAcess.Edit_AMLSettings)
                          Finally
                              ' Disposing the timer here keeps a leftover timer from typing into
                              ' the next call's dialog.
                              tm.Dispose()
                          End Try
                      End Function
            Assert.True(ask(admin))
            Assert.Equal("", errorShown)
            Assert.False(ask(viewer))
            Assert.Equal("Insufficient Access Rights", errorShown)
        Finally
            frmlogin.StartupComplete = startup : frmlogin.Firstuser = first : frmlogin.LastUser = last
        End Try
    End Sub

    ''' <summary>
    ''' frmlogin.ShowmeGetAccess with the secret key flag, the gate the jackpot links' EGM delete asks: Shift+F5 pressed
    ''' in the dialog, then a login high enough, comes back in the flag, so the later deletes ask no more.
    ''' </summary>
    <Fact>
    Public Sub AccessGateReportsTheSecretKeyPressedInItsDialog()
        Dim admin = AddUser(NMPApp.UserAcess.Admin)
        Dim startup = frmlogin.StartupComplete, first = frmlogin.Firstuser, last = frmlogin.LastUser
        frmlogin.StartupComplete = True ' the back office is already open
        frmlogin.Firstuser = New DAL.OBJ.AnUser With {.UserID = "x", .AccessLevel = NMPApp.UserAcess.Viewer}
        Try
            Dim pressed = False
            ' The handler is registered before ShowmeGetAccess opens the dialog. Shift+F5 goes to
            ' the user-name box before the login is typed. Closing a dialog that is still visible
            ' keeps a refused login from leaving the call blocked.
            Ui.OnDialog(Of frmlogin)(Sub(dlg)
                                         Ui.Press(dlg.Controls.Find("UsernameTextBox", True).Single(), Keys.Shift Or Keys.F5)
                                         TypeAndOk(dlg, admin, "pw1")
                                         If Not dlg.IsDisposed AndAlso dlg.Visible Then dlg.Close()
                                     End Sub)
            Assert.True(frmlogin.ShowmeGetAccess(NMPApp.UserAcess.Cleanup, pressed))
            Assert.True(pressed)
        Finally
            frmlogin.StartupComplete = startup : frmlogin.Firstuser = first : frmlogin.LastUser = last
        End Try
    End Sub
End Class
