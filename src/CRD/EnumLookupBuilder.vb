Imports DevExpress.XtraEditors.Repository

''' <summary>
''' Fills a grid's lookup editor with the values of the enum that a property of t holds.
''' </summary>
Public Class EnumLookupBuilder

    ''' <summary>The enum listed for a property of the given type.</summary>
    Public Overridable Default ReadOnly Property GetEnumtype(proptype As Type) As Type
        Get
            Return If(Nullable.GetUnderlyingType(proptype), proptype)
        End Get
    End Property

    Public Overridable ReadOnly Property IsenumType(proptype As Type) As Boolean
        Get
            Return GetEnumtype(proptype).IsEnum
        End Get
    End Property

    Protected Overridable ReadOnly Property GetvalueMember As String
        Get
            Return CR.EnumWrapper.prop.EnumValue
        End Get
    End Property

    ''' <summary>
    ''' Lists the enum of t's property sproperty in rile. A display member of Nothing shows the
    ''' spaced names; bsort sorts them; a list given in lst is used instead of the enum's values.
    ''' </summary>
    Public Sub Build(Of t)(rile As RepositoryItemLookUpEdit, sproperty As String, displaymember As String, bsort As Boolean, lst As IList)
        Dim pi = GetType(t).GetProperty(sproperty)
        If pi Is Nothing OrElse Not IsenumType(pi.PropertyType) Then Return
        If lst Is Nothing Then
            Dim l = CR.EnumWrapper.CreateListFromEnum(GetEnumtype(pi.PropertyType))
            If bsort Then l.Sort(Function(a, b) String.Compare(a.SpacedString, b.SpacedString))
            lst = l
        End If
        rile.DataSource = lst
        rile.DisplayMember = If(displaymember, CR.EnumWrapper.prop.SpacedString)
        rile.ValueMember = GetvalueMember
        rile.Columns.Clear()
        rile.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(rile.DisplayMember, ""))
        rile.ShowHeader = False
        rile.ShowFooter = False
    End Sub
End Class
