Namespace ObjectBased
''' <summary>The assemblies whose row-backed objects the program reads.</summary>
Public Class DataTableHolder
    Private Shared _inst As DataTableHolder
    Private ReadOnly _names As New List(Of String)

    Public Shared ReadOnly Property Inst As DataTableHolder
        Get
            ' The shared instance is created on first read and reused after that.
            If _inst Is Nothing Then _inst = New DataTableHolder
            Return _inst
        End Get
    End Property

    Public ReadOnly Property Names As List(Of String)
        Get
            Return _names
        End Get
    End Property

    Public Sub Initialise(assemblyName As String)
        ' The lock covers the check and the add together, so each assembly name is stored once;
        ' Names hands out this same list, so its readers see later additions.
        SyncLock _names
            If Not _names.Contains(assemblyName) Then _names.Add(assemblyName)
        End SyncLock
    End Sub
End Class
End Namespace
