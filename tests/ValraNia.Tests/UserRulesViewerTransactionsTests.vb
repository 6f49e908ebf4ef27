Imports System.Data.SqlClient
Imports ValraNia

''' <summary>
''' Users: a list screen stores a row only when it passes the rules its class declares; the login form with an
''' empty user; the message viewer with the default (empty) Log File Path; a member's All Transactions.
''' </summary>
<Collection("Back office")>
Public Class UserRulesViewerTransactionsTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function UserRows(id As String) As Integer
        Return CInt(Db.Scalar("SELECT COUNT(*) FROM AnUsers WHERE UserID = @u", New SqlParameter("@u", id)))
    End Function

    ''' <summary>
    ''' Users ▸ Add shows a new row and stores nothing; a user id typed alone and left by Tab shows AnUser's rule
    ''' ("Please enter a password"), is still not stored and the grid goes on to the next cell; the password stores the
    ''' user, once.
    ''' </summary>
    <Fact>
    Public Sub UserAddedOnUsersIsStoredOnlyOnceItHasItsPassword()
        Dim id = "nu" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim before = CInt(Db.Scalar("SELECT COUNT(*) FROM AnUsers"))
        Using frm As New frmUsers(New DAL.OBJ.AnUser With {.UserID = "admin", .AccessLevel = NMPApp.UserAcess.GaldaTiaAdmin})
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            Assert.Equal(before, CInt(Db.Scalar("SELECT COUNT(*) FROM AnUsers")))
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CObj(frm.Controls.Find("GridControl1", True).Single()).MainView
            Dim added = Assert.IsType(Of DAL.OBJ.AnUser)(view.GetRow(view.FocusedRowHandle))
            Assert.True(added.IsNew)
            Dim shown = ""
            Ui.OnDialog(Of Form)(Sub(dlg)
                                     shown = CStr(dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dlg))
                                     dlg.Close()
                                 End Sub)
            Dim dgv = view.GridControl.Controls.OfType(Of DataGridView)().Single()
            dgv.CurrentCell = dgv.CurrentRow.Cells.Cast(Of DataGridViewCell)().Single(Function(c) DirectCast(dgv.Columns(c.ColumnIndex).Tag, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "UserID")
            Dim idCol = dgv.CurrentCell.ColumnIndex
            dgv.BeginEdit(True)
            dgv.EditingControl.Text = id
            Ui.Press(dgv.EditingControl, Keys.Tab)
            For waited = 0 To 50
                If shown <> "" Then Exit For
                Threading.Thread.Sleep(100) : Application.DoEvents()
            Next
            Assert.Equal("Please enter a password", shown)
            Assert.Equal(id, added.UserID)
            Assert.Equal(idCol + 1, dgv.CurrentCell.ColumnIndex)
            Assert.Equal(0, UserRows(id))
            view.SetRowCellValue(view.FocusedRowHandle, view.Columns.Single(Function(c) c.FieldName = "DecryptedPassword"), "pw7")
            Assert.Equal(1, UserRows(id))
            Assert.Equal(before + 1, CInt(Db.Scalar("SELECT COUNT(*) FROM AnUsers")))
            Assert.Equal("pw7", DAL.Serv.AnUserSv.Inst.Getall.Single(Function(u) u.UserID = id).DecryptedPassword)
        End Using
    End Sub

    ''' <summary>
    ''' With a blank AnUsers row stored (no user id, no password, as the Users screen once left one), OK with empty
    ''' fields shows "User name or password not found" and the form stays open.
    ''' </summary>
    <Fact>
    Public Sub LoginWithEmptyFieldsShowsItsMessageBesideABlankUser()
        Dim blank As New DAL.OBJ.AnUser
        Assert.True(DAL.Serv.AnUserSv.Inst.SaveObject(blank))
        Dim login As New frmlogin
        Try
            login.Show()
            CType(login.Controls.Find("OK", True).Single(), Button).PerformClick()
            Assert.Equal("User name or password not found", login.Controls.Find("lblError", True).Single().Text)
            Assert.True(login.Visible)
            Assert.Empty(Application.OpenForms.OfType(Of frmMain)())
        Finally
            login.Dispose()
            DAL.Serv.AnUserSv.Inst.Delete(blank)
        End Try
    End Sub

    ''' <summary>
    ''' Service ▸ Message Viewer with an empty Log File Path: Connect runs the worker, which deletes the old logs in
    ''' the folder its lines go to (the current folder); Disconnect stops it.
    ''' </summary>
    <Fact>
    Public Sub MessageViewerConnectsWithAnEmptyLogPathAndDeletesOldLogsThere()
        Dim reg As New NMPApp.AmRegistry
        Dim path = reg.LogFilePath
        Dim old = IO.Path.Combine(Environment.CurrentDirectory, "NMPLog_20000101.txt")
        IO.File.WriteAllText(old, "old")
        IO.File.SetLastWriteTime(old, #1/1/2000#)
        reg.LogFilePath = ""
        Try
            Using frm As New frmMessageViewer
                frm.Show()
                Try
                    Ui.Item(frm, "Connect").PerformClick()
                    Dim waited = 0
                    While IO.File.Exists(old) AndAlso waited < 30000
                        Application.DoEvents() : Threading.Thread.Sleep(100) : waited += 100
                    End While
                    Assert.False(IO.File.Exists(old))
                    Assert.True(IO.File.Exists(CyroRo.Logging.NMLogger.Inst.GetChangingFileName(Now, "")))
                    Ui.Item(frm, "Disconnect").PerformClick()
                Finally
                    frm.Close()
                End Try
            End Using
        Finally
            reg.LogFilePath = path
            IO.File.Delete(old)
        End Try
    End Sub

    ''' <summary>Members ▸ a member ▸ View Member All Transactions lists that member's meter rows, not another's.</summary>
    <Fact>
    Public Sub MemberAllTransactionsListsThatMembersRows()
        Dim mine = AddMemberWithRows(2), other = AddMemberWithRows(1)
        Using frm As New frmMembers
            frm.Show()
            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = CObj(frm.Controls.Find("TempMemberBPGridControl", True).Single()).MainView
            gv.FocusedRowHandle = -1
            gv.FocusedRowHandle = Enumerable.Range(0, gv.RowCount).Single(Function(i) CStr(gv.GetRowCellValue(i, "MemberId")) = mine.Item1)
            Ui.Click(frm, "View Member All Transactions")
            Dim trans = Application.OpenForms.OfType(Of frmMemberAllTransactions)().Single()
            Try
                Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CObj(trans.Controls.Find("GridControl1", True).Single()).MainView
                Dim sessions = Enumerable.Range(0, view.DataRowCount).Select(Function(i) CLng(view.GetRowCellValue(i, "MemberSession_ID"))).ToList()
                Assert.Equal({mine.Item2, mine.Item2}, sessions)
            Finally
                trans.Close()
            End Try
        End Using
    End Sub

    ''' <summary>A named member with one session today and n WatchGroupDatas rows of it; its MemberId and session key.</summary>
    Private Shared Function AddMemberWithRows(n As Integer) As Tuple(Of String, Long)
        Dim member = "at" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim tm = CLng(Db.Scalar("INSERT INTO TempMembers (MemberId, Member_Name, TimeAdded, TimeLastUpdate) VALUES (@m, 'All Trans', @a, @t); SELECT SCOPE_IDENTITY()",
                                New SqlParameter("@m", member), New SqlParameter("@a", Now.AddHours(-1)), New SqlParameter("@t", Now)))
        Dim ms = CLng(Db.Scalar("INSERT INTO TempMemberSessions (TempMember_ID, MemberId, MemberName, CardTimeStart, Turnover, Games_Played) VALUES (@tm, @m, 'All Trans', @t, 100, 4); SELECT SCOPE_IDENTITY()",
                                New SqlParameter("@tm", tm), New SqlParameter("@m", member), New SqlParameter("@t", Now.AddMinutes(-30))))
        For i = 1 To n
            Db.Scalar("INSERT INTO WatchGroupDatas (MemberSession_ID, UpdateTime, Turnover, Games_Played) VALUES (@s, @t, 50, 2)",
                      New SqlParameter("@s", ms), New SqlParameter("@t", Now.AddMinutes(-i)))
        Next
        Return Tuple.Create(member, ms)
    End Function
End Class
