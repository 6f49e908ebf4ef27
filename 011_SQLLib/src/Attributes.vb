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
