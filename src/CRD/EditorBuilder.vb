Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

''' <summary>
''' Fills the editors of a layout group from the type of the object they are bound to: a lookup
''' on an enum property lists the enum's values, a lookup on a record property lists the records
''' the service gives, and a spin edit on a whole-number property takes whole numbers only.
''' </summary>
Public Class EditorBuilder

    ''' <summary>
    ''' A list for a lookup, and the members of its items to show and to store. An empty
    ''' ValueMember stores the item itself.
    ''' </summary>
    Public Class ListData
        Public Property Lst As IList
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
    End Class

    Protected _service As CR.IGetAllerByName

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The service that record lookups take their lists from.
    ''' </summary>
    Public Sub SetService(service As Object)
        _service = TryCast(service, CR.IGetAllerByName)
    End Sub

    Public Sub SetService(Of t)(service As t)
        SetService(CObj(service))
    End Sub

    ''' <summary>
    ''' A list for one property, or Nothing to build it from the property's type.
    ''' </summary>
    Protected Overridable Function GetLookUpEditList(Of t As CR.IGetAllerByName)(sproperty As String, ph As CR.PropertyHelper(Of t)) As ListData
        Return Nothing
    End Function

    ''' <summary>
    ''' The records of a record property, in the service's order.
    ''' </summary>
    Protected Overridable Function GetList(service As CR.IGetAllerByName, iname As CR.INameObject, sproperty As String) As IList
        Return service.GetAllByOrderFromObj(iname)
    End Function

    Public Sub BuildEnumLookupandSpins(Of t)(group As LayoutControlGroup)
        Dim pdcol = System.ComponentModel.TypeDescriptor.GetProperties(GetType(t))
        For Each bli As BaseLayoutItem In group.Items
            Dim subgroup = TryCast(bli, LayoutControlGroup)
            If subgroup IsNot Nothing Then
                BuildEnumLookupandSpins(Of t)(subgroup)
                Continue For
            End If
            Dim lic = TryCast(bli, LayoutControlItem)
            If lic Is Nothing OrElse lic.Control Is Nothing Then Continue For
            Dim sproperty = GetEditPropertyName(lic.Control)
            Dim pd = If(sproperty = "", Nothing, pdcol(sproperty))
            If pd Is Nothing Then Continue For

            Dim lue = TryCast(lic.Control, LookUpEdit)
            Dim spin = TryCast(lic.Control, SpinEdit)
            If lue IsNot Nothing Then
                Dim ld = GetLookUpEditList(Of CR.IGetAllerByName)(sproperty, New CR.PropertyHelper(Of CR.IGetAllerByName))
                If ld Is Nothing Then ld = GetTypeList(pd.PropertyType, sproperty)
                If ld IsNot Nothing Then SetLookup(lue, ld)
            ElseIf spin IsNot Nothing Then
                Dim ptype = If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType)
                spin.Properties.IsFloatValue = Not (ptype Is GetType(Integer) OrElse ptype Is GetType(Short) OrElse
                    ptype Is GetType(Long) OrElse ptype Is GetType(Byte))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the grid's lookup columns that have no list, from the type of the property each shows (FormGridH.Load).
    ''' </summary>
    Public Sub BuildGridLookups(Of t)(gv As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim pdcol = System.ComponentModel.TypeDescriptor.GetProperties(GetType(t))
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            Dim rile = TryCast(col.ColumnEdit, Repository.RepositoryItemLookUpEdit)
            Dim pd = If(rile Is Nothing OrElse rile.DataSource IsNot Nothing, Nothing, pdcol(col.FieldName))
            Dim ld = If(pd Is Nothing, Nothing, GetTypeList(pd.PropertyType, col.FieldName))
            If ld Is Nothing OrElse ld.Lst Is Nothing Then Continue For
            rile.DataSource = ld.Lst : rile.DisplayMember = ld.DisplayMember : rile.ValueMember = ld.ValueMember
            rile.Columns.Clear() : rile.Columns.Add(New Controls.LookUpColumnInfo(ld.DisplayMember, ""))
        Next
    End Sub

    Private Function GetTypeList(ptype As Type, sproperty As String) As ListData
        If ptype.IsEnum Then
            Return New ListData With {.Lst = CR.EnumWrapper.CreateListFromEnum(ptype),
                .DisplayMember = CR.EnumWrapper.prop.SpacedString, .ValueMember = CR.EnumWrapper.prop.EnumValue}
        End If
        If _service IsNot Nothing AndAlso GetType(CR.INameObject).IsAssignableFrom(ptype) AndAlso Not ptype.IsAbstract Then
            Dim iname = DirectCast(Activator.CreateInstance(ptype), CR.INameObject)
            Return New ListData With {.Lst = GetList(_service, iname, sproperty), .DisplayMember = iname.NameProperty}
        End If
        Return Nothing
    End Function

    Private Shared Sub SetLookup(lue As LookUpEdit, ld As ListData)
        If ld.Lst Is Nothing Then Exit Sub
        Dim bs As New BindingSource
        bs.DataSource = ld.Lst
        lue.Properties.DataSource = bs
        lue.Properties.DisplayMember = ld.DisplayMember
        lue.Properties.Columns.Clear()
        lue.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ld.DisplayMember, ld.DisplayMember))
        lue.Properties.DropDownRows = Math.Min(ld.Lst.Count, 20)
        lue.Properties.ShowFooter = False
        lue.Properties.ShowHeader = False
        If ld.ValueMember <> "" Then lue.Properties.ValueMember = ld.ValueMember
    End Sub

    ''' <summary>
    ''' The property the control's EditValue is bound to, or "".
    ''' </summary>
    Private Shared Function GetEditPropertyName(ctl As Control) As String
        For Each binding As Binding In ctl.DataBindings
            If binding.PropertyName = "EditValue" Then Return binding.BindingMemberInfo.BindingField
        Next
        Return ""
    End Function

End Class
