' Returns the stored VenueSetting, or creates one with defaults, saves it and returns it when
' GetOneOf finds none.
Imports SQLLib
Imports SQLLib.ObjectBased
Imports SQLLib.Utility
Imports DAL.Serv

Namespace OBJ
Partial Public Class VenueSetting

    Partial Class DBF
        Public Function GetVenuesetting(Of t As {VenueSetting, New})() As t
            Dim osq As SelectQuery = GetNewSelectquery()

            Dim ofound As t = GetOneOf(Of t)(osq)

            If ofound Is Nothing Then
                ofound = New t
                ' A fixed tick count is the starting LastRecordedTime, and MaxTicketDelaySecs
                ' starts at 300.
                ofound.LastRecordedTime = New DateTime(599266080000000000)
                ofound.MaxTicketDelaySecs = 300
                ofound.SaveMe()
            End If
            Return ofound
        End Function

    End Class
End Class
End Namespace
