' Shows the sites in a grid and hands loading and deleting to a FormGridH helper built on the site
' service. On load, the form creates the nested helper, loads it, adds BarUpdateaddmg through the
' helper's CT and hides the control box. Clicking that button builds default machine groups for
' the selected site, then reloads the grid.
Imports CRD.GridForm
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports CR

Public Class frmSites : Implements IGridForm


    ''' <summary>
    ''' Created in frmSites_Load; BarUpdateaddmg_ItemClick uses it, so it must be set before that
    ''' button can work.
    ''' </summary>
    Private _FormgridH As FormGridH(Of DAL.OBJ.Site)

    Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.DeleteButton
        Get
            Return barDelete
        End Get
    End Property
    Public ReadOnly Property AddButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property
    Public ReadOnly Property GridView As DevExpress.XtraGrid.Views.Grid.GridView Implements IGridForm.GridView
        Get
            Return GridView1
        End Get
    End Property
    Public ReadOnly Property BindingSource As BindingSource Implements IGridForm.BindingSource
        Get
            Return SiteBindingSource
        End Get
    End Property
    Public ReadOnly Property Form As Form Implements IGridForm.Form
        Get
            Return Me
        End Get
    End Property

    Private Sub frmSites_Load(sender As Object, e As EventArgs) Handles Me.Load
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        _FormgridH.CT.AddButtons(True, BarUpdateaddmg, False)
        Me.ControlBox = False

    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Class Fgh : Inherits FormGridH(Of DAL.OBJ.Site)

        Private ReadOnly Property frmlb As frmSites
            Get
                Return Me._frm
            End Get
        End Property
        Public Sub New(frm As frmSites)
            MyBase.New(frm, DAL.Serv.Sitesv.Inst, New eb, True)
        End Sub
        ''' <summary>
        ''' Fetches every site and calls getmachineGroups on each before returning that same list to
        ''' the grid, so an empty result simply gives an empty grid.
        ''' </summary>
        Protected Overrides Function GetDataSource() As IList
            Dim l = DAL.Serv.Sitesv.Inst.Getall()
            For Each item In l
                item.getmachineGroups()
            Next
            Return l
        End Function
        Private Class eb : Inherits CRD.EditorBuilder
            Public Sub New()

            End Sub

        End Class
        ''' <summary>
        ''' The site service decides whether the delete may go ahead; on refusal, the message it
        ''' wrote into sm is passed to NMAllowDelete, otherwise the parameterless instance is
        ''' returned.
        ''' </summary>
        Public Overrides Function AllowDelete(obj As DAL.OBJ.Site) As CR.NMAllowDelete
            Dim sm As String = ""
            If DAL.Serv.Sitesv.Inst.AllowDelete(obj, sm) Then
                Return New CR.NMAllowDelete
            Else
                Return New CR.NMAllowDelete(sm)
            End If
        End Function
    End Class

    Private Sub barDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barDelete.ItemClick

    End Sub

    ''' <summary>
    ''' Acts only when a site is resolved and its MGCount is below 3 (e.g. 2 builds the defaults, 3
    ''' does nothing); the grid is then refreshed from the data source.
    ''' </summary>
    Private Sub BarUpdateaddmg_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarUpdateaddmg.ItemClick
        Dim dr As DAL.OBJ.Site = _FormgridH.CT.Getobject(e)

        If Not dr Is Nothing Then
            If dr.MGCount < 3 Then
                DAL.Serv.MachineGroupSv.Inst.ZBuildDefaultForNewSite(dr)
                Me._FormgridH.SetDataSourceRefresh()
            End If
        End If

    End Sub


End Class
