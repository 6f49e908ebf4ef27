Imports ValraNia

''' <summary>
''' The back office's start: frmlogin checks the typed user against the AnUser table, opens frmMain, and each item of
''' frmMain's menus opens its screen as frmMain's MDI child. (frmlogin starts frmMain once a program: one test.)
''' </summary>
Public Class LoginTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function AddUser() As String
        Dim id = "op" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim u As New DAL.OBJ.AnUser With {.UserID = id, .DecryptedPassword = "pw1", .AccessLevel = NMPApp.UserAcess.Admin}
        Assert.True(DAL.Serv.AnUserSv.Inst.SaveObject(u))
        Return id
    End Function

    Private Shared Sub TypeAndOk(frm As frmlogin, user As String, pwd As String)
        CType(frm.Controls.Find("UsernameTextBox", True).Single(), TextBox).Text = user
        CType(frm.Controls.Find("PasswordTextBox", True).Single(), TextBox).Text = pwd
        CType(frm.Controls.Find("OK", True).Single(), Button).PerformClick()
    End Sub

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
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(o, e) failed.Add(current & ": " & e.Exception.Message)
        AddHandler Application.ThreadException, onError
        Dim main As frmMain = Nothing
        Try
            TypeAndOk(login, id, "wrong")
            Assert.Empty(Application.OpenForms.OfType(Of frmMain)())
            Assert.Equal("User name or password not found", login.Controls.Find("lblError", True).Single().Text)

            TypeAndOk(login, id, "pw1")
            main = Application.OpenForms.OfType(Of frmMain)().Single()
            Assert.Equal(id, frmlogin.LastUser.UserID)
            Assert.False(login.Visible)

            Dim items As New List(Of ToolStripItem)
            For Each s In main.Controls.OfType(Of ToolStrip)()
                AllItems(s.Items, items)
            Next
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
                For Each c In main.MdiChildren
                    c.Dispose()
                Next
            Next
        Finally
            RemoveHandler Application.ThreadException, onError
            If main IsNot Nothing Then main.Close()
            login.Dispose()
        End Try
        Assert.Empty(failed)
    End Sub
End Class
