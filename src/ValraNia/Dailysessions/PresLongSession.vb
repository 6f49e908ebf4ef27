''' <summary>
''' One of today's long sessions: the watch data rows that share a LongSession_ID, with their
''' machine, the latest session, the first and last update and how many sessions it spans.
''' </summary>
Public Class PresLongSession
    Public Property LongSession_ID As Long
    ''' <summary>The latest session of the long session.</summary>
    Public Property Session_ID As Long
    Public Property EGM_ID As Integer
    Public Property EGM_Parent As DAL.OBJ.EGM
    Public Property FirstUpdate As Date
    Public Property LastUpdate As Date
    Public Property SessionCount As Integer

    Public ReadOnly Property GMID As String
        Get
            Return If(EGM_Parent Is Nothing, "", EGM_Parent.egmElectronicId)
        End Get
    End Property

    Public ReadOnly Property SiteName As String
        Get
            Return If(EGM_Parent Is Nothing, "", EGM_Parent.SiteName)
        End Get
    End Property

    ''' <summary>Today's long sessions, from the watch data updated since midnight.</summary>
    Public Shared Function BuidSessList() As List(Of PresLongSession)
        Dim wgds = DAL.Serv.WGDSv.Inst.WatchdataBetween(Of DAL.OBJ.WatchGroupDataDirect)(Today, Now)
        Return wgds.Where(Function(w) w.LongSession_ID <> 0).GroupBy(Function(w) w.LongSession_ID).Select(
            Function(g)
                Dim last = g.OrderBy(Function(w) w.UpdateTime).Last
                Return New PresLongSession With {.LongSession_ID = g.Key, .Session_ID = last.Session_ID, .EGM_ID = last.EGM_ID,
                    .FirstUpdate = g.Min(Function(w) w.UpdateTime), .LastUpdate = last.UpdateTime,
                    .SessionCount = g.Select(Function(w) w.Session_ID).Distinct.Count}
            End Function).ToList
    End Function
End Class
