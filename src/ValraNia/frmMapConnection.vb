' This form edits how raw input lines for one connection are mapped into message parts, and it
' lets the user test the mapping by decoding a sample line. The connection constructor fills the
' decode box with a sample line. It then builds a Decoder that shares the form's mapping control,
' so decoding follows the tree the user is editing. On load, the decoder is initialised and its
' map list is handed to the control. Toolbar buttons edit and save tree nodes, add decoded rows to
' the grid, export or import map items as XML, and open an import file in Notepad.
Imports System.Collections.Generic
Imports System.IO
Imports CyroRo
Imports CR.Bytes
Imports DevExpress.XtraEditors.Repository
Public Class frmMapConnection
    ''' <summary>
    ''' The connection being mapped, set only by the parameterised constructor; every toolbar
    ''' handler and the decoder rely on it.
    ''' </summary>
    Dim _con As DAL.OBJ.AMConnection

    ''' <summary>
    ''' This decoder is created in the constructor and initialised in Load, so Decode must not run
    ''' before Load.
    ''' </summary>
    Dim _decoder As Decoder

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        barDecodeString.EditValue = "Timestamp 24/06/2025 10:55 AM; Msg #413; TOTI Ticket barcode 6240761750762529, Number 500 for amount 14 from EGM 3301 - PRINTED (S7000)"
        barDecodeString.EditValue = "Timestamp 23 / 6 / 2025 02: 02 PM; Msg #413; TOTI Ticket barcode 4797321750687340, Number 1516 for amount .2 from EGM 0208 - PRINTED (S7000)"
  
    End Sub
    ''' <summary>
    ''' The sample is taken from the connection before the connection is stored, and the decoder is
    ''' built after InitializeComponent so that it receives the form's mapping control dbc.
    ''' </summary>
    Public Sub New(ByVal con As DAL.OBJ.AMConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        barDecodeString.EditValue = "Timestamp 23 / 6 / 2025 02: 02 PM; Msg #413; TOTI Ticket barcode 4797321750687340, Number 1516 for amount .2 from EGM 0208 - PRINTED (S7000)"
        barDecodeString.EditValue = Finddntext(con)
        _con = con
        Me.Text = "Map Input " & _con.AMName
        _decoder = New Decoder(con, dbc)
    End Sub
    ''' <summary>
    ''' Returns a sample input line for testing. For file input, only the first file that GetFiles
    ''' returns for the import pattern is read, and the line after its first line is used, on the
    ''' assumption that the first line is a header.
    ''' </summary>
    Function Finddntext(ByVal con As DAL.OBJ.AMConnection) As String
        Dim Smpl As String = ""

        If con.InputType = NMPApp.ConInputTypes.File Then
            Dim di As System.IO.DirectoryInfo
            di = New System.IO.DirectoryInfo(con.ImportDirectory)
            Dim files() As System.IO.FileInfo
            files = di.GetFiles(con.ImportFilePattern)
            Dim fil1 As System.IO.FileInfo
            For Each fil1 In files
                ' Skip(1) with FirstOrDefault yields Nothing for a file with fewer than two lines.
                ' In VB, Nothing compares equal to "", so the check below treats it the same as an
                ' empty result.
                smpl = IO.File.ReadLines(fil1.FullName).Skip(1).FirstOrDefault()

                Exit For
            Next
        End If

        ' This fallback is used when the connection is not file input, no file matches the
        ' pattern, or the first matching file has fewer than two lines.
        If smpl = "" Then
            smpl = "Timestamp 23 / 6 / 2025 02: 02 PM; Msg #413; TOTI Ticket barcode 4797321750687340, Number 1516 for amount .2 from EGM 0208 - PRINTED (S7000)"
        End If
        Return smpl
    End Function
    ''' <summary>
    ''' A decoder that takes its mapping from the form's live mapping control when one exists, so
    ''' decode tests use unsaved edits in the tree.
    ''' </summary>
    Public Class Decoder
        Inherits CyroRo.ServiceFuncs.InputConHandler.MsgDataDecoderGeneric(Of CyroRo.ServiceFuncs.InputConHandler.MappingObject)
        ''' <summary>
        ''' This may be Nothing, in which case MAPList falls back to the base list.
        ''' </summary>
        Private _dbc As MappingControls.DbMappControl
        Sub New(ByVal amcon As DAL.OBJ.AMConnection, ByVal dbc As MappingControls.DbMappControl)
            MyBase.New(amcon)
            _dbc = dbc
        End Sub
        ''' <summary>
        ''' Exposes the base class list directly, ignoring the mapping control, for callers that
        ''' need the decoder's own items.
        ''' </summary>
        Public ReadOnly Property RawList As List(Of MsgDecoding.MapItemHolder)
            Get
                Return _lst
            End Get
        End Property

        ''' <summary>
        ''' Prefers the control's MapList and returns _lst only when there is no control or the
        ''' control's list is Nothing.
        ''' </summary>
        Public Overrides ReadOnly Property MAPList As System.Collections.Generic.List(Of MsgDecoding.MapItemHolder)
            Get

                Dim itms As IList
                If _dbc IsNot Nothing Then
                    itms = _dbc.MapList

                End If
                If itms Is Nothing Then
                    Return _lst
                End If
                Return itms
            End Get
        End Property
    End Class

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The shared item builder is assigned before the decoder is initialised and the control is
        ' loaded with the decoder's map list.
        MsgDecoding.MapItemHolder.Builder = CyroRo.ServiceFuncs.InputConHandler.MapBuilder.Inst
        _decoder.Init()
        dbc.Loadme(DAL.Serv.MapItemSv.Inst, DAL.Serv.AMConnectionSv.Inst, GetType(NMPApp.MessageParts), _con, _decoder.MAPList)

        ' Decoded rows accumulate in this list, and bardecode casts DataSource back to List(Of
        ' MappingObject), so it must stay that type.
        ServiceFuncs_InputConHandler_InputDataBindingSource.DataSource = New List(Of ServiceFuncs.InputConHandler.MappingObject)
    End Sub

    ''' <summary>
    ''' Grows toward limit as actval rises. For example, limit 10 and actval 10 give 10 - 10*e^-1,
    ''' about 6.32, and actval 0 gives 0.
    ''' </summary>
    Private Function GetlimitedValue(ByVal limit As Integer, ByVal actval As Long) As Double
        Dim idx = Math.Exp((-actval / limit))
        Return limit - (limit * idx)
    End Function
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BaraddNode.ItemClick
        dbc.TVB.AddNode(Nothing, _con)
    End Sub

    Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        dbc.TVB.SaveAll()
        MsgBox("Mapping Saved")
    End Sub

    Private Sub BarAddTop_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAddTop.ItemClick
        dbc.TVB.AddToplevelNode(_con)
    End Sub

    Private Sub BarDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarDelete.ItemClick
        If MsgBox("Are you sure", vbOKCancel) = vbOK Then
            dbc.TVB.DeleteNode(Nothing)
        End If
    End Sub

    Private Sub barDecodeString_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barDecodeString.ItemClick

    End Sub

    ''' <summary>
    ''' Decodes the text in the edit box with the current mapping and appends the result as a grid
    ''' row. A Nothing result adds nothing.
    ''' </summary>
    Private Sub bardecode_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bardecode.ItemClick
        Dim itm = CStr(barDecodeString.EditValue)
        Dim res = _decoder.Decode(New ByteAppender(itm))
        If res IsNot Nothing Then
            CType(ServiceFuncs_InputConHandler_InputDataBindingSource.DataSource, List(Of ServiceFuncs.InputConHandler.MappingObject)).Add(res)
            GridView1.RefreshData()
        End If
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        If MsgBox("Do you wish to save changes ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            dbc.TVB.SaveAll()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports the stored map items of this connection to XML in a MapFiles folder under the
    ''' document path, creating the folder first if it is missing.
    ''' </summary>
    Private Sub BarSerialise_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSerialise.ItemClick
        Dim lst As List(Of DAL.OBJ.MapItem) = DAL.Serv.MapItemSv.Inst.GetMapItems(_con)
        Dim st = New NMPApp.AmRegistry().DocumentPath

        Dim pathstring = Path.Combine(st, "MapFiles")
        Dim di = New DirectoryInfo(pathstring)
        If Not di.Exists() Then
            Directory.CreateDirectory(pathstring)
        End If
        Dim sfd = New SaveFileDialog
        sfd.InitialDirectory = pathstring
        sfd.FileName = _con.AMName & "MapItems.xml"
        If sfd.ShowDialog = DialogResult.OK Then
            DAL.OBJ.MapItem.Serialise(sfd.FileName, lst)
        End If
    End Sub
    ''' <summary>
    ''' Imports map items from XML. If items already exist, the user may cancel, replace them (all
    ''' are deleted first), or otherwise keep them alongside the imported ones.
    ''' </summary>
    Private Sub BarDserialise_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarDserialise.ItemClick
        Dim st = New NMPApp.AmRegistry().DocumentPath

        Dim pathstring = Path.Combine(st, "MapFiles")
        Dim di = New DirectoryInfo(pathstring)
        If Not di.Exists() Then
            Directory.CreateDirectory(pathstring)
        End If
        Dim sfd = New OpenFileDialog
        sfd.InitialDirectory = pathstring
        sfd.FileName = _con.AMName & "MapItems.xml"
        If sfd.ShowDialog = DialogResult.OK Then
            Dim existingList = DAL.Serv.MapItemSv.Inst.GetMapItems(_con)

            If existingList.Count > 0 Then
                Dim chooseForm As New frmChooseMapImport
                chooseForm.ShowDialog()
                If chooseForm.Choice = frmChooseMapImport.ImportChoices.Cancel Then
                    Exit Sub
                ElseIf chooseForm.Choice = frmChooseMapImport.ImportChoices.Replace Then
                    For Each oldItem In existingList
                        DAL.Serv.MapItemSv.Inst.Delete(oldItem)
                    Next
                End If

            End If
            Dim lst = DAL.OBJ.MapItem.Desrialise(sfd.FileName, _con)

            ' Maps each item's key from the file to its imported item. If a key is duplicated, the
            ' first item with that key is kept.
            Dim oldIdtoMapItem As New Dictionary(Of Integer, DAL.OBJ.MapItem)
            For Each itm In lst
                If Not oldIdtoMapItem.ContainsKey(itm.OldPrimaryKey) Then
                    oldIdtoMapItem.Add(itm.OldPrimaryKey, itm)

                End If
                ' A child is re-pointed to the parent's PrimaryKey only when the parent appeared
                ' earlier in the list and was already saved. Otherwise MapParent_ID keeps the
                ' value from the file.
                If oldIdtoMapItem.ContainsKey(itm.MapParent_ID) Then
                    itm.MapParent_ID = oldIdtoMapItem(itm.MapParent_ID).PrimaryKey
                End If

                DAL.Serv.MapItemSv.Inst.SaveObject(itm)
            Next

            ' After the import, the decoder is re-initialised and the control reloaded with
            ' RawList rather than MAPList, and previously decoded grid rows are cleared.
            _decoder.Init()
            dbc.Loadme(DAL.Serv.MapItemSv.Inst, DAL.Serv.AMConnectionSv.Inst, GetType(NMPApp.MessageParts), _con, _decoder.RawList)

            ServiceFuncs_InputConHandler_InputDataBindingSource.DataSource = New List(Of ServiceFuncs.InputConHandler.MappingObject)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a file from the import directory and view it in Notepad to choose sample
    ''' text.
    ''' </summary>
    Private Sub barOpenfile_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barOpenfile.ItemClick
        Dim sfd = New OpenFileDialog
        sfd.InitialDirectory = _con.ImportDirectory
        If sfd.ShowDialog = DialogResult.OK Then
            Process.Start(New ProcessStartInfo With {.FileName = "notepad.exe", .Arguments = sfd.FileName})
        End If
    End Sub
End Class
