Imports System.Data.SqlClient
Imports ValraNia

''' <summary>Values chosen from lookup lists in grids and edit forms reach the rows and readers that use them.</summary>
<Collection("Back office")>
Public Class LookupChoiceTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' Output Connections: Add, then a key on the output column opens its list of types by their text; what is typed
    ''' picks the item whose text begins with it all, Escape leaves the type as it was, Return stores the picked one
    ''' in the connection's AMConnections row. Text typed into a number column is refused, the row keeps its value.
    ''' </summary>
    <Fact>
    Public Sub OutputTypePickedInTheGridIsStoredAndTextInANumberIsRefused()
        Dim con As DAL.OBJ.AMConnection
        Using frm As New frmOutputConnections
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            con = DirectCast(frm.GridView.GetFocusedRow(), DAL.OBJ.AMConnection)
            Dim first = con.OutputType
            Dim lb = OpenCell(frm.GridView, "OutputType", "W"c)
            Ui.Type(lb, "eb")
            Ui.Press(lb, Keys.Escape)
            Assert.Equal(first, con.OutputType)
            lb = OpenCell(frm.GridView, "OutputType", "W"c)
            Ui.Type(lb, "eb Output With No PDF")
            Assert.Equal("Web Output With No PDF", lb.SelectedItem.ToString())
            Assert.Equal(first, con.OutputType) ' stored when the list closes
            Ui.Press(lb, Keys.Enter)
            Assert.Null(OpenCell(frm.GridView, "RegularWaitSecs", Nothing)) ' a number column is typed into, it has no list
            Dim dgv = Grid(frm.GridView)
            dgv.EditingControl.Text = "soon"
            dgv.EndEdit()
            Assert.Equal("300", CStr(dgv.CurrentCell.Value))
        End Using
        Dim row = Function(col As String) Db.Scalar("SELECT " & col & " FROM AMConnections WHERE AMConnection_ID = @k", New SqlParameter("@k", con.PrimaryKey))
        Assert.Equal(CInt(NMPApp.Output.OutputTypes.Web_Output_With_No_PDF), CInt(row("ConType")))
        Assert.Equal(300, CInt(row("RegularWaitSecs")))
    End Sub

    ''' <summary>
    ''' Scheduled Reports: two of three users checked in a member summary's Users on its edit form are saved; opened
    ''' again the form shows those two checked, and its Test report mails them and not the third.
    ''' </summary>
    <Fact>
    Public Sub UsersCheckedOnAReportAreTheOnesItsTestReportMails()
        Dim box = IO.Path.Combine(Environment.GetEnvironmentVariable("BACKEND_SMTP_DIR"), "box", "new")
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim users = {"a", "b", "c"}.Select(Function(u) u & tag & "@venue.test").ToArray()
        For Each u In users
            Db.Scalar("INSERT INTO AnUsers (UserID, EmailAddress, AccessLevel, ShouldRecieveEmail) VALUES (@u, @u, 0, 1)", New SqlParameter("@u", u))
        Next
        Dim shown As String() = Nothing, failed As String = Nothing
        Using frm As New frmEReports
            frm.Show()
            Ui.Click(frm, "Add Scheduled Report")
            frm.GridView.SetRowCellValue(frm.GridView.FocusedRowHandle, frm.GridView.Columns.Single(Function(c) c.FieldName = "ERepType"), NMPApp.Report.ReportTypes.memSummary)
            Ui.OnDialog(Of frmGridReportAddEdit)(Sub(dlg)
                                                     Try
                                                         Ui.Enter(dlg, "ERNameTextEdit", "Users " & tag)
                                                         dlg.ValidateChildren()
                                                         Dim cl = UserList(dlg)
                                                         For Each u In users.Take(2) : cl.SetItemChecked(cl.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = u), True) : Next
                                                         cl.FindForm().Close()
                                                         Ui.Click(dlg, "Save")
                                                     Catch ex As Exception
                                                         failed = ex.ToString()
                                                     End Try
                                                     If dlg.Visible Then dlg.Close()
                                                 End Sub)
            Ui.Click(frm, "Edit")
            Dim view = frm.GridView
            view.FocusedRowHandle = Enumerable.Range(0, view.RowCount).Single(Function(h) CStr(view.GetRowCellValue(h, "ERName")) = "Users " & tag)
            Ui.OnDialog(Of frmGridReportAddEdit)(Sub(dlg)
                                                     Try
                                                         Dim cl = UserList(dlg)
                                                         shown = cl.CheckedItems.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
                                                         cl.FindForm().Close()
                                                         Ui.Click(dlg, "Test report")
                                                     Catch ex As Exception
                                                         failed = ex.ToString()
                                                     End Try
                                                     If dlg.Visible Then dlg.Close()
                                                 End Sub)
            Ui.Click(frm, "Edit")
        End Using
        Assert.Null(failed)
        Assert.Equal(users.Take(2), shown)
        Dim mails As String() = {}
        For waited = 0 To 60
            If IO.Directory.Exists(box) Then mails = IO.Directory.GetFiles(box).Select(Function(f) IO.File.ReadAllText(f)).Where(Function(t) t.Contains(tag)).ToArray()
            If users.Take(2).All(Function(u) mails.Any(Function(m) m.Contains(u))) Then Exit For
            Threading.Thread.Sleep(500) : Application.DoEvents()
        Next
        Threading.Thread.Sleep(500)
        For Each f In Application.OpenForms.OfType(Of Form)().Where(Function(x) x.Modal).ToList() ' the "Message Sent" box
            f.BeginInvoke(Sub() f.Close())
        Next
        Assert.True(users.Take(2).All(Function(u) mails.Any(Function(m) m.Contains(u))), mails.Length & " mails")
        Assert.DoesNotContain(mails, Function(m) m.Contains(users(2)))
    End Sub

    Private Shared Function Grid(view As DevExpress.XtraGrid.Views.Grid.GridView) As DataGridView
        Return view.GridControl.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>On the focused row's cell of field, a key starts editing (F2 where key is Nothing); gives the list that
    ''' opens, if any.</summary>
    Private Shared Function OpenCell(view As DevExpress.XtraGrid.Views.Grid.GridView, field As String, key As Char) As ListBox
        Dim dgv = Grid(view)
        Dim col = dgv.Columns.Cast(Of DataGridViewColumn)().Single(Function(c) DirectCast(c.Tag, DevExpress.XtraGrid.Columns.GridColumn).FieldName = field)
        dgv.CurrentCell = dgv.Rows(dgv.CurrentCell.RowIndex).Cells(col.Index)
        If key = Nothing Then Ui.Press(dgv, Keys.F2) Else Ui.Type(dgv, key)
        Return Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Visible).SelectMany(Function(f) f.Controls.OfType(Of ListBox)()).LastOrDefault()
    End Function

    ''' <summary>Opens the Users editor of the report form: the list of users it shows.</summary>
    Private Shared Function UserList(dlg As Form) As CheckedListBox
        Dim edit As Object = dlg.Controls.Find("UserIdsCheckedComboBoxEdit", True).Single()
        edit.ShowPopup()
        Return Application.OpenForms.OfType(Of Form)().SelectMany(Function(f) f.Controls.OfType(Of CheckedListBox)()).Last()
    End Function
End Class
