' Fills lookup and checked-combo editors outside an EditFormBuilder, taking their lists from an
' IGetAllerByName or from enum types. CCBBuilder repeats the form builder's checked-combo logic
' but reads the bound field name from the control itself. CcSoloBuilder, EnumSoloCCBuilder and
' RepccBuider bind a ready list to a checked combo or to its repository item, and
' SoloEnumLookupBuilder fills a lookup from an enum. SQLObjectLookupBuilder builds the name-object
' list of a type and leaves the binding to its two subclasses, one per editor kind. Every builder
' wraps its list in a new BindingSource and caps drop-down rows at 20.
Imports MivaLio
Imports CR
Imports CRD.Redesign.Grid
Imports DevExpress.XtraTreeList.Columns
Imports SQLLib
Imports SQLLib.Attributes

Namespace EditForm.Solo


  Public Class CCBBuilder
    Protected _tw As STypes.TDWrapper

    ''' <summary>
    ''' Discovers the type wrapper from stype; the other constructor takes a wrapper that is already
    ''' built.
    ''' </summary>
    Sub New(stype As Type, listbuider As CR.IGetAllerByName)
      _tw = STypes.Discover.GetWrapper(stype)
      Me.listbuider = listbuider
    End Sub
    Sub New(tw As STypes.TDWrapper, listbuider As CR.IGetAllerByName)
      _tw = tw
      Me.listbuider = listbuider
    End Sub

    ''' <summary>
    ''' The control must already have an EditValue data binding. Its field name selects the property
    ''' whose CheckComboProperty attribute supplies the list type.
    ''' </summary>
    Sub Build(rel As DevExpress.XtraEditors.CheckedComboBoxEdit)
      'Get Property Name of CheckedComboBox
      Dim sprop = GetEditPropertyName(rel)
      CreatDatasource(rel, sprop)
    End Sub

    Private Function GetEditPropertyName(ctl As Control) As String
      For Each binding As Binding In ctl.DataBindings
        If binding.PropertyName = "EditValue" Then
          Return binding.BindingMemberInfo.BindingField
        End If
      Next
      Return ""
    End Function

    Sub CreatDatasource(rel As DevExpress.XtraEditors.CheckedComboBoxEdit, sprop As String)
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


    ''' <summary>
    ''' The two member names refer to properties of the EnumDisplayint items; evals is passed
    ''' unchanged to EnumDisplayint.GetEnumList.
    ''' </summary>
    Public Shared Function GetEnumintListData(stype As Type, Optional evals As IEnumerable = Nothing) As ListData
      Dim ld As New ListData
      ld.Lst = EnumDisplayint.GetEnumList(stype, evals)
      ld.DisplayMember = "DisplayMember"
      ld.ValueMember = "ValueMember"
      Return ld
    End Function
    ''' <summary>
    ''' Returns Nothing unless stype implements INameObject. An instance of stype, which needs a
    ''' parameterless constructor for Activator, is created only to ask listbuider for the ordered
    ''' list of that type and to learn which property holds the name. ValueMember stays empty, so
    ''' each binder applies its own default.
    ''' </summary>
    Public Shared Function GetListDataForSqlobjCol(stype As Type, listbuider As IGetAllerByName) As ListData
      Dim ld As ListData = Nothing

      If GetType(INameObject).IsAssignableFrom(stype) Then
        ld = New ListData

        Dim nco = DirectCast(Activator.CreateInstance(stype), INameObject)
        If nco IsNot Nothing Then
          ld.Lst = listbuider.GetAllByOrderFromObj(nco)
          ld.DisplayMember = nco.NameProperty
          ld.ValueMember = ""
        Else
          ld = Nothing
        End If

      End If
      Return ld
    End Function


    ''' <summary>
    ''' Returned as Object, although the result is a ListData or Nothing. CreatDatasource skips
    ''' binding when it gets Nothing.
    ''' </summary>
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

    Friend Sub SetCCBindingSource(ld As ListData, rel As DevExpress.XtraEditors.CheckedComboBoxEdit)
      Dim bs As New BindingSource
      bs.DataSource = ld.Lst

      rel.Properties.DataSource = bs
      rel.Properties.DisplayMember = ld.DisplayMember

      ' With 3 items this gives 4 rows, one more than the item count. From 19 items on, the cap of
      ' 20 applies.
      rel.Properties.DropDownRows = Math.Min(ld.Lst.Count + 1, 20)
      ' An empty ValueMember, as produced for name-object lists, falls back to the items'
      ' PrimaryKey property.
      If ld.ValueMember = "" Then
        rel.Properties.ValueMember = "PrimaryKey"
      Else
        rel.Properties.ValueMember = ld.ValueMember
      End If
    End Sub

    Protected listbuider As CR.IGetAllerByName


  End Class

  ''' <summary>
  ''' Binds any list to the single checked combo given at construction. Unlike the lookup builders,
  ''' it always sets ValueMember and defaults it to PrimaryKey.
  ''' </summary>
  Public Class CcSoloBuilder
    Public Sub SetBindingSource(lst As IList, DisplayMember As String, Optional ValueMember As String = "")
      Dim bs As New BindingSource
      bs.DataSource = lst
      rel.Properties.DataSource = bs

      rel.Properties.DisplayMember = DisplayMember

      rel.Properties.DropDownRows = Math.Min(lst.Count + 1, 20)
      If ValueMember = "" Then
        rel.Properties.ValueMember = "PrimaryKey"
      Else
        rel.Properties.ValueMember = ValueMember
      End If
    End Sub
    Sub New(ByVal rel As DevExpress.XtraEditors.CheckedComboBoxEdit)
      Me.rel = rel
    End Sub
    Private rel As DevExpress.XtraEditors.CheckedComboBoxEdit
  End Class

  Public Class EnumSoloCCBuilder
    Inherits CcSoloBuilder
    ''' <summary>
    ''' The enum is the type argument, as in SetEnumBindingSource(Of SomeEnum)(). This path uses
    ''' EnumDisplayValue items, unlike CCBBuilder's EnumDisplayint lists.
    ''' </summary>
    Public Sub SetEnumBindingSource(Of t)(Optional evals As IEnumerable = Nothing)
      Dim ld = GetEnumListData(GetType(t), evals)
      SetBindingSource(ld.Lst, ld.DisplayMember, ld.ValueMember)
    End Sub

    Public Shared Function GetEnumListData(stype As Type, Optional evals As IEnumerable = Nothing) As ListData
      Dim ld As New ListData
      ld.Lst = EnumDisplayValue.GetEnumList(stype, evals)
      ld.DisplayMember = "DisplayMember"
      ld.ValueMember = "ValueMember"
      Return ld
    End Function

    Sub New(rel As DevExpress.XtraEditors.CheckedComboBoxEdit)
      MyBase.New(rel)
    End Sub

  End Class

  ''' <summary>
  ''' Same binding as CcSoloBuilder, but for a repository item, whose settings sit directly on the
  ''' item rather than under Properties.
  ''' </summary>
  Public Class RepccBuider
    Public Sub SetBindingSource(lst As IList, DisplayMember As String, Optional ValueMember As String = "")
      Dim bs As New BindingSource
      bs.DataSource = lst
      rel.DataSource = bs

      rel.DisplayMember = DisplayMember

      rel.DropDownRows = Math.Min(lst.Count + 1, 20)
      If ValueMember = "" Then
        rel.ValueMember = "PrimaryKey"
      Else
        rel.ValueMember = ValueMember
      End If
    End Sub
    Sub New(ByVal rel As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit)
      Me.rel = rel
    End Sub
    Private rel As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
  End Class


  Public Class SoloEnumLookupBuilder
    Public Sub New(rel As DevExpress.XtraEditors.LookUpEdit)
      _rel = rel
    End Sub

    ''' <summary>
    ''' Items come from CR.EnumWrapper; they are shown through its SpacedString property and valued
    ''' by its EnumValue property.
    ''' </summary>
    Private Shared Function CreateEnumWrapperLD(Of t)() As EditorBuilder.ListData
      Dim ld As New EditorBuilder.ListData
      Dim slt = GetType(t)
      ld.Lst = CR.EnumWrapper.CreateListFromEnum(slt)
      ld.DisplayMember = CR.EnumWrapper.prop.SpacedString
      ld.ValueMember = CR.EnumWrapper.prop.EnumValue
      Return ld
    End Function

    Private Sub UpdateLookupFromld(ld As EditorBuilder.ListData, rel As DevExpress.XtraEditors.LookUpEdit, Optional setTofirstValue As Boolean = False)
      Dim bs As New BindingSource
      bs.DataSource = ld.Lst
      rel.Properties.DataSource = bs
      rel.Properties.DisplayMember = ld.DisplayMember
      rel.Properties.Columns.Clear()
      rel.Properties.Columns.AddRange(
        {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ld.DisplayMember, ld.DisplayMember, 5, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
      rel.Properties.DropDownRows = Math.Min(ld.Lst.Count, 20)
      rel.Properties.ShowFooter = False
      rel.Properties.ShowHeader = False
      If ld.ValueMember <> "" Then
        rel.Properties.ValueMember = ld.ValueMember
      End If
      If setTofirstValue AndAlso ld.Lst.Count > 0 Then
        rel.EditValue = ld.Lst(0)
      End If
    End Sub
    ''' <summary>
    ''' The list is bound before defaultval is assigned, so the value is applied to an editor that
    ''' already holds its items.
    ''' </summary>
    Public Sub UpdateLookup(Of t)(Optional defaultval As t = Nothing)
      Dim ld = CreateEnumWrapperLD(Of t)()

      UpdateLookupFromld(ld, _rel)
      If defaultval IsNot Nothing Then
        _rel.EditValue = defaultval
      End If

    End Sub

    Private _rel As DevExpress.XtraEditors.LookUpEdit
  End Class

  ''' <summary>
  ''' Template for lookup builders: CreateDatasource builds the name-object list for t and hands it
  ''' to the subclass's SetLookupBindingSource, which knows the concrete editor.
  ''' </summary>
  Public MustInherit Class SQLObjectLookupBuilder


    Protected Sub New()
    End Sub

    ''' <summary>
    ''' The INameObject constraint replaces the type check of the non-generic version, so this
    ''' returns a ListData in every case. The instance exists only to ask listbuider for the ordered
    ''' list and the name property.
    ''' </summary>
    Public Shared Function GetListDataForSqlobjCol(Of t As {CR.INameObject, CR.IUniqueIDObject, New})(listbuider As CR.IGetAllerByName) As ListData

      Dim ld As New ListData
      Dim nco = CType(Activator.CreateInstance(Of t), INameObject)
      ld.Lst = listbuider.GetAllByOrderFromObj(nco)
      ld.DisplayMember = nco.NameProperty
      ld.ValueMember = ""
      Return ld

    End Function
    Protected MustOverride Sub SetLookupBindingSource(ld As ListData)
    Public Sub CreateDatasource(Of t As {CR.INameObject, CR.IUniqueIDObject, New})(listbuider As CR.IGetAllerByName)
      Dim ld = GetListDataForSqlobjCol(Of t)(listbuider)
      SetLookupBindingSource(ld)
    End Sub
  End Class


  Public Class SQLObjectLookupBuilderLookUpEdit
    Inherits SQLObjectLookupBuilder
    Public Sub New(rel As DevExpress.XtraEditors.LookUpEdit)
      _rel = rel
    End Sub
    Private _rel As DevExpress.XtraEditors.LookUpEdit

    ''' <summary>
    ''' Lookups show one row per item up to 20 (12 items show 12 rows), with no header or footer and
    ''' a single column named after DisplayMember. An empty ValueMember leaves the editor's own
    ''' setting unchanged.
    ''' </summary>
    Protected Overrides Sub SetLookupBindingSource(ld As ListData)
      If ld Is Nothing Then
        Exit Sub
      End If
      Dim bs As New BindingSource
      bs.DataSource = ld.Lst

      _rel.Properties.DataSource = bs
      _rel.Properties.DisplayMember = ld.DisplayMember
      _rel.Properties.Columns.Clear()
      _rel.Properties.Columns.AddRange(
        {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ld.DisplayMember, ld.DisplayMember, 5, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
      _rel.Properties.DropDownRows = Math.Min(ld.Lst.Count, 20)
      _rel.Properties.ShowFooter = False
      _rel.Properties.ShowHeader = False
      If ld.ValueMember <> "" Then
        _rel.Properties.ValueMember = ld.ValueMember
      End If
    End Sub
  End Class

  Public Class SQLObjectREItemLookUpEditBuilder
    Inherits SQLObjectLookupBuilder

    Public Sub New(rel As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit)
      _rel = rel
    End Sub
    Private _rel As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit

    ''' <summary>
    ''' Mirrors the LookUpEdit version, applied to a repository item.
    ''' </summary>
    Protected Overrides Sub SetLookupBindingSource(ld As ListData)
      If ld Is Nothing Then
        Exit Sub
      End If
      Dim bs As New BindingSource
      bs.DataSource = ld.Lst

      _rel.DataSource = bs
      _rel.DisplayMember = ld.DisplayMember
      _rel.Columns.Clear()
      _rel.Columns.AddRange(
        {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ld.DisplayMember, ld.DisplayMember, 5, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
      _rel.DropDownRows = Math.Min(ld.Lst.Count, 20)
      _rel.ShowFooter = False
      _rel.ShowHeader = False
      If ld.ValueMember <> "" Then
        _rel.ValueMember = ld.ValueMember
      End If
    End Sub
  End Class

End Namespace
