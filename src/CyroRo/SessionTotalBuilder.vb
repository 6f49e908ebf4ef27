''' <summary>
''' Exposes one shared instance created on first access of Inst, and its private constructor stops
''' code outside the class from creating others. Its nested holder stores a count and the previous
''' session item.
''' </summary>
Public Class SessionTotalBuilder

    Private Shared _inst As SessionTotalBuilder
    Public Shared ReadOnly Property Inst As SessionTotalBuilder
        Get
            If _inst Is Nothing Then _inst = New SessionTotalBuilder
            Return _inst
        End Get
    End Property

    Private Sub New()

    End Sub

    Protected Class sholder(Of t As NMPApp.ISessionWithStartEnd)

        Dim _last As t
        Dim _count As Int32
        Public Sub New(count As Int32)
            _count = count
        End Sub

        Public Sub SetPrevious(tsd As t)
            _last = tsd
        End Sub

    End Class


End Class
