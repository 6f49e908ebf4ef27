' Produces the history report for one alert: the alert supplies the header, the session number, an
' extra CSV block and the watch data fetched for it. File names, the email subject and the email
' footer come from nested name builders, one per NbTypes value. Each builder reads the same alert
' and gets its severity text from this report through ISeverityString. Param holds the default
' show-all setting and the 15-minute window, and GetResetStartend turns a reset number into the
' range to show.
Imports AMReportLogic.HistoryIncTemp
Imports DAL
Imports DAL.OBJ
Imports LorbeZo
Imports NMPDAL
Imports SQLLib
Imports NMPApp
Imports CR
Imports AMReportLogic.HistoryReport

Namespace HistoryIncTemp

    Public Class WatchdataReport
        Inherits HistorydataReport
        Implements ISeverityString
        Public Property Paramaters As IParameters = New Param()
        Protected _ad As AlertData


        ''' <summary>
        ''' Fills in a blank site name from the alert's site, so the header and the name builders
        ''' created afterwards have a site name to use.
        ''' </summary>
        Public Sub New(ad As AlertData, reg As SiteConfigSetting)
            MyBase.New()
            _ad = ad
            If _ad.SiteName = "" Then
                _ad.GetSite()
            End If
            _reg = reg
        End Sub

        ''' <summary>
        ''' An empty separator falls back to a space: colour C gives "C Alert", while separator "_"
        ''' gives "C_Alert".
        ''' </summary>
        Protected Overrides Function GetEnd(seperator As String) As String
            If seperator <> "" Then
                Return _ad.ColourName & seperator & "Alert"
            Else
                Return _ad.ColourName & " Alert"
            End If
        End Function


        Public ReadOnly Property AD As AlertData
            Get
                Return _ad
            End Get
        End Property

        Public Overrides ReadOnly Property Header As String
            Get
                Return _ad.SiteName & " " & _ad.ColourName & " Alert for " & _ad.Description
            End Get
        End Property

        Public Overrides Function GetDatasource2() As Object
            Return _ad
        End Function

        Protected Overrides Function GetFileshortname() As String
            Return "Alert_History"
        End Function

        ''' <summary>
        ''' Once the second data source exists, the alert's session id, converted with CInt, becomes
        ''' the session number.
        ''' </summary>
        Protected Overrides Sub AftersecondDatsourceCreated(ds2Object As Object)
            SetSessionNo(CInt(_ad.Session_ID))
        End Sub

        ''' <summary>
        ''' Puts a line of alert column names, the alert's own row formatted with the site config,
        ''' and a blank line ahead of the rest of the CSV data.
        ''' </summary>
        Protected Overrides Function GetExtraCsvData() As String

            Return DAL.OBJ.AlertData.CSVColumns() & vbCrLf &
                _ad.GetCSV(_reg) & vbCrLf & vbCrLf

        End Function


        Protected Overrides Function GetNewCSVAttachmentCreator(info As ReportMakerBase.CsvInfo) As ReportMakerBase.CSVAttachmentCreator
            Return New CSVAttach(info, Me)
        End Function


        ''' <summary>
        ''' Returns a single subreport entry that wraps the member data.
        ''' </summary>
        Public Overrides Function GetsubReportdata() As List(Of ReportMaker2.SubRptData)
            Dim lst = New List(Of ReportMaker2.SubRptData)
            Dim dt As IList

            dt = GetMemberdata()
            lst.Add(New ReportMaker2.SubRptData(dt))
            Return lst
        End Function


        ''' <summary>
        ''' Registers one builder per name type. Dictionary.Add throws if a type is already present,
        ''' so this can succeed only once per dictionary.
        ''' </summary>
        Protected Overridable Sub BuildNBdict()

            _dictNameBuilder.Add(NbTypes.CSV, New CSVFileNameBuilder(_ad.SiteName, _ad.VenueId, Me, _ad))
            _dictNameBuilder.Add(NbTypes.PDF, New PDFFileNameBuilder(_ad.SiteName, _ad.VenueId, Me, _ad))
            _dictNameBuilder.Add(NbTypes.EmailSubject, New EmailSubjectBuilder(_ad.SiteName, _ad.VenueId, Me, _ad))
            _dictNameBuilder.Add(NbTypes.EMailFooter, New EmailFooterBuilder(_ad.SiteName, _ad.VenueId, Me, _ad))

        End Sub

        ''' <summary>
        ''' The result comes from the builder stored under stype; a type with no entry makes the
        ''' lookup throw KeyNotFoundException.
        ''' </summary>
        Public Overrides Function GetnameString(stype As NbTypes) As String
            MyBase.GetnameString(stype)
            Return _dictNameBuilder(stype).GetName()
        End Function

        Protected Overrides Function GetNewRptInfo() As IReportInfoData
            Return New rptWatchData5.RptInfo()
        End Function

        ''' <summary>
        ''' Builds a new dictionary holding the same four builders, all of which use this report as
        ''' their severity source.
        ''' </summary>
        Protected Overrides Function getNBdict() As Dictionary(Of NbTypes, NameBuilderBaseBase)
            Return New Dictionary(Of NbTypes, NameBuilderBaseBase) From {
                {NbTypes.CSV, New CSVFileNameBuilder(_ad.SiteName, _ad.VenueId, Me, _ad)},
                {NbTypes.PDF, New PDFFileNameBuilder(_ad.SiteName, _ad.VenueId, Me, _ad)},
                {NbTypes.EmailSubject, New EmailSubjectBuilder(_ad.SiteName, _ad.VenueId, Me, _ad)},
                {NbTypes.EMailFooter, New EmailFooterBuilder(_ad.SiteName, _ad.VenueId, Me, _ad)}
            }
        End Function
        ''' <summary>
        ''' Fetches watch data for the alert, passing the ShowAll setting from Paramaters.
        ''' </summary>
        Public Overrides Function GetWatchData() As TempMainArchived.AllWatchGroupData.IFirstLastWgd
            Dim egm = DAL.Serv.EGMSv.Inst.GetOneByPk(CInt(_ad.egmElectronicId))
            Return LorbeZo.TempMainArchived.AllWatchGroupData.Inst.GetFromAlert2(Of LorbeZo.ReportObjects.WGD)(_ad, Paramaters.ShowAll)

        End Function
        Protected Overrides ReadOnly Property getFileTime As Date
            Get
                Return _ad.updatedTime
            End Get
        End Property

        ''' <summary>
        ''' The report file name is the name produced by the PDF builder.
        ''' </summary>
        Public Overrides ReadOnly Property ReportFilename As String
            Get
                Return GetnameString(NbTypes.PDF)
            End Get
        End Property

        ''' <summary>
        ''' With longname, " Alert" is appended to the severity; the email subject and footer
        ''' builders ask for this form because their LongName is True.
        ''' </summary>
        Public Overridable ReadOnly Property SeverityString(longname As Boolean) As String Implements ISeverityString.SeverityString
            Get
                If longname Then
                    Return _ad.Severity.ToString & " Alert"
                Else
                    Return _ad.Severity.ToString
                End If
            End Get
        End Property

        ''' <summary>
        ''' Supplies the parts shared by every alert name: the alert type with underscores turned
        ''' into spaces, the EGM id, the update time and the severity. Labels are added only where
        ''' GetPrefix returns them.
        ''' </summary>
        Public MustInherit Class NameBuilderbase
            Inherits NameBuilderBaseBase
            Protected _isv As ISeverityString
            Protected _ad As AlertData

            Public Sub New(sitename As String, venueid As String, isv As ISeverityString, ad As AlertData)
                MyBase.New(sitename, venueid)
                _isv = isv
                _ad = ad
            End Sub

            Protected Overrides ReadOnly Property GetStart As String
                Get
                    Return _ad.AlertType.ToString.Replace("_", " ") & _Seperator
                End Get
            End Property

            Protected Overrides ReadOnly Property Getend As String
                Get
                    ' Severity text comes from the report, so a report that overrides
                    ' SeverityString changes every name. An empty result drops the separator in
                    ' front of it.
                    Dim s As String = _isv.SeverityString(LongName)

                    If s <> "" Then
                        Return _Seperator & s
                    Else
                        Return ""
                    End If

                End Get
            End Property

            Protected Overrides ReadOnly Property GetMiddle As String
                Get
                    ' Prefixes are empty unless GetPrefix is overridden, so for a PDF this is just
                    ' the EGM id followed by a separator.
                    Return GetPrefix("EGM: ") & _ad.egmElectronicId & _Seperator &
                            GetPrefix("Update Time: ")

                End Get
            End Property

            Protected Overrides ReadOnly Property DataTime As Date
                Get
                    Return _ad.updatedTime
                End Get
            End Property


        End Class

        ''' <summary>
        ''' Fixes the separator to "_". The CSV, subject and footer builders inherit from this
        ''' class, so they also use "_" rather than the per-type separators of the base class. For
        ''' alert type A_B, venue V, EGM 12 and severity S, a PDF name reads "A
        ''' B_V_12_&lt;time&gt;_S.pdf".
        ''' </summary>
        Friend Class PDFFileNameBuilder
            Inherits NameBuilderbase
            Public Sub New(sitename As String, venueid As String, isv As ISeverityString, ad As AlertData)
                MyBase.New(sitename, venueid, isv, ad)
            End Sub

            Protected Overrides ReadOnly Property GetSeperator As String
                Get
                    Return "_"
                End Get
            End Property

            Protected Overrides ReadOnly Property NameType As NbTypes
                Get
                    Return NbTypes.PDF
                End Get
            End Property

        End Class


        Friend Class CSVFileNameBuilder
            Inherits PDFFileNameBuilder
            Public Sub New(sitename As String, venueid As String, isv As ISeverityString, ad As AlertData)
                MyBase.New(sitename, venueid, isv, ad)
            End Sub


            Protected Overrides ReadOnly Property NameType As NbTypes
                Get
                    Return NbTypes.CSV
                End Get
            End Property

        End Class
        ''' <summary>
        ''' Because LongName is True for this type, the site and the long severity are included, and
        ''' the date uses yyyy-MM-dd HH:mm:ss.
        ''' </summary>
        Friend Class EmailSubjectBuilder
            Inherits PDFFileNameBuilder
            Public Sub New(sitename As String, venueid As String, isv As ISeverityString, ad As AlertData)
                MyBase.New(sitename, venueid, isv, ad)
            End Sub

            Protected Overrides ReadOnly Property NameType As NbTypes
                Get
                    Return NbTypes.EmailSubject
                End Get
            End Property


        End Class
        ''' <summary>
        ''' Returning the prefix unchanged puts labels such as "Venue Id: " and "Site: " into the
        ''' footer text.
        ''' </summary>
        Friend Class EmailFooterBuilder
            Inherits PDFFileNameBuilder
            Public Sub New(sitename As String, venueid As String, isv As ISeverityString, ad As AlertData)
                MyBase.New(sitename, venueid, isv, ad)
            End Sub

            Protected Overrides Function GetPrefix(Prefix As String) As String
                Return Prefix
            End Function

            Protected Overrides ReadOnly Property NameType As NbTypes
                Get
                    Return NbTypes.EMailFooter
                End Get
            End Property


        End Class

        ''' <summary>
        ''' Defaults: show all resets, with 15 minutes on either side.
        ''' </summary>
        Private Class Param
            Implements IParameters
            Public Property ShowAll As Boolean Implements IParameters.ShowAll
            Public Property MinutesBefore As Integer Implements IParameters.MinutesBefore
            Public Property MinutesAfter As Integer Implements IParameters.MinutesAfter
            Public Sub New()
                ShowAll = True
                MinutesBefore = 15
                MinutesAfter = 15
            End Sub
            Public Class Startend
                Public Sub New(ByVal beginReset As Long, ByVal endREset As Object)
                    Me.BeginReset = beginReset
                    Me.EndREset = endREset
                End Sub
                Public BeginReset As Long
                Public EndREset As Object

            End Class
            ''' <summary>
            ''' ShowAll widens the range by one reset on each side, so reset 7 gives 6 to 8; without
            ''' it the range is 7 to 7.
            ''' </summary>
            Public Shared Function GetResetStartend(settings As IParameters, resetNo As Long) As Startend
                If settings.ShowAll Then
                    Return New Startend(resetNo - 1, resetNo + 1)
                Else
                    Return New Startend(resetNo, resetNo)
                End If
            End Function
        End Class

        ''' <summary>
        ''' Settings read when fetching watch data and working out the reset range.
        ''' </summary>
        Public Interface IParameters
            Property ShowAll As Boolean
            Property MinutesBefore As Integer
            Property MinutesAfter As Integer
        End Interface

    End Class
End Namespace
