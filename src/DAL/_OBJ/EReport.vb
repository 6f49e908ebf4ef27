' Holds a scheduled report profile that is stored as a row of the EReports table through the
' SqlObject base, and exposes the same stored fields under several interface names. Two string
' columns, Filter1PKs and Filter2PKs, hold the filters. What they mean depends on the report type,
' and several view properties read and write them directly. ReservedBool also serves as the
' machine-type breakdown flag. FrequencyType is read as a DateInterval to work out report periods
' and the next end date. The nested lProp class lists the column names and is reached through the
' shared Prop instance, which is created on first use.
Imports SQLLib
Imports SQLLib.Attributes
Imports NMPApp.Report.ReportTypes
Imports NMPApp
Imports NMPApp.Report
Imports NMPApp.PlaySafe
Imports CR
Imports PSApp
Namespace OBJ


<System.Serializable()> Public Class EReport
    Inherits SqlObject
    Implements CR.INameObject
    Implements NMPApp.PlaySafe.IEReport 'shd be ReportProfileBase as major properties were copied to that class. and ReportProfileBase can same be used for DefaultReportProfile and maybe EReportProfile


#Region "Shared"
    ''' <summary>
    ''' Shared by all instances and built on first access, so every caller gets the same set of
    ''' column-name strings.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Sets the start time to today at the current whole hour: a report created at 14:37 starts at
    ''' 14:00 today, with minutes and seconds dropped.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._StartDateTime = New Date(Now.Year, Now.Month, Now.Day)
        _StartDateTime = _StartDateTime.AddHours(Now.Hour)
    End Sub

    Public Property ReportActivationType As ActivationTypes = ActivationTypes.Scheduled Implements IEReport.ReportActivationType

    Public Overridable Property LastEndDateSent As Date = #1/1/1900# Implements IEReport.LastEndDateSent

    Public Overridable Property Enabled As Boolean = True Implements IEReport.Enabled

    Public Property ReservedBool As Boolean Implements IEReport.ReservedBool

    Public Property ActiveFilter As String = "" Implements IEReport.ActiveFilter

    Public ReadOnly Property IsPlaysafe As Boolean Implements IReportProfileBase.IsPlaysafe
        Get
            ' Any report type other than Alerts counts as PlaySafe, so adding a new report type
            ' makes it PlaySafe unless this check changes.
            Return _ERepType <> NMPApp.Report.ReportTypes.Alerts
        End Get
    End Property
    Protected _ERepType As NMPApp.Report.ReportTypes = NMPApp.Report.ReportTypes.Alerts
    Public Overridable Property ERepType() As NMPApp.Report.ReportTypes Implements IReportProfileBase.ReportType
        Get
            Return _ERepType
        End Get
        Set(ByVal Value As NMPApp.Report.ReportTypes)
            ' Switching to Alerts with no severity filter yet fills Filter1PKs with a default that
            ' CSV.Converter builds from the AlertdataReportSeverity enum. A filter that is already
            ' set is left alone.
            If Value = NMPApp.Report.ReportTypes.Alerts AndAlso _Filter1PKs = "" Then
                _Filter1PKs = CSV.Converter.GetPropertyFromAllenum(Of NMPApp.AlertdataReportSeverity)()
            End If
            ' The filter is seeded before the type is stored. It writes the field directly, so no
            ' FilterString change notification is raised for it.
            _ERepType = Value
        End Set
    End Property

    ''' <summary>
    ''' This value is also read back as a DateInterval by Interval, so its numbering has to line up
    ''' with DateInterval's.
    ''' </summary>
    Protected _FrequencyType As ReportFrequency
    Public Overridable Property FrequencyType As ReportFrequency Implements IEReport.FrequencyType
        Get
            Return _FrequencyType
        End Get
        Set(value As ReportFrequency)
            _FrequencyType = value
        End Set
    End Property

    Protected _FrequencyNum As Short = 1
    Public Overridable Property FrequencyNum As Short Implements IEReport.FrequencyNum
        Get
            Return _FrequencyNum
        End Get
        Set(value As Short)
            _FrequencyNum = value
        End Set
    End Property

    Protected _UserIds As String
    Public Overridable Property UserIds As String Implements NMPApp.PlaySafe.IEReport.UserIds
        Get
            Return _UserIds
        End Get
        Set(value As String)
            _UserIds = value
        End Set
    End Property

    Protected _StartDateTime As Date = #1/1/1900#
    Public Overridable Property StartDateTime As Date Implements IEReport.StartDateTime
        Get
            Return _StartDateTime
        End Get
        Set(value As Date)
            _StartDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Its meaning depends on the report type. SeverityFilter and PSAAlertFilter both read and
    ''' write this same field.
    ''' </summary>
    Protected _Filter1PKs As String = ""
    Public Overridable Property Filter1PKs As String Implements NMPApp.PlaySafe.IEReport.Filter1PKs
        Get
            Return _Filter1PKs
        End Get
        Set(value As String)
            _Filter1PKs = value
            ' FilterString is derived from this field, so a change to it is reported. The
            ' SeverityFilter and PSAAlertFilter setters write the field directly and raise no such
            ' notification.
            OnValueChanged("FilterString")
        End Set
    End Property

    Protected _Filter2PKs As String = ""
    Public Overridable Property Filter2PKs As String Implements NMPApp.PlaySafe.IEReport.Filter2PKs
        Get
            Return _Filter2PKs
        End Get
        Set(value As String)
            _Filter2PKs = value
        End Set
    End Property

    Private _ERName As String = ""

    Private _filterDict As Dictionary(Of Integer, Object)

    ''' <summary>
    ''' These names tell the SqlObject base which table and key column this object maps to.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName() As String Implements IEReport.GetTableName
        Get
            Return "EReports"
        End Get
    End Property


    Public Overrides ReadOnly Property PrimaryKeyName() As String Implements IEReport.PrimaryKeyName
        Get
            Return "EReport_ID"
        End Get
    End Property

