' Builds the funds-out alert report for one alert. The alert data object supplies the header
' labels, the report start date, the file name and the email subject. The session rows come from
' SessionReportMaker, using the stored machine. Once a report info exists, its first data source
' also feeds the session data list and the CSV attachment, and the PDF stream is exported from
' that report. Each constructor sets either _egm or _egmdict, never both; Init fills _egmdict from
' the shared dictionary when it is still Nothing.
Imports System.IO
Imports LorbeZo.ReportObjects.MemberSessions
Imports CR
Imports DevReports
Imports DevReports.ColInfo
Imports NMPApp.PlaySafe
Imports PSApp
Imports PSDAL
Namespace Reportmakers

Public Class FundsoutReportmaker
    Inherits ReportMaker(Of rptFundsOut)
    Implements IsessReportmaker

    ''' <summary>
    ''' Keeps the machine passed on to the data source; _egmdict stays Nothing until Init fills it.
    ''' </summary>
    Public Sub New(ad As IPSAData, egm As DAL.OBJ.EGM)
        _ad = ad
        _egm = egm
    End Sub
    ''' <summary>
    ''' Keeps the dictionary only, so _egm stays Nothing and Getdatasource1 passes Nothing on for
    ''' the machine.
    ''' </summary>
    Public Sub New(ad As IPSAData, egmdict As IEgmdict)
        _ad = ad
        _egmdict = egmdict
    End Sub
    Protected _ad As IPSAData
    Protected _egmdict As IEgmdict
    Private _egm As DAL.OBJ.EGM

    ''' <summary>
    ''' Fills the header labels from the alert data. Any exception is passed on to the caller.
    ''' </summary>
    Public Overrides Sub SetDateTimeandOtherDetails(rpt As rptFundsOut)

        Try
            Dim updatetimestr = "Alert Time : " & DateFMT.GetLongDate(_ad.UpdateTime)
            rpt.xrlDate.Text = updatetimestr

            rpt.LastWgd_ID.Value = _ad.LastWatchGroupData_ID
            rpt.ColourValue.Value = _ad.ColourValue
            With rpt
                .xrlfundsin.Text = "Funds In At Alert :" & _ad.FundInDesc

                .xrlGamesPlayed.Text = "Games Played At Alert :" & _ad.GamesPlayedDesc

                ' The label is cleared so no text shows when the alert carries no loss percentage.
                If _ad.HasLosssPercentage Then
                    .xrlLosspercentage.Text = "Loss Percentage at Alert :" & _ad.Loss_PercentageDesc

                Else
                    .xrlLosspercentage.Text = ""
                End If
                .xrlTimeAtMachineDesc.Text = " Time at Machine At Alert : " & _ad.TimeAtMachineDesc
                Dim memberID = _ad.MemberId
                ' An empty member id blanks the label instead of showing the prefix with no value.
                If Not memberID = "" Then
                    .xrlmemberId.Text = "Member Id : " & memberID
                Else
                    .xrlmemberId.Text = ""
                End If
                .xrlMemberName.Text = _ad.MemberName
                .xrlFundsout.Text = "Last Funds Out " & _ad.FundoutDec.ToString
            End With
            ' Groups the detail rows by session, so each session starts under its own group
            ' header.
            rpt.GroupHeader1.GroupFields(0).FieldName = "Session_ID"
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Overrides Function Getdatasource1() As Object

        Return SessionReportMaker.GetFundsoutdatasource(_ad, _egm)
    End Function

    Public Overrides Function CloneMe() As DevReports.IReportmaker
        ' The clone uses the dictionary constructor, so it carries _ad and _egmdict but not _egm.
        Return New FundsoutReportmaker(_ad, _egmdict)
    End Function

    Public ReadOnly Property PSAlertData As PSDAL.OBJ.PSAlertData Implements IsessReportmaker.PSAlertData
        Get
            ' Gives Nothing when the alert data is some other IPSAData implementation.
            Return TryCast(_ad, PSDAL.OBJ.PSAlertData)
        End Get
    End Property
    Public Overrides ReadOnly Property Getheader As String
        Get
            Return MyBase.Getheader

        End Get
    End Property

    Public Overrides Sub Init()
        If _egmdict Is Nothing Then
            ' The shared dictionary is initialised and taken only when no dictionary was passed
            ' in.
            Egmdict.Inst.Init()
            _egmdict = Egmdict.Inst
        End If

    End Sub

    Public Overrides ReadOnly Property EmailSubject As String
        Get
            Return "PlayTrax Report " & GetReportnameNoDates()
        End Get
    End Property

    Protected Overrides ReadOnly Property ReportStartDate() As System.DateTime
        Get
            Return _ad.UpdateTime
        End Get
    End Property
    Public ReadOnly Property HasMemberdata As Boolean Implements IsessReportmaker.HasMemberdata
        Get

            ' In VB a MemberId of Nothing compares equal to "", so it also counts as no member
            ' data.
            Return _ad.MemberId <> ""
        End Get
    End Property
    Protected Overrides ReadOnly Property GetColumnsdataType() As Type
        Get
            Return GetType(WGDMS)
        End Get
    End Property

    Public Overrides Function getFileNameNoExtension() As String
        Dim startdatestr As String
        ' #1/1/1900# is treated as no date, and the name is then just the alert name. Otherwise
        ' the name is the alert name, an underscore and the formatted update time.
        If ReportStartDate <> #1/1/1900# Then
            startdatestr = _ad.AlertName & "_" & DateFMT.GetFiledateTimeFull(ReportStartDate)

        Else
            startdatestr = _ad.AlertName

        End If
        Return startdatestr
    End Function
    Protected Overrides Function GetMemoryStream() As MemoryStream
        Dim memoryStream As New MemoryStream
        _rptInfo.Rpt.ExportToPdf(memoryStream)

        ' Rewinds after the export so the caller reads the PDF from its first byte.
        memoryStream.Seek(0, SeekOrigin.Begin)
        Return memoryStream
    End Function
    Public Function GetSessionDatalist() As List(Of SessionReportMaker.Sessiondata) Implements IsessReportmaker.GetSessionDatalist
        Dim lst As IList
        lst = Nothing
        ' Returns Nothing before a report info exists or when its first data source is not a
        ' List(Of WGDMS).
        If _rptInfo IsNot Nothing Then
            lst = MyBase.rptInfo.Datasource1
        End If
        Dim ResultL1 = TryCast(lst, List(Of WGDMS))
        If ResultL1 IsNot Nothing Then
            Return SessionReportMaker.Sessiondata.Buildfrom(ResultL1, _ad)
        Else
            Return Nothing
        End If
    End Function
    Public Overrides Function Getdatasource2() As Object

        ' The alert object itself serves as the second data source.
        Return _ad
    End Function
    Public Overrides Function GetCSVAttachmentCreator() As Emails.EmailCreator.IAttachmentCreator

        ' TryCast gives Nothing if the data source is another list type. _rptInfo must already be
        ' set here.
        Dim session = TryCast(_rptInfo.Datasource1, List(Of WGDMS))

        Return New SessionReportMaker.csvac(Me, _ad, session)

    End Function
    Protected Overrides Function GetReportnameNoDates() As String
        Return "Funds Out Alert Session : " & _ad.AlertName

    End Function
    Protected Overrides Function GetNewRptInfo() As IReportInfo(Of rptFundsOut)

        Return New rptFundsOut.ReportInfo()
    End Function
End Class
End Namespace
