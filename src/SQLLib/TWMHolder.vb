''' <summary>The namespaces whose table objects SQLLib serves, and copies of those objects.</summary>
Public Class TWMHolder
    ''' <summary>
    ''' Created on the first read of Inst and then shared by every later caller for the rest of the
    ''' process.
    ''' </summary>
    Private Shared _inst As TWMHolder
    Private ReadOnly _namespaces As New List(Of String)

    Public Shared ReadOnly Property Inst As TWMHolder
        Get
            If _inst Is Nothing Then _inst = New TWMHolder
            Return _inst
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list rather than a copy, so callers see later additions; InitNamespace
    ''' locks on this same list object.
    ''' </summary>
    Public ReadOnly Property Namespaces As List(Of String)
        Get
            Return _namespaces
        End Get
    End Property

    Public Sub InitNamespace(sNamespace As String)
        SyncLock _namespaces
            ' Under the lock, a repeated name is never added twice, even when callers race; the
            ' default string comparison is case-sensitive, so "A" and "a" are both kept.
            If Not _namespaces.Contains(sNamespace) Then _namespaces.Add(sNamespace)
        End SyncLock
    End Sub

    Public Function DBCloneobject(obj As SqlObject) As SqlObject
        ' obj must not be Nothing, since ShallowClone is called on it directly.
        Return obj.ShallowClone()
    End Function
End Class
