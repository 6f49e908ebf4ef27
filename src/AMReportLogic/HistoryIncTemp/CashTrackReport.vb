' Supplies the cash-tracking name builders. NameBuilderbase fixes the start, middle, end and
' timestamp that each cash-tracking file name, email subject and footer shares. The CSV, subject
' and footer builders derive from the PDF builder and mainly change NameType, so
' CashTrackReport.getNBdict can map each NbTypes value to one of them. The footer builder also
' renders its prefix differently. EGMReset simply pairs an EGM with a reset number.
Namespace HistoryIncTemp
Partial Public Class CashTrackReport
    Inherits HistorydataReport


    ''' <summary>
    ''' Holder pairing an EGM with a reset number; both fields are public and can be changed after
    ''' construction.
    ''' </summary>
    Public Class EGMReset

        Public EGM As DAL.OBJ.EGM
        Public ResetNo As Long
        Public Sub New(eGM As DAL.OBJ.EGM, resetNo As Long)
            Me.EGM = eGM
            Me.ResetNo = resetNo
        End Sub
    End Class

    ''' <summary>
    ''' Each subclass inherits a fixed "Cash Tracking " start, an empty end and an "Update Time: "
    ''' middle; only NameType and, for the footer, GetPrefix vary.
    ''' </summary>
    Public MustInherit Class NameBuilderbase
        Inherits NameBuilderBaseBase


        Public Sub New(sitename As String, venueid As String)
            MyBase.New(sitename, venueid)

        End Sub

        Protected Overrides ReadOnly Property GetStart() As String
            Get
                ' The start already ends with the base class separator, so the following part
                ' joins directly after it.
                Return "Cash Tracking " & MyBase._Seperator
            End Get
        End Property

        Protected Overrides ReadOnly Property Getend() As String
            Get
                Return ""
            End Get
        End Property

        Protected Overrides ReadOnly Property GetMiddle() As String
            Get
                ' GetPrefix is overridable. EmailFooterBuilder returns the label unchanged, while
                ' the other builders use whatever NameBuilderBaseBase makes of it.
                Return GetPrefix("Update Time: ")
            End Get
        End Property

        Protected Overrides ReadOnly Property DataTime() As DateTime
            Get
                ' The time is read when the property is asked for, not taken from the report data,
                ' so two names built moments apart can show different times.
                Return Now
            End Get
        End Property


    End Class
    Friend Class PDFFileNameBuilder
        Inherits NameBuilderbase
        Public Sub New(sitename As String, venueid As String)
            MyBase.New(sitename, venueid)

        End Sub

        Protected Overrides ReadOnly Property NameType As NbTypes
            Get
                Return NbTypes.PDF
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Inherits the PDF builder's pieces and differs from it only in the NbTypes value reported.
    ''' </summary>
    Friend Class CSVFileNameBuilder
        Inherits PDFFileNameBuilder
        Public Sub New(sitename As String, venueid As String)
            MyBase.New(sitename, venueid)

        End Sub

        Protected Overrides ReadOnly Property NameType As NbTypes
            Get
                Return NbTypes.CSV
            End Get
        End Property
    End Class

    Friend Class EmailSubjectBuilder
        Inherits PDFFileNameBuilder
        Public Sub New(sitename As String, venueid As String)
            MyBase.New(sitename, venueid)

        End Sub

        Protected Overrides ReadOnly Property NameType As NbTypes
            Get
                Return NbTypes.EmailSubject
            End Get
        End Property
    End Class
    Friend Class EmailFooterBuilder
        Inherits PDFFileNameBuilder
        Public Sub New(sitename As String, venueid As String)
            MyBase.New(sitename, venueid)

        End Sub

        ''' <summary>
        ''' Returns the label as given, bypassing the base class's handling so the footer carries
        ''' the plain "Update Time: " text.
        ''' </summary>
        Protected Overrides Function GetPrefix(Prefix As String) As String
            Return Prefix
        End Function

        Protected Overrides ReadOnly Property NameType As NbTypes
            Get
                Return NbTypes.EMailFooter
            End Get
        End Property
    End Class
End Class
End Namespace
