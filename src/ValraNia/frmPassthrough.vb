' Edit form for a single AMConnection. The constructor builds a nested erBuilder bound to the
' shared AMConnection service, this form and the given connection. The form hands its exit and
' save bars, layout group and binding source to that builder through the IEditForm properties. The
' builder supplies the lookup list for the PlayerTraxFilter field from player alerts read from an
' external database, and leaves every other field to the base builder.
Imports CR.KV
Imports CRD.Redesign
Imports DAL
Imports DAL.OBJ
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports PSDAL.OBJ
Imports PSLogic.DataBaseHelpers
Imports SQLLib

Public Class frmPassthrough
    Implements CRD.Redesign.IEditForm


    Private _erBuilder As erBuilder


    Public Sub New(con as AMConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _erBuilder = New erBuilder(Serv.AMConnectionSv.Inst, Me, con)

    End Sub
    ReadOnly Property Frm As Form Implements CRD.Redesign.IEditForm.Frm
        Get
            Return Me
        End Get
    End Property

    ReadOnly Property ExitBar As BarButtonItem Implements CRD.Redesign.IEditForm.ExitBar
        Get
            Return BarExit
        End Get
    End Property

    ReadOnly Property SaveBar As BarButtonItem Implements CRD.Redesign.IEditForm.SaveBar
        Get
            Return barSave
        End Get

    End Property

    ReadOnly Property ControlGroup As LayoutControlGroup Implements CRD.Redesign.IEditForm.ControlGroup
        Get
            Return LayoutControlGroup2
        End Get
    End Property

    ReadOnly Property BindingSource As BindingSource Implements CRD.Redesign.IEditForm.BindingSource
        Get
            Return AMConnectionBindingSource
        End Get
    End Property

    Private Sub setVis()
        Dim con = TryCast(AMConnectionBindingSource.DataSource, AMConnection)


    End Sub


    Private Class erBuilder
        Inherits EditForm.EditFormBuilder(Of AMConnection)

        ''' <summary>
        ''' Shadows hides a base member of the same name; these are the AMConnection field names
        ''' that GetListData matches on.
        ''' </summary>
        Private Shadows prop As AMConnection.lProp = AMConnection.Prop
        ''' <summary>
        ''' PSAlert field names, used for the alert list's display member.
        ''' </summary>
        Private psprop As PSAlert.lProp = PSAlert.Prop
        Public Sub New(listbuider As CR.IService(Of AMConnection), frm As IEditForm, obj As AMConnection)
            MyBase.New(listbuider, frm, obj)
        End Sub

        Private ReadOnly Property frm As frmPassthrough
            Get
                Return _frm
            End Get
        End Property

        Protected Overrides Sub frm_Load(sender As Object, e As EventArgs)
            MyBase.frm_Load(sender, e)

        End Sub

        ''' <summary>
        ''' Only PlayerTraxFilter gets a custom list; every other field name falls through to the
        ''' base implementation.
        ''' </summary>
        Public Overrides Function GetListData(fieldName As String) As ListData
            Dim ll As New ListData
            Select Case fieldName
                Case prop.PlayerTraxFilter
                    Dim l = ExternalDataBaseReader.Inst.GetPlayerAlertsByname()
                    ll.Lst = l
                    ' Each alert is shown by its AlertName field.
                    ll.DisplayMember = psprop.AlertName
                    ll.ValueMember = prop.PrimaryKey
                Case Else
                    ll = MyBase.GetListData(fieldName)
            End Select
            Return ll
        End Function
    End Class
End Class
