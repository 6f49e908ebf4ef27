' Lists machine groups in a grid and offers a button that builds default machine groups for the
' first site still without one. The nested helper feeds the grid through the shared grid-form
' machinery, which reaches the form's buttons, view and binding source through the interface
' properties. The button check reads the helper's loaded list, so the helper must be loaded first,
' and each build is followed by a refresh and a fresh check.
Imports CRD.GridForm
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports NMPApp.ListView
Imports PSLogic

Imports SQLLib
Imports CR
Imports DAL.OBJ
Imports DAL
Public Class frmMachineGroups

    Implements CRD.GridForm.IGridForm

    Private Class Fgh
        Inherits CRD.GridForm.FormGridH(Of MachineGroup)
        Public Sub New(frm As frmMachineGroups)
            MyBase.New(frm, DAL.Serv.MachineGroupSv.Inst, New eb, False)
        End Sub

        Private ReadOnly Property frmlb As frmMachineGroups
            Get
                Return DirectCast(_frm, frmMachineGroups)
            End Get
        End Property

        Protected Overrides Function GetDataSource() As System.Collections.IList
            ' The list returned here becomes the ObjectList that setBarBuldButton scans, reading
            ' each group's Site_Parent and IsDefault.
            Return DAL.Serv.MachineGroupSv.Inst.ZGetBysiteNamewithParent()
        End Function

        Private Class eb
            Inherits CRD.EditorBuilder
        End Class

    End Class

    Public ReadOnly Property DeleteButton() As DevExpress.XtraBars.BarButtonItem Implements CRD.GridForm.IGridForm.DeleteButton
        Get
            Return barDelete
        End Get
    End Property

    Public ReadOnly Property AddButton() As DevExpress.XtraBars.BarButtonItem Implements CRD.GridForm.IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property

    Public ReadOnly Property GridView() As DevExpress.XtraGrid.Views.Grid.GridView Implements CRD.GridForm.IGridForm.GridView
        Get
            Return Me.GridView1
        End Get
    End Property

    Public ReadOnly Property BindingSource() As System.Windows.Forms.BindingSource Implements CRD.GridForm.IGridForm.BindingSource
        Get
            Return MachineGroupBindingSource
        End Get
    End Property

    Private _FormgridH As CRD.GridForm.FormGridH(Of MachineGroup)

    Public ReadOnly Property Form() As System.Windows.Forms.Form Implements CRD.GridForm.IGridForm.Form
        Get
            Return Me
        End Get
    End Property

    Private Sub frmMachineGroups_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must run before setBarBuldButton, which reads _FormgridH.ObjectList.
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        setBarBuldButton()
        Me.ControlBox = False
    End Sub

    ''' <summary>
    ''' Walks the sites in the order Getall returns them and picks the first with no default group
    ''' among the loaded groups. For example, with sites A and B where only A has one, the caption
    ''' names B. With no sites, or when every site has one, the button is disabled.
    ''' </summary>
    Public Sub setBarBuldButton()

        Dim ls = Serv.Sitesv.Inst.Getall

        For Each s1 In ls
            Dim bFind As Boolean = False
            For Each mc In _FormgridH.ObjectList
                If mc.Site_Parent.PrimaryKey = s1.PrimaryKey AndAlso mc.IsDefault Then
                    bFind = True
                    Exit For
                End If
            Next

            If Not bFind Then
                ' Tag carries the chosen site to the click handler.
                BarBuldDefault.Tag = s1
                BarBuldDefault.Caption = "Build default Machine Groups for " & s1.SiteName
                BarBuldDefault.Enabled = True
                ' Only one site is offered at a time; the next one appears after this one is
                ' built.
                Exit Sub
            End If
        Next

        BarBuldDefault.Caption = "Build default Machine Groups "
        BarBuldDefault.Enabled = False
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub BarBuldDefault_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBuldDefault.ItemClick
        ' Tag may hold no Site, so the click does nothing.
        Dim s = TryCast(BarBuldDefault.Tag, Site)
        If s Is Nothing Then
            Exit Sub
        End If

        Serv.MachineGroupSv.Inst.ZBuildDefaultForNewSite(s)
        ' The refresh must come before the re-check so the new defaults count and the button moves
        ' on to the next site.
        _FormgridH.SetDataSourceRefresh()
        setBarBuldButton()
    End Sub

End Class
