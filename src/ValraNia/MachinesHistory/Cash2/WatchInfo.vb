' Gathers the parent form's WGD entries for one session and adds watches for a chosen entry to a
' cash-track form. The constructor filters the parent's GDList by session id; when the parent is
' itself a frmCashTrack2, it also removes the sessions its WGHolder already holds.
' ShowCashTracksAddToList either opens a new maximized cash-track form built from that list, or
' adds the watches to the existing form and refreshes its grid.
Imports LorbeZo.ReportObjects
Imports ValraNia.MachinesHistory.frmhistoryBuilder
Imports LorbeZo
Namespace MachinesHistory.Cash2
Public Class WatchInfo
    Public lstSearch As List(Of WGD)

    Public Returnparent As IFormReturner
    Public frmcash As frmCashTrack2
    Dim prop As WGD.ExtraProp = WGD.EProp
    Sub New(parent As IFormReturner, sessionid As Long)
        Returnparent = parent

        lstSearch = GetListAtoneSession(parent.GDList, sessionid)
        ' TryCast gives Nothing for any other parent type, so the first call to
        ' ShowCashTracksAddToList then creates its own form.
        frmcash = TryCast(parent, frmCashTrack2)
        If frmcash IsNot Nothing Then
            lstSearch = frmcash.WGHolder.RemoveExistingSessionIds(lstSearch)
        End If
    End Sub

    Public Sub ShowCashTracksAddToList(wgd As WGD)
        If frmcash Is Nothing Then

            frmcash = New frmCashTrack2(lstSearch)
            frmcash.WGHolder.AddWatches(wgd.EGM_Parent, wgd.Session_ID)
            frmcash.WindowState = FormWindowState.Maximized
            ' ShowDialog blocks until the new form closes.
            frmcash.ShowDialog(Returnparent.Frm)
        Else
            frmcash.WGHolder.AddWatches(wgd.EGM_Parent, wgd.Session_ID)
            frmcash.gvGroupData.RefreshData()
        End If
    End Sub
    Public Function GetListAtoneSession(lst As List(Of WGD), session_id As Long) As List(Of WGD)
        Dim NewList As New List(Of WGD)
        For Each g As WGD In lst
            If g.Session_ID = session_id Then
                NewList.Add(g)
            End If
        Next
        Return NewList
    End Function
    ''' <summary>
    ''' Funds-in fields get the funds-out message and Funds_OutDec gets the funds-in one; any other
    ''' name returns an empty string.
    ''' </summary>
    Public Function NosimilarMessage(fieldname As String) As String
        Select Case fieldname
            Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                Return "no similar funds out found"
            Case prop.Funds_OutDec
                Return "no similar funds in found"
            Case Else
                Return ""
        End Select
    End Function
End Class
End Namespace
