' Variant of the watch report for alerts that span several sessions and possibly several machines.
' The number of machines added through AddEgmtolst decides the header wording. Watch data is
' always fetched with show-all on.
Imports AMReportLogic.HistoryIncTemp
Imports LorbeZo
Imports DAL.OBJ
Imports NMPDAL
Imports LorbeZo.TempMainArchived.AllWatchGroupData
Imports LorbeZo.ReportObjects

Public Class MultiWatchREport
    Inherits WatchdataReport

    Private _egmList As New List(Of EGM)

    Private _WGSessionTotlaBuilder As WGSessTotalBuilder(Of WGD)

    ''' <summary>
    ''' Each call adds an entry, duplicates included, so adding the same EGM twice already counts as
    ''' multi-machine.
    ''' </summary>
    Public Sub AddEgmtolst(egm As EGM)
        _egmList.Add(egm)


    End Sub

    Public Sub New(ad As AlertData, reg As SiteConfigSetting)
        MyBase.New(ad, reg)
    End Sub

    ''' <summary>
    ''' With more than one EGM, the header leaves out the alert description and says MultiMachine
    ''' instead.
    ''' </summary>
    Public Overrides ReadOnly Property Header As String
        Get
            If _egmList.Count > 1 Then
                Return _ad.SiteName & " MultiSession MultiMachine " & _ad.ColourName & " Alert "
            Else
                Return _ad.SiteName & " MultiSession " & _ad.ColourName & " Alert for " & _ad.Description
            End If

        End Get
    End Property
    ''' <summary>
    ''' True once more than one EGM is added, as Header needs.
    ''' </summary>
    Public ReadOnly Property IsMultiMachine As Boolean
        Get
            Return _egmList.Count > 1
        End Get
    End Property

    Public Property WGSessionTotlaBuilder As WGSessTotalBuilder(Of WGD)
        Get
            Return _WGSessionTotlaBuilder
        End Get
        Set(value As WGSessTotalBuilder(Of WGD))
            _WGSessionTotlaBuilder = value
        End Set
    End Property

    Public Overrides Function GetWatchData() As IFirstLastWgd
        ' Passes True regardless of Paramaters.ShowAll, so every reset is included.
        Return Inst.GetFromAlert2(Of WGD)(_ad, True)
    End Function

    Public Overrides Function GetMemberdata() As System.Collections.IList
        Return MyBase.GetMemberdata()
    End Function

    Protected Overrides Function GetNewRptInfo() As IReportInfoData
        Return New RptNewMulti.RptInfo()
    End Function

    Public Overrides Sub SetSessionNo(resetNo As Integer)
        'Multisession always shows all data.
    End Sub


End Class
