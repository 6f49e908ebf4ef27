' Lists settings rows in a grid and lets the user add, edit, clone or delete them. Load builds the
' nested Fgh helper, which fills the grid, keeps the Edit button in step with the focused row, and
' runs add and delete. The form's own handlers run edit and clone through that same helper. Edit,
' clone and delete each ask for Edit_AMLSettings access first, and a dialog that returns OK
' refreshes the grid.
Imports CRD.GridForm
Imports NMPApp
Public Class frmAmlSettings : Implements IGridForm
    Private _FormgridH As FormGridH(Of DAL.OBJ.AMLSetting)

    Private Class Fgh
        Inherits FormGridH(Of DAL.OBJ.AMLSetting)
        Private Class eb : Inherits CRD.EditorBuilder
        End Class

        Sub New(ByVal frm As frmAmlSettings)
            ' Passes this form as the IGridForm, so the base reaches the grid, binding source and
            ' Add/Delete buttons through the properties at the end of this class.
            MyBase.New(frm, DAL.Serv.AMLSettingSv.Inst, New eb, False)
        End Sub
        Private ReadOnly Property frmlb() As frmAmlSettings
            Get
                Return _frm
            End Get
        End Property

        Protected Overrides Function GetDataSource() As System.Collections.IList
            Dim obcol As New List(Of DAL.OBJ.AMLSetting)
            ' Each AMLSPres is added to a list typed as AMLSetting, because the grid binds to that
            ' type.
            Dim col As List(Of Settings.AML.AMLSPres) = DAL.Serv.AMLSettingSv.Inst.GetallOf(Of Settings.AML.AMLSPres)()
            For Each aa As Settings.AML.AMLSPres In col
                obcol.Add(aa)
            Next
            Return obcol
        End Function
        ''' <summary>
        ''' Left empty, so no save runs here when a cell value changes.
        ''' </summary>
        Protected Overrides Sub OnValueChangedSave(ByVal obj As DAL.OBJ.AMLSetting)
        End Sub
        Protected Overrides Sub OnCaptionsSet(ByVal obj As DAL.OBJ.AMLSetting, ByVal name As String)
            frmlb.barEdit.Caption = "Edit " & name
            ' An empty name turns Edit off, for example when no row has focus and SetFocusData
            ' passes "".
            frmlb.barEdit.Enabled = name <> ""
        End Sub
        Protected Overrides Sub SetFocusData(Optional ByVal rowindex As Int32 = -1)
            Dim aml As CyroRo.ServiceFuncs.AMLS = Me.GetfocusObject(rowindex)
            MyBase.OnLoadOrFocusChange(aml)
            ' DirectCast of Nothing gives Nothing, so this also catches the case where no row has
            ' focus.
            If DirectCast(aml, CR.INameObject) IsNot Nothing Then
                OnCaptionsSet(aml, DirectCast(aml, CR.INameObject).Name)
            Else
                OnCaptionsSet(aml, "")
            End If
        End Sub
        Protected Overrides Sub AddButton_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
            ' Refreshes the captions from the focused row before the add dialog opens.
            SetFocusData(-1)
            Dim aAddOne As New frmAmlSettingsAddOne
            If aAddOne.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.SetDataSourceRefresh()
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            aAddOne.Dispose()
        End Sub
        Overrides Function AllowDelete(ByVal obj As DAL.OBJ.AMLSetting) As CR.NMAllowDelete
            Return MyBase.AllowDelete(obj)
        End Function
        Protected Overrides Sub DeleteButton_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
            Dim daaml As CyroRo.ServiceFuncs.AMLS = GetfocusObject(-1)
            If Not daaml Is Nothing Then
                ' Access is asked only when a row has focus; a refusal returns before the base
                ' delete runs.
                If frmLogin.ShowmeGetAccess(UserAcess.Edit_AMLSettings) = False Then Return
                MyBase.DeleteButton_ItemClick(sender, e)
            End If
        End Sub


    End Class

    Private Sub frmAMlSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The edit and clone handlers use _FormgridH, so it must be set here before they can run.
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()

        ' Hides the title-bar buttons, which leaves barExit as the way to close the form.
        Me.ControlBox = False

    End Sub
    Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub
    Private Sub barEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick

        Dim aml As CyroRo.ServiceFuncs.AMLS = _FormgridH.GetfocusObject(-1)
        If Not aml Is Nothing Then
            If frmLogin.ShowmeGetAccess(UserAcess.Edit_AMLSettings) = False Then Return
            Dim aEdit As New frmAmlSettingEdit2(aml)
            ' The edit dialog gets the user from the most recent login.
            aEdit.User = frmLogin.LastUser
            If aEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _FormgridH.SetDataSourceRefresh()
            End If
            aEdit.Dispose()
        End If
    End Sub


    Private Sub BarClone_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarClone.ItemClick
        Dim ams As CyroRo.ServiceFuncs.AMLS = _FormgridH.GetfocusObject(-1)
        If ams IsNot Nothing Then
            Dim clmachine As CyroRo.ServiceFuncs.AMLS = ams.DBCloneMe()
            ' The copy's key is set to 0 and its parent link cleared, so it does not keep the
            ' source row's key or group parent.
            clmachine.PrimaryKey = 0
            clmachine.MachineGroup_Parent = Nothing
            ' Cloning checks Edit_AMLSettings access. The check runs after
            ' the copy is made, so a refusal just drops the copy.
            If frmLogin.ShowmeGetAccess(UserAcess.Edit_AMLSettings) = False Then Return
            Dim aAddOne As New frmAmlSettingsAddOne(clmachine)
            If aAddOne.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _FormgridH.SetDataSourceRefresh()
            End If
            aAddOne.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' These properties give the grid helper this form's controls through IGridForm.
    ''' </summary>
    Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.DeleteButton
        Get
            Return BarDelete
        End Get
    End Property

    Public ReadOnly Property AddButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property

    Public ReadOnly Property GridView As DevExpress.XtraGrid.Views.Grid.GridView Implements IGridForm.GridView
        Get
            Return Me.GridView1
        End Get
    End Property

    Public ReadOnly Property BindingSource As BindingSource Implements IGridForm.BindingSource
        Get
            Return AMlSettingBindingSource
        End Get
    End Property

    Public ReadOnly Property Form As Form Implements IGridForm.Form
        Get
            Return Me
        End Get
    End Property
End Class
