''' <summary>
''' Composes a name in a fixed order: start, venue id, middle, formatted data time, site (long names
''' only), end and extension. NameType selects the date format, the extension, the default separator
''' and whether the long form is used. Subclasses supply the start, middle, end, time and type. The
''' separator is read once in the constructor through the overridable GetSeperator, so an override
''' must not depend on fields set in a subclass constructor.
''' </summary>
Public MustInherit Class NameBuilderBaseBase

    Protected _Seperator As String = " "
    Protected _siteName, _venueid As String

    Public Sub New(sitename As String, venueid As String)
        _Seperator = GetSeperator
        _siteName = sitename
        _venueid = venueid
    End Sub
    Protected MustOverride ReadOnly Property GetStart As String
    ''' <summary>
    ''' Labels are off by default, so only the bare values appear.
    ''' </summary>
    Protected Overridable Function GetPrefix(Prefix As String) As String
        Return ""
    End Function
    Protected Function Dateformatstring(dt As Date) As String
        ' PDF and CSV use the file-style timestamp. The email subject uses yyyy-MM-dd HH:mm:ss,
        ' and the footer uses a month name, as in yyyy MMM dd HH:mm:ss.
        Select Case NameType
            Case NbTypes.PDF
                Return CR.DateFMT.GetFiledateTimeWithSeconds(dt)
            Case NbTypes.CSV
                Return CR.DateFMT.GetFiledateTimeWithSeconds(dt)
            Case NbTypes.EmailSubject
                Return Format(dt, "yyyy-MM-dd HH:mm:ss")
            Case NbTypes.EMailFooter
                Return Format(dt, "yyyy MMM dd HH:mm:ss")
        End Select
    End Function

    Protected ReadOnly Property Extension As String
        Get
            Select Case NameType
                Case NbTypes.PDF
                    Return ".pdf"
                Case NbTypes.CSV
                    Return ".csv"
                Case NbTypes.EmailSubject
                    Return ""
                Case NbTypes.EMailFooter
                    Return ""
            End Select
        End Get
    End Property

    Protected MustOverride ReadOnly Property Getend As String
    Protected MustOverride ReadOnly Property GetMiddle As String
    Protected Overridable ReadOnly Property GetSeperator As String
        Get
            Select Case NameType
                Case NbTypes.PDF
                    Return "_"

                Case NbTypes.CSV
                    Return "_"
                Case NbTypes.EmailSubject
                    Return " "
                Case NbTypes.EMailFooter
                    Return vbCrLf
                Case Else
                    Return "_"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The email subject and footer use the long form, which adds the site and the long severity
    ''' text.
    ''' </summary>
    Protected ReadOnly Property LongName As Boolean
        Get
            Select Case NameType
                Case NbTypes.PDF
                    Return False

                Case NbTypes.CSV
                    Return False
                Case NbTypes.EmailSubject
                    Return True
                Case NbTypes.EMailFooter
                    Return True
            End Select
        End Get
    End Property
    Protected MustOverride ReadOnly Property NameType As NbTypes

    Public Overridable Function GetName() As String
        Dim s As String = ""
        s &= GetStart

        ' The venue id is always followed by the separator, so it is kept apart from the middle
        ' part that comes next.
        s &= GetPrefix("Venue Id: ") & _venueid & _Seperator
        s &= GetMiddle
        s &= Dateformatstring(DataTime)

        If LongName Then
            s &= _Seperator & GetPrefix("Site: ") & _siteName
        End If
        s &= Getend
        s &= Extension
        Return s

    End Function

    Protected MustOverride ReadOnly Property DataTime As Date

End Class
