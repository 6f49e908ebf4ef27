' Builds a member-session alert report from one alert record (`_ad`), which supplies the header
' labels, file name, email subject and the second datasource. The first datasource comes from
' `MemsessionBuilder`. It reads session keys from the alert's `TempMemberSessPKS` CSV and loads
' temp and directory sessions. It merges them by `MemberSession_ID` into `MSObject` entries that
' share one `Member`, then keeps only the watch-group rows whose session is among them. The
' builder is created by the two-argument constructor, or else by `Init`. With the one-argument
' constructor, `Init` must run before `Getdatasource1` or `TotalTimeatMachinesOnAlert`.
Imports LorbeZo.ReportObjects
Imports LorbeZo.ReportObjects.MemberSessions
Imports LorbeZo.Reportmakers.BaseERReport
Imports LorbeZo.TempMainArchived
Imports CR
Imports NMPApp

Imports DAL.OBJ
Imports DAL.Serv
Imports PSApp
Namespace Reportmakers
    Public Class MSessReportMaker
        Inherits ErColumnReportMaker(Of rptMemberSessions, WGDMS)
        Implements IsessReportmaker

        ''' <summary>
        ''' The alert record that drives every label, date, file name and the second datasource.
        ''' </summary>
        Protected _ad As IPSAData
        Protected _egmdict As NMPApp.PlaySafe.IEgmdict

        ''' <summary>
        ''' Stays Nothing after the one-argument constructor until `Init` creates it.
        ''' </summary>
        Dim _MemsessionBuilder As MemsessionBuilder

        Public Sub New(ad As IPSAData)
            _ad = ad
        End Sub

        Public Sub New(ad As IPSAData, egmdict As NMPApp.PlaySafe.IEgmdict)
            _ad = ad
            _egmdict = egmdict
            _MemsessionBuilder = New MemsessionBuilder(ad, egmdict)
        End Sub

        Protected Overrides Function GetEr() As EReport
            ' Uses the same report-type and activation-type pair as `GetErColdict`, so both
            ' resolve the same report definition.
            Return EReportSv.Inst.GetoneByReportTypes(NMPApp.Report.ReportTypes.MSessWGD, NMPApp.Report.ActivationTypes.MemberSessionAlert)
        End Function

        Protected Overrides Function GetNewtablecolbuilder() As DevReports.Columns.TableColumnBuilder
            Return New DevReports.Columns.TableColumnBuilder(Me)
        End Function

        Public Overrides Function GetCSVAttachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator
            Return New DevReports.CSVAttachments.TableColbuilderCSAtachCreator(Me, _tcb)
        End Function

        Public Overrides Function CloneMe() As DevReports.IReportmaker
            ' If `Init` has already filled `_egmdict`, the clone takes the two-argument path and
            ' gets its own builder at once.
            Return New MSessReportMaker(_ad, _egmdict)
        End Function

        Public ReadOnly Property PSAlertData As PSDAL.OBJ.PSAlertData Implements IsessReportmaker.PSAlertData
            Get
                ' Returns Nothing when `_ad` is some other `IPSAData` implementation.
                Return TryCast(_ad, PSDAL.OBJ.PSAlertData)
            End Get
        End Property

        Public Overrides ReadOnly Property Getheader As String
            Get
                Return MyBase.Getheader
            End Get
        End Property

        ''' <summary>
        ''' Fills `ERColDict` only once; if no report definition is found it stays Nothing and the
        ''' next call tries again.
        ''' </summary>
        Protected Overridable Sub GetErColdict()
            If ERColDict Is Nothing Then
                Dim er = EReportSv.Inst.GetoneByReportTypes(NMPApp.Report.ReportTypes.MSessWGD, NMPApp.Report.ActivationTypes.MemberSessionAlert)
                If er IsNot Nothing Then
                    ERColDict = ERIColumnSv.Inst.GetdictFromRI(Of ERIColumn)(er, True)
                End If
            End If
        End Sub

        Public Overrides Sub Init()
            MyBase.Init()
            ' Falls back to the shared `Egmdict.Inst`, initialising it first, and builds the
            ' builder that the one-argument constructor skipped.
            If _egmdict Is Nothing Then
                Egmdict.Inst.Init()
                _egmdict = Egmdict.Inst
                _MemsessionBuilder = New MemsessionBuilder(_ad, _egmdict)
            End If
        End Sub

        Public ReadOnly Property PSAD As IPSAData
            Get
                Return _ad
            End Get
        End Property

        Public ReadOnly Property TotalTimeatMachinesOnAlert As String
            Get
                Return _MemsessionBuilder.TotalTimeatMachinesOnAlert
            End Get
        End Property
        Public Overrides ReadOnly Property EmailSubject As String
            Get
                Return "PlayTrax Report " & GetReportnameNoDates()
            End Get
        End Property

        Protected Overrides ReadOnly Property ReportStartDate As Date
            Get
                ' The alert's update time is the start date used by `getFileNameNoExtension`.
                Return _ad.UpdateTime
            End Get
        End Property

        Public ReadOnly Property HasMemberdata As Boolean Implements IsessReportmaker.HasMemberdata
            Get
                Return True
            End Get
        End Property

        Protected Overrides ReadOnly Property GetColumnsdataType As Type
            Get
                Return GetType(WGDMS)
            End Get
        End Property

        Public Overrides Function getFileNameNoExtension() As String
            ' A default Date means no time is known; then the file name is just the alert name,
            ' otherwise the name, an underscore and the formatted time.
            If ReportStartDate <> New Date Then
                Return String.Format("{0}_{1}", _ad.AlertName, CR.DateFMT.GetFiledateTimeFull(ReportStartDate))
            End If
            Return _ad.AlertName
        End Function

        Public Overrides Sub SetDateTimeandOtherDetails(rpt As rptMemberSessions)
            Try
                Dim s As String = "Alert Time : " & CR.DateFMT.GetLongDate(_ad.UpdateTime)
                rpt.xrlDate.Text = s
                rpt.LastWgd_ID.Value = _ad.LastWatchGroupData_ID
                rpt.ColourValue.Value = _ad.ColourValue

                With rpt
                    .xrlfundsin.Text = "Funds In At Alert :" & _ad.FundInDesc
                    .xrlGamesPlayed.Text = "Games Played At Alert :" & _ad.GamesPlayedDesc
                    ' The caption is blanked when there is no loss percentage, so no label appears
                    ' without a value.
                    If _ad.HasLosssPercentage Then
                        .xrlLosspercentage.Text = "Loss Percentage at Alert :" & _ad.Loss_PercentageDesc
                    Else
                        .xrlLosspercentage.Text = ""
                    End If
                    .xrlTimeAtMachineDesc.Text = " Time at Machine At Alert : " & _ad.TimeAtMachineDesc

                    Dim MemberIdstr As String = _ad.MemberId
                    ' In VB, a Nothing string also equals "", so a missing id blanks the label
                    ' too.
                    If MemberIdstr <> "" Then
                        .xrlmemberId.Text = "Member Id : " & MemberIdstr
                    Else
                        .xrlmemberId.Text = ""
                    End If

                    .xrlMemberName.Text = _ad.MemberName
                    ' Groups rows by session id, the same key the builder uses to attach
                    ' `MSObject` to each row.
                    .GroupHeader1.GroupFields(0).FieldName = DAL.OBJ.WatchGroupData.Prop.MemberSession_ID

                End With
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Public Function GetSessionDatalist() As List(Of SessionReportMaker.Sessiondata) Implements IsessReportmaker.GetSessionDatalist
            ' Returns Nothing when the first datasource is not a `List(Of WGDMS)`, so callers must
            ' check the result.
            Dim lst = TryCast(_rptInfo.Datasource1, List(Of WGDMS))
            If lst IsNot Nothing Then
                Return SessionReportMaker.Sessiondata.Buildfrom(lst, _ad)
            Else
                Return Nothing
            End If
        End Function

        Protected Overrides Function GetNewRptInfo() As DevReports.IReportInfo(Of rptMemberSessions)
            Return New rptMemberSessions.ReportInfo
        End Function


        Public Overrides Function Getdatasource1() As Object
            Return _MemsessionBuilder.Getdatasource

        End Function

        Public Overrides Function Getdatasource2() As Object
            Return _ad
        End Function

        Protected Overrides Function GetReportnameNoDates() As String
            Dim s As String = ""
            s &= _ad.SiteName & " "
            If _ad IsNot Nothing Then
                Dim reportname As String = _ad.AlertName
                ' The check ignores case. "High Spend" becomes "High Spend Alert ", while "Loss
                ' alert" stays as it is; the result is site, name and full date separated by
                ' spaces.
                If Not reportname.ToLower.Contains("alert") Then
                    reportname &= " Alert "
                End If
                s &= reportname & " "
            Else
                s &= "AML Report "
            End If
            s &= _ad.UpdateTime.Fulldate
            Return s
        End Function

        Public Overrides Sub BuildReport()
            MyBase.BuildReport()

            _rptInfo.Rpt.InitColours()
        End Sub

        Public Class MemsessionBuilder
            Private _dict As New Dictionary(Of Long, MemberSessionsDir)
            Private _psad As IPSAData
            Private _egmdict As NMPApp.PlaySafe.IEgmdict
            Sub New(psad As IPSAData, egmdict As NMPApp.PlaySafe.IEgmdict)
                _psad = psad
                _egmdict = egmdict
            End Sub
            ReadOnly Property PSAD As IPSAData
                Get
                    Return _psad
                End Get
            End Property
            ''' <summary>
            ''' Returns temp sessions followed by directory sessions with no removal of duplicates,
            ''' unlike `Getdatasource`.
            ''' </summary>
            Private Function Getmembersesssions() As List(Of NMPApp.MemSess.IMemberSessionEx)
                Dim TempMemberSessPKS = _psad.TempMemberSessPKS : Dim tempmemberPks = CR.CSV.Converter.Getlonglist(TempMemberSessPKS)
                Dim lst As New List(Of NMPApp.MemSess.IMemberSessionEx)
                Dim tmLst = TempMemberSessionSv.Inst.ZGetfromPKs(tempmemberPks)
                Dim maxid As Long
                For Each tm In tmLst
                    ' `maxid` is the largest temp `MemberSession_ID`, or 0 when there are none,
                    ' and is passed with the key list to the directory lookup.
                    maxid = Math.Max(maxid, tm.MemberSession_ID)
                    lst.Add(tm)
                Next
                Dim mLst = MemberSessionsDirSv.Inst.ZGetFromSessionIdList(tempmemberPks, maxid)
                For Each m In mLst
                    lst.Add(m)
                Next

                Return lst

            End Function
            ''' <summary>
            ''' Keyed by `MemberSession_ID`; it is cleared at the start of each `Getdatasource` call
            ''' so repeated calls don't pile up entries.
            ''' </summary>
            Private _dictmso As New Dictionary(Of Long, ReportObjects.MemberSessions.MSObject)
            Public Function Getdatasource() As List(Of WGDMS)

                _dictmso.Clear()
                Dim TempMemberSessPKS = _psad.TempMemberSessPKS : Dim tempmemberPks = CR.CSV.Converter.Getlonglist(TempMemberSessPKS)
                Dim tmLst = TempMemberSessionSv.Inst.ZGetfromPKs(tempmemberPks)
                Dim maxid As Long
                For Each tm In tmLst
                    maxid = Math.Max(maxid, tm.MemberSession_ID)
                Next
                Dim mLst = MemberSessionsDirSv.Inst.ZGetFromSessionIdList(tempmemberPks, maxid)

                ' Temp sessions go in first, so when both sources hold the same `MemberSession_ID`
                ' the temp one is kept and the directory one is skipped.
                For Each tm In tmLst
                    If Not _dictmso.ContainsKey(tm.MemberSession_ID) Then
                        _dictmso.Add(tm.MemberSession_ID, New ReportObjects.MemberSessions.MSObject(tm))
                    End If
                Next

                For Each m In mLst
                    If Not _dictmso.ContainsKey(m.MemberSession_ID) Then
                        _dictmso.Add(m.MemberSession_ID, New ReportObjects.MemberSessions.MSObject(m))
                    End If
                Next

                ' Session totals are set across the merged dictionary before the last-entry flag
                ' and the member are attached.
                ReportObjects.MemberSessions.MSObject.SetSessionTotals(_dictmso)


                If _dictmso.Count > 0 Then
                    ' `IsLastOfMulti` is set only when there are two or more sessions; a lone
                    ' session keeps its default.
                    If _dictmso.Count > 1 Then
                        _dictmso.Values.Last.IsLastOfMulti = True
                    End If


                    ' Every session gets the same `Member`, looked up from the first entry's
                    ' `TempMember_ID`.
                    Dim tempMemid = _dictmso.Values(0).TempMember_ID
                    Dim m As Member = MemberSv.Inst.GetFromPk(tempMemid)
                    For Each mk In _dictmso.Values
                        mk.Member = m
                    Next

                Else
                    ' With no sessions, an empty list is returned and no watch-group data is read.
                    Return New List(Of WGDMS)

                End If


                Dim lst = AllWatchGroupData.Inst.GetFromPSAlert(Of WGDMS)(_psad)
                Dim lst2 As New List(Of WGDMS)

                For Each wd In lst

                    ' Rows whose session is not in the dictionary are dropped. Kept rows get their
                    ' session object, the alert time and their EGM from `_egmdict`.
                    If _dictmso.ContainsKey(wd.MemberSession_ID) Then
                        wd.MSObject = _dictmso(wd.MemberSession_ID)
                        wd.AlertUpdateTime = _psad.UpdateTime
                        wd.EGM_Parent = _egmdict.GetEgm(wd.EGM_ID)
                        lst2.Add(wd)
                    End If

                Next


                ' Net totals are computed over the filtered rows only.
                WGD.SetNetTotals(lst2)

                Return lst2



            End Function
            Friend ReadOnly Property TotalTimeatMachinesOnAlert As String
                Get
                    Try
                        ' Turns seconds into clock text by adding them to today's midnight, so
                        ' 3725 gives 01:02:05. At a day or more it wraps: 90000 gives 01:00:00.
                        ' Any exception yields 00:00:00.
                        Dim d As Date = Now.Date
                        d = d.AddSeconds(_psad.TotalTimatMachineSeconds)
                        Return Format(d, "HH:mm:ss")
                    Catch ex As Exception
                        Return "00:00:00"
                    End Try

                End Get
            End Property
        End Class
    End Class


End Namespace
