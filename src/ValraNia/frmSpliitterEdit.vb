' A dialog edits one splitter record bound through SplitterBindingSource and lets the user test
' the settings on sample text. The constructor binds either a new Splitter or the object returned
' by DBCloneMe on the one passed in. The edit button copies the bound values into that original
' and saves through the splitter service. Changing the type writes it into the bound object and
' shows or hides the start and end fields. The split button builds a working splitter from the
' bound settings, feeds it the sample text and lists the messages it returns.
Imports CyroRo.ServiceFuncs
Imports SQLLib
Public Class frmSpliitterEdit

    ''' <summary>
    ''' The object the caller passed in, or Nothing when a new splitter is being created; barEdit
    ''' copies into it only when it is not Nothing.
    ''' </summary>
    Private _OldSplitter As DAL.OBJ.Splitter

    Public Sub New(ByVal Splitter As DAL.OBJ.Splitter)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _OldSplitter = Splitter
        ' With no splitter given, a new one is bound and _OldSplitter stays Nothing, so saving
        ' skips the copy-back step.
        If Splitter Is Nothing Then
            Splitter = New DAL.OBJ.Splitter
            SplitterBindingSource.DataSource = Splitter
            setvisible(Splitter.SplitterType)
        Else

            SplitterBindingSource.DataSource = Splitter.DBCloneMe()
            ' GetSplitter reads the object just bound above, so the visible fields follow the
            ' bound copy's type.
            setvisible(GetSplitter.SplitterType)
        End If
    End Sub


    Private Sub frmCountMeEventEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without the control box, the bar buttons are the way to close the form, and each of them
        ' sets DialogResult first.
        ControlBox = False
        Dim cedit As New CRD.EditorBuilder
        cedit.SetService(DAL.Serv.SplitterSv.Inst)
        cedit.BuildEnumLookupandSpins(Of DAL.OBJ.Splitter)(LayoutControlGroup2)

        ' This fills txtAscii once from the initial sample text; later it is refreshed only by
        ' barGetAsciiVals, since the TextChanged handler is empty.
        getasciitext()

    End Sub
    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub barEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick
        Dim s As DAL.OBJ.Splitter

        ' EndEdit pushes any pending editor value into the bound object, so IsValid and the save
        ' see the last field the user changed.
        SplitterBindingSource.EndEdit()
        s = DirectCast(SplitterBindingSource.DataSource, DAL.OBJ.Splitter)
        If (s.IsValid) Then
            If Not _OldSplitter Is Nothing Then
                s.DBCopymeToTarget(_OldSplitter)
            End If
            DAL.Serv.SplitterSv.Inst.SaveObject(s)
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Else
            ' On invalid input the dialog stays open and the splitter object itself is passed to
            ' MsgBox.
            MsgBox(s)
        End If
    End Sub
    Private Function GetSplitter() As DAL.OBJ.Splitter

        Return DirectCast(SplitterBindingSource.DataSource, DAL.OBJ.Splitter)

    End Function

    Private Sub getasciitext()
        ' The current sample text is wrapped in a ByteAppender, and the result of GetAscivalString
        ' is shown in txtAscii.
        Dim b As New CR.Bytes.ByteAppender(txtSplitSource.Text)
        txtAscii.Text = b.GetAscivalString()
    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtSplitSource.TextChanged

    End Sub

    Private Sub barGetAsciiVals_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barGetAsciiVals.ItemClick
        getasciitext()
    End Sub

    Private Sub barSplit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSplit.ItemClick
        ListBox1.Items.Clear()
        ' Edits are committed first so the test splitter is built from the values currently on
        ' screen, even if they are unsaved.
        SplitterBindingSource.EndEdit()
        Dim sp = InputConHandler.Splitterbase.GetNewSplitter(GetSplitter)
        ' When GetNewSplitter returns Nothing, nothing is reported and the list simply stays
        ' cleared.
        If Not sp Is Nothing Then
            sp.AddBa(New CR.Bytes.ByteAppender(txtSplitSource.Text))
            Dim l = sp.RemoveMessages
            If Not l Is Nothing Then
                For Each ba As CR.Bytes.ByteAppender In l
                    ListBox1.Items.Add(ba.GetString)
                Next
                ' An empty result list and a Nothing result show the same failure message.
                If l.Count = 0 Then
                    MsgBox("Split unsucessful")
                End If
            Else
                MsgBox("Split unsucessful")
            End If
        End If
    End Sub

    Private Sub BarClear_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarClear.ItemClick
        ListBox1.Items.Clear()
    End Sub

    Private Sub SplitterTypeLookUpEdit_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles SplitterTypeLookUpEdit.EditValueChanging
        ' The type is written into the bound object while the value is still changing, so the
        ' layout updates at once.
        Dim st As NMPApp.SplitterTypes = CType(e.NewValue, NMPApp.SplitterTypes)
        GetSplitter.SplitterType = st
        setvisible(st)
    End Sub

    ''' <summary>
    ''' Each of the four handled types sets all four layout items; any other value leaves them as
    ''' they are. For example, StartEndBytes shows both byte fields and hides both character fields.
    ''' </summary>
    Private Sub setvisible(st As NMPApp.SplitterTypes)
        Select Case st
            Case NMPApp.SplitterTypes.SingleByte
                ItemForEndCharacterByte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForStartChars.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForEndChars.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForStartingCharacterByte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Case NMPApp.SplitterTypes.StartEnd
                ItemForEndCharacterByte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForStartChars.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForEndChars.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForStartingCharacterByte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Case NMPApp.SplitterTypes.StartCharsEndByte
                ItemForEndCharacterByte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForStartChars.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForEndChars.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForStartingCharacterByte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Case NMPApp.SplitterTypes.StartEndBytes
                ItemForEndCharacterByte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                ItemForStartChars.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForEndChars.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ItemForStartingCharacterByte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End Select
    End Sub

    Private Sub SplitterTypeLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles SplitterTypeLookUpEdit.EditValueChanged

    End Sub
End Class
