Namespace Attributes
''' <summary>Marks a property edited as a check combo of the values of sType.</summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class CheckComboProperty
    Inherits Attribute
    Public ReadOnly Property sType As Type

    Public Sub New(stype As Type)
        Me.sType = stype
    End Sub
End Class

''' <summary>Marks a property of a table object; PKeyProp marks the key.</summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class ClassProperty
    Inherits Attribute
    Public Property PKeyProp As Boolean
End Class
End Namespace

Namespace Attributes
''' <summary>Describes the join behind a parent property: this key, the parent's key and the backing field.</summary>
<AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)>
Public Class Association
    Inherits Attribute
    Public Property ThisKey As String
    Public Property OtherKey As String
    Public Property Storage As String
    Public Property CanBeNull As Boolean = True
    Public Property IsForeignKey As Boolean
End Class
End Namespace
