' Holds one shared cutoff record that decides whether callers should read temporary data.
' InitRefresh loads the record from its service, or builds a default when none is stored.
' UseTempSessions and UseTempWGD then compare a session id or update time against the stored
' cutoffs. Until InitRefresh runs, the checks see the fresh TempTableData made by the constructor.
Imports DAL.OBJ
Imports NMP.DTO

Imports DAL.Serv
Imports CR
Namespace TempTables
Public Class TempTableChecker
    Private _tt As DAL.OBJ.TempTableData
    Private _tempserv As TempWgdDataDirectSv

    Private Shared _inst As TempTableChecker
    Public Shared ReadOnly Property Inst As TempTableChecker
        Get
            If _inst Is Nothing Then
                _inst = New TempTableChecker
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
        _tt = New TempTableData
        _tempserv = TempWgdDataDirectSv.Inst
    End Sub

    Public ReadOnly Property TT As DAL.OBJ.TempTableData
        Get
            Return _tt
        End Get
    End Property

    Public ReadOnly Property TimeForUsingTempData As DateTime
        Get
            Return _tt.LastWGDCreationUpdateTime
        End Get
    End Property

    Public Sub InitRefresh()
        _tt = DAL.Serv.TempTableDataSv.Inst.GetOne
        If _tt Is Nothing Then
            _tt = New TempTableData
            Dim config = SiteConfigSettingSv.Inst.ZGetSiteConfig
            ' The default cutoff is today's date plus the site opening time of day, so an 08:30
            ' opening gives today at 08:30.
            _tt.LastWGDUpdateTime = Now.Date + config.SiteOpeningDT.TimeOfDay
            _tt.LastSession_ID = 0
        Else
            ' A stored record whose time is still 1/1/1900 gets the same default cutoff.
            If _tt.LastWGDUpdateTime = #1/1/1900# Then
                Dim config = SiteConfigSettingSv.Inst.ZGetSiteConfig
                _tt.LastWGDUpdateTime = Now.Date + config.SiteOpeningDT.TimeOfDay
            End If
        End If
    End Sub

    Public Function UseTempSessions(sessionid As Long) As Boolean
        ' A zero session id means no cutoff, so temporary sessions are never used.
        If _tt.LastSession_ID = 0 Then Return False
        Return (sessionid > _tt.LastSession_ID)
    End Function

    Public Function UseTempWGD(updatetime As DateTime) As Boolean
        If _tt.LastWGDUpdateTime = DateFMT.DATENOTSET Then Return False
        ' Only strictly later times use temporary data; an equal time does not.
        Return updatetime > _tt.LastWGDUpdateTime
    End Function

    Public ReadOnly Property LastWgDUpdateTime As DateTime
        Get
            Return _tt.LastWGDUpdateTime
        End Get
    End Property

    Public ReadOnly Property LastSessionid As Long
        Get
            Return _tt.LastSession_ID
        End Get
    End Property

End Class
End Namespace