#Region "Vm props"

    ''' <summary>
    ''' Has no column of its own. It reads and writes ReservedBool, so the stored flag means "break
    ''' down by machine type".
    ''' </summary>
    Public Property BreakDownByMachineType As Boolean Implements IReportProfileBase.BreakDownByMachineType
        Get
            Return ReservedBool
        End Get
        Set(value As Boolean)
            ReservedBool = value
        End Set
    End Property

    Public ReadOnly Property Interval As Microsoft.VisualBasic.DateInterval Implements IReportProfileBase.Interval, IEReport.Interval
        Get
            ' Converts the stored ReportFrequency to DateInterval by its underlying value.
            ' GetLastFullPeriodDates and NextEndDate both depend on this conversion.
            Return _FrequencyType
        End Get
    End Property


    Public Property ERName() As String
        Get
            Return _ERName
        End Get
        Set(ByVal Value As String)
            _ERName = Value
        End Set
    End Property

    ''' <summary>
    ''' explicit mandatory interface property to Name
    ''' </summary>
    Public Property Name() As String Implements INameObject.Name
        Get
            ' Name and ERName share _ERName, so setting either one changes both.
            Return _ERName
        End Get
        Set(ByVal Value As String)
            _ERName = Value
        End Set
    End Property

    Public ReadOnly Property NameProperty As String Implements INameObject.NameProperty
        Get
            ' Returns the property name, not a value. It has to match the ERName property and the
            ' lProp entry for it.
            Return "ERName"
        End Get
    End Property
    Public ReadOnly Property Caption As String Implements INameObject.Caption
        Get
            Return "Report Schedule"
        End Get
    End Property

    Public Function GetDateWithHours(ByVal dt As Date) As Date
        Dim newdate As New Date(Now.Year, Now.Month, Now.Day)
        Return newdate.AddHours(Now.Hour)

    End Function

    ''' <summary>
    ''' For display purposes only
    ''' </summary>
    ''' <remarks></remarks>
    Property StartTime As Date Implements IReportProfileBase.StartDate
        Get
            Return _StartDateTime
        End Get
        Set(ByVal Value As Date)
            _StartDateTime = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Joins name, readable type, frequency and user ids with spaces. A Nothing UserIds adds
        ' nothing after the "UserIds " label.
        Return "" & Name & " " & ERepTypeString & " " & FrequencyTypeString & " " &
                "UserIds " & UserIds
    End Function

    Public ReadOnly Property ERepTypeString() As String
        Get
            ' Replaces underscores in the enum member name with spaces for display.
            Return ERepType.ToString.Replace("_", " ")
        End Get
    End Property

    Public ReadOnly Property FrequencyTypeString() As String
        Get
            Return FrequencyType.ToString.Replace("_", " ")
        End Get
    End Property


    Public Overridable ReadOnly Property FilterString As String
        Get
            ' Only Alerts reports have a readable filter: Filter1PKs is turned into severity
            ' names. Every other type returns an empty string.
            Select Case _ERepType
                Case NMPApp.Report.ReportTypes.Alerts
                    Return CSV.Converter.GetEnumPropertyString(Of NMPApp.AlertdataReportSeverity)(_Filter1PKs)
                Case Else
                    Return ""
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names the enum whose members fill a check-combo editor. The chosen values are
    ''' kept as the Filter1PKs string.
    ''' </summary>
    <CheckComboProperty(GetType(NMPApp.AlertdataReportSeverity))>
    Public Property SeverityFilter() As String Implements IReportProfileBase.SeverityFiltersString
        Get
            Return _Filter1PKs
        End Get
        Set(ByVal Value As String)
            _Filter1PKs = Value
        End Set
    End Property

    <CheckComboProperty(GetType(IPlayerAlert))>
    Public Property PSAAlertFilter() As String Implements IReportProfileBase.PSAAlertFiltersString
        Get
            Return _Filter1PKs
        End Get
        Set(ByVal Value As String)
            _Filter1PKs = Value
        End Set
    End Property

    ''' <summary>
    ''' Sites use the second filter column, so a site selection can sit alongside a severity or
    ''' alert filter.
    ''' </summary>
    <CheckComboProperty(GetType(Site))>
    Public Property SitePKs() As String Implements IReportProfileBase.Sites
        Get
            Return _Filter2PKs
        End Get
        Set(ByVal Value As String)
            _Filter2PKs = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Gets report dates range for the profile
    ''' </summary>
    ''' <param name="periodcount">The number of periods to subtract from the starttime</param>
    ''' <returns></returns>
    Public Function GetLastFullPeriodDates(Optional ByVal periodcount As Integer = 1) As MivaLio.DateTimes.ReportDates Implements IReportProfileBase.GetLastFullPeriodDates
        ' Passes the anchor start time, the profile's interval, the current time and the period
        ' count to ReportDates, which works out the date range.
        Return MivaLio.DateTimes.ReportDates.GetLastFullPeriod(StartDateTime, Me.Interval, Now, periodcount)
    End Function

    Public ReadOnly Property NextEndDate As Date
        Get
            ' Moves one interval past the last sent end date. With a weekly interval this is seven
            ' days later. With the default last-sent value it is one interval after 1900.
            Return DateAdd(Interval, 1, LastEndDateSent)
        End Get
    End Property

    Public ReadOnly Property LastSendEndDate As String
        Get
            ' Formats the last sent end date as a string with the AusLongDate extension.
            Return LastEndDateSent.AusLongDate
        End Get
    End Property

    ''' <summary>
    ''' Each field holds the exact name of a persisted property, so it can be passed where a
    ''' property name is needed without a string literal.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public ERepType As String = "ERepType"
        Public FrequencyType As String = "FrequencyType"
        Public FrequencyNum As String = "FrequencyNum"
        Public UserIds As String = "UserIds"
        Public StartDateTime As String = "StartDateTime"
        Public Filter1PKs As String = "Filter1PKs"
        Public Filter2PKs As String = "Filter2PKs"
        Public ERName As String = "ERName"
        Public ActiveFilter As String = "ActiveFilter"
        Public ReservedBool As String = "ReservedBool"
        Public Enabled As String = "Enabled"
        Public LastEndDateSent As String = "LastEndDateSent"
        Public ReportActivationType As String = "ReportActivationType"
    End Class

End Class
End Namespace
