' Runs a modal add/edit dialog for one SqlObject type. On load it fills the lookup and
' checked-combo editors, binds a working copy of the object (or a new instance) to the form's
' BindingSource, and sets the window title. Save commits pending edits, validates, copies the
' working copy back onto the original and hands it to listbuider, while Exit only cancels. Editor
' lists come first from the overridable GetListData, then from the bound property's type, with the
' nested CheckedComboBuilder handling checked combos.
Imports MivaLio
Imports CR
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports SQLLib

Namespace EditForm
  Public Class EditFormBuilder(Of t As {New, SqlObject})
    Inherits FormBuilderBase(Of t)


    ''' <summary>
    ''' The base constructor runs first and fills _tw, which the CheckedComboBuilder below needs.
    ''' Pass obj as Nothing to add a new record. frm must already expose its form and both bar
    ''' items, because their events are hooked here.
    ''' </summary>
    Public Sub New(listbuider As IService(Of t), frm As IEditForm, obj As t)
      MyBase.New(listbuider)
      _frm = frm
      _Oldobj = obj
      AddHandler frm.Frm.Load, AddressOf frm_Load
      AddHandler DirectCast(frm.SaveBar, BarItem).ItemClick, AddressOf SaveButton_ItemClick
      AddHandler DirectCast(frm.ExitBar, BarItem).ItemClick, AddressOf ExitBar_ItemClick
      _ccb = New CheckedComboBuilder(_tw, listbuider)
    End Sub

    Protected WithEvents _frm As IEditForm
    Protected _Oldobj As t

    Protected _ccb As CheckedComboBuilder

    ''' <summary>
    ''' Edits happen on a clone that carries the original's PrimaryKey, so the original object
    ''' changes only when SaveObject copies the clone back. With no original, a new default t is
    ''' edited.
    ''' </summary>
    Protected Overridable Function GetDataSource(oldobj As t) As t

      If oldobj Is Nothing Then
        Return New t
      Else
        Dim tobj = DirectCast(oldobj.DBCloneMe, t)
        tobj.PrimaryKey = oldobj.PrimaryKey
        Return tobj
      End If
    End Function


    ''' <summary>
    ''' The clone's values are first written onto _Oldobj, and then the edited clone itself, not
    ''' _Oldobj, is what listbuider saves.
    ''' </summary>
    Protected Overridable Sub SaveObject(eobj As t)
      If _Oldobj IsNot Nothing Then
        eobj.DBCopymeToTarget(_Oldobj)
      End If
      listbuider.SaveObject(eobj)
    End Sub

    Protected Overridable Sub SaveButton_ItemClick(sender As Object, e As ItemClickEventArgs)
      ' EndEdit commits values still pending in bound controls. Without it, the last field typed
      ' into could be missing when IsValid runs.
      _frm.BindingSource.EndEdit()
      Dim eobj = EditObject
      If eobj.IsValid Then
        SaveObject(eobj)
        _frm.Frm.DialogResult = DialogResult.OK
        _frm.Frm.Close()
      Else
        MsgBox(eobj.Error)
      End If
    End Sub

    Protected Overridable Sub ExitBar_ItemClick(sender As Object, e As ItemClickEventArgs)
      _frm.Frm.DialogResult = DialogResult.Cancel
      _frm.Frm.Close()

    End Sub

    Protected Overridable Sub frm_Load(sender As Object, e As EventArgs)
      ' Lookups are configured before the data source is set, so each editor already has its list
      ' and members when the bound values arrive.
      BuildLookups()
      _frm.BindingSource.DataSource = GetDataSource(_Oldobj)
      Dim nobj = TryCast(EditObject, INameObject)
      If nobj IsNot Nothing Then
        If _Oldobj IsNot Nothing Then
          _frm.Frm.Text = "Edit " & nobj.Name
        Else
          _frm.Frm.Text = "Add New  " & nobj.Name
        End If
      End If

    End Sub

    ''' <summary>
    ''' Finds which data field a control edits by looking for its EditValue binding. Returns an
    ''' empty string when there is no such binding.
    ''' </summary>
    Private Function GetEditPropertyName(ctl As Control) As String
      For Each binding As Binding In ctl.DataBindings
        If binding.PropertyName = "EditValue" Then
          Return binding.BindingMemberInfo.BindingField
        End If
      Next
      Return ""
    End Function

    Private Function GetEditPropertyType(ctl As Control) As Type
      Dim fieldname = GetEditPropertyName(ctl)
      Return _tw.GetPD(fieldname).PropertyType
    End Function

    Private Sub SetLookupBindingSource(rel As LookUpEdit, ld As ListData)
      If ld Is Nothing Then
        Exit Sub
      End If
      Dim bs As New BindingSource
      bs.DataSource = ld.Lst

      rel.Properties.DataSource = bs
      rel.Properties.DisplayMember = ld.DisplayMember
      rel.Properties.Columns.Clear()
      rel.Properties.Columns.AddRange(
        {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ld.DisplayMember, ld.DisplayMember, 5, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
      ' One visible row per item, capped at 20: 7 items show 7 rows, and 35 items show 20.
      rel.Properties.DropDownRows = Math.Min(ld.Lst.Count, 20)
      rel.Properties.ShowFooter = False
      rel.Properties.ShowHeader = False
      If ld.ValueMember <> "" Then
        rel.Properties.ValueMember = ld.ValueMember
      End If
    End Sub


    Public Sub BuildLookups()
      Dim lic As LayoutControlItem
      For Each bli As BaseLayoutItem In _frm.ControlGroup.Items
        ' The exact type comparison skips items whose type only derives from LayoutControlItem.
        If bli.GetType Is GetType(LayoutControlItem) Then
          lic = DirectCast(bli, LayoutControlItem)
          Dim ec As LookUpEdit = TryCast(lic.Control, LookUpEdit)
          Dim cc As CheckedComboBoxEdit = TryCast(lic.Control, CheckedComboBoxEdit)
          Dim fieldname = GetEditPropertyName(lic.Control)
          ' A list from the GetListData override takes precedence over anything derived from the
          ' property type.
          Dim ld = GetListData(fieldname)
          If ld IsNot Nothing Then

            If cc IsNot Nothing Then
              _ccb.SetCCBindingSource(ld, cc)
            ElseIf ec IsNot Nothing Then
              SetLookupBindingSource(ec, ld)
            End If
          Else
            Dim ptype = _tw.GetPD(fieldname).PropertyType

            If ec IsNot Nothing Then

              ' Lookups over enums use EnumDisplayValue items, while checked combos over enums
              ' (via CreatDatasource) use EnumDisplayint items.
              If ptype.IsEnum Then
                ld = GetEnumListData(ptype)
                SetLookupBindingSource(ec, ld)
              ElseIf GetType(SqlObject).IsAssignableFrom(ptype) Then
                ld = GetListDataForSqlobjCol(ptype, listbuider)

                If ld IsNot Nothing Then
                  SetLookupBindingSource(ec, ld)
                End If

              End If
            ElseIf cc IsNot Nothing Then
              ' Checked combos without an override list are driven by the CheckComboProperty
              ' attribute on a String property.
              _ccb.CreatDatasource(cc, fieldname)

            End If


          End If
        End If

      Next

    End Sub

    Public Class CheckedComboBuilder
      Sub New(tw As STypes.TDWrapper, listbuider As IService(Of t))
        _tw = tw
        Me.listbuider = listbuider
      End Sub

      Sub CreatDatasource(rel As CheckedComboBoxEdit, sprop As String)
        Dim obj = GetListDataForCheckedCombo(sprop)
        If obj IsNot Nothing Then
          SetCCBindingSource(obj, rel)
        End If
      End Sub

      Private Function GetPropertyDatasourceType(sprop As String) As Type
        If _tw.GetPD(sprop).PropertyType Is GetType(String) Then
          Dim cbp = DirectCast(_tw.GetAttribute(sprop, "CheckComboProperty"), SQLLib.Attributes.CheckComboProperty)
          If cbp IsNot Nothing Then
            Return cbp.sType
          End If
        End If
        Return Nothing
      End Function

      Protected Overridable Function GetListDataForCheckedCombo(sprop As String) As Object

        Dim stype = GetPropertyDatasourceType(sprop)
        If stype Is Nothing Then
          Return Nothing
        End If
        Dim ld As ListData
        If stype.IsEnum Then
          ld = GetEnumintListData(stype)

        Else
          ld = GetListDataForSqlobjCol(stype, listbuider)

        End If
        Return ld


      End Function


      Friend Sub SetCCBindingSource(ld As ListData, rel As CheckedComboBoxEdit)
        Dim bs As New BindingSource
        bs.DataSource = ld.Lst

        rel.Properties.DataSource = bs
        rel.Properties.DisplayMember = ld.DisplayMember
        ' One row more than the item count, capped at 20: 7 items give 8 rows, and 19 or more give
        ' 20.
        rel.Properties.DropDownRows = Math.Min(ld.Lst.Count + 1, 20)
        If ld.ValueMember = "" Then
          rel.Properties.ValueMember = "PrimaryKey"
        Else
          rel.Properties.ValueMember = ld.ValueMember
        End If

      End Sub
      Protected _tw As STypes.TDWrapper
      Protected listbuider As IService(Of t)

    End Class


    Public ReadOnly Property EditObject As t
      Get
        Return _frm.BindingSource.DataSource
      End Get
    End Property
  End Class
End Namespace
