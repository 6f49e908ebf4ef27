' What a user does on a screen: types into an editor, clicks a bar item by its caption, answers a dialog.
Friend Module Ui
    Sub Enter(frm As Control, editor As String, value As Object)
        Dim c As Object = frm.Controls.Find(editor, True).Single()
        c.Focus()
        c.EditValue = value
    End Sub

    Sub Click(frm As Control, caption As String)
        Dim it = Items(frm).First(Function(i) i.Text = caption)
        Assert.True(it.Enabled, caption & " is disabled")
        it.PerformClick()
    End Sub

    ''' <summary>The toolbar or menu item of a form that shows the given caption.</summary>
    Function Item(c As Control, caption As String) As ToolStripItem
        Return Items(c).FirstOrDefault(Function(i) i.Text = caption)
    End Function

    Private Iterator Function Items(c As Control) As IEnumerable(Of ToolStripItem)
        For Each s As ToolStrip In c.Controls.OfType(Of ToolStrip)()
            For Each i In s.Items.OfType(Of ToolStripItem)()
                Yield i
                Dim dd = TryCast(i, ToolStripDropDownItem)
                If dd IsNot Nothing Then
                    For Each d In dd.DropDownItems.OfType(Of ToolStripItem)() : Yield d : Next
                End If
            Next
        Next
        For Each k As Control In c.Controls
            For Each i In Items(k) : Yield i : Next
        Next
    End Function

    ''' <summary>On the focused row, chooses the item shown as text in the list of the column's lookup editor.</summary>
    Sub Pick(view As DevExpress.XtraGrid.Views.Grid.GridView, field As String, text As String)
        Dim col = view.Columns.Single(Function(c) c.FieldName = field), lk As Object = col.ColumnEdit
        Assert.True(lk.DataSource IsNot Nothing, field & " lists nothing")
        Dim it = DirectCast(lk.DataSource, IEnumerable).Cast(Of Object)().Single(Function(i) CStr(CallByName(i, lk.DisplayMember, CallType.Get)) = text)
        view.SetRowCellValue(view.FocusedRowHandle, col, If(lk.ValueMember = "", it, CallByName(it, lk.ValueMember, CallType.Get)))
    End Sub

    ''' <summary>A key pressed on c as the message loop hands it on: down (a dialog key such as Tab first to the
    ''' form's key handling), its character if it has one, up.</summary>
    Sub Press(c As Control, key As Keys, Optional ch As Char = Nothing)
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each m In {&H100, &H102, &H101} ' WM_KEYDOWN, WM_CHAR, WM_KEYUP
            If c.IsDisposed Then Exit For ' a key that ends an edit closes its editor
            If m = &H102 AndAlso ch = Nothing Then Continue For
            Dim msg = Message.Create(c.Handle, m, New IntPtr(If(m = &H102, AscW(ch), CInt(key))), IntPtr.Zero)
            If Not c.PreProcessMessage(msg) Then wndProc.Invoke(c, {msg})
        Next
    End Sub

    ''' <summary>Types text on c, a key a character.</summary>
    Sub Type(c As Control, text As String)
        For Each ch In text : Press(c, CType(AscW(Char.ToUpperInvariant(ch)), Keys), ch) : Next
    End Sub

    ''' <summary>Runs act on the modal T that the next step opens (ShowDialog blocks the test's thread); closes another.</summary>
    Sub OnDialog(Of T As Form)(act As Action(Of T))
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                Dim dlg = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                If dlg Is Nothing Then Return
                                tm.Dispose()
                                If TypeOf dlg Is T Then act(dlg) Else dlg.Close()
                            End Sub
        tm.Start()
    End Sub
End Module
