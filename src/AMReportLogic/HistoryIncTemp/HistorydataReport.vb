' Forms the shared base of these history reports. The subclass supplies a FirstLastWgd of records
' and a set of name builders, and this class turns them into the data source, the member
' sub-report, the CSV attachment, file names and email text. Init must run before any name is
' requested, because it fills _dictNameBuilder from getNBdict; until then the dictionary is empty.
' GetDatasource replaces _FirstLastWgd with GetWatchData's result, and the parameterless
' GetMemberdata and ReportPeriods read whatever _FirstLastWgd holds at that moment.
Namespace HistoryIncTemp
Public MustInherit Class HistorydataReport
    Inherits LorbeZo.Reportmakers.RptWatchDataMaker
    Implements LorbeZo.IHistoryDataReport

    Protected _reg As DAL.OBJ.SiteConfigSetting
    Protected _dictNameBuilder As Dictionary(Of NbTypes, NameBuilderBaseBase)
    Protected _FirstLastWgd As LorbeZo.TempMainArchived.AllWatchGroupData.IFirstLastWgd
    Private _ReportPeriods As MivaLio.DateTimes.ReportDates

    Protected MustOverride Function getNBdict() As Dictionary(Of NbTypes, NameBuilderBaseBase)
    Public MustOverride Function GetWatchData() As LorbeZo.TempMainArchived.AllWatchGroupData.IFirstLastWgd
    Protected MustOverride ReadOnly Property getFileTime As DateTime

    Public Property MAILSENT As Boolean

    Public Overrides Sub Init()
        MyBase.Init()
        LorbeZo.TempMainArchived.AllWatchGroupData.Inst.Init()
        _reg = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
        ' Called after the subclass constructor has run, so builders can use state the subclass
        ' set there, such as CashTrackReport's _Site.
        _dictNameBuilder = getNBdict()
    End Sub

    Public Sub New()
        MAILSENT = False
        ' Starts empty; GetnameString throws KeyNotFoundException for any type until Init has
        ' replaced it.
        _dictNameBuilder = New Dictionary(Of NbTypes, NameBuilderBaseBase)
        _FirstLastWgd = New LorbeZo.TempMainArchived.AllWatchGroupData.FirstLastWgd(Of LorbeZo.ReportObjects.WGD)()
    End Sub

    Public Overridable Function GetMemberdata(sessionid As Long, lst As IList) As IList Implements LorbeZo.IHistoryDataReport.GetMemberdata
        Dim minid As Long
        ' With the temp-table flag set, only temp rows are returned and the direct table is not
        ' read.
        If _FirstLastWgd.UseTempTable Then
            Return DAL.Serv.TempMemDatasSv.Inst.ZGetFromSession(sessionid)
        Else
            Dim templst As List(Of DAL.OBJ.TempMemData) = DAL.Serv.TempMemDatasSv.Inst.ZGetFromSession(sessionid)
            If templst.Count > 0 Then
                Dim mlist As New List(Of NMPApp.IMemberData)
                For Each tm As DAL.OBJ.TempMemData In templst
                    mlist.Add(tm)
                    ' Tracks the smallest MemberData_ID among temp rows, for example 15, 9, 12
                    ' gives 9; that id is then passed as the starting bound to the direct query.
                    If minid = 0 Then
                        minid = tm.MemberData_ID
                    ElseIf tm.MemberData_ID < minid Then
                        minid = tm.MemberData_ID
                    End If
                Next
                For Each md As DAL.OBJ.MemberDataDirect In DAL.Serv.MemberDataDirectSv.Inst.ZGetFromSession(sessionid, CInt(minid))
                    mlist.Add(md)
                Next
                Return mlist
            Else
                ' With no temp rows minid is still 0.
                Return DAL.Serv.MemberDataDirectSv.Inst.ZGetFromSession(sessionid, CInt(minid))
            End If
        End If
    End Function

    ''' <summary>
    ''' Same merge as the session overload, but across every session in _FirstLastWgd and without
    ''' the temp-table check. Call it after _FirstLastWgd holds the report's data.
    ''' </summary>
    Public Overridable Function GetMemberdata() As IList
        Dim sessions As List(Of Long) = _FirstLastWgd.Sessions
        Dim minid As Long
        Dim templst As List(Of DAL.OBJ.TempMemData) = DAL.Serv.TempMemDatasSv.Inst.ZGetFromSessions(sessions)
        If templst.Count > 0 Then
            Dim mlist As New List(Of NMPApp.IMemberData)
            For Each tm As DAL.OBJ.TempMemData In templst
                mlist.Add(tm)
                If minid = 0 Then
                    minid = tm.MemberData_ID
                ElseIf tm.MemberData_ID < minid Then
                    minid = tm.MemberData_ID
                End If
            Next
            ' CInt throws OverflowException if the smallest id exceeds the Integer range.
            For Each md As DAL.OBJ.MemberDataDirect In DAL.Serv.MemberDataDirectSv.Inst.ZGetFromSessionList(sessions, CInt(minid))
                mlist.Add(md)
            Next
            Return mlist
        Else
            Return DAL.Serv.MemberDataDirectSv.Inst.ZGetFromSessionList(sessions, CInt(minid))
        End If
    End Function

    Protected Overridable Function GetEnd(seperator As String) As String
        Return ""
    End Function

    Public Overrides ReadOnly Property ReportFilename As String
        Get
            Return GetnameString(NbTypes.PDF)
        End Get
    End Property

    Public Overrides ReadOnly Property EmailSubject As String
        Get
            Return GetnameString(NbTypes.EmailSubject)
        End Get
    End Property

    Public Overrides ReadOnly Property EmailFooter As String
        Get
            Return GetnameString(NbTypes.EMailFooter)
        End Get
    End Property

    Public Overrides Sub ClearAttachments()
        MyBase.ClearAttachments()
    End Sub

    Public Overrides Property ReportPeriods As MivaLio.DateTimes.ReportDates
        Get
            ' Built fresh on each read from the current watch data; the setter discards what it is
            ' given.
            Return New MivaLio.DateTimes.ReportDates(_FirstLastWgd.Start, _FirstLastWgd.EndDate)
        End Get
        Set(value As MivaLio.DateTimes.ReportDates)
        End Set
    End Property

    Public Overrides Function GetDatasource() As IList
        ' Replaces whatever _FirstLastWgd held, so later member and period lookups follow this
        ' data.
        _FirstLastWgd = GetWatchData()
        Return _FirstLastWgd.Lst
    End Function

    Public Overrides Sub BuildParentDictsandOtherInit()
        LorbeZo.TempMainArchived.AllWatchGroupData.Inst.Init()
    End Sub

    Protected Overridable ReadOnly Property reportfootervisible As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub AfterFirstDatsourceCreated(lst As IList)
        ' Footer visibility is set before the base step runs.
        MakeRptFooterVisible(reportfootervisible)
        MyBase.AfterFirstDatsourceCreated(lst)
    End Sub

    Protected Overridable Function GetExtraCsvData() As String
        Return ""
    End Function

    Protected Overridable Function GetFileshortname() As String
        Return "Machine_History"
    End Function

    Public Overrides Function GetCSVdata() As LorbeZo.ReportMakerBase.CsvInfo
        Dim info As New LorbeZo.ReportMakerBase.CsvInfo
        info.Fileshortname = GetFileshortname()
        Dim lst As List(Of LorbeZo.ReportObjects.WGD)
        ' Before a report object exists the data is pulled directly; afterwards the rows bound to
        ' the report are used. Either source must be a List(Of WGD) or the cast throws.
        If _rptInfo Is Nothing Then
            lst = CType(GetDatasource(), List(Of LorbeZo.ReportObjects.WGD))
        Else
            lst = CType(MyBase.GetBounddata1fromReport(), List(Of LorbeZo.ReportObjects.WGD))
        End If
        Dim csv As String = ""
        csv &= GetExtraCsvData()
        Dim lastreset As Long = -1
        If lst IsNot Nothing Then
            ' The column header is written only when there is a list; the extra block from
            ' GetExtraCsvData is written in either case.
            csv = csv & LorbeZo.ReportObjects.WGD.Getcolumns() & vbCrLf
            For Each w As LorbeZo.ReportObjects.WGD In lst
                ' A blank line separates rows whose ResetNo differs from the previous row's. For
                ' example, ResetNo 3, 3, 4 puts one blank line before the third row. The -1 start
                ' prevents a blank line before the first row.
                If lastreset <> -1 AndAlso lastreset <> CType(w, DAL.OBJ.WatchGroupDataDirect).ResetNo Then
                    csv &= vbCrLf
                End If
                csv = csv & w.GetCsv() & vbCrLf
                lastreset = CType(w, DAL.OBJ.WatchGroupDataDirect).ResetNo
            Next
        End If
        info.Csv = csv
        info.Filedate = getFileTime
        Return info
    End Function

    Protected Overrides Function GetNewCSVAttachmentCreator(info As LorbeZo.ReportMakerBase.CsvInfo) As LorbeZo.ReportMakerBase.CSVAttachmentCreator
        Return New CSVAttach(info, Me)
    End Function

    Public Overrides Function GetsubReportdata() As List(Of LorbeZo.ReportMaker2.SubRptData)
        Dim sublst As New List(Of LorbeZo.ReportMaker2.SubRptData)
        ' One sub-report holding all member data for the current sessions.
        Dim memdata As IList = GetMemberdata()
        sublst.Add(New LorbeZo.ReportMaker2.SubRptData(memdata))
        Return sublst
    End Function

    Public Overridable Function GetnameString(stype As NbTypes) As String
        ' Throws KeyNotFoundException if the builder dictionary lacks this type, for example
        ' before Init.
        Return _dictNameBuilder(stype).GetName()
    End Function

    Public Class CSVAttach
        Inherits LorbeZo.ReportMakerBase.CSVAttachmentCreator

        Private _parent As HistorydataReport

        Public Sub New(info As LorbeZo.ReportMakerBase.CsvInfo, parent As HistorydataReport)
            MyBase.New(info)
            _parent = parent
        End Sub

        ''' <summary>
        ''' The CSV file name comes from the parent's CSV name builder, so it follows the same
        ''' naming as the PDF and email.
        ''' </summary>
        Protected Overrides Function GetFilenamewithextension() As String
            Return _parent.GetnameString(NbTypes.CSV)
        End Function
    End Class

End Class
End Namespace
