' Builds the funds out alert report for one alert: a report whose layout comes from its design,
' bound to WGD session rows, with header labels for the alert and the member. Rows come from the
' session holder, and Egmdict, which Init prepares, fills their parents. The building itself is
' left to the base ReportMaker. The CSV attachment is produced from the report's cell bindings,
' and a nested class turns a member session into card-in and card-out entries.
Imports LorbeZo.ReportObjects.MemberSessions
Imports NMPDAL
Imports NMPApp
Imports DAL.OBJ
Imports DAL.Serv
Imports CR.DateFMT
Imports DevReports
Imports DevReports.CSVAttachments
Imports CR.Emails.EmailCreator
Imports CR
Imports DevExpress.XtraReports.UI

Namespace Reportmakers
Public Class FundsoutReportMakerALM
    Inherits ReportMaker(Of rptalmFundsOut)
    Implements IHistoryDataReport

    Private _ad As LorbeZo.ReportObjects.ADLogic
    Private _fosh As ALMReportMakerBase.SessionHolderbase
    Dim _site As Site

    Sub New(ad As AlertData)
        _ad = AlertDataSv.Inst.GetParents(Of LorbeZo.ReportObjects.ADLogic)(ad)
        _site = _ad.EGM_Parent.Site_Parent
        ' Without a holder, one is built from the alert alone.
        _fosh = New ALMReportMakerBase.SessionHolderbase(ad, Nothing)
    End Sub

    Sub New(ad As AlertData, fosh As IFundsoutdata)
        _ad = AlertDataSv.Inst.GetParents(Of LorbeZo.ReportObjects.ADLogic)(ad)
        _site = _ad.EGM_Parent.Site_Parent
        ' The holder passed in must be a SessionHolderbase, since CType raises an
        ' InvalidCastException for any other IFundsoutdata.
        _fosh = CType(fosh, ALMReportMakerBase.SessionHolderbase)
    End Sub

    Public Overrides Function CloneMe() As IReportmaker
        ' The clone shares the resolved alert and the same holder.
        Return New FundsoutReportMakerALM(_ad, _fosh)
    End Function

    Public Overrides Sub SetDateTimeandOtherDetails(ByVal rpt As rptalmFundsOut)
        ' Any exception while filling labels is caught and ignored, so labels set before it keep
        ' their new text and the rest keep what the design gives them.
        Try
            Dim strdt As String = "Alert Time : " & GetLongDate(_ad.updatedTime)
            rpt.xrlDate.Text = strdt
            With rpt
                ' Funds in and games played are appended without formatting.
                .xrlfundsin.Text = "Funds In At Alert :" & _ad.FundsInAtAlert
                .xrlGamesPlayed.Text = "Games Played At Alert :" & _ad.GamesPlayed
                If _fosh IsNot Nothing Then
                    ' Loss percentage shows three decimals when the holder has one; otherwise the
                    ' label is blanked.
                    If _fosh.HasLosssPercentage Then
                        .xrlLosspercentage.Text = "Loss Percentage at Alert :" + Format(_fosh.LossPercentage, "N03")
                    Else
                        .xrlLosspercentage.Text = ""
                    End If
                    .xrlTimeAtMachineDesc.Text = " Time at Machine At Alert : " & _fosh.TimeAtMachine.hhmmssString

                    Dim smemberid As String = _fosh.Memberid
                    ' An empty member id blanks the label rather than showing the caption alone.
                    If smemberid <> "" Then
                        .xrlmemberId.Text = "Member Id : " & smemberid
                    Else
                        .xrlmemberId.Text = ""
                    End If
                    .xrlMemberName.Text = _fosh.MemberName
                End If
                ' Funds out is divided by 100 before display, so 12345 shows as 123.45.
                .xrlFundsout.Text = "Total Funds Out " & (_fosh.FundsOut / 100).ToString
            End With
        Catch ex As Exception

        End Try
    End Sub

    Public Overrides ReadOnly Property EmailSubject As String
        Get
            Dim ststart As String = ""
            If _site IsNot Nothing Then
                ststart &= _site.SiteName & " "
            End If
            If _ad IsNot Nothing Then
                ' Example: site Main and alert name Cash Out give Main Cash Out at, followed by
                ' the full date.
                ststart &= _ad.AlertName & " at "
            Else
                If _ad.Severity = AlertdataSeverity.FundsOutAlert Then
                    ststart &= "Funds Out Report at "
                ElseIf _ad.Severity = AlertdataSeverity.LargeWin Then
                    ststart &= "Large Win Report at "
                End If
            End If
            ststart += Fulldate(_ad.updatedTime)
            Return ststart
        End Get
    End Property

    Protected Overrides ReadOnly Property GetColumnsdataType As Type
        Get
            Return GetType(LorbeZo.ReportObjects.WGD)
        End Get
    End Property


    ReadOnly Property Header As String Implements IReportMakerBase.Header
        Get
            Return EmailSubject
        End Get
    End Property

    Public Overrides ReadOnly Property RPT As DevExpress.XtraReports.UI.XtraReport Implements IReportMakerBase.Rpt
        Get
            Return MyBase.RPT
        End Get
    End Property

    Public Overrides Sub Init() Implements IReportMakerBasewithInit.Init
        ' Only the EGM dictionary is prepared here; there is no column builder, so the grid keeps
        ' its designed columns.
        Egmdict.Inst.Init()
    End Sub

    Public Overrides Function Getdatasource1() As Object
        Dim ls As List(Of LorbeZo.ReportObjects.WGD) = _fosh.Lst
        ' Fills parent references on the rows before binding.
        Egmdict.Inst.UpdateAllParents(ls, Nothing)
        Return ls
    End Function

    Protected Overrides Function GetReportnameNoDates() As String
        Return EmailSubject
    End Function


    Protected Overrides Function GetNewRptInfo() As IReportInfo(Of rptalmFundsOut)
        Dim rpt As New rptalmFundsOut.ReportInfo
        rpt.Ad = _ad
        Return rpt
    End Function
    Public Function Getdatasource() As IList Implements IReportMakerBasewithInit.Getdatasource
        Return Getdatasource1()
    End Function

    Public Overrides Sub ClearAttachments() Implements IReportMakerBasewithInit.ClearAttachments
        If _rptInfo IsNot Nothing Then
            _rptInfo.Rpt.Dispose()
            _rptInfo = Nothing
        End If
        WasBuilt = False
    End Sub


    Public Overrides Sub BuildReport() Implements IReportMakerBase.BuildReport
        MyBase.BuildReport()
    End Sub

    Public Function GetMemberdata(sessionid As Long, lst As System.Collections.IList) As System.Collections.IList Implements IHistoryDataReport.GetMemberdata
        Return ALMReportMakerBase.GetMemberdata(sessionid, lst)
    End Function

    Public Overrides Function GetCSVAttachmentCreator() As IAttachmentCreator
        ' The CSV follows the report's cell bindings over WGD rows rather than a column builder.
        Return New CSVAttachmentCreator(Me)
    End Function

    Public Class CSVAttachmentCreator
        Inherits ReportMaker(Of rptalmFundsOut).CSVCreatorUsingCellbinding(Of LorbeZo.ReportObjects.WGD)

        Public Sub New(rmaker As IReportmaker)
            MyBase.New(rmaker)
        End Sub

        Public Overrides Function GetCSVString() As String
            Return MyBase.GetCSVString
        End Function
    End Class

    Public Class TempMemSessDirectlogic
        Inherits TempMemSessDirect

        Public Overrides ReadOnly Property GetTypeLookup As Type
            Get
                ' Reports the base TempMemSessDirect type for lookup, not this subclass.
                Return GetType(TempMemSessDirect)
            End Get
        End Property

        Friend Sub AddTolist(lst As List(Of MemberDataDirect))
            ' A card-in entry is always added; a card-out entry follows only when CardOutTime
            ' differs from the sentinel date tested here, and that entry takes its time from
            ' CardTimeFinish.
            Dim mdata As New MemberDataDirect
            mdata.MemberId = MemberId
            mdata.MemberName = MemberName
            mdata.ReadTime = CardTimeStart
            mdata.NotifyType = NotifyTypes.CardsIn
            lst.Add(mdata)
            If CardOutTime <> #1/1/1900# Then
                mdata = New MemberDataDirect
                mdata.MemberId = MemberId
                mdata.MemberName = MemberName
                mdata.ReadTime = CardTimeFinish
                mdata.NotifyType = NotifyTypes.CardsOut
                lst.Add(mdata)
            End If
        End Sub
    End Class
End Class
End Namespace
