' Defines the output connection types, plus shared helpers that filter users for PlayerTrax alerts
' and load player alerts from the data service.
Imports PSApp
Imports NMPApp
Imports NMPApp.PlaySafe

Public Enum ConnectionTypes
    Email = 1
    SMS = 2
    NotifyMe = 3
End Enum

Namespace Reports

Public Class ExternalLists

    ''' <summary>
    ''' Each item is cast to t, so an element of another type throws InvalidCastException. Only
    ''' users with ReceivePlayerTraxAlerts set are copied into the new list.
    ''' </summary>
    Shared Function GetUserList(Of t As NMPApp.PlaySafe.IPSAUser)(lst As IList) As IList
        Dim lstOut As New List(Of t)
        For Each i As t In lst
            If i.ReceivePlayerTraxAlerts Then
                lstOut.Add(i)
            End If
        Next

        Return lstOut
    End Function

    Shared Function GetListofPlayerAlert(Optional lst As List(Of Integer) = Nothing) As List(Of PSApp.IPlayerAlert)
        Dim Lstout As New List(Of PSApp.IPlayerAlert)
        ' lst is passed through unchanged, and is Nothing when omitted.
        For Each psa In PSDAL.Serv.PSAlertSv.Inst.ZGetByName(lst)
            Lstout.Add(psa)
        Next

        Return Lstout
    End Function
End Class
End Namespace
