Namespace DataBaseHelpers

    ''' <summary>
    ''' Reads the player alert rules for the back office pick lists.
    ''' </summary>
    Public Class ExternalDataBaseReader
        Public Shared ReadOnly Property Inst As New ExternalDataBaseReader

        ''' <summary>
        ''' All rules, in name order.
        ''' </summary>
        Public Function GetPlayerAlertsByname() As List(Of PSApp.IPlayerAlert)
            Return Reports.ExternalLists.GetListofPlayerAlert()
        End Function
    End Class

End Namespace
