' Extends the stored report record with presentation logic: the attached report maker, the filter
' text shown to users, and a readable filter string. FilterString turns stored filter keys into
' enum text or into a cached, comma-separated list of player alert names. The nested objser class
' saves and restores only the machine-type breakdown flag through the per-form XML store.
' Reportmaker is the abstract base for member summary report makers.
Imports AMReportLogic
Imports LorbeZo
Imports NMPApp.Report
Imports NMPDAL
Imports DevReports
Imports PSDAL

Namespace ReportPresLogic
Public Class EReportPres
    Inherits DAL.OBJ.EReport
    Private _RMaker As IReportmaker

    Public Overrides Function DBCloneMe() As SQLLib.SqlObject
        ' The clone is cast back to EReportPres so the report maker reference can be copied onto
        ' it; if the clone were another type, TryCast would return Nothing and the next line would
        ' fail.
        Dim cloned As SQLLib.SqlObject = SQLLib.TWMHolder.Inst.DBCloneobject(Me)
        TryCast(cloned, EReportPres)._RMaker = _RMaker
        Return cloned
    End Function


    Public Property RMaker() As IReportmaker
        Get
            Return _RMaker
        End Get
        Set(ByVal value As IReportmaker)
            _RMaker = value
        End Set
    End Property

    Public ReadOnly Property FilterDisplayForuser() As String
        Get
            Dim activefil As String
            ' Only member summary reports show filter text. They use the maker's own text when a
            ' MemberSummaryReportmaker is attached and fall back to ActiveFilter otherwise; every
            ' other report type shows an empty string.
            Select Case ERepType
                Case ReportTypes.MemberSummary
                    Dim mem As Reportmakers.MemberSummaryReportmaker = TryCast(_RMaker, Reportmakers.MemberSummaryReportmaker)
                    If mem IsNot Nothing Then
                        activefil = mem.FilterDisplayForuser
                    Else
                        activefil = ActiveFilter
                    End If
                Case Else

                    activefil = ""
            End Select
            Return activefil

        End Get
    End Property

    Public Sub Serialise(frm As Form, ByRef serr As String)
        ' Only BreakDownByMachineType is captured in the saved file, which is keyed by the form's
        ' name and "objser".
        Dim sol As New objser(Me)
        sol.SaveSerialData(frm, serr)

    End Sub

    Public Shared Function Deserialise(frm As Form, ByRef serr As String) As EReportPres
        Dim pres As EReportPres

        ' If the file is missing or unreadable, solo is Nothing and serr holds the reason.
        Dim solo As objser = Misc.SerialiserObject(Of objser).deserialise(frm, serr)
        ' A new instance is always returned, so a failed load gives default values rather than
        ' Nothing.
        pres = New EReportPres()
        If solo IsNot Nothing Then
            pres.BreakDownByMachineType = solo.BarBreakByMachineType
        End If
        Return pres

    End Function


    Public Overrides ReadOnly Property GetTypeLookup() As Type
        Get
            Return GetType(DAL.OBJ.EReport)
        End Get
    End Property

    ''' <summary>
    ''' Caches the joined alert names after the first lookup. Because the cache is only tested for
    ''' "", an empty key list is looked up again on each read.
    ''' </summary>
    Private _playerAlertSting As String
    Public Overrides ReadOnly Property FilterString() As String
        Get
            Select Case _ERepType

                Case ReportTypes.AlertsFilter
                    Return CR.CSV.Converter.GetEnumPropertyString(Of NMPApp.AlertdataReportSeverity)(_Filter1PKs)

                Case ReportTypes.PlayerAlerts

                    If _playerAlertSting = "" Then
                        Dim condlst As List(Of Integer) = CR.CSV.Converter.Getlist(_Filter1PKs)
                        If condlst.Count = 0 Then
                            Return ""
                        Else

                            Dim condlsts As List(Of PSApp.IPlayerAlert) = PSLogic.Reports.ExternalLists.GetListofPlayerAlert(condlst)
                            Dim outl As String = ""
                            ' The names are joined with commas and no spacing, so alerts named A
                            ' and B give "A,B".
                            For f = 0 To condlsts.Count - 1
                                If f = 0 Then
                                    outl = condlsts(0).AlertName
                                Else
                                    outl = outl & "," & condlsts(f).AlertName

                                End If
                            Next
                            _playerAlertSting = outl
                            Return outl
                        End If
                    Else
                        Return _playerAlertSting
                    End If
                Case Else
                    Return ""
            End Select
        End Get
    End Property



    Public Class objser
        Inherits Misc.SerialiserObject(Of objser)
        Private _BarBreakByMachineType As Boolean

        Public Property BarBreakByMachineType As Boolean
            Get
                Return _BarBreakByMachineType
            End Get
            Set(value As Boolean)
                _BarBreakByMachineType = value
            End Set
        End Property

        ''' <summary>
        ''' Returning Me makes the serialiser write this object itself.
        ''' </summary>
        Public Overrides Property Serobj As objser
            Get
                Return Me
            End Get
            Set(value As objser)
            End Set
        End Property
        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor to create the object when
        ''' loading.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ri As EReportPres)
            BarBreakByMachineType = ri.BreakDownByMachineType
        End Sub
    End Class



End Class
''' <summary>
''' The constructor is protected, so only derived member summary makers can be created.
''' </summary>
Public MustInherit Class Reportmaker
    Inherits DevReports.ReportMaker(Of LorbeZo.rptMemberSummary)

    Protected Sub New()
    End Sub

End Class
End Namespace
