' Lists connections in a grid and lets the user add, edit and map them. A nested helper derived
' from FormGridH loads the list from the connection service, seeds new rows and switches the
' mapping button as the focused row changes. The form exposes its grid, binding source and
' add/delete buttons through IGridForm. Load creates that helper, so every handler using
' _FormgridH needs Load to have run first. Edit opens a dialog chosen by connection type and
' reloads the grid only when that dialog returns OK.
Imports CRD.GridForm
Imports System.Data.SqlClient
Imports NMPApp

Public Class frmInputConnections
    Implements IGridForm
    Private Class Fgh
        Inherits FormGridH(Of DAL.OBJ.AMConnection)
        Public Sub New(ByVal frm As frmInputConnections)
            ' Passes the base class the owning form, the connection service singleton and an empty
            ' editor builder, along with a False flag.
            MyBase.New(frm, DAL.Serv.AMConnectionSv.Inst, New eb, False)
        End Sub
        Private ReadOnly Property frmlb As frmInputConnections
            Get
                ' Gives typed access to the owning form, so focus changes can reach its
                ' barMapInput item.
                Return _frm
            End Get
        End Property
        Protected Overrides Function GetDataSource() As System.Collections.IList
            Return DAL.Serv.AMConnectionSv.Inst.GetConnections(True)
        End Function
        Protected Overrides Sub SetFocusData(Optional ByVal rowindex As Integer = -1)
            ' Base handling runs first. The mapping button is then enabled whenever a connection
            ' is focused, whatever its type, and disabled only when no row is focused.
            MyBase.SetFocusData(rowindex)
            Dim amc As DAL.OBJ.AMConnection = GetfocusObject(rowindex)
            If amc IsNot Nothing Then
                If amc.ConType = ConnectionTypes.AmCtrlInput Then
                    frmlb.barMapInput.Enabled = True
                Else
                    frmlb.barMapInput.Enabled = True
                End If
            Else
                frmlb.barMapInput.Enabled = False
            End If
        End Sub
        Protected Overrides Sub OnAddnew(ByVal obj As DAL.OBJ.AMConnection)

            ' New rows get the input-control type and a fixed name before the base class adds
            ' them.
            obj.ConType = ConnectionTypes.AmCtrlInput
            obj.AMName = "Input Connection"

            MyBase.OnAddnew(obj)
        End Sub
        Private Class eb
            Inherits CRD.EditorBuilder
        End Class

    End Class
    Private _FormgridH As CRD.GridForm.FormGridH(Of DAL.OBJ.AMConnection)
    Public ReadOnly Property DeleteButton() As DevExpress.XtraBars.BarButtonItem Implements IGridForm.DeleteButton
        Get
            Return barDelete
        End Get
    End Property
    Public ReadOnly Property AddButton() As DevExpress.XtraBars.BarButtonItem Implements IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property
    Public ReadOnly Property GridView() As DevExpress.XtraGrid.Views.Grid.GridView Implements IGridForm.GridView
        Get
            Return GridView1
        End Get
    End Property
    Public ReadOnly Property BindingSource() As System.Windows.Forms.BindingSource Implements IGridForm.BindingSource
        Get
            Return AMConnectionBindingSource
        End Get
    End Property
    Public ReadOnly Property Form() As System.Windows.Forms.Form Implements IGridForm.Form
        Get
            Return Me
        End Get
    End Property


    Private Sub frmAMConnections_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The helper is built here rather than in the constructor, so the bar handlers below must
        ' not fire before Load.
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()

        Me.ControlBox = False

    End Sub
    Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barMapInput_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barMapInput.ItemClick
        Dim amc As DAL.OBJ.AMConnection = _FormgridH.GetfocusObject(-1)
        ' Opens the mapping dialog modally for the focused connection and disposes it on close.
        ' The grid is not reloaded afterwards.
        Using selectInput = New frmMapConnection(amc)
            selectInput.ShowDialog()
        End Using
    End Sub

    Private Sub barEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick
        Dim amc As DAL.OBJ.AMConnection = _FormgridH.GetfocusObject()
        If amc IsNot Nothing Then

            ' Only the two types below open an editor, and any other type makes the click do
            ' nothing. Each branch reloads the grid only on OK, so a cancelled edit leaves the
            ' list as it was.
            Select Case amc.ConType

                Case Is = ConnectionTypes.AmCtrlInput

                    Using amcdSession As New frmInputConnectionEdit(amc)
                        If amcdSession.ShowDialog() = DialogResult.OK Then
                            _FormgridH.SetDataSourceRefresh()
                        End If
                    End Using

                Case Is = ConnectionTypes.ImportFileInput

                    Using amcFileImportConnection As New frmFileImportConnectionEdit(amc)
                        If amcFileImportConnection.ShowDialog() = DialogResult.OK Then
                            _FormgridH.SetDataSourceRefresh()
                        End If
                    End Using

            End Select

        End If
    End Sub
End Class
