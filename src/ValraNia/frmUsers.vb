' Lists users in a grid, and both the rows shown and the field behind the access-level column
' depend on the access level of the user the form was opened for. On Load, the nested Fgh helper
' is built; it asks AnUserSv for a list chosen by that level. SetcolumnsVis rebinds
' colAccessLevel1 by the same level. The IGridForm properties hand this form's buttons, view,
' binding source and the form itself to the shared grid code.
Imports DAL.OBJ
Imports CR
Imports CRD
Imports DAL.Serv
Imports SQLLib.Serv

Public Class frmUsers
    Implements CRD.GridForm.IGridForm 

#Region "FG"
    Private Class Fgh
        Inherits CRD.GridForm.FormGridH(Of AnUser)
        Public Sub New(ByVal frm As frmUsers)
            MyBase.New(frm, AnUserSv.Inst, New eb, False)
        End Sub

        Private ReadOnly Property frmlb As frmUsers
            Get
                Return _frm
            End Get
        End Property

        ''' <summary>
        ''' Reads the owning form's current _user on every call. Limited admins get
        ''' GetAdminorLessUsers, only GaldaTiaAdmin gets Getall, and limited viewers and any other
        ''' level fall back to GetViewerUsers.
        ''' </summary>
        Protected Overrides Function GetDataSource() As System.Collections.IList
            Dim lst As List(Of AnUser) = Nothing
            Select Case frmlb._user.AccessLevel 
                Case NMPApp.UserAcess.LimitedadminUser
                    lst = AnUserSv.Inst.GetAdminorLessUsers
                Case NMPApp.UserAcess.limitedViewer
                    lst = AnUserSv.Inst.GetViewerUsers
                Case NMPApp.UserAcess.GaldaTiaAdmin
                    lst = AnUserSv.Inst.Getall
                Case Else
                    lst = AnUserSv.Inst.GetViewerUsers
            End Select
            Return lst
        End Function

        Private Class eb
            Inherits CRD.EditorBuilder
            
        End Class
    End Class
#End Region

    Private _FormgridH As CRD.GridForm.FormGridH(Of AnUser)
    Private _user As AnUser

    ''' <summary>
    ''' _user must be assigned before SetcolumnsVis because that method reads its AccessLevel; the
    ''' grid helper is not built until Load.
    ''' </summary>
    Public Sub New(ByVal user As AnUser)

        ' This call is required by the designer.
        InitializeComponent()
        _user = user
        SetcolumnsVis()

    End Sub

    ''' <summary>
    ''' Each of the three named levels makes the column visible and binds it to its own field. Any
    ''' other level only changes the field name and leaves visibility as the designer set it.
    ''' </summary>
    Private Sub SetcolumnsVis()
        Select Case _user.AccessLevel
            Case NMPApp.UserAcess.LimitedadminUser
                colAccessLevel1.Visible = True
                colAccessLevel1.FieldName = "AdminLimitedAccessLevel"
            Case NMPApp.UserAcess.limitedViewer
                colAccessLevel1.Visible = True
                colAccessLevel1.FieldName = "ViewerLimitedAccessLevel"
            Case NMPApp.UserAcess.GaldaTiaAdmin
                colAccessLevel1.Visible = True
                colAccessLevel1.FieldName = AnUser.Prop.AccessLevel
            Case Else
                colAccessLevel1.FieldName = "AccessLevel"
        End Select
    End Sub

    ''' <summary>
    ''' The setter calls _FormgridH, which stays Nothing until Load has run, so User may only be
    ''' assigned after the form has loaded.
    ''' </summary>
    Public Property User As AnUser
        Set(value As AnUser)
            _user = value
            SetcolumnsVis()
            _FormgridH.SetDataSourceRefresh()
        End Set
        Get
            Return _user
        End Get
    End Property

    Public ReadOnly Property DeleteButton() As DevExpress.XtraBars.BarButtonItem Implements GridForm.IGridForm.DeleteButton
        Get
            Return barDelete
        End Get
    End Property


    Public ReadOnly Property AddButton() As DevExpress.XtraBars.BarButtonItem Implements GridForm.IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property

    Public ReadOnly Property GridView() As DevExpress.XtraGrid.Views.Grid.GridView Implements GridForm.IGridForm.GridView
        Get
            Return GridView1
        End Get
    End Property

    Public ReadOnly Property BindingSource() As BindingSource Implements GridForm.IGridForm.BindingSource
        Get
            Return AnUserBindingSource
        End Get
    End Property

    Public ReadOnly Property Form() As System.Windows.Forms.Form Implements GridForm.IGridForm.Form
        Get
            Return Me
        End Get

    End Property

    Private Sub frmAnUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim lstr As List(Of EnumWrapp) = EnumWrapper.CreateListFromEnum(GetType(NMPApp.AlertdataType))
        EnumValuesBindingSource.DataSource = lstr
        Dim alerts As List(Of PSApp.IPlayerAlert) = PSLogic.DataBaseHelpers.ExternalDataBaseReader.Inst.GetPlayerAlertsByname
        IPlayerAlertBindingSource.DataSource = alerts
        ' Drop-down heights are one more than the item count, so for example 5 alerts give 6 rows.
        RiccPlayerTraxFilter.DropDownRows = alerts.Count + 1
        Dim sites As List(Of Site) = Sitesv.Inst.SitesByname
        SiteBindingSource.DataSource = sites
        riccSiteCheckedcombo.DropDownRows = sites.Count + 1
        ' All lookup binding sources are filled before the grid helper is created and loaded.
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        ' The alert-type list gets exactly its item count in rows, and its select-all item is
        ' hidden.
        rcAlertTypes.DropDownRows = lstr.Count
        rcAlertTypes.ShowPopupShadow = True
        rcAlertTypes.PopupSizeable = True
        rcAlertTypes.SelectAllItemVisible = False


       ' With the control box hidden, the title bar has no close button, and barExit's handler
       ' closes the form.
       ControlBox = False
    End Sub
    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub 

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub
End Class
