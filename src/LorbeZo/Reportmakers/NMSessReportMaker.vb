' Builds the non-member session report for one alert record, `_ad`. The rows come from
' `SessionReportMaker.GetPsalertdatasource(_ad)`, and the alert itself is the second data source.
' The report definition is found by report type and non-member activation.
' `SetDateTimeandOtherDetails` fills the header labels and parameters from the alert, and
' `BuildReport` sets colours after the base build. The file name, email subject, session data list
' and CSV attachment all derive from the alert and the built row list.
Imports PSApp
Imports LorbeZo.ReportObjects
Imports LorbeZo.ReportObjects.MemberSessions
Imports CR
Imports DevExpress.XtraPrinting
Imports DevReports
Imports DevReportSettings.PSDev
Imports DevReportSettings
Imports DAL.Serv
Imports LorbeZo.Reportmakers.BaseERReport
Imports DevExpress.XtraReports.UI
Imports NMPApp.PlaySafe


Namespace Reportmakers
Public Class NMSessReportMaker
    Inherits ErColumnReportMaker(Of rptNonMemberSessions, WGDMS)
    Implements IsessReportmaker

    Protected _ad As IPSAData
    Protected _egmdict As IEgmdict

    Sub New(ad As IPSAData)
        _ad = ad
    End Sub
    Sub New(ad As IPSAData, egmdict As IEgmdict)
        _ad = ad
        _egmdict = egmdict
    End Sub

    Protected ReadOnly Property GroupHeaderborder As BorderSide
        Get
            Return BorderSide.None
        End Get
    End Property

    Protected ReadOnly Property ReportFooterborder As BorderSide
        Get
            Return BorderSide.Top
        End Get
    End Property

    Protected Overrides Function GetEr() As DAL.OBJ.EReport
        Return EReportSv.Inst.GetoneByReportTypes(NMPApp.Report.ReportTypes.NM_SessionReport, NMPApp.Report.ActivationTypes.IsNonMember)
    End Function


    Public ReadOnly Property PSAD As IPSAData
        Get
            Return _ad
        End Get
    End Property
    ''' <summary>
    ''' The copy shares the same alert and dictionary. After `Init` this may be the shared
    ''' `Egmdict.Inst`.
    ''' </summary>
    Public Overrides Function CloneMe() As DevReports.IReportmaker
        Return New NMSessReportMaker(_ad, _egmdict)
    End Function
    Public ReadOnly Property PSAlertData As PSDAL.OBJ.PSAlertData Implements IsessReportmaker.PSAlertData
        Get
            Return TryCast(_ad, PSDAL.OBJ.PSAlertData)
        End Get
    End Property

    Public Overrides ReadOnly Property Getheader As String
        Get
            Return MyBase.Getheader
        End Get
    End Property


    Public Overrides Sub BuildReport()
        MyBase.BuildReport()
        ' This runs on the report object that the base build has just produced.
        _rptInfo.Rpt.InitColours()
    End Sub

    Public Overrides Sub Init()
        MyBase.Init()
        ' With no dictionary passed in, the shared instance is initialised and kept for later
        ' calls.
        If _egmdict Is Nothing Then
            Egmdict.Inst.Init()
            _egmdict = Egmdict.Inst
        End If
    End Sub

    Public Overrides ReadOnly Property EmailSubject As String
        Get
            Return "PlayTrax Report " & GetReportnameNoDates()
        End Get
    End Property
    Protected Overrides ReadOnly Property ReportStartDate As Date
        Get
            ' The alert's update time serves as the report start date and feeds the file name.
            Return _ad.UpdateTime
        End Get
    End Property

    Public ReadOnly Property HasMemberdata As Boolean Implements IsessReportmaker.HasMemberdata
        Get
            Return False
        End Get
    End Property

    Protected Overrides ReadOnly Property GetColumnsdataType As Type
        Get
            Return GetType(WGDMS)
        End Get
    End Property

    Public Overrides Function getFileNameNoExtension() As String
        ' When the alert time equals the fixed placeholder date, the file name is just the alert
        ' name. Otherwise it is the alert name, an underscore, and the formatted date-time.
        If (ReportStartDate <> #1/1/1900#) Then
            Return _ad.AlertName & "_" & CR.DateFMT.GetFiledateTimeFull(ReportStartDate)
        Else
            Return _ad.AlertName
        End If
    End Function

    Public Overrides Sub SetDateTimeandOtherDetails(rpt As rptNonMemberSessions)
        ' Any exception ends the label filling and is passed on to the caller.
        Try
            Dim sAlertTime As String = "Alert Time : " & CR.DateFMT.GetLongDate(_ad.UpdateTime)
            rpt.xrlDate.Text = sAlertTime

            ' These parameters carry the alert's last watch-group row id and colour value into the
            ' report.
            rpt.LastWgd_ID.Value = _ad.LastWatchGroupData_ID
            rpt.ColourValue.Value = _ad.ColourValue
            With rpt
                .xrlfundsin.Text = "Funds In At Alert :" & _ad.FundInDesc
                .xrlGamesPlayed.Text = "Games Played At Alert :" & _ad.GamesPlayedDesc
                ' The label is blanked when the alert has no loss percentage, as is the member id
                ' label when the id is empty.
                If _ad.HasLosssPercentage Then
                    .xrlLosspercentage.Text = "Loss Percentage at Alert :" & _ad.Loss_PercentageDesc
                Else
                    .xrlLosspercentage.Text = ""
                End If
                .xrlTimeAtMachineDesc.Text = " Time at Machine At Alert : " & _ad.TimeAtMachineDesc
                Dim a = _ad.MemberId
                If a <> "" Then
                    .xrlmemberId.Text = "Member Id : " & a
                Else
                    .xrlmemberId.Text = ""
                End If
                .xrlMemberName.Text = _ad.MemberName

            End With
            ' Grouping is by `Session_ID`, which needs the group header to have at least one group
            ' field.
            rpt.GroupHeader1.GroupFields(0).FieldName = "Session_ID"
        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Function GetSessionDatalist() As List(Of SessionReportMaker.Sessiondata) Implements IsessReportmaker.GetSessionDatalist

        ' This is Nothing when the first data source is not a `List(Of WGDMS)`, for example before
        ' a build.
        Dim lst = TryCast(_rptInfo.Datasource1, List(Of WGDMS))
        If lst IsNot Nothing Then
            Return SessionReportMaker.Sessiondata.Buildfrom(lst, _ad)
        Else
            Return Nothing
        End If

    End Function

    Public Overrides Function Getdatasource2() As Object
        Return _ad
    End Function

    Public Overrides Function GetCSVAttachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator
        Dim lst As List(Of WGDMS) = TryCast(_rptInfo.Datasource1, List(Of WGDMS))
        ' The list may be Nothing, and it is passed on as it is.
        GetCSVAttachmentCreator = New SessionReportMaker.csvac(Me, _ad, lst)
    End Function
    Protected Overrides Function GetReportnameNoDates() As String
        ' The result is site name, alert name and update time. " Alert " is appended when the name
        ' does not contain "alert" in any case. For example, site "North" and alert "Long Play"
        ' give "North Long Play Alert  " followed by the date text.
        Dim s = ""
        s &= _ad.SiteName & " "
        If _ad IsNot Nothing Then
            Dim al = _ad.AlertName
            If Not (al.ToLower.Contains("alert")) Then
                al = al & " Alert "
            End If
            s &= al & " "
        Else
            s &= "AML Report "
        End If

        s &= _ad.UpdateTime.Fulldate
        Return s
    End Function
    Protected Overrides Function GetNewRptInfo() As IReportInfo(Of rptNonMemberSessions)
        Return New rptNonMemberSessions.ReportInfo()
    End Function
    Public Overrides Function Getdatasource1() As Object
        Return SessionReportMaker.GetPsalertdatasource(_ad)
    End Function

    ''' <summary>
    ''' Row type whose `Session_ID` becomes the member-session id whenever an `MSObject` is
    ''' attached. Setting the property always writes the base value.
    ''' </summary>
    Public Class WGDMemSess
        Inherits WGDMS

        Public Overrides Property Session_ID As Long
            Get
                If MSObject IsNot Nothing Then
                    Return MSObject.MemberSession_ID
                End If
                Return MyBase.Session_ID
            End Get
            Set(value As Long)
                MyBase.Session_ID = value
            End Set
        End Property
    End Class

End Class
End Namespace
